' Settings dialog for the opportunity list plugin. It embeds a preferences user control and shows
' the installed plugin's file version in the header. Every save goes through the embedded control:
' Apply saves and keeps the dialog open, OK saves and closes, and Cancel closes without saving.
#Region "Options"

#End Region

#Region "Imports"
Imports Act.Framework
Imports Janus.Windows.UI
Imports Janus.Windows.GridEX
Imports Gallanex.Common.Data
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Toolkit
#End Region

Public Class frmSettingsOpportunityList

#Region "Constants & Variables"
    Private HostApplication As Act.UI.ActApplication
    Private HostFramework As ActFramework
    Private oDSSubEntities As DataSet
    Private ProductMode As GallanexEnumorators.ProductMode
    Private ApplicationMode As GallanexEnumorators.ApplicationMode
    Private DefaultPreference As String
    Private DefaultPreferenceTab As String
    Private PreferencesOLP As Preferences_OpportunityList
    ''' <summary>
    ''' Created in the constructor and used by both Apply and OK, so those handlers depend on the
    ''' constructor having finished.
    ''' </summary>
    Private usrAboutOpportunity As usrAboutOpportunity
    Private PluginMode As GallanexEnumorators.PluginMode = GallanexEnumorators.PluginMode.OpportunityListPlus
#End Region

#Region "Form Events"

    Public Sub New(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As ActFramework, ByVal oDSSubEntities As DataSet, ByVal ProductMode As GallanexEnumorators.ProductMode, ByVal ApplicationMode As GallanexEnumorators.ApplicationMode, ByVal DefaultPreference As String, ByVal DefaultPreferenceTab As String, ByVal PluginMode As GallanexEnumorators.PluginMode, ByVal PreferencesOLP As Preferences_OpportunityList)

        InitializeComponent()
        ' InitializeComponent must run first, because the panel and labels used below are created
        ' there.
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.oDSSubEntities = oDSSubEntities
        Me.ProductMode = ProductMode
        Me.ApplicationMode = ApplicationMode
        Me.DefaultPreference = DefaultPreference
        Me.DefaultPreferenceTab = DefaultPreferenceTab
        Me.PreferencesOLP = PreferencesOLP

        ' The control receives the preferences object passed to this form, and its SavePreferences
        ' call does the actual persisting.
        Me.usrAboutOpportunity = New usrAboutOpportunity(HostApplication, HostFramework, PreferencesOLP, GallanexEnumorators.PluginMode.OpportunityListPlus, ApplicationMode, DefaultPreferenceTab)
        Me.pnlusrAboutCalendar.Controls.Add(Me.usrAboutOpportunity)
        Me.usrAboutOpportunity.BackColor = Color.White
        ' Fill docking makes the control resize with the panel it was added to.
        Me.usrAboutOpportunity.Dock = DockStyle.Fill

        Try
            'Find OpportunityList
            Dim ilPath = Application.StartupPath & "\Plugins\Gallanex.UI.Impact.OpportunityList.v4.dll"
            Dim dcPath = Application.StartupPath & "\Plugins\Gallanex.Common.Views.v4.dll"
            ' The version comes from the list plugin DLL if it exists, otherwise from the common
            ' views DLL. For example, file version 4.2.1234 shows as "Version 4.2 (Build 1234)".
            If System.IO.File.Exists(ilPath) Then
                Me.lblImpactVersion.Text = "Version " & FileVersionInfo.GetVersionInfo(ilPath).FileMajorPart.ToString & "." & FileVersionInfo.GetVersionInfo(ilPath).FileMinorPart.ToString & " (Build " & FileVersionInfo.GetVersionInfo(ilPath).FileBuildPart.ToString & ")"
            Else
                ' If this fallback file is also missing, GetVersionInfo throws. The catch below
                ' then logs it, and the title and header lines after this are skipped.
                Me.lblImpactVersion.Text = "Version " & FileVersionInfo.GetVersionInfo(dcPath).FileMajorPart.ToString & "." & FileVersionInfo.GetVersionInfo(dcPath).FileMinorPart.ToString & " (Build " & FileVersionInfo.GetVersionInfo(dcPath).FileBuildPart.ToString & ")"
            End If
            Me.Text = GallanexEnumorators.GetProductName(GallanexEnumorators.PluginMode.OpportunityListPlus) + " Settings"
            Me.lblProductNameHeader.Text = GallanexEnumorators.GetProductName(GallanexEnumorators.PluginMode.OpportunityListPlus)

        Catch ex As Exception
            ' The error is logged and not rethrown, so the form still opens.
            LogError.Write(ex, "FileVersionInfo.GetVersionInfo")
        End Try

    End Sub

#End Region

    Private Sub uiBtnApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnApply.Click
        ' Apply saves without changing DialogResult or closing the form.
        Call usrAboutOpportunity.SavePreferences()
    End Sub

    Private Sub uiBtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnCancel.Click

        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()

    End Sub

    Private Sub uiBtnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnOK.Click

        ' DialogResult is set before saving, so the caller sees OK once the form closes after the
        ' save.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Call usrAboutOpportunity.SavePreferences()
        Me.Close()

    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        ' Process.Start with a web address opens it in the default browser.
        System.Diagnostics.Process.Start("http://www.vendor.example")

    End Sub
End Class
