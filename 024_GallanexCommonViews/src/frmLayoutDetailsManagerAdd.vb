' Collects a layout name for the given entity and, on save, asks before replacing an existing
' ".dly" layout file, then closes with OK; this dialog writes no file itself.
Imports System.IO
Imports Gallanex.Common.Classes

Public Class frmLayoutDetailsManagerAdd
    Private usrViewGeneric As usrViewGeneric
    Private PreferencesEntity As Preferences_View
    Private FilePath As String = String.Empty
    Public Sub New(ByVal usrViewGeneric As usrViewGeneric, ByVal cPreferencesEntity As Preferences_View, ByVal FilePath As String)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.usrViewGeneric = usrViewGeneric
        Me.PreferencesEntity = cPreferencesEntity
        Me.FilePath = FilePath

        lblEntityName.Text = usrViewGeneric.EntityName + "."

    End Sub

    Private Sub uiBtnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnSave.Click
        ' The path is built with no separator added, so FilePath must already end with one; e.g.
        ' "C:\L\" + "Order" + "." + "Main" + ".dly" gives "C:\L\Order.Main.dly".
        If File.Exists(FilePath + usrViewGeneric.EntityName + "." + txtLayoutName.Text.Trim + ".dly") Then
            If MessageBox.Show("Layout already exists." + vbNewLine + "Do you want to replace it?", "Save Layout", MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then
                Exit Sub
            End If
        End If

        ' The caller reads OK as the signal to go ahead. Declining the replace prompt exits
        ' earlier and leaves the dialog open.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

End Class
