' Collects a layout name and closes with DialogResult OK for the caller to act on; no layout file
' is written here.
Imports System.IO

Public Class frmLayoutCVP_add
    Inherits System.Windows.Forms.Form

    Friend PreferencesCVP As Gallanex.Common.Classes.Preferences_Calendar

    Public Sub New(ByVal PreferencesCVP As Gallanex.Common.Classes.Preferences_Calendar)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        Me.PreferencesCVP = PreferencesCVP

    End Sub

    Private Sub uiBtnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnSave.Click
        ' The trimmed name is appended directly to the shared preference folder path, with a
        ' .Layout extension.
        If System.IO.File.Exists(PreferencesCVP.PreferenceFolderShared & txtLayoutName.Text.Trim & ".Layout") Then
            ' Any answer other than Yes exits early, leaving the form open with no result set.
            If MessageBox.Show("Layout already exists." & vbNewLine & "Do you want to replace it?", "Save Layout", MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Exit Sub
        End If

        DialogResult = System.Windows.Forms.DialogResult.OK
        Close()
    End Sub

End Class
