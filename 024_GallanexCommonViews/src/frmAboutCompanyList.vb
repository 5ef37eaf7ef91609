' Shows the settings dialog for a company-list plugin, embedding a usrAboutCompanyList control
' that does the actual preference editing and saving. The constructor stores the host objects and
' modes, builds the control from some of them, and fills the header, title and version labels. The
' Apply and OK buttons ask the control to save and then raise the shared PreferencesSaved event so
' listeners can reload. Cancel closes without saving.
Imports System.IO
Imports Act.Framework
Imports Act.UI
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities
Imports gcalendar
Imports gdata
Imports gextension
Imports Janus.Windows.GridEX
Imports Microsoft.VisualBasic
Public Class frmAboutCompanyList

#Region " Variables "

#Region " Gallanex.Common.Views "
    Private HostApplication As ActApplication
    Private HostFramework As ActFramework
#End Region

#Region " Environment Variables "
    Public Delegate Sub CustomEventArgs()
    ''' <summary>
    ''' The event is Shared, so subscribers attach to the class rather than to one dialog instance,
    ''' and every open dialog raises the same event.
    ''' </summary>
    Public Shared Event PreferencesSaved As CustomEventArgs
    'Program Mode and Product Type
    Private PluginMode As GallanexEnumorators.PluginMode
    Private oDSSubEntities As DataSet
    Private ProductMode As GallanexEnumorators.ProductMode
    Private ApplicationMode As GallanexEnumorators.ApplicationMode
    Private DefaultPreference As String
    Private DefaultPreferenceTab As String
    Private PreferencesCompanyList As Gallanex.Common.Classes.Preferences_View
#End Region

#Region " Document Specific Variables "
    'Report ID
    Private RegistrationDataFile As String
    Private usrAboutCompanyList As usrAboutCompanyList
#End Region

#End Region

#Region " Constructors "

    ''' <summary>
    ''' The fields must be assigned before the embedded control is built, because it is constructed
    ''' from them. oDSSubEntities, ProductMode, DefaultPreference and DefaultPreferenceTab are
    ''' stored but not handed to the control.
    ''' </summary>
    Public Sub New(ByVal HostApplication As ActApplication, ByVal HostFramework As ActFramework, ByVal PluginMode As GallanexEnumorators.PluginMode, ByVal oDSSubEntities As DataSet, ByVal ProductMode As GallanexEnumorators.ProductMode, ByVal ApplicationMode As GallanexEnumorators.ApplicationMode, ByVal DefaultPreference As String, ByVal DefaultPreferenceTab As String, ByVal PreferencesCompanyList As Preferences_View)

        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        'Add any initialization after the InitializeComponent() call.

        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.PluginMode = PluginMode
        Me.oDSSubEntities = oDSSubEntities
        Me.ProductMode = ProductMode
        Me.ApplicationMode = ApplicationMode
        Me.DefaultPreference = DefaultPreference
        Me.DefaultPreferenceTab = DefaultPreferenceTab
        Me.PreferencesCompanyList = PreferencesCompanyList

        Me.usrAboutCompanyList = New usrAboutCompanyList(Me.HostApplication, Me.HostFramework, Me.PreferencesCompanyList, Me.PluginMode, Me.ApplicationMode)
        ' The control is added to the panel and then docked with Fill, so it takes the panel's
        ' whole client area.
        pnlusrAboutToolkit.Controls.Add(Me.usrAboutCompanyList)
        Me.usrAboutCompanyList.BackColor = Color.White
        Me.usrAboutCompanyList.Dock = DockStyle.Fill
        lblProductNameHeader.Text = GallanexEnumorators.GetProductName(PluginMode)
        Me.Text = GallanexEnumorators.GetProductName(PluginMode) + " Settings"

        Try
            ' The CompanyList plugin DLL is preferred and the Common.Views DLL is the fallback. A
            ' file version of 4.2.1234 yields "Version 4.2 (Build 1234)". Any exception, for
            ' example when the fallback file is also absent, is logged, and the label keeps its
            ' designer text.
            Dim sApp As String = Application.StartupPath + "\Plugins\Gallanex.UI.Impact.CompanyList.v4.dll"
            Dim sExec As String = Application.StartupPath + "\Plugins\Gallanex.Common.Views.v4.dll"

            If System.IO.File.Exists(sApp) Then
                lblImpactVersion.Text = "Version " & _
                    FileVersionInfo.GetVersionInfo(sApp).FileMajorPart.ToString & "." & _
                    FileVersionInfo.GetVersionInfo(sApp).FileMinorPart.ToString & " (Build " & _
                    FileVersionInfo.GetVersionInfo(sApp).FileBuildPart.ToString & ")"
            Else
                lblImpactVersion.Text = "Version " & _
                    FileVersionInfo.GetVersionInfo(sExec).FileMajorPart.ToString & "." & _
                    FileVersionInfo.GetVersionInfo(sExec).FileMinorPart.ToString & " (Build " & _
                    FileVersionInfo.GetVersionInfo(sExec).FileBuildPart.ToString & ")"
            End If
        Catch ex As Exception
            LogError.Write(ex, "FileVersionInfo.GetVersionInfo")
        End Try

    End Sub

#End Region

#Region " Action Methods "

    ''' <summary>
    ''' Apply saves and notifies but leaves the dialog open. If SavePreferences throws, the event is
    ''' not raised.
    ''' </summary>
    Private Sub uiBtnApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnApply.Click
        usrAboutCompanyList.SavePreferences()
        RaiseEvent PreferencesSaved()
    End Sub

    Private Sub uiBtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnCancel.Click
        ' Nothing is saved, and PreferencesSaved is not raised.
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub uiBtnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnOK.Click
        ' Same order as Apply: listeners are notified after the save, and only then does the form
        ' close.
        Me.DialogResult = DialogResult.OK
        usrAboutCompanyList.SavePreferences()
        RaiseEvent PreferencesSaved()
        Me.Close()
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        ' This opens the link through the shell's default handler for the URL.
        System.Diagnostics.Process.Start("http://www.vendor.example")
    End Sub
#End Region

End Class
