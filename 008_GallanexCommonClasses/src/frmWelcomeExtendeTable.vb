''' <summary>
''' Welcome dialog that asks whether to add an extended table: Add closes with DialogResult.Yes and
''' Cancel with No, for the caller to read. Toggling the master checkbox writes
''' ShowStartupWizardExtendedTables at once through the preferences object passed to the
''' constructor.
''' </summary>
Public Class frmWelcomeExtendeTable
    Private PreferencesDIT As Preferences_Impact
    Public Sub New(ByVal PreferencesDIT As Preferences_Impact)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        Me.PreferencesDIT = PreferencesDIT

    End Sub

    Private Sub uiBtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnCancel.Click
        Me.DialogResult = DialogResult.No
        Me.Close()
    End Sub

    Private Sub UiChkMaster_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiChkMaster.CheckedChanged
        If Me.UiChkMaster.Checked = True Then
            ' The stored value is the inverse of the checkbox, so checked stores FALSE and
            ' unchecked stores TRUE.
            Me.PreferencesDIT.SetValue("ShowStartupWizardExtendedTables", "FALSE")
        Else
            Me.PreferencesDIT.SetValue("ShowStartupWizardExtendedTables", "TRUE")
        End If
    End Sub

    Private Sub btnAddTable_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddTable.Click
        Me.DialogResult = DialogResult.Yes
        Me.Close()
    End Sub
End Class
