' A dialog that collects a backup zip file path and an optional password, which the caller reads
' once the form closes with OK. Ticking the protect box enables the password group. Browse opens a
' save dialog that starts from the path already typed. OK checks the passwords only when
' protection is ticked, then asks before replacing an existing file, and finally sets DialogResult
' to OK and closes.
Imports System.Windows.Forms
Public Class frmBackUpDatabase
    Private Sub chkPassWordProtectFile_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkPassWordProtectFile.CheckedChanged

        ' Only Checked enables the group; both Unchecked and Indeterminate disable it.
        If Me.chkPassWordProtectFile.CheckState = CheckState.Checked Then
            grpBoxPassword.Enabled = True
        Else
            grpBoxPassword.Enabled = False
        End If

    End Sub

    Private Sub uibtnBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uibtnBrowse.Click

        Dim saveFileDialog As New SaveFileDialog()
        saveFileDialog.DefaultExt = "zip"

        ' The Utilities.Computer helpers split the current text box value to set the dialog's
        ' starting folder and file name.
        saveFileDialog.InitialDirectory = Utilities.Computer.JustPath(txtFileName.Text)
        saveFileDialog.FileName = Utilities.Computer.JustFileName(txtFileName.Text)
        saveFileDialog.Filter = "Zip Files|*.ZIP|All Files| *.*"

        ' Show the dialog and get result.
        Dim result As DialogResult = saveFileDialog.ShowDialog()
        ' If the dialog is cancelled, the typed path is left unchanged.
        If result <> Windows.Forms.DialogResult.OK Then Exit Sub

        txtFileName.Text = saveFileDialog.FileName

    End Sub

    Private Sub uiBtnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnOK.Click

        If Me.chkPassWordProtectFile.CheckState = CheckState.Checked Then

            ' The comparison ignores leading and trailing spaces, so "abc " matches "abc".
            If Me.txtPassword1.Text.Trim <> Me.txtPassword2.Text.Trim Then

                MessageBox.Show("Passwords do not match!", "Password", MessageBoxButtons.OK, MessageBoxIcon.Error)
                txtPassword1.Focus()

                Exit Sub

            End If

            ' This runs after the match test, so two blank entries pass that test and are rejected
            ' here.
            If Me.txtPassword1.Text.Trim = "" Then

                MessageBox.Show("Password cannot be blank!", "Password", MessageBoxButtons.OK, MessageBoxIcon.Error)
                txtPassword1.Focus()

                Exit Sub

            End If

        End If

        ' The overwrite prompt appears whether or not password protection is ticked.
        If IO.File.Exists(txtFileName.Text) Then
            If MessageBox.Show("That file already exists." & Chr(13) & Chr(13) & " Do you want to reaplce the file?", "Toolkit", MessageBoxButtons.YesNo, MessageBoxIcon.Information) <> Windows.Forms.DialogResult.Yes Then
                txtFileName.Focus()
                Exit Sub
            End If
        End If
        ' Setting DialogResult to OK signals the caller to go ahead; each early exit above leaves
        ' the form open.
        DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub uibtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uibtnCancel.Click
    End Sub


End Class
