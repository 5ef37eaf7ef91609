' Shows the calendar settings panel inside a dialog and passes the host application, framework and
' preference objects through to an embedded user control that does the actual editing. The
' constructor stores its arguments and builds that control. It docks the control into the form's
' container and fills in the title and version labels. Apply and OK both save the control's
' preferences, reload them and ask the host to refresh its loaded views. OK and Cancel then set
' the dialog result and close the form.
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Classes

Public Class frmAboutCalendar
    Dim HostApplication As Act.UI.ActApplication
    Dim HostFramework As Act.Framework.ActFramework
    ''' <summary>
    ''' Only feeds the product name in the header label and the window title; the embedded control
    ''' is always given the calendar-settings mode instead.
    ''' </summary>
    Dim PluginMode As GallanexEnumorators.PluginMode
    Dim oDSSubEntities As DataSet
    Dim ProductMode As GallanexEnumorators.ProductMode
    Dim ApplicationMode As GallanexEnumorators.ApplicationMode
    Dim DefaultPreference As String
    Dim DefaultPreferenceTab As String
    Dim Preferences As Preferences_Impact
    Dim PreferencesCalendar As Preferences_Calendar
    Dim PreferencesTask As Preferences_TaskList

    Dim RegistrationDataFile As String

    Dim usrAboutCalendar As usrAboutCalendar

    Public Sub New(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework, ByVal PluginMode As GallanexEnumorators.PluginMode, ByVal oDSSubEntities As DataSet, ByVal ProductMode As GallanexEnumorators.ProductMode, ByVal ApplicationMode As GallanexEnumorators.ApplicationMode, ByVal DefaultPreference As String, ByVal DefaultPreferenceTab As String, ByVal Preferences As Preferences_Impact, ByVal PreferencesCalendar As Preferences_Calendar, ByVal PreferencesTask As Gallanex.Common.Classes.Preferences_TaskList)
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
        Me.Preferences = Preferences
        Me.PreferencesCalendar = PreferencesCalendar
        Me.PreferencesTask = PreferencesTask

        ' Has to run after the field assignments above, because it reads those fields rather than
        ' the constructor arguments.
        Me.usrAboutCalendar = New gallanex.common.views.usrAboutCalendar(Me.HostApplication, Me.HostFramework, Me.PreferencesCalendar, Me.Preferences, GallanexEnumorators.PluginMode.Gallanex_Calendar_Settings, Me.ApplicationMode, Me.DefaultPreferenceTab)

        'add the preference panel to the container
        Me.pnlusrAboutCalendar.Controls.Add(Me.usrAboutCalendar)
        Me.usrAboutCalendar.BackColor = Color.White
        ' Fill docking makes the control resize with the container panel.
        Me.usrAboutCalendar.Dock = DockStyle.Fill

        'lblProductNameHeader
        Me.lblProductNameHeader.Text = GallanexEnumorators.GetProductName(Me.PluginMode)

        Me.Text = GallanexEnumorators.GetProductName(Me.PluginMode) + " Settings"

        Dim strFileName As String
        Dim strFileNameBackupLocation As String

        Try
            ' The label reads like "Version 4.2 (Build 17)" when the file reports major 4, minor 2
            ' and build 17.
            strFileName = Application.StartupPath + "\Plugins\Gallanex.UI.Impact.Calendar.v4.dll"
            strFileNameBackupLocation = Application.StartupPath + "\Plugins\Gallanex.Common.Views.v4.dll"
            ' The second file is used only when the first is missing; if it is missing too, the
            ' version lookup throws and the label keeps its designer text.
            If System.IO.File.Exists(strFileName) Then
                Me.lblImpactVersion.Text = "Version " & System.Diagnostics.FileVersionInfo.GetVersionInfo(strFileName).FileMajorPart.ToString & "." & System.Diagnostics.FileVersionInfo.GetVersionInfo(strFileName).FileMinorPart.ToString & " (Build " & System.Diagnostics.FileVersionInfo.GetVersionInfo(strFileName).FileBuildPart.ToString & ")"
            Else
                'get the version infor from the backup location
                Me.lblImpactVersion.Text = "Version " & System.Diagnostics.FileVersionInfo.GetVersionInfo(strFileNameBackupLocation).FileMajorPart.ToString & "." & System.Diagnostics.FileVersionInfo.GetVersionInfo(strFileNameBackupLocation).FileMinorPart.ToString & " (Build " & System.Diagnostics.FileVersionInfo.GetVersionInfo(strFileNameBackupLocation).FileBuildPart.ToString & ")"
            End If
        Catch ex As Exception
            ' Failures are only logged, so the dialog still opens without version text.
            LogError.Write(ex, "FileVersionInfo.GetVersionInfo")
        End Try
    End Sub

    Private Sub uiBtnApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnApply.Click
        'save the preferences
        'reload the preferences and attach the updated ones to the plugin
        Me.usrAboutCalendar.SavePreferences()
        ' Reloading right after saving reads back the stored values before the host redraws its
        ' views.
        Me.usrAboutCalendar.LoadPreferences()
        HostApplication.RefreshLoadedViews()

    End Sub

    Private Sub uiBtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnCancel.Click
        ' Nothing is saved here, but anything already saved through Apply stays saved.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()

    End Sub

    Private Sub uiBtnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnOK.Click
        'save the preferences
        'reload the preferences and attach the updated ones to the plugin
        Me.DialogResult = Windows.Forms.DialogResult.OK
        ' Uses the same save, reload and refresh steps as Apply, then closes the form.
        Me.usrAboutCalendar.SavePreferences()
        Me.usrAboutCalendar.LoadPreferences()
        HostApplication.RefreshLoadedViews()
        Me.Close()
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        ' Opens the vendor web address through the shell's default handler.
        Process.Start("http://www.vendor.example")
    End Sub
End Class
