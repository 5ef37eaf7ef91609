' Shows a welcome dialog whose two buttons close it with Yes or No for the caller to act on, while
' a checkbox writes the startup-wizard preference to the Preferences object passed in at
' construction.
Imports Gallanex.Common.Classes

Class frmWelcomeSmartNotes
    Private Preferences As Preferences_SmartNotes

    Public Sub New(ByVal Preferences As Preferences_SmartNotes)
        InitializeComponent()

        Me.Preferences = Preferences
    End Sub

    Private Sub uiBtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnCancel.Click
        DialogResult = Windows.Forms.DialogResult.No
        Close()
    End Sub

    ''' <summary>
    ''' Ticking the box stores FALSE and clearing it stores TRUE. The value is written on each
    ''' toggle, so it holds however the form closes.
    ''' </summary>
    Private Sub UiChkMaster_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiChkMaster.CheckedChanged
        If UiChkMaster.Checked Then
            Preferences.SetValue("ShowStartupWizardExtendedTables", "FALSE")
        Else
            Preferences.SetValue("ShowStartupWizardExtendedTables", "TRUE")
        End If
    End Sub

    Private Sub btnAddTable_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddTable.Click
        DialogResult = Windows.Forms.DialogResult.Yes
        Close()
    End Sub
End Class
