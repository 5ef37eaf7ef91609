<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSwap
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
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.cboFieldsFrom = New System.Windows.Forms.ComboBox()
        Me.chkReplaceSelectedRowsOnly = New System.Windows.Forms.CheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cboFieldsInto = New System.Windows.Forms.ComboBox()
        Me.pnlCustomTable = New System.Windows.Forms.Panel()
        Me.pnlBottonMaster.SuspendLayout()
        Me.pnlCustomTable.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlBottonMaster
        '
        Me.pnlBottonMaster.Controls.Add(Me.btnCancel)
        Me.pnlBottonMaster.Controls.Add(Me.btnOK)
        Me.pnlBottonMaster.Location = New System.Drawing.Point(0, 131)
        Me.pnlBottonMaster.Size = New System.Drawing.Size(461, 65)
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Enabled = False
        Me.btnOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnOK.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOK.Location = New System.Drawing.Point(182, 17)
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
        Me.btnCancel.Location = New System.Drawing.Point(319, 17)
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
        Me.cboFieldsFrom.Location = New System.Drawing.Point(17, 20)
        Me.cboFieldsFrom.Name = "cboFieldsFrom"
        Me.cboFieldsFrom.Size = New System.Drawing.Size(177, 21)
        Me.cboFieldsFrom.TabIndex = 2
        '
        'chkReplaceSelectedRowsOnly
        '
        Me.chkReplaceSelectedRowsOnly.Checked = True
        Me.chkReplaceSelectedRowsOnly.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkReplaceSelectedRowsOnly.Location = New System.Drawing.Point(17, 62)
        Me.chkReplaceSelectedRowsOnly.Name = "chkReplaceSelectedRowsOnly"
        Me.chkReplaceSelectedRowsOnly.Size = New System.Drawing.Size(195, 19)
        Me.chkReplaceSelectedRowsOnly.TabIndex = 7
        Me.chkReplaceSelectedRowsOnly.Text = "Swap selected rows only"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(14, -3)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(80, 13)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "Swap this field:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(215, -3)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(76, 13)
        Me.Label2.TabIndex = 9
        Me.Label2.Text = "With this field:"
        '
        'cboFieldsInto
        '
        Me.cboFieldsInto.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFieldsInto.FormattingEnabled = True
        Me.cboFieldsInto.Location = New System.Drawing.Point(218, 20)
        Me.cboFieldsInto.Name = "cboFieldsInto"
        Me.cboFieldsInto.Size = New System.Drawing.Size(177, 21)
        Me.cboFieldsInto.TabIndex = 10
        '
        'pnlCustomTable
        '
        Me.pnlCustomTable.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.pnlCustomTable.BackColor = System.Drawing.Color.Transparent
        Me.pnlCustomTable.Controls.Add(Me.cboFieldsFrom)
        Me.pnlCustomTable.Controls.Add(Me.cboFieldsInto)
        Me.pnlCustomTable.Controls.Add(Me.chkReplaceSelectedRowsOnly)
        Me.pnlCustomTable.Controls.Add(Me.Label2)
        Me.pnlCustomTable.Controls.Add(Me.Label1)
        Me.pnlCustomTable.Location = New System.Drawing.Point(16, 16)
        Me.pnlCustomTable.Name = "pnlCustomTable"
        Me.pnlCustomTable.Size = New System.Drawing.Size(433, 102)
        Me.pnlCustomTable.TabIndex = 130
        Me.pnlCustomTable.Text = "Swap Fields"
        '
        'frmSwap
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(461, 196)
        Me.Controls.Add(Me.pnlCustomTable)
        Me.Name = "frmSwap"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Swap Fields"
        Me.Controls.SetChildIndex(Me.pnlCustomTable, 0)
        Me.Controls.SetChildIndex(Me.pnlBottonMaster, 0)
        Me.pnlBottonMaster.ResumeLayout(False)
        Me.pnlCustomTable.ResumeLayout(False)
        Me.pnlCustomTable.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents cboFieldsFrom As System.Windows.Forms.ComboBox
    Public WithEvents chkReplaceSelectedRowsOnly As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cboFieldsInto As System.Windows.Forms.ComboBox
    Friend WithEvents pnlCustomTable As System.Windows.Forms.Panel
End Class
