' Reports a background import's progress and outcome on the form, then resets the form for another
' run. Progress appears as a record count, and completion either reports cancellation, offers an
' error report, or closes the form.
Imports System.ComponentModel

Imports Gallanex.Common.Classes
Imports Gallanex.Common.ErrorHandling
Imports Gallanex.Common.DataHandling
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.ImportEngine.Controls

Partial Public Class frmImportFromEntity
	Inherits System.Windows.Forms.Form

#Region " Properties "
	Private gDtInstantiated As Date
#End Region

	Private Sub bgwOpportunity_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwOpportunity.ProgressChanged
		ProgressBar1.Value = e.ProgressPercentage
		' ProgressPercentage carries a record count rather than a percent, and
		' ProgressBar1.Maximum is read as the total, so 250 with Maximum 1000 shows "Importing 250
		' of 1,000 records."
		lblProgress.Text = "Importing " & e.ProgressPercentage.ToString("N0") & " of " & ProgressBar1.Maximum.ToString("N0") & " records."
	End Sub

	Private Sub bgwOpportunity_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwOpportunity.RunWorkerCompleted
		If e.Cancelled Then
			MessageBox.Show("Import canceled.")
		Else
			' If any errors were counted, the form stays open after the report prompt so the
			' import can be adjusted and rerun.
			If gIntErrors > 0 Then
				If MessageBox.Show("ERRORS: There were data issues during the import." & Chr(13) & Chr(13) & " Do you want to view the report?", "Import Tool", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
					TrackError(Nothing, True)
				End If
			Else
				MessageBox.Show("Import complete.")
				Me.Close()
			End If

		End If

		'clean up form for next run
		ProgressBar1.Visible = False
		' These resets run after every outcome.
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


End Class
