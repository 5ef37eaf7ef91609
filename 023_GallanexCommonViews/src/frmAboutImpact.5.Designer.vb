Partial Class frmAboutImpact
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex

    Private Sub InitializeComponentPart5()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAboutImpact))
        Dim GridEX_TabsOpportunities_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        GridEX_TabsOpportunities_DesignTimeLayout.LayoutString = resources.GetString("GridEX_TabsOpportunities_DesignTimeLayout.LayoutString")
        Me.GridEX_TabsOpportunities.DesignTimeLayout = GridEX_TabsOpportunities_DesignTimeLayout
        Me.GridEX_TabsOpportunities.GridLines = Janus.Windows.GridEX.GridLines.Both
        Me.GridEX_TabsOpportunities.GridLineStyle = Janus.Windows.GridEX.GridLineStyle.Solid
        Me.GridEX_TabsOpportunities.GroupByBoxVisible = False
        Me.GridEX_TabsOpportunities.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
        Me.GridEX_TabsOpportunities.Location = New System.Drawing.Point(15, 25)
        Me.GridEX_TabsOpportunities.Name = "GridEX_TabsOpportunities"
        Me.GridEX_TabsOpportunities.ScrollBars = Janus.Windows.GridEX.ScrollBars.Vertical
        Me.GridEX_TabsOpportunities.Size = New System.Drawing.Size(200, 362)
        Me.GridEX_TabsOpportunities.TabIndex = 128
        '
        'GroupBoxOpportunities
        '
        Me.GroupBoxOpportunities.BackColor = System.Drawing.Color.Transparent
        Me.GroupBoxOpportunities.Controls.Add(Me.btnImageTabOpportunity)
        Me.GroupBoxOpportunities.Controls.Add(Me.radOptionOtherOpportunities)
        Me.GroupBoxOpportunities.Controls.Add(Me.lblOptionsOpportunities)
        Me.GroupBoxOpportunities.Controls.Add(Me.lblExampleOpportunities)
        Me.GroupBoxOpportunities.Controls.Add(Me.pnlGenericOpportunities)
        Me.GroupBoxOpportunities.Controls.Add(Me.chkOptionIconsOpportunities)
        Me.GroupBoxOpportunities.Controls.Add(Me.pnlAactivityOpportunities)
        Me.GroupBoxOpportunities.Controls.Add(Me.chkDisplayGenricCountOpportunities)
        Me.GroupBoxOpportunities.Controls.Add(Me.radOptionPlusSignOpportunities)
        Me.GroupBoxOpportunities.Controls.Add(Me.radOptionYellowCirclesOpportunities)
        Me.GroupBoxOpportunities.Controls.Add(Me.radOptionRedCirclesOpportunities)
        Me.GroupBoxOpportunities.Controls.Add(Me.radOptionGreenCirclesOpportunities)
        Me.GroupBoxOpportunities.Controls.Add(Me.radOptionBlueXOpportunities)
        Me.GroupBoxOpportunities.Controls.Add(Me.radOptionCheckBoxOpportunities)
        Me.GroupBoxOpportunities.Controls.Add(Me.pnlProductsOpportunities)
        Me.GroupBoxOpportunities.Controls.Add(Me.pnlQryOpportunities)
        Me.GroupBoxOpportunities.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBoxOpportunities.Location = New System.Drawing.Point(230, 20)
        Me.GroupBoxOpportunities.Margin = New System.Windows.Forms.Padding(2)
        Me.GroupBoxOpportunities.Name = "GroupBoxOpportunities"
        Me.GroupBoxOpportunities.Padding = New System.Windows.Forms.Padding(2)
        Me.GroupBoxOpportunities.Size = New System.Drawing.Size(410, 367)
        Me.GroupBoxOpportunities.TabIndex = 129
        Me.GroupBoxOpportunities.TabStop = False
        Me.GroupBoxOpportunities.Text = "Opportunity Tab Options"
        '
        'btnImageTabOpportunity
        '
        Me.btnImageTabOpportunity.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnImageTabOpportunity.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnImageTabOpportunity.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnImageTabOpportunity.Location = New System.Drawing.Point(154, 114)
        Me.btnImageTabOpportunity.Name = "btnImageTabOpportunity"
        Me.btnImageTabOpportunity.Size = New System.Drawing.Size(101, 21)
        Me.btnImageTabOpportunity.TabIndex = 262
        Me.btnImageTabOpportunity.Text = "Select Image"
        Me.btnImageTabOpportunity.UseVisualStyleBackColor = True
        '
        'radOptionOtherOpportunities
        '
        Me.radOptionOtherOpportunities.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radOptionOtherOpportunities.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.radOptionOtherOpportunities.ImageKey = "Other.png"
        Me.radOptionOtherOpportunities.ImageList = Me.imgTabIndicatorIcons
        Me.radOptionOtherOpportunities.Location = New System.Drawing.Point(48, 113)
        Me.radOptionOtherOpportunities.Name = "radOptionOtherOpportunities"
        Me.radOptionOtherOpportunities.Size = New System.Drawing.Size(100, 22)
        Me.radOptionOtherOpportunities.TabIndex = 261
        Me.radOptionOtherOpportunities.TabStop = True
        Me.radOptionOtherOpportunities.Text = "    Other"
        Me.radOptionOtherOpportunities.UseVisualStyleBackColor = True
        '
        'lblOptionsOpportunities
        '
        Me.lblOptionsOpportunities.BackColor = System.Drawing.Color.Transparent
        Me.lblOptionsOpportunities.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOptionsOpportunities.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblOptionsOpportunities.Location = New System.Drawing.Point(20, 199)
        Me.lblOptionsOpportunities.Name = "lblOptionsOpportunities"
        Me.lblOptionsOpportunities.Size = New System.Drawing.Size(297, 21)
        Me.lblOptionsOpportunities.TabIndex = 121
        Me.lblOptionsOpportunities.Text = "Display indicator if opportunity matches criteria."
        '
        'lblExampleOpportunities
        '
        Me.lblExampleOpportunities.Enabled = False
        Me.lblExampleOpportunities.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblExampleOpportunities.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblExampleOpportunities.Location = New System.Drawing.Point(45, 166)
        Me.lblExampleOpportunities.Name = "lblExampleOpportunities"
        Me.lblExampleOpportunities.Size = New System.Drawing.Size(238, 21)
        Me.lblExampleOpportunities.TabIndex = 18
        Me.lblExampleOpportunities.Text = "Example:  "" Opportunities (5)"""
        Me.lblExampleOpportunities.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlGenericOpportunities
        '
        Me.pnlGenericOpportunities.Controls.Add(Me.radCountAllGenericOpportunities)
        Me.pnlGenericOpportunities.Location = New System.Drawing.Point(23, 226)
        Me.pnlGenericOpportunities.Name = "pnlGenericOpportunities"
        Me.pnlGenericOpportunities.Size = New System.Drawing.Size(232, 72)
        Me.pnlGenericOpportunities.TabIndex = 11
        '
        'radCountAllGenericOpportunities
        '
        Me.radCountAllGenericOpportunities.BackColor = System.Drawing.Color.Transparent
        Me.radCountAllGenericOpportunities.Checked = True
        Me.radCountAllGenericOpportunities.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radCountAllGenericOpportunities.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.radCountAllGenericOpportunities.Location = New System.Drawing.Point(25, 0)
        Me.radCountAllGenericOpportunities.Name = "radCountAllGenericOpportunities"
        Me.radCountAllGenericOpportunities.Size = New System.Drawing.Size(242, 22)
        Me.radCountAllGenericOpportunities.TabIndex = 2
        Me.radCountAllGenericOpportunities.TabStop = True
        Me.radCountAllGenericOpportunities.Text = "Count all records"
        Me.radCountAllGenericOpportunities.UseVisualStyleBackColor = False
        '
        'chkOptionIconsOpportunities
        '
        Me.chkOptionIconsOpportunities.Location = New System.Drawing.Point(23, 29)
        Me.chkOptionIconsOpportunities.Name = "chkOptionIconsOpportunities"
        Me.chkOptionIconsOpportunities.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkOptionIconsOpportunities.Properties.Appearance.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkOptionIconsOpportunities.Properties.Appearance.Options.UseBackColor = True
        Me.chkOptionIconsOpportunities.Properties.Appearance.Options.UseFont = True
        Me.chkOptionIconsOpportunities.Properties.Caption = "Display Indicator"
        Me.chkOptionIconsOpportunities.Size = New System.Drawing.Size(131, 20)
        Me.chkOptionIconsOpportunities.TabIndex = 124
        '
        'pnlAactivityOpportunities
        '
        Me.pnlAactivityOpportunities.Controls.Add(Me.radActivitiesCountAllOpportunities)
        Me.pnlAactivityOpportunities.Controls.Add(Me.radActivitiesCountUnclearedOpportunities)
        Me.pnlAactivityOpportunities.Location = New System.Drawing.Point(23, 226)
        Me.pnlAactivityOpportunities.Name = "pnlAactivityOpportunities"
        Me.pnlAactivityOpportunities.Size = New System.Drawing.Size(267, 83)
        Me.pnlAactivityOpportunities.TabIndex = 9
        '
        'radActivitiesCountAllOpportunities
        '
        Me.radActivitiesCountAllOpportunities.BackColor = System.Drawing.Color.Transparent
        Me.radActivitiesCountAllOpportunities.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radActivitiesCountAllOpportunities.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.radActivitiesCountAllOpportunities.Location = New System.Drawing.Point(25, 0)
        Me.radActivitiesCountAllOpportunities.Name = "radActivitiesCountAllOpportunities"
        Me.radActivitiesCountAllOpportunities.Size = New System.Drawing.Size(181, 22)
        Me.radActivitiesCountAllOpportunities.TabIndex = 8
        Me.radActivitiesCountAllOpportunities.TabStop = True
        Me.radActivitiesCountAllOpportunities.Text = "Count all activities"
        Me.radActivitiesCountAllOpportunities.UseVisualStyleBackColor = False
        '
        'radActivitiesCountUnclearedOpportunities
        '
        Me.radActivitiesCountUnclearedOpportunities.BackColor = System.Drawing.Color.Transparent
        Me.radActivitiesCountUnclearedOpportunities.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radActivitiesCountUnclearedOpportunities.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.radActivitiesCountUnclearedOpportunities.Location = New System.Drawing.Point(25, 25)
        Me.radActivitiesCountUnclearedOpportunities.Name = "radActivitiesCountUnclearedOpportunities"
        Me.radActivitiesCountUnclearedOpportunities.Size = New System.Drawing.Size(218, 22)
        Me.radActivitiesCountUnclearedOpportunities.TabIndex = 9
        Me.radActivitiesCountUnclearedOpportunities.TabStop = True
        Me.radActivitiesCountUnclearedOpportunities.Text = "Count uncleared activities"
        Me.radActivitiesCountUnclearedOpportunities.UseVisualStyleBackColor = False
        '
        'chkDisplayGenricCountOpportunities
        '
        Me.chkDisplayGenricCountOpportunities.Location = New System.Drawing.Point(23, 145)
        Me.chkDisplayGenricCountOpportunities.Name = "chkDisplayGenricCountOpportunities"
        Me.chkDisplayGenricCountOpportunities.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkDisplayGenricCountOpportunities.Properties.Appearance.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDisplayGenricCountOpportunities.Properties.Appearance.Options.UseBackColor = True
        Me.chkDisplayGenricCountOpportunities.Properties.Appearance.Options.UseFont = True
        Me.chkDisplayGenricCountOpportunities.Properties.Caption = "Display count on tab"
        Me.chkDisplayGenricCountOpportunities.Size = New System.Drawing.Size(155, 20)
        Me.chkDisplayGenricCountOpportunities.TabIndex = 120
        '
        'radOptionPlusSignOpportunities
        '
        Me.radOptionPlusSignOpportunities.Enabled = False
        Me.radOptionPlusSignOpportunities.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radOptionPlusSignOpportunities.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.radOptionPlusSignOpportunities.ImageKey = "tb_12_Circle_YellowInvert.png"
        Me.radOptionPlusSignOpportunities.ImageList = Me.imgTabIndicatorIcons
        Me.radOptionPlusSignOpportunities.Location = New System.Drawing.Point(249, 87)
        Me.radOptionPlusSignOpportunities.Name = "radOptionPlusSignOpportunities"
        Me.radOptionPlusSignOpportunities.Size = New System.Drawing.Size(143, 29)
        Me.radOptionPlusSignOpportunities.TabIndex = 6
        Me.radOptionPlusSignOpportunities.TabStop = True
        Me.radOptionPlusSignOpportunities.Text = "     Yellow Inverted"
        Me.radOptionPlusSignOpportunities.UseVisualStyleBackColor = True
        '
        'radOptionYellowCirclesOpportunities
        '
        Me.radOptionYellowCirclesOpportunities.Enabled = False
        Me.radOptionYellowCirclesOpportunities.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radOptionYellowCirclesOpportunities.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.radOptionYellowCirclesOpportunities.ImageKey = "tb_12_Circle_Yellow.png"
        Me.radOptionYellowCirclesOpportunities.ImageList = Me.imgTabIndicatorIcons
        Me.radOptionYellowCirclesOpportunities.Location = New System.Drawing.Point(48, 85)
        Me.radOptionYellowCirclesOpportunities.Name = "radOptionYellowCirclesOpportunities"
        Me.radOptionYellowCirclesOpportunities.Size = New System.Drawing.Size(92, 28)
        Me.radOptionYellowCirclesOpportunities.TabIndex = 2
        Me.radOptionYellowCirclesOpportunities.TabStop = True
        Me.radOptionYellowCirclesOpportunities.Text = "     Yellow"
        Me.radOptionYellowCirclesOpportunities.UseVisualStyleBackColor = True
        '
        'radOptionRedCirclesOpportunities
        '
        Me.radOptionRedCirclesOpportunities.Enabled = False
        Me.radOptionRedCirclesOpportunities.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radOptionRedCirclesOpportunities.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.radOptionRedCirclesOpportunities.ImageKey = "tb_12_Circle_Red.png"
        Me.radOptionRedCirclesOpportunities.ImageList = Me.imgTabIndicatorIcons
        Me.radOptionRedCirclesOpportunities.Location = New System.Drawing.Point(154, 85)
        Me.radOptionRedCirclesOpportunities.Name = "radOptionRedCirclesOpportunities"
        Me.radOptionRedCirclesOpportunities.Size = New System.Drawing.Size(92, 28)
        Me.radOptionRedCirclesOpportunities.TabIndex = 3
        Me.radOptionRedCirclesOpportunities.TabStop = True
        Me.radOptionRedCirclesOpportunities.Text = "     Red"
        Me.radOptionRedCirclesOpportunities.UseVisualStyleBackColor = True
        '
        'radOptionGreenCirclesOpportunities
        '
        Me.radOptionGreenCirclesOpportunities.Enabled = False
        Me.radOptionGreenCirclesOpportunities.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radOptionGreenCirclesOpportunities.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.radOptionGreenCirclesOpportunities.ImageKey = "tb_12_Circle_Green.png"
        Me.radOptionGreenCirclesOpportunities.ImageList = Me.imgTabIndicatorIcons
        Me.radOptionGreenCirclesOpportunities.Location = New System.Drawing.Point(48, 56)
        Me.radOptionGreenCirclesOpportunities.Name = "radOptionGreenCirclesOpportunities"
        Me.radOptionGreenCirclesOpportunities.Size = New System.Drawing.Size(92, 29)
        Me.radOptionGreenCirclesOpportunities.TabIndex = 1
        Me.radOptionGreenCirclesOpportunities.TabStop = True
        Me.radOptionGreenCirclesOpportunities.Text = "     Green"
        Me.radOptionGreenCirclesOpportunities.UseVisualStyleBackColor = True
        '
        'radOptionBlueXOpportunities
        '
        Me.radOptionBlueXOpportunities.Enabled = False
        Me.radOptionBlueXOpportunities.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radOptionBlueXOpportunities.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.radOptionBlueXOpportunities.ImageKey = "tb_12_Circle_GreenInvert.png"
        Me.radOptionBlueXOpportunities.ImageList = Me.imgTabIndicatorIcons
        Me.radOptionBlueXOpportunities.Location = New System.Drawing.Point(249, 56)
        Me.radOptionBlueXOpportunities.Name = "radOptionBlueXOpportunities"
        Me.radOptionBlueXOpportunities.Size = New System.Drawing.Size(146, 29)
        Me.radOptionBlueXOpportunities.TabIndex = 5
        Me.radOptionBlueXOpportunities.TabStop = True
        Me.radOptionBlueXOpportunities.Text = "     Green Inverted"
        Me.radOptionBlueXOpportunities.UseVisualStyleBackColor = True
        '
        'radOptionCheckBoxOpportunities
        '
        Me.radOptionCheckBoxOpportunities.Enabled = False
        Me.radOptionCheckBoxOpportunities.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radOptionCheckBoxOpportunities.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.radOptionCheckBoxOpportunities.ImageKey = "tb_12_Circle_Blue.png"
        Me.radOptionCheckBoxOpportunities.ImageList = Me.imgTabIndicatorIcons
        Me.radOptionCheckBoxOpportunities.Location = New System.Drawing.Point(154, 56)
        Me.radOptionCheckBoxOpportunities.Name = "radOptionCheckBoxOpportunities"
        Me.radOptionCheckBoxOpportunities.Size = New System.Drawing.Size(125, 28)
        Me.radOptionCheckBoxOpportunities.TabIndex = 4
        Me.radOptionCheckBoxOpportunities.TabStop = True
        Me.radOptionCheckBoxOpportunities.Text = "     Blue"
        Me.radOptionCheckBoxOpportunities.UseVisualStyleBackColor = True
        '
        'pnlProductsOpportunities
        '
        Me.pnlProductsOpportunities.Controls.Add(Me.radOpportunitiesCountAllOpportunities)
        Me.pnlProductsOpportunities.Location = New System.Drawing.Point(23, 226)
        Me.pnlProductsOpportunities.Name = "pnlProductsOpportunities"
        Me.pnlProductsOpportunities.Size = New System.Drawing.Size(243, 101)
        Me.pnlProductsOpportunities.TabIndex = 10
        '
        'radOpportunitiesCountAllOpportunities
        '
        Me.radOpportunitiesCountAllOpportunities.BackColor = System.Drawing.Color.Transparent
        Me.radOpportunitiesCountAllOpportunities.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radOpportunitiesCountAllOpportunities.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.radOpportunitiesCountAllOpportunities.Location = New System.Drawing.Point(25, 0)
        Me.radOpportunitiesCountAllOpportunities.Name = "radOpportunitiesCountAllOpportunities"
        Me.radOpportunitiesCountAllOpportunities.Size = New System.Drawing.Size(207, 22)
        Me.radOpportunitiesCountAllOpportunities.TabIndex = 2
        Me.radOpportunitiesCountAllOpportunities.TabStop = True
        Me.radOpportunitiesCountAllOpportunities.Text = "Count all opportunities"
        Me.radOpportunitiesCountAllOpportunities.UseVisualStyleBackColor = False
        '
        'pnlQryOpportunities
        '
        Me.pnlQryOpportunities.Controls.Add(Me.lstQueriesOpportunities)
        Me.pnlQryOpportunities.Controls.Add(Me.btnQueryDeleteOpportunity)
        Me.pnlQryOpportunities.Controls.Add(Me.btnQueryNewOpportunity)
        Me.pnlQryOpportunities.Controls.Add(Me.btnQueryEditOpportunity)
        Me.pnlQryOpportunities.Location = New System.Drawing.Point(23, 226)
        Me.pnlQryOpportunities.Name = "pnlQryOpportunities"
        Me.pnlQryOpportunities.Size = New System.Drawing.Size(368, 113)
        Me.pnlQryOpportunities.TabIndex = 122
        Me.pnlQryOpportunities.Visible = False
        '
        'lstQueriesOpportunities
        '
        Me.lstQueriesOpportunities.FormattingEnabled = True
        Me.lstQueriesOpportunities.Location = New System.Drawing.Point(10, 0)
        Me.lstQueriesOpportunities.Name = "lstQueriesOpportunities"
        Me.lstQueriesOpportunities.Size = New System.Drawing.Size(238, 106)
        Me.lstQueriesOpportunities.TabIndex = 0
        '
        'btnQueryDeleteOpportunity
        '
        Me.btnQueryDeleteOpportunity.ImageKey = "Delete.bmp"
        Me.btnQueryDeleteOpportunity.ImageList = Me.imgTabButtons
        Me.btnQueryDeleteOpportunity.Location = New System.Drawing.Point(273, 73)
        Me.btnQueryDeleteOpportunity.Name = "btnQueryDeleteOpportunity"
        Me.btnQueryDeleteOpportunity.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Custom
        Me.btnQueryDeleteOpportunity.OfficeCustomColor = System.Drawing.Color.White
        Me.btnQueryDeleteOpportunity.Size = New System.Drawing.Size(75, 29)
        Me.btnQueryDeleteOpportunity.TabIndex = 130
        Me.btnQueryDeleteOpportunity.Text = "Delete"
        '
        'btnQueryNewOpportunity
        '
        Me.btnQueryNewOpportunity.ImageKey = "new.bmp"
        Me.btnQueryNewOpportunity.ImageList = Me.imgTabButtons
        Me.btnQueryNewOpportunity.Location = New System.Drawing.Point(273, 3)
        Me.btnQueryNewOpportunity.Name = "btnQueryNewOpportunity"
        Me.btnQueryNewOpportunity.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Custom
        Me.btnQueryNewOpportunity.OfficeCustomColor = System.Drawing.Color.White
        Me.btnQueryNewOpportunity.Size = New System.Drawing.Size(75, 29)
        Me.btnQueryNewOpportunity.TabIndex = 128
        Me.btnQueryNewOpportunity.Text = "New"
        '
        'btnQueryEditOpportunity
        '
        Me.btnQueryEditOpportunity.ImageKey = "edit.bmp"
        Me.btnQueryEditOpportunity.ImageList = Me.imgTabButtons
        Me.btnQueryEditOpportunity.Location = New System.Drawing.Point(273, 38)
        Me.btnQueryEditOpportunity.Name = "btnQueryEditOpportunity"
        Me.btnQueryEditOpportunity.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Custom
        Me.btnQueryEditOpportunity.OfficeCustomColor = System.Drawing.Color.White
        Me.btnQueryEditOpportunity.Size = New System.Drawing.Size(75, 29)
        Me.btnQueryEditOpportunity.TabIndex = 129
        Me.btnQueryEditOpportunity.Text = "Edit"
        '
        'Panel15
        '
        Me.Panel15.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel15.Location = New System.Drawing.Point(0, 0)
        Me.Panel15.Name = "Panel15"
        Me.Panel15.Size = New System.Drawing.Size(657, 414)
        Me.Panel15.TabIndex = 130
        '
        'TabHistory
        '
        Me.TabHistory.Controls.Add(Me.pnlHistory)
        Me.TabHistory.Name = "TabHistory"
        Me.TabHistory.Size = New System.Drawing.Size(695, 518)
        Me.TabHistory.Text = "  Histories"
        '
        'pnlHistory
        '
        Me.pnlHistory.BackColor = System.Drawing.Color.White
        Me.pnlHistory.Controls.Add(Me.Label26)
        Me.pnlHistory.Controls.Add(Me.txtBtn8)
        Me.pnlHistory.Controls.Add(Me.txtBtn7)
        Me.pnlHistory.Controls.Add(Me.txtBtn6)
        Me.pnlHistory.Controls.Add(Me.txtBtn5)
        Me.pnlHistory.Controls.Add(Me.txtBtn4)
        Me.pnlHistory.Controls.Add(Me.txtBtn3)
        Me.pnlHistory.Controls.Add(Me.txtBtn2)
        Me.pnlHistory.Controls.Add(Me.txtBtn1)
        Me.pnlHistory.Controls.Add(Me.Panel18)
        Me.pnlHistory.Controls.Add(Me.Label17)
        Me.pnlHistory.Controls.Add(Me.Label8)
        Me.pnlHistory.Controls.Add(Me.ComboBox4)
        Me.pnlHistory.Controls.Add(Me.ComboBox1)
        Me.pnlHistory.Controls.Add(Me.ComboBox5)
        Me.pnlHistory.Controls.Add(Me.cboTypes8)
        Me.pnlHistory.Controls.Add(Me.ComboBox6)
        Me.pnlHistory.Controls.Add(Me.cboTypes7)
        Me.pnlHistory.Controls.Add(Me.ComboBox7)
        Me.pnlHistory.Controls.Add(Me.cboTypes6)
        Me.pnlHistory.Controls.Add(Me.ComboBox8)
        Me.pnlHistory.Controls.Add(Me.cboTypes5)
        Me.pnlHistory.Controls.Add(Me.cboTypes4)
        Me.pnlHistory.Controls.Add(Me.cboTypes3)
        Me.pnlHistory.Controls.Add(Me.cboResults1)
        Me.pnlHistory.Controls.Add(Me.cboTypes2)
        Me.pnlHistory.Controls.Add(Me.cboResults2)
        Me.pnlHistory.Controls.Add(Me.cboTypes1)
        Me.pnlHistory.Controls.Add(Me.Label16)
        Me.pnlHistory.Controls.Add(Me.cboResults3)
        Me.pnlHistory.Controls.Add(Me.ComboBox3)
        Me.pnlHistory.Controls.Add(Me.chkOpen8)
        Me.pnlHistory.Controls.Add(Me.Label15)
        Me.pnlHistory.Controls.Add(Me.chkOpen7)
        Me.pnlHistory.Controls.Add(Me.chkOpen6)
        Me.pnlHistory.Controls.Add(Me.Label13)
        Me.pnlHistory.Controls.Add(Me.chkOpen5)
        Me.pnlHistory.Controls.Add(Me.ComboBox2)
        Me.pnlHistory.Controls.Add(Me.chkOpen4)
        Me.pnlHistory.Controls.Add(Me.Label10)
        Me.pnlHistory.Controls.Add(Me.cboResults8)
        Me.pnlHistory.Controls.Add(Me.cboResults7)
        Me.pnlHistory.Controls.Add(Me.chkOpen1)
        Me.pnlHistory.Controls.Add(Me.cboResults6)
        Me.pnlHistory.Controls.Add(Me.chkOpen2)
        Me.pnlHistory.Controls.Add(Me.cboResults5)
        Me.pnlHistory.Controls.Add(Me.cboResults4)
        Me.pnlHistory.Controls.Add(Me.chkOpen3)
        Me.pnlHistory.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlHistory.Location = New System.Drawing.Point(0, 0)
        Me.pnlHistory.Name = "pnlHistory"
        Me.pnlHistory.Size = New System.Drawing.Size(695, 518)
        Me.pnlHistory.TabIndex = 0
        '
        'Label26
        '
        Me.Label26.BackColor = System.Drawing.Color.Transparent
        Me.Label26.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label26.Location = New System.Drawing.Point(40, 326)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(570, 19)
        Me.Label26.TabIndex = 249
        Me.Label26.Text = "Perfect to record a history in one mouse click such as 'Left Message'"
        '
        'txtBtn8
        '
        Me.txtBtn8.AlignLabel = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtBtn8.AlignText = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtBtn8.BackGroundColor = System.Drawing.Color.White
        Me.txtBtn8.BorderColor = System.Drawing.Color.DarkGray
        Me.txtBtn8.BorderSize = 1
        Me.txtBtn8.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtBtn8.CornerDiameter = 4
        Me.txtBtn8.DataType = Gallanex.Common.Classes.CustomControls.DataTypes.Label
        Me.txtBtn8.DateValue = New Date(CType(0, Long))
        Me.txtBtn8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBtn8.FontColor = System.Drawing.Color.Black
        Me.txtBtn8.Fonts = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBtn8.hasPickList = False
        Me.txtBtn8.ImpactBorderStyle = Gallanex.Common.Classes.CustomControls.ImpactBorderStyle.All
        Me.txtBtn8.isReadOnly = False
        Me.txtBtn8.LabelText = Nothing
        Me.txtBtn8.LabelWidth = 90
        Me.txtBtn8.LayoutFieldText = ""
        Me.txtBtn8.LayoutLabelText = ""
        Me.txtBtn8.Location = New System.Drawing.Point(123, 260)
        Me.txtBtn8.MultiLine = False
        Me.txtBtn8.Name = "txtBtn8"
        Me.txtBtn8.Padding = New System.Windows.Forms.Padding(5, 2, 5, 2)
        Me.txtBtn8.ShowLabel = False
        Me.txtBtn8.Size = New System.Drawing.Size(80, 22)
        Me.txtBtn8.SoftenUnFocus = True
        Me.txtBtn8.TabIndex = 248
        Me.txtBtn8.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtBtn8.UseSystemPasswordChar = False
        Me.txtBtn8.Value = ""
        '
        'txtBtn7
        '
        Me.txtBtn7.AlignLabel = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtBtn7.AlignText = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtBtn7.BackGroundColor = System.Drawing.Color.White
        Me.txtBtn7.BorderColor = System.Drawing.Color.DarkGray
        Me.txtBtn7.BorderSize = 1
        Me.txtBtn7.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtBtn7.CornerDiameter = 4
        Me.txtBtn7.DataType = Gallanex.Common.Classes.CustomControls.DataTypes.Label
        Me.txtBtn7.DateValue = New Date(CType(0, Long))
        Me.txtBtn7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBtn7.FontColor = System.Drawing.Color.Black
        Me.txtBtn7.Fonts = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBtn7.hasPickList = False
        Me.txtBtn7.ImpactBorderStyle = Gallanex.Common.Classes.CustomControls.ImpactBorderStyle.All
        Me.txtBtn7.isReadOnly = False
        Me.txtBtn7.LabelText = Nothing
        Me.txtBtn7.LabelWidth = 90
        Me.txtBtn7.LayoutFieldText = ""
        Me.txtBtn7.LayoutLabelText = ""
        Me.txtBtn7.Location = New System.Drawing.Point(123, 235)
        Me.txtBtn7.MultiLine = False
        Me.txtBtn7.Name = "txtBtn7"
        Me.txtBtn7.Padding = New System.Windows.Forms.Padding(5, 2, 5, 2)
        Me.txtBtn7.ShowLabel = False
        Me.txtBtn7.Size = New System.Drawing.Size(80, 22)
        Me.txtBtn7.SoftenUnFocus = True
        Me.txtBtn7.TabIndex = 247
        Me.txtBtn7.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtBtn7.UseSystemPasswordChar = False
        Me.txtBtn7.Value = ""
        '
        'txtBtn6
        '
        Me.txtBtn6.AlignLabel = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtBtn6.AlignText = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtBtn6.BackGroundColor = System.Drawing.Color.White
        Me.txtBtn6.BorderColor = System.Drawing.Color.DarkGray
        Me.txtBtn6.BorderSize = 1
        Me.txtBtn6.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtBtn6.CornerDiameter = 4
        Me.txtBtn6.DataType = Gallanex.Common.Classes.CustomControls.DataTypes.Label
        Me.txtBtn6.DateValue = New Date(CType(0, Long))
        Me.txtBtn6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBtn6.FontColor = System.Drawing.Color.Black
        Me.txtBtn6.Fonts = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBtn6.hasPickList = False
        Me.txtBtn6.ImpactBorderStyle = Gallanex.Common.Classes.CustomControls.ImpactBorderStyle.All
        Me.txtBtn6.isReadOnly = False
        Me.txtBtn6.LabelText = Nothing
        Me.txtBtn6.LabelWidth = 90
        Me.txtBtn6.LayoutFieldText = ""
        Me.txtBtn6.LayoutLabelText = ""
        Me.txtBtn6.Location = New System.Drawing.Point(123, 210)
        Me.txtBtn6.MultiLine = False
        Me.txtBtn6.Name = "txtBtn6"
        Me.txtBtn6.Padding = New System.Windows.Forms.Padding(5, 2, 5, 2)
        Me.txtBtn6.ShowLabel = False
        Me.txtBtn6.Size = New System.Drawing.Size(80, 22)
        Me.txtBtn6.SoftenUnFocus = True
        Me.txtBtn6.TabIndex = 246
        Me.txtBtn6.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtBtn6.UseSystemPasswordChar = False
        Me.txtBtn6.Value = ""
        '
        'txtBtn5
        '
        Me.txtBtn5.AlignLabel = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtBtn5.AlignText = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtBtn5.BackGroundColor = System.Drawing.Color.White
        Me.txtBtn5.BorderColor = System.Drawing.Color.DarkGray
        Me.txtBtn5.BorderSize = 1
        Me.txtBtn5.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtBtn5.CornerDiameter = 4
        Me.txtBtn5.DataType = Gallanex.Common.Classes.CustomControls.DataTypes.Label
        Me.txtBtn5.DateValue = New Date(CType(0, Long))
        Me.txtBtn5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBtn5.FontColor = System.Drawing.Color.Black
        Me.txtBtn5.Fonts = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBtn5.hasPickList = False
        Me.txtBtn5.ImpactBorderStyle = Gallanex.Common.Classes.CustomControls.ImpactBorderStyle.All
        Me.txtBtn5.isReadOnly = False
        Me.txtBtn5.LabelText = Nothing
        Me.txtBtn5.LabelWidth = 90
        Me.txtBtn5.LayoutFieldText = ""
        Me.txtBtn5.LayoutLabelText = ""
        Me.txtBtn5.Location = New System.Drawing.Point(123, 185)
        Me.txtBtn5.MultiLine = False
        Me.txtBtn5.Name = "txtBtn5"
        Me.txtBtn5.Padding = New System.Windows.Forms.Padding(5, 2, 5, 2)
        Me.txtBtn5.ShowLabel = False
        Me.txtBtn5.Size = New System.Drawing.Size(80, 22)
        Me.txtBtn5.SoftenUnFocus = True
        Me.txtBtn5.TabIndex = 245
        Me.txtBtn5.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtBtn5.UseSystemPasswordChar = False
        Me.txtBtn5.Value = ""
        '
        'txtBtn4
        '
        Me.txtBtn4.AlignLabel = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtBtn4.AlignText = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtBtn4.BackGroundColor = System.Drawing.Color.White
        Me.txtBtn4.BorderColor = System.Drawing.Color.DarkGray
        Me.txtBtn4.BorderSize = 1
        Me.txtBtn4.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtBtn4.CornerDiameter = 4
        Me.txtBtn4.DataType = Gallanex.Common.Classes.CustomControls.DataTypes.Label
        Me.txtBtn4.DateValue = New Date(CType(0, Long))
        Me.txtBtn4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBtn4.FontColor = System.Drawing.Color.Black
        Me.txtBtn4.Fonts = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBtn4.hasPickList = False
        Me.txtBtn4.ImpactBorderStyle = Gallanex.Common.Classes.CustomControls.ImpactBorderStyle.All
        Me.txtBtn4.isReadOnly = False
        Me.txtBtn4.LabelText = Nothing
        Me.txtBtn4.LabelWidth = 90
        Me.txtBtn4.LayoutFieldText = ""
        Me.txtBtn4.LayoutLabelText = ""
        Me.txtBtn4.Location = New System.Drawing.Point(123, 160)
        Me.txtBtn4.MultiLine = False
        Me.txtBtn4.Name = "txtBtn4"
        Me.txtBtn4.Padding = New System.Windows.Forms.Padding(5, 2, 5, 2)
        Me.txtBtn4.ShowLabel = False
        Me.txtBtn4.Size = New System.Drawing.Size(80, 22)
        Me.txtBtn4.SoftenUnFocus = True
        Me.txtBtn4.TabIndex = 244
        Me.txtBtn4.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtBtn4.UseSystemPasswordChar = False
        Me.txtBtn4.Value = ""
        '
        'txtBtn3
        '
        Me.txtBtn3.AlignLabel = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtBtn3.AlignText = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtBtn3.BackGroundColor = System.Drawing.Color.White
        Me.txtBtn3.BorderColor = System.Drawing.Color.DarkGray
        Me.txtBtn3.BorderSize = 1
        Me.txtBtn3.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtBtn3.CornerDiameter = 4
        Me.txtBtn3.DataType = Gallanex.Common.Classes.CustomControls.DataTypes.Label
        Me.txtBtn3.DateValue = New Date(CType(0, Long))
        Me.txtBtn3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBtn3.FontColor = System.Drawing.Color.Black
        Me.txtBtn3.Fonts = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBtn3.hasPickList = False
        Me.txtBtn3.ImpactBorderStyle = Gallanex.Common.Classes.CustomControls.ImpactBorderStyle.All
        Me.txtBtn3.isReadOnly = False
        Me.txtBtn3.LabelText = Nothing
        Me.txtBtn3.LabelWidth = 90
        Me.txtBtn3.LayoutFieldText = ""
        Me.txtBtn3.LayoutLabelText = ""
        Me.txtBtn3.Location = New System.Drawing.Point(123, 135)
        Me.txtBtn3.MultiLine = False
        Me.txtBtn3.Name = "txtBtn3"
        Me.txtBtn3.Padding = New System.Windows.Forms.Padding(5, 2, 5, 2)
        Me.txtBtn3.ShowLabel = False
        Me.txtBtn3.Size = New System.Drawing.Size(80, 22)
        Me.txtBtn3.SoftenUnFocus = True
        Me.txtBtn3.TabIndex = 243
        Me.txtBtn3.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtBtn3.UseSystemPasswordChar = False
        Me.txtBtn3.Value = ""
        '
        'txtBtn2
        '
        Me.txtBtn2.AlignLabel = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtBtn2.AlignText = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtBtn2.BackGroundColor = System.Drawing.Color.White
        Me.txtBtn2.BorderColor = System.Drawing.Color.DarkGray
        Me.txtBtn2.BorderSize = 1
        Me.txtBtn2.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtBtn2.CornerDiameter = 4
        Me.txtBtn2.DataType = Gallanex.Common.Classes.CustomControls.DataTypes.Label
        Me.txtBtn2.DateValue = New Date(CType(0, Long))
        Me.txtBtn2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBtn2.FontColor = System.Drawing.Color.Black
        Me.txtBtn2.Fonts = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBtn2.hasPickList = False
        Me.txtBtn2.ImpactBorderStyle = Gallanex.Common.Classes.CustomControls.ImpactBorderStyle.All
        Me.txtBtn2.isReadOnly = False
        Me.txtBtn2.LabelText = Nothing
        Me.txtBtn2.LabelWidth = 90
        Me.txtBtn2.LayoutFieldText = ""
        Me.txtBtn2.LayoutLabelText = ""
        Me.txtBtn2.Location = New System.Drawing.Point(123, 110)
        Me.txtBtn2.MultiLine = False
        Me.txtBtn2.Name = "txtBtn2"
        Me.txtBtn2.Padding = New System.Windows.Forms.Padding(5, 2, 5, 2)
        Me.txtBtn2.ShowLabel = False
        Me.txtBtn2.Size = New System.Drawing.Size(80, 22)
        Me.txtBtn2.SoftenUnFocus = True
        Me.txtBtn2.TabIndex = 242
        Me.txtBtn2.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtBtn2.UseSystemPasswordChar = False
        Me.txtBtn2.Value = ""
        '
        'txtBtn1
        '
        Me.txtBtn1.AlignLabel = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtBtn1.AlignText = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtBtn1.BackGroundColor = System.Drawing.Color.White
        Me.txtBtn1.BorderColor = System.Drawing.Color.DarkGray
        Me.txtBtn1.BorderSize = 1
        Me.txtBtn1.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtBtn1.CornerDiameter = 4
        Me.txtBtn1.DataType = Gallanex.Common.Classes.CustomControls.DataTypes.Label
        Me.txtBtn1.DateValue = New Date(CType(0, Long))
        Me.txtBtn1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBtn1.FontColor = System.Drawing.Color.Black
        Me.txtBtn1.Fonts = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBtn1.hasPickList = False
        Me.txtBtn1.ImpactBorderStyle = Gallanex.Common.Classes.CustomControls.ImpactBorderStyle.All
        Me.txtBtn1.isReadOnly = False
        Me.txtBtn1.LabelText = Nothing
        Me.txtBtn1.LabelWidth = 90
        Me.txtBtn1.LayoutFieldText = ""
        Me.txtBtn1.LayoutLabelText = ""
        Me.txtBtn1.Location = New System.Drawing.Point(123, 85)
        Me.txtBtn1.MultiLine = False
        Me.txtBtn1.Name = "txtBtn1"
        Me.txtBtn1.Padding = New System.Windows.Forms.Padding(5, 2, 5, 2)
        Me.txtBtn1.ShowLabel = False
        Me.txtBtn1.Size = New System.Drawing.Size(80, 22)
        Me.txtBtn1.SoftenUnFocus = True
        Me.txtBtn1.TabIndex = 241
        Me.txtBtn1.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtBtn1.UseSystemPasswordChar = False
        Me.txtBtn1.Value = ""
        '
        'Panel18
        '
        Me.Panel18.Controls.Add(Me.Panel19)
        Me.Panel18.Controls.Add(Me.LabelControl18)
        Me.Panel18.Location = New System.Drawing.Point(20, 20)
        Me.Panel18.Name = "Panel18"
        Me.Panel18.Size = New System.Drawing.Size(680, 27)
        Me.Panel18.TabIndex = 239
        '
        'Panel19
        '
        Me.Panel19.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(142, Byte), Integer), CType(CType(54, Byte), Integer))
        Me.Panel19.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel19.Location = New System.Drawing.Point(0, 25)
        Me.Panel19.Name = "Panel19"
        Me.Panel19.Size = New System.Drawing.Size(680, 2)
        Me.Panel19.TabIndex = 238
        '
        'LabelControl18
        '
        Me.LabelControl18.Appearance.BackColor = System.Drawing.Color.White
        Me.LabelControl18.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl18.Appearance.Options.UseBackColor = True
        Me.LabelControl18.Appearance.Options.UseFont = True
        Me.LabelControl18.Location = New System.Drawing.Point(3, 3)
        Me.LabelControl18.Name = "LabelControl18"
        Me.LabelControl18.Size = New System.Drawing.Size(102, 16)
        Me.LabelControl18.TabIndex = 236
        Me.LabelControl18.Text = "History Buttons"
        '
        'Label17
        '
        Me.Label17.BackColor = System.Drawing.Color.Transparent
        Me.Label17.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label17.Location = New System.Drawing.Point(40, 303)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(570, 20)
        Me.Label17.TabIndex = 162
        Me.Label17.Text = "[ ] Open option OFF, a history will be created but the history window will not o" & _
            "pen. "
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label8.Location = New System.Drawing.Point(37, 68)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(33, 15)
        Me.Label8.TabIndex = 161
        Me.Label8.Text = "Color"
        '
        'ComboBox4
        '
        Me.ComboBox4.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.ComboBox4.Location = New System.Drawing.Point(40, 160)
        Me.ComboBox4.Name = "ComboBox4"
        Me.ComboBox4.Size = New System.Drawing.Size(73, 21)
        Me.ComboBox4.TabIndex = 15
        '
        'ComboBox1
        '
        Me.ComboBox1.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.ComboBox1.Location = New System.Drawing.Point(40, 86)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(73, 21)
        Me.ComboBox1.TabIndex = 0
        '
        'ComboBox5
        '
        Me.ComboBox5.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.ComboBox5.Location = New System.Drawing.Point(40, 186)
        Me.ComboBox5.Name = "ComboBox5"
        Me.ComboBox5.Size = New System.Drawing.Size(73, 21)
        Me.ComboBox5.TabIndex = 15
        '
        'cboTypes8
        '
        Me.cboTypes8.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cboTypes8.Location = New System.Drawing.Point(216, 260)
        Me.cboTypes8.Name = "cboTypes8"
        Me.cboTypes8.Size = New System.Drawing.Size(180, 21)
        Me.cboTypes8.TabIndex = 17
        '
        'ComboBox6
        '
        Me.ComboBox6.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.ComboBox6.Location = New System.Drawing.Point(40, 211)
        Me.ComboBox6.Name = "ComboBox6"
        Me.ComboBox6.Size = New System.Drawing.Size(73, 21)
        Me.ComboBox6.TabIndex = 15
        '
        'cboTypes7
        '
        Me.cboTypes7.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cboTypes7.Location = New System.Drawing.Point(216, 235)
        Me.cboTypes7.Name = "cboTypes7"
        Me.cboTypes7.Size = New System.Drawing.Size(180, 21)
        Me.cboTypes7.TabIndex = 17
        '
        'ComboBox7
        '
        Me.ComboBox7.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.ComboBox7.Location = New System.Drawing.Point(40, 236)
        Me.ComboBox7.Name = "ComboBox7"
        Me.ComboBox7.Size = New System.Drawing.Size(73, 21)
        Me.ComboBox7.TabIndex = 15
        '
        'cboTypes6
        '
        Me.cboTypes6.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cboTypes6.Location = New System.Drawing.Point(216, 210)
        Me.cboTypes6.Name = "cboTypes6"
        Me.cboTypes6.Size = New System.Drawing.Size(180, 21)
        Me.cboTypes6.TabIndex = 17
        '
        'ComboBox8
        '
        Me.ComboBox8.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.ComboBox8.Location = New System.Drawing.Point(40, 260)
        Me.ComboBox8.Name = "ComboBox8"
        Me.ComboBox8.Size = New System.Drawing.Size(73, 21)
        Me.ComboBox8.TabIndex = 15
        '
        'cboTypes5
        '
        Me.cboTypes5.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cboTypes5.Location = New System.Drawing.Point(216, 185)
        Me.cboTypes5.Name = "cboTypes5"
        Me.cboTypes5.Size = New System.Drawing.Size(180, 21)
        Me.cboTypes5.TabIndex = 17
        '
        'cboTypes4
        '
        Me.cboTypes4.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cboTypes4.Location = New System.Drawing.Point(216, 160)
        Me.cboTypes4.Name = "cboTypes4"
        Me.cboTypes4.Size = New System.Drawing.Size(180, 21)
        Me.cboTypes4.TabIndex = 17
        '
        'cboTypes3
        '
        Me.cboTypes3.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cboTypes3.Location = New System.Drawing.Point(216, 135)
        Me.cboTypes3.Name = "cboTypes3"
        Me.cboTypes3.Size = New System.Drawing.Size(180, 21)
        Me.cboTypes3.TabIndex = 12
        '
        'cboResults1
        '
        Me.cboResults1.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cboResults1.Location = New System.Drawing.Point(409, 85)
        Me.cboResults1.Name = "cboResults1"
        Me.cboResults1.Size = New System.Drawing.Size(180, 21)
        Me.cboResults1.TabIndex = 3
        '
        'cboTypes2
        '
        Me.cboTypes2.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cboTypes2.Location = New System.Drawing.Point(216, 110)
        Me.cboTypes2.Name = "cboTypes2"
        Me.cboTypes2.Size = New System.Drawing.Size(180, 21)
        Me.cboTypes2.TabIndex = 7
        '
        'cboResults2
        '
        Me.cboResults2.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cboResults2.Location = New System.Drawing.Point(409, 110)
        Me.cboResults2.Name = "cboResults2"
        Me.cboResults2.Size = New System.Drawing.Size(180, 21)
        Me.cboResults2.TabIndex = 8
        '
        'cboTypes1
        '
        Me.cboTypes1.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cboTypes1.Location = New System.Drawing.Point(216, 85)
        Me.cboTypes1.Name = "cboTypes1"
        Me.cboTypes1.Size = New System.Drawing.Size(180, 21)
        Me.cboTypes1.TabIndex = 2
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        Me.Label16.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label16.Location = New System.Drawing.Point(215, 69)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(87, 15)
        Me.Label16.TabIndex = 135
        Me.Label16.Text = "Activity Name"
        '
        'cboResults3
        '
        Me.cboResults3.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cboResults3.Location = New System.Drawing.Point(409, 135)
        Me.cboResults3.Name = "cboResults3"
        Me.cboResults3.Size = New System.Drawing.Size(180, 21)
        Me.cboResults3.TabIndex = 13
        '
        'ComboBox3
        '
        Me.ComboBox3.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.ComboBox3.Location = New System.Drawing.Point(40, 136)
        Me.ComboBox3.Name = "ComboBox3"
        Me.ComboBox3.Size = New System.Drawing.Size(73, 21)
        Me.ComboBox3.TabIndex = 10
        '
        'chkOpen8
        '
        Me.chkOpen8.Location = New System.Drawing.Point(603, 260)
        Me.chkOpen8.Name = "chkOpen8"
        Me.chkOpen8.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkOpen8.Properties.Appearance.Options.UseBackColor = True
        Me.chkOpen8.Properties.Caption = "Open"
        Me.chkOpen8.Size = New System.Drawing.Size(52, 20)
        Me.chkOpen8.TabIndex = 19
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label15.Location = New System.Drawing.Point(406, 69)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(106, 15)
        Me.Label15.TabIndex = 136
        Me.Label15.Text = "Results"
        '
        'chkOpen7
        '
        Me.chkOpen7.Location = New System.Drawing.Point(603, 235)
        Me.chkOpen7.Name = "chkOpen7"
        Me.chkOpen7.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkOpen7.Properties.Appearance.Options.UseBackColor = True
        Me.chkOpen7.Properties.Caption = "Open"
        Me.chkOpen7.Size = New System.Drawing.Size(52, 20)
        Me.chkOpen7.TabIndex = 19
        '
        'chkOpen6
        '
        Me.chkOpen6.Location = New System.Drawing.Point(603, 210)
        Me.chkOpen6.Name = "chkOpen6"
        Me.chkOpen6.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkOpen6.Properties.Appearance.Options.UseBackColor = True
        Me.chkOpen6.Properties.Caption = "Open"
        Me.chkOpen6.Size = New System.Drawing.Size(52, 20)
        Me.chkOpen6.TabIndex = 19
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label13.Location = New System.Drawing.Point(599, 69)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(81, 15)
        Me.Label13.TabIndex = 137
        Me.Label13.Text = "Open on click"
        '
        'chkOpen5
        '
        Me.chkOpen5.Location = New System.Drawing.Point(603, 185)
        Me.chkOpen5.Name = "chkOpen5"
        Me.chkOpen5.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkOpen5.Properties.Appearance.Options.UseBackColor = True
        Me.chkOpen5.Properties.Caption = "Open"
        Me.chkOpen5.Size = New System.Drawing.Size(52, 20)
        Me.chkOpen5.TabIndex = 19
        '
        'ComboBox2
        '
        Me.ComboBox2.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.ComboBox2.Location = New System.Drawing.Point(40, 111)
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.Size = New System.Drawing.Size(73, 21)
        Me.ComboBox2.TabIndex = 5
        '
        'chkOpen4
        '
        Me.chkOpen4.Location = New System.Drawing.Point(603, 160)
        Me.chkOpen4.Name = "chkOpen4"
        Me.chkOpen4.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkOpen4.Properties.Appearance.Options.UseBackColor = True
        Me.chkOpen4.Properties.Caption = "Open"
        Me.chkOpen4.Size = New System.Drawing.Size(52, 20)
        Me.chkOpen4.TabIndex = 19
    End Sub

End Class
