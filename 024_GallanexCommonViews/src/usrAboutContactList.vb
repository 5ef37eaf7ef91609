' Shows plugin settings and registration details inside the host application and writes setting
' changes back to a preferences view. The constructor stores the host objects, loads saved
' settings into the checkboxes and fills the registration fields from an XML file. It then shows
' or hides controls by plugin mode, and enables the admin panel only for administrators outside
' runtime mode. Checkbox handlers save some settings at once, while the float and tab-enhancement
' choices are saved only when the host calls SavePreferences.
Imports Janus.Windows.GridEX
Imports Act.Framework
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.WebService
Imports System.IO


Public Class usrAboutContactList

    Private HostApplication As Act.UI.ActApplication

    Private HostFramework As Act.Framework.ActFramework

    Private PreferencesContactList As Preferences_View

    Private PluginMode As GallanexEnumorators.PluginMode

    Public Sub New(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework, ByVal PreferencesContactList As Preferences_View, ByVal PluginMode As GallanexEnumorators.PluginMode, ByVal ApplicationMode As GallanexEnumorators.ApplicationMode)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.PreferencesContactList = PreferencesContactList
        Me.PluginMode = PluginMode

        ' Preferences load before registration and visibility setup; both methods catch and log
        ' their own errors, so the constructor goes on even if either fails.
        LoadPreferences()

        RefreshRegistration()

        If PluginMode = GallanexEnumorators.PluginMode.igiImpactJounal Then
            Me.UiChkMasterSwitch.Visible = False
            TabRegistration.TabVisible = False
        Else
            Me.UiChkMasterSwitch.Visible = True
            TabRegistration.TabVisible = True
            lblrequires.Visible = True
            lblrequires2.Visible = True
        End If

        If ApplicationMode = GallanexEnumorators.ApplicationMode.RunTime Then
            uiBtnAdminPanel.Enabled = False
            lblRuntimeMode.Visible = True
        Else
            ' The current user is found through their own contact record; only the administrator
            ' role enables the admin panel, and any other role shows the runtime label instead.
            If Not Me.HostFramework.Users.GetUser(Me.HostFramework.Contacts.GetMyRecord.ID).Role Is Me.HostFramework.Roles.Role_Administrator Then
                uiBtnAdminPanel.Enabled = False
                lblRuntimeMode.Visible = True
            Else
                uiBtnAdminPanel.Enabled = True
                lblRuntimeMode.Visible = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Public entry for the host; it saves the float and tab-enhancement checkbox states, which no
    ''' handler saves when they change.
    ''' </summary>
    Public Sub SavePreferences()
        SavePreferences(False)
    End Sub

    Private Sub SavePreferences(ByVal Refresh As Boolean)
        Try
            ' Each flag is stored as the string "TRUE" or "FALSE"; LoadPreferences reads the same
            ' keys and treats anything but "TRUE" as off, so the key spellings must match exactly
            ' in both places.
            PreferencesContactList.SetValue("FormFloat", IIf(Me.UiChkFloat.Checked = True, "TRUE", "FALSE"))
            PreferencesContactList.SetValue("CurrentView.EnhanceActitityTab", IIf(chkEnhanceActivityTab.Checked = True, "TRUE", "FALSE"))
            PreferencesContactList.SetValue("CurrentView.EnhanceOpportunityTab", IIf(chkEnhanceOpportunityTab.Checked = True, "TRUE", "FALSE"))

        Catch exception As Exception
            LogError.Write(exception, String.Format("PreferencesContactList:SavePreferences"))

        End Try
    End Sub

    Private Sub RefreshRegistration()
        Try
            Dim table As New Registration.RegistrationDataTable()
            Dim path As String = Registration.GetRegistrationDataPath("Gallanex.UI.Impact.ContactList.v4") & "RegistrationData.xml"

            ' When the file is not at the registration path, falls back to a fixed folder under
            ' the machine-wide application data folder.
            If File.Exists(path) = False Then
                path = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\Gallanex Impact V4\" & "\" & "Gallanex.UI.Impact.ContactList.v4" & "\RegistrationData.xml"
            End If

            If File.Exists(path) Then
                table.ReadXml(path)

                ' Only the first row is read; a file with no rows throws here and the catch below
                ' logs it, leaving the fields unchanged.
                txtSerialNumber.Text = table.Rows(0)("SerialNumber")
                txtContact.Text = table.Rows(0)("Contact")
                txtemail.Text = table.Rows(0)("Email")

            End If
        Catch exception As Exception
            LogError.Write(exception, String.Format("FrmAbout:RefreshGUI"))

        End Try
    End Sub

    Private Sub LoadPreferences()
        Try
            UiChkMasterSwitch.Checked = IIf(PreferencesContactList.GetValue("MasterSwitch") = "TRUE", CheckState.Checked, CheckState.Unchecked)
            ' The handler is attached after the initial value is set, so loading the stored state
            ' does not write MasterSwitch back to the preferences.
            AddHandler UiChkMasterSwitch.CheckedChanged, AddressOf UiChkMasterSwitch_CheckedChanged

            If PreferencesContactList.GetValue("FormFloat") = "TRUE" Then UiChkFloat.Checked = True

            ' Because uiChkSharePreferences_CheckedChanged is wired through Handles, a change here
            ' runs that handler, which writes the value back and sets the path text before the
            ' lines below set it again.
            uiChkSharePreferences.Checked = PreferencesContactList.ImpactSharedPreferences

            If PreferencesContactList.ImpactSharedPreferences = "TRUE" Then
                txtNetWorkPaths.Text = PreferencesContactList.PreferenceFolderShared
            Else
                txtNetWorkPaths.Text = PreferencesContactList.PreferenceFolder
            End If

            chkEnhanceActivityTab.Checked = IIf(PreferencesContactList.GetValue("CurrentView.EnhanceActitityTab") = "TRUE", True, False)
            chkEnhanceOpportunityTab.Checked = IIf(PreferencesContactList.GetValue("CurrentView.EnhanceOpportunityTab") = "TRUE", True, False)

        Catch exception As Exception
            LogError.Write(exception, String.Format("PreferencesContactList:LoadPreferences"))

        End Try
    End Sub

    Private Sub linkPurchase_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles linkPurchase.LinkClicked
        ' Opens the purchase page in the system's default browser.
        System.Diagnostics.Process.Start("http://www.vendor.example/item.aspx?sku=DCIMCLP&Action=Add")
    End Sub

    Private Sub UiChkMasterSwitch_CheckedChanged(sender As Object, e As EventArgs)
        If UiChkMasterSwitch.CheckState = CheckState.Checked Then
            PreferencesContactList.SetValue("MasterSwitch", "TRUE")
        Else
            PreferencesContactList.SetValue("MasterSwitch", "FALSE")
        End If
    End Sub

    Private Sub lnkLoadedAssemblies_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkLoadedAssemblies.LinkClicked
        ' The form is shown modally and disposed by Using when it closes.
        Using frm As New frmAboutImpactMore(Me.HostApplication, Me.HostFramework, Nothing, Nothing)
            frm.ShowDialog()
        End Using
    End Sub

    Private Sub uiBtnAdminPanel_Click(sender As Object, e As EventArgs) Handles uiBtnAdminPanel.Click
        Using frm As New frmAboutImpactAdminModule(Me.HostApplication, Me.HostFramework, Me.PluginMode)
            frm.ShowDialog()
        End Using

    End Sub

    Private Sub uiChkSharePreferences_CheckedChanged(sender As Object, e As EventArgs) Handles uiChkSharePreferences.CheckedChanged
        Try
            ' The shared flag decides which folder is shown: the shared folder when on, the local
            ' preference folder when off.
            PreferencesContactList.ImpactSharedPreferences = uiChkSharePreferences.Checked

            If PreferencesContactList.ImpactSharedPreferences Then
                txtNetWorkPaths.Text = PreferencesContactList.PreferenceFolderShared
            Else
                txtNetWorkPaths.Text = PreferencesContactList.PreferenceFolder
            End If
        Catch ex As Exception
            LogError.Write(ex, "UiChkSharedPreferences_CheckedChanged")
        End Try
    End Sub
End Class
