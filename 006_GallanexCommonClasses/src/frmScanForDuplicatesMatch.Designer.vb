<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmScanForDuplicatesMatch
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
        Me.btnMerge = New Gallanex.Common.UI.ImpactControls.iButton()
        Me.btnCancel = New Gallanex.Common.UI.ImpactControls.iButton()
        Me.btmDelete = New Gallanex.Common.UI.ImpactControls.iButton()
        Me.pnlEntityList = New System.Windows.Forms.Panel()
        Me.pnlBottom = New System.Windows.Forms.Panel()
        Me.pnlLine = New System.Windows.Forms.Panel()
        Me.lblReason = New System.Windows.Forms.Label()
        Me.btnSkip = New Gallanex.Common.UI.ImpactControls.iButton()
        Me.pnlBottom.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnMerge
        '
        Me.btnMerge.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnMerge.Enabled = False
        Me.btnMerge.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnMerge.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.btnMerge.Location = New System.Drawing.Point(736, 18)
        Me.btnMerge.Name = "btnMerge"
        Me.btnMerge.Size = New System.Drawing.Size(130, 36)
        Me.btnMerge.TabIndex = 3
        Me.btnMerge.Text = "Merge"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnCancel.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.btnCancel.Location = New System.Drawing.Point(1211, 18)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(130, 36)
        Me.btnCancel.TabIndex = 4
        Me.btnCancel.Text = "Cancel"
        '
        'btmDelete
        '
        Me.btmDelete.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btmDelete.Enabled = False
        Me.btmDelete.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btmDelete.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.btmDelete.Location = New System.Drawing.Point(880, 18)
        Me.btmDelete.Name = "btmDelete"
        Me.btmDelete.Size = New System.Drawing.Size(130, 36)
        Me.btmDelete.TabIndex = 5
        Me.btmDelete.Text = "Delete"
        '
        'pnlEntityList
        '
        Me.pnlEntityList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlEntityList.Location = New System.Drawing.Point(0, 0)
        Me.pnlEntityList.Name = "pnlEntityList"
        Me.pnlEntityList.Size = New System.Drawing.Size(1360, 450)
        Me.pnlEntityList.TabIndex = 6
        '
        'pnlBottom
        '
        Me.pnlBottom.Controls.Add(Me.btnSkip)
        Me.pnlBottom.Controls.Add(Me.lblReason)
        Me.pnlBottom.Controls.Add(Me.pnlLine)
        Me.pnlBottom.Controls.Add(Me.btnCancel)
        Me.pnlBottom.Controls.Add(Me.btnMerge)
        Me.pnlBottom.Controls.Add(Me.btmDelete)
        Me.pnlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlBottom.Location = New System.Drawing.Point(0, 377)
        Me.pnlBottom.Name = "pnlBottom"
        Me.pnlBottom.Size = New System.Drawing.Size(1360, 73)
        Me.pnlBottom.TabIndex = 7
        '
        'pnlLine
        '
        Me.pnlLine.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlLine.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlLine.Location = New System.Drawing.Point(0, 0)
        Me.pnlLine.Name = "pnlLine"
        Me.pnlLine.Size = New System.Drawing.Size(1360, 1)
        Me.pnlLine.TabIndex = 6
        '
        'lblReason
        '
        Me.lblReason.AutoSize = True
        Me.lblReason.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblReason.Location = New System.Drawing.Point(72, 25)
        Me.lblReason.Name = "lblReason"
        Me.lblReason.Size = New System.Drawing.Size(77, 19)
        Me.lblReason.TabIndex = 7
        Me.lblReason.Text = "lblReason"
        '
        'btnSkip
        '
        Me.btnSkip.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSkip.DialogResult = System.Windows.Forms.DialogResult.Ignore
        Me.btnSkip.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnSkip.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.btnSkip.Location = New System.Drawing.Point(1046, 18)
        Me.btnSkip.Name = "btnSkip"
        Me.btnSkip.Size = New System.Drawing.Size(130, 36)
        Me.btnSkip.TabIndex = 8
        Me.btnSkip.Text = "Skip"
        '
        'frmScanForDuplicatesMatch
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(1360, 450)
        Me.Controls.Add(Me.pnlBottom)
        Me.Controls.Add(Me.pnlEntityList)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.Name = "frmScanForDuplicatesMatch"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Matches"
        Me.pnlBottom.ResumeLayout(False)
        Me.pnlBottom.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnMerge As Gallanex.Common.UI.ImpactControls.iButton
    Friend WithEvents btnCancel As Gallanex.Common.UI.ImpactControls.iButton
    Friend WithEvents btmDelete As Gallanex.Common.UI.ImpactControls.iButton
    Friend WithEvents pnlEntityList As System.Windows.Forms.Panel
    Friend WithEvents pnlBottom As System.Windows.Forms.Panel
    Friend WithEvents pnlLine As System.Windows.Forms.Panel
    Friend WithEvents lblReason As System.Windows.Forms.Label
    Friend WithEvents btnSkip As Gallanex.Common.UI.ImpactControls.iButton
End Class
