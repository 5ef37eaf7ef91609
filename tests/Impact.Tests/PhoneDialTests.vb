Imports System.IO
Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' The phone button's Record History... window (frmPhoneDial, 036's, built into the plug-in): OK records one history
''' of the current contact.
''' </summary>
Public Class PhoneDialTests

    ''' <summary>
    ''' A date and time picked in the window, the timer never started: the history starts and ends at the picked
    ''' moment (it started and ended at the moment of saving, and the time the window stood open was counted).
    ''' </summary>
    <Fact>
    Public Sub HistoryKeepsThePickedDateAndTime()
        Using App As New Act.UI.ActApplication
            App.Show()
            App.Logon(Host.SampleCopy(), "Alex Reed", "")
            Dim Contact As Act.Framework.Contacts.Contact = App.ApplicationState.CurrentContact
            Dim Before = App.ActFramework.Histories.GetHistories(Nothing, Contact).Cast(Of Act.Framework.Histories.History).Select(Function(H) H.ID).ToList()
            Dim Preferences As New Gallanex.Common.Classes.Preferences_Impact(Path.Combine(Path.GetTempPath(), "impact-" & Guid.NewGuid().ToString("N")) & "/", App.ActFramework.SupplementalFileManager.Workgroup.Path.ToString())
            Dim Picked As Date = Date.Today.AddDays(-3).AddHours(9).AddMinutes(30)
            Dim Window As New Gallanex.UI.Impact.frmPhoneDial(App, App.ActFramework, Preferences)
            Using Host.OnWindows("frmPhoneDial", New Action(Of Form)(Sub(F)
                                                                        CType(Host.Find(F, "CalcboDate"), DateTimePicker).Value = Picked.Date
                                                                        CType(Host.Find(F, "CalcboTime"), DateTimePicker).Value = Picked
                                                                        Host.Pump(1200)
                                                                        CType(Host.Find(F, "UibtnOK"), Button).PerformClick()
                                                                    End Sub))
                Window.ShowDialog(App)
            End Using
            Dim After = App.ActFramework.Histories.GetHistories(Nothing, Contact).Cast(Of Act.Framework.Histories.History).ToList()
            Dim Made As Act.Framework.Histories.History = Assert.Single(After.Where(Function(H) Not Before.Contains(H.ID)))
            Assert.Equal(Picked, Made.StartTime)
            Assert.Equal(Picked, Made.EndTime)
        End Using
    End Sub

End Class
