<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmReplace
    Inherits System.Windows.Forms.Form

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
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.cboFields = New System.Windows.Forms.ComboBox
        Me.dtDate = New System.Windows.Forms.DateTimePicker
        Me.cboYesNo = New System.Windows.Forms.ComboBox
        Me.txtText = New System.Windows.Forms.MaskedTextBox
        Me.chkReplaceSelectedRowsOnly = New System.Windows.Forms.CheckBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.pnlCustomTable = New DevComponents.DotNetBar.Controls.GroupPanel
        Me.NumericEditBox = New Janus.Windows.GridEX.EditControls.NumericEditBox
        Me.cboDropDown = New System.Windows.Forms.ComboBox
        Me.pnlCustomTable.SuspendLayout()
        Me.SuspendLayout()
        'btnOK
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnOK.Location = New System.Drawing.Point(286, 177)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(90, 30)
        Me.btnOK.TabIndex = 0
        Me.btnOK.Text = "&OK"
        Me.btnOK.UseVisualStyleBackColor = True
        'btnCancel
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnCancel.Location = New System.Drawing.Point(392, 177)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(90, 30)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        'cboFields
        Me.cboFields.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFields.FormattingEnabled = True
        Me.cboFields.Location = New System.Drawing.Point(17, 34)
        Me.cboFields.Name = "cboFields"
        Me.cboFields.Size = New System.Drawing.Size(177, 21)
        Me.cboFields.TabIndex = 2
        'dtDate
        Me.dtDate.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dtDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtDate.Location = New System.Drawing.Point(207, 36)
        Me.dtDate.Name = "dtDate"
        Me.dtDate.Size = New System.Drawing.Size(247, 20)
        Me.dtDate.TabIndex = 3
        Me.dtDate.Visible = False
        'cboYesNo
        Me.cboYesNo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboYesNo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboYesNo.FormattingEnabled = True
        Me.cboYesNo.Items.AddRange(New Object() {"True", "False"})
        Me.cboYesNo.Location = New System.Drawing.Point(207, 36)
        Me.cboYesNo.Name = "cboYesNo"
        Me.cboYesNo.Size = New System.Drawing.Size(247, 21)
        Me.cboYesNo.TabIndex = 5
        Me.cboYesNo.Visible = False
        'txtText
        Me.txtText.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtText.Location = New System.Drawing.Point(207, 35)
        Me.txtText.Mask = "#####-####"
        Me.txtText.Name = "txtText"
        Me.txtText.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtText.Size = New System.Drawing.Size(247, 20)
        Me.txtText.TabIndex = 6
        'chkReplaceSelectedRowsOnly
        Me.chkReplaceSelectedRowsOnly.AutoSize = True
        Me.chkReplaceSelectedRowsOnly.Checked = True
        Me.chkReplaceSelectedRowsOnly.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkReplaceSelectedRowsOnly.Location = New System.Drawing.Point(19, 86)
        Me.chkReplaceSelectedRowsOnly.Name = "chkReplaceSelectedRowsOnly"
        Me.chkReplaceSelectedRowsOnly.Size = New System.Drawing.Size(156, 17)
        Me.chkReplaceSelectedRowsOnly.TabIndex = 7
        Me.chkReplaceSelectedRowsOnly.Text = "Replace selected rows only"
        Me.chkReplaceSelectedRowsOnly.UseVisualStyleBackColor = True
        'Label1
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(16, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(162, 13)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "Replace this field with new value"
        'Label2
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(205, 15)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(84, 13)
        Me.Label2.TabIndex = 9
        Me.Label2.Text = "Enter new value"
        'pnlCustomTable
        Me.pnlCustomTable.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlCustomTable.BackColor = System.Drawing.Color.Transparent
        Me.pnlCustomTable.CanvasColor = System.Drawing.SystemColors.Control
        Me.pnlCustomTable.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.pnlCustomTable.Controls.Add(Me.NumericEditBox)
        Me.pnlCustomTable.Controls.Add(Me.cboDropDown)
        Me.pnlCustomTable.Controls.Add(Me.cboFields)
        Me.pnlCustomTable.Controls.Add(Me.dtDate)
        Me.pnlCustomTable.Controls.Add(Me.Label2)
        Me.pnlCustomTable.Controls.Add(Me.cboYesNo)
        Me.pnlCustomTable.Controls.Add(Me.Label1)
        Me.pnlCustomTable.Controls.Add(Me.txtText)
        Me.pnlCustomTable.Controls.Add(Me.chkReplaceSelectedRowsOnly)
        Me.pnlCustomTable.Location = New System.Drawing.Point(16, 16)
        Me.pnlCustomTable.Name = "pnlCustomTable"
        Me.pnlCustomTable.Size = New System.Drawing.Size(466, 146)
        Me.pnlCustomTable.Style.BackColor2SchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.pnlCustomTable.Style.BackColorGradientAngle = 90
        Me.pnlCustomTable.Style.BackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.pnlCustomTable.Style.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.pnlCustomTable.Style.BorderBottomWidth = 1
        Me.pnlCustomTable.Style.BorderColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.pnlCustomTable.Style.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.pnlCustomTable.Style.BorderLeftWidth = 1
        Me.pnlCustomTable.Style.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.pnlCustomTable.Style.BorderRightWidth = 1
        Me.pnlCustomTable.Style.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.pnlCustomTable.Style.BorderTopWidth = 1
        Me.pnlCustomTable.Style.CornerDiameter = 4
        Me.pnlCustomTable.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.pnlCustomTable.Style.TextAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Center
        Me.pnlCustomTable.Style.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.pnlCustomTable.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near
        Me.pnlCustomTable.TabIndex = 130
        Me.pnlCustomTable.Text = "Replace Fields"
        'NumericEditBox
        Me.NumericEditBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NumericEditBox.Location = New System.Drawing.Point(207, 35)
        Me.NumericEditBox.Name = "NumericEditBox"
        Me.NumericEditBox.Size = New System.Drawing.Size(247, 20)
        Me.NumericEditBox.TabIndex = 12
        Me.NumericEditBox.Text = "0.00"
        Me.NumericEditBox.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.NumericEditBox.Visible = False
        'cboDropDown
        Me.cboDropDown.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboDropDown.FormattingEnabled = True
        Me.cboDropDown.Items.AddRange(New Object() {"True", "False"})
        Me.cboDropDown.Location = New System.Drawing.Point(207, 35)
        Me.cboDropDown.Name = "cboDropDown"
        Me.cboDropDown.Size = New System.Drawing.Size(247, 21)
        Me.cboDropDown.TabIndex = 11
        Me.cboDropDown.Visible = False
        'frmReplace
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(494, 219)
        Me.Controls.Add(Me.pnlCustomTable)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmReplace"
        Me.ShowInTaskbar = False
        Me.Text = "Replace - Toolkit"
        Me.pnlCustomTable.ResumeLayout(False)
        Me.pnlCustomTable.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents cboFields As System.Windows.Forms.ComboBox
    Friend WithEvents dtDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents cboYesNo As System.Windows.Forms.ComboBox
    Friend WithEvents txtText As System.Windows.Forms.MaskedTextBox
    Public WithEvents chkReplaceSelectedRowsOnly As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents pnlCustomTable As DevComponents.DotNetBar.Controls.GroupPanel
    Friend WithEvents cboDropDown As System.Windows.Forms.ComboBox
    Friend WithEvents NumericEditBox As Janus.Windows.GridEX.EditControls.NumericEditBox
End Class
