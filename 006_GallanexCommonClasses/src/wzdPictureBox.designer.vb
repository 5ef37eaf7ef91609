<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class wzdPictureBox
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
        Me.uiBtnCancel = New Gallanex.Common.UI.ImpactControls.iButton
        Me.uiBtnOK = New Gallanex.Common.UI.ImpactControls.iButton
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.PanelPictureGallanex1 = New System.Windows.Forms.Panel
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.lblImageSize = New System.Windows.Forms.Label
        Me.pnlChange = New System.Windows.Forms.Panel
        Me.pnlSelect = New System.Windows.Forms.Panel
        Me.Label3 = New System.Windows.Forms.Label
        Me.lstFields = New DevExpress.XtraEditors.ListBoxControl
        Me.btnImageChange = New DevExpress.XtraEditors.SimpleButton
        Me.Label8 = New System.Windows.Forms.Label
        Me.SimpleButton1 = New DevExpress.XtraEditors.SimpleButton
        Me.Label2 = New System.Windows.Forms.Label
        Me.Panel14 = New System.Windows.Forms.Panel
        Me.Panel15 = New System.Windows.Forms.Panel
        Me.Panel16 = New System.Windows.Forms.Panel
        Me.Panel17 = New System.Windows.Forms.Panel
        Me.Label1 = New System.Windows.Forms.Label
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.radZoom = New System.Windows.Forms.RadioButton
        Me.radCenterImage = New System.Windows.Forms.RadioButton
        Me.radStretched = New System.Windows.Forms.RadioButton
        Me.radAutoSize = New System.Windows.Forms.RadioButton
        Me.radNormal = New System.Windows.Forms.RadioButton
        Me.btnDockNone = New DevExpress.XtraEditors.SimpleButton
        Me.btnDockFill = New DevExpress.XtraEditors.SimpleButton
        Me.Label9 = New System.Windows.Forms.Label
        Me.btnDockRight = New DevExpress.XtraEditors.SimpleButton
        Me.btnDockLeft = New DevExpress.XtraEditors.SimpleButton
        Me.btnDockBottom = New DevExpress.XtraEditors.SimpleButton
        Me.btnDockTop = New DevExpress.XtraEditors.SimpleButton
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Panel8 = New System.Windows.Forms.Panel
        Me.Panel9 = New System.Windows.Forms.Panel
        Me.Panel10 = New System.Windows.Forms.Panel
        Me.Panel11 = New System.Windows.Forms.Panel
        Me.Panel12 = New System.Windows.Forms.Panel
        Me.Panel13 = New System.Windows.Forms.Panel
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.uiBtnNew = New Gallanex.Common.UI.ImpactControls.iButton
        Me.pnlBottonMaster.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.pnlChange.SuspendLayout()
        Me.pnlSelect.SuspendLayout()
        CType(Me.lstFields, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel14.SuspendLayout()
        Me.Panel15.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel8.SuspendLayout()
        Me.Panel9.SuspendLayout()
        Me.Panel10.SuspendLayout()
        Me.Panel11.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlBottonMaster
        '
        Me.pnlBottonMaster.Controls.Add(Me.uiBtnNew)
        Me.pnlBottonMaster.Controls.Add(Me.uiBtnCancel)
        Me.pnlBottonMaster.Controls.Add(Me.uiBtnOK)
        Me.pnlBottonMaster.Location = New System.Drawing.Point(0, 302)
        Me.pnlBottonMaster.Size = New System.Drawing.Size(226, 49)
        '
        'uiBtnCancel
        '
        Me.uiBtnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.uiBtnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnCancel.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnCancel.Location = New System.Drawing.Point(151, 14)
        Me.uiBtnCancel.Name = "uiBtnCancel"
        Me.uiBtnCancel.Size = New System.Drawing.Size(65, 26)
        Me.uiBtnCancel.TabIndex = 194
        Me.uiBtnCancel.Text = "Cancel"
        Me.uiBtnCancel.UseVisualStyleBackColor = True
        '
        'uiBtnOK
        '
        Me.uiBtnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.uiBtnOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnOK.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnOK.Location = New System.Drawing.Point(74, 14)
        Me.uiBtnOK.Name = "uiBtnOK"
        Me.uiBtnOK.Size = New System.Drawing.Size(65, 26)
        Me.uiBtnOK.TabIndex = 195
        Me.uiBtnOK.Text = "OK"
        Me.uiBtnOK.UseVisualStyleBackColor = True
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.PanelPictureGallanex1)
        Me.Panel3.Location = New System.Drawing.Point(199, 233)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(226, 121)
        Me.Panel3.TabIndex = 287
        Me.Panel3.Visible = False
        '
        'PanelPictureGallanex1
        '
        Me.PanelPictureGallanex1.Location = New System.Drawing.Point(56, 15)
        Me.PanelPictureGallanex1.Name = "PanelPictureGallanex1"
        Me.PanelPictureGallanex1.Size = New System.Drawing.Size(138, 95)
        Me.PanelPictureGallanex1.TabIndex = 0
        Me.PanelPictureGallanex1.Visible = False
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.Panel3)
        Me.Panel4.Controls.Add(Me.lblImageSize)
        Me.Panel4.Controls.Add(Me.pnlChange)
        Me.Panel4.Controls.Add(Me.Label2)
        Me.Panel4.Controls.Add(Me.Panel14)
        Me.Panel4.Controls.Add(Me.Label1)
        Me.Panel4.Controls.Add(Me.Panel5)
        Me.Panel4.Controls.Add(Me.btnDockNone)
        Me.Panel4.Controls.Add(Me.btnDockFill)
        Me.Panel4.Controls.Add(Me.Label9)
        Me.Panel4.Controls.Add(Me.btnDockRight)
        Me.Panel4.Controls.Add(Me.btnDockLeft)
        Me.Panel4.Controls.Add(Me.btnDockBottom)
        Me.Panel4.Controls.Add(Me.btnDockTop)
        Me.Panel4.Controls.Add(Me.Panel1)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel4.Location = New System.Drawing.Point(0, 0)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(226, 298)
        Me.Panel4.TabIndex = 288
        '
        'lblImageSize
        '
        Me.lblImageSize.AutoSize = True
        Me.lblImageSize.Location = New System.Drawing.Point(75, 282)
        Me.lblImageSize.Name = "lblImageSize"
        Me.lblImageSize.Size = New System.Drawing.Size(46, 13)
        Me.lblImageSize.TabIndex = 291
        Me.lblImageSize.Text = "0 w, 0 h"
        '
        'pnlChange
        '
        Me.pnlChange.Controls.Add(Me.pnlSelect)
        Me.pnlChange.Controls.Add(Me.btnImageChange)
        Me.pnlChange.Controls.Add(Me.Label8)
        Me.pnlChange.Controls.Add(Me.SimpleButton1)
        Me.pnlChange.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pnlChange.Location = New System.Drawing.Point(0, 0)
        Me.pnlChange.Name = "pnlChange"
        Me.pnlChange.Size = New System.Drawing.Size(230, 68)
        Me.pnlChange.TabIndex = 245
        '
        'pnlSelect
        '
        Me.pnlSelect.Controls.Add(Me.Label3)
        Me.pnlSelect.Controls.Add(Me.lstFields)
        Me.pnlSelect.Location = New System.Drawing.Point(0, 0)
        Me.pnlSelect.Name = "pnlSelect"
        Me.pnlSelect.Size = New System.Drawing.Size(230, 68)
        Me.pnlSelect.TabIndex = 246
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(17, 12)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(34, 16)
        Me.Label3.TabIndex = 288
        Me.Label3.Text = "Field"
        '
        'lstFields
        '
        Me.lstFields.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstFields.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstFields.Appearance.Options.UseFont = True
        Me.lstFields.Location = New System.Drawing.Point(58, 9)
        Me.lstFields.Name = "lstFields"
        Me.lstFields.Size = New System.Drawing.Size(126, 49)
        Me.lstFields.TabIndex = 1
        '
        'btnImageChange
        '
        Me.btnImageChange.Appearance.BackColor = System.Drawing.SystemColors.ControlLight
        Me.btnImageChange.Appearance.Options.UseBackColor = True
        Me.btnImageChange.Location = New System.Drawing.Point(63, 16)
        Me.btnImageChange.Name = "btnImageChange"
        Me.btnImageChange.Size = New System.Drawing.Size(80, 32)
        Me.btnImageChange.TabIndex = 288
        Me.btnImageChange.Text = "Change"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(16, 26)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(48, 16)
        Me.Label8.TabIndex = 287
        Me.Label8.Text = "Image:"
        '
        'SimpleButton1
        '
        Me.SimpleButton1.Appearance.BackColor = System.Drawing.SystemColors.ControlLight
        Me.SimpleButton1.Appearance.Options.UseBackColor = True
        Me.SimpleButton1.Location = New System.Drawing.Point(142, 16)
        Me.SimpleButton1.Name = "SimpleButton1"
        Me.SimpleButton1.Size = New System.Drawing.Size(52, 32)
        Me.SimpleButton1.TabIndex = 289
        Me.SimpleButton1.Text = "Remove"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(26, 281)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(26, 13)
        Me.Label2.TabIndex = 290
        Me.Label2.Text = "Size"
        '
        'Panel14
        '
        Me.Panel14.BackColor = System.Drawing.Color.Silver
        Me.Panel14.Controls.Add(Me.Panel15)
        Me.Panel14.Controls.Add(Me.Panel17)
        Me.Panel14.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Panel14.Location = New System.Drawing.Point(-28, 69)
        Me.Panel14.Name = "Panel14"
        Me.Panel14.Size = New System.Drawing.Size(279, 1)
        Me.Panel14.TabIndex = 239
        '
        'Panel15
        '
        Me.Panel15.BackColor = System.Drawing.Color.Silver
        Me.Panel15.Controls.Add(Me.Panel16)
        Me.Panel15.Location = New System.Drawing.Point(0, 0)
        Me.Panel15.Name = "Panel15"
        Me.Panel15.Size = New System.Drawing.Size(279, 1)
        Me.Panel15.TabIndex = 237
        '
        'Panel16
        '
        Me.Panel16.BackColor = System.Drawing.Color.Silver
        Me.Panel16.Location = New System.Drawing.Point(0, 0)
        Me.Panel16.Name = "Panel16"
        Me.Panel16.Size = New System.Drawing.Size(279, 1)
        Me.Panel16.TabIndex = 236
        '
        'Panel17
        '
        Me.Panel17.BackColor = System.Drawing.Color.Silver
        Me.Panel17.Location = New System.Drawing.Point(0, 0)
        Me.Panel17.Name = "Panel17"
        Me.Panel17.Size = New System.Drawing.Size(279, 1)
        Me.Panel17.TabIndex = 236
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(13, 176)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(38, 16)
        Me.Label1.TabIndex = 286
        Me.Label1.Text = "Mode"
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.radZoom)
        Me.Panel5.Controls.Add(Me.radCenterImage)
        Me.Panel5.Controls.Add(Me.radStretched)
        Me.Panel5.Controls.Add(Me.radAutoSize)
        Me.Panel5.Controls.Add(Me.radNormal)
        Me.Panel5.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Panel5.Location = New System.Drawing.Point(54, 171)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(130, 103)
        Me.Panel5.TabIndex = 285
        '
        'radZoom
        '
        Me.radZoom.AutoSize = True
        Me.radZoom.Location = New System.Drawing.Point(16, 82)
        Me.radZoom.Name = "radZoom"
        Me.radZoom.Size = New System.Drawing.Size(57, 20)
        Me.radZoom.TabIndex = 4
        Me.radZoom.TabStop = True
        Me.radZoom.Text = "Zoom"
        Me.radZoom.UseVisualStyleBackColor = True
        '
        'radCenterImage
        '
        Me.radCenterImage.AutoSize = True
        Me.radCenterImage.Location = New System.Drawing.Point(16, 62)
        Me.radCenterImage.Name = "radCenterImage"
        Me.radCenterImage.Size = New System.Drawing.Size(77, 20)
        Me.radCenterImage.TabIndex = 3
        Me.radCenterImage.TabStop = True
        Me.radCenterImage.Text = "Centered"
        Me.radCenterImage.UseVisualStyleBackColor = True
        '
        'radStretched
        '
        Me.radStretched.AutoSize = True
        Me.radStretched.Location = New System.Drawing.Point(16, 25)
        Me.radStretched.Name = "radStretched"
        Me.radStretched.Size = New System.Drawing.Size(80, 20)
        Me.radStretched.TabIndex = 2
        Me.radStretched.TabStop = True
        Me.radStretched.Text = "Stretched"
        Me.radStretched.UseVisualStyleBackColor = True
        '
        'radAutoSize
        '
        Me.radAutoSize.AutoSize = True
        Me.radAutoSize.Location = New System.Drawing.Point(16, 43)
        Me.radAutoSize.Name = "radAutoSize"
        Me.radAutoSize.Size = New System.Drawing.Size(79, 20)
        Me.radAutoSize.TabIndex = 1
        Me.radAutoSize.TabStop = True
        Me.radAutoSize.Text = "Auto Size"
        Me.radAutoSize.UseVisualStyleBackColor = True
        '
        'radNormal
        '
        Me.radNormal.AutoSize = True
        Me.radNormal.Location = New System.Drawing.Point(16, 6)
        Me.radNormal.Name = "radNormal"
        Me.radNormal.Size = New System.Drawing.Size(66, 20)
        Me.radNormal.TabIndex = 0
        Me.radNormal.TabStop = True
        Me.radNormal.Text = "Normal"
        Me.radNormal.UseVisualStyleBackColor = True
        '
        'btnDockNone
        '
        Me.btnDockNone.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDockNone.Appearance.Options.UseFont = True
        Me.btnDockNone.Location = New System.Drawing.Point(58, 79)
        Me.btnDockNone.Name = "btnDockNone"
        Me.btnDockNone.Size = New System.Drawing.Size(126, 17)
        Me.btnDockNone.TabIndex = 284
        Me.btnDockNone.Text = "No docking"
        '
        'btnDockFill
        '
        Me.btnDockFill.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDockFill.Appearance.Options.UseFont = True
        Me.btnDockFill.Location = New System.Drawing.Point(98, 119)
        Me.btnDockFill.Name = "btnDockFill"
        Me.btnDockFill.Size = New System.Drawing.Size(49, 22)
        Me.btnDockFill.TabIndex = 283
        Me.btnDockFill.Text = "Fill"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(4, 81)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(48, 16)
        Me.Label9.TabIndex = 282
        Me.Label9.Text = "Docked"
        '
        'btnDockRight
        '
        Me.btnDockRight.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDockRight.Appearance.Options.UseFont = True
        Me.btnDockRight.Location = New System.Drawing.Point(146, 119)
        Me.btnDockRight.Name = "btnDockRight"
        Me.btnDockRight.Size = New System.Drawing.Size(38, 22)
        Me.btnDockRight.TabIndex = 281
        Me.btnDockRight.Text = "Right"
        '
        'btnDockLeft
        '
        Me.btnDockLeft.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDockLeft.Appearance.Options.UseFont = True
        Me.btnDockLeft.Location = New System.Drawing.Point(58, 119)
        Me.btnDockLeft.Name = "btnDockLeft"
        Me.btnDockLeft.Size = New System.Drawing.Size(43, 22)
        Me.btnDockLeft.TabIndex = 280
        Me.btnDockLeft.Text = "Left"
        '
        'btnDockBottom
        '
        Me.btnDockBottom.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDockBottom.Appearance.Options.UseFont = True
        Me.btnDockBottom.Location = New System.Drawing.Point(58, 140)
        Me.btnDockBottom.Name = "btnDockBottom"
        Me.btnDockBottom.Size = New System.Drawing.Size(126, 17)
        Me.btnDockBottom.TabIndex = 279
        Me.btnDockBottom.Text = "Bottom"
        '
        'btnDockTop
        '
        Me.btnDockTop.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDockTop.Appearance.Options.UseFont = True
        Me.btnDockTop.Location = New System.Drawing.Point(58, 103)
        Me.btnDockTop.Name = "btnDockTop"
        Me.btnDockTop.Size = New System.Drawing.Size(126, 17)
        Me.btnDockTop.TabIndex = 278
        Me.btnDockTop.Text = "Top"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Silver
        Me.Panel1.Controls.Add(Me.Panel8)
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Panel1.Location = New System.Drawing.Point(-24, 164)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(279, 1)
        Me.Panel1.TabIndex = 235
        '
        'Panel8
        '
        Me.Panel8.BackColor = System.Drawing.Color.Silver
        Me.Panel8.Controls.Add(Me.Panel9)
        Me.Panel8.Location = New System.Drawing.Point(0, 0)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(279, 1)
        Me.Panel8.TabIndex = 237
        '
        'Panel9
        '
        Me.Panel9.BackColor = System.Drawing.Color.Silver
        Me.Panel9.Controls.Add(Me.Panel10)
        Me.Panel9.Location = New System.Drawing.Point(0, 0)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(279, 1)
        Me.Panel9.TabIndex = 236
        '
        'Panel10
        '
        Me.Panel10.BackColor = System.Drawing.Color.Silver
        Me.Panel10.Controls.Add(Me.Panel11)
        Me.Panel10.Controls.Add(Me.Panel13)
        Me.Panel10.Location = New System.Drawing.Point(0, 0)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Size = New System.Drawing.Size(279, 1)
        Me.Panel10.TabIndex = 238
        '
        'Panel11
        '
        Me.Panel11.BackColor = System.Drawing.Color.Silver
        Me.Panel11.Controls.Add(Me.Panel12)
        Me.Panel11.Location = New System.Drawing.Point(0, 0)
        Me.Panel11.Name = "Panel11"
        Me.Panel11.Size = New System.Drawing.Size(279, 1)
        Me.Panel11.TabIndex = 237
        '
        'Panel12
        '
        Me.Panel12.BackColor = System.Drawing.Color.Silver
        Me.Panel12.Location = New System.Drawing.Point(0, 0)
        Me.Panel12.Name = "Panel12"
        Me.Panel12.Size = New System.Drawing.Size(279, 1)
        Me.Panel12.TabIndex = 236
        '
        'Panel13
        '
        Me.Panel13.BackColor = System.Drawing.Color.Silver
        Me.Panel13.Location = New System.Drawing.Point(0, 0)
        Me.Panel13.Name = "Panel13"
        Me.Panel13.Size = New System.Drawing.Size(279, 1)
        Me.Panel13.TabIndex = 236
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Silver
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(279, 1)
        Me.Panel2.TabIndex = 236
        '
        'uiBtnNew
        '
        Me.uiBtnNew.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnNew.Location = New System.Drawing.Point(5, 14)
        Me.uiBtnNew.Name = "uiBtnNew"
        Me.uiBtnNew.Size = New System.Drawing.Size(47, 25)
        Me.uiBtnNew.TabIndex = 196
        Me.uiBtnNew.Text = "New"
        Me.uiBtnNew.UseVisualStyleBackColor = True
        '
        'wzdPictureBox
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(226, 351)
        Me.Controls.Add(Me.Panel4)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "wzdPictureBox"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Picture Properties"
        Me.Controls.SetChildIndex(Me.pnlBottonMaster, 0)
        Me.Controls.SetChildIndex(Me.Panel4, 0)
        Me.pnlBottonMaster.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.pnlChange.ResumeLayout(False)
        Me.pnlChange.PerformLayout()
        Me.pnlSelect.ResumeLayout(False)
        Me.pnlSelect.PerformLayout()
        CType(Me.lstFields, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel14.ResumeLayout(False)
        Me.Panel15.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel8.ResumeLayout(False)
        Me.Panel9.ResumeLayout(False)
        Me.Panel10.ResumeLayout(False)
        Me.Panel11.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents uiBtnCancel As Gallanex.Common.UI.ImpactControls.iButton
    Friend WithEvents uiBtnOK As Gallanex.Common.UI.ImpactControls.iButton
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents PictureGallanex1 As System.Windows.Forms.PictureBox
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents btnDockNone As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnDockFill As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents btnDockRight As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnDockLeft As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnDockBottom As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnDockTop As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents radZoom As System.Windows.Forms.RadioButton
    Friend WithEvents radCenterImage As System.Windows.Forms.RadioButton
    Friend WithEvents radStretched As System.Windows.Forms.RadioButton
    Friend WithEvents radAutoSize As System.Windows.Forms.RadioButton
    Friend WithEvents radNormal As System.Windows.Forms.RadioButton
    Friend WithEvents SimpleButton1 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnImageChange As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Panel14 As System.Windows.Forms.Panel
    Friend WithEvents Panel15 As System.Windows.Forms.Panel
    Friend WithEvents Panel16 As System.Windows.Forms.Panel
    Friend WithEvents Panel17 As System.Windows.Forms.Panel
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents Panel9 As System.Windows.Forms.Panel
    Friend WithEvents Panel10 As System.Windows.Forms.Panel
    Friend WithEvents Panel11 As System.Windows.Forms.Panel
    Friend WithEvents Panel12 As System.Windows.Forms.Panel
    Friend WithEvents Panel13 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents lblImageSize As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents pnlSelect As System.Windows.Forms.Panel
    Friend WithEvents pnlChange As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lstFields As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents PanelPictureGallanex1 As System.Windows.Forms.Panel
    Friend WithEvents uiBtnNew As Gallanex.Common.UI.ImpactControls.iButton
End Class
