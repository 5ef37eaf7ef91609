Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' 041 TabIndicators: its Tools menu item opens the settings window (its banner is read from My.Resources);
''' a setting changed and OK is there when the window is opened again.
''' </summary>
Public Class TabIndicatorsSettingsTests

    Private Shared ReadOnly Nag() As Object = {"frmNagRegistration", New Action(Of Form)(AddressOf Host.CloseNag), "MessageBox", DialogResult.No}

    <Fact>
    Public Sub SettingChangedAndOkIsKeptWhenReopened()
        Dim Wanted As String = Nothing
        Dim Reopened As Boolean = False
        Host.OnWindows(Nag)
        Using App As Act.UI.ActApplication = Host.Start(GetType(Gallanex.Custom.TabIndicators.TabIndicators), Host.SampleCopy())
            Host.Pump(1500)
            App.UIContactManager.ShowContact(App.ActFramework.Contacts.GetMyRecord())
            Dim Item As ToolStripMenuItem = Host.MenuItem(App, Gallanex.Custom.TabIndicators.TabIndicators.Gallanex_URN_ViewName)
            ' The user shows icons on the first contact tab, picks another icon style than it has, and OK.
            Host.OnWindows("frmAbout", New Action(Of Form)(Sub(F)
                                                               CType(Host.Find(F, "chkOptionIconsContacts"), CheckBox).Checked = True
                                                               Wanted = If(CType(Host.Find(F, "radOptionRedCirclesContacts"), RadioButton).Checked, "radOptionYellowCirclesContacts", "radOptionRedCirclesContacts")
                                                               CType(Host.Find(F, Wanted), RadioButton).Checked = True
                                                               CType(Host.Find(F, "btnOK"), Button).PerformClick()
                                                           End Sub))
            Using Host.OnWindows("MessageBox", DialogResult.OK)   ' an error box in its place (then the test fails, not hangs)
                Item.PerformClick()
            End Using
            Assert.NotNull(Wanted)
            Host.OnWindows("frmAbout", New Action(Of Form)(Sub(F)
                                                               Reopened = CType(Host.Find(F, "chkOptionIconsContacts"), CheckBox).Checked AndAlso CType(Host.Find(F, Wanted), RadioButton).Checked
                                                               F.Close()
                                                           End Sub))
            Item.PerformClick()
        End Using
        Assert.True(Reopened)
    End Sub
End Class
