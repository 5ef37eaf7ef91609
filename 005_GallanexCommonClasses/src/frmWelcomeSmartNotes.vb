''' <summary>
''' Welcome dialog returning Yes to add a table or No to cancel, while its checkbox writes the
''' startup-wizard setting straight into the preferences object passed in.
''' </summary>
Friend Class frmWelcomeSmartNotes

    Private Preferences As Preferences_SmartNotes

    Public Sub New(Preferences As Preferences_SmartNotes)

        InitializeComponent()

        Me.Preferences = Preferences

    End Sub

    Private Sub uiBtnCancel_Click(sender As Object, e As EventArgs) Handles uiBtnCancel.Click

        Me.DialogResult = Windows.Forms.DialogResult.No : Me.Close()

    End Sub

    Private Sub UiChkMaster_CheckedChanged(sender As Object, e As EventArgs) Handles UiChkMaster.CheckedChanged

        ' Ticking the box stores "FALSE", so the extended-tables wizard stops showing; unticking
        ' stores "TRUE".
        If UiChkMaster.Checked Then
            Preferences.SetValue("ShowStartupWizardExtendedTables", "FALSE")
        Else
            Preferences.SetValue("ShowStartupWizardExtendedTables", "TRUE")
        End If

    End Sub

    Private Sub btnAddTable_Click(sender As Object, e As EventArgs) Handles btnAddTable.Click

        Me.DialogResult = Windows.Forms.DialogResult.Yes : Me.Close()

    End Sub

End Class
