''' <summary>
''' Keeps the option lists enabled only while their checkbox is ticked: the memory-management box
''' controls the timer and floor lists, and the toolbar-visibility box controls the toolbar event
''' and display-style lists. UiButton2 applies a preset selection, and the load and save handlers do
''' nothing.
''' </summary>
Public Class frmSettings

    Private Sub chkManageMemoryAutomatically_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkManageMemoryAutomatically.CheckedChanged
        ' An indeterminate check state is treated like unchecked, so both lists are disabled.
        cboTimer.Enabled = IIf(CType(sender, CheckBox).CheckState = CheckState.Checked, True, False)
        cboFloor.Enabled = IIf(CType(sender, CheckBox).CheckState = CheckState.Checked, True, False)
    End Sub

    Private Sub chkToolbarVisible_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkToolbarVisible.CheckedChanged
        cboToolBarEvent.Enabled = IIf(CType(sender, CheckBox).CheckState = CheckState.Checked, True, False)
        cboToolBarDisplayStyle.Enabled = IIf(CType(sender, CheckBox).CheckState = CheckState.Checked, True, False)
    End Sub

    Private Sub UiButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiButton2.Click
        ' When the box was unchecked, ticking it here raises the handler above and re-enables both
        ' lists.
        chkManageMemoryAutomatically.CheckState = CheckState.Checked
        cboTimer.SelectedItem = "10 seconds"
        cboFloor.SelectedItem = "30 MB"

        chkToolbarVisible.CheckState = CheckState.Checked
        ' The display-style list keeps its current selection.
        cboToolBarEvent.SelectedItem = "Open About Window"
    End Sub

    Private Sub frmSettings_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub


    Private Sub uibtnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uibtnSave.Click

    End Sub
End Class
