Imports Gallanex.Common.Classes.CustomControls
Imports Gallanex.Common.GridEx
Imports Janus.Windows.GridEX
Imports Act.Framework
Partial Class frmAboutImpact
    Inherits FormGallanex

    Private Sub InitializeComponentPart6()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAboutImpact))
        Dim GridEXActivityTypesEdit_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label10.Location = New System.Drawing.Point(124, 68)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(73, 15)
        Me.Label10.TabIndex = 155
        Me.Label10.Text = "Button Text"
        Me.cboResults8.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cboResults8.Location = New System.Drawing.Point(409, 260)
        Me.cboResults8.Name = "cboResults8"
        Me.cboResults8.Size = New System.Drawing.Size(180, 21)
        Me.cboResults8.TabIndex = 18
        Me.cboResults7.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cboResults7.Location = New System.Drawing.Point(409, 235)
        Me.cboResults7.Name = "cboResults7"
        Me.cboResults7.Size = New System.Drawing.Size(180, 21)
        Me.cboResults7.TabIndex = 18
        Me.chkOpen1.Location = New System.Drawing.Point(603, 86)
        Me.chkOpen1.Name = "chkOpen1"
        Me.chkOpen1.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkOpen1.Properties.Appearance.Options.UseBackColor = True
        Me.chkOpen1.Properties.Caption = "Open"
        Me.chkOpen1.Size = New System.Drawing.Size(52, 20)
        Me.chkOpen1.TabIndex = 4
        Me.cboResults6.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cboResults6.Location = New System.Drawing.Point(409, 210)
        Me.cboResults6.Name = "cboResults6"
        Me.cboResults6.Size = New System.Drawing.Size(180, 21)
        Me.cboResults6.TabIndex = 18
        Me.chkOpen2.Location = New System.Drawing.Point(603, 111)
        Me.chkOpen2.Name = "chkOpen2"
        Me.chkOpen2.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkOpen2.Properties.Appearance.Options.UseBackColor = True
        Me.chkOpen2.Properties.Caption = "Open"
        Me.chkOpen2.Size = New System.Drawing.Size(52, 20)
        Me.chkOpen2.TabIndex = 9
        Me.cboResults5.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cboResults5.Location = New System.Drawing.Point(409, 185)
        Me.cboResults5.Name = "cboResults5"
        Me.cboResults5.Size = New System.Drawing.Size(180, 21)
        Me.cboResults5.TabIndex = 18
        Me.cboResults4.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cboResults4.Location = New System.Drawing.Point(409, 160)
        Me.cboResults4.Name = "cboResults4"
        Me.cboResults4.Size = New System.Drawing.Size(180, 21)
        Me.cboResults4.TabIndex = 18
        Me.chkOpen3.Location = New System.Drawing.Point(603, 136)
        Me.chkOpen3.Name = "chkOpen3"
        Me.chkOpen3.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkOpen3.Properties.Appearance.Options.UseBackColor = True
        Me.chkOpen3.Properties.Caption = "Open"
        Me.chkOpen3.Size = New System.Drawing.Size(52, 20)
        Me.chkOpen3.TabIndex = 14
        Me.TabActivities.Controls.Add(Me.pnlActivites)
        Me.TabActivities.Name = "TabActivities"
        Me.TabActivities.Size = New System.Drawing.Size(695, 518)
        Me.TabActivities.Text = "   Activities     "
        Me.pnlActivites.BackColor = System.Drawing.Color.White
        Me.pnlActivites.Controls.Add(Me.chkDisableActPopup)
        Me.pnlActivites.Controls.Add(Me.btnPlaySound)
        Me.pnlActivites.Controls.Add(Me.cboPlaySound)
        Me.pnlActivites.Controls.Add(Me.chkPopUpAlarmSound)
        Me.pnlActivites.Controls.Add(Me.cboAlarmPhone3)
        Me.pnlActivites.Controls.Add(Me.cboAlarmPhone2)
        Me.pnlActivites.Controls.Add(Me.cboAlarmPhone1)
        Me.pnlActivites.Controls.Add(Me.Label22)
        Me.pnlActivites.Controls.Add(Me.chkPopUpAlarms)
        Me.pnlActivites.Controls.Add(Me.Panel68)
        Me.pnlActivites.Controls.Add(Me.GridEXActivityTypesEdit)
        Me.pnlActivites.Controls.Add(Me.Label25)
        Me.pnlActivites.Controls.Add(Me.btnActivityOptions)
        Me.pnlActivites.Controls.Add(Me.cboActivitiesEmailTemplate)
        Me.pnlActivites.Controls.Add(Me.Panel28)
        Me.pnlActivites.Controls.Add(Me.uiBtnAddDefaultFields)
        Me.pnlActivites.Controls.Add(Me.chkActivityAutoSendEmails)
        Me.pnlActivites.Controls.Add(Me.chkProjectMasterSwitch)
        Me.pnlActivites.Controls.Add(Me.cboActivityAttachedTo)
        Me.pnlActivites.Controls.Add(Me.uiChkAlwaysStartupOnToday)
        Me.pnlActivites.Controls.Add(Me.UiChkAttachCurrentContactActivity)
        Me.pnlActivites.Controls.Add(Me.uiChkRescheduleActivitiesOnTaskList)
        Me.pnlActivites.Controls.Add(Me.uiChkOnlyActiveUsers)
        Me.pnlActivites.Controls.Add(Me.cboFieldsActivitiesLastResultField)
        Me.pnlActivites.Controls.Add(Me.uiBtnActivityCalendarOptions)
        Me.pnlActivites.Controls.Add(Me.chkActivityLastResultField)
        Me.pnlActivites.Controls.Add(Me.Panel21)
        Me.pnlActivites.Controls.Add(Me.cboFieldsActivitiesLastClearedDate)
        Me.pnlActivites.Controls.Add(Me.uiBtnActivityManage)
        Me.pnlActivites.Controls.Add(Me.cboFieldsActivitiesNextActionDate)
        Me.pnlActivites.Controls.Add(Me.chkActivityLastClearedDate)
        Me.pnlActivites.Controls.Add(Me.uiBtnActivityEditLayout)
        Me.pnlActivites.Controls.Add(Me.uiBtnActivityUseEnhanced)
        Me.pnlActivites.Controls.Add(Me.UiChkTrackActivityHistory)
        Me.pnlActivites.Controls.Add(Me.chkActivityNextActionDate)
        Me.pnlActivites.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlActivites.Location = New System.Drawing.Point(0, 0)
        Me.pnlActivites.Name = "pnlActivites"
        Me.pnlActivites.Size = New System.Drawing.Size(695, 518)
        Me.pnlActivites.TabIndex = 0
        Me.chkDisableActPopup.Location = New System.Drawing.Point(40, 490)
        Me.chkDisableActPopup.Name = "chkDisableActPopup"
        Me.chkDisableActPopup.Properties.Caption = "Disable Act's popup"
        Me.chkDisableActPopup.Size = New System.Drawing.Size(237, 20)
        Me.chkDisableActPopup.TabIndex = 299
        Me.btnPlaySound.Appearance.Options.UseTextOptions = True
        Me.btnPlaySound.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.btnPlaySound.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Show
        Me.btnPlaySound.ImageOptions.Image = CType(resources.GetObject("btnPlaySound.ImageOptions.Image"), System.Drawing.Image)
        Me.btnPlaySound.ImageOptions.ImageIndex = 19
        Me.btnPlaySound.ImageOptions.ImageList = Me.imgButtons
        Me.btnPlaySound.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleRight
        Me.btnPlaySound.Location = New System.Drawing.Point(243, 461)
        Me.btnPlaySound.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnPlaySound.LookAndFeel.UseWindowsXPTheme = True
        Me.btnPlaySound.Name = "btnPlaySound"
        Me.btnPlaySound.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.btnPlaySound.Size = New System.Drawing.Size(27, 25)
        Me.btnPlaySound.TabIndex = 246
        Me.btnPlaySound.Text = "z"
        Me.cboPlaySound.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cboPlaySound.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboPlaySound.Location = New System.Drawing.Point(116, 462)
        Me.cboPlaySound.Name = "cboPlaySound"
        Me.cboPlaySound.Size = New System.Drawing.Size(125, 23)
        Me.cboPlaySound.TabIndex = 298
        Me.chkPopUpAlarmSound.Location = New System.Drawing.Point(40, 465)
        Me.chkPopUpAlarmSound.Name = "chkPopUpAlarmSound"
        Me.chkPopUpAlarmSound.Properties.Caption = "Play Sound"
        Me.chkPopUpAlarmSound.Size = New System.Drawing.Size(90, 20)
        Me.chkPopUpAlarmSound.TabIndex = 297
        Me.cboAlarmPhone3.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cboAlarmPhone3.Location = New System.Drawing.Point(490, 489)
        Me.cboAlarmPhone3.Name = "cboAlarmPhone3"
        Me.cboAlarmPhone3.Size = New System.Drawing.Size(151, 21)
        Me.cboAlarmPhone3.TabIndex = 296
        Me.cboAlarmPhone2.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cboAlarmPhone2.Location = New System.Drawing.Point(490, 466)
        Me.cboAlarmPhone2.Name = "cboAlarmPhone2"
        Me.cboAlarmPhone2.Size = New System.Drawing.Size(151, 21)
        Me.cboAlarmPhone2.TabIndex = 295
        Me.cboAlarmPhone1.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cboAlarmPhone1.Location = New System.Drawing.Point(490, 443)
        Me.cboAlarmPhone1.Name = "cboAlarmPhone1"
        Me.cboAlarmPhone1.Size = New System.Drawing.Size(151, 21)
        Me.cboAlarmPhone1.TabIndex = 294
        Me.Label22.BackColor = System.Drawing.Color.Transparent
        Me.Label22.ForeColor = System.Drawing.Color.Black
        Me.Label22.Location = New System.Drawing.Point(380, 443)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(103, 18)
        Me.Label22.TabIndex = 293
        Me.Label22.Text = "Fields on popup"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkPopUpAlarms.Location = New System.Drawing.Point(40, 441)
        Me.chkPopUpAlarms.Name = "chkPopUpAlarms"
        Me.chkPopUpAlarms.Properties.Caption = "Popup alarms"
        Me.chkPopUpAlarms.Size = New System.Drawing.Size(237, 20)
        Me.chkPopUpAlarms.TabIndex = 256
        Me.Panel68.Controls.Add(Me.Panel69)
        Me.Panel68.Controls.Add(Me.LabelControl4)
        Me.Panel68.Location = New System.Drawing.Point(20, 407)
        Me.Panel68.Name = "Panel68"
        Me.Panel68.Size = New System.Drawing.Size(680, 27)
        Me.Panel68.TabIndex = 240
        Me.Panel69.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(142, Byte), Integer), CType(CType(54, Byte), Integer))
        Me.Panel69.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel69.Location = New System.Drawing.Point(0, 25)
        Me.Panel69.Name = "Panel69"
        Me.Panel69.Size = New System.Drawing.Size(680, 2)
        Me.Panel69.TabIndex = 238
        Me.LabelControl4.Appearance.BackColor = System.Drawing.Color.White
        Me.LabelControl4.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl4.Appearance.Options.UseBackColor = True
        Me.LabelControl4.Appearance.Options.UseFont = True
        Me.LabelControl4.Location = New System.Drawing.Point(3, 3)
        Me.LabelControl4.Name = "LabelControl4"
        Me.LabelControl4.Size = New System.Drawing.Size(100, 16)
        Me.LabelControl4.TabIndex = 236
        Me.LabelControl4.Text = "Activity Alarms"
        Me.GridEXActivityTypesEdit.BorderStyle = Janus.Windows.GridEX.BorderStyle.Flat
        Me.GridEXActivityTypesEdit.ColumnAutoResize = True
        Me.GridEXActivityTypesEdit.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.[True]
        GridEXActivityTypesEdit_DesignTimeLayout.LayoutString = resources.GetString("GridEXActivityTypesEdit_DesignTimeLayout.LayoutString")
        Me.GridEXActivityTypesEdit.DesignTimeLayout = GridEXActivityTypesEdit_DesignTimeLayout
        Me.GridEXActivityTypesEdit.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.GridEXActivityTypesEdit.GridLineColor = System.Drawing.SystemColors.ActiveBorder
        Me.GridEXActivityTypesEdit.GridLines = Janus.Windows.GridEX.GridLines.Horizontal
        Me.GridEXActivityTypesEdit.GridLineStyle = Janus.Windows.GridEX.GridLineStyle.Dotted
        Me.GridEXActivityTypesEdit.GroupByBoxVisible = False
        Me.GridEXActivityTypesEdit.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
        Me.GridEXActivityTypesEdit.Location = New System.Drawing.Point(40, 53)
        Me.GridEXActivityTypesEdit.Name = "GridEXActivityTypesEdit"
        Me.GridEXActivityTypesEdit.Size = New System.Drawing.Size(250, 112)
        Me.GridEXActivityTypesEdit.TabIndex = 0
        Me.btnActivityOptions.Enabled = False
        Me.btnActivityOptions.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnActivityOptions.ImageIndex = 7
        Me.btnActivityOptions.Location = New System.Drawing.Point(409, 324)
        Me.btnActivityOptions.Name = "btnActivityOptions"
        Me.btnActivityOptions.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.btnActivityOptions.Size = New System.Drawing.Size(103, 25)
        Me.btnActivityOptions.TabIndex = 10
        Me.btnActivityOptions.Text = "Options..."
        Me.cboActivitiesEmailTemplate.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cboActivitiesEmailTemplate.Enabled = False
        Me.cboActivitiesEmailTemplate.Location = New System.Drawing.Point(490, 287)
        Me.cboActivitiesEmailTemplate.Name = "cboActivitiesEmailTemplate"
        Me.cboActivitiesEmailTemplate.Size = New System.Drawing.Size(151, 21)
        Me.cboActivitiesEmailTemplate.TabIndex = 8
        Me.cboActivitiesEmailTemplate.Visible = False
        Me.Panel28.Controls.Add(Me.Panel29)
        Me.Panel28.Controls.Add(Me.LabelControl2)
        Me.Panel28.Location = New System.Drawing.Point(23, 181)
        Me.Panel28.Name = "Panel28"
        Me.Panel28.Size = New System.Drawing.Size(680, 27)
        Me.Panel28.TabIndex = 239
        Me.Panel29.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(142, Byte), Integer), CType(CType(54, Byte), Integer))
        Me.Panel29.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel29.Location = New System.Drawing.Point(0, 25)
        Me.Panel29.Name = "Panel29"
        Me.Panel29.Size = New System.Drawing.Size(680, 2)
        Me.Panel29.TabIndex = 238
        Me.LabelControl2.Appearance.BackColor = System.Drawing.Color.White
        Me.LabelControl2.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl2.Appearance.Options.UseBackColor = True
        Me.LabelControl2.Appearance.Options.UseFont = True
        Me.LabelControl2.Location = New System.Drawing.Point(3, 3)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(104, 16)
        Me.LabelControl2.TabIndex = 236
        Me.LabelControl2.Text = "Activity Actions"
        Me.uiBtnAddDefaultFields.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnAddDefaultFields.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Show
        Me.uiBtnAddDefaultFields.ImageOptions.ImageIndex = 1
        Me.uiBtnAddDefaultFields.ImageOptions.ImageList = Me.imgButtons
        Me.uiBtnAddDefaultFields.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.uiBtnAddDefaultFields.Location = New System.Drawing.Point(546, 54)
        Me.uiBtnAddDefaultFields.LookAndFeel.SkinName = "Caramel"
        Me.uiBtnAddDefaultFields.LookAndFeel.UseDefaultLookAndFeel = False
        Me.uiBtnAddDefaultFields.LookAndFeel.UseWindowsXPTheme = True
        Me.uiBtnAddDefaultFields.Name = "uiBtnAddDefaultFields"
        Me.uiBtnAddDefaultFields.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.uiBtnAddDefaultFields.Size = New System.Drawing.Size(119, 28)
        Me.uiBtnAddDefaultFields.TabIndex = 210
        Me.uiBtnAddDefaultFields.Text = "Add Default Fields"
        Me.uiBtnAddDefaultFields.Visible = False
        Me.chkActivityAutoSendEmails.Enabled = False
        Me.chkActivityAutoSendEmails.Location = New System.Drawing.Point(490, 266)
        Me.chkActivityAutoSendEmails.Name = "chkActivityAutoSendEmails"
        Me.chkActivityAutoSendEmails.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkActivityAutoSendEmails.Properties.Appearance.Options.UseBackColor = True
        Me.chkActivityAutoSendEmails.Properties.Caption = "Automatically send emails"
        Me.chkActivityAutoSendEmails.Size = New System.Drawing.Size(147, 20)
        Me.chkActivityAutoSendEmails.TabIndex = 24
        Me.chkActivityAutoSendEmails.Visible = False
        Me.chkProjectMasterSwitch.Location = New System.Drawing.Point(40, 328)
        Me.chkProjectMasterSwitch.Name = "chkProjectMasterSwitch"
        Me.chkProjectMasterSwitch.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkProjectMasterSwitch.Properties.Appearance.Options.UseBackColor = True
        Me.chkProjectMasterSwitch.Properties.Caption = "Attach activities to custom table records."
        Me.chkProjectMasterSwitch.Size = New System.Drawing.Size(225, 20)
        Me.chkProjectMasterSwitch.TabIndex = 2
        Me.cboActivityAttachedTo.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cboActivityAttachedTo.Enabled = False
        Me.cboActivityAttachedTo.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboActivityAttachedTo.Location = New System.Drawing.Point(267, 324)
        Me.cboActivityAttachedTo.Name = "cboActivityAttachedTo"
        Me.cboActivityAttachedTo.Size = New System.Drawing.Size(132, 23)
        Me.cboActivityAttachedTo.TabIndex = 9
        Me.cboFieldsActivitiesLastResultField.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cboFieldsActivitiesLastResultField.Enabled = False
        Me.cboFieldsActivitiesLastResultField.Location = New System.Drawing.Point(230, 299)
        Me.cboFieldsActivitiesLastResultField.Name = "cboFieldsActivitiesLastResultField"
        Me.cboFieldsActivitiesLastResultField.Size = New System.Drawing.Size(169, 21)
        Me.cboFieldsActivitiesLastResultField.TabIndex = 7
        Me.uiBtnActivityCalendarOptions.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnActivityCalendarOptions.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Show
        Me.uiBtnActivityCalendarOptions.Enabled = False
        Me.uiBtnActivityCalendarOptions.ImageOptions.ImageIndex = 14
        Me.uiBtnActivityCalendarOptions.ImageOptions.ImageList = Me.imgButtons
        Me.uiBtnActivityCalendarOptions.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.uiBtnActivityCalendarOptions.Location = New System.Drawing.Point(296, 140)
        Me.uiBtnActivityCalendarOptions.LookAndFeel.UseDefaultLookAndFeel = False
        Me.uiBtnActivityCalendarOptions.LookAndFeel.UseWindowsXPTheme = True
        Me.uiBtnActivityCalendarOptions.Name = "uiBtnActivityCalendarOptions"
        Me.uiBtnActivityCalendarOptions.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.uiBtnActivityCalendarOptions.Size = New System.Drawing.Size(247, 25)
        Me.uiBtnActivityCalendarOptions.TabIndex = 4
        Me.uiBtnActivityCalendarOptions.Text = "Calendar Options"
        Me.chkActivityLastResultField.Location = New System.Drawing.Point(40, 299)
        Me.chkActivityLastResultField.Name = "chkActivityLastResultField"
        Me.chkActivityLastResultField.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkActivityLastResultField.Properties.Appearance.Options.UseBackColor = True
        Me.chkActivityLastResultField.Properties.Caption = "Track 'Last Activity Result' into"
        Me.chkActivityLastResultField.Size = New System.Drawing.Size(178, 20)
        Me.chkActivityLastResultField.TabIndex = 27
        Me.Panel21.Controls.Add(Me.Panel27)
        Me.Panel21.Controls.Add(Me.LabelControl27)
        Me.Panel21.Location = New System.Drawing.Point(20, 20)
        Me.Panel21.Name = "Panel21"
        Me.Panel21.Size = New System.Drawing.Size(680, 27)
        Me.Panel21.TabIndex = 238
        Me.Panel27.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(142, Byte), Integer), CType(CType(54, Byte), Integer))
        Me.Panel27.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel27.Location = New System.Drawing.Point(0, 25)
        Me.Panel27.Name = "Panel27"
        Me.Panel27.Size = New System.Drawing.Size(680, 2)
        Me.Panel27.TabIndex = 238
        Me.LabelControl27.Appearance.BackColor = System.Drawing.Color.White
        Me.LabelControl27.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl27.Appearance.Options.UseBackColor = True
        Me.LabelControl27.Appearance.Options.UseFont = True
        Me.LabelControl27.Location = New System.Drawing.Point(3, 3)
        Me.LabelControl27.Name = "LabelControl27"
        Me.LabelControl27.Size = New System.Drawing.Size(151, 16)
        Me.LabelControl27.TabIndex = 236
        Me.LabelControl27.Text = "Enhance Activity Forms"
        Me.cboFieldsActivitiesLastClearedDate.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cboFieldsActivitiesLastClearedDate.Enabled = False
        Me.cboFieldsActivitiesLastClearedDate.Location = New System.Drawing.Point(230, 279)
        Me.cboFieldsActivitiesLastClearedDate.Name = "cboFieldsActivitiesLastClearedDate"
        Me.cboFieldsActivitiesLastClearedDate.Size = New System.Drawing.Size(169, 21)
        Me.cboFieldsActivitiesLastClearedDate.TabIndex = 6
        Me.uiBtnActivityManage.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnActivityManage.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Show
        Me.uiBtnActivityManage.ImageOptions.ImageList = Me.imgButtons
        Me.uiBtnActivityManage.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.uiBtnActivityManage.Location = New System.Drawing.Point(297, 110)
        Me.uiBtnActivityManage.LookAndFeel.UseDefaultLookAndFeel = False
        Me.uiBtnActivityManage.LookAndFeel.UseWindowsXPTheme = True
        Me.uiBtnActivityManage.Name = "uiBtnActivityManage"
        Me.uiBtnActivityManage.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.uiBtnActivityManage.Size = New System.Drawing.Size(247, 25)
        Me.uiBtnActivityManage.TabIndex = 3
        Me.uiBtnActivityManage.Text = "Manage Activities"
        Me.cboFieldsActivitiesNextActionDate.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cboFieldsActivitiesNextActionDate.Enabled = False
        Me.cboFieldsActivitiesNextActionDate.Location = New System.Drawing.Point(230, 259)
        Me.cboFieldsActivitiesNextActionDate.Name = "cboFieldsActivitiesNextActionDate"
        Me.cboFieldsActivitiesNextActionDate.Size = New System.Drawing.Size(169, 21)
        Me.cboFieldsActivitiesNextActionDate.TabIndex = 5
        Me.chkActivityLastClearedDate.Location = New System.Drawing.Point(40, 279)
        Me.chkActivityLastClearedDate.Name = "chkActivityLastClearedDate"
        Me.chkActivityLastClearedDate.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkActivityLastClearedDate.Properties.Appearance.Options.UseBackColor = True
        Me.chkActivityLastClearedDate.Properties.Caption = "Track 'Last Cleared Date' into"
        Me.chkActivityLastClearedDate.Size = New System.Drawing.Size(171, 20)
        Me.chkActivityLastClearedDate.TabIndex = 23
        Me.uiBtnActivityEditLayout.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnActivityEditLayout.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Show
        Me.uiBtnActivityEditLayout.ImageOptions.ImageIndex = 0
        Me.uiBtnActivityEditLayout.ImageOptions.ImageList = Me.imgButtons
        Me.uiBtnActivityEditLayout.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.uiBtnActivityEditLayout.Location = New System.Drawing.Point(297, 52)
        Me.uiBtnActivityEditLayout.LookAndFeel.UseDefaultLookAndFeel = False
        Me.uiBtnActivityEditLayout.LookAndFeel.UseWindowsXPTheme = True
        Me.uiBtnActivityEditLayout.Name = "uiBtnActivityEditLayout"
        Me.uiBtnActivityEditLayout.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.uiBtnActivityEditLayout.Size = New System.Drawing.Size(247, 25)
        Me.uiBtnActivityEditLayout.TabIndex = 1
        Me.uiBtnActivityEditLayout.Text = "Edit Layout"
        Me.uiBtnActivityUseEnhanced.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnActivityUseEnhanced.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Show
        Me.uiBtnActivityUseEnhanced.ImageOptions.ImageIndex = 4
        Me.uiBtnActivityUseEnhanced.ImageOptions.ImageList = Me.imgButtons
        Me.uiBtnActivityUseEnhanced.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.uiBtnActivityUseEnhanced.Location = New System.Drawing.Point(297, 81)
        Me.uiBtnActivityUseEnhanced.LookAndFeel.UseDefaultLookAndFeel = False
        Me.uiBtnActivityUseEnhanced.LookAndFeel.UseWindowsXPTheme = True
        Me.uiBtnActivityUseEnhanced.Name = "uiBtnActivityUseEnhanced"
        Me.uiBtnActivityUseEnhanced.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.uiBtnActivityUseEnhanced.Size = New System.Drawing.Size(247, 25)
        Me.uiBtnActivityUseEnhanced.TabIndex = 2
        Me.uiBtnActivityUseEnhanced.Text = "Use Enhanced"
        Me.UiChkTrackActivityHistory.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.UiChkTrackActivityHistory.Location = New System.Drawing.Point(40, 213)
        Me.UiChkTrackActivityHistory.Name = "UiChkTrackActivityHistory"
        Me.UiChkTrackActivityHistory.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.UiChkTrackActivityHistory.Properties.Appearance.Options.UseBackColor = True
        Me.UiChkTrackActivityHistory.Properties.Caption = "Track cleared activities including extended activity fields into a new ""Activity" &
    "History"" table."
        Me.UiChkTrackActivityHistory.Size = New System.Drawing.Size(454, 20)
        Me.UiChkTrackActivityHistory.TabIndex = 127
        Me.chkActivityNextActionDate.Location = New System.Drawing.Point(40, 259)
        Me.chkActivityNextActionDate.Name = "chkActivityNextActionDate"
        Me.chkActivityNextActionDate.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkActivityNextActionDate.Properties.Appearance.Options.UseBackColor = True
        Me.chkActivityNextActionDate.Properties.Caption = "Track 'Next Action Date' into"
        Me.chkActivityNextActionDate.Size = New System.Drawing.Size(179, 20)
        Me.chkActivityNextActionDate.TabIndex = 22
        Me.TabTables.Appearance.PageClient.BackColor = System.Drawing.Color.White
        Me.TabTables.Appearance.PageClient.Options.UseBackColor = True
        Me.TabTables.Controls.Add(Me.pnlTables)
        Me.TabTables.Name = "TabTables"
        Me.TabTables.Size = New System.Drawing.Size(695, 518)
        Me.TabTables.Text = "  Tables"
        Me.pnlTables.BackColor = System.Drawing.Color.White
        Me.pnlTables.Controls.Add(Me.pictureTopLeftLogo)
        Me.pnlTables.Controls.Add(Me.btnChangeImage)
        Me.pnlTables.Controls.Add(Me.IButton4)
        Me.pnlTables.Controls.Add(Me.Label18)
        Me.pnlTables.Controls.Add(Me.uiBtnSyncPackage)
        Me.pnlTables.Controls.Add(Me.lbVisible)
        Me.pnlTables.Controls.Add(Me.Panel12)
        Me.pnlTables.Controls.Add(Me.uiChkSharePreferencesGlobal)
        Me.pnlTables.Controls.Add(Me.Label12)
        Me.pnlTables.Controls.Add(Me.txtNetWorkPathsGlobal)
        Me.pnlTables.Controls.Add(Me.Panel1)
        Me.pnlTables.Controls.Add(Me.pnlViewNames)
        Me.pnlTables.Controls.Add(Me.UiChkbxCustomRenameViews)
        Me.pnlTables.Controls.Add(Me.Label27)
        Me.pnlTables.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlTables.Location = New System.Drawing.Point(0, 0)
        Me.pnlTables.Name = "pnlTables"
        Me.pnlTables.Size = New System.Drawing.Size(695, 518)
        Me.pnlTables.TabIndex = 0
        Me.pictureTopLeftLogo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pictureTopLeftLogo.Location = New System.Drawing.Point(30, 337)
        Me.pictureTopLeftLogo.Name = "pictureTopLeftLogo"
        Me.pictureTopLeftLogo.Size = New System.Drawing.Size(200, 64)
        Me.pictureTopLeftLogo.TabIndex = 297
        Me.pictureTopLeftLogo.TabStop = False
        Me.btnChangeImage.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Show
        Me.btnChangeImage.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnChangeImage.Location = New System.Drawing.Point(30, 300)
        Me.btnChangeImage.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnChangeImage.LookAndFeel.UseWindowsXPTheme = True
        Me.btnChangeImage.Name = "btnChangeImage"
        Me.btnChangeImage.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.btnChangeImage.Size = New System.Drawing.Size(200, 29)
        Me.btnChangeImage.TabIndex = 296
        Me.btnChangeImage.Text = "Select Top Left Logo (200 x 64)"
        Me.IButton4.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.IButton4.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.IButton4.Location = New System.Drawing.Point(236, 300)
        Me.IButton4.Name = "IButton4"
        Me.IButton4.Size = New System.Drawing.Size(82, 29)
        Me.IButton4.TabIndex = 295
        Me.IButton4.Text = "Reset"
        Me.IButton4.UseVisualStyleBackColor = True
        Me.uiBtnSyncPackage.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Show
        Me.uiBtnSyncPackage.ImageOptions.ImageIndex = 0
        Me.uiBtnSyncPackage.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.uiBtnSyncPackage.Location = New System.Drawing.Point(459, 459)
        Me.uiBtnSyncPackage.LookAndFeel.UseDefaultLookAndFeel = False
        Me.uiBtnSyncPackage.LookAndFeel.UseWindowsXPTheme = True
        Me.uiBtnSyncPackage.Name = "uiBtnSyncPackage"
        Me.uiBtnSyncPackage.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.uiBtnSyncPackage.Size = New System.Drawing.Size(208, 21)
        Me.uiBtnSyncPackage.TabIndex = 200
        Me.uiBtnSyncPackage.Text = "Update synced shared preferences"
        Me.Panel12.Controls.Add(Me.Panel13)
        Me.Panel12.Controls.Add(Me.LabelControl21)
        Me.Panel12.Location = New System.Drawing.Point(23, 420)
        Me.Panel12.Name = "Panel12"
        Me.Panel12.Size = New System.Drawing.Size(680, 27)
        Me.Panel12.TabIndex = 239
        Me.Panel13.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(142, Byte), Integer), CType(CType(54, Byte), Integer))
        Me.Panel13.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel13.Location = New System.Drawing.Point(0, 25)
        Me.Panel13.Name = "Panel13"
        Me.Panel13.Size = New System.Drawing.Size(680, 2)
        Me.Panel13.TabIndex = 238
        Me.LabelControl21.Appearance.BackColor = System.Drawing.Color.White
        Me.LabelControl21.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl21.Appearance.Options.UseBackColor = True
        Me.LabelControl21.Appearance.Options.UseFont = True
        Me.LabelControl21.Location = New System.Drawing.Point(3, 3)
        Me.LabelControl21.Name = "LabelControl21"
        Me.LabelControl21.Size = New System.Drawing.Size(131, 16)
        Me.LabelControl21.TabIndex = 236
        Me.LabelControl21.Text = "Preference Location"
        Me.uiChkSharePreferencesGlobal.Location = New System.Drawing.Point(43, 459)
        Me.uiChkSharePreferencesGlobal.Name = "uiChkSharePreferencesGlobal"
        Me.uiChkSharePreferencesGlobal.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.uiChkSharePreferencesGlobal.Properties.Appearance.Options.UseBackColor = True
        Me.uiChkSharePreferencesGlobal.Properties.Caption = "Share Preferences across the network"
        Me.uiChkSharePreferencesGlobal.Size = New System.Drawing.Size(205, 20)
        Me.uiChkSharePreferencesGlobal.TabIndex = 165
        Me.txtNetWorkPathsGlobal.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtNetWorkPathsGlobal.BackColor = System.Drawing.Color.White
        Me.txtNetWorkPathsGlobal.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtNetWorkPathsGlobal.Location = New System.Drawing.Point(61, 487)
        Me.txtNetWorkPathsGlobal.Multiline = True
        Me.txtNetWorkPathsGlobal.Name = "txtNetWorkPathsGlobal"
        Me.txtNetWorkPathsGlobal.ReadOnly = True
        Me.txtNetWorkPathsGlobal.Size = New System.Drawing.Size(702, 21)
        Me.txtNetWorkPathsGlobal.TabIndex = 164
        Me.btnSolutions.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnSolutions.ImageIndex = 7
        Me.btnSolutions.Location = New System.Drawing.Point(17, 413)
        Me.btnSolutions.Name = "btnSolutions"
        Me.btnSolutions.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.btnSolutions.Size = New System.Drawing.Size(115, 29)
        Me.btnSolutions.TabIndex = 12
        Me.btnSolutions.Text = "Solutions"
        Me.btnSolutions.Visible = False
        Me.btnTablesDesktop.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnTablesDesktop.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Show
        Me.btnTablesDesktop.Enabled = False
        Me.btnTablesDesktop.ImageOptions.ImageList = Me.imgMenu
        Me.btnTablesDesktop.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnTablesDesktop.Location = New System.Drawing.Point(148, 23)
        Me.btnTablesDesktop.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnTablesDesktop.LookAndFeel.UseWindowsXPTheme = True
        Me.btnTablesDesktop.Name = "btnTablesDesktop"
        Me.btnTablesDesktop.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.btnTablesDesktop.Size = New System.Drawing.Size(244, 30)
        Me.btnTablesDesktop.TabIndex = 201
        Me.btnTablesDesktop.Text = "Create a stand-alone view outside of ACT!"
        Me.btnTablesDesktop.Visible = False
        Me.btnModuleDesktop.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnModuleDesktop.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Show
        Me.btnModuleDesktop.ImageOptions.ImageIndex = 0
        Me.btnModuleDesktop.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnModuleDesktop.Location = New System.Drawing.Point(416, 26)
        Me.btnModuleDesktop.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnModuleDesktop.LookAndFeel.UseWindowsXPTheme = True
        Me.btnModuleDesktop.Name = "btnModuleDesktop"
        Me.btnModuleDesktop.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.btnModuleDesktop.Size = New System.Drawing.Size(81, 30)
        Me.btnModuleDesktop.TabIndex = 199
        Me.btnModuleDesktop.Text = "Create a stand-alone view outside of ACT!"
        Me.btnModuleDesktop.Visible = False
        Me.TabAbout.Appearance.HeaderActive.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(142, Byte), Integer), CType(CType(54, Byte), Integer))
        Me.TabAbout.Appearance.HeaderActive.BackColor2 = System.Drawing.Color.White
        Me.TabAbout.Appearance.HeaderActive.Options.UseBackColor = True
        Me.TabAbout.Controls.Add(Me.pnlAbout)
        Me.TabAbout.Name = "TabAbout"
        Me.TabAbout.Size = New System.Drawing.Size(695, 518)
        Me.TabAbout.Text = "   About"
        Me.pnlAbout.BackColor = System.Drawing.Color.White
        Me.pnlAbout.Controls.Add(Me.uiCboLargeObjectHeapCompactionMode)
        Me.pnlAbout.Controls.Add(Me.uicboGCLatencyMode)
        Me.pnlAbout.Controls.Add(Me.lblGCTime)
        Me.pnlAbout.Controls.Add(Me.chkGC)
        Me.pnlAbout.Controls.Add(Me.uiTrackGC)
        Me.pnlAbout.Controls.Add(Me.Panel4)
        Me.pnlAbout.Controls.Add(Me.btnLoadedAssemblies)
        Me.pnlAbout.Controls.Add(Me.Panel10)
        Me.pnlAbout.Controls.Add(Me.uibtnDiagnosticsSettings)
        Me.pnlAbout.Controls.Add(Me.pnlHeader)
        Me.pnlAbout.Controls.Add(Me.uiBtnAdminPanel)
        Me.pnlAbout.Controls.Add(Me.Label14)
        Me.pnlAbout.Controls.Add(Me.LinkLabel5)
        Me.pnlAbout.Controls.Add(Me.Label6)
        Me.pnlAbout.Controls.Add(Me.lblSerialNumber)
        Me.pnlAbout.Controls.Add(Me.lnkRegistration)
        Me.pnlAbout.Controls.Add(Me.lblemail)
        Me.pnlAbout.Controls.Add(Me.lblServer)
        Me.pnlAbout.Controls.Add(Me.btnDeactivate)
        Me.pnlAbout.Controls.Add(Me.lblContact)
        Me.pnlAbout.Controls.Add(Me.btnActivate)
        Me.pnlAbout.Controls.Add(Me.lblOSVerions)
        Me.pnlAbout.Controls.Add(Me.Label7)
        Me.pnlAbout.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlAbout.Location = New System.Drawing.Point(0, 0)
        Me.pnlAbout.Name = "pnlAbout"
        Me.pnlAbout.Size = New System.Drawing.Size(695, 518)
        Me.pnlAbout.TabIndex = 234
        Me.uiCboLargeObjectHeapCompactionMode.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.uiCboLargeObjectHeapCompactionMode.Enabled = False
        Me.uiCboLargeObjectHeapCompactionMode.Location = New System.Drawing.Point(315, 457)
        Me.uiCboLargeObjectHeapCompactionMode.Name = "uiCboLargeObjectHeapCompactionMode"
        Me.uiCboLargeObjectHeapCompactionMode.Size = New System.Drawing.Size(169, 21)
        Me.uiCboLargeObjectHeapCompactionMode.TabIndex = 250
        Me.uiCboLargeObjectHeapCompactionMode.Visible = False
        Me.uicboGCLatencyMode.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.uicboGCLatencyMode.Enabled = False
        Me.uicboGCLatencyMode.Location = New System.Drawing.Point(139, 458)
        Me.uicboGCLatencyMode.Name = "uicboGCLatencyMode"
        Me.uicboGCLatencyMode.Size = New System.Drawing.Size(169, 21)
        Me.uicboGCLatencyMode.TabIndex = 249
        Me.uicboGCLatencyMode.Visible = False
        Me.lblGCTime.BackColor = System.Drawing.Color.Transparent
        Me.lblGCTime.ForeColor = System.Drawing.Color.Gray
        Me.lblGCTime.Location = New System.Drawing.Point(59, 482)
        Me.lblGCTime.Name = "lblGCTime"
        Me.lblGCTime.Size = New System.Drawing.Size(74, 18)
        Me.lblGCTime.TabIndex = 248
        Me.lblGCTime.Text = "15 Minutes"
        Me.lblGCTime.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblGCTime.Visible = False
        Me.chkGC.Location = New System.Drawing.Point(46, 457)
        Me.chkGC.Name = "chkGC"
        Me.chkGC.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkGC.Properties.Appearance.Options.UseBackColor = True
        Me.chkGC.Properties.Caption = "Idle Timer"
        Me.chkGC.Size = New System.Drawing.Size(85, 20)
        Me.chkGC.TabIndex = 246
        Me.chkGC.Visible = False
        Me.uiTrackGC.BackColor = System.Drawing.Color.Transparent
        Me.uiTrackGC.Location = New System.Drawing.Point(139, 481)
        Me.uiTrackGC.Maximum = 60
        Me.uiTrackGC.Minimum = 5
        Me.uiTrackGC.Name = "uiTrackGC"
        Me.uiTrackGC.Size = New System.Drawing.Size(345, 25)
        Me.uiTrackGC.SmallChange = 5
        Me.uiTrackGC.TabIndex = 247
        Me.uiTrackGC.TickStyle = System.Windows.Forms.TickStyle.None
        Me.uiTrackGC.Value = 15
        Me.uiTrackGC.Visible = False
        Me.Panel4.Controls.Add(Me.Panel8)
        Me.Panel4.Controls.Add(Me.LabelControl26)
        Me.Panel4.Location = New System.Drawing.Point(20, 323)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(680, 27)
        Me.Panel4.TabIndex = 239
        Me.Panel8.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(142, Byte), Integer), CType(CType(54, Byte), Integer))
        Me.Panel8.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel8.Location = New System.Drawing.Point(0, 25)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(680, 2)
        Me.Panel8.TabIndex = 238
        Me.LabelControl26.Appearance.BackColor = System.Drawing.Color.White
        Me.LabelControl26.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl26.Appearance.Options.UseBackColor = True
        Me.LabelControl26.Appearance.Options.UseFont = True
        Me.LabelControl26.Location = New System.Drawing.Point(3, 3)
        Me.LabelControl26.Name = "LabelControl26"
        Me.LabelControl26.Size = New System.Drawing.Size(135, 16)
        Me.LabelControl26.TabIndex = 236
        Me.LabelControl26.Text = "Product Registration"
        Me.btnLoadedAssemblies.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnLoadedAssemblies.ImageIndex = 7
        Me.btnLoadedAssemblies.Location = New System.Drawing.Point(523, 415)
        Me.btnLoadedAssemblies.Name = "btnLoadedAssemblies"
        Me.btnLoadedAssemblies.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.btnLoadedAssemblies.Size = New System.Drawing.Size(160, 37)
        Me.btnLoadedAssemblies.TabIndex = 3
        Me.btnLoadedAssemblies.Text = "Open Diagnostics"
        Me.Panel10.Controls.Add(Me.Panel20)
        Me.Panel10.Controls.Add(Me.LabelControl25)
        Me.Panel10.Location = New System.Drawing.Point(20, 169)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Size = New System.Drawing.Size(680, 27)
        Me.Panel10.TabIndex = 238
        Me.Panel20.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(142, Byte), Integer), CType(CType(54, Byte), Integer))
        Me.Panel20.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel20.Location = New System.Drawing.Point(0, 25)
        Me.Panel20.Name = "Panel20"
        Me.Panel20.Size = New System.Drawing.Size(680, 2)
        Me.Panel20.TabIndex = 238
        Me.LabelControl25.Appearance.BackColor = System.Drawing.Color.White
        Me.LabelControl25.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl25.Appearance.Options.UseBackColor = True
        Me.LabelControl25.Appearance.Options.UseFont = True
        Me.LabelControl25.Location = New System.Drawing.Point(3, 3)
        Me.LabelControl25.Name = "LabelControl25"
        Me.LabelControl25.Size = New System.Drawing.Size(122, 16)
        Me.LabelControl25.TabIndex = 236
        Me.LabelControl25.Text = "Product Activation"
        Me.uibtnDiagnosticsSettings.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uibtnDiagnosticsSettings.ImageIndex = 0
        Me.uibtnDiagnosticsSettings.Location = New System.Drawing.Point(523, 462)
        Me.uibtnDiagnosticsSettings.Name = "uibtnDiagnosticsSettings"
        Me.uibtnDiagnosticsSettings.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.uibtnDiagnosticsSettings.Size = New System.Drawing.Size(160, 37)
        Me.uibtnDiagnosticsSettings.TabIndex = 4
        Me.uibtnDiagnosticsSettings.Text = "Open Settings"
        Me.pnlHeader.BackColor = System.Drawing.Color.White
        Me.pnlHeader.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlHeader.Controls.Add(Me.picCloudRight)
        Me.pnlHeader.Controls.Add(Me.picCloudLeft)
        Me.pnlHeader.Controls.Add(Me.lblProductNameBody)
        Me.pnlHeader.Controls.Add(Me.lblImpactVersion)
        Me.pnlHeader.Controls.Add(Me.Linkbuild)
        Me.pnlHeader.Controls.Add(Me.blbCloud)
        Me.pnlHeader.Location = New System.Drawing.Point(23, 22)
        Me.pnlHeader.Name = "pnlHeader"
        Me.pnlHeader.Size = New System.Drawing.Size(677, 125)
        Me.pnlHeader.TabIndex = 213
        Me.picCloudRight.Image = CType(resources.GetObject("picCloudRight.Image"), System.Drawing.Image)
        Me.picCloudRight.Location = New System.Drawing.Point(519, 92)
        Me.picCloudRight.Name = "picCloudRight"
        Me.picCloudRight.Size = New System.Drawing.Size(32, 32)
        Me.picCloudRight.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picCloudRight.TabIndex = 2122
        Me.picCloudRight.TabStop = False
        Me.picCloudLeft.Image = CType(resources.GetObject("picCloudLeft.Image"), System.Drawing.Image)
        Me.picCloudLeft.Location = New System.Drawing.Point(128, 95)
        Me.picCloudLeft.Name = "picCloudLeft"
        Me.picCloudLeft.Size = New System.Drawing.Size(28, 22)
    End Sub

End Class
