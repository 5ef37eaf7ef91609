' Collects a backup file path and an optional password for a database backup. The checkbox turns
' the password group on and off, and Browse fills the path from a save dialog. OK checks the
' password pair only when protection is checked, then asks before overwriting an existing file.
' Only after both checks pass does the form close with DialogResult OK.
Imports Gallanex.Common.Utilities
Imports System.IO

Public Class frmBackUpDatabase
  Private Sub chkPassWordProtectFile_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkPassWordProtectFile.CheckedChanged
    ' Only the Checked state enables the password group, so an Indeterminate state leaves it
    ' disabled.
    If chkPassWordProtectFile.CheckState = CheckState.Checked Then
      grpBoxPassword.Enabled = True
    Else
      grpBoxPassword.Enabled = False
    End If
  End Sub

  Private Sub uibtnBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uibtnBrowse.Click
    Dim save As New SaveFileDialog
    save.DefaultExt = "zip"
    ' The save dialog starts from the folder and name already in the text box.
    save.InitialDirectory = Computer.JustPath(txtFileName.Text)
    save.FileName = Computer.JustFileName(txtFileName.Text)
    save.Filter = "Zip Files|*.ZIP|All Files| *.*"
    ' If the dialog is cancelled, the typed path stays unchanged.
    If save.ShowDialog = Windows.Forms.DialogResult.OK Then
      txtFileName.Text = save.FileName
    End If
  End Sub

  Private Sub uiBtnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnOK.Click
    If chkPassWordProtectFile.CheckState = CheckState.Checked Then
      ' Both sides are trimmed, so passwords differing only in outer spaces count as equal. A
      ' blank password is refused below.
      If txtPassword1.Text.Trim <> txtPassword2.Text.Trim Then
        MessageBox.Show("Passwords do not match!", "Password", MessageBoxButtons.OK, MessageBoxIcon.Error)
        txtPassword1.Focus()
        Return
      End If
      If txtPassword1.Text.Trim = "" Then
        MessageBox.Show("Password cannot be blank!", "Password", MessageBoxButtons.OK, MessageBoxIcon.Error)
        txtPassword1.Focus()
        Return
      End If
    End If

    ' Declining the overwrite keeps the form open, with focus on the file name.
    If System.IO.File.Exists(txtFileName.Text) Then
      If MessageBox.Show("That file already exists." & vbCr & vbCr & " Do you want to overwrite that file?", "Toolkit", MessageBoxButtons.YesNo, MessageBoxIcon.Information) <> Windows.Forms.DialogResult.Yes Then
        txtFileName.Focus()
        Return
      End If
    End If
    ' Every earlier Return leaves the form open without a dialog result.
    Me.DialogResult = System.Windows.Forms.DialogResult.OK
    Me.Close()
  End Sub

  ''' <summary>
  ''' The handler body is empty, so clicking Cancel runs no code here.
  ''' </summary>
  Private Sub uibtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uibtnCancel.Click
  End Sub
End Class
