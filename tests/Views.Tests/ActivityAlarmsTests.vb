Imports System.IO
Imports System.Windows.Forms
Imports Gallanex.Common.Views
Imports Xunit

''' <summary>
''' The alarms window (frmActivityAlarms) made as the Sidekick's alarm timer makes it, on the sample database
''' logged on as Alex Reed, with the host window given (the views' task list builds its grid only with a
''' host): its due list shows the user's alarmed activity that is due.
''' </summary>
Public Class ActivityAlarmsTests

    <Fact>
    Public Sub AlarmsWindowListsTheDueAlarmedActivities()
        Dim File As String = Path.Combine(Path.GetTempPath(), "act-" & Guid.NewGuid().ToString("N") & ".xml")
        IO.File.Copy(Path.Combine(Path.GetDirectoryName(GetType(ActivityAlarmsTests).Assembly.Location), "sample.xml"), File)
        Dim App As New Act.UI.ActApplication
        App.Show()
        App.Logon(File, "Alex Reed", "")
        Try
            ' As the Sidekick's timer does: the alarmed activities whose lead time has begun, by ID.
            Dim Due As New List(Of Guid)
            For Each Activity As Act.Framework.Activities.Activity In App.ActFramework.Activities.GetAlarmedActivities()
                If Activity.OccurTime.AddMinutes(-Activity.LeadMinutes) <= DateTime.Now Then Due.Add(Activity.ActivityId)
            Next
            Dim List As Act.Framework.Activities.ActivityList = Gallanex.Common.Classes.Activities.GetActivityListByGuids(App.ActFramework, Due.ToArray(), False)
            Dim Pref As New Gallanex.Common.Classes.Preferences_Calendar(Path.Combine(Path.GetTempPath(), "Views.Tests-" & Guid.NewGuid().ToString("N")) & "\", App.ActFramework.SupplementalFileManager.Workgroup.Path.ToString, App.ActFramework.CurrentDatabase.ToString)
            Using Alarms As New frmActivityAlarms(App, App.ActFramework, List, Nothing, Pref)
                Alarms.Show()
                Dim Panel As Control = Alarms.Controls.Find("pnlActivitiesDue", True)(0)
                Dim Grid As Janus.Windows.GridEX.GridEX = DirectCast(Panel.Controls.Find("GridExActivities", True)(0), Janus.Windows.GridEX.GridEX)
                Dim Shown As New List(Of String)
                For Each Row As Janus.Windows.GridEX.GridEXRow In Grid.GetRows()
                    Shown.Add(CStr(Row.Cells("ACTIVITY Regarding").Value))
                Next
                Assert.Equal(New String() {"Follow up on quote"}, Shown.ToArray())
            End Using
        Finally
            App.Close()
        End Try
    End Sub

End Class
