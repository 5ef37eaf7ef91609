' Provides a settings and about panel for a group list add-in running inside the Act host. The
' constructor stores the host objects, then loads stored preferences into the checkboxes and fills
' the registration fields from an XML file. It then shows or hides controls according to the
' plugin mode, the application mode and the current user's role. Preferences are read and written
' through PreferencesGroup as the strings "TRUE" and "FALSE". The master switch and share
' checkboxes save as soon as they change, while the float and enhance-tab options are written only
' when SavePreferences is called.
Imports Act.Shared
Imports Act.Framework
Imports Act.Framework.MutableEntities
Imports Act.UI
Imports System.IO

Imports Gallanex.Common.Data
Imports Gallanex.Common.WebService
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports Gallanex.Common.DocEngine

Public Class usrAboutGroupList

    ''' <summary>
    ''' These host objects are kept so the dialogs opened from the event handlers can receive them.
    ''' </summary>
    Private HostApplication As ActApplication
    Private HostFramework As ActFramework
    Private PreferencesGroup As Preferences_View
    Private PluginMode As GallanexEnumorators.PluginMode

    Public Sub New(ByVal HostApplication As ActApplication, ByVal HostFramework As ActFramework, _
                  ByVal PreferencesGroup As Preferences_View, ByVal PluginMode As GallanexEnumorators.PluginMode, _
                  ByVal ApplicationMode As Gallanex.Common.Utilities.GallanexEnumorators.ApplicationMode)

        ' This call is required by the designer.
        InitializeComponent()

        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.PreferencesGroup = PreferencesGroup
        Me.PluginMode = PluginMode

        ' Preferences load before the mode checks below, and any exception in either call is
        ' logged rather than raised, so construction always goes on.
        LoadPreferences()
        RefreshRegistration()
        ' In Plugin mode the master switch and registration tab are hidden. The two requirement
        ' labels are shown only in the other branch, so in Plugin mode they keep their designer
        ' visibility.
        If PluginMode = PluginMode.Plugin Then
            UiChkMasterSwitch.Visible = False
            TabRegistration.TabVisible = False
        Else
            UiChkMasterSwitch.Visible = True
            TabRegistration.TabVisible = True
            lblrequires.Visible = True
            lblrequires2.Visible = True
        End If

        If ApplicationMode = GallanexEnumorators.ApplicationMode.Runtime Then
            'disable the admin panel since the user is in runtime mode
            Me.uiBtnAdminPanel.Enabled = False
            Me.lblRuntimeMode.Visible = True
        Else
            'check to see if the current user is an admin
            If Me.HostFramework.Users.GetUser(HostFramework.Contacts.GetMyRecord.ID).Role <> Me.HostFramework.Roles.Role_Administrator Then
                Me.uiBtnAdminPanel.Enabled = False
                Me.lblRuntimeMode.Visible = True
            Else
                Me.uiBtnAdminPanel.Enabled = True
                Me.lblRuntimeMode.Visible = False
            End If
        End If
    End Sub

#Region " Registration "

    Private Sub RefreshRegistration()
        Try
            Dim RegistrationData As New Gallanex.Common.WebService.Registration.RegistrationDataTable
            ' The product-specific registration folder is tried first. The common application data
            ' folder is used only when no file is found there.
            Dim RegistrationDataPath As String = Gallanex.Common.WebService.Registration.GetRegistrationDataPath("Gallanex.UI.Impact.GroupList.v4") & "RegistrationData.xml"

            If File.Exists(RegistrationDataPath) = False Then
                'id we cannot find the registration data get the generic paths c:\documents and settings etc
                'registration data is store in common application data
                RegistrationDataPath = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\Gallanex Impact V4\\Gallanex.UI.Impact.GroupList.v4\RegistrationData.xml"
            End If
            ' If neither path exists, the three text boxes keep their designer values.
            If File.Exists(RegistrationDataPath) = True Then
                RegistrationData.ReadXml(RegistrationDataPath)
                ' Only the first row is read. A file with no rows throws here, and the exception
                ' is logged by the handler below.
                txtSerialNumber.Text = RegistrationData.Rows(0)("SerialNumber")
                txtContact.Text = RegistrationData.Rows(0)("Contact")
                txtemail.Text = RegistrationData.Rows(0)("Email")
            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "FrmAbout:RefreshGUI")
        End Try
    End Sub

#End Region

#Region " Preferences "

    ''' <summary>
    ''' This public entry point always saves with Refresh set to False.
    ''' </summary>
    Public Sub SavePreferences()
        SavePreferences(False)
    End Sub

    Private Sub SavePreferences(ByVal Refresh As Boolean)
        Try
            ' The key strings here must match those read in LoadPreferences letter for letter,
            ' including the existing spelling of the activity tab key.
            PreferencesGroup.SetValue("FormFloat", IIf(UiChkFloat.Checked = True, "TRUE", "FALSE"))
            PreferencesGroup.SetValue("CurrentView.EnhanceActitityTab", IIf(Me.chkEnhanceActivityTab.Checked, "TRUE", "FALSE"))
            PreferencesGroup.SetValue("CurrentView.EnhanceOpportunityTab", IIf(Me.chkEnhanceOpportunityTab.Checked, "TRUE", "FALSE"))
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "PreferencesGroup:SavePreferences")
        End Try
    End Sub

    Private Sub LoadPreferences()
        Try
            ' IIf returns a CheckState that converts to Boolean, so Checked gives True and
            ' Unchecked gives False.
            UiChkMasterSwitch.Checked = IIf(PreferencesGroup.GetValue("MasterSwitch") = "TRUE", CheckState.Checked, CheckState.Unchecked)
            ' The handler is attached only after the initial value is set, so loading does not
            ' write MasterSwitch straight back.
            AddHandler UiChkMasterSwitch.CheckedChanged, AddressOf UiChkMasterSwitch_CheckedChanged

            ' This line only ever sets the box to True. Any other stored value leaves the designer
            ' default unchanged.
            If PreferencesGroup.GetValue("FormFloat") = "TRUE" Then UiChkFloat.Checked = True
            ' This assignment raises uiChkSharePreferences_CheckedChanged when the value differs
            ' from the designer default, which writes the same value back.
            uiChkSharePreferences.Checked = PreferencesGroup.ImpactSharedPreferences

            ' CBool("TRUE") is True, so the shared folder is shown when sharing is on. This is the
            ' same choice the share handler makes.
            If PreferencesGroup.ImpactSharedPreferences = CBool("TRUE") _
            Then txtNetWorkPaths.Text = PreferencesGroup.PreferenceFolderShared Else txtNetWorkPaths.Text = PreferencesGroup.PreferenceFolder

            Me.chkEnhanceActivityTab.Checked = IIf(PreferencesGroup.GetValue("CurrentView.EnhanceActitityTab") = "TRUE", True, False)
            Me.chkEnhanceOpportunityTab.Checked = IIf(PreferencesGroup.GetValue("CurrentView.EnhanceOpportunityTab") = "TRUE", True, False)
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "PreferencesGroup:LoadPreferences")
        End Try
    End Sub

