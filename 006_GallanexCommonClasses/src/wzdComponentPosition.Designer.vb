<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class wzdComponentPosition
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
        Me.btnDockNone = New DevExpress.XtraEditors.SimpleButton()
        Me.btnDockFill = New DevExpress.XtraEditors.SimpleButton()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.btnDockRight = New DevExpress.XtraEditors.SimpleButton()
        Me.btnDockLeft = New DevExpress.XtraEditors.SimpleButton()
        Me.btnDockBottom = New DevExpress.XtraEditors.SimpleButton()
        Me.btnDockTop = New DevExpress.XtraEditors.SimpleButton()
        Me.uiBtnCancel = New Gallanex.Common.UI.ImpactControls.iButton()
        Me.uiBtnOK = New Gallanex.Common.UI.ImpactControls.iButton()
        Me.chkToolbarVisible = New System.Windows.Forms.CheckBox()
        Me.pnlBottonMaster.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlBottonMaster
        '
        Me.pnlBottonMaster.Controls.Add(Me.uiBtnCancel)
        Me.pnlBottonMaster.Controls.Add(Me.uiBtnOK)
        Me.pnlBottonMaster.Location = New System.Drawing.Point(0, 174)
        Me.pnlBottonMaster.Size = New System.Drawing.Size(279, 50)
        '
        'btnDockNone
        '
        Me.btnDockNone.Location = New System.Drawing.Point(86, 28)
        Me.btnDockNone.Name = "btnDockNone"
        Me.btnDockNone.Size = New System.Drawing.Size(130, 21)
        Me.btnDockNone.TabIndex = 291
        Me.btnDockNone.Text = "none"
        '
        'btnDockFill
        '
        Me.btnDockFill.Location = New System.Drawing.Point(128, 68)
        Me.btnDockFill.Name = "btnDockFill"
        Me.btnDockFill.Size = New System.Drawing.Size(47, 26)
        Me.btnDockFill.TabIndex = 290
        Me.btnDockFill.Text = "Fill"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(28, 32)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(46, 13)
        Me.Label9.TabIndex = 289
        Me.Label9.Text = "Docked:"
        '
        'btnDockRight
        '
        Me.btnDockRight.Location = New System.Drawing.Point(174, 68)
        Me.btnDockRight.Name = "btnDockRight"
        Me.btnDockRight.Size = New System.Drawing.Size(42, 26)
        Me.btnDockRight.TabIndex = 288
        Me.btnDockRight.Text = "Right"
        '
        'btnDockLeft
        '
        Me.btnDockLeft.Location = New System.Drawing.Point(86, 68)
        Me.btnDockLeft.Name = "btnDockLeft"
        Me.btnDockLeft.Size = New System.Drawing.Size(43, 26)
        Me.btnDockLeft.TabIndex = 287
        Me.btnDockLeft.Text = "Left"
        '
        'btnDockBottom
        '
        Me.btnDockBottom.Location = New System.Drawing.Point(86, 93)
        Me.btnDockBottom.Name = "btnDockBottom"
        Me.btnDockBottom.Size = New System.Drawing.Size(130, 21)
        Me.btnDockBottom.TabIndex = 286
        Me.btnDockBottom.Text = "Bottom"
        '
        'btnDockTop
        '
        Me.btnDockTop.Location = New System.Drawing.Point(86, 48)
        Me.btnDockTop.Name = "btnDockTop"
        Me.btnDockTop.Size = New System.Drawing.Size(130, 21)
        Me.btnDockTop.TabIndex = 285
        Me.btnDockTop.Text = "Top"
        '
        'uiBtnCancel
        '
        Me.uiBtnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.uiBtnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnCancel.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnCancel.Location = New System.Drawing.Point(179, 11)
        Me.uiBtnCancel.Name = "uiBtnCancel"
        Me.uiBtnCancel.Size = New System.Drawing.Size(88, 27)
        Me.uiBtnCancel.TabIndex = 247
        Me.uiBtnCancel.Text = "Cancel"
        Me.uiBtnCancel.UseVisualStyleBackColor = True
        '
        'uiBtnOK
        '
        Me.uiBtnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.uiBtnOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnOK.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnOK.Location = New System.Drawing.Point(85, 11)
        Me.uiBtnOK.Name = "uiBtnOK"
        Me.uiBtnOK.Size = New System.Drawing.Size(88, 27)
        Me.uiBtnOK.TabIndex = 248
        Me.uiBtnOK.Text = "OK"
        Me.uiBtnOK.UseVisualStyleBackColor = True
        '
        'chkToolbarVisible
        '
        Me.chkToolbarVisible.AutoSize = True
        Me.chkToolbarVisible.Location = New System.Drawing.Point(86, 135)
        Me.chkToolbarVisible.Name = "chkToolbarVisible"
        Me.chkToolbarVisible.Size = New System.Drawing.Size(112, 17)
        Me.chkToolbarVisible.TabIndex = 292
        Me.chkToolbarVisible.Text = "Show Top Toolbar"
        Me.chkToolbarVisible.UseVisualStyleBackColor = True
        '
        'wzdComponentPosition
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(279, 224)
        Me.Controls.Add(Me.chkToolbarVisible)
        Me.Controls.Add(Me.btnDockNone)
        Me.Controls.Add(Me.btnDockFill)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.btnDockRight)
        Me.Controls.Add(Me.btnDockLeft)
        Me.Controls.Add(Me.btnDockBottom)
        Me.Controls.Add(Me.btnDockTop)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "wzdComponentPosition"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Position"
        Me.Controls.SetChildIndex(Me.btnDockTop, 0)
        Me.Controls.SetChildIndex(Me.btnDockBottom, 0)
        Me.Controls.SetChildIndex(Me.btnDockLeft, 0)
        Me.Controls.SetChildIndex(Me.btnDockRight, 0)
        Me.Controls.SetChildIndex(Me.Label9, 0)
        Me.Controls.SetChildIndex(Me.btnDockFill, 0)
        Me.Controls.SetChildIndex(Me.btnDockNone, 0)
        Me.Controls.SetChildIndex(Me.pnlBottonMaster, 0)
        Me.Controls.SetChildIndex(Me.chkToolbarVisible, 0)
        Me.pnlBottonMaster.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnDockNone As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnDockFill As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents btnDockRight As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnDockLeft As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnDockBottom As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnDockTop As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents uiBtnCancel As Gallanex.Common.UI.ImpactControls.iButton
    Friend WithEvents uiBtnOK As Gallanex.Common.UI.ImpactControls.iButton
    Friend WithEvents chkToolbarVisible As System.Windows.Forms.CheckBox
End Class
