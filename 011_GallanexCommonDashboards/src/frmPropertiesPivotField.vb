Imports DevExpress.XtraPivotGrid

' Written from its caller (frmDashboardDesigner's Properties button); no folder holds it: the pivot table's fields,
' and the properties of the one chosen, which the user may change.
Public Class frmPropertiesPivotField
    Inherits System.Windows.Forms.Form

    Private ReadOnly Fields As PivotGridFieldCollection
    Private WithEvents lstFields As New System.Windows.Forms.ListBox
    Private ReadOnly grdProperties As New System.Windows.Forms.PropertyGrid
    Private ReadOnly btnClose As New System.Windows.Forms.Button

    Public Sub New(ByVal Fields As PivotGridFieldCollection)
        Me.Fields = Fields
        InitializeComponent()
        For Each f As PivotGridField In Fields
            lstFields.Items.Add(If(String.IsNullOrEmpty(f.Caption), f.FieldName, f.Caption))
        Next
        If lstFields.Items.Count > 0 Then lstFields.SelectedIndex = 0
    End Sub

    Private Sub InitializeComponent()
        Me.Text = "Pivot Field Properties"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Size = New System.Drawing.Size(520, 420)
        lstFields.Name = "lstFields"
        lstFields.Dock = System.Windows.Forms.DockStyle.Left
        lstFields.Width = 180
        grdProperties.Name = "grdProperties"
        grdProperties.Dock = System.Windows.Forms.DockStyle.Fill
        btnClose.Name = "btnClose"
        btnClose.Text = "Close"
        btnClose.Dock = System.Windows.Forms.DockStyle.Bottom
        btnClose.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Controls.Add(grdProperties)
        Me.Controls.Add(lstFields)
        Me.Controls.Add(btnClose)
        Me.AcceptButton = btnClose
    End Sub

    Private Sub lstFields_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstFields.SelectedIndexChanged
        If lstFields.SelectedIndex >= 0 Then grdProperties.SelectedObject = Fields(lstFields.SelectedIndex)
    End Sub

End Class
