<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmReplace
    Inherits CustomControls.FormGallanex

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
        Me.NumericEditBox = New Janus.Windows.GridEX.EditControls.NumericEditBox
        Me.cboDropDown = New System.Windows.Forms.ComboBox
        Me.pnlBottonMaster.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlBottonMaster
        '
        Me.pnlBottonMaster.Controls.Add(Me.btnCancel)
        Me.pnlBottonMaster.Controls.Add(Me.btnOK)
        Me.pnlBottonMaster.Location = New System.Drawing.Point(0, 121)
        Me.pnlBottonMaster.Size = New System.Drawing.Size(494, 65)
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnOK.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOK.Location = New System.Drawing.Point(215, 17)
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
        Me.btnCancel.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancel.Location = New System.Drawing.Point(352, 17)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(130, 36)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'cboFields
        '
        Me.cboFields.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFields.FormattingEnabled = True
        Me.cboFields.Location = New System.Drawing.Point(26, 49)
        Me.cboFields.Name = "cboFields"
        Me.cboFields.Size = New System.Drawing.Size(177, 21)
        Me.cboFields.TabIndex = 2
        '
        'dtDate
        '
        Me.dtDate.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dtDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtDate.Location = New System.Drawing.Point(216, 51)
        Me.dtDate.Name = "dtDate"
        Me.dtDate.Size = New System.Drawing.Size(247, 21)
        Me.dtDate.TabIndex = 3
        Me.dtDate.Visible = False
        '
        'cboYesNo
        '
        Me.cboYesNo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboYesNo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboYesNo.FormattingEnabled = True
        Me.cboYesNo.Items.AddRange(New Object() {"True", "False"})
        Me.cboYesNo.Location = New System.Drawing.Point(216, 51)
        Me.cboYesNo.Name = "cboYesNo"
        Me.cboYesNo.Size = New System.Drawing.Size(247, 21)
        Me.cboYesNo.TabIndex = 5
        Me.cboYesNo.Visible = False
        '
        'txtText
        '
        Me.txtText.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtText.Location = New System.Drawing.Point(216, 50)
        Me.txtText.Mask = "#####-####"
        Me.txtText.Name = "txtText"
        Me.txtText.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtText.Size = New System.Drawing.Size(247, 21)
        Me.txtText.TabIndex = 6
        '
        'chkReplaceSelectedRowsOnly
        '
        Me.chkReplaceSelectedRowsOnly.Checked = True
        Me.chkReplaceSelectedRowsOnly.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkReplaceSelectedRowsOnly.Location = New System.Drawing.Point(28, 89)
        Me.chkReplaceSelectedRowsOnly.Name = "chkReplaceSelectedRowsOnly"
        Me.chkReplaceSelectedRowsOnly.Size = New System.Drawing.Size(185, 19)
        Me.chkReplaceSelectedRowsOnly.TabIndex = 7
        Me.chkReplaceSelectedRowsOnly.Text = "Replace selected rows only"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(25, 30)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(163, 13)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "Replace this field with new value"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(214, 30)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(85, 13)
        Me.Label2.TabIndex = 9
        Me.Label2.Text = "Enter new value"
        '
        'NumericEditBox
        '
        Me.NumericEditBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NumericEditBox.Location = New System.Drawing.Point(216, 50)
        Me.NumericEditBox.Name = "NumericEditBox"
        Me.NumericEditBox.Size = New System.Drawing.Size(247, 21)
        Me.NumericEditBox.TabIndex = 12
        Me.NumericEditBox.Text = "0.00"
        Me.NumericEditBox.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.NumericEditBox.Visible = False
        '
        'cboDropDown
        '
        Me.cboDropDown.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboDropDown.FormattingEnabled = True
        Me.cboDropDown.Items.AddRange(New Object() {"True", "False"})
        Me.cboDropDown.Location = New System.Drawing.Point(216, 50)
        Me.cboDropDown.Name = "cboDropDown"
        Me.cboDropDown.Size = New System.Drawing.Size(247, 21)
        Me.cboDropDown.TabIndex = 11
        Me.cboDropDown.Visible = False
        '
        'frmReplace
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(494, 186)
        Me.Controls.Add(Me.NumericEditBox)
        Me.Controls.Add(Me.cboDropDown)
        Me.Controls.Add(Me.cboFields)
        Me.Controls.Add(Me.chkReplaceSelectedRowsOnly)
        Me.Controls.Add(Me.dtDate)
        Me.Controls.Add(Me.txtText)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cboYesNo)
        Me.Name = "frmReplace"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Replace - Toolkit"
        Me.Controls.SetChildIndex(Me.cboYesNo, 0)
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.Label2, 0)
        Me.Controls.SetChildIndex(Me.txtText, 0)
        Me.Controls.SetChildIndex(Me.dtDate, 0)
        Me.Controls.SetChildIndex(Me.chkReplaceSelectedRowsOnly, 0)
        Me.Controls.SetChildIndex(Me.cboFields, 0)
        Me.Controls.SetChildIndex(Me.cboDropDown, 0)
        Me.Controls.SetChildIndex(Me.pnlBottonMaster, 0)
        Me.Controls.SetChildIndex(Me.NumericEditBox, 0)
        Me.pnlBottonMaster.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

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
    Friend WithEvents cboDropDown As System.Windows.Forms.ComboBox
    Friend WithEvents NumericEditBox As Janus.Windows.GridEX.EditControls.NumericEditBox
End Class
