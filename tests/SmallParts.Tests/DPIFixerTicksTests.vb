Imports Xunit
Imports Gallanex.Custom.DPIFixer

''' <summary>
''' 030 DPIFixer's settings window: a tick the user sets, kept through a font pick and OK, is there when the window
''' opens again, and the contact detail view opened afterwards gets the picked layout font.
''' </summary>
Public Class DPIFixerTicksTests

    <Fact>
    Public Sub LayoutFontTickIsKeptAndTheViewGetsThePickedFont()
        ' The tick starts off (the preference file the plug-in reads, at the path its OnLoad builds).
        Dim Prefs As New Preferences_StandAlone(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\Gallanex Computing\Gallanex.Custom.DPIFixer")
        Prefs.SetValue("LayoutFont.Enabled", "FALSE")
        Dim Nag As Timer = Host.OnWindows("frmNagRegistration", CType(Sub(F As Form) F.Close(), Action(Of Form)))
        Try
            Using App As Act.UI.ActApplication = Host.Start(GetType(DPIFixer), Host.SampleCopy())
                Nag.Stop()
                Dim Item As ToolStripMenuItem = Host.MenuItem(App, DPIFixer.ACT_URN_Name)
                ' Tick Layout font, pick the font the font dialog shows, OK (and OK to the restart notice).
                Dim Picked As Font = Nothing
                Host.OnWindows("frmAboutBox", New Action(Of Form)(Sub(F)
                                                                      CType(Host.Find(F, "chkLayoutFont"), CheckBox).Checked = True
                                                                      CType(Host.Find(F, "btnFontPickerLayout"), Button).PerformClick()
                                                                      Picked = CType(F, frmAboutBox).GetFontDPILayout
                                                                      CType(Host.Find(F, "OKButton"), Button).PerformClick()
                                                                  End Sub),
                               "DialogForm", DialogResult.OK, "MessageBox", DialogResult.OK)
                Item.PerformClick()
                Dim Ticked As Boolean = False
                Host.OnWindows("frmAboutBox", New Action(Of Form)(Sub(F)
                                                                      Ticked = CType(Host.Find(F, "chkLayoutFont"), CheckBox).Checked
                                                                      F.Close()
                                                                  End Sub))
                Item.PerformClick()
                Assert.True(Ticked)

                App.UIContactManager.ShowContact(App.ActFramework.Contacts.GetMyRecord())
                Dim Layout As Control = Host.Find(App.CurrentView, "PanelDetail")
                Assert.Equal(Picked, Layout.Font)
            End Using
        Finally
            ' The preferences as they were before (this copy writes the file whole), for the other DPIFixer test.
            Prefs.SetValue("LayoutFont.Enabled", "FALSE")
        End Try
    End Sub
End Class
