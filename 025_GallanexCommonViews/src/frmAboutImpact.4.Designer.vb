Partial Class frmAboutImpact
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart4()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAboutImpact))
        Me.UiBtnMathEdit.Location = New System.Drawing.Point(146, 35)
        Me.UiBtnMathEdit.Name = "UiBtnMathEdit"
        Me.UiBtnMathEdit.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.UiBtnMathEdit.ShowArrowButton = False
        Me.UiBtnMathEdit.Size = New System.Drawing.Size(120, 30)
        Me.UiBtnMathEdit.TabIndex = 1
        Me.UiBtnMathEdit.Text = "Modify Formula"
        Me.UiBtnMathColors.ImageList = Me.imgButtons
        Me.UiBtnMathColors.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.UiBtnMathColors.Location = New System.Drawing.Point(411, 35)
        Me.UiBtnMathColors.Name = "UiBtnMathColors"
        Me.UiBtnMathColors.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.UiBtnMathColors.ShowArrowButton = False
        Me.UiBtnMathColors.Size = New System.Drawing.Size(120, 30)
        Me.UiBtnMathColors.TabIndex = 4
        Me.UiBtnMathColors.Text = "Formula Colors"
        Me.UiBtnMathNew.ImageIndex = 0
        Me.UiBtnMathNew.ImageList = Me.imgButtons
        Me.UiBtnMathNew.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.UiBtnMathNew.Location = New System.Drawing.Point(20, 35)
        Me.UiBtnMathNew.Name = "UiBtnMathNew"
        Me.UiBtnMathNew.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.UiBtnMathNew.ShowArrowButton = False
        Me.UiBtnMathNew.Size = New System.Drawing.Size(120, 30)
        Me.UiBtnMathNew.TabIndex = 0
        Me.UiBtnMathNew.Text = "Create Formula"
        Me.UiBtnMathDelete.Enabled = False
        Me.UiBtnMathDelete.ImageIndex = 2
        Me.UiBtnMathDelete.ImageList = Me.imgButtons
        Me.UiBtnMathDelete.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.UiBtnMathDelete.Location = New System.Drawing.Point(272, 35)
        Me.UiBtnMathDelete.Name = "UiBtnMathDelete"
        Me.UiBtnMathDelete.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.UiBtnMathDelete.ShowArrowButton = False
        Me.UiBtnMathDelete.Size = New System.Drawing.Size(120, 30)
        Me.UiBtnMathDelete.TabIndex = 2
        Me.UiBtnMathDelete.Text = "Remove Formula"
        Me.TabNavBar.Controls.Add(Me.GroupControl4)
        Me.TabNavBar.Controls.Add(Me.GroupControl5)
        Me.TabNavBar.Controls.Add(Me.pnlNavBarGeocoding)
        Me.TabNavBar.ImageIndex = 7
        Me.TabNavBar.Name = "TabNavBar"
        Me.TabNavBar.Size = New System.Drawing.Size(734, 525)
        Me.TabNavBar.Text = "   Nav Bar"
        Me.GroupControl4.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupControl4.Controls.Add(Me.LabelControl5)
        Me.GroupControl4.Controls.Add(Me.cboGeocodeDefault)
        Me.GroupControl4.Controls.Add(Me.cboRadiusDistanceType)
        Me.GroupControl4.Location = New System.Drawing.Point(20, 367)
        Me.GroupControl4.Name = "GroupControl4"
        Me.GroupControl4.Size = New System.Drawing.Size(707, 129)
        Me.GroupControl4.TabIndex = 220
        Me.GroupControl4.Text = "My GeoCode Location"
        Me.LabelControl5.Location = New System.Drawing.Point(21, 39)
        Me.LabelControl5.Name = "LabelControl5"
        Me.LabelControl5.Size = New System.Drawing.Size(333, 13)
        Me.LabelControl5.TabIndex = 222
        Me.LabelControl5.Text = "Select your default location to use when adding new contact records."
        Me.cboGeocodeDefault.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboGeocodeDefault.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cboGeocodeDefault.FormattingEnabled = True
        Me.cboGeocodeDefault.Items.AddRange(New Object() {"Do not attach contact's company", "Attach only the primary company", "Attach alll companies the contact is attached to"})
        Me.cboGeocodeDefault.Location = New System.Drawing.Point(21, 61)
        Me.cboGeocodeDefault.Name = "cboGeocodeDefault"
        Me.cboGeocodeDefault.Size = New System.Drawing.Size(328, 21)
        Me.cboGeocodeDefault.TabIndex = 219
        Me.cboRadiusDistanceType.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboRadiusDistanceType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboRadiusDistanceType.Enabled = False
        Me.cboRadiusDistanceType.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cboRadiusDistanceType.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboRadiusDistanceType.FormattingEnabled = True
        Me.cboRadiusDistanceType.Items.AddRange(New Object() {"Miles", "Kilometers"})
        Me.cboRadiusDistanceType.Location = New System.Drawing.Point(402, 58)
        Me.cboRadiusDistanceType.Name = "cboRadiusDistanceType"
        Me.cboRadiusDistanceType.Size = New System.Drawing.Size(146, 24)
        Me.cboRadiusDistanceType.TabIndex = 218
        Me.GroupControl5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupControl5.Controls.Add(Me.chkDetailTabsEnhanced)
        Me.GroupControl5.Controls.Add(Me.LabelControl4)
        Me.GroupControl5.Controls.Add(Me.chkNavBarEnhanced)
        Me.GroupControl5.Location = New System.Drawing.Point(20, 20)
        Me.GroupControl5.Name = "GroupControl5"
        Me.GroupControl5.Size = New System.Drawing.Size(707, 84)
        Me.GroupControl5.TabIndex = 5
        Me.GroupControl5.Text = "Custom Views"
        Me.chkDetailTabsEnhanced.Location = New System.Drawing.Point(273, 35)
        Me.chkDetailTabsEnhanced.Name = "chkDetailTabsEnhanced"
        Me.chkDetailTabsEnhanced.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkDetailTabsEnhanced.Properties.Appearance.Options.UseBackColor = True
        Me.chkDetailTabsEnhanced.Properties.Caption = "Enhance the details tabs with images."
        Me.chkDetailTabsEnhanced.Size = New System.Drawing.Size(251, 19)
        Me.chkDetailTabsEnhanced.TabIndex = 219
        Me.LabelControl4.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.LabelControl4.Location = New System.Drawing.Point(43, 60)
        Me.LabelControl4.Name = "LabelControl4"
        Me.LabelControl4.Size = New System.Drawing.Size(560, 13)
        Me.LabelControl4.TabIndex = 218
        Me.LabelControl4.Text = "Navigation bar enhancements include: Previous, Favorite and Radius (Geocoding) lo" & _
            "okup features."
        Me.chkNavBarEnhanced.Location = New System.Drawing.Point(20, 35)
        Me.chkNavBarEnhanced.Name = "chkNavBarEnhanced"
        Me.chkNavBarEnhanced.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkNavBarEnhanced.Properties.Appearance.Options.UseBackColor = True
        Me.chkNavBarEnhanced.Properties.Caption = "Enhance the Navigation Bar."
        Me.chkNavBarEnhanced.Size = New System.Drawing.Size(172, 19)
        Me.chkNavBarEnhanced.TabIndex = 3
        Me.pnlNavBarGeocoding.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlNavBarGeocoding.Controls.Add(Me.btnGeocodeUpdateALL)
        Me.pnlNavBarGeocoding.Controls.Add(Me.LabelControl7)
        Me.pnlNavBarGeocoding.Controls.Add(Me.cboGeocodeInstall)
        Me.pnlNavBarGeocoding.Controls.Add(Me.lblGeoCodeheader)
        Me.pnlNavBarGeocoding.Controls.Add(Me.btnGeocodeAddFields)
        Me.pnlNavBarGeocoding.Controls.Add(Me.LabelControl3)
        Me.pnlNavBarGeocoding.Controls.Add(Me.btnGeocodeUpdate)
        Me.pnlNavBarGeocoding.Controls.Add(Me.LabelControl1)
        Me.pnlNavBarGeocoding.Controls.Add(Me.Label8)
        Me.pnlNavBarGeocoding.Enabled = False
        Me.pnlNavBarGeocoding.Location = New System.Drawing.Point(20, 126)
        Me.pnlNavBarGeocoding.Name = "pnlNavBarGeocoding"
        Me.pnlNavBarGeocoding.Size = New System.Drawing.Size(707, 221)
        Me.pnlNavBarGeocoding.TabIndex = 4
        Me.pnlNavBarGeocoding.Text = "Geocoding Options"
        Me.btnGeocodeUpdateALL.Enabled = False
        Me.btnGeocodeUpdateALL.ImageIndex = 10
        Me.btnGeocodeUpdateALL.ImageList = Me.imgButtons
        Me.btnGeocodeUpdateALL.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnGeocodeUpdateALL.Location = New System.Drawing.Point(559, 168)
        Me.btnGeocodeUpdateALL.LookAndFeel.SkinName = "Caramel"
        Me.btnGeocodeUpdateALL.Name = "btnGeocodeUpdateALL"
        Me.btnGeocodeUpdateALL.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.btnGeocodeUpdateALL.ShowArrowButton = False
        Me.btnGeocodeUpdateALL.Size = New System.Drawing.Size(134, 40)
        Me.btnGeocodeUpdateALL.TabIndex = 222
        Me.btnGeocodeUpdateALL.Text = "Install ALL"
        Me.LabelControl7.Location = New System.Drawing.Point(216, 102)
        Me.LabelControl7.Name = "LabelControl7"
        Me.LabelControl7.Size = New System.Drawing.Size(453, 13)
        Me.LabelControl7.TabIndex = 221
        Me.LabelControl7.Text = "Longitude, Latitude and Universal Time Coordinate which are required for the Radi" & _
            "us features."
        Me.cboGeocodeInstall.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboGeocodeInstall.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cboGeocodeInstall.FormattingEnabled = True
        Me.cboGeocodeInstall.Items.AddRange(New Object() {"Do not attach contact's company", "Attach only the primary company", "Attach alll companies the contact is attached to"})
        Me.cboGeocodeInstall.Location = New System.Drawing.Point(216, 168)
        Me.cboGeocodeInstall.Name = "cboGeocodeInstall"
        Me.cboGeocodeInstall.Size = New System.Drawing.Size(332, 21)
        Me.cboGeocodeInstall.TabIndex = 220
        Me.lblGeoCodeheader.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.lblGeoCodeheader.Location = New System.Drawing.Point(176, 80)
        Me.lblGeoCodeheader.Name = "lblGeoCodeheader"
        Me.lblGeoCodeheader.Size = New System.Drawing.Size(426, 13)
        Me.lblGeoCodeheader.TabIndex = 217
        Me.lblGeoCodeheader.Text = "STEP 1 : Add three fields to your contact table."
        Me.btnGeocodeAddFields.ImageIndex = 10
        Me.btnGeocodeAddFields.ImageList = Me.imgButtons
        Me.btnGeocodeAddFields.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnGeocodeAddFields.Location = New System.Drawing.Point(21, 80)
        Me.btnGeocodeAddFields.Name = "btnGeocodeAddFields"
        Me.btnGeocodeAddFields.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.btnGeocodeAddFields.ShowArrowButton = False
        Me.btnGeocodeAddFields.Size = New System.Drawing.Size(141, 40)
        Me.btnGeocodeAddFields.TabIndex = 216
        Me.btnGeocodeAddFields.Text = "Step 1: Install Fields"
        Me.LabelControl3.Location = New System.Drawing.Point(176, 150)
        Me.LabelControl3.Name = "LabelControl3"
        Me.LabelControl3.Size = New System.Drawing.Size(432, 13)
        Me.LabelControl3.TabIndex = 212
        Me.LabelControl3.Text = "STEP 2 : Populate contacts record with geocoding information for this geographic l" & _
            "ocation."
        Me.btnGeocodeUpdate.ImageIndex = 10
        Me.btnGeocodeUpdate.ImageList = Me.imgButtons
        Me.btnGeocodeUpdate.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnGeocodeUpdate.Location = New System.Drawing.Point(21, 150)
        Me.btnGeocodeUpdate.Name = "btnGeocodeUpdate"
        Me.btnGeocodeUpdate.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.btnGeocodeUpdate.ShowArrowButton = False
        Me.btnGeocodeUpdate.Size = New System.Drawing.Size(141, 40)
        Me.btnGeocodeUpdate.TabIndex = 211
        Me.btnGeocodeUpdate.Text = "Step 2 : Install Data"
        Me.LabelControl1.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.LabelControl1.Location = New System.Drawing.Point(220, 36)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(382, 13)
        Me.LabelControl1.TabIndex = 207
        Me.LabelControl1.Text = "Click the 'Download from Web"" to install additional countries. "
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(20, 36)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(194, 13)
        Me.Label8.TabIndex = 184
        Me.Label8.Text = "Radius / GeoCoding files installed"
        Me.TabOther.Controls.Add(Me.pnlAutoRefresh)
        Me.TabOther.Controls.Add(Me.pnlReportListOptions)
        Me.TabOther.Controls.Add(Me.pnlMiscOptions)
        Me.TabOther.Controls.Add(Me.pnlOpportunityOptions)
        Me.TabOther.Controls.Add(Me.pnlCalendarAndTaskOptions)
        Me.TabOther.Controls.Add(Me.pnlStartUp)
        Me.TabOther.Controls.Add(Me.GroupControl1)
        Me.TabOther.ImageIndex = 6
        Me.TabOther.Name = "TabOther"
        Me.TabOther.Size = New System.Drawing.Size(734, 525)
        Me.TabOther.Text = "  Other"
        Me.pnlAutoRefresh.Controls.Add(Me.lblTimerInterval)
        Me.pnlAutoRefresh.Controls.Add(Me.chkAutoRefresh)
        Me.pnlAutoRefresh.Controls.Add(Me.uitbarTimerInterval)
        Me.pnlAutoRefresh.Location = New System.Drawing.Point(365, 430)
        Me.pnlAutoRefresh.Name = "pnlAutoRefresh"
        Me.pnlAutoRefresh.Size = New System.Drawing.Size(362, 66)
        Me.pnlAutoRefresh.TabIndex = 5
        Me.pnlAutoRefresh.Text = "Auto Refresh"
        Me.pnlReportListOptions.Controls.Add(Me.cboRunReportMode)
        Me.pnlReportListOptions.Controls.Add(Me.Label11)
        Me.pnlReportListOptions.Controls.Add(Me.UiChkUseCategory)
        Me.pnlReportListOptions.Controls.Add(Me.cboReportViewStyle)
        Me.pnlReportListOptions.Location = New System.Drawing.Point(20, 407)
        Me.pnlReportListOptions.Name = "pnlReportListOptions"
        Me.pnlReportListOptions.Size = New System.Drawing.Size(326, 89)
        Me.pnlReportListOptions.TabIndex = 4
        Me.pnlReportListOptions.Text = "Report Options"
        Me.cboRunReportMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboRunReportMode.FormattingEnabled = True
        Me.cboRunReportMode.Location = New System.Drawing.Point(121, 60)
        Me.cboRunReportMode.Name = "cboRunReportMode"
        Me.cboRunReportMode.Size = New System.Drawing.Size(189, 21)
        Me.cboRunReportMode.TabIndex = 133
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Location = New System.Drawing.Point(49, 63)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(69, 13)
        Me.Label11.TabIndex = 132
        Me.Label11.Text = "Run Report :"
        Me.pnlMiscOptions.Controls.Add(Me.UiChkbxCanUsersCustomizeColumnCaptions)
        Me.pnlMiscOptions.Controls.Add(Me.UiChkTouchScroll)
        Me.pnlMiscOptions.Controls.Add(Me.UiChkbxSpelling)
        Me.pnlMiscOptions.Controls.Add(Me.UiChkbxEmailButtonSwitch)
        Me.pnlMiscOptions.Controls.Add(Me.UiChkBigEasySwitch)
        Me.pnlMiscOptions.Controls.Add(Me.UiChkbxPhoneButtonSwitch)
        Me.pnlMiscOptions.Location = New System.Drawing.Point(365, 267)
        Me.pnlMiscOptions.Name = "pnlMiscOptions"
        Me.pnlMiscOptions.Size = New System.Drawing.Size(362, 151)
        Me.pnlMiscOptions.TabIndex = 3
        Me.pnlMiscOptions.Text = "Misc. Options"
        Me.UiChkbxCanUsersCustomizeColumnCaptions.Location = New System.Drawing.Point(20, 104)
        Me.UiChkbxCanUsersCustomizeColumnCaptions.Name = "UiChkbxCanUsersCustomizeColumnCaptions"
        Me.UiChkbxCanUsersCustomizeColumnCaptions.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.UiChkbxCanUsersCustomizeColumnCaptions.Properties.Appearance.Options.UseBackColor = True
        Me.UiChkbxCanUsersCustomizeColumnCaptions.Properties.Caption = "Allow users to customize the column captions ( requires restart)"
        Me.UiChkbxCanUsersCustomizeColumnCaptions.Size = New System.Drawing.Size(337, 19)
        Me.UiChkbxCanUsersCustomizeColumnCaptions.TabIndex = 5
        Me.UiChkTouchScroll.Location = New System.Drawing.Point(20, 126)
        Me.UiChkTouchScroll.Name = "UiChkTouchScroll"
        Me.UiChkTouchScroll.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.UiChkTouchScroll.Properties.Appearance.Options.UseBackColor = True
        Me.UiChkTouchScroll.Properties.Caption = "Touch Scroll ( Windows 8 )"
        Me.UiChkTouchScroll.Size = New System.Drawing.Size(163, 19)
        Me.UiChkTouchScroll.TabIndex = 4
        Me.UiChkTouchScroll.TabStop = False
        Me.UiChkbxSpelling.Enabled = False
        Me.UiChkbxSpelling.Location = New System.Drawing.Point(187, 126)
        Me.UiChkbxSpelling.Name = "UiChkbxSpelling"
        Me.UiChkbxSpelling.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.UiChkbxSpelling.Properties.Appearance.Options.UseBackColor = True
        Me.UiChkbxSpelling.Properties.Caption = "Spelling - Auto correct"
        Me.UiChkbxSpelling.Size = New System.Drawing.Size(132, 19)
        Me.UiChkbxSpelling.TabIndex = 3
        Me.UiChkbxSpelling.TabStop = False
        Me.UiChkbxSpelling.Visible = False
        Me.pnlOpportunityOptions.Controls.Add(Me.LabelControl6)
        Me.pnlOpportunityOptions.Controls.Add(Me.txtProductName)
        Me.pnlOpportunityOptions.Controls.Add(Me.chkOpportunityEnhanceProductList)
        Me.pnlOpportunityOptions.Controls.Add(Me.cboFieldsOppOptions)
        Me.pnlOpportunityOptions.Controls.Add(Me.UiChkSeriesMasterDocument)
        Me.pnlOpportunityOptions.Controls.Add(Me.UiChkAttachCurrentContact)
        Me.pnlOpportunityOptions.Controls.Add(Me.UiChkSeriesMaster)
        Me.pnlOpportunityOptions.Location = New System.Drawing.Point(365, 127)
        Me.pnlOpportunityOptions.Name = "pnlOpportunityOptions"
        Me.pnlOpportunityOptions.Size = New System.Drawing.Size(362, 131)
        Me.pnlOpportunityOptions.TabIndex = 2
        Me.pnlOpportunityOptions.Text = "Opportunity Options ( Requires Restart )"
        Me.LabelControl6.Location = New System.Drawing.Point(44, 110)
        Me.LabelControl6.Name = "LabelControl6"
        Me.LabelControl6.Size = New System.Drawing.Size(177, 13)
        Me.LabelControl6.TabIndex = 228
        Me.LabelControl6.Text = "Use this name for 'Products/Services'"
        Me.txtProductName.Location = New System.Drawing.Point(226, 106)
        Me.txtProductName.Name = "txtProductName"
        Me.txtProductName.Size = New System.Drawing.Size(122, 21)
        Me.txtProductName.TabIndex = 227
        Me.txtProductName.Tag = ""
        Me.txtProductName.Text = "Products/Services"
        Me.chkOpportunityEnhanceProductList.Location = New System.Drawing.Point(20, 87)
        Me.chkOpportunityEnhanceProductList.Name = "chkOpportunityEnhanceProductList"
        Me.chkOpportunityEnhanceProductList.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkOpportunityEnhanceProductList.Properties.Appearance.Options.UseBackColor = True
        Me.chkOpportunityEnhanceProductList.Properties.Caption = "Enhance product list ( Includes support for product bundles) "
        Me.chkOpportunityEnhanceProductList.Size = New System.Drawing.Size(321, 19)
        Me.chkOpportunityEnhanceProductList.TabIndex = 4
        Me.UiChkAttachCurrentContact.Location = New System.Drawing.Point(20, 27)
        Me.UiChkAttachCurrentContact.Name = "UiChkAttachCurrentContact"
        Me.UiChkAttachCurrentContact.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.UiChkAttachCurrentContact.Properties.Appearance.Options.UseBackColor = True
        Me.UiChkAttachCurrentContact.Properties.Caption = "Attach the current contact when creating a new opportunity."
        Me.UiChkAttachCurrentContact.Size = New System.Drawing.Size(315, 19)
        Me.UiChkAttachCurrentContact.TabIndex = 0
        Me.pnlCalendarAndTaskOptions.Controls.Add(Me.uiChkRescheduleActivitiesOnTaskList)
        Me.pnlCalendarAndTaskOptions.Controls.Add(Me.uiChkAlwaysStartupOnToday)
        Me.pnlCalendarAndTaskOptions.Controls.Add(Me.uiChkOnlyActiveUsers)
        Me.pnlCalendarAndTaskOptions.Location = New System.Drawing.Point(20, 312)
        Me.pnlCalendarAndTaskOptions.Name = "pnlCalendarAndTaskOptions"
        Me.pnlCalendarAndTaskOptions.Size = New System.Drawing.Size(326, 87)
        Me.pnlCalendarAndTaskOptions.TabIndex = 1
        Me.pnlCalendarAndTaskOptions.Text = "Date Options"
        Me.uiChkRescheduleActivitiesOnTaskList.Location = New System.Drawing.Point(20, 66)
        Me.uiChkRescheduleActivitiesOnTaskList.Name = "uiChkRescheduleActivitiesOnTaskList"
        Me.uiChkRescheduleActivitiesOnTaskList.Properties.Caption = "Reschedule activites on Task List with key combinations"
        Me.uiChkRescheduleActivitiesOnTaskList.Size = New System.Drawing.Size(301, 19)
        Me.uiChkRescheduleActivitiesOnTaskList.TabIndex = 3
        Me.pnlStartUp.Controls.Add(Me.radStartupNone)
        Me.pnlStartUp.Controls.Add(Me.radStartupLast)
        Me.pnlStartUp.Controls.Add(Me.cboRememberView)
        Me.pnlStartUp.Controls.Add(Me.radStartupSelected)
        Me.pnlStartUp.Location = New System.Drawing.Point(365, 20)
        Me.pnlStartUp.Name = "pnlStartUp"
        Me.pnlStartUp.Size = New System.Drawing.Size(362, 94)
        Me.pnlStartUp.TabIndex = 1
        Me.pnlStartUp.Text = "On Startup"
        Me.GroupControl1.Controls.Add(Me.pnlViewNames)
        Me.GroupControl1.Controls.Add(Me.UiChkbxCustomRenameViews)
        Me.GroupControl1.Location = New System.Drawing.Point(20, 20)
        Me.GroupControl1.Name = "GroupControl1"
        Me.GroupControl1.Size = New System.Drawing.Size(326, 283)
        Me.GroupControl1.TabIndex = 0
        Me.GroupControl1.Text = "Custom Views"
        Me.imgListBoxes.ImageStream = CType(resources.GetObject("imgListBoxes.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgListBoxes.TransparentColor = System.Drawing.Color.Magenta
        Me.imgListBoxes.Images.SetKeyName(0, "tb_DataForm.png")
        Me.DefaultLookAndFeel1.LookAndFeel.SkinName = "Office 2010 Silver"
        Me.AcceptButton = Me.uiBtnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.uiBtnCancel
        Me.ClientSize = New System.Drawing.Size(868, 606)
        Me.Controls.Add(Me.XtraTabControl1)
        Me.Controls.Add(Me.pnlBottom)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAboutImpact"
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Gallanex Impact"
        CType(Me.UiChkNewViewWizard.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlBottom, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlBottom.ResumeLayout(False)
        CType(Me.UiChkSeriesMaster.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UiChkSeriesMasterDocument.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UiChkUseCategory.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UiChkbxPhoneButtonSwitch.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UiChkBigEasySwitch.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UiChkbxEmailButtonSwitch.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uiChkOnlyActiveUsers.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uiChkAlwaysStartupOnToday.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAutoRefresh.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlViewNames.ResumeLayout(False)
        Me.pnlViewNames.PerformLayout()
        CType(Me.UiChkbxCustomRenameViews.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UiChkMathStripNonNumeric.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridEX_MathFunctions, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkProjectMasterSwitch.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridEXActivityTypesProjects, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridEXActivityTypesEdit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UiChkExtendedPickerForm.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UiChkTrackActivityHistory.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridEXModules, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uiChkSharePreferencesGlobal.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.XtraTabControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.XtraTabControl1.ResumeLayout(False)
        Me.TabAbout.ResumeLayout(False)
        Me.TabAbout.PerformLayout()
        Me.pnlHeader.ResumeLayout(False)
        CType(Me.GroupControl3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl3.ResumeLayout(False)
        CType(Me.pnlRegistration, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlRegistration.ResumeLayout(False)
        Me.pnlRegistration.PerformLayout()
        Me.TabModules.ResumeLayout(False)
        CType(Me.pnlPreferenceOptions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlPreferenceOptions.ResumeLayout(False)
        Me.pnlPreferenceOptions.PerformLayout()
        Me.TabTables.ResumeLayout(False)
        CType(Me.GroupControl6, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl6.ResumeLayout(False)
        Me.GroupControl6.PerformLayout()
        CType(Me.GridEXCustomTables, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlTablesUserInterface, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlTablesUserInterface.ResumeLayout(False)
        CType(Me.pnlAddingRecords, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlAddingRecords.ResumeLayout(False)
        Me.pnlAddingRecords.PerformLayout()
        CType(Me.pnlTablesEditOption, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlTablesEditOption.ResumeLayout(False)
        Me.pnlTablesEditOption.PerformLayout()
        Me.TabActivities.ResumeLayout(False)
        CType(Me.GroupControl9, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl9.ResumeLayout(False)
        Me.GroupControl9.PerformLayout()
        CType(Me.GroupControl7, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl7.ResumeLayout(False)
        CType(Me.GroupControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl2.ResumeLayout(False)
        CType(Me.pnlActivities, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlActivities.ResumeLayout(False)
        Me.pnlActivities.PerformLayout()
        Me.TabTemplates.ResumeLayout(False)
        CType(Me.pnlProjects, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlProjects.ResumeLayout(False)
        Me.pnlProjects.PerformLayout()
        CType(Me.lstTemplates, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboTemplateTypes.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabMath.ResumeLayout(False)
        CType(Me.GroupControl8, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl8.ResumeLayout(False)
        CType(Me.chkIsScheduled.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlMathOptions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlMathOptions.ResumeLayout(False)
        Me.TabNavBar.ResumeLayout(False)
        CType(Me.GroupControl4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl4.ResumeLayout(False)
        Me.GroupControl4.PerformLayout()
        CType(Me.GroupControl5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl5.ResumeLayout(False)
        CType(Me.chkDetailTabsEnhanced.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkNavBarEnhanced.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlNavBarGeocoding, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlNavBarGeocoding.ResumeLayout(False)
        Me.pnlNavBarGeocoding.PerformLayout()
        Me.TabOther.ResumeLayout(False)
        CType(Me.pnlAutoRefresh, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlAutoRefresh.ResumeLayout(False)
        CType(Me.pnlReportListOptions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlReportListOptions.ResumeLayout(False)
        Me.pnlReportListOptions.PerformLayout()
        CType(Me.pnlMiscOptions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlMiscOptions.ResumeLayout(False)
        CType(Me.UiChkbxCanUsersCustomizeColumnCaptions.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UiChkTouchScroll.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UiChkbxSpelling.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlOpportunityOptions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlOpportunityOptions.ResumeLayout(False)
        Me.pnlOpportunityOptions.PerformLayout()
        CType(Me.chkOpportunityEnhanceProductList.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UiChkAttachCurrentContact.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlCalendarAndTaskOptions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlCalendarAndTaskOptions.ResumeLayout(False)
        CType(Me.uiChkRescheduleActivitiesOnTaskList.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlStartUp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlStartUp.ResumeLayout(False)
        Me.pnlStartUp.PerformLayout()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
