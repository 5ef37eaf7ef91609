' Handles the bgwCompany background worker's progress and completion events during an import.
' Progress reports update the bar and the record-count label. Completion reports whether the
' import was canceled, failed or succeeded, and offers the error report through TrackError when
' gIntErrors is above zero. It then hides the progress display and re-enables the wizard and
' mapping controls.
Imports DevComponents.DotNetBar
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Data
Imports Gallanex.Common.Classes
Imports Gallanex.Common.DTO
Imports System.ComponentModel
Imports Gallanex.Common.Import

Partial Public Class frmImporter
    Inherits System.Windows.Forms.Form

#Region " Background Events "
    ' Progress event handler
    Private Sub bgwCompany_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwCompany.ProgressChanged
        ' ProgressPercentage carries a record count rather than a percentage, so it must stay
        ' within the bar's range or setting Value throws; for example, 250 with Maximum 1000 shows
        ' "Importing 250 of 1,000 records."
        ProgressBar1.Value = e.ProgressPercentage
        Me.lblProgress.Text = "Importing " & e.ProgressPercentage.ToString("N0") & " of " _
            & Me.ProgressBar1.Maximum.ToString("N0") & " records."
    End Sub

    ' Completed event handler
    Private Sub bgwCompany_RunWorkerCompleted(ByVal sender As Object, ByVal e As RunWorkerCompletedEventArgs) Handles bgwCompany.RunWorkerCompleted

        If e.Cancelled Then
            ' Report results
            MessageBox.Show("Import canceled.")
        ElseIf e.Error IsNot Nothing Then
            MessageBox.Show("Import failed: " & e.Error.Message, "Import Tool")
        Else
            If gIntErrors > 0 Then
                Dim iAnswer As Integer
                iAnswer = MessageBox.Show("ERRORS: There were data issues during the import." + vbCr + vbCr + " Do you want to view the report?", "Import Tool", MessageBoxButtons.YesNo)
                If iAnswer = DialogResult.Yes Then
                    TrackError(Nothing, True)
                End If
            Else
                MessageBox.Show("Import complete.")
                Me.Close()
            End If
        End If


        ' Reset UI
        Me.ProgressBar1.Visible = False
        ' This reset runs after every outcome, including cancel, failure and data errors.
        lblProgress.Visible = False
        wizMap.FinishButtonEnabled = DevComponents.DotNetBar.eWizardButtonState.Auto
        wizMap.BackButtonEnabled = DevComponents.DotNetBar.eWizardButtonState.Auto
        wizMap.NextButtonEnabled = DevComponents.DotNetBar.eWizardButtonState.Auto
        Me.btnResetMapping.Enabled = True
        Me.btnImportMapping.Enabled = True
        Me.btnSaveMapping.Enabled = True
        Me.DataGridView1.Enabled = True
    End Sub
#End Region

End Class
