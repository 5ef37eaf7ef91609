Imports System.Windows.Forms
Imports Gallanex.Common.Views
Imports Gallanex.Common.Utilities
Imports Xunit

''' <summary>
''' The calendar (UsrViewCalendar) on the sample database, logged on as Alex Reed, made as
''' CalendarTests makes it: zooming out of the work week and picking a view in the Views panel.
''' </summary>
Public Class CalendarScheduleViewTests

    Private Shared Sub WithCalendar(ByVal Mode As UsrViewCalendar.ScheduleMode, ByVal Body As Action(Of UsrViewCalendar, Janus.Windows.Schedule.Schedule))
        Dim App As Act.UI.ActApplication = GenericViewTests.LogOn()
        Try
            Using form As New Form
                Dim Calendar As New UsrViewCalendar(App, App.ActFramework, GallanexEnumorators.EntityViewMode.Calendar, GallanexEnumorators.EntityTabMode.None, Mode)
                form.Controls.Add(Calendar)
                form.Show()
                Calendar.HostApplicationAfterLogon()
                Dim Schedule As Janus.Windows.Schedule.Schedule = DirectCast(Calendar.Controls.Find("Schedule1", True)(0), Janus.Windows.Schedule.Schedule)
                Dim PreferencesCVP As Gallanex.Common.Classes.Preferences_Calendar = GetType(UsrViewCalendar).GetField("PreferencesCVP", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Calendar)
                PreferencesCVP.SetValue("MasterSwitch", "TRUE")
                Body(Calendar, Schedule)
            End Using
        Finally
            App.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Zoom Out in the work week drops its last day; it dropped the last one too, leaving the
    ''' week with no date (a further Zoom Out threw). The first day stays, with its call.
    ''' </summary>
    <Fact>
    Public Sub ZoomingOutOfTheWorkWeekKeepsItsFirstDay()
        WithCalendar(UsrViewCalendar.ScheduleMode.DayView,
            Sub(Calendar, Schedule)
                Schedule.View = Janus.Windows.Schedule.ScheduleView.WorkWeek
                Schedule.Dates.Clear()
                Schedule.Dates.Add(New Date(2020, 3, 2))
                Schedule.Dates.Add(New Date(2020, 3, 3))
                Schedule.Dates.Add(New Date(2020, 3, 4))
                Dim ZoomOut As Reflection.MethodInfo = GetType(UsrViewCalendar).GetMethod("CollapseScheduleView", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                For i As Integer = 1 To 4
                    ZoomOut.Invoke(Calendar, Nothing)
                Next

                Assert.Equal(New Date() {New Date(2020, 3, 2)}, Schedule.Dates.Cast(Of Date)().ToArray())
                Dim Shown As New List(Of String)
                For Each Appointment As Janus.Windows.Schedule.ScheduleAppointment In Schedule.Appointments
                    Shown.Add(DirectCast(Appointment.Tag, Act.Framework.Activities.Activity).Regarding)
                Next
                Assert.Equal(New String() {"Follow up on quote"}, Shown.ToArray())
            End Sub)
    End Sub

    ''' <summary>
    ''' Selecting Day View in the Views panel (by keyboard as by mouse) turns the schedule to
    ''' the day view: the selection handler compared the row's key ("Day View") as stored with
    ''' upper-case short keys and matched nothing.
    ''' </summary>
    <Fact>
    Public Sub SelectingDayViewInTheViewsPanelShowsTheDay()
        WithCalendar(UsrViewCalendar.ScheduleMode.MonthView,
            Sub(Calendar, Schedule)
                Calendar.RefreshCalendar()
                Dim Views As Janus.Windows.GridEX.GridEX = DirectCast(Calendar.Controls.Find("GridEX_DateRange", True)(0), Janus.Windows.GridEX.GridEX)
                Dim DayRow As Integer = -1
                Dim Rows As IList = DirectCast(Views.DataSource, IList)
                For i As Integer = 0 To Rows.Count - 1
                    If CStr(CallByName(Rows(i), "Key", CallType.Get)) = "Day View" Then DayRow = i
                Next
                Assert.NotEqual(-1, DayRow)
                Views.Row = If(DayRow = 0, 1, 0)
                Schedule.View = Janus.Windows.Schedule.ScheduleView.Month

                Views.Row = DayRow

                Assert.Equal(Janus.Windows.Schedule.ScheduleView.Day, Schedule.View)
            End Sub)
    End Sub

End Class
