' Handles progress and completion events for the bgwGroup import worker. Progress reports update
' the progress bar and a record-count label. On completion the user sees the outcome, and the
' form's mapping controls are reset.
Imports System.ComponentModel
Imports Gallanex.Common.Data
Imports System.Data.OleDb
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Excel

Partial Public Class frmImporter
    Inherits System.Windows.Forms.Form

#Region "Global Variables"
#End Region

#Region "Background Worker - Mapping"

    Private Sub bgwGroup_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwGroup.ProgressChanged
        ' ProgressPercentage is used as a record count and must lie within the bar's Minimum and
        ' Maximum. For example, 250 with Maximum 1000 shows "Importing 250 of 1,000 records."
        ProgressBar1.Value = e.ProgressPercentage
        lblProgress.Text = "Importing " & e.ProgressPercentage.ToString("N0") & " of " & ProgressBar1.Maximum.ToString("N0") & " records."
    End Sub

    Private Sub bgwGroup_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwGroup.RunWorkerCompleted

        If e.Cancelled = True Then

            MessageBox.Show("Import canceled.")

        ElseIf e.Error IsNot Nothing Then

            MessageBox.Show("Import failed: " & e.Error.Message, "Import Tool")

        Else
            ' A run that finishes without an exception can still have recorded data issues through
            ' gIntErrors.
            If gIntErrors > 0 Then

                If MessageBox.Show("ERRORS: There were data issues during the import." & vbCr & vbCr & _
                                " Do you want to view the report?", "Import Tool", System.Windows.Forms.MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then

                    TrackError(Nothing, True)
                End If

            Else
                MessageBox.Show("Import complete.")
                ' The form closes only after a clean import; after errors it stays open.
                Me.Close()
            End If


        End If

        ' This cleanup runs for every outcome.
        ProgressBar1.Visible = False
        lblProgress.Visible = False

        wizMap.FinishButtonEnabled = False
        wizMap.BackButtonEnabled = False
        wizMap.NextButtonEnabled = False

        btnResetMapping.Enabled = True
        btnImportMapping.Enabled = True
        btnSaveMapping.Enabled = True
        DataGridView1.Enabled = True

    End Sub

#End Region

End Class
