Imports System.ComponentModel
Imports Gallanex.Act
Imports Gallanex.Utilties
Imports Microsoft.Win32
Friend Class frmAbout

#Region "Fields"
    Private _isProductRegistered As Boolean


#End Region

#Region "Gallanex Properties"

    Public Property isProductRegistered() As Boolean
        Get
            Return True
        End Get
        Set(ByVal value As Boolean)
            _isProductRegistered = value
        End Set
    End Property

#End Region

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Close()
    End Sub

    Private Sub About_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' If any step below throws, the labels not yet set keep their designer texts, such as
        ' "Application Title".
        Try

            'Manage Preferences.
            If Preferences Is Nothing Then
                ' Preferences is built only when none exists yet, so an already loaded instance is
                ' reused.
                Preferences = New PreferencesDataSet(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) + "\Gallanex Impact V4\" + "" + "\" + "Gallanex.Common.DocEngine\")
            End If

            'Manage Startup Flag Information
            lblTitle.Text = AssemblyInfo.Title

            ' The beta build gets an extra " | Beta " segment after the build number.
            If AssemblyInfo.BetaRelease = True Then
                lblCopyright.Text = AssemblyInfo.Copyright & " | " & String.Format("Build {0}", AssemblyInfo.FileVersion) & " | " & "Beta "
            Else
                lblCopyright.Text = AssemblyInfo.Copyright & " | " & String.Format("Build {0}", AssemblyInfo.FileVersion)
            End If

            ' The label and the path shown both follow the same flag, so they always describe the
            ' same data folder.
            If AssemblyInfo.NetworkVersion = True Then
                lblNetworkVersion.Text = "Network Version Data Path"
                txtNetWorkPaths.Text = Preferences.AppDataFolderNetwork
            Else
                lblNetworkVersion.Text = "Single-User Version Data Path"
                txtNetWorkPaths.Text = Preferences.AppDataFolder
            End If

            ' This must run after lblTitle is filled above, or the caption would read "About
            ' Application Title".
            Me.Text = "About " & lblTitle.Text
        Catch ex As Exception
            'Swallow.
        End Try
    End Sub

    Private Sub uiBtnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnClose.Click
        'Close
        Me.Close()
    End Sub

    Private Sub UiButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiButton2.Click
        'Open the registry to get the URL to go to for support
        Dim _ai As New AssemblyInfo
        Dim strKey As String = "Software\" & _ai.Product & "\"
        Dim regKey As Microsoft.Win32.RegistryKey
        ' The key under HKLM is opened read-only.
        regKey = Registry.LocalMachine.OpenSubKey(strKey, False)

        Dim url As String = "http://www.product-support.example/LanraTix_Support.aspx"
        ' When the key is missing, the built-in support address is used.
        If regKey IsNot Nothing Then
            url = CType(regKey.GetValue("URLSupport", String.Empty), String)
        End If
        Process.Start(url)
    End Sub

    Private Sub UiBtnFeatureRequest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiBtnFeatureRequest.Click
        'Open the registry to get the URL to go to for feature requests
        Dim _ai As New AssemblyInfo
        Dim strKey As String = "Software\" & _ai.Product & "\"
        Dim regKey As Microsoft.Win32.RegistryKey
        regKey = Registry.LocalMachine.OpenSubKey(strKey, False)

        Dim url As String = "http://www.product-support.example/LanraTix_FeatureRequest.aspx"
        ' When the key is missing, the built-in feature-request address is used.
        If regKey IsNot Nothing Then
            url = CType(regKey.GetValue("URLFeatureRequest", String.Empty), String)
        End If
        Process.Start(url)
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Process.Start("http://www.addons-vendor.example/")
    End Sub

    Private Sub btnChangeACT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnChangeACT.Click
        ' The editor is modal, so this window waits until it is closed.
        Dim xSetup As New frmEmailTemplates(oDSTemplatesActivities.Tables("EmailTemplates"), frmEmailTemplates.ACTObjectType.Activity)
        xSetup.ShowDialog()
    End Sub


End Class
