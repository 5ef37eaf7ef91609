<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSelectEntityAndSubItem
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
        Me.uiBtnCancel = New System.Windows.Forms.Button
        Me.uiBtnOK = New System.Windows.Forms.Button
        Me.chkShowCompleted = New System.Windows.Forms.CheckBox
        Me.pnlRows = New System.Windows.Forms.Panel
        Me.Label1 = New System.Windows.Forms.Label
        Me.cboEntityNames = New System.Windows.Forms.ComboBox
        Me.pnlView = New System.Windows.Forms.Panel
        Me.uiBtnSelectColumns = New System.Windows.Forms.Button
        Me.uiBtUnattach = New System.Windows.Forms.Button
        Me.pnlRows.SuspendLayout()
        Me.SuspendLayout()
        '
        'uiBtnCancel
        '
        Me.uiBtnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.uiBtnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnCancel.Location = New System.Drawing.Point(843, 564)
        Me.uiBtnCancel.Name = "uiBtnCancel"
        Me.uiBtnCancel.Size = New System.Drawing.Size(80, 30)
        Me.uiBtnCancel.TabIndex = 8
        Me.uiBtnCancel.Text = "&Cancel"
        '
        'uiBtnOK
        '
        Me.uiBtnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnOK.Enabled = False
        Me.uiBtnOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnOK.Location = New System.Drawing.Point(748, 564)
        Me.uiBtnOK.Name = "uiBtnOK"
        Me.uiBtnOK.Size = New System.Drawing.Size(80, 30)
        Me.uiBtnOK.TabIndex = 7
        Me.uiBtnOK.Text = "Attach"
        '
        'chkShowCompleted
        '
        Me.chkShowCompleted.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkShowCompleted.AutoSize = True
        Me.chkShowCompleted.Location = New System.Drawing.Point(187, 572)
        Me.chkShowCompleted.Name = "chkShowCompleted"
        Me.chkShowCompleted.Size = New System.Drawing.Size(123, 17)
        Me.chkShowCompleted.TabIndex = 12
        Me.chkShowCompleted.Text = "Show Completed"
        Me.chkShowCompleted.UseVisualStyleBackColor = True
        Me.chkShowCompleted.Visible = False
        '
        'pnlRows
        '
        Me.pnlRows.Controls.Add(Me.uiBtUnattach)
        Me.pnlRows.Controls.Add(Me.Label1)
        Me.pnlRows.Controls.Add(Me.cboEntityNames)
        Me.pnlRows.Controls.Add(Me.pnlView)
        Me.pnlRows.Controls.Add(Me.uiBtnSelectColumns)
        Me.pnlRows.Controls.Add(Me.uiBtnOK)
        Me.pnlRows.Controls.Add(Me.uiBtnCancel)
        Me.pnlRows.Controls.Add(Me.chkShowCompleted)
        Me.pnlRows.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlRows.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pnlRows.Location = New System.Drawing.Point(0, 0)
        Me.pnlRows.Name = "pnlRows"
        Me.pnlRows.Size = New System.Drawing.Size(939, 604)
        Me.pnlRows.TabIndex = 17
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(18, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(214, 13)
        Me.Label1.TabIndex = 17
        Me.Label1.Text = "Select the custom table to pick from"
        '
        'cboEntityNames
        '
        Me.cboEntityNames.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboEntityNames.FormattingEnabled = True
        Me.cboEntityNames.Location = New System.Drawing.Point(245, 19)
        Me.cboEntityNames.Name = "cboEntityNames"
        Me.cboEntityNames.Size = New System.Drawing.Size(211, 21)
        Me.cboEntityNames.TabIndex = 0
        '
        'pnlView
        '
        Me.pnlView.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlView.Location = New System.Drawing.Point(15, 51)
        Me.pnlView.Name = "pnlView"
        Me.pnlView.Size = New System.Drawing.Size(908, 504)
        Me.pnlView.TabIndex = 16
        '
        'uiBtnSelectColumns
        '
        Me.uiBtnSelectColumns.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.uiBtnSelectColumns.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnSelectColumns.Location = New System.Drawing.Point(15, 564)
        Me.uiBtnSelectColumns.Name = "uiBtnSelectColumns"
        Me.uiBtnSelectColumns.Size = New System.Drawing.Size(146, 30)
        Me.uiBtnSelectColumns.TabIndex = 15
        Me.uiBtnSelectColumns.Text = "Customize Columns"
        '
        'uiBtUnattach
        '
        Me.uiBtUnattach.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtUnattach.DialogResult = System.Windows.Forms.DialogResult.Abort
        Me.uiBtUnattach.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtUnattach.Location = New System.Drawing.Point(420, 564)
        Me.uiBtUnattach.Name = "uiBtUnattach"
        Me.uiBtUnattach.Size = New System.Drawing.Size(80, 30)
        Me.uiBtUnattach.TabIndex = 18
        Me.uiBtUnattach.Text = "Unattach"
        Me.uiBtUnattach.Visible = False
        '
        'frmSelectEntityAndSubItem
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(939, 604)
        Me.Controls.Add(Me.pnlRows)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSelectEntityAndSubItem"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Attach to Custom Table"
        Me.pnlRows.ResumeLayout(False)
        Me.pnlRows.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents uiBtnCancel As System.Windows.Forms.Button
    Friend WithEvents uiBtnOK As System.Windows.Forms.Button
    Friend WithEvents chkShowCompleted As System.Windows.Forms.CheckBox
    Friend WithEvents pnlRows As System.Windows.Forms.Panel
    Friend WithEvents uiBtnSelectColumns As System.Windows.Forms.Button
    Friend WithEvents pnlView As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cboEntityNames As System.Windows.Forms.ComboBox
    Friend WithEvents uiBtUnattach As System.Windows.Forms.Button
End Class