#End Region

#Region " Event Handlers "

    Private Sub linkPurchase_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles linkPurchase.LinkClicked
        ' Opens the purchase page through the shell in the default browser.
        System.Diagnostics.Process.Start("http://www.vendor.example/item.aspx?sku=DCIMGLP&Action=Add")
    End Sub

    ''' <summary>
    ''' Wired manually in LoadPreferences rather than through Handles. It writes the new state
    ''' immediately, without waiting for SavePreferences.
    ''' </summary>
    Private Sub UiChkMasterSwitch_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If UiChkMasterSwitch.CheckState = Windows.Forms.CheckState.Checked Then
            PreferencesGroup.SetValue("MasterSwitch", "TRUE")
        Else
            PreferencesGroup.SetValue("MasterSwitch", "FALSE")
        End If
    End Sub

    Private Sub lnkLoadedAssemblies_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkLoadedAssemblies.LinkClicked
        ' The Using block disposes the modal dialog once it closes.
        Using frmAboutImpactMore As New frmAboutImpactMore(Me.HostApplication, Me.HostFramework, Nothing, Nothing)
            frmAboutImpactMore.ShowDialog()
        End Using
    End Sub

    Private Sub uiBtnAdminPanel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnAdminPanel.Click
        Using frmAboutImpactAdminModule As New frmAboutImpactAdminModule(Me.HostApplication, Me.HostFramework, Me.PluginMode)
            frmAboutImpactAdminModule.ShowDialog()
        End Using
    End Sub

    Private Sub uiChkSharePreferences_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiChkSharePreferences.CheckedChanged
        Try
            ' Setting the property first means the folder shown below reflects the new sharing
            ' state.
            PreferencesGroup.ImpactSharedPreferences = uiChkSharePreferences.Checked
            If PreferencesGroup.ImpactSharedPreferences Then
                txtNetWorkPaths.Text = PreferencesGroup.PreferenceFolderShared
            Else
                txtNetWorkPaths.Text = PreferencesGroup.PreferenceFolder
            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "UiChkSharedPreferences_CheckedChanged")
        End Try
    End Sub

#End Region

End Class
