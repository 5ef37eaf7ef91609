<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSelectFields
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSelectFields))
        Me.btnClose = New System.Windows.Forms.Button
        Me.cboTables = New System.Windows.Forms.ComboBox
        Me.listBoxFields = New System.Windows.Forms.ListBox
        Me.btnLogin = New System.Windows.Forms.Button
        Me.btnAddField = New System.Windows.Forms.Button
        Me.txtdbName = New System.Windows.Forms.TextBox
        Me.chbShowColumnNames = New System.Windows.Forms.CheckBox
        Me.chbAddLabels = New System.Windows.Forms.CheckBox
        Me.lblCopyright = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnClose.Location = New System.Drawing.Point(188, 447)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(83, 29)
        Me.btnClose.TabIndex = 0
        Me.btnClose.Text = "&Close"
        Me.btnClose.UseVisualStyleBackColor = False
        '
        'cboTables
        '
        Me.cboTables.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboTables.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTables.FormattingEnabled = True
        Me.cboTables.Location = New System.Drawing.Point(8, 36)
        Me.cboTables.Name = "cboTables"
        Me.cboTables.Size = New System.Drawing.Size(261, 21)
        Me.cboTables.TabIndex = 1
        '
        'listBoxFields
        '
        Me.listBoxFields.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.listBoxFields.FormattingEnabled = True
        Me.listBoxFields.Location = New System.Drawing.Point(8, 63)
        Me.listBoxFields.Name = "listBoxFields"
        Me.listBoxFields.Size = New System.Drawing.Size(263, 316)
        Me.listBoxFields.Sorted = True
        Me.listBoxFields.TabIndex = 2
        '
        'btnLogin
        '
        Me.btnLogin.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnLogin.Location = New System.Drawing.Point(245, 8)
        Me.btnLogin.Name = "btnLogin"
        Me.btnLogin.Size = New System.Drawing.Size(24, 20)
        Me.btnLogin.TabIndex = 3
        Me.btnLogin.Text = "..."
        Me.btnLogin.UseVisualStyleBackColor = True
        '
        'btnAddField
        '
        Me.btnAddField.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAddField.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnAddField.Location = New System.Drawing.Point(99, 447)
        Me.btnAddField.Name = "btnAddField"
        Me.btnAddField.Size = New System.Drawing.Size(83, 29)
        Me.btnAddField.TabIndex = 4
        Me.btnAddField.Text = "&Add Field"
        Me.btnAddField.UseVisualStyleBackColor = True
        '
        'txtdbName
        '
        Me.txtdbName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtdbName.Location = New System.Drawing.Point(8, 9)
        Me.txtdbName.Name = "txtdbName"
        Me.txtdbName.ReadOnly = True
        Me.txtdbName.Size = New System.Drawing.Size(233, 20)
        Me.txtdbName.TabIndex = 7
        '
        'chbShowColumnNames
        '
        Me.chbShowColumnNames.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chbShowColumnNames.AutoSize = True
        Me.chbShowColumnNames.Location = New System.Drawing.Point(8, 421)
        Me.chbShowColumnNames.Name = "chbShowColumnNames"
        Me.chbShowColumnNames.Size = New System.Drawing.Size(151, 17)
        Me.chbShowColumnNames.TabIndex = 8
        Me.chbShowColumnNames.Text = "Show SQL Column Names"
        Me.chbShowColumnNames.UseVisualStyleBackColor = True
        '
        'chbAddLabels
        '
        Me.chbAddLabels.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chbAddLabels.AutoSize = True
        Me.chbAddLabels.Location = New System.Drawing.Point(8, 454)
        Me.chbAddLabels.Name = "chbAddLabels"
        Me.chbAddLabels.Size = New System.Drawing.Size(79, 17)
        Me.chbAddLabels.TabIndex = 9
        Me.chbAddLabels.Text = "Add Labels"
        Me.chbAddLabels.UseVisualStyleBackColor = True
        '
        'lblCopyright
        '
        Me.lblCopyright.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblCopyright.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCopyright.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblCopyright.Location = New System.Drawing.Point(8, 387)
        Me.lblCopyright.Name = "lblCopyright"
        Me.lblCopyright.Size = New System.Drawing.Size(259, 21)
        Me.lblCopyright.TabIndex = 121
        Me.lblCopyright.Text = "Application Copyright"
        '
        'frmSelectFields
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(279, 484)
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
        Me.Name = "frmSelectFields"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "ACT! Select Fields"
        Me.TopMost = True
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents cboTables As System.Windows.Forms.ComboBox
    Friend WithEvents listBoxFields As System.Windows.Forms.ListBox
    Friend WithEvents btnLogin As System.Windows.Forms.Button
    Friend WithEvents btnAddField As System.Windows.Forms.Button
    Friend WithEvents txtdbName As System.Windows.Forms.TextBox
    Friend WithEvents chbShowColumnNames As System.Windows.Forms.CheckBox
    Friend WithEvents chbAddLabels As System.Windows.Forms.CheckBox
    Friend WithEvents lblCopyright As System.Windows.Forms.Label
End Class
