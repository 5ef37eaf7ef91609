' Collects a backup zip file path and an optional password, then closes with OK only after the
' input passes validation. The checkbox turns the password group on or off, and Browse fills the
' path through a save dialog. The OK handler checks the password entries and, if the file already
' exists, asks before overwriting.
Imports System.IO

Public Class frmBackUpDatabase
    Private Sub chkPassWordProtectFile_CheckedChanged(sender As Object, e As EventArgs) Handles chkPassWordProtectFile.CheckedChanged
        If chkPassWordProtectFile.CheckState = CheckState.Checked Then
            grpBoxPassword.Enabled = True
        Else
            grpBoxPassword.Enabled = False
        End If
    End Sub

    Private Sub uibtnBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uibtnBrowse.Click
        Dim oSave As SaveFileDialog
        oSave = New SaveFileDialog()
        With oSave
            .DefaultExt = "zip"
            ' Seeds the save dialog from whatever path is already in the text box, so browsing
            ' starts from the previous choice.
            .InitialDirectory = Utilities.Computer.JustPath(txtFileName.Text)
            .FileName = Utilities.Computer.JustFileName(txtFileName.Text)
            .Filter = "Zip Files|*.ZIP|All Files| *.*"
        End With
        If oSave.ShowDialog() = DialogResult.OK Then
            txtFileName.Text = oSave.FileName
        End If
    End Sub

    Private Sub uiBtnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnOK.Click

        ' Both entries are trimmed before comparing, so surrounding spaces are ignored. Mismatch
        ' is tested before blank: "a" against an empty entry reports a mismatch, while two blank
        ' entries report blank.
        If chkPassWordProtectFile.CheckState = CheckState.Checked Then
            If txtPassword1.Text.Trim() <> txtPassword2.Text.Trim() Then
                MessageBox.Show("Passwords do not match!", "Password", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
                txtPassword1.Focus()
                Return
            End If
            If txtPassword1.Text.Trim() = "" Then
                MessageBox.Show("Password cannot be blank!", "Password", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
                txtPassword1.Focus()
                Return
            End If
        End If

        If File.Exists(txtFileName.Text) Then

            ' Answering No puts focus back on the path and leaves the form open.
            If Not MessageBox.Show("That file already exists." + ControlChars.Cr + ControlChars.Cr + " Do you want to reaplce the file?",
                               "Toolkit",
                               MessageBoxButtons.YesNo,
                               MessageBoxIcon.Asterisk) = System.Windows.Forms.DialogResult.Yes Then

                txtFileName.Focus()
                Return

            End If

        End If

        ' Setting DialogResult to OK tells whoever called ShowDialog that the input was accepted.
        DialogResult = System.Windows.Forms.DialogResult.OK
        Close()

    End Sub

    Private Sub uibtnCancel_Click(sender As Object, e As System.EventArgs) Handles uibtnCancel.Click

    End Sub
End Class
