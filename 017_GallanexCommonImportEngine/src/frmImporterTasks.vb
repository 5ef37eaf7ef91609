' Handles the import phase's background-worker events on the importer form, plus the child-record
' merge combo box. The worker's progress events drive the progress bar and a record-count label.
' Its completion handler reports one of four outcomes: cancellation, an exception, data issues
' counted in gIntErrors, or success. It then restores the wizard buttons and mapping controls. The
' merge choice decides whether the custom-table attachment checkbox can be used.
Option Strict Off
Imports Act.Shared
Imports Gallanex.Common.Utilities
Imports Act.Shared.Enums
Imports Microsoft.Office.Interop
Imports System.ComponentModel
Imports Gallanex.Common.Data
Imports System.Data.SqlClient

Partial Public Class frmImporter
    Inherits System.Windows.Forms.Form

    '------------------------------------------------------------------------------------------------
    '--PHASE 6: IMPORTING
    '------------------------------------------------------------------------------------------------

    Private Sub bgwOpportunity_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwOpportunity.ProgressChanged
        ' ProgressPercentage carries a record count here, not a percent, and it must not exceed
        ' ProgressBar1.Maximum. For example, 120 with a Maximum of 500 shows "Importing 120 of 500
        ' records."
        ProgressBar1.Value = e.ProgressPercentage
        lblProgress.Text = "Importing " & e.ProgressPercentage.ToString("N0") & " of " & ProgressBar1.Maximum.ToString("N0") & " records."
    End Sub

    Private Sub bgwOpportunity_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwOpportunity.RunWorkerCompleted
        ' The checks run in order, so a cancelled run never reports errors, and the data-issue
        ' report is offered only when the worker ended without an exception.
        If e.Cancelled = True Then
            MessageBox.Show("Import canceled.")
        ElseIf e.Error IsNot Nothing Then
            MessageBox.Show("Import failed: " & e.Error.Message, "Import Tool")
        ElseIf gIntErrors > 0 Then
            If MessageBox.Show("ERRORS: There were data issues during the import." & vbCr & vbCr & " Do you want to view the report?", _
                   "Import Tool", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
                TrackError(Nothing, True)
            End If
        Else
            MessageBox.Show("Import complete.")
            ' Only a clean import closes the form; every other outcome leaves it open.
            Me.Close()
        End If

        ' These resets run for every outcome, setting the wizard buttons back to Auto and
        ' re-enabling the mapping controls.
        Me.ProgressBar1.Visible = False
        Me.lblProgress.Visible = False
        Me.wizMap.FinishButtonEnabled = DevComponents.DotNetBar.eWizardButtonState.Auto
        Me.wizMap.BackButtonEnabled = DevComponents.DotNetBar.eWizardButtonState.Auto
        Me.wizMap.NextButtonEnabled = DevComponents.DotNetBar.eWizardButtonState.Auto
        Me.btnResetMapping.Enabled = True
        Me.btnImportMapping.Enabled = True
        Me.btnSaveMapping.Enabled = True
        Me.DataGridView1.Enabled = True
    End Sub

    Private Sub cboChildRecordMerge_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboChildRecordMerge.SelectedIndexChanged
        If Me.cboChildRecordMerge.SelectedIndex = 1 Then
            Me.cbxAttachMultipleEntitiesToCustomTable.Enabled = True
        Else
            ' Unchecking as well as disabling keeps an earlier checked state from staying in
            ' effect after another merge choice is picked.
            Me.cbxAttachMultipleEntitiesToCustomTable.Enabled = False
            Me.cbxAttachMultipleEntitiesToCustomTable.Checked = False
        End If
    End Sub


End Class
