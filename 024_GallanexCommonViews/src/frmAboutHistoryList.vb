' Hosts a history-list settings control inside a dialog, labels the dialog with the product name,
' and shows a version read from a plugin file. The constructor builds and docks the user control,
' which does the real loading and saving of settings. Apply and OK both ask that control to save
' and then raise the shared PreferencesSaved event; OK also closes with an OK result. Cancel
' closes without saving.
#Region " Imports "


Imports Act.UI
Imports Act.Framework
Imports System.IO
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Classes


#End Region

Public Class frmAboutHistoryList


#Region " Class Level Declarations "

    Public Delegate Sub CustomEventArgs()
    ''' <summary>
    ''' Being Shared, handlers attach to the class rather than an instance, so they hear saves from
    ''' any open dialog and stay attached until removed.
    ''' </summary>
    Public Shared Event PreferencesSaved As CustomEventArgs
    Private HostApplication As Act.UI.ActApplication
    Private HostFramework As Act.Framework.ActFramework
    Private PluginMode As GallanexEnumorators.PluginMode
    Private oDSSubEntities As DataSet
    Private ProductMode As GallanexEnumorators.ProductMode
    Private ApplicationMode As GallanexEnumorators.ApplicationMode
    Private DefaultPreference As String
    Private DefaultPreferenceTab As String
    Private PreferencesHistoryList As Preferences_View
    Private RegistrationDataFile As String
    Private usrAboutHistoryList As usrAboutHistoryList

#End Region

#Region " Constructor "

    Public Sub New(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework, ByVal PluginMode As GallanexEnumorators.PluginMode, ByVal oDSSubEntities As DataSet, ByVal ProductMode As GallanexEnumorators.ProductMode, ByVal ApplicationMode As GallanexEnumorators.ApplicationMode, ByVal DefaultPreference As String, ByVal DefaultPreferenceTab As String, ByVal PreferencesHistoryList As Preferences_View)

        ' This call is required by the Windows Form Designer.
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
        Me.PreferencesHistoryList = PreferencesHistoryList


        ' The child control receives the host objects, preference view and modes, and owns reading
        ' and writing the settings that the buttons below trigger through SavePreferences.
        Me.usrAboutHistoryList = New usrAboutHistoryList(Me.HostApplication, Me.HostFramework, Me.PreferencesHistoryList, Me.PluginMode, Me.ApplicationMode)
        Me.pnlusrAboutToolkit.Controls.Add(Me.usrAboutHistoryList)

        Me.usrAboutHistoryList.BackColor = Color.White
        ' Fill docking makes the control take the whole panel and resize with it.
        Me.usrAboutHistoryList.Dock = DockStyle.Fill


        lblProductNameHeader.Text = Gallanex.Common.Utilities.GallanexEnumorators.GetProductName(Me.PluginMode)

        Me.Text = Gallanex.Common.Utilities.GallanexEnumorators.GetProductName(Me.PluginMode) + " Settings"


        Try



            ' The Impact history-list plugin is preferred when it exists under the startup Plugins
            ' folder; otherwise the common views assembly supplies the version. The label reads as
            ' "Version major.minor (Build build)".
            Dim FileNameImpact As String = Application.StartupPath & "\Plugins\Gallanex.UI.Impact.HistoryList.v4.dll"
            Dim FileName As String = Application.StartupPath & "\Plugins\Gallanex.Common.Views.v4.dll"
            If System.IO.File.Exists(FileNameImpact) Then

                lblImpactVersion.Text = "Version " & System.Diagnostics.FileVersionInfo.GetVersionInfo(FileNameImpact).FileMajorPart.ToString() & "." & System.Diagnostics.FileVersionInfo.GetVersionInfo(FileNameImpact).FileMinorPart.ToString() + " (Build " & System.Diagnostics.FileVersionInfo.GetVersionInfo(FileNameImpact).FileBuildPart.ToString() & ")"

            Else

                lblImpactVersion.Text = "Version " & System.Diagnostics.FileVersionInfo.GetVersionInfo(FileName).FileMajorPart.ToString() & "." & System.Diagnostics.FileVersionInfo.GetVersionInfo(FileName).FileMinorPart.ToString() + " (Build " & System.Diagnostics.FileVersionInfo.GetVersionInfo(FileName).FileBuildPart.ToString() & ")"

            End If
        Catch ex As Exception
            ' If neither file exists, GetVersionInfo throws. The error is logged, the label keeps
            ' its designer text, and the form still opens.
            LogError.Write(ex, "FileVersionInfo.GetVersionInfo")
        End Try

    End Sub

#End Region

#Region " Form Events "

    Private Sub uiBtnApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnApply.Click

        ' Saving comes before raising the event, so subscribers see the new values.
        Me.usrAboutHistoryList.SavePreferences()
        RaiseEvent PreferencesSaved()

    End Sub

    Private Sub uiBtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnCancel.Click

        ' Nothing is saved here, but changes already stored by Apply remain.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()

    End Sub

    Private Sub uiBtnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnOK.Click

        ' The OK result is set first, so a caller using ShowDialog gets OK. It then saves the same
        ' way Apply does.
        Me.DialogResult = Windows.Forms.DialogResult.OK

        Me.usrAboutHistoryList.SavePreferences()
        RaiseEvent PreferencesSaved()

        Me.Close()

    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked

        ' Process.Start with a web address hands it to the shell, which opens the default browser.
        System.Diagnostics.Process.Start("http://www.vendor.example")

    End Sub

#End Region

End Class
