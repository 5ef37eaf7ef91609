<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSetBuilderCustom
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex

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
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.txtBundleName = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtSetName = New System.Windows.Forms.TextBox
        Me.lbSelected = New Gallanex.Common.Classes.CustomControls.ListBoxGallanex
        Me.lbAvail = New Gallanex.Common.Classes.CustomControls.ListBoxGallanex
        Me.uiRemove = New Gallanex.Common.UI.ImpactControls.iButton
        Me.uiBtnMoveDown = New Gallanex.Common.UI.ImpactControls.iButton
        Me.uiBtnMoveUp = New Gallanex.Common.UI.ImpactControls.iButton
        Me.btnAdd = New Gallanex.Common.UI.ImpactControls.iButton
        Me.uiBtnCancel = New Gallanex.Common.UI.ImpactControls.iButton
        Me.uiBtnOK = New Gallanex.Common.UI.ImpactControls.iButton
        Me.pnlBottonMaster.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlBottonMaster
        '
        Me.pnlBottonMaster.Controls.Add(Me.uiBtnCancel)
        Me.pnlBottonMaster.Controls.Add(Me.uiBtnOK)
        Me.pnlBottonMaster.Location = New System.Drawing.Point(0, 370)
        Me.pnlBottonMaster.Size = New System.Drawing.Size(575, 65)
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.txtBundleName)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 8)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(555, 48)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Bundle Name"
        '
        'txtBundleName
        '
        Me.txtBundleName.Location = New System.Drawing.Point(182, 19)
        Me.txtBundleName.Name = "txtBundleName"
        Me.txtBundleName.Size = New System.Drawing.Size(202, 21)
        Me.txtBundleName.TabIndex = 39
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(10, 22)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(194, 13)
        Me.Label3.TabIndex = 38
        Me.Label3.Text = "Enter the name for this bundle:"
        '
        'txtSetName
        '
        Me.txtSetName.Location = New System.Drawing.Point(0, 0)
        Me.txtSetName.Name = "txtSetName"
        Me.txtSetName.Size = New System.Drawing.Size(100, 20)
        Me.txtSetName.TabIndex = 0
        '
        'lbSelected
        '
        Me.lbSelected.ACTBindable = True
        Me.lbSelected.ACTField = Nothing
        Me.lbSelected.ACTSecurity = ""
        Me.lbSelected.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lbSelected.BackColor = System.Drawing.Color.White
        Me.lbSelected.isEnabled = True
        Me.lbSelected.isVisible = True
        Me.lbSelected.Location = New System.Drawing.Point(329, 68)
        Me.lbSelected.Name = "lbSelected"
        Me.lbSelected.Size = New System.Drawing.Size(230, 290)
        Me.lbSelected.TabIndex = 1
        Me.lbSelected.Tooltip = ""
        '
        'lbAvail
        '
        Me.lbAvail.ACTBindable = True
        Me.lbAvail.ACTField = Nothing
        Me.lbAvail.ACTSecurity = ""
        Me.lbAvail.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lbAvail.BackColor = System.Drawing.Color.White
        Me.lbAvail.isEnabled = True
        Me.lbAvail.isVisible = True
        Me.lbAvail.Location = New System.Drawing.Point(8, 68)
        Me.lbAvail.Name = "lbAvail"
        Me.lbAvail.Size = New System.Drawing.Size(230, 290)
        Me.lbAvail.TabIndex = 0
        Me.lbAvail.Tooltip = ""
        '
        'uiRemove
        '
        Me.uiRemove.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiRemove.Location = New System.Drawing.Point(244, 97)
        Me.uiRemove.Name = "uiRemove"
        Me.uiRemove.Size = New System.Drawing.Size(75, 23)
        Me.uiRemove.TabIndex = 5
        Me.uiRemove.Text = "Remove"
        Me.uiRemove.UseVisualStyleBackColor = True
        '
        'uiBtnMoveDown
        '
        Me.uiBtnMoveDown.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnMoveDown.Location = New System.Drawing.Point(244, 155)
        Me.uiBtnMoveDown.Name = "uiBtnMoveDown"
        Me.uiBtnMoveDown.Size = New System.Drawing.Size(75, 23)
        Me.uiBtnMoveDown.TabIndex = 4
        Me.uiBtnMoveDown.Text = "Move Down"
        Me.uiBtnMoveDown.UseVisualStyleBackColor = True
        '
        'uiBtnMoveUp
        '
        Me.uiBtnMoveUp.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnMoveUp.Location = New System.Drawing.Point(244, 126)
        Me.uiBtnMoveUp.Name = "uiBtnMoveUp"
        Me.uiBtnMoveUp.Size = New System.Drawing.Size(75, 23)
        Me.uiBtnMoveUp.TabIndex = 3
        Me.uiBtnMoveUp.Text = "Move Up"
        Me.uiBtnMoveUp.UseVisualStyleBackColor = True
        '
        'btnAdd
        '
        Me.btnAdd.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnAdd.Location = New System.Drawing.Point(244, 68)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(75, 23)
        Me.btnAdd.TabIndex = 2
        Me.btnAdd.Text = "Add"
        Me.btnAdd.UseVisualStyleBackColor = True
        '
        'uiBtnCancel
        '
        Me.uiBtnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.uiBtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.uiBtnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnCancel.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnCancel.Location = New System.Drawing.Point(433, 17)
        Me.uiBtnCancel.Name = "uiBtnCancel"
        Me.uiBtnCancel.Size = New System.Drawing.Size(130, 36)
        Me.uiBtnCancel.TabIndex = 6
        Me.uiBtnCancel.Text = "Cancel"
        Me.uiBtnCancel.UseVisualStyleBackColor = False
        '
        'uiBtnOK
        '
        Me.uiBtnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnOK.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.uiBtnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.uiBtnOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnOK.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnOK.Location = New System.Drawing.Point(297, 17)
        Me.uiBtnOK.Name = "uiBtnOK"
        Me.uiBtnOK.Size = New System.Drawing.Size(130, 36)
        Me.uiBtnOK.TabIndex = 5
        Me.uiBtnOK.Text = "OK"
        Me.uiBtnOK.UseVisualStyleBackColor = False
        '
        'frmSetBuilderCustom
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(575, 435)
        Me.Controls.Add(Me.uiRemove)
        Me.Controls.Add(Me.uiBtnMoveDown)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.uiBtnMoveUp)
        Me.Controls.Add(Me.btnAdd)
        Me.Controls.Add(Me.lbAvail)
        Me.Controls.Add(Me.lbSelected)
        Me.Name = "frmSetBuilder"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Bundle Builder"
        Me.Controls.SetChildIndex(Me.lbSelected, 0)
        Me.Controls.SetChildIndex(Me.lbAvail, 0)
        Me.Controls.SetChildIndex(Me.btnAdd, 0)
        Me.Controls.SetChildIndex(Me.uiBtnMoveUp, 0)
        Me.Controls.SetChildIndex(Me.GroupBox1, 0)
        Me.Controls.SetChildIndex(Me.uiBtnMoveDown, 0)
        Me.Controls.SetChildIndex(Me.uiRemove, 0)
        Me.Controls.SetChildIndex(Me.pnlBottonMaster, 0)
        Me.pnlBottonMaster.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Private WithEvents txtSetName As System.Windows.Forms.TextBox
    Friend WithEvents lbSelected As Common.Classes.CustomControls.ListBoxGallanex
    Friend WithEvents lbAvail As Common.Classes.CustomControls.ListBoxGallanex
    Friend WithEvents uiBtnMoveDown As Common.UI.ImpactControls.iButton
    Friend WithEvents uiBtnMoveUp As Common.UI.ImpactControls.iButton
    Friend WithEvents btnAdd As Common.UI.ImpactControls.iButton
    Friend WithEvents uiRemove As Common.UI.ImpactControls.iButton
    Friend WithEvents txtBundleName As System.Windows.Forms.TextBox
    Friend WithEvents uiBtnCancel As Common.UI.ImpactControls.iButton
    Friend WithEvents uiBtnOK As Common.UI.ImpactControls.iButton
End Class
