<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSelectEntityAndSubItem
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
        Me.uiBtnCancel = New System.Windows.Forms.Button()
        Me.uiBtnOK = New System.Windows.Forms.Button()
        Me.chkShowCompleted = New System.Windows.Forms.CheckBox()
        Me.pnlRows = New System.Windows.Forms.Panel()
        Me.pnlView = New System.Windows.Forms.Panel()
        Me.cboEntityNames = New System.Windows.Forms.ComboBox()
        Me.uiBtUnattach = New System.Windows.Forms.Button()
        Me.uiBtnSelectColumns = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.pnlBottonMaster.SuspendLayout()
        Me.pnlRows.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlBottonMaster
        '
        Me.pnlBottonMaster.Controls.Add(Me.Label2)
        Me.pnlBottonMaster.Controls.Add(Me.uiBtUnattach)
        Me.pnlBottonMaster.Controls.Add(Me.uiBtnCancel)
        Me.pnlBottonMaster.Controls.Add(Me.cboEntityNames)
        Me.pnlBottonMaster.Controls.Add(Me.chkShowCompleted)
        Me.pnlBottonMaster.Controls.Add(Me.uiBtnOK)
        Me.pnlBottonMaster.Controls.Add(Me.uiBtnSelectColumns)
        Me.pnlBottonMaster.Location = New System.Drawing.Point(0, 578)
        Me.pnlBottonMaster.Size = New System.Drawing.Size(1010, 65)
        '
        'uiBtnCancel
        '
        Me.uiBtnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.uiBtnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnCancel.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnCancel.Location = New System.Drawing.Point(868, 17)
        Me.uiBtnCancel.Name = "uiBtnCancel"
        Me.uiBtnCancel.Size = New System.Drawing.Size(130, 36)
        Me.uiBtnCancel.TabIndex = 8
        Me.uiBtnCancel.Text = "&Cancel"
        '
        'uiBtnOK
        '
        Me.uiBtnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnOK.Enabled = False
        Me.uiBtnOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnOK.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnOK.Location = New System.Drawing.Point(731, 17)
        Me.uiBtnOK.Name = "uiBtnOK"
        Me.uiBtnOK.Size = New System.Drawing.Size(130, 36)
        Me.uiBtnOK.TabIndex = 7
        Me.uiBtnOK.Text = "Attach"
        '
        'chkShowCompleted
        '
        Me.chkShowCompleted.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkShowCompleted.Location = New System.Drawing.Point(426, 34)
        Me.chkShowCompleted.Name = "chkShowCompleted"
        Me.chkShowCompleted.Size = New System.Drawing.Size(123, 19)
        Me.chkShowCompleted.TabIndex = 12
        Me.chkShowCompleted.Text = "Show Completed"
        Me.chkShowCompleted.Visible = False
        '
        'pnlRows
        '
        Me.pnlRows.Controls.Add(Me.pnlView)
        Me.pnlRows.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlRows.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pnlRows.Location = New System.Drawing.Point(0, 0)
        Me.pnlRows.Name = "pnlRows"
        Me.pnlRows.Size = New System.Drawing.Size(1010, 643)
        Me.pnlRows.TabIndex = 17
        '
        'pnlView
        '
        Me.pnlView.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlView.Location = New System.Drawing.Point(0, 0)
        Me.pnlView.Name = "pnlView"
        Me.pnlView.Size = New System.Drawing.Size(1010, 577)
        Me.pnlView.TabIndex = 16
        '
        'cboEntityNames
        '
        Me.cboEntityNames.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboEntityNames.FormattingEnabled = True
        Me.cboEntityNames.Location = New System.Drawing.Point(12, 32)
        Me.cboEntityNames.Name = "cboEntityNames"
        Me.cboEntityNames.Size = New System.Drawing.Size(243, 21)
        Me.cboEntityNames.TabIndex = 0
        '
        'uiBtUnattach
        '
        Me.uiBtUnattach.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtUnattach.DialogResult = System.Windows.Forms.DialogResult.Abort
        Me.uiBtUnattach.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtUnattach.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtUnattach.Location = New System.Drawing.Point(555, 17)
        Me.uiBtUnattach.Name = "uiBtUnattach"
        Me.uiBtUnattach.Size = New System.Drawing.Size(130, 36)
        Me.uiBtUnattach.TabIndex = 18
        Me.uiBtUnattach.Text = "Unattach"
        Me.uiBtUnattach.Visible = False
        '
        'uiBtnSelectColumns
        '
        Me.uiBtnSelectColumns.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.uiBtnSelectColumns.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnSelectColumns.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnSelectColumns.Location = New System.Drawing.Point(282, 17)
        Me.uiBtnSelectColumns.Name = "uiBtnSelectColumns"
        Me.uiBtnSelectColumns.Size = New System.Drawing.Size(130, 36)
        Me.uiBtnSelectColumns.TabIndex = 15
        Me.uiBtnSelectColumns.Text = "Customize Columns"
        Me.uiBtnSelectColumns.Visible = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 13)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(146, 13)
        Me.Label2.TabIndex = 18
        Me.Label2.Text = "Select the table to attach to:"
        '
        'frmSelectEntityAndSubItem
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1010, 643)
        Me.Controls.Add(Me.pnlRows)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable
        Me.Name = "frmSelectEntityAndSubItem"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Attach To"
        Me.Controls.SetChildIndex(Me.pnlRows, 0)
        Me.Controls.SetChildIndex(Me.pnlBottonMaster, 0)
        Me.pnlBottonMaster.ResumeLayout(False)
        Me.pnlBottonMaster.PerformLayout()
        Me.pnlRows.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents uiBtnCancel As System.Windows.Forms.Button
    Friend WithEvents uiBtnOK As System.Windows.Forms.Button
    Friend WithEvents chkShowCompleted As System.Windows.Forms.CheckBox
    Friend WithEvents pnlRows As System.Windows.Forms.Panel
    Friend WithEvents uiBtnSelectColumns As System.Windows.Forms.Button
    Friend WithEvents pnlView As System.Windows.Forms.Panel
    Friend WithEvents cboEntityNames As System.Windows.Forms.ComboBox
    Friend WithEvents uiBtUnattach As System.Windows.Forms.Button
    Friend WithEvents Label2 As Label
End Class
