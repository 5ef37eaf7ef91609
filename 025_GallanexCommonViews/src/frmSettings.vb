''' <summary>
''' A settings dialog that ties each option checkbox to the two combo boxes it controls and offers a
''' button that fills in preset values. The memory and toolbar checkboxes enable their combos only
''' while checked. When the defaults button changes a checkbox's state in code, the same handlers
''' run and enable the combos again.
''' </summary>
Public Class frmSettings

    Private Sub chkManageMemoryAutomatically_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkManageMemoryAutomatically.CheckedChanged
        ' Only CheckState.Checked enables the combos, so an indeterminate checkbox counts as
        ' unchecked and disables them.
        cboTimer.Enabled = IIf(CType(sender, DevExpress.XtraEditors.CheckEdit).CheckState = CheckState.Checked, True, False)
        cboFloor.Enabled = IIf(CType(sender, DevExpress.XtraEditors.CheckEdit).CheckState = CheckState.Checked, True, False)
    End Sub

    Private Sub chkToolbarVisible_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkToolbarVisible.CheckedChanged
        ' This follows the same rule as the memory checkbox, applied to the toolbar event and
        ' display-style combos.
        cboToolBarEvent.Enabled = IIf(CType(sender, DevExpress.XtraEditors.CheckEdit).CheckState = CheckState.Checked, True, False)
        cboToolBarDisplayStyle.Enabled = IIf(CType(sender, DevExpress.XtraEditors.CheckEdit).CheckState = CheckState.Checked, True, False)
    End Sub

    ''' <summary>
    ''' Sets the defaults and leaves the dialog open, so the user can review them and keep them with Save.
    ''' </summary>
    Private Sub UiButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiButton2.Click
        chkManageMemoryAutomatically.CheckState = CheckState.Checked
        cboTimer.SelectedItem = "10 seconds"
        cboFloor.SelectedItem = "30 MB"
        chkToolbarVisible.CheckState = CheckState.Checked
        ' cboToolBarDisplayStyle is not assigned here, so it keeps whatever selection it already
        ' had.
        cboToolBarEvent.SelectedItem = "Open About Window"
    End Sub

    Private Sub frmSettings_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub uibtnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uibtnSave.Click

    End Sub
End Class
