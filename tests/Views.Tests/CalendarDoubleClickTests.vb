Imports System.Windows.Forms
Imports Gallanex.Common.Views
Imports Gallanex.Common.Utilities
Imports Xunit

''' <summary>
''' The calendar (UsrViewCalendar) on the sample database, logged on as Alex Reed, made as
''' CalendarTests makes it.
''' </summary>
Public Class CalendarDoubleClickTests

    ''' <summary>
    ''' With creation by double-click on and creation by mouse drag off, a double-click on the
    ''' schedule's background schedules an activity for the selected time: it did nothing unless
    ''' the unrelated drag setting was on too.
    ''' </summary>
    <Fact>
    Public Sub DoubleClickSchedulesAnActivityWithMouseDragOff()
        Dim App As Act.UI.ActApplication = GenericViewTests.LogOn()
        Try
            Using form As New Form
                Dim Calendar As New UsrViewCalendar(App, App.ActFramework, GallanexEnumorators.EntityViewMode.Calendar, GallanexEnumorators.EntityTabMode.None, UsrViewCalendar.ScheduleMode.DayView)
                form.Controls.Add(Calendar)
                form.Show()
                Calendar.HostApplicationAfterLogon()
                Dim Schedule As Janus.Windows.Schedule.Schedule = DirectCast(Calendar.Controls.Find("Schedule1", True)(0), Janus.Windows.Schedule.Schedule)
                Dim PreferencesCVP As Gallanex.Common.Classes.Preferences_Calendar = GetType(UsrViewCalendar).GetField("PreferencesCVP", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Calendar)
                PreferencesCVP.SetValue("MasterSwitch", "TRUE")
                PreferencesCVP.SetValue("Schedule.MouseDoubleClick", "TRUE")
                PreferencesCVP.SetValue("Schedule.MouseDrag", "FALSE")
                Dim Start As New Date(2020, 3, 3, 10, 0, 0)
                Schedule.SelectedDays = New Janus.Windows.Schedule.DateRange(Start, Start.AddHours(1))

                GetType(Control).GetMethod("OnDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Schedule, New Object() {EventArgs.Empty})

                Dim All As Act.Framework.Activities.ActivityList = App.ActFramework.Activities.GetActivityList(Nothing, Nothing, Act.Framework.Activities.ActivityManager.MIN_SMALL_DATE_TIME, Act.Framework.Activities.ActivityManager.MAX_SMALL_DATE_TIME)
                Assert.Single(All.Cast(Of Act.Framework.Activities.Activity)().Where(Function(A) A.StartTime = Start))
            End Using
        Finally
            App.Close()
        End Try
    End Sub

End Class
