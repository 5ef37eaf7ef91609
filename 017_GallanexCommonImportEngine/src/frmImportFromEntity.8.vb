' Shows a background import's progress on the form, and when the worker ends it tells the user how
' the import finished and turns the controls back on.
Partial Public Class frmImportFromEntity
    Inherits System.Windows.Forms.Form

    Private Sub bgwCompany_ProgressChanged(ByVal sender As System.Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwCompany.ProgressChanged
        Me.ProgressBar1.Value = e.ProgressPercentage
        ' The reported percentage is shown as a record count against the bar's Maximum, so Maximum
        ' 250 and a report of 40 reads "Importing 40 of 250 records"; the value must not exceed
        ' Maximum.
        Me.lblProgress.Text = "Importing " & e.ProgressPercentage.ToString("N0") & " of " & Me.ProgressBar1.Maximum.ToString("N0") & " records."
    End Sub

    Private Sub bgwCompany_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwCompany.RunWorkerCompleted
        If e.Cancelled Then
            MessageBox.Show("Import canceled.")
        ElseIf gIntErrors > 0 Then
            ' Only an uncancelled run with errors reaches this prompt; answering No leaves the
            ' form open.
            If MessageBox.Show("ERRORS: There were data issues during the import." & vbCr & vbCr & " Do you want to view the report?", "Import Tool", System.Windows.Forms.MessageBoxButtons.YesNo) = System.Windows.Forms.DialogResult.Yes Then
                TrackError(Nothing, True)
            End If
        Else
            MessageBox.Show("Import complete.")
            ' Only an error-free run closes the form; the reset below still runs after it.
            Me.Close()
        End If

        'Reset UI
        Me.ProgressBar1.Visible = False
        Me.lblProgress.Visible = False
        Me.btnCancel.Visible = False
        Me.cboChildRecordMerge.Enabled = True
        Me.cboSheetNames.Enabled = True
        Me.chkHeader.Enabled = True

        Me.btnImportMapping.Enabled = True
        Me.btnSaveMapping.Enabled = True
        Me.btnResetMapping.Enabled = True
        Me.btnImport.Enabled = True
    End Sub
End Class
