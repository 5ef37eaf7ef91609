' Asks for a calendar layout name and checks it against the shared preferences folder before
' closing. It builds the file path from the folder and the trimmed name, asks before replacing an
' existing layout, and returns OK to the caller; it writes no file itself.
Imports Gallanex.Common.Classes

Public Class frmLayoutCVP_add
    Friend PreferencesCVP As Preferences_Calendar

    Public Sub New(ByVal PreferencesCVP As Preferences_Calendar)
        MyBase.New()
        InitializeComponent()
        Me.PreferencesCVP = PreferencesCVP
    End Sub

    Private Sub uiBtnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnSave.Click
        ' The name is joined straight onto the folder, so the folder must end with a separator;
        ' for example, folder "C:\L\" and name " Day " give "C:\L\Day.Layout".
        Dim FilePath As String = Me.PreferencesCVP.PreferenceFolderShared & txtLayoutName.Text.Trim & _
        ".Layout"

        If System.IO.File.Exists(FilePath) = True Then
            If MessageBox.Show("Layout already exists." & vbNewLine & "Do you want to replace it?", _
            "Save Layout", MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then
                ' Declining keeps the dialog open with no result set, so another name can be
                ' tried.
                Return
            End If
        End If

        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

End Class
