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

    ''' <summary>
    ''' The sample user, an administrator, turns shared preferences on in the window (which makes the shared settings
    ''' files in the shared folder's Gallanex\TabIndicators, where the plug-in reads them), changes a contact-tab setting
    ''' and OK: at the next start the shared settings have it. The switch made no such folder, so it failed, and the
    ''' save wrote to the shared folder's root, which nothing reads.
    ''' </summary>
    <Fact>
    Public Sub SharedSettingChangedAndOkIsKeptAtNextStart()
        Dim Data As String = Host.SampleCopy()   ' the shared folder is in the database's folder beside it
        ' The user's shared-preferences choice is kept in the personal folder: put back as it was afterwards.
        Dim Config As String = Host.PreferenceFolder(GetType(Gallanex.Custom.TabIndicators.TabIndicators)) & "Custom.ConfigV7.xml"
        Dim Kept As Byte() = If(IO.File.Exists(Config), IO.File.ReadAllBytes(Config), Nothing)
        Dim Wanted As String = Nothing
        Dim Reopened As Boolean = False
        Try
            Host.OnWindows(Nag)
            Using App As Act.UI.ActApplication = Host.Start(GetType(Gallanex.Custom.TabIndicators.TabIndicators), Data)
                Host.Pump(1500)
                ' The window switches all four record types' settings, so each detail view is shown first.
                App.UICompanyManager.ShowCompany(App.ActFramework.Companies.GetCompanies().Cast(Of Act.Framework.Companies.Company)().First())
                App.UIGroupManager.ShowGroup(App.ActFramework.Groups.GetGroups().Cast(Of Act.Framework.Groups.Group)().First())
                App.UIOpportunityManager.ShowOpportunity(App.ActFramework.Opportunities.GetOpportunities().Cast(Of Act.Framework.Opportunities.Opportunity)().First())
                App.UIContactManager.ShowContact(App.ActFramework.Contacts.GetMyRecord())
                Dim Item As ToolStripMenuItem = Host.MenuItem(App, Gallanex.Custom.TabIndicators.TabIndicators.Gallanex_URN_ViewName)
                Host.OnWindows("frmAbout", New Action(Of Form)(Sub(F)
                                                                   CType(Host.Find(F, "UiChkSharedPreferences"), CheckBox).Checked = True
                                                                   CType(Host.Find(F, "btnOK"), Button).PerformClick()
                                                               End Sub))
                Using Host.OnWindows("MessageBox", DialogResult.OK)
                    Item.PerformClick()
                End Using
                Host.OnWindows("frmAbout", New Action(Of Form)(Sub(F)
                                                                   CType(Host.Find(F, "chkOptionIconsContacts"), CheckBox).Checked = True
                                                                   Wanted = If(CType(Host.Find(F, "radOptionRedCirclesContacts"), RadioButton).Checked, "radOptionYellowCirclesContacts", "radOptionRedCirclesContacts")
                                                                   CType(Host.Find(F, Wanted), RadioButton).Checked = True
                                                                   CType(Host.Find(F, "btnOK"), Button).PerformClick()
                                                               End Sub))
                Using Host.OnWindows("MessageBox", DialogResult.OK)
                    Item.PerformClick()
                End Using
            End Using
            Assert.NotNull(Wanted)
            Host.OnWindows(Nag)
            Using App As Act.UI.ActApplication = Host.Start(GetType(Gallanex.Custom.TabIndicators.TabIndicators), Data)
                Host.Pump(1500)
                App.UIContactManager.ShowContact(App.ActFramework.Contacts.GetMyRecord())
                Host.OnWindows("frmAbout", New Action(Of Form)(Sub(F)
                                                                   Reopened = CType(Host.Find(F, "UiChkSharedPreferences"), CheckBox).Checked AndAlso
                                                                       CType(Host.Find(F, "chkOptionIconsContacts"), CheckBox).Checked AndAlso CType(Host.Find(F, Wanted), RadioButton).Checked
                                                                   F.Close()
                                                               End Sub))
                Host.MenuItem(App, Gallanex.Custom.TabIndicators.TabIndicators.Gallanex_URN_ViewName).PerformClick()
            End Using
        Finally
            If Kept Is Nothing Then IO.File.Delete(Config) Else IO.File.WriteAllBytes(Config, Kept)
            IO.Directory.Delete(IO.Path.GetDirectoryName(Data), True)
        End Try
        Assert.True(Reopened)
    End Sub
End Class
