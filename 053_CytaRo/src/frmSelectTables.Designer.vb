<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSelectTables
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
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSelectTables))
    Me.lblCopyright = New System.Windows.Forms.Label
    Me.chbAddLabels = New System.Windows.Forms.CheckBox
    Me.chbShowColumnNames = New System.Windows.Forms.CheckBox
    Me.txtdbName = New System.Windows.Forms.TextBox
    Me.btnAddField = New System.Windows.Forms.Button
    Me.btnLogin = New System.Windows.Forms.Button
    Me.listBoxFields = New System.Windows.Forms.ListBox
    Me.cboTables = New System.Windows.Forms.ComboBox
    Me.btnClose = New System.Windows.Forms.Button
    Me.SuspendLayout()
    '
    'lblCopyright
    '
    Me.lblCopyright.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
    Me.lblCopyright.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblCopyright.ImeMode = System.Windows.Forms.ImeMode.NoControl
    Me.lblCopyright.Location = New System.Drawing.Point(11, 391)
    Me.lblCopyright.Name = "lblCopyright"
    Me.lblCopyright.Size = New System.Drawing.Size(259, 21)
    Me.lblCopyright.TabIndex = 130
    Me.lblCopyright.Text = "Application Copyright"
    '
    'chbAddLabels
    '
    Me.chbAddLabels.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
    Me.chbAddLabels.AutoSize = True
    Me.chbAddLabels.Location = New System.Drawing.Point(11, 458)
    Me.chbAddLabels.Name = "chbAddLabels"
    Me.chbAddLabels.Size = New System.Drawing.Size(79, 17)
    Me.chbAddLabels.TabIndex = 129
    Me.chbAddLabels.Text = "Add Labels"
    Me.chbAddLabels.UseVisualStyleBackColor = True
    '
    'chbShowColumnNames
    '
    Me.chbShowColumnNames.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
    Me.chbShowColumnNames.AutoSize = True
    Me.chbShowColumnNames.Location = New System.Drawing.Point(11, 425)
    Me.chbShowColumnNames.Name = "chbShowColumnNames"
    Me.chbShowColumnNames.Size = New System.Drawing.Size(151, 17)
    Me.chbShowColumnNames.TabIndex = 128
    Me.chbShowColumnNames.Text = "Show SQL Column Names"
    Me.chbShowColumnNames.UseVisualStyleBackColor = True
    '
    'txtdbName
    '
    Me.txtdbName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.txtdbName.Location = New System.Drawing.Point(11, 13)
    Me.txtdbName.Name = "txtdbName"
    Me.txtdbName.ReadOnly = True
    Me.txtdbName.Size = New System.Drawing.Size(233, 20)
    Me.txtdbName.TabIndex = 127
    '
    'btnAddField
    '
    Me.btnAddField.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.btnAddField.FlatStyle = System.Windows.Forms.FlatStyle.System
    Me.btnAddField.Location = New System.Drawing.Point(102, 451)
    Me.btnAddField.Name = "btnAddField"
    Me.btnAddField.Size = New System.Drawing.Size(83, 29)
    Me.btnAddField.TabIndex = 126
    Me.btnAddField.Text = "&Add Field"
    Me.btnAddField.UseVisualStyleBackColor = True
    '
    'btnLogin
    '
    Me.btnLogin.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.btnLogin.Location = New System.Drawing.Point(248, 12)
    Me.btnLogin.Name = "btnLogin"
    Me.btnLogin.Size = New System.Drawing.Size(24, 20)
    Me.btnLogin.TabIndex = 125
    Me.btnLogin.Text = "..."
    Me.btnLogin.UseVisualStyleBackColor = True
    '
    'listBoxFields
    '
    Me.listBoxFields.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.listBoxFields.FormattingEnabled = True
    Me.listBoxFields.Location = New System.Drawing.Point(11, 67)
    Me.listBoxFields.Name = "listBoxFields"
    Me.listBoxFields.Size = New System.Drawing.Size(263, 316)
    Me.listBoxFields.Sorted = True
    Me.listBoxFields.TabIndex = 124
    '
    'cboTables
    '
    Me.cboTables.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.cboTables.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.cboTables.FormattingEnabled = True
    Me.cboTables.Location = New System.Drawing.Point(11, 40)
    Me.cboTables.Name = "cboTables"
    Me.cboTables.Size = New System.Drawing.Size(261, 21)
    Me.cboTables.TabIndex = 123
    '
    'btnClose
    '
    Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.btnClose.FlatStyle = System.Windows.Forms.FlatStyle.System
    Me.btnClose.Location = New System.Drawing.Point(191, 451)
    Me.btnClose.Name = "btnClose"
    Me.btnClose.Size = New System.Drawing.Size(83, 29)
    Me.btnClose.TabIndex = 122
    Me.btnClose.Text = "&Close"
    Me.btnClose.UseVisualStyleBackColor = False
    '
    'frmSelectTables
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
    Me.ClientSize = New System.Drawing.Size(284, 492)
    Me.Controls.Add(Me.lblCopyright)
    Me.Controls.Add(Me.chbAddLabels)
    Me.Controls.Add(Me.chbShowColumnNames)
    Me.Controls.Add(Me.txtdbName)
    Me.Controls.Add(Me.btnAddField)
    Me.Controls.Add(Me.btnLogin)
    Me.Controls.Add(Me.listBoxFields)
    Me.Controls.Add(Me.cboTables)
    Me.Controls.Add(Me.btnClose)
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "frmSelectTables"
    Me.ShowInTaskbar = False
    Me.Text = "Select Child Table Fields"
    Me.TopMost = True
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
  Friend WithEvents lblCopyright As System.Windows.Forms.Label
  Friend WithEvents chbAddLabels As System.Windows.Forms.CheckBox
  Friend WithEvents chbShowColumnNames As System.Windows.Forms.CheckBox
  Friend WithEvents txtdbName As System.Windows.Forms.TextBox
  Friend WithEvents btnAddField As System.Windows.Forms.Button
  Friend WithEvents btnLogin As System.Windows.Forms.Button
  Friend WithEvents listBoxFields As System.Windows.Forms.ListBox
  Friend WithEvents cboTables As System.Windows.Forms.ComboBox
  Friend WithEvents btnClose As System.Windows.Forms.Button
End Class
