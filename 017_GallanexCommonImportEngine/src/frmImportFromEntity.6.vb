' Shows progress from the contact import background worker and restores the form when the worker
' finishes. The progress handler treats the reported percentage as a record count measured against
' the progress bar's maximum. The completion handler picks one outcome in order (cancelled,
' exception, data errors counted in gIntErrors, success) and then re-enables the import controls.
Imports Gallanex.Common.Data
Imports Microsoft.Office.Interop
Imports Gallanex.Common.Utilities
Imports System.ComponentModel
Partial Public Class frmImportFromEntity
    Inherits System.Windows.Forms.Form

    Private Sub bgwContact_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwContact.ProgressChanged
        ' The worker must report values between the bar's Minimum and Maximum, because an
        ' out-of-range value makes this assignment throw.
        Me.ProgressBar1.Value = e.ProgressPercentage
        Me.lblProgress.Text = "Importing " & e.ProgressPercentage.ToString("N0") & " of " & Me.ProgressBar1.Maximum.ToString("N0") & " records."
    End Sub

    Private Sub bgwContact_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwContact.RunWorkerCompleted
        If e.Cancelled = True Then
            MessageBox.Show("Import canceled.")
        ElseIf e.Error IsNot Nothing Then
            MessageBox.Show("Import failed: " & e.Error.Message, "Import Tool")
        ElseIf gIntErrors > 0 Then
            If MessageBox.Show("ERRORS: There were data issues during the import." & vbCr & vbCr & " Do you want to view the report?", "Import Tool", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
                TrackError(Nothing, True)
            End If
        Else
            MessageBox.Show("Import complete.")
            ' Only a clean success closes the form, so the cancel, failure and data-error outcomes
            ' leave it open for the user to adjust the mapping and retry.
            Me.Close()
        End If
        ' This runs after every outcome, including after Close on success.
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
