Imports System.IO
Imports Xunit
Imports Gallanex.Common.Classes

Public Class ActivitiesTests

    ''' <summary>Logs on to a working copy of the sample data, as the host does.</summary>
    Private Shared Function LogOn() As Act.Framework.ActFramework
        Dim File As String = Path.Combine(Path.GetTempPath(), "act-" & Guid.NewGuid().ToString("N") & ".xml")
        IO.File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "sample.xml"), File)
        Dim Framework As New Act.Framework.ActFramework
        Framework.LogOn(File, "Alex Reed", "")
        Return Framework
    End Function

    ''' <summary>A "Rules" set as the calendar's type, priority and user lists are kept: one row per key, enabled or not.</summary>
    Private Shared Function Rules(ByVal Enabled() As Object, Optional ByVal Disabled() As Object = Nothing) As DataSet
        Dim Table As New DataTable("Rules")
        Table.Columns.Add("isEnabled", GetType(String))
        Table.Columns.Add("Key", GetType(Object))
        For Each Key As Object In Enabled
            Table.Rows.Add("TRUE", Key)
        Next
        If Disabled IsNot Nothing Then
            For Each Key As Object In Disabled
                Table.Rows.Add("FALSE", Key)
            Next
        End If
        Dim Result As New DataSet
        Result.Tables.Add(Table)
        Return Result
    End Function

    Private Shared ReadOnly AllUsers() As Object = {"00000000-0000-0000-0001-000000000001", "00000000-0000-0000-0001-000000000002", "00000000-0000-0000-0001-000000000003"}

    Private Shared Function Regardings(ByVal List As Act.Framework.Activities.ActivityList) As String()
        Dim Result As New List(Of String)
        For Each Item As Act.Framework.Activities.Activity In List
            Result.Add(Item.Regarding)
        Next
        Return Result.ToArray()
    End Function

    Private Shared Function Contact(ByVal Framework As Act.Framework.ActFramework, ByVal Id As String) As Act.Framework.Contacts.Contact
        Return Framework.Contacts.GetContactsByID(Nothing, {New Guid(Id)})(0)
    End Function

    ''' <summary>A contact's activities are listed in date order; cleared ones only when asked for.</summary>
    <Fact>
    Sub ContactsActivitiesLeaveClearedOnesOutUnlessAsked()
        Dim Framework As Act.Framework.ActFramework = LogOn()
        Dim Lee As Act.Framework.Contacts.Contact = Contact(Framework, "00000000-0000-0000-0002-000000000004")

        Dim Open As Act.Framework.Activities.ActivityList = Activities.GetActivitiesForContact(Framework, Lee, New Date(2000, 1, 1), New Date(2030, 1, 1),
            Rules({0, 1, 2}), Rules({0, 1, 2}), Rules(AllUsers), False, True, False, Act.Framework.Activities.FirstInstanceRestriction.All, Nothing, System.ComponentModel.ListSortDirection.Ascending)
        Assert.Equal({"Follow up on quote"}, Regardings(Open))

        Dim All As Act.Framework.Activities.ActivityList = Activities.GetActivitiesForContact(Framework, Lee, New Date(2000, 1, 1), New Date(2030, 1, 1),
            Rules({0, 1, 2}), Rules({0, 1, 2}), Rules(AllUsers), True, True, False, Act.Framework.Activities.FirstInstanceRestriction.All, Nothing, System.ComponentModel.ListSortDirection.Ascending)
        Assert.Equal({"Follow up on quote", "Send catalogue"}, Regardings(All))
    End Sub

    ''' <summary>Only the enabled types and users of the rule lists are listed, and only within the date range.</summary>
    <Fact>
    Sub DisabledTypesUsersAndDatesOutsideTheRangeAreLeftOut()
        Dim Framework As Act.Framework.ActFramework = LogOn()
        Dim Pat As Act.Framework.Contacts.Contact = Contact(Framework, "00000000-0000-0000-0002-000000000005")

        ' Pat has Dana's meeting (2021) and Sam's call (2035).
        Dim OnlyDana As Act.Framework.Activities.ActivityList = Activities.GetActivitiesForContact(Framework, Pat, New Date(2000, 1, 1), New Date(2040, 1, 1),
            Rules({0, 1, 2}), Rules({0, 1, 2}), Rules({AllUsers(1)}, {AllUsers(0), AllUsers(2)}), True, True, False, Act.Framework.Activities.FirstInstanceRestriction.All, Nothing, System.ComponentModel.ListSortDirection.Ascending)
        Assert.Equal({"Quarterly review"}, Regardings(OnlyDana))

        Dim NoMeetings As Act.Framework.Activities.ActivityList = Activities.GetActivitiesForContact(Framework, Pat, New Date(2000, 1, 1), New Date(2040, 1, 1),
            Rules({0, 2}, {1}), Rules({0, 1, 2}), Rules(AllUsers), True, True, False, Act.Framework.Activities.FirstInstanceRestriction.All, Nothing, System.ComponentModel.ListSortDirection.Descending)
        Assert.Equal({"Renewal call"}, Regardings(NoMeetings))

        Dim Before2030 As Act.Framework.Activities.ActivityList = Activities.GetActivitiesForContact(Framework, Pat, New Date(2000, 1, 1), New Date(2030, 1, 1),
            Rules({0, 1, 2}), Rules({0, 1, 2}), Rules(AllUsers), True, True, False, Act.Framework.Activities.FirstInstanceRestriction.All, Nothing, System.ComponentModel.ListSortDirection.Ascending)
        Assert.Equal({"Quarterly review"}, Regardings(Before2030))
    End Sub

    ''' <summary>An end date before the start date gives no list (the error is logged, not thrown).</summary>
    <Fact>
    Sub AnEndBeforeTheStartGivesNoList()
        Dim Framework As Act.Framework.ActFramework = LogOn()
        Dim Lee As Act.Framework.Contacts.Contact = Contact(Framework, "00000000-0000-0000-0002-000000000004")
        Assert.Null(Activities.GetActivitiesForContact(Framework, Lee, New Date(2030, 1, 1), New Date(2000, 1, 1),
            Rules({0, 1, 2}), Rules({0, 1, 2}), Rules(AllUsers), True, True, False, Act.Framework.Activities.FirstInstanceRestriction.All, Nothing, System.ComponentModel.ListSortDirection.Ascending))
    End Sub

End Class
