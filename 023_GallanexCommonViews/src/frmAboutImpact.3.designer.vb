Partial Class frmAboutImpact
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex

    Private Sub InitializeComponentPart3()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAboutImpact))
        Dim GridEX_MathFunctions_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Dim GridExSmartRules_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Dim GridEX_TabsContacts_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Me.btnImageTask.Appearance.Options.UseBackColor = True
        Me.btnImageTask.Appearance.Options.UseForeColor = True
        Me.btnImageTask.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnImageTask.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Hide
        Me.btnImageTask.ImageOptions.ImageIndex = 11
        Me.btnImageTask.ImageOptions.ImageList = Me.ImageListNavImpact12
        Me.btnImageTask.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnImageTask.Location = New System.Drawing.Point(196, 69)
        Me.btnImageTask.LookAndFeel.SkinName = "Caramel"
        Me.btnImageTask.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.btnImageTask.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnImageTask.Name = "btnImageTask"
        Me.btnImageTask.Size = New System.Drawing.Size(71, 53)
        Me.btnImageTask.TabIndex = 286
        Me.btnImageTask.Tag = "act-ui://com.act/application/menu/view/tasklist"
        Me.btnImageTask.Text = "Task"
        '
        'btnImageOpp
        '
        Me.btnImageOpp.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.btnImageOpp.Appearance.ForeColor = System.Drawing.Color.DimGray
        Me.btnImageOpp.Appearance.Options.UseBackColor = True
        Me.btnImageOpp.Appearance.Options.UseForeColor = True
        Me.btnImageOpp.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnImageOpp.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Hide
        Me.btnImageOpp.ImageOptions.ImageIndex = 9
        Me.btnImageOpp.ImageOptions.ImageList = Me.ImageListNavImpact12
        Me.btnImageOpp.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnImageOpp.Location = New System.Drawing.Point(16, 69)
        Me.btnImageOpp.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.btnImageOpp.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnImageOpp.Name = "btnImageOpp"
        Me.btnImageOpp.Size = New System.Drawing.Size(71, 53)
        Me.btnImageOpp.TabIndex = 285
        Me.btnImageOpp.Tag = "act-ui://com.act/application/menu/view/opportunitylist"
        Me.btnImageOpp.Text = "Opportunity"
        '
        'btnImageCalender
        '
        Me.btnImageCalender.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.btnImageCalender.Appearance.ForeColor = System.Drawing.Color.Black
        Me.btnImageCalender.Appearance.Options.UseBackColor = True
        Me.btnImageCalender.Appearance.Options.UseForeColor = True
        Me.btnImageCalender.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnImageCalender.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Hide
        Me.btnImageCalender.ImageOptions.ImageIndex = 4
        Me.btnImageCalender.ImageOptions.ImageList = Me.ImageListNavImpact12
        Me.btnImageCalender.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnImageCalender.Location = New System.Drawing.Point(106, 69)
        Me.btnImageCalender.LookAndFeel.SkinName = "Caramel"
        Me.btnImageCalender.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.btnImageCalender.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnImageCalender.Name = "btnImageCalender"
        Me.btnImageCalender.Size = New System.Drawing.Size(71, 53)
        Me.btnImageCalender.TabIndex = 284
        Me.btnImageCalender.Tag = "act-ui://com.act/application/menu/view/monthcalendar"
        Me.btnImageCalender.Text = "Calendar"
        '
        'btnImageGroup
        '
        Me.btnImageGroup.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.btnImageGroup.Appearance.ForeColor = System.Drawing.Color.DimGray
        Me.btnImageGroup.Appearance.Options.UseBackColor = True
        Me.btnImageGroup.Appearance.Options.UseForeColor = True
        Me.btnImageGroup.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnImageGroup.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Hide
        Me.btnImageGroup.ImageOptions.ImageIndex = 8
        Me.btnImageGroup.ImageOptions.ImageList = Me.ImageListNavImpact12
        Me.btnImageGroup.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnImageGroup.Location = New System.Drawing.Point(196, 6)
        Me.btnImageGroup.LookAndFeel.SkinName = "Caramel"
        Me.btnImageGroup.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.btnImageGroup.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnImageGroup.Name = "btnImageGroup"
        Me.btnImageGroup.Size = New System.Drawing.Size(71, 53)
        Me.btnImageGroup.TabIndex = 283
        Me.btnImageGroup.Tag = "act-ui://com.act/application/menu/view/group"
        Me.btnImageGroup.Text = "Group"
        '
        'btnImageCompany
        '
        Me.btnImageCompany.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.btnImageCompany.Appearance.ForeColor = System.Drawing.Color.DimGray
        Me.btnImageCompany.Appearance.Options.UseBackColor = True
        Me.btnImageCompany.Appearance.Options.UseForeColor = True
        Me.btnImageCompany.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnImageCompany.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Hide
        Me.btnImageCompany.ImageOptions.ImageIndex = 5
        Me.btnImageCompany.ImageOptions.ImageList = Me.ImageListNavImpact12
        Me.btnImageCompany.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnImageCompany.Location = New System.Drawing.Point(106, 6)
        Me.btnImageCompany.LookAndFeel.SkinName = "Caramel"
        Me.btnImageCompany.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.btnImageCompany.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnImageCompany.Name = "btnImageCompany"
        Me.btnImageCompany.Size = New System.Drawing.Size(71, 53)
        Me.btnImageCompany.TabIndex = 282
        Me.btnImageCompany.Tag = "act-ui://com.act/application/menu/view/company"
        Me.btnImageCompany.Text = "Company"
        '
        'Label27
        '
        Me.Label27.BackColor = System.Drawing.Color.Transparent
        Me.Label27.ForeColor = System.Drawing.Color.Gray
        Me.Label27.Location = New System.Drawing.Point(162, 56)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(156, 16)
        Me.Label27.TabIndex = 289
        Me.Label27.Text = "Click on the icon to edit"
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Panel43)
        Me.Panel1.Controls.Add(Me.LabelControl35)
        Me.Panel1.Location = New System.Drawing.Point(20, 20)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(680, 27)
        Me.Panel1.TabIndex = 239
        '
        'Panel43
        '
        Me.Panel43.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(142, Byte), Integer), CType(CType(54, Byte), Integer))
        Me.Panel43.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel43.Location = New System.Drawing.Point(0, 25)
        Me.Panel43.Name = "Panel43"
        Me.Panel43.Size = New System.Drawing.Size(680, 2)
        Me.Panel43.TabIndex = 238
        '
        'LabelControl35
        '
        Me.LabelControl35.Appearance.BackColor = System.Drawing.Color.White
        Me.LabelControl35.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl35.Appearance.Options.UseBackColor = True
        Me.LabelControl35.Appearance.Options.UseFont = True
        Me.LabelControl35.Location = New System.Drawing.Point(3, 3)
        Me.LabelControl35.Name = "LabelControl35"
        Me.LabelControl35.Size = New System.Drawing.Size(93, 16)
        Me.LabelControl35.TabIndex = 236
        Me.LabelControl35.Text = "Image Options"
        '
        'UiChkbxCustomRenameViews
        '
        Me.UiChkbxCustomRenameViews.EditValue = True
        Me.UiChkbxCustomRenameViews.Location = New System.Drawing.Point(30, 53)
        Me.UiChkbxCustomRenameViews.Name = "UiChkbxCustomRenameViews"
        Me.UiChkbxCustomRenameViews.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.UiChkbxCustomRenameViews.Properties.Appearance.Options.UseBackColor = True
        Me.UiChkbxCustomRenameViews.Properties.Caption = "Rename Act Views"
        Me.UiChkbxCustomRenameViews.Size = New System.Drawing.Size(150, 20)
        Me.UiChkbxCustomRenameViews.TabIndex = 121
        '
        'Label25
        '
        Me.Label25.BackColor = System.Drawing.Color.Transparent
        Me.Label25.ForeColor = System.Drawing.Color.Gray
        Me.Label25.Location = New System.Drawing.Point(341, 350)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(271, 15)
        Me.Label25.TabIndex = 255
        Me.Label25.Text = "ALT+1 thru 5 (high to low) - CRTL+ # (moves days)"
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkOpportunityEnhanceProductList
        '
        Me.chkOpportunityEnhanceProductList.Location = New System.Drawing.Point(495, 267)
        Me.chkOpportunityEnhanceProductList.Name = "chkOpportunityEnhanceProductList"
        Me.chkOpportunityEnhanceProductList.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkOpportunityEnhanceProductList.Properties.Appearance.Options.UseBackColor = True
        Me.chkOpportunityEnhanceProductList.Properties.Caption = "Enhance product list"
        Me.chkOpportunityEnhanceProductList.Size = New System.Drawing.Size(145, 20)
        Me.chkOpportunityEnhanceProductList.TabIndex = 10
        Me.chkOpportunityEnhanceProductList.Visible = False
        '
        'uiChkRescheduleActivitiesOnTaskList
        '
        Me.uiChkRescheduleActivitiesOnTaskList.Location = New System.Drawing.Point(40, 348)
        Me.uiChkRescheduleActivitiesOnTaskList.Name = "uiChkRescheduleActivitiesOnTaskList"
        Me.uiChkRescheduleActivitiesOnTaskList.Properties.Caption = "Reschedule activities on Task List with key combinations"
        Me.uiChkRescheduleActivitiesOnTaskList.Size = New System.Drawing.Size(301, 20)
        Me.uiChkRescheduleActivitiesOnTaskList.TabIndex = 2
        '
        'uiChkOnlyActiveUsers
        '
        Me.uiChkOnlyActiveUsers.Location = New System.Drawing.Point(40, 373)
        Me.uiChkOnlyActiveUsers.Name = "uiChkOnlyActiveUsers"
        Me.uiChkOnlyActiveUsers.Properties.Caption = "Only display active users ( Hide Inactive)"
        Me.uiChkOnlyActiveUsers.Size = New System.Drawing.Size(237, 20)
        Me.uiChkOnlyActiveUsers.TabIndex = 1
        '
        'uiChkAlwaysStartupOnToday
        '
        Me.uiChkAlwaysStartupOnToday.Location = New System.Drawing.Point(272, 374)
        Me.uiChkAlwaysStartupOnToday.Name = "uiChkAlwaysStartupOnToday"
        Me.uiChkAlwaysStartupOnToday.Properties.Caption = "Always start up on Today's date"
        Me.uiChkAlwaysStartupOnToday.Size = New System.Drawing.Size(186, 20)
        Me.uiChkAlwaysStartupOnToday.TabIndex = 0
        '
        'UiChkAttachCurrentContactActivity
        '
        Me.UiChkAttachCurrentContactActivity.Location = New System.Drawing.Point(40, 231)
        Me.UiChkAttachCurrentContactActivity.Name = "UiChkAttachCurrentContactActivity"
        Me.UiChkAttachCurrentContactActivity.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.UiChkAttachCurrentContactActivity.Properties.Appearance.Options.UseBackColor = True
        Me.UiChkAttachCurrentContactActivity.Properties.Caption = "When creating activity attached the currrent contact ( OFF uses the selected cont" &
    "act in the contact list )"
        Me.UiChkAttachCurrentContactActivity.Size = New System.Drawing.Size(539, 20)
        Me.UiChkAttachCurrentContactActivity.TabIndex = 4
        Me.UiChkAttachCurrentContactActivity.TabStop = False
        '
        'TabMath
        '
        Me.TabMath.Controls.Add(Me.pnlMath)
        Me.TabMath.Name = "TabMath"
        Me.TabMath.Size = New System.Drawing.Size(695, 518)
        Me.TabMath.Text = "   Math"
        '
        'pnlMath
        '
        Me.pnlMath.BackColor = System.Drawing.Color.White
        Me.pnlMath.Controls.Add(Me.Panel36)
        Me.pnlMath.Controls.Add(Me.Panel34)
        Me.pnlMath.Controls.Add(Me.ddRunAll)
        Me.pnlMath.Controls.Add(Me.Panel5)
        Me.pnlMath.Controls.Add(Me.GridEX_MathFunctions)
        Me.pnlMath.Controls.Add(Me.cboMathEntityType)
        Me.pnlMath.Controls.Add(Me.UiBtnMathNew)
        Me.pnlMath.Controls.Add(Me.UiBtnMathEdit)
        Me.pnlMath.Controls.Add(Me.UiBtnMathColors)
        Me.pnlMath.Controls.Add(Me.UiBtnMathDelete)
        Me.pnlMath.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMath.Location = New System.Drawing.Point(0, 0)
        Me.pnlMath.Name = "pnlMath"
        Me.pnlMath.Size = New System.Drawing.Size(695, 518)
        Me.pnlMath.TabIndex = 0
        '
        'Panel36
        '
        Me.Panel36.Controls.Add(Me.Panel37)
        Me.Panel36.Controls.Add(Me.LabelControl31)
        Me.Panel36.Location = New System.Drawing.Point(361, 404)
        Me.Panel36.Name = "Panel36"
        Me.Panel36.Size = New System.Drawing.Size(339, 27)
        Me.Panel36.TabIndex = 240
        Me.Panel36.Visible = False
        '
        'Panel37
        '
        Me.Panel37.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(142, Byte), Integer), CType(CType(54, Byte), Integer))
        Me.Panel37.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel37.Location = New System.Drawing.Point(0, 25)
        Me.Panel37.Name = "Panel37"
        Me.Panel37.Size = New System.Drawing.Size(339, 2)
        Me.Panel37.TabIndex = 238
        '
        'LabelControl31
        '
        Me.LabelControl31.Appearance.BackColor = System.Drawing.Color.White
        Me.LabelControl31.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl31.Appearance.Options.UseBackColor = True
        Me.LabelControl31.Appearance.Options.UseFont = True
        Me.LabelControl31.Location = New System.Drawing.Point(3, 3)
        Me.LabelControl31.Name = "LabelControl31"
        Me.LabelControl31.Size = New System.Drawing.Size(107, 16)
        Me.LabelControl31.TabIndex = 236
        Me.LabelControl31.Text = "Run on Schedule"
        '
        'Panel34
        '
        Me.Panel34.Controls.Add(Me.Panel35)
        Me.Panel34.Controls.Add(Me.LabelControl19)
        Me.Panel34.Location = New System.Drawing.Point(20, 404)
        Me.Panel34.Name = "Panel34"
        Me.Panel34.Size = New System.Drawing.Size(333, 27)
        Me.Panel34.TabIndex = 239
        '
        'Panel35
        '
        Me.Panel35.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(142, Byte), Integer), CType(CType(54, Byte), Integer))
        Me.Panel35.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel35.Location = New System.Drawing.Point(0, 25)
        Me.Panel35.Name = "Panel35"
        Me.Panel35.Size = New System.Drawing.Size(333, 2)
        Me.Panel35.TabIndex = 238
        '
        'LabelControl19
        '
        Me.LabelControl19.Appearance.BackColor = System.Drawing.Color.White
        Me.LabelControl19.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl19.Appearance.Options.UseBackColor = True
        Me.LabelControl19.Appearance.Options.UseFont = True
        Me.LabelControl19.Location = New System.Drawing.Point(3, 3)
        Me.LabelControl19.Name = "LabelControl19"
        Me.LabelControl19.Size = New System.Drawing.Size(56, 16)
        Me.LabelControl19.TabIndex = 236
        Me.LabelControl19.Text = "Run Now"
        '
        'ddRunAll
        '
        Me.ddRunAll.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Hide
        Me.ddRunAll.ImageOptions.ImageList = Me.imgButtons
        Me.ddRunAll.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.ddRunAll.Location = New System.Drawing.Point(40, 444)
        Me.ddRunAll.LookAndFeel.UseDefaultLookAndFeel = False
        Me.ddRunAll.LookAndFeel.UseWindowsXPTheme = True
        Me.ddRunAll.Name = "ddRunAll"
        Me.ddRunAll.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.ddRunAll.Size = New System.Drawing.Size(308, 37)
        Me.ddRunAll.TabIndex = 4
        Me.ddRunAll.Text = "Run Math and Scripts Now"
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.Panel24)
        Me.Panel5.Controls.Add(Me.LabelControl30)
        Me.Panel5.Location = New System.Drawing.Point(20, 20)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(680, 27)
        Me.Panel5.TabIndex = 238
        '
        'Panel24
        '
        Me.Panel24.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(142, Byte), Integer), CType(CType(54, Byte), Integer))
        Me.Panel24.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel24.Location = New System.Drawing.Point(0, 25)
        Me.Panel24.Name = "Panel24"
        Me.Panel24.Size = New System.Drawing.Size(680, 2)
        Me.Panel24.TabIndex = 238
        '
        'LabelControl30
        '
        Me.LabelControl30.Appearance.BackColor = System.Drawing.Color.White
        Me.LabelControl30.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl30.Appearance.Options.UseBackColor = True
        Me.LabelControl30.Appearance.Options.UseFont = True
        Me.LabelControl30.Location = New System.Drawing.Point(3, 3)
        Me.LabelControl30.Name = "LabelControl30"
        Me.LabelControl30.Size = New System.Drawing.Size(89, 16)
        Me.LabelControl30.TabIndex = 236
        Me.LabelControl30.Text = "Scripting / AI"
        '
        'GridEX_MathFunctions
        '
        Me.GridEX_MathFunctions.AllowCardSizing = False
        Me.GridEX_MathFunctions.ColumnAutoResize = True
        GridEX_MathFunctions_DesignTimeLayout.LayoutString = resources.GetString("GridEX_MathFunctions_DesignTimeLayout.LayoutString")
        Me.GridEX_MathFunctions.DesignTimeLayout = GridEX_MathFunctions_DesignTimeLayout
        Me.GridEX_MathFunctions.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.GridEX_MathFunctions.GridLines = Janus.Windows.GridEX.GridLines.Both
        Me.GridEX_MathFunctions.GroupByBoxVisible = False
        Me.GridEX_MathFunctions.HideSelection = Janus.Windows.GridEX.HideSelection.HighlightInactive
        Me.GridEX_MathFunctions.Location = New System.Drawing.Point(40, 65)
        Me.GridEX_MathFunctions.Name = "GridEX_MathFunctions"
        Me.GridEX_MathFunctions.OfficeColorScheme = Janus.Windows.GridEX.OfficeColorScheme.Silver
        Me.GridEX_MathFunctions.Size = New System.Drawing.Size(640, 265)
        Me.GridEX_MathFunctions.TabIndex = 133
        '
        'cboMathEntityType
        '
        Me.cboMathEntityType.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cboMathEntityType.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboMathEntityType.Location = New System.Drawing.Point(524, 344)
        Me.cboMathEntityType.Name = "cboMathEntityType"
        Me.cboMathEntityType.Size = New System.Drawing.Size(156, 27)
        Me.cboMathEntityType.TabIndex = 122
        '
        'UiBtnMathNew
        '
        Me.UiBtnMathNew.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Hide
        Me.UiBtnMathNew.ImageOptions.ImageIndex = 0
        Me.UiBtnMathNew.ImageOptions.ImageList = Me.imgButtons
        Me.UiBtnMathNew.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.UiBtnMathNew.Location = New System.Drawing.Point(40, 342)
        Me.UiBtnMathNew.LookAndFeel.UseDefaultLookAndFeel = False
        Me.UiBtnMathNew.LookAndFeel.UseWindowsXPTheme = True
        Me.UiBtnMathNew.Name = "UiBtnMathNew"
        Me.UiBtnMathNew.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.UiBtnMathNew.Size = New System.Drawing.Size(116, 37)
        Me.UiBtnMathNew.TabIndex = 0
        Me.UiBtnMathNew.Text = "Create Script"
        '
        'UiBtnMathEdit
        '
        Me.UiBtnMathEdit.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Hide
        Me.UiBtnMathEdit.Enabled = False
        Me.UiBtnMathEdit.ImageOptions.ImageIndex = 1
        Me.UiBtnMathEdit.ImageOptions.ImageList = Me.imgButtons
        Me.UiBtnMathEdit.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.UiBtnMathEdit.Location = New System.Drawing.Point(161, 342)
        Me.UiBtnMathEdit.LookAndFeel.UseDefaultLookAndFeel = False
        Me.UiBtnMathEdit.LookAndFeel.UseWindowsXPTheme = True
        Me.UiBtnMathEdit.Name = "UiBtnMathEdit"
        Me.UiBtnMathEdit.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.UiBtnMathEdit.Size = New System.Drawing.Size(116, 37)
        Me.UiBtnMathEdit.TabIndex = 1
        Me.UiBtnMathEdit.Text = "Modify Script"
        '
        'UiBtnMathColors
        '
        Me.UiBtnMathColors.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Hide
        Me.UiBtnMathColors.ImageOptions.ImageIndex = 18
        Me.UiBtnMathColors.ImageOptions.ImageList = Me.imgButtons
        Me.UiBtnMathColors.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.UiBtnMathColors.Location = New System.Drawing.Point(403, 342)
        Me.UiBtnMathColors.LookAndFeel.UseDefaultLookAndFeel = False
        Me.UiBtnMathColors.LookAndFeel.UseWindowsXPTheme = True
        Me.UiBtnMathColors.Name = "UiBtnMathColors"
        Me.UiBtnMathColors.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.UiBtnMathColors.Size = New System.Drawing.Size(116, 37)
        Me.UiBtnMathColors.TabIndex = 3
        Me.UiBtnMathColors.Text = "Field Colors"
        '
        'UiBtnMathDelete
        '
        Me.UiBtnMathDelete.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Hide
        Me.UiBtnMathDelete.Enabled = False
        Me.UiBtnMathDelete.ImageOptions.ImageIndex = 2
        Me.UiBtnMathDelete.ImageOptions.ImageList = Me.imgButtons
        Me.UiBtnMathDelete.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.UiBtnMathDelete.Location = New System.Drawing.Point(282, 342)
        Me.UiBtnMathDelete.LookAndFeel.UseDefaultLookAndFeel = False
        Me.UiBtnMathDelete.LookAndFeel.UseWindowsXPTheme = True
        Me.UiBtnMathDelete.Name = "UiBtnMathDelete"
        Me.UiBtnMathDelete.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.UiBtnMathDelete.Size = New System.Drawing.Size(116, 37)
        Me.UiBtnMathDelete.TabIndex = 2
        Me.UiBtnMathDelete.Text = "Remove Script"
        '
        'TabSmartNotes
        '
        Me.TabSmartNotes.Controls.Add(Me.pnlStickyNotes)
        Me.TabSmartNotes.Name = "TabSmartNotes"
        Me.TabSmartNotes.Size = New System.Drawing.Size(695, 518)
        Me.TabSmartNotes.Text = "  Notes"
        '
        'pnlStickyNotes
        '
        Me.pnlStickyNotes.BackColor = System.Drawing.Color.White
        Me.pnlStickyNotes.Controls.Add(Me.Label9)
        Me.pnlStickyNotes.Controls.Add(Me.Label19)
        Me.pnlStickyNotes.Controls.Add(Me.PictureBox4)
        Me.pnlStickyNotes.Controls.Add(Me.Label21)
        Me.pnlStickyNotes.Controls.Add(Me.uiBtnEnableManualNotes)
        Me.pnlStickyNotes.Controls.Add(Me.Panel7)
        Me.pnlStickyNotes.Controls.Add(Me.uiBtnModify)
        Me.pnlStickyNotes.Controls.Add(Me.uiBtnAdd)
        Me.pnlStickyNotes.Controls.Add(Me.uiBtnDelete)
        Me.pnlStickyNotes.Controls.Add(Me.GridExSmartRules)
        Me.pnlStickyNotes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlStickyNotes.Location = New System.Drawing.Point(0, 0)
        Me.pnlStickyNotes.Name = "pnlStickyNotes"
        Me.pnlStickyNotes.Size = New System.Drawing.Size(695, 518)
        Me.pnlStickyNotes.TabIndex = 0
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.ForeColor = System.Drawing.Color.Black
        Me.Label9.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label9.Location = New System.Drawing.Point(458, 336)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(137, 37)
        Me.Label9.TabIndex = 278
        Me.Label9.Text = "Use these button to add or manage conditional notes."
        '
        'Label19
        '
        Me.Label19.BackColor = System.Drawing.Color.Transparent
        Me.Label19.ForeColor = System.Drawing.Color.Black
        Me.Label19.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label19.Location = New System.Drawing.Point(71, 424)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(482, 13)
        Me.Label19.TabIndex = 277
        Me.Label19.Text = "Free form notes can be added to any record, by any user, at any time."
        '
        'PictureBox4
        '
        Me.PictureBox4.Image = CType(resources.GetObject("PictureBox4.Image"), System.Drawing.Image)
        Me.PictureBox4.Location = New System.Drawing.Point(44, 405)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox4.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox4.TabIndex = 276
        Me.PictureBox4.TabStop = False
        '
        'Label21
        '
        Me.Label21.BackColor = System.Drawing.Color.Transparent
        Me.Label21.ForeColor = System.Drawing.Color.Black
        Me.Label21.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label21.Location = New System.Drawing.Point(71, 405)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(482, 13)
        Me.Label21.TabIndex = 148
        Me.Label21.Text = "Click on this icon in the toolbar to add a free form note." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'uiBtnEnableManualNotes
        '
        Me.uiBtnEnableManualNotes.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnEnableManualNotes.ImageKey = "note.png"
        Me.uiBtnEnableManualNotes.ImageList = Me.imgButtons
        Me.uiBtnEnableManualNotes.Location = New System.Drawing.Point(75, 464)
        Me.uiBtnEnableManualNotes.Name = "uiBtnEnableManualNotes"
        Me.uiBtnEnableManualNotes.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Custom
        Me.uiBtnEnableManualNotes.OfficeCustomColor = System.Drawing.Color.White
        Me.uiBtnEnableManualNotes.Size = New System.Drawing.Size(266, 37)
        Me.uiBtnEnableManualNotes.TabIndex = 0
        Me.uiBtnEnableManualNotes.Text = "   Add Smart Notes to your database"
        '
        'Panel7
        '
        Me.Panel7.Controls.Add(Me.Panel33)
        Me.Panel7.Controls.Add(Me.PictureBox3)
        Me.Panel7.Controls.Add(Me.LabelControl29)
        Me.Panel7.Location = New System.Drawing.Point(20, 20)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(680, 27)
        Me.Panel7.TabIndex = 238
        '
        'Panel33
        '
        Me.Panel33.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(142, Byte), Integer), CType(CType(54, Byte), Integer))
        Me.Panel33.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel33.Location = New System.Drawing.Point(0, 25)
        Me.Panel33.Name = "Panel33"
        Me.Panel33.Size = New System.Drawing.Size(680, 2)
        Me.Panel33.TabIndex = 238
        '
        'PictureBox3
        '
        Me.PictureBox3.Image = CType(resources.GetObject("PictureBox3.Image"), System.Drawing.Image)
        Me.PictureBox3.Location = New System.Drawing.Point(4, 4)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox3.TabIndex = 275
        Me.PictureBox3.TabStop = False
        '
        'LabelControl29
        '
        Me.LabelControl29.Appearance.BackColor = System.Drawing.Color.White
        Me.LabelControl29.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl29.Appearance.Options.UseBackColor = True
        Me.LabelControl29.Appearance.Options.UseFont = True
        Me.LabelControl29.Location = New System.Drawing.Point(27, 4)
        Me.LabelControl29.Name = "LabelControl29"
        Me.LabelControl29.Size = New System.Drawing.Size(80, 16)
        Me.LabelControl29.TabIndex = 236
        Me.LabelControl29.Text = "Smart Notes"
        '
        'uiBtnModify
        '
        Me.uiBtnModify.Enabled = False
        Me.uiBtnModify.ImageKey = "tb_Edit.png"
        Me.uiBtnModify.ImageList = Me.imgButtons
        Me.uiBtnModify.Location = New System.Drawing.Point(176, 336)
        Me.uiBtnModify.Name = "uiBtnModify"
        Me.uiBtnModify.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Custom
        Me.uiBtnModify.OfficeCustomColor = System.Drawing.Color.White
        Me.uiBtnModify.Size = New System.Drawing.Size(130, 37)
        Me.uiBtnModify.TabIndex = 1
        Me.uiBtnModify.Text = "&Modify"
        '
        'uiBtnAdd
        '
        Me.uiBtnAdd.ImageKey = "tb_New.png"
        Me.uiBtnAdd.ImageList = Me.imgButtons
        Me.uiBtnAdd.Location = New System.Drawing.Point(40, 336)
        Me.uiBtnAdd.Name = "uiBtnAdd"
        Me.uiBtnAdd.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Custom
        Me.uiBtnAdd.OfficeCustomColor = System.Drawing.Color.White
        Me.uiBtnAdd.Size = New System.Drawing.Size(130, 37)
        Me.uiBtnAdd.TabIndex = 0
        Me.uiBtnAdd.Text = "New Conditional"
        '
        'uiBtnDelete
        '
        Me.uiBtnDelete.Enabled = False
        Me.uiBtnDelete.ImageKey = "tb_Delete.png"
        Me.uiBtnDelete.ImageList = Me.imgButtons
        Me.uiBtnDelete.Location = New System.Drawing.Point(312, 336)
        Me.uiBtnDelete.Name = "uiBtnDelete"
        Me.uiBtnDelete.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Custom
        Me.uiBtnDelete.OfficeCustomColor = System.Drawing.Color.White
        Me.uiBtnDelete.Size = New System.Drawing.Size(130, 37)
        Me.uiBtnDelete.TabIndex = 2
        Me.uiBtnDelete.Text = "Delete"
        '
        'GridExSmartRules
        '
        Me.GridExSmartRules.AllowColumnDrag = False
        Me.GridExSmartRules.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.GridExSmartRules.ColumnAutoResize = True
        Me.GridExSmartRules.ColumnSetHeaders = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.GridExSmartRules.Cursor = System.Windows.Forms.Cursors.Arrow
        GridExSmartRules_DesignTimeLayout.LayoutString = resources.GetString("GridExSmartRules_DesignTimeLayout.LayoutString")
        Me.GridExSmartRules.DesignTimeLayout = GridExSmartRules_DesignTimeLayout
        Me.GridExSmartRules.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.GridExSmartRules.GroupByBoxVisible = False
        Me.GridExSmartRules.HideSelection = Janus.Windows.GridEX.HideSelection.HighlightInactive
        Me.GridExSmartRules.Location = New System.Drawing.Point(40, 65)
        Me.GridExSmartRules.Name = "GridExSmartRules"
        Me.GridExSmartRules.Size = New System.Drawing.Size(640, 250)
        Me.GridExSmartRules.TabIndex = 161
        '
        'TabTabIndicator
        '
        Me.TabTabIndicator.Controls.Add(Me.Panel23)
        Me.TabTabIndicator.Name = "TabTabIndicator"
        Me.TabTabIndicator.Size = New System.Drawing.Size(695, 518)
        Me.TabTabIndicator.Text = "  Tabs"
        '
        'Panel23
        '
        Me.Panel23.BackColor = System.Drawing.Color.White
        Me.Panel23.Controls.Add(Me.Panel31)
        Me.Panel23.Controls.Add(Me.UiTabViews)
        Me.Panel23.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel23.Location = New System.Drawing.Point(0, 0)
        Me.Panel23.Name = "Panel23"
        Me.Panel23.Size = New System.Drawing.Size(695, 518)
        Me.Panel23.TabIndex = 236
        '
        'Panel31
        '
        Me.Panel31.Controls.Add(Me.txtThemeON)
        Me.Panel31.Controls.Add(Me.Panel32)
        Me.Panel31.Controls.Add(Me.LabelControl28)
        Me.Panel31.Location = New System.Drawing.Point(20, 20)
        Me.Panel31.Name = "Panel31"
        Me.Panel31.Size = New System.Drawing.Size(680, 27)
        Me.Panel31.TabIndex = 238
        '
        'txtThemeON
        '
        Me.txtThemeON.Appearance.BackColor = System.Drawing.Color.White
        Me.txtThemeON.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtThemeON.Appearance.ForeColor = System.Drawing.Color.Firebrick
        Me.txtThemeON.Appearance.Options.UseBackColor = True
        Me.txtThemeON.Appearance.Options.UseFont = True
        Me.txtThemeON.Appearance.Options.UseForeColor = True
        Me.txtThemeON.Location = New System.Drawing.Point(75, 4)
        Me.txtThemeON.Name = "txtThemeON"
        Me.txtThemeON.Size = New System.Drawing.Size(391, 16)
        Me.txtThemeON.TabIndex = 239
        Me.txtThemeON.Text = "NOT supported when Themes are ON. Turn Theme OFF to use."
        '
        'Panel32
        '
        Me.Panel32.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(142, Byte), Integer), CType(CType(54, Byte), Integer))
        Me.Panel32.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel32.Location = New System.Drawing.Point(0, 25)
        Me.Panel32.Name = "Panel32"
        Me.Panel32.Size = New System.Drawing.Size(680, 2)
        Me.Panel32.TabIndex = 238
        '
        'LabelControl28
        '
        Me.LabelControl28.Appearance.BackColor = System.Drawing.Color.White
        Me.LabelControl28.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl28.Appearance.Options.UseBackColor = True
        Me.LabelControl28.Appearance.Options.UseFont = True
        Me.LabelControl28.Location = New System.Drawing.Point(3, 3)
        Me.LabelControl28.Name = "LabelControl28"
        Me.LabelControl28.Size = New System.Drawing.Size(67, 16)
        Me.LabelControl28.TabIndex = 236
        Me.LabelControl28.Text = "Tab Colors"
        '
        'UiTabViews
        '
        Me.UiTabViews.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UiTabViews.ImageSize = New System.Drawing.Size(32, 32)
        Me.UiTabViews.ItemSize = New System.Drawing.Size(120, 30)
        Me.UiTabViews.Location = New System.Drawing.Point(20, 59)
        Me.UiTabViews.Name = "UiTabViews"
        Me.UiTabViews.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Custom
        Me.UiTabViews.OfficeCustomColor = System.Drawing.Color.White
        Me.UiTabViews.Padding = New System.Windows.Forms.Padding(10)
        Me.UiTabViews.PageBorder = Janus.Windows.UI.Tab.PageBorder.None
        Me.UiTabViews.Size = New System.Drawing.Size(661, 450)
        Me.UiTabViews.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.UiTabViews.TabIndex = 116
        Me.UiTabViews.TabPages.AddRange(New Janus.Windows.UI.Tab.UITabPage() {Me.uitpContacts, Me.uitpCompanies, Me.uitpGroups, Me.uitpOpportunities})
        Me.UiTabViews.TextOrientation = Janus.Windows.UI.Tab.TextOrientation.Rotate270
        Me.UiTabViews.VisualStyle = Janus.Windows.UI.Tab.TabVisualStyle.Word2003
        '
        'uitpContacts
        '
        Me.uitpContacts.Controls.Add(Me.GridEX_TabsContacts)
        Me.uitpContacts.Controls.Add(Me.Panel9)
        Me.uitpContacts.Key = "uitpContacts"
        Me.uitpContacts.Location = New System.Drawing.Point(1, 33)
        Me.uitpContacts.Name = "uitpContacts"
        Me.uitpContacts.Size = New System.Drawing.Size(657, 414)
        Me.uitpContacts.TabStop = True
        Me.uitpContacts.Text = "Contacts"
        '
        'GridEX_TabsContacts
        '
        Me.GridEX_TabsContacts.ColumnAutoResize = True
        Me.GridEX_TabsContacts.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.[False]
        GridEX_TabsContacts_DesignTimeLayout.LayoutString = resources.GetString("GridEX_TabsContacts_DesignTimeLayout.LayoutString")
        Me.GridEX_TabsContacts.DesignTimeLayout = GridEX_TabsContacts_DesignTimeLayout
        Me.GridEX_TabsContacts.GridLines = Janus.Windows.GridEX.GridLines.Vertical
        Me.GridEX_TabsContacts.GridLineStyle = Janus.Windows.GridEX.GridLineStyle.Solid
        Me.GridEX_TabsContacts.GroupByBoxVisible = False
        Me.GridEX_TabsContacts.HideSelection = Janus.Windows.GridEX.HideSelection.HighlightInactive
        Me.GridEX_TabsContacts.Location = New System.Drawing.Point(15, 25)
        Me.GridEX_TabsContacts.Name = "GridEX_TabsContacts"
        Me.GridEX_TabsContacts.ScrollBars = Janus.Windows.GridEX.ScrollBars.Vertical
        Me.GridEX_TabsContacts.Size = New System.Drawing.Size(200, 362)
        Me.GridEX_TabsContacts.TabIndex = 126
        '
        'Panel9
        '
        Me.Panel9.Controls.Add(Me.chkCampaign)
        Me.Panel9.Controls.Add(Me.chkMarketing)
        Me.Panel9.Controls.Add(Me.chkTimelineTab)
        Me.Panel9.Controls.Add(Me.pnlColorRules)
        Me.Panel9.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel9.Location = New System.Drawing.Point(0, 0)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(657, 414)
        Me.Panel9.TabIndex = 128
        '
        'chkCampaign
        '
        Me.chkCampaign.AutoSize = True
        Me.chkCampaign.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkCampaign.Location = New System.Drawing.Point(478, 358)
        Me.chkCampaign.Name = "chkCampaign"
        Me.chkCampaign.Size = New System.Drawing.Size(159, 17)
        Me.chkCampaign.TabIndex = 308
        Me.chkCampaign.Text = "Hide the Campaign Tab"
        Me.chkCampaign.UseVisualStyleBackColor = True
        '
        'chkMarketing
        '
        Me.chkMarketing.AutoSize = True
        Me.chkMarketing.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkMarketing.Location = New System.Drawing.Point(246, 357)
        Me.chkMarketing.Name = "chkMarketing"
        Me.chkMarketing.Size = New System.Drawing.Size(226, 17)
        Me.chkMarketing.TabIndex = 307
        Me.chkMarketing.Text = "Hide the Marketing Automation Tab"
        Me.chkMarketing.UseVisualStyleBackColor = True
        '
        'chkTimelineTab
        '
        Me.chkTimelineTab.AutoSize = True
        Me.chkTimelineTab.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkTimelineTab.Location = New System.Drawing.Point(246, 375)
        Me.chkTimelineTab.Name = "chkTimelineTab"
        Me.chkTimelineTab.Size = New System.Drawing.Size(149, 17)
        Me.chkTimelineTab.TabIndex = 306
        Me.chkTimelineTab.Text = "Hide the Timeline Tab"
        Me.chkTimelineTab.UseVisualStyleBackColor = True
        '
        'pnlColorRules
        '
        Me.pnlColorRules.BackColor = System.Drawing.Color.WhiteSmoke
        Me.pnlColorRules.Controls.Add(Me.btnQueryRemoveContact)
        Me.pnlColorRules.Controls.Add(Me.chkOptionIconsContacts)
        Me.pnlColorRules.Controls.Add(Me.radOptionCheckBoxContacts)
        Me.pnlColorRules.Controls.Add(Me.btnImageTabContact)
        Me.pnlColorRules.Controls.Add(Me.radOptionBlueXContacts)
        Me.pnlColorRules.Controls.Add(Me.radOptionOtherContacts)
        Me.pnlColorRules.Controls.Add(Me.radOptionGreenCirclesContacts)
        Me.pnlColorRules.Controls.Add(Me.lblOptionsContacts)
        Me.pnlColorRules.Controls.Add(Me.radOptionRedCirclesContacts)
        Me.pnlColorRules.Controls.Add(Me.radOptionYellowCirclesContacts)
        Me.pnlColorRules.Controls.Add(Me.lblExampleContacts)
        Me.pnlColorRules.Controls.Add(Me.radOptionPlusSignContacts)
        Me.pnlColorRules.Controls.Add(Me.chkDisplayGenricCountContacts)
        Me.pnlColorRules.Controls.Add(Me.pnlGenericContacts)
        Me.pnlColorRules.Controls.Add(Me.pnlOpportunityContacts)
        Me.pnlColorRules.Controls.Add(Me.pnlAactivityContacts)
        Me.pnlColorRules.Controls.Add(Me.pnlQryContacts)
        Me.pnlColorRules.Location = New System.Drawing.Point(234, 25)
        Me.pnlColorRules.Name = "pnlColorRules"
        Me.pnlColorRules.Size = New System.Drawing.Size(400, 323)
        Me.pnlColorRules.TabIndex = 263
        '
        'btnQueryRemoveContact
        '
        Me.btnQueryRemoveContact.ImageList = Me.imgTabButtons
        Me.btnQueryRemoveContact.Location = New System.Drawing.Point(10, 282)
        Me.btnQueryRemoveContact.Name = "btnQueryRemoveContact"
        Me.btnQueryRemoveContact.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Custom
        Me.btnQueryRemoveContact.OfficeCustomColor = System.Drawing.Color.White
        Me.btnQueryRemoveContact.Size = New System.Drawing.Size(219, 29)
        Me.btnQueryRemoveContact.TabIndex = 131
        Me.btnQueryRemoveContact.Text = "Remove selected tabs settings."
        '
        'chkOptionIconsContacts
        '
        Me.chkOptionIconsContacts.Location = New System.Drawing.Point(10, 11)
        Me.chkOptionIconsContacts.Name = "chkOptionIconsContacts"
        Me.chkOptionIconsContacts.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkOptionIconsContacts.Properties.Appearance.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkOptionIconsContacts.Properties.Appearance.Options.UseBackColor = True
        Me.chkOptionIconsContacts.Properties.Appearance.Options.UseFont = True
        Me.chkOptionIconsContacts.Properties.Caption = "Display Image"
        Me.chkOptionIconsContacts.Size = New System.Drawing.Size(294, 20)
        Me.chkOptionIconsContacts.TabIndex = 124
        '
        'radOptionCheckBoxContacts
        '
        Me.radOptionCheckBoxContacts.Enabled = False
        Me.radOptionCheckBoxContacts.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radOptionCheckBoxContacts.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.radOptionCheckBoxContacts.ImageKey = "tb_12_Circle_YellowInvert.png"
        Me.radOptionCheckBoxContacts.ImageList = Me.imgTabIndicatorIcons
        Me.radOptionCheckBoxContacts.Location = New System.Drawing.Point(236, 59)
        Me.radOptionCheckBoxContacts.Name = "radOptionCheckBoxContacts"
        Me.radOptionCheckBoxContacts.Size = New System.Drawing.Size(147, 24)
        Me.radOptionCheckBoxContacts.TabIndex = 4
        Me.radOptionCheckBoxContacts.TabStop = True
        Me.radOptionCheckBoxContacts.Text = "     Yellow Inverted"
        Me.radOptionCheckBoxContacts.UseVisualStyleBackColor = True
        '
        'btnImageTabContact
        '
        Me.btnImageTabContact.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnImageTabContact.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnImageTabContact.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnImageTabContact.Location = New System.Drawing.Point(141, 84)
        Me.btnImageTabContact.Name = "btnImageTabContact"
        Me.btnImageTabContact.Size = New System.Drawing.Size(101, 21)
        Me.btnImageTabContact.TabIndex = 260
        Me.btnImageTabContact.Text = "Select Image"
        Me.btnImageTabContact.UseVisualStyleBackColor = True
        '
        'radOptionBlueXContacts
        '
        Me.radOptionBlueXContacts.Enabled = False
        Me.radOptionBlueXContacts.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radOptionBlueXContacts.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.radOptionBlueXContacts.ImageKey = "tb_12_Circle_Blue.png"
        Me.radOptionBlueXContacts.ImageList = Me.imgTabIndicatorIcons
        Me.radOptionBlueXContacts.Location = New System.Drawing.Point(141, 33)
        Me.radOptionBlueXContacts.Name = "radOptionBlueXContacts"
        Me.radOptionBlueXContacts.Size = New System.Drawing.Size(92, 25)
        Me.radOptionBlueXContacts.TabIndex = 5
        Me.radOptionBlueXContacts.TabStop = True
        Me.radOptionBlueXContacts.Text = "     Blue"
        Me.radOptionBlueXContacts.UseVisualStyleBackColor = True
        '
        'radOptionOtherContacts
        '
        Me.radOptionOtherContacts.Enabled = False
        Me.radOptionOtherContacts.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radOptionOtherContacts.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.radOptionOtherContacts.ImageKey = "Other.png"
        Me.radOptionOtherContacts.ImageList = Me.imgTabIndicatorIcons
        Me.radOptionOtherContacts.Location = New System.Drawing.Point(35, 83)
        Me.radOptionOtherContacts.Name = "radOptionOtherContacts"
        Me.radOptionOtherContacts.Size = New System.Drawing.Size(100, 22)
        Me.radOptionOtherContacts.TabIndex = 125
        Me.radOptionOtherContacts.TabStop = True
        Me.radOptionOtherContacts.Text = "    Other"
        Me.radOptionOtherContacts.UseVisualStyleBackColor = True
        '
        'radOptionGreenCirclesContacts
        '
        Me.radOptionGreenCirclesContacts.Enabled = False
        Me.radOptionGreenCirclesContacts.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radOptionGreenCirclesContacts.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.radOptionGreenCirclesContacts.ImageKey = "tb_12_Circle_Green.png"
        Me.radOptionGreenCirclesContacts.ImageList = Me.imgTabIndicatorIcons
        Me.radOptionGreenCirclesContacts.Location = New System.Drawing.Point(35, 33)
        Me.radOptionGreenCirclesContacts.Name = "radOptionGreenCirclesContacts"
        Me.radOptionGreenCirclesContacts.Size = New System.Drawing.Size(92, 25)
        Me.radOptionGreenCirclesContacts.TabIndex = 1
        Me.radOptionGreenCirclesContacts.TabStop = True
        Me.radOptionGreenCirclesContacts.Text = "     Green"
        Me.radOptionGreenCirclesContacts.UseVisualStyleBackColor = True
        '
        'lblOptionsContacts
        '
        Me.lblOptionsContacts.BackColor = System.Drawing.Color.Transparent
        Me.lblOptionsContacts.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOptionsContacts.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblOptionsContacts.Location = New System.Drawing.Point(7, 164)
        Me.lblOptionsContacts.Name = "lblOptionsContacts"
        Me.lblOptionsContacts.Size = New System.Drawing.Size(297, 16)
        Me.lblOptionsContacts.TabIndex = 121
        Me.lblOptionsContacts.Text = "Display indicator if contact matches criteria."
        '
        'radOptionRedCirclesContacts
        '
        Me.radOptionRedCirclesContacts.Enabled = False
        Me.radOptionRedCirclesContacts.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radOptionRedCirclesContacts.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.radOptionRedCirclesContacts.ImageKey = "tb_12_Circle_Red.png"
        Me.radOptionRedCirclesContacts.ImageList = Me.imgTabIndicatorIcons
        Me.radOptionRedCirclesContacts.Location = New System.Drawing.Point(141, 57)
        Me.radOptionRedCirclesContacts.Name = "radOptionRedCirclesContacts"
        Me.radOptionRedCirclesContacts.Size = New System.Drawing.Size(92, 24)
        Me.radOptionRedCirclesContacts.TabIndex = 3
        Me.radOptionRedCirclesContacts.TabStop = True
        Me.radOptionRedCirclesContacts.Text = "     Red"
        Me.radOptionRedCirclesContacts.UseVisualStyleBackColor = True
        '
        'radOptionYellowCirclesContacts
        '
        Me.radOptionYellowCirclesContacts.Enabled = False
        Me.radOptionYellowCirclesContacts.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radOptionYellowCirclesContacts.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.radOptionYellowCirclesContacts.ImageKey = "tb_12_Circle_Yellow.png"
        Me.radOptionYellowCirclesContacts.ImageList = Me.imgTabIndicatorIcons
        Me.radOptionYellowCirclesContacts.Location = New System.Drawing.Point(35, 57)
        Me.radOptionYellowCirclesContacts.Name = "radOptionYellowCirclesContacts"
        Me.radOptionYellowCirclesContacts.Size = New System.Drawing.Size(92, 24)
        Me.radOptionYellowCirclesContacts.TabIndex = 2
        Me.radOptionYellowCirclesContacts.TabStop = True
        Me.radOptionYellowCirclesContacts.Text = "     Yellow"
        Me.radOptionYellowCirclesContacts.UseVisualStyleBackColor = True
        '
        'lblExampleContacts
        '
        Me.lblExampleContacts.Enabled = False
        Me.lblExampleContacts.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblExampleContacts.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblExampleContacts.Location = New System.Drawing.Point(32, 134)
        Me.lblExampleContacts.Name = "lblExampleContacts"
        Me.lblExampleContacts.Size = New System.Drawing.Size(238, 21)
        Me.lblExampleContacts.TabIndex = 18
        Me.lblExampleContacts.Text = "Example:  "" Opportunities (5)"""
        Me.lblExampleContacts.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'radOptionPlusSignContacts
        '
        Me.radOptionPlusSignContacts.Enabled = False
        Me.radOptionPlusSignContacts.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radOptionPlusSignContacts.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.radOptionPlusSignContacts.ImageKey = "tb_12_Circle_GreenInvert.png"
    End Sub

End Class
