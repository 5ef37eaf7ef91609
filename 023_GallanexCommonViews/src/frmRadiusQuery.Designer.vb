Imports Act.Framework
Imports Act.Framework.Lookups
Imports Act.UI
Imports Gallanex.Common.Classes
Imports Gallanex.Common.UI
Imports Gallanex.Common.Utilities

Imports Gallanex.Common.UI.ImpactControls
Imports System.Windows.Forms
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRadiusQuery
    Inherits Classes.CustomControls.FormGallanex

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
        Me.uibtnEdit = New Gallanex.Common.UI.ImpactControls.iButton
        Me.uiBtnOK = New Gallanex.Common.UI.ImpactControls.iButton
        Me.radNone = New System.Windows.Forms.RadioButton
        Me.radAdvanced = New System.Windows.Forms.RadioButton
        Me.pnlBottonMaster.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlBottonMaster
        '
        Me.pnlBottonMaster.Controls.Add(Me.uiBtnOK)
        Me.pnlBottonMaster.Location = New System.Drawing.Point(0, 114)
        Me.pnlBottonMaster.Size = New System.Drawing.Size(408, 65)
        '
        'uibtnEdit
        '
        Me.uibtnEdit.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uibtnEdit.Location = New System.Drawing.Point(142, 60)
        Me.uibtnEdit.Name = "uibtnEdit"
        Me.uibtnEdit.Size = New System.Drawing.Size(87, 24)
        Me.uibtnEdit.TabIndex = 0
        Me.uibtnEdit.Text = "Edit Criteria"
        Me.uibtnEdit.UseVisualStyleBackColor = True
        '
        'uiBtnOK
        '
        Me.uiBtnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.uiBtnOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnOK.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnOK.Location = New System.Drawing.Point(138, 17)
        Me.uiBtnOK.Name = "uiBtnOK"
        Me.uiBtnOK.Size = New System.Drawing.Size(130, 36)
        Me.uiBtnOK.TabIndex = 1
        Me.uiBtnOK.Text = "OK"
        Me.uiBtnOK.UseVisualStyleBackColor = True
        '
        'radNone
        '
        Me.radNone.AutoSize = True
        Me.radNone.Checked = True
        Me.radNone.Location = New System.Drawing.Point(23, 25)
        Me.radNone.Name = "radNone"
        Me.radNone.Size = New System.Drawing.Size(149, 17)
        Me.radNone.TabIndex = 11
        Me.radNone.TabStop = True
        Me.radNone.Text = "No additional filter applied"
        Me.radNone.UseVisualStyleBackColor = True
        '
        'radAdvanced
        '
        Me.radAdvanced.AutoSize = True
        Me.radAdvanced.Location = New System.Drawing.Point(23, 62)
        Me.radAdvanced.Name = "radAdvanced"
        Me.radAdvanced.Size = New System.Drawing.Size(113, 17)
        Me.radAdvanced.TabIndex = 12
        Me.radAdvanced.Text = "Apply filter criteria"
        Me.radAdvanced.UseVisualStyleBackColor = True
        '
        'frmRadiusQuery
        '
        Me.AcceptButton = Me.uibtnEdit
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.uiBtnOK
        Me.ClientSize = New System.Drawing.Size(408, 179)
        Me.Controls.Add(Me.radAdvanced)
        Me.Controls.Add(Me.radNone)
        Me.Controls.Add(Me.uibtnEdit)
        Me.Name = "frmRadiusQuery"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Radius Filter Criteria"
        Me.Controls.SetChildIndex(Me.uibtnEdit, 0)
        Me.Controls.SetChildIndex(Me.radNone, 0)
        Me.Controls.SetChildIndex(Me.radAdvanced, 0)
        Me.Controls.SetChildIndex(Me.pnlBottonMaster, 0)
        Me.pnlBottonMaster.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents uibtnEdit As Gallanex.Common.UI.ImpactControls.iButton
    Friend WithEvents uiBtnOK As Gallanex.Common.UI.ImpactControls.iButton
    Friend WithEvents radNone As System.Windows.Forms.RadioButton
    Friend WithEvents radAdvanced As System.Windows.Forms.RadioButton
End Class
