' A user control for an about and settings panel that shows registration details from an XML file,
' mirrors stored preference values in its checkboxes and writes changes back to the shared
' Preferences_View. The constructor stores the host references and preferences object, then loads
' preferences, then registration details, then decides what is visible. Plugin mode hides the
' master switch and the registration tab. The admin panel button is enabled only outside runtime
' mode and only when the current user holds the administrator role.
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.GallanexEnumorators

Public Class usrAboutHistoryList
    Private HostApplication As Act.UI.ActApplication
    Private HostFramework As Act.Framework.ActFramework
    Private PreferencesHistory As Preferences_View
    Private PluginMode As GallanexEnumorators.PluginMode
    Public Sub New(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework, _
                   ByVal PreferencesHistory As Preferences_View, ByVal PluginMode As GallanexEnumorators.PluginMode, ByVal ApplicationMode As GallanexEnumorators.ApplicationMode)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.PreferencesHistory = PreferencesHistory
        Me.PluginMode = PluginMode
        ' These calls must follow the field assignments above, because both read fields set there;
        ' any exception they raise is caught and logged inside them.
        LoadPreferences()
        RefreshRegistration()

        If PluginMode = GallanexEnumorators.PluginMode.Plugin Then
            UiChkMasterSwitch.Visible = False
            TabRegistration.TabVisible = False
        Else
            UiChkMasterSwitch.Visible = True
            TabRegistration.TabVisible = True
        End If

        If ApplicationMode = GallanexEnumorators.ApplicationMode.Runtime Then
            uiBtnAdminPanel.Enabled = False
            lblRuntimeMode.Visible = True
        Else
            ' The current user is found through the ID of the current contact record, then
            ' compared against the framework's administrator role.
            Dim myUser As Act.Framework.IUser = HostFramework.Users.GetUser(HostFramework.Contacts.GetMyRecord.ID)
            If myUser.Role <> HostFramework.Roles.Role_Administrator Then
                uiBtnAdminPanel.Enabled = False
                lblRuntimeMode.Visible = True
            Else
                uiBtnAdminPanel.Enabled = True
                lblRuntimeMode.Visible = False
            End If
        End If

    End Sub

    Private Sub RefreshRegistration()
        Dim pathReg As String
        Try
            Dim tblReg As New Gallanex.Common.WebService.Registration.RegistrationDataTable

            ' The primary location comes from the registration service; if no file is there, the
            ' common application data folder is tried instead.
            pathReg = WebService.Registration.GetRegistrationDataPath("Gallanex.UI.Impact.HistoryList.v4") & "RegistrationData.xml"

            If IO.File.Exists(pathReg) = False Then
                pathReg = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\Gallanex Impact V4\\" & "Gallanex.UI.Impact.HistoryList.v4\" & "RegistrationData.xml"
            End If

            If IO.File.Exists(pathReg) Then
                tblReg.ReadXml(pathReg)
                ' Only the first row is read, so a file with no rows throws here and the fields
                ' stay empty after the error is logged.
                txtSerialNumber.Text = tblReg.Rows(0)("SerialNumber")
                txtContact.Text = tblReg.Rows(0)("Contact")
                txtemail.Text = tblReg.Rows(0)("Email")
            End If
        Catch ex As Exception
            LogError.Write(ex, "FrmAbout:RefreshGUI")
        End Try

    End Sub

    Public Sub SavePreferences()
        SavePreferences(False)
    End Sub

    Private Sub SavePreferences(ByVal Refresh As Boolean)
        Try
            ' The flag is stored as the text "TRUE" or "FALSE", the same form LoadPreferences
            ' compares against.
            PreferencesHistory.SetValue("FormFloat", IIf(UiChkFloat.Checked = True, "TRUE", "FALSE"))
        Catch ex As Exception
            LogError.Write(ex, "PreferencesHistory:SavePreferences")
        End Try
    End Sub

    Private Sub LoadPreferences()
        Try
            ' Any stored value other than exactly "TRUE", including an empty one, leaves the
            ' switch unchecked.
            Me.UiChkMasterSwitch.Checked = IIf(PreferencesHistory.GetValue("MasterSwitch") = "TRUE", CheckState.Checked, CheckState.Unchecked)
            ' The handler is attached only after the initial value is set, so loading does not
            ' write the value straight back to preferences.
            AddHandler UiChkMasterSwitch.CheckedChanged, AddressOf UiChkMasterSwitch_CheckedChanged
            ' This can only turn the checkbox on; a stored "FALSE" leaves the designer default in
            ' place.
            If PreferencesHistory.GetValue("FormFloat") = "TRUE" Then UiChkFloat.Checked = True

            uiChkSharePreferences.Checked = PreferencesHistory.ImpactSharedPreferences

            ' The path box shows the shared preference folder when sharing is on and the local
            ' preference folder otherwise.
            If PreferencesHistory.ImpactSharedPreferences = "TRUE" Then
                txtNetWorkPaths.Text = PreferencesHistory.PreferenceFolderShared
            Else
                txtNetWorkPaths.Text = PreferencesHistory.PreferenceFolder
            End If

        Catch ex As Exception
            LogError.Write(ex, "PreferencesHistory:LoadPreferences")
        End Try
    End Sub

    Private Sub linkPurchase_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles linkPurchase.LinkClicked
        Process.Start("http://store.vendor.example/item.aspx?sku=DCIMGLP&Action=Add")
    End Sub

    ''' <summary>
    ''' Wired manually in LoadPreferences rather than through a Handles clause, so it fires only for
    ''' changes made after loading.
    ''' </summary>
    Private Sub UiChkMasterSwitch_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If UiChkMasterSwitch.CheckState = CheckState.Checked Then
            PreferencesHistory.SetValue("MasterSwitch", "TRUE")
        Else
            PreferencesHistory.SetValue("MasterSwitch", "FALSE")
        End If
    End Sub

    Private Sub lnkLoadedAssemblies_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkLoadedAssemblies.LinkClicked
        ' Using disposes each dialog once it closes, so every click builds a fresh form.
        Using frmMore As New frmAboutImpactMore(HostApplication, HostFramework, Nothing, Nothing)
            frmMore.ShowDialog()
        End Using
    End Sub

    Private Sub uiBtnAdminPanel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiBtnAdminPanel.Click
        Using frmAdmin As New frmAboutImpactAdminModule(HostApplication, HostFramework, PluginMode)
            frmAdmin.ShowDialog()
        End Using
    End Sub

    Private Sub uiChkSharePreferences_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiChkSharePreferences.CheckedChanged
        Try
            ' The new flag is written first, so the folder chosen below reflects the new setting.
            PreferencesHistory.ImpactSharedPreferences = uiChkSharePreferences.Checked

            If PreferencesHistory.ImpactSharedPreferences Then
                txtNetWorkPaths.Text = PreferencesHistory.PreferenceFolderShared
            Else
                txtNetWorkPaths.Text = PreferencesHistory.PreferenceFolder
            End If
        Catch ex As Exception
            LogError.Write(ex, "UiChkSharedPreferences_CheckedChanged")
        End Try
    End Sub


End Class
