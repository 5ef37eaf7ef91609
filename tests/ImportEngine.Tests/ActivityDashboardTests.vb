Imports System.IO
Imports System.Windows.Forms
Imports System.Xml.Linq
Imports Xunit
Imports Gallanex.Common.Views

''' <summary>
''' The activity components of the host's dashboard view (010's), placed from its toolbox as the host places them (made,
''' then their FrameworkDashboardComponent connected), on a data file with one more call of Alex Reed's, today 09:00-09:30
''' with Lee Carter. ActHost.exe's start runs them (the task list and calendar read the program's version, that of the
''' entry assembly, which xunit's domain has not before).
''' </summary>
Public Class ActivityDashboardTests

    Private Shared Function Run(ByVal Name As String) As String()
        Dim Data As String = Host.SampleCopy()
        Dim File As XElement = XElement.Load(Data)
        File.Elements("Activity").First().AddAfterSelf(New XElement("Activity", New XElement("ID", Guid.NewGuid()), New XElement("TypeName", "Call"), New XElement("Priority", "High"),
            New XElement("StartTime", Date.Today.AddHours(9)), New XElement("EndTime", Date.Today.AddHours(9.5)), New XElement("Regarding", "Call about samples today"),
            New XElement("IsCleared", False), New XElement("IsTimeless", False), New XElement("OrganizerID", "00000000-0000-0000-0001-000000000001"),
            New XElement("ContactIDs", "00000000-0000-0000-0002-000000000004"), New XElement("RecurCount", 1)))
        File.Save(Data)
        ' ActHost.exe's start run here, on the test's thread, until the hand has used it and closed it
        Dim Hand As New DashboardHand
        Hand.Arm(Name)
        AppDomain.CurrentDomain.ExecuteAssembly(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ActHost.exe"), {Data, "Alex Reed"})
        Assert.Null(Hand.Failure)
        Return Hand.Texts
    End Function

    ''' <summary>
    ''' Activities Dashboard (the task list in the Dashboard mode, which its refresh reads as dash_tl_Callback): under Today
    ''' it lists the call, under All Dates also the open sample activity (the cleared one stays out).
    ''' </summary>
    <Fact>
    Public Sub ActivitiesDashboardListsTodaysCall()
        Assert.Equal({"Dates panel open:True", "Today:Call about samples today", "All Dates:Call about samples today,Follow up on quote"}, Run("Activities Dashboard"))
    End Sub

    ''' <summary>
    ''' Calendar Dashboard (the calendar in the Dashboard mode, made after the logon) holds the call at 09:00 with its
    ''' regarding, and its Types filter panel lists the activity types.
    ''' </summary>
    <Fact>
    Public Sub CalendarDashboardHoldsTodaysCall()
        Assert.Equal({"09:00 Call about samples today", "Types:Call,Meeting,To-do"}, Run("Calendar Dashboard"))
    End Sub

End Class

''' <summary>A user's hand on the host: once it is logged on, View › Dashboard, the component picked in its toolbox.</summary>
Public Class DashboardHand

    Public Texts As String()
    Public Failure As String

    Public Sub Arm(ByVal Name As String)
        Dim Worker As New Threading.Thread(Sub() Watch(Name)) With {.IsBackground = True}
        Worker.Start()
    End Sub

    Private Sub Watch(ByVal Name As String)
        Dim Until As Date = Now.AddSeconds(80)
        While Now < Until
            Threading.Thread.Sleep(200)
            Dim Forms As Form() = Application.OpenForms.Cast(Of Form)().ToArray()
            ' the trial's nag window at the logon (Classes' plug-in) closed, leaving the trial unregistered
            For Each Nag As Form In Forms.Where(Function(F) F.Visible AndAlso F.GetType().Name.StartsWith("frmNagRegistration"))
                Nag.BeginInvoke(New Action(Sub() Host.CloseNag(Nag)))
            Next
            Dim App As Act.UI.ActApplication = Forms.OfType(Of Act.UI.ActApplication)().FirstOrDefault()
            If App IsNot Nothing AndAlso App.IsHandleCreated AndAlso App.CurrentView IsNot Nothing AndAlso Forms.Length = 1 Then
                App.BeginInvoke(New Action(Sub()
                                               Try
                                                   Texts = Use(App, Name)
                                               Catch ex As Exception
                                                   Failure = ex.ToString()
                                               End Try
                                               App.Close()
                                           End Sub))
                Return
            End If
        End While
    End Sub

    Private Shared Function Use(ByVal App As Act.UI.ActApplication, ByVal Name As String) As String()
        App.UIDashboardManager.ShowDashboardView()
        Dim Toolbox As ComboBox = CType(Host.Find(App.CurrentView, "toolbox"), ComboBox)
        Toolbox.SelectedItem = Name
        Host.Pump(500)
        Dim Component As Control = Toolbox.Parent.Controls.OfType(Of Act.Framework.ComponentModel.Core.Dashboard.BaseComponent)().Single()
        Dim Noted As New List(Of String)
        If Name = "Activities Dashboard" Then
            Dim TaskList As UsrViewTaskList = Component.Controls.OfType(Of UsrViewTaskList)().Single()
            Dim Listed As Func(Of String) = Function() String.Join(",", TaskList.oDSTasks.Tables("Tasks").Rows.Cast(Of DataRow)().Select(Function(R) CStr(R("ACTIVITY Regarding"))).OrderBy(Function(T) T))
            ' each range picked in the Date Range panel's grid (its handler refreshes the list)
            Dim Ranges As Janus.Windows.GridEX.GridEX = CType(Host.Find(TaskList, "GridEXDateRange"), Janus.Windows.GridEX.GridEX)
            Noted.Add("Dates panel open:" & (Not CType(Host.Find(TaskList, "uiPanelDates"), Janus.Windows.UI.Dock.UIPanelBase).Closed))
            For Each Range As String In {"Today", "All Dates"}
                Ranges.Row = Enumerable.Range(0, Ranges.RowCount).First(Function(I) CStr(Ranges.GetRow(I).Cells("key").Value) = Range)
                Host.Pump(500)
                Noted.Add(Range & ":" & Listed())
            Next
        Else
            Dim Calendar As UsrViewCalendar = Component.Controls.OfType(Of UsrViewCalendar)().Single()
            Dim Schedule As Janus.Windows.Schedule.Schedule = CType(Host.Find(Calendar, "Schedule1"), Janus.Windows.Schedule.Schedule)
            For Each A As Janus.Windows.Schedule.ScheduleAppointment In Schedule.Appointments
                Noted.Add(A.StartTime.ToString("HH:mm") & " " & CType(A.Tag, Act.Framework.Activities.Activity).Regarding)
            Next
            Dim Types As Janus.Windows.GridEX.GridEX = CType(Host.Find(Calendar, "GridEX_Types"), Janus.Windows.GridEX.GridEX)
            Noted.Add("Types:" & String.Join(",", Enumerable.Range(0, Types.RowCount).Select(Function(I) CStr(Types.GetRow(I).Cells("key").Value))))
        End If
        Return Noted.ToArray()
    End Function

End Class
