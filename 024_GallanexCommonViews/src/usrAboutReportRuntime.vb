' A user control that shows and edits the report runtime's preferences and displays its
' registration details. On construction it copies the stored preference strings into its controls,
' reads the registration XML, and then hides or disables parts of the view based on plugin mode,
' application mode and the current user's role. All preferences go through the shared
' Preferences_View object. The master switch writes its value back as soon as it is toggled, while
' the view style and category settings are written only when the public SavePreferences is called.
' Exceptions are logged, not raised.
Imports System.Windows.Forms
Imports System.IO
Imports Act.Shared
Imports Act.Framework
Imports Act.UI
Imports Act.UI.Form
Imports Gallanex.Common.Utilities
Imports Microsoft.Win32
Imports System.Diagnostics
Imports Janus.Windows.UI.Dock
Imports Act.Framework.MutableEntities
Imports Gallanex.Common.WebService
Imports System.Data
Imports System.Xml

Public Class usrAboutReportRuntime
    Private HostApplication As ActApplication
    Private HostFramework As ActFramework
    Private PreferencesReportRuntime As Gallanex.Common.Classes.Preferences_View
    Private PluginMode As GallanexEnumorators.PluginMode

    Public Sub New(ByVal HostApplication As ActApplication, _
                   ByVal HostFramework As ActFramework, _
                   ByVal PreferencesReportRuntime As Gallanex.Common.Classes.Preferences_View, _
                   ByVal PluginMode As GallanexEnumorators.PluginMode, _
                   ByVal ApplicationMode As GallanexEnumorators.ApplicationMode)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.PreferencesReportRuntime = PreferencesReportRuntime
        Me.PluginMode = PluginMode

        ' LoadPreferences attaches the master switch handler only after setting its initial state,
        ' so loading does not write "MasterSwitch" back.
        LoadPreferences()
        Me.RefreshRegistration()

        ' When PluginMode equals 1, the master switch and the registration tab are hidden.
        If PluginMode = 1 Then
            UiChkMasterSwitch.Visible = False
            TabRegistration.TabVisible = False
        Else
            UiChkMasterSwitch.Visible = True
            TabRegistration.TabVisible = True
        End If

        If ApplicationMode = 1 Then
            uiBtnAdminPanel.Enabled = False
            lblRuntimeMode.Visible = True
        Else
            ' Outside application mode 1, the admin panel is enabled only when the user linked to
            ' the current user's own contact record holds the administrator role; otherwise the
            ' runtime mode label is shown instead.
            If Me.HostFramework.Users.GetUser(Me.HostFramework.Contacts.GetMyRecord().ID).Role <> Me.HostFramework.Roles.Role_Administrator Then
                uiBtnAdminPanel.Enabled = False
                lblRuntimeMode.Visible = True
            Else
                uiBtnAdminPanel.Enabled = True
                lblRuntimeMode.Visible = False
            End If
        End If

    End Sub

    Private Sub RefreshRegistration()

        Try

            Dim table As New Registration.RegistrationDataTable
            ' The path from GetRegistrationDataPath is tried first, then a fixed folder under
            ' common application data. If neither file exists, the text boxes keep their current
            ' values.
            Dim filePath As String = Registration.GetRegistrationDataPath("Gallanex.UI.Impact.ReportsRuntime.v4") & "RegistrationData.xml"

            If (System.IO.File.Exists(filePath) = False) Then
                filePath = System.Environment.GetFolderPath(System.Environment.SpecialFolder.CommonApplicationData) & "\Gallanex Impact V4\\Gallanex.UI.Impact.ReportsRuntime.v4\RegistrationData.xml"
            End If

            If System.IO.File.Exists(filePath) Then
                table.ReadXml(filePath)
                ' Only the first row is read. An empty table makes Rows(0) throw, which is caught
                ' and logged below.
                Me.txtSerialNumber.Text = table.Rows(0)("SerialNumber")
                Me.txtContact.Text = table.Rows(0)("Contact")
                Me.txtemail.Text = table.Rows(0)("Email")
            End If

        Catch ex As Exception
            LogError.Write(ex, "FrmAbout:RefreshGUI")
        End Try
    End Sub

    Public Sub SavePreferences()
        ' Delegates to the private overload with Refresh set to False.
        SavePreferences(False)
    End Sub

    Private Sub SavePreferences(ByVal Refresh As Boolean)

        Try
            ' Write values to persistence
            If cboReportViewStyle.SelectedIndex = 1 Then
                ' Index 1 stores TRUE. Any other index, including -1 when nothing is selected,
                ' stores FALSE. LoadPreferences maps these values back the same way.
                PreferencesReportRuntime.SetValue("ReplaceView", "TRUE")
            Else
                PreferencesReportRuntime.SetValue("ReplaceView", "FALSE")
            End If

            If UiChkUseCategory.Checked = True Then
                PreferencesReportRuntime.SetValue("UseCategory", "TRUE")
            Else
                PreferencesReportRuntime.SetValue("UseCategory", "FALSE")
            End If

        Catch ex As Exception
            LogError.Write(ex, "PreferencesReportRuntime:SavePreferences")
        End Try
    End Sub

    Private Sub LoadPreferences()

        Try
            ' Only the exact string "TRUE" checks the box. The CheckState result converts to a
            ' Boolean, with Checked giving True and Unchecked giving False.
            UiChkMasterSwitch.Checked = IIf(PreferencesReportRuntime.GetValue("MasterSwitch") = "TRUE", CheckState.Checked, CheckState.Unchecked)
            AddHandler UiChkMasterSwitch.CheckedChanged, AddressOf UiChkMasterSwitch_CheckedChanged

            If (PreferencesReportRuntime.GetValue("ReplaceView") = "TRUE") Then
                cboReportViewStyle.SelectedIndex = 1
            Else
                cboReportViewStyle.SelectedIndex = 0
            End If

            ' UseCategory defaults to checked, because only the exact string "FALSE" unchecks it.
            ' A missing or unexpected value therefore counts as on, the opposite of the
            ' ReplaceView default above.
            If (PreferencesReportRuntime.GetValue("UseCategory") = "FALSE") Then
                UiChkUseCategory.Checked = False
            Else
                UiChkUseCategory.Checked = True
            End If

            ' The shared preference folder is shown when the shared flag is "TRUE"; otherwise the
            ' local folder is shown.
            If PreferencesReportRuntime.ImpactSharedPreferences = "TRUE" Then
                txtNetWorkPaths.Text = PreferencesReportRuntime.PreferenceFolderShared
            Else
                txtNetWorkPaths.Text = PreferencesReportRuntime.PreferenceFolder
            End If
        Catch ex As Exception
            LogError.Write(ex, "PreferencesReportRuntime:LoadPreferences")
        End Try
    End Sub

    Private Sub linkPurchase_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles linkPurchase.LinkClicked
        Process.Start("http://softwarevendor.example/item.aspx?sku=DCIMGLP&Action=Add")
    End Sub

    Private Sub UiChkMasterSwitch_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Writes on every toggle made after LoadPreferences attaches this handler, without waiting
        ' for SavePreferences.
        If UiChkMasterSwitch.CheckState = CheckState.Checked Then
            PreferencesReportRuntime.SetValue("MasterSwitch", "TRUE")
        Else
            PreferencesReportRuntime.SetValue("MasterSwitch", "FALSE")
        End If
    End Sub

    Private Sub lnkLoadedAssemblies_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkLoadedAssemblies.LinkClicked
        ' Opens a modal dialog with the host objects and disposes it once it closes.
        Dim A = New Gallanex.Common.Views.frmAboutImpactMore(HostApplication, HostFramework, Nothing, Nothing)
        A.ShowDialog()
        A.Dispose()
    End Sub

    Private Sub uiBtnAdminPanel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnAdminPanel.Click
        ' The admin dialog receives the current plugin mode and is shown modally.
        Dim A = New Gallanex.Common.Views.frmAboutImpactAdminModule(HostApplication, HostFramework, PluginMode)
        A.ShowDialog()
    End Sub

    Private Sub UiChkUseCategory_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiChkUseCategory.CheckedChanged

    End Sub
End Class
