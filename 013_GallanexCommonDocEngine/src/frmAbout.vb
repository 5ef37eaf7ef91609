Imports Microsoft.Win32
Friend Class frmAbout
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex

    Private _isProductRegistered As Boolean

    Public Property isProductRegistered As Boolean
        Get
            Return True
        End Get
        Set(ByVal value As Boolean)
            _isProductRegistered = value
        End Set
    End Property

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub

    Private Sub About_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Me.lblTitle.Text = DocEngine.AssemblyInfo.Title
            If DocEngine.AssemblyInfo.BetaRelease Then
                lblCopyright.Text = DocEngine.AssemblyInfo.Copyright & " | " & String.Format("Build {0}", DocEngine.AssemblyInfo.FileVersion) & " | Beta "
            Else
                lblCopyright.Text = DocEngine.AssemblyInfo.Copyright & " | " & String.Format("Build {0}", DocEngine.AssemblyInfo.FileVersion)
            End If
            ' Reads lblTitle.Text, so it must run after the title is assigned above.
            Me.Text = "About " & lblTitle.Text
        Catch ex As Exception

        End Try
    End Sub

    Private Sub uiBtnClose_Click(sender As System.Object, e As System.EventArgs) Handles uiBtnClose.Click
        Me.Close()
    End Sub

    Private Sub UiButton2_Click(sender As System.Object, e As System.EventArgs) Handles UiButton2.Click
        Dim oRegKey As RegistryKey
        Dim sKey As String
        Dim sWebUrl As String

        Dim oAssembly As New AssemblyInfo

        ' Read-only key under HKLM\Software\<Product>\.
        sKey = "Software\" & oAssembly.Product & "\"
        oRegKey = Registry.LocalMachine.OpenSubKey(sKey, False)
        sWebUrl = "https://www.addonvendor.example/"
        If Not oRegKey Is Nothing Then
            ' A present key that lacks the value yields an empty string, which replaces the
            ' default address; the default applies only when the key itself is absent.
            sWebUrl = CStr(oRegKey.GetValue("URLSupport", String.Empty))
        End If

        Process.Start(sWebUrl)
    End Sub

    Private Sub UiBtnFeatureRequest_Click(sender As System.Object, e As System.EventArgs) Handles UiBtnFeatureRequest.Click
        Dim oRegKey As RegistryKey
        Dim sKey As String
        Dim sWebUrl As String

        Dim oAssembly As New AssemblyInfo

        sKey = "Software\" & oAssembly.Product & "\"
        oRegKey = Registry.LocalMachine.OpenSubKey(sKey, False)
        sWebUrl = "https://www.addonvendor.example/"
        If Not oRegKey Is Nothing Then
            sWebUrl = CStr(oRegKey.GetValue("URLFeatureRequest", String.Empty))
        End If

        Process.Start(sWebUrl)
    End Sub

    Private Sub LinkLabel1_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Process.Start("https://www.addonvendor.example/")
    End Sub
End Class
