Imports Gallanex.Common.Classes.CustomControls
Imports Gallanex.Common.Classes

Public Class frmNewFileName
    Inherits FormGallanex

    Dim PreferencesEntity As Preferences_View
    Dim FilePath As String = String.Empty
    Dim FileExtension As String = ".Layout"

    ''' <summary>
    ''' With the extension (dot included) the existence check uses (the form 023's callers open).
    ''' </summary>
    Public Sub New(ByVal cPreferencesEntity As Preferences_View, ByVal FilePath As String, ByVal FileExtension As String)
        Me.New(cPreferencesEntity, FilePath)
        Me.FileExtension = FileExtension
    End Sub

    Public Sub New(ByVal cPreferencesEntity As Preferences_View, ByVal FilePath As String)

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        Me.PreferencesEntity = cPreferencesEntity
        Me.FilePath = FilePath

    End Sub

    ''' <summary>
    ''' The name typed, untrimmed (the member 023's copy of this form gives its callers).
    ''' </summary>
    Public ReadOnly Property GetFileName() As String
        Get
            Return Me.txtLayoutName.Text
        End Get
    End Property

    ''' <summary>
    ''' FilePath is joined to the trimmed name without a separator, so it must end with one; e.g.
    ''' C:\L\ and Sales give C:\L\Sales.Layout.
    ''' </summary>
    Private Sub uiBtnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnSave.Click


        'check if layout file exists and ask before replacing it
        If System.IO.File.Exists(FilePath & txtLayoutName.Text.Trim & FileExtension) Then
            ' Answering No leaves the dialog open so the name can be edited.
            If MessageBox.Show("Layout already exists." & ControlChars.CrLf & "Do you want to replace it?", "Save Layout", MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then
                Exit Sub
            End If
        End If

        DialogResult = DialogResult.OK
        Close()
    End Sub
End Class
