Imports Gallanex.Common.Classes.CustomControls
Imports Microsoft.Win32
Imports Act.Framework

Friend Class frmAbout
    Inherits FormGallanex


    Dim _isProductRegistered As Boolean


    ''' <summary>
    ''' The getter returns True without reading the backing field, and the setter only stores the
    ''' value.
    ''' </summary>
    Public Property isProductRegistered() As Boolean
        Get
            Return True
        End Get
        Set(ByVal Value As Boolean)
            _isProductRegistered = Value

        End Set
    End Property

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, _
    ByVal e As System.EventArgs)

        Me.Close()

    End Sub

    Private Sub About_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Any exception while reading assembly data is swallowed, so the form still opens with
        ' whatever text the labels already had.
        Try
            ' format interface text from the assembly information
            lblTitle.Text = AssemblyInfo.Title

            If AssemblyInfo.BetaRelease Then
                lblCopyright.Text = String.Concat(AssemblyInfo.Copyright + " | " + String.Format("Build {0}", (AssemblyInfo.FileVersion)), " | Beta ")
            Else
                lblCopyright.Text = AssemblyInfo.Copyright + " | " + String.Format("Build {0}", (AssemblyInfo.FileVersion))

            End If
            Me.Text = "About " & lblTitle.Text

        Catch ex As Exception

        End Try
    End Sub

    Private Sub uiBtnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnClose.Click
        Me.Close()

    End Sub

    Private Sub UiButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiButton2.Click

        Dim ainfo As New AssemblyInfo

        ' For a product named Foo this opens HKLM\Software\Foo\ read-only, and OpenSubKey returns
        ' Nothing when the key is absent.
        Dim keyPath As String = "Software\" & ainfo.Product & "\"
        Dim _URL As String

        Dim regKey As RegistryKey = Registry.LocalMachine.OpenSubKey(keyPath, False)

        _URL = "http://www.supportsite.example/Support.aspx"

        ' Only an existing key replaces the built-in address, taking its URLSupport value.
        If regKey IsNot Nothing Then
            _URL = CStr(regKey.GetValue("URLSupport", String.Empty))
        End If


        ' Process.Start passes the address to the shell, which opens it with the system's default
        ' handler.
        System.Diagnostics.Process.Start(_URL)


    End Sub

    Private Sub UiBtnFeatureRequest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiBtnFeatureRequest.Click

        Dim ainfo As New AssemblyInfo

        Dim keyPath As String = "Software\" & ainfo.Product & "\"
        Dim _URL As String

        Dim regKey As RegistryKey = Registry.LocalMachine.OpenSubKey(keyPath, False)

        _URL = "http://www.supportsite.example/FeatureRequest.aspx"

        ' This is the same lookup as the support button, reading URLFeatureRequest instead.
        If regKey IsNot Nothing Then
            _URL = CStr(regKey.GetValue("URLFeatureRequest", String.Empty))
        End If


        System.Diagnostics.Process.Start(_URL)

    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Process.Start("http://www.addonvendor.example/")
    End Sub
End Class
