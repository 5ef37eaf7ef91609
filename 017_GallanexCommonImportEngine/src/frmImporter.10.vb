Imports Act.Framework

Partial Public Class frmImporter
    Inherits System.Windows.Forms.Form

#Region " Import Event Handlers "

    ''' <summary>
    ''' Update the progressbar value and the record ID label
    ''' </summary>
    Private Sub bgwContact_ProgressChanged(ByVal sender As System.Object, _
                                           ByVal e As System.ComponentModel.ProgressChangedEventArgs) _
                                           Handles bgwContact.ProgressChanged
        ' ProgressPercentage holds a record count here, not a percent, and must lie within the
        ' bar's range or setting Value throws; 250 with Maximum 1000 reads "Importing 250 of 1,000
        ' records."
        ProgressBar1.Value = e.ProgressPercentage
        '9/4/08 - Added thousands comma. Just more readable.
        lblProgress.Text = "Importing " & e.ProgressPercentage.ToString("N0") & " of " & ProgressBar1.Maximum.ToString("N0") & " records."
    End Sub

    ''' <summary>
    ''' Raised once the worker ends; runs on the UI thread when the worker was started from it.
    ''' </summary>
    Private Sub bgwContact_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwContact.RunWorkerCompleted
        ' Don't let the user know there was an error if the user canceled the import.
        If e.Cancelled = True Then
            MessageBox.Show("Import canceled.")
        ElseIf e.Error IsNot Nothing Then
            MessageBox.Show("Import failed: " & e.Error.Message, "Import Tool")
        ElseIf gIntErrors > 0 Then
            If MessageBox.Show("ERRORS: There were data issues during the import." & _
                    ControlChars.Cr & ControlChars.Cr & _
                    " Do you want to view the report?", _
                    "Import Tool", MessageBoxButtons.YesNo) = System.Windows.Forms.DialogResult.Yes Then
                TrackError(Nothing, True)
            End If

        Else
            '7/24/08 - Added a message notifying user that the import is done and closes the window
            MessageBox.Show("Import complete.")
            Me.Close()
        End If

        ' Every outcome reaches this point, so a canceled or failed import can be remapped and
        ' rerun.
        ProgressBar1.Visible = False
        lblProgress.Visible = False

        ' Auto returns each button's state to the wizard.
        wizMap.FinishButtonEnabled = DevComponents.DotNetBar.eWizardButtonState.Auto
        wizMap.BackButtonEnabled = DevComponents.DotNetBar.eWizardButtonState.Auto
        wizMap.NextButtonEnabled = DevComponents.DotNetBar.eWizardButtonState.Auto

        btnResetMapping.Enabled = True
        btnImportMapping.Enabled = True
        btnSaveMapping.Enabled = True
        DataGridView1.Enabled = True

    End Sub

#End Region

End Class
