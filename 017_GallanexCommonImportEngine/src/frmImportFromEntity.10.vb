' Reports the progress and outcome of the import run by the bgwGroup background worker. Progress
' reports move the bar and label; on completion one message is chosen by outcome, then the
' progress controls are hidden and the mapping and import controls are re-enabled.
Imports System
Imports System.ComponentModel
Imports System.Environment
Imports Janus.Windows
Imports Act.Data
Imports Act.Shared
Imports Act.Shared.Collections
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Excel
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Data

Partial Public Class frmImportFromEntity
    Inherits System.Windows.Forms.Form

#Region "Event Handlers"

    Private Sub bgwGroup_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwGroup.ProgressChanged
        ' The reported value is treated as a record count, not a percent, so with Maximum at 5,000
        ' a report of 1,250 reads "Importing 1,250 of 5,000 records."
        ProgressBar1.Value = e.ProgressPercentage
        lblProgress.Text = "Importing " & e.ProgressPercentage.ToString("N0") & " of " & ProgressBar1.Maximum.ToString("N0") & " records."
    End Sub
    Private Sub bgwGroup_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwGroup.RunWorkerCompleted
        If e.Cancelled Then
            MessageBox.Show("Import canceled.")
        ElseIf e.Error IsNot Nothing Then
            MessageBox.Show("Import failed: " & e.Error.Message)
        ElseIf gIntErrors > 0 Then
            If MessageBox.Show("ERRORS: There were data issues during the import." & ControlChars.Cr & ControlChars.Cr & _
                                       " Do you want to view the report?", "Import Tool", MessageBoxButtons.YesNo) = System.Windows.Forms.DialogResult.Yes Then
                TrackError(Nothing, True)
            End If
        Else
            MessageBox.Show("Import complete.")
            ' Only a clean run closes the form, and the control resets below still run after this
            ' branch.
            Me.Close()
        End If

        ProgressBar1.Visible = False
        lblProgress.Visible = False
        btnCancel.Visible = False
        cboChildRecordMerge.Enabled = True
        cboSheetNames.Enabled = True
        chkHeader.Enabled = True
        btnImportMapping.Enabled = True
        btnSaveMapping.Enabled = True
        btnResetMapping.Enabled = True
        btnImport.Enabled = True
    End Sub

#End Region

End Class
