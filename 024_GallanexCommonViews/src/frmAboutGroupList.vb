' Builds a settings dialog that hosts a preferences user control, shows the product name and the
' version of a plugin assembly, and lets the user save or dismiss the settings. The constructor
' stores the host objects and modes, then creates the control with them and docks it in a panel.
' That control therefore exists before any button handler calls its SavePreferences. Apply and OK
' both save and then raise a shared event, and OK and Cancel set the dialog result before closing.
Imports Gallanex.Common
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Classes
Imports Act.UI
Imports Act.Framework

Public Class frmAboutGroupList
    Inherits System.Windows.Forms.Form

    Public Delegate Sub CustomEventArgs()
    ''' <summary>
    ''' Because the event is Shared, subscribers hear saves from every instance of this form, and
    ''' their handlers stay attached until they are removed, not just while one dialog is open.
    ''' </summary>
    Public Shared Event PreferencesSaved As CustomEventArgs

    Private HostApplication As ActApplication
    Private HostFramework As ActFramework
    Private PluginMode As GallanexEnumorators.PluginMode
    Private oDSSubEntities As System.Data.DataSet
    Private ProductMode As GallanexEnumorators.ProductMode
    Private ApplicationMode As GallanexEnumorators.ApplicationMode

    Private DefaultPreference As String
    Private DefaultPreferenceTab As String

    Private PreferencesGroupList As Preferences_View
    Private RegistrationDataFile As String

    Private usrAboutGroupList As usrAboutGroupList

    Public Sub New(ByVal HostApplication As ActApplication, _
                   ByVal HostFramework As ActFramework, _
                   ByVal PluginMode As GallanexEnumorators.PluginMode, _
                   ByVal oDSSubEntities As System.Data.DataSet, _
                   ByVal ProductMode As GallanexEnumorators.ProductMode, _
                   ByVal ApplicationMode As GallanexEnumorators.ApplicationMode, _
                   ByVal DefaultPreference As String, _
                   ByVal DefaultPreferenceTab As String, _
                   ByVal PreferencesGroupList As Preferences_View)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.PluginMode = PluginMode
        Me.oDSSubEntities = oDSSubEntities
        Me.ProductMode = ProductMode
        Me.ApplicationMode = ApplicationMode


        Me.DefaultPreference = DefaultPreference
        Me.DefaultPreferenceTab = DefaultPreferenceTab
        Me.RegistrationDataFile = RegistrationDataFile
        Me.PreferencesGroupList = PreferencesGroupList

        ' The control receives the same host objects, preference view and modes this form was
        ' given. Docking with Fill makes it resize with the panel.
        usrAboutGroupList = New usrAboutGroupList(HostApplication, HostFramework, PreferencesGroupList, PluginMode, ApplicationMode)
        pnlusrAboutToolkit.Controls.Add(usrAboutGroupList)
        usrAboutGroupList.BackColor = Color.White
        usrAboutGroupList.Dock = DockStyle.Fill

        lblProductNameHeader.Text = GallanexEnumorators.GetProductName(PluginMode)
        Me.Text = GallanexEnumorators.GetProductName(PluginMode) + " Settings"
        Try
            ' The version label prefers the external assembly when that file exists and otherwise
            ' reads the internal one. For example, file version parts 4, 2 and 17 become "Version
            ' 4.2 (Build 17)".
            Dim strFilePathMainExternal As String = Application.StartupPath & "\Plugins\Gallanex.UI.Impact.GroupList.v4.dll"
            Dim strFilePathMainInternal As String = Application.StartupPath & "\Plugins\Gallanex.Common.Views.v4.dll"
            If System.IO.File.Exists(strFilePathMainExternal) Then
                lblImpactVersion.Text = "Version " & _
                                    FileVersionInfo.GetVersionInfo(strFilePathMainExternal).FileMajorPart.ToString & _
                                    "." & FileVersionInfo.GetVersionInfo(strFilePathMainExternal).FileMinorPart.ToString & _
                                    " (Build " & FileVersionInfo.GetVersionInfo(strFilePathMainExternal).FileBuildPart.ToString & _
                                    ")"
            Else
                lblImpactVersion.Text = "Version " & _
                                    FileVersionInfo.GetVersionInfo(strFilePathMainInternal).FileMajorPart.ToString & _
                                    "." & FileVersionInfo.GetVersionInfo(strFilePathMainInternal).FileMinorPart.ToString & _
                                    " (Build " & FileVersionInfo.GetVersionInfo(strFilePathMainInternal).FileBuildPart.ToString & _
                                    ")"
            End If
        Catch ex As Exception
            ' If reading the version fails, for example because the fallback file is absent, the
            ' error is logged and the label keeps its designer text, so the dialog still opens.
            LogError.Write(ex, "FileVersionInfo.GetVersionInfo")
        End Try
    End Sub

    Private Sub uiBtnApply_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiBtnApply.Click

        ' Apply saves and notifies subscribers but leaves the dialog open and its DialogResult
        ' unchanged.
        usrAboutGroupList.SavePreferences()
        RaiseEvent PreferencesSaved()
    End Sub

    Private Sub uiBtnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiBtnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub uiBtnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiBtnOK.Click
        ' OK does the same save-and-notify steps as Apply, then closes with an OK result that a
        ' ShowDialog caller can read.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        usrAboutGroupList.SavePreferences()
        RaiseEvent PreferencesSaved()
        Me.Close()
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        ' The link opens through the shell's default handler for web addresses.
        System.Diagnostics.Process.Start("http://www.vendor.example")
    End Sub

End Class
