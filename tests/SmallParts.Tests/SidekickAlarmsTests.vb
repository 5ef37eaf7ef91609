Imports System.IO
Imports Xunit
Imports Gallanex.Common.Classes

''' <summary>
''' 088 Gallanex.Sidekick: logged on to the sample database, its alarm timer opens the activity alarms window
''' (Views' frmActivityAlarms, given the Sidekick's own framework and no ACT! window), listing the due alarmed activity.
''' </summary>
Public Class SidekickAlarmsTests

    <Fact>
    Public Sub TheAlarmTimerOpensTheAlarmsWindowWithTheDueActivity()
        Dim Data As String = Host.SampleCopy()
        Dim Prefs As New Preferences_StandAlone(Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\Gallanex Impact V4\" & "\Gallanex.UI.StandAlone\")
        Prefs.SetValue("AutoLogon", "")
        Prefs.SetValue("LastPadFile", Data)
        Prefs.SetValue("StartupViewName", "Contacts")
        ' The timer's first tick (10 s after the window's start) finds the due activity and opens the window (modal):
        ' the user reads its due list and closes it.
        Dim Shown As List(Of String) = Nothing
        Dim Alarms As New Timer With {.Interval = 150}
        AddHandler Alarms.Tick, Sub()
                                    For Each F As Form In Application.OpenForms.Cast(Of Form).ToList()
                                        If F.Visible AndAlso F.GetType().Name = "frmActivityAlarms" Then
                                            Dim Grid As Object = Host.Find(Host.Find(F, "pnlActivitiesDue"), "GridExActivities")
                                            Dim Rows As New List(Of String)
                                            For Each Row As Object In Grid.GetRows()
                                                Rows.Add(CStr(Row.Cells("ACTIVITY Regarding").Value))
                                            Next
                                            Shown = Rows
                                            F.Close()
                                        End If
                                    Next
                                End Sub
        Alarms.Start()
        Dim Steps As Timer = Host.OnWindows("frmLogin", CType(Sub(F As Form)
                                                                 CType(F, Gallanex.Sidekick.frmLogin).UserName = "Alex Reed"
                                                                 CType(Host.Find(F, "btnOK"), Button).PerformClick()
                                                             End Sub, Action(Of Form)))
        Dim Main As New Gallanex.Sidekick.frmSidekick
        Main.Show()
        For Wait As Integer = 1 To 300
            If Shown IsNot Nothing Then Exit For
            Host.Pump(100)
        Next
        Main.Close()
        Alarms.Stop()
        File.Delete(Data)
        Assert.Equal(New String() {"Follow up on quote"}, Shown.ToArray())
    End Sub

End Class
