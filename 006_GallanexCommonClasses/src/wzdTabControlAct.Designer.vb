<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class wzdTabControlAct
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
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.lbVisible = New System.Windows.Forms.ListBox()
        Me.lbHidden = New System.Windows.Forms.ListBox()
        Me.chkLarge = New System.Windows.Forms.CheckBox()
        Me.SimpleButton1 = New DevExpress.XtraEditors.SimpleButton()
        Me.uiBtnHide = New DevExpress.XtraEditors.SimpleButton()
        Me.uiBtnShow = New DevExpress.XtraEditors.SimpleButton()
        Me.uiBtnMoveDown = New DevExpress.XtraEditors.SimpleButton()
        Me.uiBtnMoveUp = New DevExpress.XtraEditors.SimpleButton()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.btnTabAdd = New DevExpress.XtraEditors.SimpleButton()
        Me.btnTabDelete = New DevExpress.XtraEditors.SimpleButton()
        Me.uiBtnEditOptions = New DevExpress.XtraEditors.SimpleButton()
        Me.chkCampaign = New System.Windows.Forms.CheckBox()
        Me.chkMarketing = New System.Windows.Forms.CheckBox()
        Me.chkTimelineTab = New System.Windows.Forms.CheckBox()
        Me.uiBtnOK = New Gallanex.Common.UI.ImpactControls.iButton()
        Me.pnlBottonMaster.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlBottonMaster
        '
        Me.pnlBottonMaster.Controls.Add(Me.chkCampaign)
        Me.pnlBottonMaster.Controls.Add(Me.chkMarketing)
        Me.pnlBottonMaster.Controls.Add(Me.chkTimelineTab)
        Me.pnlBottonMaster.Controls.Add(Me.uiBtnEditOptions)
        Me.pnlBottonMaster.Controls.Add(Me.uiBtnOK)
        Me.pnlBottonMaster.Location = New System.Drawing.Point(0, 306)
        Me.pnlBottonMaster.Size = New System.Drawing.Size(629, 65)
        '
        'TabPage1
        '
        Me.TabPage1.Location = New System.Drawing.Point(4, 34)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(547, 229)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "TabPage1"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'TabPage2
        '
        Me.TabPage2.Location = New System.Drawing.Point(4, 34)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(547, 229)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "TabPage2"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.lbVisible)
        Me.Panel3.Controls.Add(Me.lbHidden)
        Me.Panel3.Controls.Add(Me.chkLarge)
        Me.Panel3.Controls.Add(Me.SimpleButton1)
        Me.Panel3.Controls.Add(Me.uiBtnHide)
        Me.Panel3.Controls.Add(Me.uiBtnShow)
        Me.Panel3.Controls.Add(Me.uiBtnMoveDown)
        Me.Panel3.Controls.Add(Me.uiBtnMoveUp)
        Me.Panel3.Controls.Add(Me.Label14)
        Me.Panel3.Controls.Add(Me.Label15)
        Me.Panel3.Controls.Add(Me.btnTabAdd)
        Me.Panel3.Controls.Add(Me.btnTabDelete)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel3.Location = New System.Drawing.Point(0, 55)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(629, 251)
        Me.Panel3.TabIndex = 278
        '
        'lbVisible
        '
        Me.lbVisible.FormattingEnabled = True
        Me.lbVisible.Location = New System.Drawing.Point(311, 29)
        Me.lbVisible.Name = "lbVisible"
        Me.lbVisible.Size = New System.Drawing.Size(204, 264)
        Me.lbVisible.TabIndex = 308
        '
        'lbHidden
        '
        Me.lbHidden.FormattingEnabled = True
        Me.lbHidden.Location = New System.Drawing.Point(12, 29)
        Me.lbHidden.Name = "lbHidden"
        Me.lbHidden.Size = New System.Drawing.Size(204, 264)
        Me.lbHidden.TabIndex = 307
        '
        'chkLarge
        '
        Me.chkLarge.AutoSize = True
        Me.chkLarge.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkLarge.Location = New System.Drawing.Point(223, 276)
        Me.chkLarge.Name = "chkLarge"
        Me.chkLarge.Size = New System.Drawing.Size(82, 17)
        Me.chkLarge.TabIndex = 306
        Me.chkLarge.Text = "Large Icons"
        Me.chkLarge.UseVisualStyleBackColor = True
        Me.chkLarge.Visible = False
        '
        'SimpleButton1
        '
        Me.SimpleButton1.Appearance.BackColor = System.Drawing.SystemColors.ControlLight
        Me.SimpleButton1.Appearance.Options.UseBackColor = True
        Me.SimpleButton1.AppearanceDisabled.ForeColor = System.Drawing.Color.Silver
        Me.SimpleButton1.AppearanceDisabled.Options.UseForeColor = True
        Me.SimpleButton1.Location = New System.Drawing.Point(542, 62)
        Me.SimpleButton1.Name = "SimpleButton1"
        Me.SimpleButton1.Size = New System.Drawing.Size(68, 26)
        Me.SimpleButton1.TabIndex = 303
        Me.SimpleButton1.Text = "Edit Tab"
        '
        'uiBtnHide
        '
        Me.uiBtnHide.Appearance.BackColor = System.Drawing.SystemColors.ControlLight
        Me.uiBtnHide.Appearance.Options.UseBackColor = True
        Me.uiBtnHide.AppearanceDisabled.ForeColor = System.Drawing.Color.Silver
        Me.uiBtnHide.AppearanceDisabled.Options.UseForeColor = True
        Me.uiBtnHide.Location = New System.Drawing.Point(227, 64)
        Me.uiBtnHide.Name = "uiBtnHide"
        Me.uiBtnHide.Size = New System.Drawing.Size(68, 26)
        Me.uiBtnHide.TabIndex = 302
        Me.uiBtnHide.Text = "<- Hide"
        '
        'uiBtnShow
        '
        Me.uiBtnShow.Appearance.BackColor = System.Drawing.SystemColors.ControlLight
        Me.uiBtnShow.Appearance.Options.UseBackColor = True
        Me.uiBtnShow.AppearanceDisabled.ForeColor = System.Drawing.Color.Silver
        Me.uiBtnShow.AppearanceDisabled.Options.UseForeColor = True
        Me.uiBtnShow.Location = New System.Drawing.Point(227, 30)
        Me.uiBtnShow.Name = "uiBtnShow"
        Me.uiBtnShow.Size = New System.Drawing.Size(68, 26)
        Me.uiBtnShow.TabIndex = 301
        Me.uiBtnShow.Text = "Show ->"
        '
        'uiBtnMoveDown
        '
        Me.uiBtnMoveDown.Appearance.BackColor = System.Drawing.SystemColors.ControlLight
        Me.uiBtnMoveDown.Appearance.Options.UseBackColor = True
        Me.uiBtnMoveDown.AppearanceDisabled.ForeColor = System.Drawing.Color.Silver
        Me.uiBtnMoveDown.AppearanceDisabled.Options.UseForeColor = True
        Me.uiBtnMoveDown.Location = New System.Drawing.Point(542, 158)
        Me.uiBtnMoveDown.Name = "uiBtnMoveDown"
        Me.uiBtnMoveDown.Size = New System.Drawing.Size(68, 26)
        Me.uiBtnMoveDown.TabIndex = 299
        Me.uiBtnMoveDown.Text = "Move Down"
        '
        'uiBtnMoveUp
        '
        Me.uiBtnMoveUp.Appearance.BackColor = System.Drawing.SystemColors.ControlLight
        Me.uiBtnMoveUp.Appearance.Options.UseBackColor = True
        Me.uiBtnMoveUp.AppearanceDisabled.ForeColor = System.Drawing.Color.Silver
        Me.uiBtnMoveUp.AppearanceDisabled.Options.UseForeColor = True
        Me.uiBtnMoveUp.Location = New System.Drawing.Point(542, 126)
        Me.uiBtnMoveUp.Name = "uiBtnMoveUp"
        Me.uiBtnMoveUp.Size = New System.Drawing.Size(68, 26)
        Me.uiBtnMoveUp.TabIndex = 298
        Me.uiBtnMoveUp.Text = "Move Up"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Location = New System.Drawing.Point(309, 14)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(121, 13)
        Me.Label14.TabIndex = 292
        Me.Label14.Text = "Show tabs in this order:"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Location = New System.Drawing.Point(15, 14)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(80, 13)
        Me.Label15.TabIndex = 291
        Me.Label15.Text = "Available Tabs:"
        '
        'btnTabAdd
        '
        Me.btnTabAdd.Appearance.BackColor = System.Drawing.SystemColors.ControlLight
        Me.btnTabAdd.Appearance.Options.UseBackColor = True
        Me.btnTabAdd.AppearanceDisabled.ForeColor = System.Drawing.Color.Silver
        Me.btnTabAdd.AppearanceDisabled.Options.UseForeColor = True
        Me.btnTabAdd.Location = New System.Drawing.Point(542, 30)
        Me.btnTabAdd.Name = "btnTabAdd"
        Me.btnTabAdd.Size = New System.Drawing.Size(68, 26)
        Me.btnTabAdd.TabIndex = 260
        Me.btnTabAdd.Text = "Add Tab"
        '
        'btnTabDelete
        '
        Me.btnTabDelete.Appearance.BackColor = System.Drawing.SystemColors.ControlLight
        Me.btnTabDelete.Appearance.Options.UseBackColor = True
        Me.btnTabDelete.AppearanceDisabled.ForeColor = System.Drawing.Color.Silver
        Me.btnTabDelete.AppearanceDisabled.Options.UseForeColor = True
        Me.btnTabDelete.Location = New System.Drawing.Point(543, 94)
        Me.btnTabDelete.Name = "btnTabDelete"
        Me.btnTabDelete.Size = New System.Drawing.Size(67, 26)
        Me.btnTabDelete.TabIndex = 261
        Me.btnTabDelete.Text = "Delete Tab"
        '
        'uiBtnEditOptions
        '
        Me.uiBtnEditOptions.Appearance.BackColor = System.Drawing.SystemColors.ControlLight
        Me.uiBtnEditOptions.Appearance.Options.UseBackColor = True
        Me.uiBtnEditOptions.AppearanceDisabled.ForeColor = System.Drawing.Color.Silver
        Me.uiBtnEditOptions.AppearanceDisabled.Options.UseForeColor = True
        Me.uiBtnEditOptions.ImageOptions.Image = My.Resources.Resources.iconsettrafficlights4_16x16
        Me.uiBtnEditOptions.ImageOptions.ImageIndex = 2
        Me.uiBtnEditOptions.Location = New System.Drawing.Point(340, 20)
        Me.uiBtnEditOptions.Name = "uiBtnEditOptions"
        Me.uiBtnEditOptions.Size = New System.Drawing.Size(109, 26)
        Me.uiBtnEditOptions.TabIndex = 300
        Me.uiBtnEditOptions.Text = "Edit Tab Indicator"
        Me.uiBtnEditOptions.Visible = False
        '
        'chkCampaign
        '
        Me.chkCampaign.AutoSize = True
        Me.chkCampaign.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkCampaign.Location = New System.Drawing.Point(30, 42)
        Me.chkCampaign.Name = "chkCampaign"
        Me.chkCampaign.Size = New System.Drawing.Size(137, 17)
        Me.chkCampaign.TabIndex = 305
        Me.chkCampaign.Text = "Hide the Campaign Tab"
        Me.chkCampaign.UseVisualStyleBackColor = True
        '
        'chkMarketing
        '
        Me.chkMarketing.AutoSize = True
        Me.chkMarketing.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkMarketing.Location = New System.Drawing.Point(30, 25)
        Me.chkMarketing.Name = "chkMarketing"
        Me.chkMarketing.Size = New System.Drawing.Size(195, 17)
        Me.chkMarketing.TabIndex = 304
        Me.chkMarketing.Text = "Hide the Marketing Automation Tab"
        Me.chkMarketing.UseVisualStyleBackColor = True
        '
        'chkTimelineTab
        '
        Me.chkTimelineTab.AutoSize = True
        Me.chkTimelineTab.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkTimelineTab.Location = New System.Drawing.Point(30, 8)
        Me.chkTimelineTab.Name = "chkTimelineTab"
        Me.chkTimelineTab.Size = New System.Drawing.Size(128, 17)
        Me.chkTimelineTab.TabIndex = 303
        Me.chkTimelineTab.Text = "Hide the Timeline Tab"
        Me.chkTimelineTab.UseVisualStyleBackColor = True
        '
        'uiBtnOK
        '
        Me.uiBtnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.uiBtnOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnOK.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnOK.Location = New System.Drawing.Point(507, 17)
        Me.uiBtnOK.Name = "uiBtnOK"
        Me.uiBtnOK.Size = New System.Drawing.Size(110, 36)
        Me.uiBtnOK.TabIndex = 193
        Me.uiBtnOK.Text = "Close"
        Me.uiBtnOK.UseVisualStyleBackColor = True
        '
        'wzdTabControlAct
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(629, 371)
        Me.Controls.Add(Me.Panel3)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.Name = "wzdTabControlAct"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Tab Control Property"
        Me.Controls.SetChildIndex(Me.pnlBottonMaster, 0)
        Me.Controls.SetChildIndex(Me.Panel3, 0)
        Me.pnlBottonMaster.ResumeLayout(False)
        Me.pnlBottonMaster.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents uiBtnOK As UI.ImpactControls.iButton
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents uiBtnEditOptions As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents chkCampaign As System.Windows.Forms.CheckBox
    Friend WithEvents chkMarketing As System.Windows.Forms.CheckBox
    Friend WithEvents chkTimelineTab As System.Windows.Forms.CheckBox
    Friend WithEvents chkLarge As System.Windows.Forms.CheckBox
    Friend WithEvents uiBtnHide As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents uiBtnShow As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents uiBtnMoveDown As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents uiBtnMoveUp As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents btnTabAdd As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnTabDelete As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents SimpleButton1 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents lbVisible As System.Windows.Forms.ListBox
    Friend WithEvents lbHidden As System.Windows.Forms.ListBox
End Class
