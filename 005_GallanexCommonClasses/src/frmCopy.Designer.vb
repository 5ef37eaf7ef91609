<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCopy
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btnOK = New Gallanex.Common.UI.ImpactControls.iButton()
        Me.btnCancel = New Gallanex.Common.UI.ImpactControls.iButton()
        Me.cboFieldsFrom = New System.Windows.Forms.ComboBox()
        Me.chkReplaceSelectedRowsOnly = New DevExpress.XtraEditors.CheckEdit()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cboFieldsInto = New System.Windows.Forms.ComboBox()
        Me.pnlCustomTable = New DevComponents.DotNetBar.Controls.GroupPanel()
        Me.pnlBottonMaster.SuspendLayout()
        CType(Me.chkReplaceSelectedRowsOnly.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlCustomTable.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlBottonMaster
        '
        Me.pnlBottonMaster.Controls.Add(Me.btnCancel)
        Me.pnlBottonMaster.Controls.Add(Me.btnOK)
        Me.pnlBottonMaster.Location = New System.Drawing.Point(0, 143)
        Me.pnlBottonMaster.Size = New System.Drawing.Size(504, 65)
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Enabled = False
        Me.btnOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnOK.Location = New System.Drawing.Point(223, 17)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(130, 36)
        Me.btnOK.TabIndex = 0
        Me.btnOK.Text = "&OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnCancel.Location = New System.Drawing.Point(360, 17)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(130, 36)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'cboFieldsFrom
        '
        Me.cboFieldsFrom.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFieldsFrom.FormattingEnabled = True
        Me.cboFieldsFrom.Location = New System.Drawing.Point(23, 31)
        Me.cboFieldsFrom.Name = "cboFieldsFrom"
        Me.cboFieldsFrom.Size = New System.Drawing.Size(206, 21)
        Me.cboFieldsFrom.TabIndex = 2
        '
        'chkReplaceSelectedRowsOnly
        '
        Me.chkReplaceSelectedRowsOnly.EditValue = True
        Me.chkReplaceSelectedRowsOnly.Location = New System.Drawing.Point(23, 80)
        Me.chkReplaceSelectedRowsOnly.Name = "chkReplaceSelectedRowsOnly"
        Me.chkReplaceSelectedRowsOnly.Properties.Caption = "Copy selected rows only"
        Me.chkReplaceSelectedRowsOnly.Size = New System.Drawing.Size(166, 19)
        Me.chkReplaceSelectedRowsOnly.TabIndex = 7
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(20, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(94, 13)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "Copy this field:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(254, 8)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(87, 13)
        Me.Label2.TabIndex = 9
        Me.Label2.Text = "Into this field:"
        '
        'cboFieldsInto
        '
        Me.cboFieldsInto.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFieldsInto.FormattingEnabled = True
        Me.cboFieldsInto.Location = New System.Drawing.Point(258, 31)
        Me.cboFieldsInto.Name = "cboFieldsInto"
        Me.cboFieldsInto.Size = New System.Drawing.Size(206, 21)
        Me.cboFieldsInto.TabIndex = 10
        '
        'pnlCustomTable
        '
        Me.pnlCustomTable.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlCustomTable.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.pnlCustomTable.CanvasColor = System.Drawing.SystemColors.Control
        Me.pnlCustomTable.Controls.Add(Me.cboFieldsFrom)
        Me.pnlCustomTable.Controls.Add(Me.cboFieldsInto)
        Me.pnlCustomTable.Controls.Add(Me.chkReplaceSelectedRowsOnly)
        Me.pnlCustomTable.Controls.Add(Me.Label2)
        Me.pnlCustomTable.Controls.Add(Me.Label1)
        Me.pnlCustomTable.Location = New System.Drawing.Point(12, 12)
        Me.pnlCustomTable.Name = "pnlCustomTable"
        Me.pnlCustomTable.Size = New System.Drawing.Size(478, 116)
        '
        '
        '
        Me.pnlCustomTable.Style.BackColorGradientAngle = 90
        Me.pnlCustomTable.Style.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.pnlCustomTable.Style.BorderBottomWidth = 1
        Me.pnlCustomTable.Style.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.pnlCustomTable.Style.BorderLeftWidth = 1
        Me.pnlCustomTable.Style.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.pnlCustomTable.Style.BorderRightWidth = 1
        Me.pnlCustomTable.Style.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.pnlCustomTable.Style.BorderTopWidth = 1
        Me.pnlCustomTable.Style.CornerDiameter = 4
        Me.pnlCustomTable.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.pnlCustomTable.Style.TextAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Center
        Me.pnlCustomTable.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near
        Me.pnlCustomTable.TabIndex = 130
        Me.pnlCustomTable.Text = "Copy Fields"
        '
        'frmCopy
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(504, 208)
        Me.Controls.Add(Me.pnlCustomTable)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "frmCopy"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Copy - Toolkit"
        Me.Controls.SetChildIndex(Me.pnlCustomTable, 0)
        Me.Controls.SetChildIndex(Me.pnlBottonMaster, 0)
        Me.pnlBottonMaster.ResumeLayout(False)
        CType(Me.chkReplaceSelectedRowsOnly.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlCustomTable.ResumeLayout(False)
        Me.pnlCustomTable.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnOK As Gallanex.Common.UI.ImpactControls.iButton
    Friend WithEvents btnCancel As Gallanex.Common.UI.ImpactControls.iButton
    Friend WithEvents cboFieldsFrom As System.Windows.Forms.ComboBox
    Public WithEvents chkReplaceSelectedRowsOnly As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents cboFieldsInto As System.Windows.Forms.ComboBox
    Friend WithEvents pnlCustomTable As DevComponents.DotNetBar.Controls.GroupPanel
End Class
