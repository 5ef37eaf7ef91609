' Builds a modal settings dialog that hosts a preferences user control for the task-list plugin
' mode and saves through that control. The constructor stores the host objects and preference sets
' it receives, creates the control, and fills the header with the product name and a version
' string read from a plugin library on disk. Apply, OK and Cancel decide whether the control's
' SavePreferences runs and what DialogResult the caller sees.
Imports Act.Framework
Imports Act.UI
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities.LogError
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports System.IO

Public Class frmSettingsTaskList

    Private HostApplication As ActApplication
    Private HostFramework As ActFramework
    Private oDSSubEntities As DataSet
    Private ProductMode As ProductMode
    Private ApplicationMode As ApplicationMode
    Private DefaultPreference As String
    Private DefaultPreferenceTab As String
    Private Preferences As Preferences_Impact
    Private PreferencesCalendar As Preferences_Calendar
    Private PreferencesTask As Preferences_TaskList

    ''' <summary>
    ''' The hosted control owns the settings fields; every save in this form goes through its
    ''' SavePreferences.
    ''' </summary>
    Private usrAboutTasks As usrAboutTasks

    Public Sub New(ByVal HostApplication As ActApplication, ByVal HostFramework As ActFramework, _
                   ByVal oDSSubEntities As DataSet, ByVal ProductMode As ProductMode, ByVal ApplicationMode As ApplicationMode, _
                   ByVal DefaultPreference As String, ByVal DefaultPreferenceTab As String, ByVal Preferences As Preferences_Impact, ByVal PreferencesCalendar As Preferences_Calendar, _
                   ByVal PreferencesTask As Preferences_TaskList)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.oDSSubEntities = oDSSubEntities
        Me.ProductMode = ProductMode
        Me.ApplicationMode = ApplicationMode
        Me.DefaultPreference = DefaultPreference
        Me.DefaultPreferenceTab = DefaultPreferenceTab
        Me.Preferences = Preferences
        Me.PreferencesCalendar = PreferencesCalendar
        Me.PreferencesTask = PreferencesTask

        ' The control gets the task-list preferences and the shared preferences. It is docked to
        ' fill the panel so it resizes with the dialog.
        Me.usrAboutTasks = New usrAboutTasks(Me.HostApplication, Me.HostFramework, Me.PreferencesTask, Me.Preferences, PluginMode.TaskListPlus, Me.ApplicationMode, Me.DefaultPreferenceTab)
        pnlusrAboutCalendar.Controls.Add(Me.usrAboutTasks)
        Me.usrAboutTasks.BackColor = Color.White
        Me.usrAboutTasks.Dock = DockStyle.Fill

        Try

            Dim VersionFile As String
            Dim VersionFileIsNew As String

            ' Both paths are built from the startup folder's Plugins subfolder. The first library
            ' is preferred, and the second is read only when the first is absent.
            VersionFile = Application.StartupPath + "\Plugins\Gallanex.UI.Impact.TaskList.v4.dll"
            VersionFileIsNew = Application.StartupPath + "\Plugins\Gallanex.Common.Views.v4.dll"

            If File.Exists(VersionFile) Then
                lblImpactVersion.Text = "Version " & FileVersionInfo.GetVersionInfo(VersionFile).FileMajorPart.ToString & _
                       "." & FileVersionInfo.GetVersionInfo(VersionFile).FileMinorPart.ToString & _
                       " (Build " & FileVersionInfo.GetVersionInfo(VersionFile).FileBuildPart.ToString & ")"
            Else
                ' This branch does not check that the file exists. If GetVersionInfo throws, the
                ' catch logs it, and the title and header lines below are skipped because they sit
                ' in the same Try.
                lblImpactVersion.Text = "Version " & FileVersionInfo.GetVersionInfo(VersionFileIsNew).FileMajorPart.ToString & _
                   "." & FileVersionInfo.GetVersionInfo(VersionFileIsNew).FileMinorPart.ToString & _
                   " (Build " & FileVersionInfo.GetVersionInfo(VersionFileIsNew).FileBuildPart.ToString & ")"
            End If
            Me.Text = GetProductName(PluginMode.TaskListPlus) + " Settings"
            lblProductNameHeader.Text = GetProductName(PluginMode.TaskListPlus)

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "FileVersionInfo.GetVersionInfo")
        End Try

    End Sub

    Private Sub uiBtnApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnApply.Click
        ' Apply saves without closing or setting a DialogResult, so the dialog stays open for more
        ' edits.
        Me.usrAboutTasks.SavePreferences()
    End Sub
    Private Sub uiBtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub uiBtnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiBtnOK.Click
        ' The result is set before saving, so a caller of ShowDialog sees OK once the form closes.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.usrAboutTasks.SavePreferences()
        Me.Close()
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        ' Opens the fixed web address through the shell's default handler for links.
        System.Diagnostics.Process.Start("http://www.vendor.example")
    End Sub
End Class
