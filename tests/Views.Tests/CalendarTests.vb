Imports System.IO
Imports System.Windows.Forms
Imports Gallanex.Common.Views
Imports Gallanex.Common.Utilities
Imports Xunit

''' <summary>
''' The calendar (UsrViewCalendar) on the sample database, logged on as Alex Reed: the day of his
''' open call (2 March 2020) shows that call, and only it, among the schedule's appointments.
''' </summary>
Public Class CalendarTests

    <Fact>
    Public Sub CalendarShowsTheUsersSampleActivity()
        Dim File As String = Path.Combine(Path.GetTempPath(), "act-" & Guid.NewGuid().ToString("N") & ".xml")
        IO.File.Copy(Path.Combine(Path.GetDirectoryName(GetType(CalendarTests).Assembly.Location), "sample.xml"), File)
        Dim App As New Act.UI.ActApplication
        App.Show()
        App.Logon(File, "Alex Reed", "")
        Try
            Using form As New Form
                Dim Calendar As New UsrViewCalendar(App, App.ActFramework, GallanexEnumorators.EntityViewMode.Calendar, GallanexEnumorators.EntityTabMode.None, UsrViewCalendar.ScheduleMode.DayView)
                form.Controls.Add(Calendar)
                form.Show()
                ' The host was logged on before the view was made: the view's logon work runs as the plug-in runs it.
                Calendar.HostApplicationAfterLogon()
                Dim Schedule As Janus.Windows.Schedule.Schedule = DirectCast(Calendar.Controls.Find("Schedule1", True)(0), Janus.Windows.Schedule.Schedule)
                ' The calendar's own switch (its settings panel's "on" box), as the user turns it on.
                Dim PreferencesCVP As Gallanex.Common.Classes.Preferences_Calendar = GetType(UsrViewCalendar).GetField("PreferencesCVP", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Calendar)
                PreferencesCVP.SetValue("MasterSwitch", "TRUE")
                Schedule.Date = New Date(2020, 3, 2)
                Calendar.RefreshCalendar()

                Dim Shown As New List(Of String)
                For Each Appointment As Janus.Windows.Schedule.ScheduleAppointment In Schedule.Appointments
                    Shown.Add(DirectCast(Appointment.Tag, Act.Framework.Activities.Activity).Regarding)
                Next
                Assert.Equal(New String() {"Follow up on quote"}, Shown.ToArray())
            End Using
        Finally
            App.Close()
        End Try
    End Sub

End Class
