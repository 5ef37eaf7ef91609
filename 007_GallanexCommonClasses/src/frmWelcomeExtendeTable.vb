''' <summary>
''' Startup dialog returning Yes (add a table) or No (cancel) through DialogResult, and saving the
''' user's show-again choice in the supplied preferences.
''' </summary>
Public Class frmWelcomeExtendeTable
    Private PreferencesDIT As Preferences_Impact
    Public Sub New(ByVal PreferencesDIT As Preferences_Impact)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.PreferencesDIT = PreferencesDIT
    End Sub

    Private Sub uiBtnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiBtnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.No
        Me.Close()
    End Sub

    Private Sub UiChkMaster_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles UiChkMaster.CheckedChanged
        ' Inverted: checking the box stores "FALSE" so the wizard stops showing, and each toggle
        ' is saved at once, even if the dialog is then cancelled.
        If UiChkMaster.Checked Then
            PreferencesDIT.SetValue("ShowStartupWizardExtendedTables", "FALSE")
        Else
            PreferencesDIT.SetValue("ShowStartupWizardExtendedTables", "TRUE")
        End If
    End Sub

    Private Sub btnAddTable_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAddTable.Click
        Me.DialogResult = Windows.Forms.DialogResult.Yes
        Me.Close()
    End Sub
End Class
