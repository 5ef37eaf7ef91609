' Backs an about and settings panel: the constructor stores the host objects, preference view and
' plugin mode, loads saved preferences into the checkboxes and fills the registration fields from
' an XML file. It then shows or hides controls according to the plugin mode, the application mode
' and the current user's role. Checkbox handlers write changes straight back to the preference
' view, while the public SavePreferences stores only the float setting. The admin button and one
' link open modal forms that get the same host objects.
Imports Act.Framework
Imports Act.UI
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities
Imports gextension
Imports Janus.Windows.UI.StatusBar
Imports Janus.Windows.UI.Tab

Partial Public Class usrAboutNoteList


#Region "Global Variables"
    Dim HostApplication As ActApplication
    Dim HostFramework As ActFramework
    Dim PreferencesNote As Preferences_View
    Dim PluginMode As GallanexEnumorators.PluginMode

#End Region

#Region "Constructor"


    Public Sub New(ByVal HostApplication As ActApplication, ByVal HostFramework As ActFramework, ByVal PreferencesNote As Preferences_View, ByVal PluginMode As GallanexEnumorators.PluginMode, ByVal ApplicationMode As GallanexEnumorators.ApplicationMode)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.PreferencesNote = PreferencesNote
        Me.PluginMode = PluginMode
        ' Preferences are loaded before the visibility checks below, and LoadPreferences attaches
        ' the master switch handler, so this order must stay.
        LoadPreferences()
        RefreshRegistration()

        ' In Custom mode the master switch and the registration tab are hidden; any other mode
        ' shows both.
        If PluginMode = GallanexEnumorators.PluginMode.Custom Then
            UiChkMasterSwitch.Visible = False
            TabRegistration.TabVisible = False
        Else
            UiChkMasterSwitch.Visible = True
            TabRegistration.TabVisible = True
        End If

        ' Runtime mode always disables the admin panel; otherwise only a user whose role equals
        ' the administrator role gets it enabled.
        If ApplicationMode = GallanexEnumorators.ApplicationMode.Runtime Then
            uiBtnAdminPanel.Enabled = False
            lblRuntimeMode.Visible = True
        Else
            ' Finds the current user by the ID of the user's own contact record and compares that
            ' user's role with the administrator role.
            If HostFramework.Users.GetUser(HostFramework.Contacts.GetMyRecord.ID).Role <> HostFramework.Roles.Role_Administrator Then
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


            Dim regtable As New Gallanex.Common.WebService.Registration.RegistrationDataTable
            ' The first candidate path comes from the registration helper; the next line falls
            ' back to a fixed folder under the common application data folder.
            Dim regfile As String = Gallanex.Common.WebService.Registration.GetRegistrationDataPath("Gallanex.UI.Impact.NotesList.v4") + "RegistrationData.xml"
            If Not IO.File.Exists(regfile) Then
                regfile = CStr(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData)) & "\Gallanex Impact V4\" & "\" & "Gallanex.UI.Impact.NotesList.v4" & "\" & "RegistrationData.xml"
            End If
            ' If neither file exists the fields keep their designer text; a file with no rows
            ' makes Rows(0) throw, and the catch logs it.
            If IO.File.Exists(regfile) Then
                regtable.ReadXml(regfile)
                txtSerialNumber.Text = regtable.Rows(0).Item("SerialNumber")
                txtContact.Text = regtable.Rows(0).Item("Contact")
                txtemail.Text = regtable.Rows(0).Item("Email")
            End If


        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "FrmAbout:RefreshGUI")
        End Try
    End Sub


#End Region

#Region "Preferences"
    Public Sub SavePreferences()
        SavePreferences(False)
    End Sub
    Private Sub SavePreferences(ByVal Refresh As Boolean)
        Try
            ' Stores the strings "TRUE" or "FALSE", which are the exact values LoadPreferences
            ' compares against.
            PreferencesNote.SetValue("FormFloat", IIf(UiChkFloat.Checked = True, "TRUE", "FALSE"))
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "PreferencesNote:SavePreferences")
        End Try
    End Sub

    Private Sub LoadPreferences()

        Try
            ' Any stored value other than "TRUE", including a missing one, leaves the master
            ' switch unchecked.
            UiChkMasterSwitch.Checked = IIf(PreferencesNote.GetValue("MasterSwitch") = "TRUE", CheckState.Checked, CheckState.Unchecked)
            ' The handler is attached only after the initial Checked value is set, so loading does
            ' not write MasterSwitch back to preferences.
            AddHandler UiChkMasterSwitch.CheckedChanged, AddressOf UiChkMasterSwitch_CheckedChanged

            ' Only "TRUE" changes the checkbox; any other value leaves its designer default in
            ' place.
            If PreferencesNote.GetValue("FormFloat") = "TRUE" Then
                UiChkFloat.Checked = True
            End If


            uiChkSharePreferences.Checked = PreferencesNote.ImpactSharedPreferences


            ' The shared flag decides whether the shared folder or the local preference folder is
            ' shown in the path box.
            If PreferencesNote.ImpactSharedPreferences = "TRUE" Then
                txtNetWorkPaths.Text = PreferencesNote.PreferenceFolderShared
            Else
                txtNetWorkPaths.text = PreferencesNote.PreferenceFolder
            End If

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "PreferencesNote:LoadPreferences")
        End Try
    End Sub
#End Region

#Region "Forms Events"

    Private Sub linkPurchase_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles linkPurchase.LinkClicked
        System.Diagnostics.Process.Start("http://vendor.example/item.aspx?sku=DCIMGLP&Action=Add")
    End Sub

#End Region

    ''' <summary>
    ''' Attached in LoadPreferences rather than by Handles, so it only runs for changes made after
    ''' loading.
    ''' </summary>
    Private Sub UiChkMasterSwitch_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If UiChkMasterSwitch.CheckState = CheckState.Checked Then
            PreferencesNote.SetValue("MasterSwitch", "TRUE")
        Else
            PreferencesNote.SetValue("MasterSwitch", "FALSE")
        End If

    End Sub

    Private Sub lnkLoadedAssemblies_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkLoadedAssemblies.LinkClicked
        ' Using disposes the dialog once ShowDialog returns.
        Using frmAbout As New frmAboutImpactMore(Me.HostApplication, Me.HostFramework, Nothing, Nothing)
            frmAbout.ShowDialog()
        End Using

    End Sub

    Private Sub uiBtnAdminPanel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnAdminPanel.Click
        Using optfrm As New frmAboutImpactAdminModule(HostApplication, HostFramework, PluginMode)
            optfrm.ShowDialog()
        End Using

    End Sub

    Private Sub uiChkSharePreferences_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiChkSharePreferences.CheckedChanged
        Try
            ' Setting the flag first means the read just after it picks the folder that matches
            ' the new state.
            PreferencesNote.ImpactSharedPreferences = CBool(uiChkSharePreferences.Checked)
            If PreferencesNote.ImpactSharedPreferences Then
                txtNetWorkPaths.Text = PreferencesNote.PreferenceFolderShared
            Else
                txtNetWorkPaths.Text = PreferencesNote.PreferenceFolder
            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "UiChkSharedPreferences_CheckedChanged")
        End Try
    End Sub


End Class
