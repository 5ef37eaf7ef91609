Imports System.IO
Imports Xunit
Imports Gallanex.Common.Classes

''' <summary>
''' The activity lists and the scheduling of activities (Activities), over the sample
''' database.
''' </summary>
Public Class ActivitiesCoreTests

    ''' <summary>Logs on to a working copy of the sample data, as the host does.</summary>
    Private Shared Function LogOn() As Act.Framework.ActFramework
        Dim File As String = Path.Combine(Path.GetTempPath(), "act-" & Guid.NewGuid().ToString("N") & ".xml")
        IO.File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "sample.xml"), File)
        Dim Framework As New Act.Framework.ActFramework
        Framework.LogOn(File, "Alex Reed", "")
        Return Framework
    End Function

    ''' <summary>A "Rules" set as the calendar keeps its type, priority and user lists, every key enabled.</summary>
    Private Shared Function Rules(ByVal Keys() As Object) As DataSet
        Dim Table As New DataTable("Rules")
        Table.Columns.Add("isEnabled", GetType(String))
        Table.Columns.Add("Key", GetType(Object))
        For Each Key As Object In Keys
            Table.Rows.Add("TRUE", Key)
        Next
        Dim Result As New DataSet
        Result.Tables.Add(Table)
        Return Result
    End Function

    ''' <summary>The calendar asked not to show private activities leaves a private one out.</summary>
    <Fact>
    Public Sub CalendarWithoutPrivateActivitiesLeavesAPrivateOneOut()
        Dim Framework As Act.Framework.ActFramework = LogOn()
        Dim Review As Act.Framework.Activities.Activity = Activities.GetActivityByGuid(Framework, New Guid("00000000-0000-0000-0006-000000000002"), Act.Framework.Activities.FirstInstanceRestriction.All, False)
        Review.IsPrivate = True
        Review.Update()

        Dim Shown As Act.Framework.Activities.ActivityList = Activities.GetActivitiesForCalendar(Framework, New Date(2000, 1, 1), New Date(2030, 1, 1), Rules({0, 1, 2}), Rules({0, 1, 2}),
            Rules({"00000000-0000-0000-0001-000000000001", "00000000-0000-0000-0001-000000000002", "00000000-0000-0000-0001-000000000003"}), True, False, False)

        Dim Regardings As New List(Of String)
        For Each Item As Act.Framework.Activities.Activity In Shown
            Regardings.Add(Item.Regarding)
        Next
        Assert.Equal({"Follow up on quote", "Send catalogue"}, Regardings.ToArray())
    End Sub

    ''' <summary>An activity made without opening the editor is saved, and the call says so.</summary>
    <Fact>
    Public Sub ActivityMadeWithoutTheEditorIsReportedSaved()
        Dim Data As String = Path.Combine(Path.GetTempPath(), "act-" & Guid.NewGuid().ToString("N") & ".xml")
        IO.File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "sample.xml"), Data)
        Using App As New Act.UI.ActApplication
            App.Logon(Data, "Alex Reed", "")
            Dim Framework As Act.Framework.ActFramework = App.ActFramework
            Dim Lee As Act.Framework.Contacts.ContactList = Framework.Contacts.GetContactsByID(Nothing, {New Guid("00000000-0000-0000-0002-000000000004")})
            Dim Start As Date = Date.Today.AddDays(3).AddHours(9)

            ' The overload with the edit flag, called by reflection: its data-mode argument's type lies in
            ' Utilities, which this project does not reference (the mode is not read when no editor opens).
            Dim Method As Reflection.MethodInfo = GetType(Activities).GetMethods().First(Function(M) M.Name = "NewActivity" AndAlso M.GetParameters().Length = 18)
            Dim Saved As Boolean = CBool(Method.Invoke(Nothing, {App, Framework, Activator.CreateInstance(Method.GetParameters()(2).ParameterType), Framework.Activities.GetActivityType("Call"),
                Start, Start.AddMinutes(30), Nothing, Lee, "Price check", "", "High", Drawing.Color.Empty, False, 0, Activities.EditStyle.ACT, Nothing, Nothing, False}))

            Assert.True(Saved)
            Dim Made As Act.Framework.Activities.Activity = Activities.GetLastActivityCreated(Framework)
            Assert.Equal({"Price check", "Call"}, {Made.Regarding, Made.Type.Name})
            Assert.Equal(Start, Made.StartTime)
        End Using
    End Sub

End Class
