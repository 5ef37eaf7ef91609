' Backs an About and preferences panel for a company-list plugin. The constructor loads saved
' preferences into the controls, then fills the registration fields from an XML file, then sets
' visibility and the admin button from the plugin mode, application mode and the current user's
' role. SavePreferences writes most options back only when the host calls it. The master switch
' and shared-preferences boxes instead write their values to PreferencesCompany as soon as they
' change.
Imports System.io
Imports System.Security.Cryptography
Imports System.Xml
Imports Janus.Windows.GridEX
Imports Act.UI
Imports Act.Framework
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Toolkit


Partial Public Class usrAboutCompanyList

    ''' <summary>
    ''' Needed later to open the modal sub-dialogs.
    ''' </summary>
    Private HostApplication As ActApplication
    Private HostFramework As ActFramework
    Private PreferencesCompany As Classes.Preferences_View
    ''' <summary>
    ''' Kept so the admin dialog receives the same mode this panel was built with.
    ''' </summary>
    Private PluginMode As GallanexEnumorators.PluginMode

    Sub New(ByVal HostApplication As ActApplication, _
            ByVal HostFramework As ActFramework, _
            ByVal PreferencesCompany As Classes.Preferences_View, _
            ByVal PluginMode As GallanexEnumorators.PluginMode,
            ByVal ApplicationMode As GallanexEnumorators.ApplicationMode)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.PreferencesCompany = PreferencesCompany
        Me.PluginMode = PluginMode


        ' Preferences load before registration, so a failure in either is logged on its own and
        ' does not stop the other.
        LoadPreferences()
        RefreshRegistration()

        ' In lite-plugin mode the master switch and registration tab are hidden; the two
        ' requirement labels are only made visible in the other branch.
        If PluginMode = GallanexEnumorators.PluginMode.ImpactLitePlugin Then
            UiChkMasterSwitch.Visible = False
            TabRegistration.TabVisible = False
        Else
            UiChkMasterSwitch.Visible = True
            TabRegistration.TabVisible = True
            lblrequires.Visible = True
            lblrequires2.Visible = True
        End If

        If ApplicationMode = GallanexEnumorators.ApplicationMode.AppRuntime Then
            uiBtnAdminPanel.Enabled = False
            lblRuntimeMode.Visible = True
        Else
            ' The admin panel is enabled only outside runtime mode and only when the user linked
            ' to the current contact record has the administrator role, compared by reference.
            Dim Role = HostFramework.Users.GetUser(HostFramework.Contacts.GetMyRecord().ID).Role
            If Not Role Is HostFramework.Roles.Role_Administrator Then
                uiBtnAdminPanel.Enabled = False
                lblRuntimeMode.Visible = True
            Else
                uiBtnAdminPanel.Enabled = True
                lblRuntimeMode.Visible = False
            End If
        End If

    End Sub

    ''' <summary>
    ''' Fills the serial number, contact and email boxes from the first row of the registration
    ''' file. It looks first under the path from GetRegistrationDataPath, then under the common
    ''' application data folder. If neither file exists, the boxes keep their current text. An empty
    ''' file or missing column throws and is logged.
    ''' </summary>
    Private Sub RefreshRegistration()

        Try
            Dim Data As New WebService.Registration.RegistrationDataTable()
            Dim FilePath As String
            FilePath = WebService.Registration.GetRegistrationDataPath("Gallanex.UI.Impact.CompanyList.v4")
            FilePath = FilePath & "RegistrationData.xml"

            'This is for vistacode
            If (IO.File.Exists(FilePath) = False) Then
                FilePath = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & _
                    "\Gallanex Impact V4\\Gallanex.UI.Impact.CompanyList.v4\RegistrationData.xml"
            End If
            If (System.IO.File.Exists(FilePath)) Then
                Data.ReadXml(FilePath)
                txtSerialNumber.Text = Data.Rows(0).Item("SerialNumber")
                txtContact.Text = Data.Rows(0).Item("Contact")
                txtemail.Text = Data.Rows(0).Item("Email")
            End If

        Catch ex As Exception
            LogError.Write(ex, "FrmAbout:RefreshGUI")
        End Try

    End Sub

    ''' <summary>
    ''' The public entry point always passes False.
    ''' </summary>
    Public Sub SavePreferences()
        SavePreferences(False)
    End Sub

    Private Sub SavePreferences(ByVal Refresh As Boolean)

        Try
            PreferencesCompany.SetValue("FormFloat", IIf(UiChkFloat.Checked, "TRUE", "FALSE"))
            PreferencesCompany.SetValue("CurrentView.AutoRefresh", IIf(chkAutoRefresh.Checked, "TRUE", "FALSE"))
            ' A timer value of 0 is stored as 0.5. When LoadPreferences reads it back, CInt(0.5)
            ' gives 0 because it rounds halves to even, so the slider returns to 0.
            PreferencesCompany.SetValue("CurrentView.AutoRefreshMinutes", IIf(uitbarTimerInterval.Value = 0, 0.5, uitbarTimerInterval.Value))
            PreferencesCompany.SetValue("CurrentView.EnhanceActitityTab", IIf(chkEnhanceActivityTab.Checked, "TRUE", "FALSE"))
            PreferencesCompany.SetValue("CurrentView.EnhanceOpportunityTab", IIf(chkEnhanceOpportunityTab.Checked, "TRUE", "FALSE"))
        Catch ex As Exception
            LogError.Write(ex, "Preferences:SavePreferences")
        End Try

    End Sub

    Private Sub LoadPreferences()

        Try
            ' The change handler is attached only after the saved value is applied, so loading
            ' does not write MasterSwitch straight back.
            UiChkMasterSwitch.Checked = IIf(PreferencesCompany.GetValue("MasterSwitch") = "TRUE", CheckState.Checked, CheckState.Unchecked)
            AddHandler UiChkMasterSwitch.CheckedChanged, AddressOf UiChkMasterSwitch_CheckedChanged
            If PreferencesCompany.GetValue("FormFloat") = "TRUE" Then UiChkFloat.Checked = True
            ' This box uses Handles, so setting it here can fire
            ' uiChkSharePreferences_CheckedChanged. That handler stores the same value again and
            ' resets the path text.
            uiChkSharePreferences.Checked = PreferencesCompany.ImpactSharedPreferences
            If PreferencesCompany.ImpactSharedPreferences = "TRUE" Then
                txtNetWorkPaths.Text = PreferencesCompany.PreferenceFolderShared
            Else
                txtNetWorkPaths.Text = PreferencesCompany.PreferenceFolder
            End If

            chkAutoRefresh.Checked = IIf(PreferencesCompany.GetValue("CurrentView.AutoRefresh") = "TRUE", True, False)
            ' An empty setting leaves the slider at its designer default.
            If PreferencesCompany.GetValue("CurrentView.AutoRefreshMinutes") <> String.Empty Then
                uitbarTimerInterval.Value = CInt(PreferencesCompany.GetValue("CurrentView.AutoRefreshMinutes"))
            End If
            chkEnhanceActivityTab.Checked = IIf(PreferencesCompany.GetValue("CurrentView.EnhanceActitityTab") = "TRUE", True, False)
            chkEnhanceOpportunityTab.Checked = IIf(PreferencesCompany.GetValue("CurrentView.EnhanceOpportunityTab") = "TRUE", True, False)
        Catch ex As Exception
            LogError.Write(ex, "Preferences:LoadPreferences")
        End Try

    End Sub

    Private Sub linkPurchase_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles linkPurchase.LinkClicked
        System.Diagnostics.Process.Start("http://vendor.example/item.aspx?sku=DCIMCoLP&Action=Add")
    End Sub

  
    ''' <summary>
    ''' Writes MasterSwitch at once on each toggle; SavePreferences does not cover this key.
    ''' </summary>
    Private Sub UiChkMasterSwitch_CheckedChanged(sender As Object, e As System.EventArgs)

        If UiChkMasterSwitch.CheckState = CheckState.Checked Then
            PreferencesCompany.SetValue("MasterSwitch", "TRUE")
        Else
            PreferencesCompany.SetValue("MasterSwitch", "FALSE")
        End If

    End Sub

    Private Sub lnkLoadedAssemblies_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkLoadedAssemblies.LinkClicked
        Dim frmAboutImpactMore As New frmAboutImpactMore(HostApplication, HostFramework, Nothing, Nothing)
        ' Both sub-dialogs are modal and are disposed as soon as they close.
        frmAboutImpactMore.ShowDialog()
        frmAboutImpactMore.Dispose()
    End Sub

    Private Sub uiBtnAdminPanel_Click(sender As System.Object, e As System.EventArgs) Handles uiBtnAdminPanel.Click
        Dim frmAboutImpactAdminModule As New frmAboutImpactAdminModule(HostApplication, HostFramework, PluginMode)
        frmAboutImpactAdminModule.ShowDialog()
        frmAboutImpactAdminModule.Dispose()
    End Sub

    Private Sub uiChkSharePreferences_CheckedChanged(sender As Object, e As System.EventArgs) Handles uiChkSharePreferences.CheckedChanged
        Try
            ' Switching the mode immediately shows the matching folder, shared or local, in the
            ' path box.
            PreferencesCompany.ImpactSharedPreferences = uiChkSharePreferences.Checked
            If PreferencesCompany.ImpactSharedPreferences Then
                txtNetWorkPaths.Text = PreferencesCompany.PreferenceFolderShared
            Else
                txtNetWorkPaths.Text = PreferencesCompany.PreferenceFolder
            End If
        Catch ex As Exception
            LogError.Write(ex, "UiChkSharedPreferences_CheckedChanged")
        End Try
    End Sub


End Class
