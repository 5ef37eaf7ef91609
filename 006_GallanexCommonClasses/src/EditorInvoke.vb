' Edits the caption, DLL file, class and method of one dynamic DLL button. The constructor copies
' the button's current values into the text boxes. The OK handler writes the boxes back to the
' same button and closes the form.
Imports System.Windows.Forms
Imports Act.Framework
Imports Act.UI
Imports Gallanex.Common.Classes.CustomControls

''' <summary>
''' Dialog that edits the caption, DLL file, class and method of one ButtonDynamicDLLGallanex.
''' </summary>
Public Class EditorInvoke
#Region "Public Members"
    Friend HostApplication As Act.UI.ActApplication
    Friend HostFramework As ActFramework
#End Region

#Region "Private Members"
    ''' <summary>
    ''' The button being edited. It is set once in the constructor, then read and written by the OK
    ''' handler.
    ''' </summary>
    Private Control As ButtonDynamicDLLGallanex = Nothing
#End Region

#Region "Constructors"
    Public Sub New(ByVal cControl As ButtonDynamicDLLGallanex, ByVal HostFramework As ActFramework)
        MyBase.New()

        ' This call is required by the Windows Form Designer.
        Me.InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Control = cControl
        Me.HostFramework = HostFramework
        txtButtonText.BorderStyle = BorderStyle.FixedSingle
        ' When the button still has this exact caption, the box offers "Invoke" instead. Any other
        ' caption is shown unchanged.
        If Control.Text = "New I-Button Invoke DLL1" Then
            txtButtonText.Text = "Invoke"
        Else
            txtButtonText.Text = Control.Text
        End If

        txtLocation.Text = Control.DllFileName
        txtClass.Text = Control.DllClass
        txtMethod.Text = Control.DllMethod
    End Sub
#End Region

#Region "Form Event Handlers"
    Private Sub ButtonOK_Click(sender As Object, e As EventArgs) Handles ButtonOK.Click
        Try
            ' The boxes are copied as they stand, with no checks, so an empty box stores an empty
            ' string on the button.
            Control.Text = txtButtonText.Text
            Control.DllFileName = txtLocation.Text
            Control.DllClass = txtClass.Text
            Control.DllMethod = txtMethod.Text
            Me.Close()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Private Sub btnFile_Click(sender As Object, e As EventArgs) Handles btnFile.Click
        Dim objOpenFiles As New OpenFileDialog

        With objOpenFiles
            ' Only a single file of type DLL can be chosen.
            .Multiselect = False
            .Filter = "DLL Files(*.DLL)|*.DLL"
            .InitialDirectory = "C:\Program Files\ACT\Act for Windows\Plugins\"
            .Title = "Impact Suite"
        End With

        'Launch the file chooser
        If objOpenFiles.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' The dialog's chosen path goes through JustFileNameNoExt before it fills the location
            ' box.
            txtLocation.Text = Utilities.Computer.JustFileNameNoExt(objOpenFiles.FileName)
        End If
        ' The dialog is disposed whether the user chose OK or cancelled.
        objOpenFiles.Dispose()
    End Sub
#End Region

    Private Sub LinkLabel1_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Process.Start("https://www.plugin-vendor.example")
    End Sub
End Class
