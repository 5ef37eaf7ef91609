<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAddBlock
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAddBlock))
        Me.btnAddField = New System.Windows.Forms.Button
        Me.listBoxFields = New System.Windows.Forms.ListBox
        Me.btnClose = New System.Windows.Forms.Button
        Me.RichTextBoxBlock = New System.Windows.Forms.RichTextBox
        Me.btnAddBlock = New System.Windows.Forms.Button
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblEquals = New System.Windows.Forms.Label
        Me.txtMergeCondition = New System.Windows.Forms.TextBox
        Me.cboFields = New System.Windows.Forms.ComboBox
        Me.chkMegerCondition = New System.Windows.Forms.CheckBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.cboEntity = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'btnAddField
        '
        Me.btnAddField.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAddField.Location = New System.Drawing.Point(239, 21)
        Me.btnAddField.Name = "btnAddField"
        Me.btnAddField.Size = New System.Drawing.Size(193, 29)
        Me.btnAddField.TabIndex = 1
        Me.btnAddField.Text = "Add selected field to block"
        '
        'listBoxFields
        '
        Me.listBoxFields.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.listBoxFields.FormattingEnabled = True
        Me.listBoxFields.IntegralHeight = False
        Me.listBoxFields.Location = New System.Drawing.Point(12, 19)
        Me.listBoxFields.Name = "listBoxFields"
        Me.listBoxFields.Size = New System.Drawing.Size(208, 384)
        Me.listBoxFields.Sorted = True
        Me.listBoxFields.TabIndex = 8
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.Location = New System.Drawing.Point(532, 476)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(100, 30)
        Me.btnClose.TabIndex = 7
        Me.btnClose.Text = "&Close"
        '
        'RichTextBoxBlock
        '
        Me.RichTextBoxBlock.AcceptsTab = True
        Me.RichTextBoxBlock.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RichTextBoxBlock.Location = New System.Drawing.Point(239, 56)
        Me.RichTextBoxBlock.Name = "RichTextBoxBlock"
        Me.RichTextBoxBlock.Size = New System.Drawing.Size(384, 151)
        Me.RichTextBoxBlock.TabIndex = 159
        Me.RichTextBoxBlock.Text = ""
        '
        'btnAddBlock
        '
        Me.btnAddBlock.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAddBlock.Enabled = False
        Me.btnAddBlock.Location = New System.Drawing.Point(426, 476)
        Me.btnAddBlock.Name = "btnAddBlock"
        Me.btnAddBlock.Size = New System.Drawing.Size(100, 30)
        Me.btnAddBlock.TabIndex = 6
        Me.btnAddBlock.Text = "&Add Block"
        '
        'TextBox1
        '
        Me.TextBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox1.Location = New System.Drawing.Point(239, 304)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(384, 20)
        Me.TextBox1.TabIndex = 0
        Me.TextBox1.Text = "Address Block"
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label1.Location = New System.Drawing.Point(239, 287)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(243, 14)
        Me.Label1.TabIndex = 145
        Me.Label1.Text = "<<Block Display Name>>:"
        '
        'lblEquals
        '
        Me.lblEquals.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblEquals.AutoSize = True
        Me.lblEquals.Enabled = False
        Me.lblEquals.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblEquals.Location = New System.Drawing.Point(404, 242)
        Me.lblEquals.Name = "lblEquals"
        Me.lblEquals.Size = New System.Drawing.Size(38, 13)
        Me.lblEquals.TabIndex = 148
        Me.lblEquals.Text = "equals"
        '
        'txtMergeCondition
        '
        Me.txtMergeCondition.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtMergeCondition.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtMergeCondition.Enabled = False
        Me.txtMergeCondition.Location = New System.Drawing.Point(442, 240)
        Me.txtMergeCondition.Name = "txtMergeCondition"
        Me.txtMergeCondition.Size = New System.Drawing.Size(178, 20)
        Me.txtMergeCondition.TabIndex = 5
        '
        'cboFields
        '
        Me.cboFields.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cboFields.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFields.Enabled = False
        Me.cboFields.Location = New System.Drawing.Point(239, 239)
        Me.cboFields.Name = "cboFields"
        Me.cboFields.Size = New System.Drawing.Size(162, 21)
        Me.cboFields.Sorted = True
        Me.cboFields.TabIndex = 4
        '
        'chkMegerCondition
        '
        Me.chkMegerCondition.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkMegerCondition.AutoSize = True
        Me.chkMegerCondition.Location = New System.Drawing.Point(239, 216)
        Me.chkMegerCondition.Name = "chkMegerCondition"
        Me.chkMegerCondition.Size = New System.Drawing.Size(269, 17)
        Me.chkMegerCondition.TabIndex = 3
        Me.chkMegerCondition.Text = "Merge when the child record matches this condition"
        Me.chkMegerCondition.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label5.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label5.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label5.Location = New System.Drawing.Point(239, 347)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(371, 41)
        Me.Label5.TabIndex = 168
        Me.Label5.Text = "Add a block of field such as; name, address city, state and zip. You can use the " & _
            "merge condition to select a specific row from the custom table. Example ""Category" & _
            " = Buyer"""
        '
        'cboEntity
        '
        Me.cboEntity.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cboEntity.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboEntity.Enabled = False
        Me.cboEntity.Location = New System.Drawing.Point(12, 419)
        Me.cboEntity.Name = "cboEntity"
        Me.cboEntity.Size = New System.Drawing.Size(208, 21)
        Me.cboEntity.Sorted = True
        Me.cboEntity.TabIndex = 169
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label2.Location = New System.Drawing.Point(239, 414)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(371, 41)
        Me.Label2.TabIndex = 170
        Me.Label2.Text = "Use field from the contact, company, group or Opportunity which is attached to th" & _
            "e custom table record ( Does not have to be the current conact, company, group o" & _
            "r opportunity)"
        '
        'frmAddBlock
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(644, 518)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cboEntity)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.chkMegerCondition)
        Me.Controls.Add(Me.cboFields)
        Me.Controls.Add(Me.txtMergeCondition)
        Me.Controls.Add(Me.lblEquals)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.btnAddBlock)
        Me.Controls.Add(Me.RichTextBoxBlock)
        Me.Controls.Add(Me.btnAddField)
        Me.Controls.Add(Me.listBoxFields)
        Me.Controls.Add(Me.btnClose)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAddBlock"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Select Block of Fields"
        Me.TopMost = True
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnAddField As System.Windows.Forms.Button
    Friend WithEvents listBoxFields As System.Windows.Forms.ListBox
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents RichTextBoxBlock As System.Windows.Forms.RichTextBox
    Friend WithEvents btnAddBlock As System.Windows.Forms.Button
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblEquals As System.Windows.Forms.Label
    Friend WithEvents txtMergeCondition As System.Windows.Forms.TextBox
    Friend WithEvents cboFields As System.Windows.Forms.ComboBox
    Friend WithEvents chkMegerCondition As System.Windows.Forms.CheckBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cboEntity As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label

End Class
