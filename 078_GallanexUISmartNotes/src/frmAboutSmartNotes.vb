' Builds a settings dialog that hosts a SmartNotes preferences user control and passes it the host
' application, framework, preference objects and rules dataset given to the constructor. The
' constructor stores every argument, creates the control and docks it into a panel. It then sets
' the header and window title from the plugin mode and fills a version label from a plugin
' assembly file. Apply and OK both save, reload the control's preferences and refresh the host's
' loaded views. OK and Cancel also set the dialog result and close the form. The link label opens
' a web page.
Imports Gallanex.Common.Utilities
Imports Act.UI
Imports Act.Framework
Imports Gallanex.Common.Classes

Public Class frmAboutSmartNotes

#Region " Variables "

    Private HostApplication As Act.UI.ActApplication

    Private HostFramework As Act.Framework.ActFramework

    Private PluginMode As GallanexEnumorators.PluginMode

    Private oDSSubEntities As DataSet

    Private ProductMode As GallanexEnumorators.ProductMode

    Private ApplicationMode As GallanexEnumorators.ApplicationMode

    Private DefaultPreference As String
    Private DefaultPreferenceTab As String


    Private Preferences As Preferences_Impact
    Private PreferencesSmartNotes As Preferences_SmartNotes
    Private RegistrationDataFile As String

    ''' <summary>
    ''' The hosted control that does the actual loading and saving of preferences; the buttons below
    ''' only call into it.
    ''' </summary>
    Private usrAboutSmartNotes As usrAboutSmartNotes

    ''' <summary>
    ''' Data Source for XML File
    ''' </summary>
    Private oDSSmartRules As dsSmartNoteRules

#End Region

#Region "Constructors"

    Public Sub New(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework, _
                    ByVal PluginMode As GallanexEnumorators.PluginMode, ByVal oDSSubEntities As DataSet, _
                    ByVal ProductMode As GallanexEnumorators.ProductMode, ByVal ApplicationMode As GallanexEnumorators.ApplicationMode, _
                    ByVal DefaultPreference As String, ByVal DefaultPreferenceTab As String, _
                    ByVal Preferences As Preferences_Impact, ByVal PreferencesSmartNotes As Preferences_SmartNotes, _
                    ByVal oDSSmartRules As dsSmartNoteRules)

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
        Me.Preferences = Preferences
        Me.PreferencesSmartNotes = PreferencesSmartNotes
        Me.oDSSmartRules = oDSSmartRules


        ' The control is always created in SmartNotes plugin mode, whatever mode was passed to
        ' this form, while the header and title below use the stored PluginMode.
        Me.usrAboutSmartNotes = New usrAboutSmartNotes(Me.HostApplication, Me.HostFramework, _
                                                       Me.PreferencesSmartNotes, Me.Preferences, Me.oDSSmartRules, _
                                                       GallanexEnumorators.PluginMode.SmartNotes, _
                                                       Me.ApplicationMode)

        Me.pnlusrAboutSmartNotes.Controls.Add(Me.usrAboutSmartNotes)
        Me.usrAboutSmartNotes.BackColor = Color.White
        ' Fill docking makes the control take the whole panel and resize with it.
        Me.usrAboutSmartNotes.Dock = DockStyle.Fill

        Me.lblProductNameHeader.Text = GallanexEnumorators.GetProductName(Me.PluginMode)
        ' The title is the product name followed by " Settings".
        Me.Text = GallanexEnumorators.GetProductName(Me.PluginMode) + " Settings"

        Try
            Dim ImpactDllPath As String = System.Windows.Forms.Application.StartupPath + "\Plugins\Gallanex.UI.SmartNotes.v4.dll"

            Dim ViewsDllPath As String = System.Windows.Forms.Application.StartupPath + "\Plugins\Gallanex.Common.Views.v4.dll"
            ' If the SmartNotes assembly is absent from the Plugins folder under the startup path,
            ' the common Views assembly supplies the version instead. If that read throws too, the
            ' error is logged and the label keeps its designer text.
            If System.IO.File.Exists(ImpactDllPath) Then
                ' Only file major, minor and build parts are shown; for example 1, 2 and 3 give
                ' "Version 1.2 (Build 3)".
                Me.lblImpactVersion.Text = "Version " + System.Diagnostics.FileVersionInfo.GetVersionInfo(ImpactDllPath).FileMajorPart.ToString + "." + System.Diagnostics.FileVersionInfo.GetVersionInfo(ImpactDllPath).FileMinorPart.ToString + " (Build " + System.Diagnostics.FileVersionInfo.GetVersionInfo(ImpactDllPath).FileBuildPart.ToString + ")"
            Else
                Me.lblImpactVersion.Text = "Version " + System.Diagnostics.FileVersionInfo.GetVersionInfo(ViewsDllPath).FileMajorPart.ToString + "." + System.Diagnostics.FileVersionInfo.GetVersionInfo(ViewsDllPath).FileMinorPart.ToString + " (Build " + System.Diagnostics.FileVersionInfo.GetVersionInfo(ViewsDllPath).FileBuildPart.ToString + ")"
            End If
        Catch ex As Exception
            LogError.Write(ex, "FileVersionInfo.GetVersionInfo")
        End Try

    End Sub

#End Region

#Region " Local Preference Functions "

    Private Sub uiBtnApply_Click(ByVal sender As System.Object, _
                                 ByVal e As System.EventArgs) Handles uiBtnApply.Click

        ' Saving before loading makes the control redisplay what was just persisted, and the
        ' refresh lets open views pick up the new settings; the dialog stays open.
        Me.usrAboutSmartNotes.SavePreferences()
        Me.usrAboutSmartNotes.LoadPreferences()
        Me.HostApplication.RefreshLoadedViews()

    End Sub

    Private Sub uiBtnCancel_Click(ByVal sender As System.Object, _
                                  ByVal e As System.EventArgs) Handles uiBtnCancel.Click

        ' Anything already saved through Apply stays saved; Cancel only closes without saving
        ' again.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()

    End Sub


    Private Sub uiBtnOK_Click(ByVal sender As System.Object, _
                                      ByVal e As System.EventArgs) Handles uiBtnOK.Click

        ' The OK result is set first so the caller of ShowDialog sees it. Saving, reloading and
        ' refreshing then run exactly as Apply does, before the form closes.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.usrAboutSmartNotes.SavePreferences()
        Me.usrAboutSmartNotes.LoadPreferences()
        Me.HostApplication.RefreshLoadedViews()
        Me.Close()

    End Sub

#End Region

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        ' Opens the fixed vendor address with the system's default handler for web links.
        Process.Start("http://www.vendor.example")
    End Sub
End Class
