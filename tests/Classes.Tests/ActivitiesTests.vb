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

    ''' <summary>The invitation window lists the meeting's organizer as invited and, as it shows all users, the others as not invited.</summary>
    <Fact>
    Sub InvitationWindowListsTheActivitysAttendeesAndTheOtherUsers()
        Dim Framework As Act.Framework.ActFramework = LogOn()
        Dim Meeting As Act.Framework.Activities.Activity = Activities.GetActivityByGuid(Framework, New Guid("00000000-0000-0000-0006-000000000002"), Act.Framework.Activities.FirstInstanceRestriction.All, False)

        ' As a template, as the scheduling window passes it.
        Using Invite As New frmActivityInvite(Nothing, Framework, CType(Meeting, Act.Framework.Activities.ActivityTemplate))
            Dim List As Control = Invite.Controls.Find("InvitaionList1", True)(0)
            Dim Grid As Object = List.Controls.Find("GridEx", True)(0)
            Dim Rows As DataTable = CType(Grid.DataSource, DataTable)
            Dim Shown As New List(Of String)
            For Each Row As DataRow In Rows.Rows
                Shown.Add(Row("DisplayName").ToString() & "=" & Row("isSelected").ToString())
            Next
            Assert.Equal(Framework.Users.Users.Length, Rows.Rows.Count)
            Assert.Contains(Meeting.ScheduledFor & "=False", Shown)
        End Using
    End Sub

    ''' <summary>Opened over a meeting, the invitation window's user list preselects the meeting's organizer.</summary>
    <Fact>
    Sub InvitationWindowPreselectsTheOrganizer()
        Dim Framework As Act.Framework.ActFramework = LogOn()
        Dim Meeting As Act.Framework.Activities.Activity = Activities.GetActivityByGuid(Framework, New Guid("00000000-0000-0000-0006-000000000002"), Act.Framework.Activities.FirstInstanceRestriction.All, False)

        Using Invite As New frmActivityInvite(Nothing, Framework, Meeting)
            Assert.Equal(Meeting.OrganizeUserId, Invite.GetOrganizeUserId())
        End Using
    End Sub

    ''' <summary>An activity button set for a 45-minute meeting tomorrow at 2pm schedules it for the current contact with its regarding text.</summary>
    <Fact>
    Sub ActivityButtonSchedulesTheActivityItIsSetFor()
        Dim Data As String = Path.Combine(Path.GetTempPath(), "act-" & Guid.NewGuid().ToString("N") & ".xml")
        IO.File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "sample.xml"), Data)
        Using App As New Act.UI.ActApplication
            App.Show()
            App.Logon(Data, "Alex Reed", "")
            Dim Me1 As Act.Framework.Contacts.Contact = App.ApplicationState.CurrentContact
            Dim Before As Integer = App.ActFramework.Activities.GetActivitiesForContact(Me1).Count

            Using Button As New CustomControls.ButtonActivityGallanex
                Button.HostApplication = App
                Button.HostFramework = App.ActFramework
                Button.Activity_Type = "Meeting"
                Button.Activity_Extended = True
                Button.Activity_AnchorField = "Tomorrow"
                Button.Activity_AnchorTime = "2:00pm"
                Button.Activity_AnchorMinutes = 45
                Button.Activity_Regarding = "Product demo"
                Button.Activity_Edit = False
                Button.PerformClick()
            End Using

            Dim After As Act.Framework.Activities.ActivityList = App.ActFramework.Activities.GetActivitiesForContact(Me1)
            Assert.Equal(Before + 1, After.Count)
            Dim Made As Act.Framework.Activities.Activity = Nothing
            For Each Item As Act.Framework.Activities.Activity In After
                If Item.Regarding = "Product demo" Then Made = Item
            Next
            Assert.NotNull(Made)
            Assert.Equal("Meeting", Made.Type.Name)
            Assert.Equal(Date.Today.AddDays(1).AddHours(14), Made.StartTime)
            Assert.Equal(Date.Today.AddDays(1).AddHours(14).AddMinutes(45), Made.EndTime)
        End Using
    End Sub

    ''' <summary>On a button bound to no record, a field in brackets in the regarding text takes the current contact's value.</summary>
    <Fact>
    Sub ActivityButtonFillsTheRegardingFieldsFromTheCurrentContact()
        Dim Data As String = Path.Combine(Path.GetTempPath(), "act-" & Guid.NewGuid().ToString("N") & ".xml")
        IO.File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "sample.xml"), Data)
        Using App As New Act.UI.ActApplication
            App.Show()
            App.Logon(Data, "Alex Reed", "")
            Using Button As New CustomControls.ButtonActivityGallanex
                Button.HostApplication = App
                Button.HostFramework = App.ActFramework
                Button.Activity_Type = "Call"
                Button.Activity_Extended = True
                Button.Activity_Regarding = "Call [Company]"
                Button.Activity_Edit = False
                Button.PerformClick()
            End Using
            Assert.Contains("Call Northwind Tools", Regardings(App.ActFramework.Activities.GetActivitiesForContact(App.ApplicationState.CurrentContact)))
        End Using
    End Sub

    ''' <summary>Duplicating a coming meeting schedules a second one of the same type, time, regarding, place and contacts, and returns it.</summary>
    <Fact>
    Sub DuplicatedActivityIsAnotherWithTheSameSettings()
        Dim Framework As Act.Framework.ActFramework = LogOn()
        Dim Pat As Act.Framework.Contacts.Contact = Contact(Framework, "00000000-0000-0000-0002-000000000005")
        Dim Meeting As Act.Framework.Activities.ActivityTemplate = Framework.Activities.CreateActivity(Framework.Activities.GetActivityType("Meeting"), Date.Today.AddDays(2).AddHours(10), Date.Today.AddDays(2).AddHours(11))
        ' With Pat, as Pat's quarterly review is.
        Meeting.ActivityContacts = Activities.GetActivityByGuid(Framework, New Guid("00000000-0000-0000-0006-000000000002"), Act.Framework.Activities.FirstInstanceRestriction.All, False).ActivityContacts
        Meeting.Regarding = "Contract signing"
        Meeting.Location = "Office"
        Meeting.Update()
        Dim Source As Act.Framework.Activities.Activity = Activities.GetLastActivityCreated(Framework)
        Dim Before As Integer = Framework.Activities.GetActivitiesForContact(Pat).Count

        Dim Copy As Act.Framework.Activities.Activity = Activities.DuplicateActivity(Nothing, Framework, Source, False)

        Assert.NotNull(Copy)
        Assert.NotEqual(Source.ActivityId, Copy.ActivityId)
        Assert.Equal({"Contract signing", "Meeting", "Office"}, {Copy.Regarding, Copy.Type.Name, Copy.Location})
        Assert.Equal(Date.Today.AddDays(2).AddHours(10), Copy.StartTime)
        Assert.Equal(Date.Today.AddDays(2).AddHours(11), Copy.EndTime)
        Assert.Equal(Before + 1, Framework.Activities.GetActivitiesForContact(Pat).Count)
    End Sub

End Class
