''' <summary>
''' Settings dialog that wraps an embedded preferences user control and shows which plugin version
''' is installed. The constructor stores the host objects and modes, builds the control with some of
''' them, docks it into the panel, titles the form from the plugin mode and fills the version label.
''' Apply and OK both save through the control and then raise the shared PreferencesSaved event; OK
''' also closes the form, while Cancel closes it without saving.
''' </summary>
Public Class frmAboutContactList
    Public Delegate Sub CustomEventArgs()
    ''' <summary>
    ''' Being Shared, handlers attach to the class rather than to one dialog, so they hear saves
    ''' from every instance and stay referenced until removed.
    ''' </summary>
    Public Shared Event PreferencesSaved As CustomEventArgs

    Private HostApplication As Act.UI.ActApplication
    Private HostFramework As Act.Framework.ActFramework
    Private PluginMode As Gallanex.Common.Utilities.GallanexEnumorators.PluginMode
    Private oDSSubEntities As DataSet
    Private ProductMode As Gallanex.Common.Utilities.GallanexEnumorators.ProductMode
    Private ApplicationMode As Gallanex.Common.Utilities.GallanexEnumorators.ApplicationMode
    Private DefaultPreference As String
    Private DefaultPreferenceTab As String
    Private PreferencesContactList As Gallanex.Common.Classes.Preferences_View
    Private RegistrationDataFile As String
    Private usrAboutContactList As usrAboutContactList

    Public Sub New(ByVal HostApplication As Act.UI.ActApplication, _
                    ByVal HostFramework As Act.Framework.ActFramework, _
                    ByVal PluginMode As Gallanex.Common.Utilities.GallanexEnumorators.PluginMode, _
                    ByVal oDSSubEntities As DataSet, _
                    ByVal ProductMode As Gallanex.Common.Utilities.GallanexEnumorators.ProductMode, _
                    ByVal ApplicationMode As Gallanex.Common.Utilities.GallanexEnumorators.ApplicationMode, _
                    ByVal DefaultPreference As String, _
                    ByVal DefaultPreferenceTab As String, _
                    ByVal PreferencesContactList As Gallanex.Common.Classes.Preferences_View)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.PluginMode = PluginMode
        Me.oDSSubEntities = oDSSubEntities
        Me.ProductMode = ProductMode
        Me.ApplicationMode = ApplicationMode
        Me.DefaultPreference = DefaultPreference
        Me.DefaultPreferenceTab = DefaultPreferenceTab
        Me.PreferencesContactList = PreferencesContactList

        ' The control gets the host application, framework, preferences object, plugin mode and
        ' application mode; it owns the actual saving, which the buttons below trigger.
        Me.usrAboutContactList = New usrAboutContactList(Me.HostApplication, Me.HostFramework, Me.PreferencesContactList, Me.PluginMode, Me.ApplicationMode)
        Me.pnlusrAboutToolkit.Controls.Add(Me.usrAboutContactList)
        Me.usrAboutContactList.BackColor = System.Drawing.Color.White
        ' Fill docking makes the control cover the panel's whole client area and resize with it.
        Me.usrAboutContactList.Dock = System.Windows.Forms.DockStyle.Fill

        Me.lblProductNameHeader.Text = Gallanex.Common.Utilities.GallanexEnumorators.GetProductName(PluginMode)
        Me.Text = Gallanex.Common.Utilities.GallanexEnumorators.GetProductName(PluginMode) + " Settings"

        Try
            Dim FileContactList As String

            FileContactList = Application.StartupPath() + "\Plugins\Gallanex.UI.Impact.ContactList.v4.dll"
            Dim FileCore As String

            FileCore = Application.StartupPath() + "\Plugins\Gallanex.Common.Views.v4.dll"
            If System.IO.File.Exists(FileContactList) = True Then
                Me.lblImpactVersion.Text = "Version " + _
                                            System.Diagnostics.FileVersionInfo.GetVersionInfo(FileContactList).FileMajorPart.ToString + "." + _
                                            System.Diagnostics.FileVersionInfo.GetVersionInfo(FileContactList).FileMinorPart.ToString + " (Build " + _
                                            System.Diagnostics.FileVersionInfo.GetVersionInfo(FileContactList).FileBuildPart.ToString + ")"
            Else
                ' The fallback path is not checked for existence. If it is absent, GetVersionInfo
                ' throws and the catch below leaves the label with its designer text.
                Me.lblImpactVersion.Text = "Version " + _
                       System.Diagnostics.FileVersionInfo.GetVersionInfo(FileCore).FileMajorPart.ToString + "." + _
                       System.Diagnostics.FileVersionInfo.GetVersionInfo(FileCore).FileMinorPart.ToString + " (Build " + _
                       System.Diagnostics.FileVersionInfo.GetVersionInfo(FileCore).FileBuildPart.ToString + ")"
            End If

        Catch ex As Exception
            ' A failure is only logged, so the dialog still opens.
            Gallanex.Common.Utilities.LogError.Write(ex, "FileVersionInfo.GetVersionInfo")
        End Try


    End Sub


    Private Sub uiBtnApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnApply.Click
        ' Apply saves and notifies but keeps the dialog open for further edits.
        Me.usrAboutContactList.SavePreferences()
        RaiseEvent PreferencesSaved()
    End Sub

    Private Sub uiBtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnCancel.Click
        ' Nothing is saved here, though anything already saved by Apply stays saved.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub uiBtnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnOK.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.usrAboutContactList.SavePreferences()
        ' The event is raised before Close, so handlers run while this form is still open.
        RaiseEvent PreferencesSaved()
        Me.Close()
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        ' The link opens the product website with the default handler for web addresses.
        System.Diagnostics.Process.Start("http://www.gallanex.example")
    End Sub
End Class
