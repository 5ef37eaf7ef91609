Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' HistoryButtons' timed history window (frmRecordHistoryExtended): a button set to open it
''' records the history that the timer counted.
''' </summary>
Public Class HistoryTimerTests

    ''' <summary>
    ''' The window opens with its timer running; the user stops it at once, waits three seconds and presses OK:
    ''' the history covers the counted run only, not the run again with the wait after it.
    ''' </summary>
    <Fact>
    Public Sub StoppedTimerSavesOnlyTheCountedRun()
        Dim Prefs As New HistoryButtons.Preferences(Host.PreferenceFolder(GetType(HistoryButtons.HistoryButtons)))
        Dim Keys As String() = {"History.Button.1.Text", "History.Button.1.HistoryName", "History.Button.1.OpenOnClick", "AutoRunTimer"}
        Dim Before As String() = Keys.Select(Function(K) CStr(Prefs.GetValue(K))).ToArray()
        Prefs.SetValue("History.Button.1.Text", "Called")
        Prefs.SetValue("History.Button.1.HistoryName", "Call Completed")
        Prefs.SetValue("History.Button.1.OpenOnClick", "TRUE")
        Prefs.SetValue("AutoRunTimer", "TRUE")
        Dim Data As String = Host.SampleCopy()
        Dim Saved As Act.Framework.Histories.History
        Try
            Host.OnWindows("frmNagRegistration", New Action(Of Form)(AddressOf Host.CloseNag), "MessageBox", DialogResult.No)
            Using App As Act.UI.ActApplication = Host.Start(GetType(HistoryButtons.HistoryButtons), Data)
                Host.Pump(1500)
                App.UIContactManager.ShowContact(App.ActFramework.Contacts.GetMyRecord())
                Dim Bar As ToolStrip = CType(Host.Find(Host.Find(App.CurrentView, "historyTab"), "toolStrip1"), ToolStrip)
                Bar.Items("btnUICustomBtn1").PerformClick()
                Host.Pump(300)
                Dim Window As Form = Application.OpenForms.OfType(Of HistoryButtons.frmRecordHistoryExtended)().Single()
                CType(Host.Find(Window, "UiBtnPlay"), Button).PerformClick()
                Host.Pump(3000)
                CType(Host.Find(Window, "UibtnOK"), Button).PerformClick()
                Host.Pump(300)
            End Using
            Dim Fw As New Act.Framework.ActFramework
            Fw.LogOn(Data, "Alex Reed", "")
            Saved = Fw.Histories.GetHistories(Nothing, Fw.Contacts.GetMyRecord()).Cast(Of Act.Framework.Histories.History).Single(Function(H) H.HistoryType.Name = "Call Completed")
        Finally
            For I As Integer = 0 To Keys.Length - 1
                Prefs.SetValue(Keys(I), Before(I))
            Next
        End Try
        Assert.True((Saved.EndTime - Saved.StartTime).TotalSeconds < 2, "saved " & (Saved.EndTime - Saved.StartTime).ToString())
    End Sub

End Class
