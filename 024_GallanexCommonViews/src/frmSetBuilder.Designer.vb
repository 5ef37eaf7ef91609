<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSetBuilder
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
        Me.lbAvail = New Gallanex.Common.Classes.CustomControls.ListBoxGallanex
        Me.lbSelected = New Gallanex.Common.Classes.CustomControls.ListBoxGallanex
        Me.uiBtnAdd = New Janus.Windows.EditControls.UIButton
        Me.uiBtnRemove = New Janus.Windows.EditControls.UIButton
        Me.uiBtnMoveUp = New Janus.Windows.EditControls.UIButton
        Me.uiBtnMoveDown = New Janus.Windows.EditControls.UIButton
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.txtSetName = New Janus.Windows.GridEX.EditControls.EditBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.uiBtnSave = New Janus.Windows.EditControls.UIButton
        Me.uibtnCancel = New Janus.Windows.EditControls.UIButton
        Me.GroupBoxGallanex1 = New Gallanex.Common.Classes.CustomControls.GroupBoxGallanex
        Me.SplitContainerGallanex1 = New Gallanex.Common.Classes.CustomControls.SplitContainerGallanex
        Me.SplitterGallanex1 = New Gallanex.Common.Classes.CustomControls.SplitterGallanex
        Me.GroupBox1.SuspendLayout()
        Me.GroupBoxGallanex1.SuspendLayout()
        Me.SplitContainerGallanex1.Panel1.SuspendLayout()
        Me.SplitContainerGallanex1.Panel2.SuspendLayout()
        Me.SplitContainerGallanex1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lbAvail
        '
        Me.lbAvail.ACTBindable = True
        Me.lbAvail.ACTField = Nothing
        Me.lbAvail.ACTisRemovable = "True"
        Me.lbAvail.ACTSecurity = ""
        Me.lbAvail.BackColor = System.Drawing.Color.White
        Me.lbAvail.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbAvail.isEnabled = True
        Me.lbAvail.isVisible = True
        Me.lbAvail.Location = New System.Drawing.Point(0, 0)
        Me.lbAvail.Name = "lbAvail"
        Me.lbAvail.Size = New System.Drawing.Size(216, 329)
        Me.lbAvail.TabIndex = 0
        Me.lbAvail.Tooltip = ""
        '
        'lbSelected
        '
        Me.lbSelected.ACTBindable = True
        Me.lbSelected.ACTField = Nothing
        Me.lbSelected.ACTisRemovable = "True"
        Me.lbSelected.ACTSecurity = ""
        Me.lbSelected.BackColor = System.Drawing.Color.White
        Me.lbSelected.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbSelected.isEnabled = True
        Me.lbSelected.isVisible = True
        Me.lbSelected.Location = New System.Drawing.Point(8, 0)
        Me.lbSelected.Name = "lbSelected"
        Me.lbSelected.Size = New System.Drawing.Size(329, 329)
        Me.lbSelected.TabIndex = 1
        Me.lbSelected.Tooltip = ""
        '
        'uiBtnAdd
        '
        Me.uiBtnAdd.Location = New System.Drawing.Point(0, 1)
        Me.uiBtnAdd.Name = "uiBtnAdd"
        Me.uiBtnAdd.Size = New System.Drawing.Size(85, 30)
        Me.uiBtnAdd.TabIndex = 2
        Me.uiBtnAdd.Text = "Add -->"
        '
        'uiBtnRemove
        '
        Me.uiBtnRemove.Location = New System.Drawing.Point(0, 33)
        Me.uiBtnRemove.Name = "uiBtnRemove"
        Me.uiBtnRemove.Size = New System.Drawing.Size(85, 30)
        Me.uiBtnRemove.TabIndex = 3
        Me.uiBtnRemove.Text = "<- Remove"
        '
        'uiBtnMoveUp
        '
        Me.uiBtnMoveUp.Location = New System.Drawing.Point(-1, 94)
        Me.uiBtnMoveUp.Name = "uiBtnMoveUp"
        Me.uiBtnMoveUp.Size = New System.Drawing.Size(85, 30)
        Me.uiBtnMoveUp.TabIndex = 4
        Me.uiBtnMoveUp.Text = "Move Up"
        '
        'uiBtnMoveDown
        '
        Me.uiBtnMoveDown.Location = New System.Drawing.Point(-1, 127)
        Me.uiBtnMoveDown.Name = "uiBtnMoveDown"
        Me.uiBtnMoveDown.Size = New System.Drawing.Size(85, 30)
        Me.uiBtnMoveDown.TabIndex = 5
        Me.uiBtnMoveDown.Text = "Move Down"
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.txtSetName)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 8)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(563, 48)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Bundle Name"
        '
        'txtSetName
        '
        Me.txtSetName.Location = New System.Drawing.Point(167, 19)
        Me.txtSetName.Name = "txtSetName"
        Me.txtSetName.Size = New System.Drawing.Size(115, 20)
        Me.txtSetName.TabIndex = 0
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(10, 22)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(151, 13)
        Me.Label3.TabIndex = 38
        Me.Label3.Text = "Enter the name for this bundle:"
        '
        'uiBtnSave
        '
        Me.uiBtnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnSave.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.uiBtnSave.Location = New System.Drawing.Point(365, 426)
        Me.uiBtnSave.Name = "uiBtnSave"
        Me.uiBtnSave.Size = New System.Drawing.Size(100, 30)
        Me.uiBtnSave.TabIndex = 2
        Me.uiBtnSave.Text = "Save"
        '
        'uibtnCancel
        '
        Me.uibtnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uibtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.uibtnCancel.Location = New System.Drawing.Point(471, 426)
        Me.uibtnCancel.Name = "uibtnCancel"
        Me.uibtnCancel.Size = New System.Drawing.Size(100, 30)
        Me.uibtnCancel.TabIndex = 3
        Me.uibtnCancel.Text = "&Cancel"
        '
        'GroupBoxGallanex1
        '
        Me.GroupBoxGallanex1.ACTisRemovable = "True"
        Me.GroupBoxGallanex1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBoxGallanex1.Controls.Add(Me.SplitContainerGallanex1)
        Me.GroupBoxGallanex1.Location = New System.Drawing.Point(8, 62)
        Me.GroupBoxGallanex1.Name = "GroupBoxGallanex1"
        Me.GroupBoxGallanex1.Size = New System.Drawing.Size(563, 358)
        Me.GroupBoxGallanex1.TabIndex = 4
        Me.GroupBoxGallanex1.TabStop = False
        Me.GroupBoxGallanex1.Text = "Bundle Builder"
        Me.GroupBoxGallanex1.Tooltip = ""
        '
        'SplitContainerGallanex1
        '
        Me.SplitContainerGallanex1.ACTisRemovable = "True"
        Me.SplitContainerGallanex1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerGallanex1.Location = New System.Drawing.Point(3, 16)
        Me.SplitContainerGallanex1.Name = "SplitContainerGallanex1"
        '
        'SplitContainerGallanex1.Panel1
        '
        Me.SplitContainerGallanex1.Panel1.Controls.Add(Me.lbAvail)
        '
        'SplitContainerGallanex1.Panel2
        '
        Me.SplitContainerGallanex1.Panel2.Controls.Add(Me.uiBtnAdd)
        Me.SplitContainerGallanex1.Panel2.Controls.Add(Me.uiBtnMoveDown)
        Me.SplitContainerGallanex1.Panel2.Controls.Add(Me.uiBtnRemove)
        Me.SplitContainerGallanex1.Panel2.Controls.Add(Me.uiBtnMoveUp)
        Me.SplitContainerGallanex1.Panel2.Controls.Add(Me.lbSelected)
        Me.SplitContainerGallanex1.Panel2.Controls.Add(Me.SplitterGallanex1)
        Me.SplitContainerGallanex1.Size = New System.Drawing.Size(557, 339)
        Me.SplitContainerGallanex1.SplitterDistance = 216
        Me.SplitContainerGallanex1.TabIndex = 0
        Me.SplitContainerGallanex1.Tooltip = ""
        '
        'SplitterGallanex1
        '
        Me.SplitterGallanex1.AnimationDelay = 20
        Me.SplitterGallanex1.AnimationStep = 20
        Me.SplitterGallanex1.BorderStyle3D = System.Windows.Forms.Border3DStyle.Flat
        Me.SplitterGallanex1.ControlToHide = Nothing
        Me.SplitterGallanex1.ExpandParentForm = False
        Me.SplitterGallanex1.Location = New System.Drawing.Point(0, 0)
        Me.SplitterGallanex1.Name = "SplitterGallanex1"
        Me.SplitterGallanex1.TabIndex = 0
        Me.SplitterGallanex1.TabStop = False
        Me.SplitterGallanex1.UseAnimations = False
        Me.SplitterGallanex1.VisualStyle = Gallanex.Common.Classes.CustomControls.VisualStyles.LightBlue
        '
        'frmSetBuilder
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(583, 464)
        Me.Controls.Add(Me.GroupBoxGallanex1)
        Me.Controls.Add(Me.uiBtnSave)
        Me.Controls.Add(Me.uibtnCancel)
        Me.Controls.Add(Me.GroupBox1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSetBuilder"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Bundle Builder"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBoxGallanex1.ResumeLayout(False)
        Me.SplitContainerGallanex1.Panel1.ResumeLayout(False)
        Me.SplitContainerGallanex1.Panel2.ResumeLayout(False)
        Me.SplitContainerGallanex1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lbAvail As Gallanex.Common.Classes.CustomControls.ListBoxGallanex
    Friend WithEvents lbSelected As Gallanex.Common.Classes.CustomControls.ListBoxGallanex
    Friend WithEvents uiBtnAdd As Janus.Windows.EditControls.UIButton
    Friend WithEvents uiBtnRemove As Janus.Windows.EditControls.UIButton
    Friend WithEvents uiBtnMoveUp As Janus.Windows.EditControls.UIButton
    Friend WithEvents uiBtnMoveDown As Janus.Windows.EditControls.UIButton
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents txtSetName As Janus.Windows.GridEX.EditControls.EditBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents uiBtnSave As Janus.Windows.EditControls.UIButton
    Friend WithEvents uibtnCancel As Janus.Windows.EditControls.UIButton
    Friend WithEvents GroupBoxGallanex1 As Gallanex.Common.Classes.CustomControls.GroupBoxGallanex
    Friend WithEvents SplitContainerGallanex1 As Gallanex.Common.Classes.CustomControls.SplitContainerGallanex
    Friend WithEvents SplitterGallanex1 As Gallanex.Common.Classes.CustomControls.SplitterGallanex
End Class
