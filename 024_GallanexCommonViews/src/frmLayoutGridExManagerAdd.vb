' Asks for a layout name, confirms before replacing an existing ".Layout" file under the given
' folder, and closes with OK; the file itself is not written here.
Imports Gallanex.Common.Classes
Imports System.IO

Public Class frmLayoutGridExManagerAdd
    Dim usrViewGeneric As usrViewGeneric
    Dim PreferencesEntity As Preferences_View
    Dim FilePath As String = String.Empty

    Sub New(ByVal usrViewGeneric As usrViewGeneric, ByVal cPreferencesEntity As Preferences_View, ByVal FilePath As String)

        ' Llamada necesaria para diseñador.
        InitializeComponent()

        Me.usrViewGeneric = usrViewGeneric
        PreferencesEntity = cPreferencesEntity
        Me.FilePath = FilePath
    End Sub

    Private Sub uiBtnSave_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles uiBtnSave.Click
        ' FilePath must already end with a separator: "Layouts\" plus "Main" checks
        ' "Layouts\Main.Layout".
        If File.Exists(FilePath & txtLayoutName.Text.Trim & ".Layout") Then
            ' Answering No keeps the dialog open for another name.
            If MessageBox.Show("Layout already exists." & vbCrLf & "Do you want to replace it?", "Save Layout", MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then Exit Sub
        End If


        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

End Class
