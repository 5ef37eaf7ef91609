Imports System.Windows.Forms
Imports Gallanex.Common.Classes.CustomControls
Imports DevExpress.XtraEditors

Partial Class frmDesignerCal
    Inherits FormGallanex

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart4()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDesignerCal))
        Me.chkAllowDrop.Properties.Caption = "Change day by dropping onto the navigation calendar"
        Me.chkAllowDrop.Size = New System.Drawing.Size(285, 19)
        Me.chkAllowDrop.TabIndex = 3
        '
        'chkBolden
        '
        Me.chkBolden.Location = New System.Drawing.Point(20, 81)
        Me.chkBolden.Name = "chkBolden"
        Me.chkBolden.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkBolden.Properties.Appearance.Options.UseBackColor = True
        Me.chkBolden.Properties.Caption = "Bold dates with activities ( Slower refresh )"
        Me.chkBolden.Size = New System.Drawing.Size(231, 19)
        Me.chkBolden.TabIndex = 2
        '
        'chkSelectionStyle
        '
        Me.chkSelectionStyle.EditValue = True
        Me.chkSelectionStyle.Enabled = False
        Me.chkSelectionStyle.Location = New System.Drawing.Point(44, 90)
        Me.chkSelectionStyle.Name = "chkSelectionStyle"
        Me.chkSelectionStyle.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkSelectionStyle.Properties.Appearance.Options.UseBackColor = True
        Me.chkSelectionStyle.Properties.Caption = "Multiple days can be selected without being contigious using SHIFT, CTRL and arro" & _
            "w keys"
        Me.chkSelectionStyle.Size = New System.Drawing.Size(297, 19)
        Me.chkSelectionStyle.TabIndex = 5
        Me.chkSelectionStyle.Visible = False
        '
        'pnlGeneralMouse
        '
        Me.pnlGeneralMouse.Controls.Add(Me.chkAppointmentStopDrag)
        Me.pnlGeneralMouse.Controls.Add(Me.cboMouseDrag)
        Me.pnlGeneralMouse.Controls.Add(Me.cboMouseDoubleClick)
        Me.pnlGeneralMouse.Controls.Add(Me.chkMouseDoubleClick)
        Me.pnlGeneralMouse.Controls.Add(Me.chkMouseDrag)
        Me.pnlGeneralMouse.Location = New System.Drawing.Point(382, 134)
        Me.pnlGeneralMouse.Name = "pnlGeneralMouse"
        Me.pnlGeneralMouse.Size = New System.Drawing.Size(337, 106)
        Me.pnlGeneralMouse.TabIndex = 3
        Me.pnlGeneralMouse.Text = "Mouse Options"
        '
        'chkAppointmentStopDrag
        '
        Me.chkAppointmentStopDrag.Location = New System.Drawing.Point(20, 35)
        Me.chkAppointmentStopDrag.Name = "chkAppointmentStopDrag"
        Me.chkAppointmentStopDrag.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkAppointmentStopDrag.Properties.Appearance.Options.UseBackColor = True
        Me.chkAppointmentStopDrag.Properties.Caption = "Disable drag and drop of activities"
        Me.chkAppointmentStopDrag.Size = New System.Drawing.Size(189, 19)
        Me.chkAppointmentStopDrag.TabIndex = 18
        '
        'cboMouseDrag
        '
        Me.cboMouseDrag.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboMouseDrag.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cboMouseDrag.Location = New System.Drawing.Point(216, 76)
        Me.cboMouseDrag.Name = "cboMouseDrag"
        Me.cboMouseDrag.Size = New System.Drawing.Size(93, 21)
        Me.cboMouseDrag.TabIndex = 17
        '
        'cboMouseDoubleClick
        '
        Me.cboMouseDoubleClick.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboMouseDoubleClick.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cboMouseDoubleClick.Items.AddRange(New Object() {"call", "meeting"})
        Me.cboMouseDoubleClick.Location = New System.Drawing.Point(216, 50)
        Me.cboMouseDoubleClick.Name = "cboMouseDoubleClick"
        Me.cboMouseDoubleClick.Size = New System.Drawing.Size(93, 21)
        Me.cboMouseDoubleClick.TabIndex = 16
        '
        'chkMouseDoubleClick
        '
        Me.chkMouseDoubleClick.Location = New System.Drawing.Point(20, 58)
        Me.chkMouseDoubleClick.Name = "chkMouseDoubleClick"
        Me.chkMouseDoubleClick.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkMouseDoubleClick.Properties.Appearance.Options.UseBackColor = True
        Me.chkMouseDoubleClick.Properties.Caption = "Double clicking schedules a "
        Me.chkMouseDoubleClick.Size = New System.Drawing.Size(157, 19)
        Me.chkMouseDoubleClick.TabIndex = 1
        '
        'chkMouseDrag
        '
        Me.chkMouseDrag.Location = New System.Drawing.Point(20, 81)
        Me.chkMouseDrag.Name = "chkMouseDrag"
        Me.chkMouseDrag.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkMouseDrag.Properties.Appearance.Options.UseBackColor = True
        Me.chkMouseDrag.Properties.Caption = "Draging the mouse schedules a "
        Me.chkMouseDrag.Size = New System.Drawing.Size(178, 19)
        Me.chkMouseDrag.TabIndex = 3
        '
        'pnlTimelineScale
        '
        Me.pnlTimelineScale.Controls.Add(Me.chkAutoAdjustTimeline)
        Me.pnlTimelineScale.Controls.Add(Me.nudHeight)
        Me.pnlTimelineScale.Controls.Add(Me.grbMiddleTier)
        Me.pnlTimelineScale.Controls.Add(Me.Label47)
        Me.pnlTimelineScale.Controls.Add(Me.nudSize)
        Me.pnlTimelineScale.Controls.Add(Me.Label45)
        Me.pnlTimelineScale.Controls.Add(Me.cboTimescaleTiers)
        Me.pnlTimelineScale.Controls.Add(Me.grbTopTier)
        Me.pnlTimelineScale.Controls.Add(Me.Label46)
        Me.pnlTimelineScale.Controls.Add(Me.grbBottomTier)
        Me.pnlTimelineScale.Location = New System.Drawing.Point(20, 20)
        Me.pnlTimelineScale.Name = "pnlTimelineScale"
        Me.pnlTimelineScale.Size = New System.Drawing.Size(700, 324)
        Me.pnlTimelineScale.TabIndex = 0
        Me.pnlTimelineScale.Text = "Timeline Scale"
        '
        'chkAutoAdjustTimeline
        '
        Me.chkAutoAdjustTimeline.Location = New System.Drawing.Point(33, 45)
        Me.chkAutoAdjustTimeline.Name = "chkAutoAdjustTimeline"
        Me.chkAutoAdjustTimeline.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkAutoAdjustTimeline.Properties.Appearance.Options.UseBackColor = True
        Me.chkAutoAdjustTimeline.Properties.Caption = "Auto adjust timeline for Daily, Weekly and Monthly views. ( OFF uses settings belo" & _
            "w)"
        Me.chkAutoAdjustTimeline.Size = New System.Drawing.Size(433, 19)
        Me.chkAutoAdjustTimeline.TabIndex = 21
        '
        'nudHeight
        '
        Me.nudHeight.Location = New System.Drawing.Point(598, 73)
        Me.nudHeight.Maximum = New Decimal(New Integer() {200, 0, 0, 0})
        Me.nudHeight.Minimum = New Decimal(New Integer() {6, 0, 0, 0})
        Me.nudHeight.Name = "nudHeight"
        Me.nudHeight.Size = New System.Drawing.Size(49, 21)
        Me.nudHeight.TabIndex = 23
        Me.nudHeight.Value = New Decimal(New Integer() {40, 0, 0, 0})
        '
        'grbMiddleTier
        '
        Me.grbMiddleTier.BackColor = System.Drawing.Color.Transparent
        Me.grbMiddleTier.Controls.Add(Me.cboMiddleTierFormat)
        Me.grbMiddleTier.Controls.Add(Me.Label39)
        Me.grbMiddleTier.Controls.Add(Me.nudMiddleTierCount)
        Me.grbMiddleTier.Controls.Add(Me.Label40)
        Me.grbMiddleTier.Controls.Add(Me.Label41)
        Me.grbMiddleTier.Controls.Add(Me.cboMiddleTierInterval)
        Me.grbMiddleTier.Location = New System.Drawing.Point(96, 191)
        Me.grbMiddleTier.Name = "grbMiddleTier"
        Me.grbMiddleTier.Size = New System.Drawing.Size(565, 48)
        Me.grbMiddleTier.TabIndex = 18
        Me.grbMiddleTier.TabStop = False
        Me.grbMiddleTier.Text = "2nd - Middle Tier"
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.BackColor = System.Drawing.Color.Transparent
        Me.Label39.Location = New System.Drawing.Point(353, 22)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(45, 13)
        Me.Label39.TabIndex = 15
        Me.Label39.Text = "Format:"
        '
        'nudMiddleTierCount
        '
        Me.nudMiddleTierCount.Location = New System.Drawing.Point(270, 18)
        Me.nudMiddleTierCount.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudMiddleTierCount.Name = "nudMiddleTierCount"
        Me.nudMiddleTierCount.Size = New System.Drawing.Size(44, 21)
        Me.nudMiddleTierCount.TabIndex = 14
        Me.nudMiddleTierCount.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.BackColor = System.Drawing.Color.Transparent
        Me.Label40.Location = New System.Drawing.Point(10, 22)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(45, 13)
        Me.Label40.TabIndex = 12
        Me.Label40.Text = "Interval"
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.BackColor = System.Drawing.Color.Transparent
        Me.Label41.Location = New System.Drawing.Point(203, 22)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(58, 13)
        Me.Label41.TabIndex = 11
        Me.Label41.Text = "Frequency"
        '
        'cboMiddleTierInterval
        '
        Me.cboMiddleTierInterval.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboMiddleTierInterval.Location = New System.Drawing.Point(71, 18)
        Me.cboMiddleTierInterval.Name = "cboMiddleTierInterval"
        Me.cboMiddleTierInterval.Size = New System.Drawing.Size(97, 21)
        Me.cboMiddleTierInterval.TabIndex = 8
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.BackColor = System.Drawing.Color.Transparent
        Me.Label47.Location = New System.Drawing.Point(199, 86)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(143, 13)
        Me.Label47.TabIndex = 21
        Me.Label47.Text = "# of navigation tiers on top."
        '
        'nudSize
        '
        Me.nudSize.Location = New System.Drawing.Point(598, 100)
        Me.nudSize.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.nudSize.Minimum = New Decimal(New Integer() {25, 0, 0, 0})
        Me.nudSize.Name = "nudSize"
        Me.nudSize.Size = New System.Drawing.Size(49, 21)
        Me.nudSize.TabIndex = 3
        Me.nudSize.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'grbTopTier
        '
        Me.grbTopTier.BackColor = System.Drawing.Color.Transparent
        Me.grbTopTier.Controls.Add(Me.cboTopTierFormat)
        Me.grbTopTier.Controls.Add(Me.Label14)
        Me.grbTopTier.Controls.Add(Me.nudTopTierCount)
        Me.grbTopTier.Controls.Add(Me.Label21)
        Me.grbTopTier.Controls.Add(Me.Label37)
        Me.grbTopTier.Controls.Add(Me.cboTopTierInterval)
        Me.grbTopTier.Location = New System.Drawing.Point(96, 256)
        Me.grbTopTier.Name = "grbTopTier"
        Me.grbTopTier.Size = New System.Drawing.Size(565, 48)
        Me.grbTopTier.TabIndex = 19
        Me.grbTopTier.TabStop = False
        Me.grbTopTier.Text = "3rd - Top Tier"
        '
        'cboTopTierFormat
        '
        Me.cboTopTierFormat.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTopTierFormat.Location = New System.Drawing.Point(406, 18)
        Me.cboTopTierFormat.Name = "cboTopTierFormat"
        Me.cboTopTierFormat.Size = New System.Drawing.Size(145, 21)
        Me.cboTopTierFormat.TabIndex = 8
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Location = New System.Drawing.Point(353, 22)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(45, 13)
        Me.Label14.TabIndex = 17
        Me.Label14.Text = "Format:"
        '
        'nudTopTierCount
        '
        Me.nudTopTierCount.Location = New System.Drawing.Point(270, 18)
        Me.nudTopTierCount.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudTopTierCount.Name = "nudTopTierCount"
        Me.nudTopTierCount.Size = New System.Drawing.Size(44, 21)
        Me.nudTopTierCount.TabIndex = 16
        Me.nudTopTierCount.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.BackColor = System.Drawing.Color.Transparent
        Me.Label21.Location = New System.Drawing.Point(10, 22)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(45, 13)
        Me.Label21.TabIndex = 13
        Me.Label21.Text = "Interval"
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.BackColor = System.Drawing.Color.Transparent
        Me.Label37.Location = New System.Drawing.Point(203, 22)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(58, 13)
        Me.Label37.TabIndex = 14
        Me.Label37.Text = "Frequency"
        '
        'cboTopTierInterval
        '
        Me.cboTopTierInterval.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTopTierInterval.Location = New System.Drawing.Point(71, 18)
        Me.cboTopTierInterval.Name = "cboTopTierInterval"
        Me.cboTopTierInterval.Size = New System.Drawing.Size(97, 21)
        Me.cboTopTierInterval.TabIndex = 8
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.BackColor = System.Drawing.Color.Transparent
        Me.Label46.Location = New System.Drawing.Point(478, 78)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(100, 13)
        Me.Label46.TabIndex = 22
        Me.Label46.Text = "Row Height (pixels)"
        '
        'TabTimeLines
        '
        Me.TabTimeLines.Controls.Add(Me.pnlTimelineScale)
        Me.TabTimeLines.Controls.Add(Me.lblTmelineWarning)
        Me.TabTimeLines.Controls.Add(Me.pnlTimelineOptions)
        Me.TabTimeLines.ImageIndex = 2
        Me.TabTimeLines.Name = "TabTimeLines"
        Me.TabTimeLines.Size = New System.Drawing.Size(735, 466)
        Me.TabTimeLines.Text = "  TimeLine"
        '
        'lblTmelineWarning
        '
        Me.lblTmelineWarning.AutoSize = True
        Me.lblTmelineWarning.BackColor = System.Drawing.Color.Transparent
        Me.lblTmelineWarning.ForeColor = System.Drawing.Color.Red
        Me.lblTmelineWarning.Location = New System.Drawing.Point(201, 4)
        Me.lblTmelineWarning.Name = "lblTmelineWarning"
        Me.lblTmelineWarning.Size = New System.Drawing.Size(274, 13)
        Me.lblTmelineWarning.TabIndex = 22
        Me.lblTmelineWarning.Text = "Please open the time line view before setting is options."
        Me.lblTmelineWarning.Visible = False
        '
        'pnlTimelineOptions
        '
        Me.pnlTimelineOptions.Controls.Add(Me.UiBtnFormatTimeLineView)
        Me.pnlTimelineOptions.Controls.Add(Me.CheckBox1)
        Me.pnlTimelineOptions.Location = New System.Drawing.Point(20, 360)
        Me.pnlTimelineOptions.Name = "pnlTimelineOptions"
        Me.pnlTimelineOptions.Size = New System.Drawing.Size(700, 90)
        Me.pnlTimelineOptions.TabIndex = 1
        Me.pnlTimelineOptions.Text = "Timeline Options"
        '
        'UiBtnFormatTimeLineView
        '
        Me.UiBtnFormatTimeLineView.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UiBtnFormatTimeLineView.Location = New System.Drawing.Point(510, 34)
        Me.UiBtnFormatTimeLineView.Name = "UiBtnFormatTimeLineView"
        Me.UiBtnFormatTimeLineView.Size = New System.Drawing.Size(145, 35)
        Me.UiBtnFormatTimeLineView.TabIndex = 20
        Me.UiBtnFormatTimeLineView.Text = "Format TimeLine View"
        '
        'CheckBox1
        '
        Me.CheckBox1.Location = New System.Drawing.Point(33, 46)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.CheckBox1.Properties.Appearance.Options.UseBackColor = True
        Me.CheckBox1.Properties.Caption = "Disable drag and drop of activities"
        Me.CheckBox1.Size = New System.Drawing.Size(189, 19)
        Me.CheckBox1.TabIndex = 19
        '
        'ImageListPlusMinus
        '
        Me.ImageListPlusMinus.ImageStream = CType(resources.GetObject("ImageListPlusMinus.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageListPlusMinus.TransparentColor = System.Drawing.Color.Fuchsia
        Me.ImageListPlusMinus.Images.SetKeyName(0, "PlusSign.bmp")
        Me.ImageListPlusMinus.Images.SetKeyName(1, "MinusSign.bmp")
        '
        'XtraTabControl1
        '
        Me.XtraTabControl1.HeaderLocation = DevExpress.XtraTab.TabHeaderLocation.Top
        Me.XtraTabControl1.HeaderOrientation = DevExpress.XtraTab.TabOrientation.Horizontal
        Me.XtraTabControl1.Images = Me.ImageListTab
        Me.XtraTabControl1.Location = New System.Drawing.Point(8, 41)
        Me.XtraTabControl1.Name = "XtraTabControl1"
        Me.XtraTabControl1.SelectedTabPage = Me.TabSchedule
        Me.XtraTabControl1.Size = New System.Drawing.Size(855, 472)
        Me.XtraTabControl1.TabIndex = 213
        Me.XtraTabControl1.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.TabSchedule, Me.TabMultiColumn, Me.TabTimeLines, Me.TabGenerals, Me.TabHoliday, Me.TabStyle, Me.TabProjects})
        '
        'TabStyle
        '
        Me.TabStyle.Controls.Add(Me.pnlScheduleFontColor)
        Me.TabStyle.ImageIndex = 5
        Me.TabStyle.Name = "TabStyle"
        Me.TabStyle.Size = New System.Drawing.Size(735, 466)
        Me.TabStyle.Text = "  Style"
        '
        'TabProjects
        '
        Me.TabProjects.Controls.Add(Me.GroupControl2)
        Me.TabProjects.ImageIndex = 6
        Me.TabProjects.Name = "TabProjects"
        Me.TabProjects.Size = New System.Drawing.Size(735, 466)
        Me.TabProjects.Text = "  Project"
        '
        'DefaultLookAndFeel1
        '
        Me.DefaultLookAndFeel1.LookAndFeel.SkinName = "Office 2010 Silver"
        '
        'frmDesignerCal
        '
        Me.AcceptButton = Me.uiBtnSave
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.uiBtnCancel
        Me.ClientSize = New System.Drawing.Size(875, 576)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.PanelControl2)
        Me.Controls.Add(Me.XtraTabControl1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDesignerCal"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Calendar Options"
        CType(Me.nudBottomTierCount, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grbBottomTier.ResumeLayout(False)
        Me.grbBottomTier.PerformLayout()
        Me.TabSchedule.ResumeLayout(False)
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl1.ResumeLayout(False)
        CType(Me.chkLockFilterPanels.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowCleared.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowOutlookTasks.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkHideTimeless.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowPrivate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUseACTColors.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlScheduleDayWeek, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlScheduleDayWeek.ResumeLayout(False)
        Me.pnlScheduleDayWeek.PerformLayout()
        CType(Me.pnlScheduleWeekMonth, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlScheduleWeekMonth.ResumeLayout(False)
        Me.pnlScheduleWeekMonth.PerformLayout()
        CType(Me.UiChkHideIconAndText.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UiChkHideTime.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCompressWeenEnds.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl2.ResumeLayout(False)
        Me.pnlProjectOptions.ResumeLayout(False)
        Me.pnlProjectOptions.PerformLayout()
        CType(Me.chkProjectMasterSwitchTimeLineHide.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkProjectMasterSwitchTimeLine.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkProjectMasterSwitchCalendar.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkProjectMasterSwitch.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlScheduleFontColor, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlScheduleFontColor.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.chkUniquePanelsPosition.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.PanelControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl2.ResumeLayout(False)
        CType(Me.UiChkGradientFill.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uichkUseSuperTooltips.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabMultiColumn.ResumeLayout(False)
        CType(Me.pnlMultiColumnResourceTracking, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlMultiColumnResourceTracking.ResumeLayout(False)
        Me.pnlMultiColumnResourceTracking.PerformLayout()
        CType(Me.UiChkDisplayMultipleResources.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UiChkDisplayUnAssignedColumn.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlMultiColumnSideBySide, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlMultiColumnSideBySide.ResumeLayout(False)
        CType(Me.uiChkColumnsTaskListFilter.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uiChkColumnsOnMonthly.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabHoliday.ResumeLayout(False)
        CType(Me.pnlInvitations, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlInvitations.ResumeLayout(False)
        Me.pnlInvitations.PerformLayout()
        CType(Me.chkInvitationShow.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkInvitationStatus.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkInvitationAccept.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ChkInvitationAcceptedColor.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ChkInvitationTentativeColor.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlHolidays, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlHolidays.ResumeLayout(False)
        Me.pnlHolidays.PerformLayout()
        CType(Me.GridEX_Google, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlPopups, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlPopups.ResumeLayout(False)
        Me.pnlPopups.PerformLayout()
        CType(Me.uichkUseSuperTooltipsStanard.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uichkUseSuperTooltipsExtened.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabGenerals.ResumeLayout(False)
        CType(Me.pnlScheduleColor, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlScheduleColor.ResumeLayout(False)
        Me.pnlScheduleColor.PerformLayout()
        CType(Me.pnlGeneralWorkWeek, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlGeneralWorkWeek.ResumeLayout(False)
        Me.pnlGeneralWorkWeek.PerformLayout()
        CType(Me.chkTuesday.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkThursday.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSaturday.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSunday.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkMonday.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkFriday.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkWednesday.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlGeneralNavigation, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlGeneralNavigation.ResumeLayout(False)
        CType(Me.chkWeekNumbers.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAllowDrop.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkBolden.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSelectionStyle.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlGeneralMouse, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlGeneralMouse.ResumeLayout(False)
        CType(Me.chkAppointmentStopDrag.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkMouseDoubleClick.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkMouseDrag.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlTimelineScale, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlTimelineScale.ResumeLayout(False)
        Me.pnlTimelineScale.PerformLayout()
        CType(Me.chkAutoAdjustTimeline.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudHeight, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grbMiddleTier.ResumeLayout(False)
        Me.grbMiddleTier.PerformLayout()
        CType(Me.nudMiddleTierCount, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudSize, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grbTopTier.ResumeLayout(False)
        Me.grbTopTier.PerformLayout()
        CType(Me.nudTopTierCount, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabTimeLines.ResumeLayout(False)
        Me.TabTimeLines.PerformLayout()
        CType(Me.pnlTimelineOptions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlTimelineOptions.ResumeLayout(False)
        CType(Me.CheckBox1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.XtraTabControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.XtraTabControl1.ResumeLayout(False)
        Me.TabStyle.ResumeLayout(False)
        Me.TabProjects.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
