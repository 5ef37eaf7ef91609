Imports Gallanex.Common.Utilities.Utilities
Imports Gallanex.Common.GridEx.GridExSupport.TypeConverters
Imports Gallanex.Common.Data.Data
Imports Gallanex.Common.Classes.MessageBoxes
Imports Gallanex.Common.Classes.Messages
Imports Gallanex.Common.Classes.CustomControls
Partial Public Class frmAboutImpact
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex

    Private Sub InitializeComponentPart4()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAboutImpact))
        Dim GridEX_TabsCompanies_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Dim GridEX_TabsGroups_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Me.radOptionPlusSignContacts.ImageList = Me.imgTabIndicatorIcons
        Me.radOptionPlusSignContacts.Location = New System.Drawing.Point(236, 33)
        Me.radOptionPlusSignContacts.Name = "radOptionPlusSignContacts"
        Me.radOptionPlusSignContacts.Size = New System.Drawing.Size(144, 25)
        Me.radOptionPlusSignContacts.TabIndex = 6
        Me.radOptionPlusSignContacts.TabStop = True
        Me.radOptionPlusSignContacts.Text = "     Green Inverted"
        Me.radOptionPlusSignContacts.UseVisualStyleBackColor = True
        '
        'chkDisplayGenricCountContacts
        '
        Me.chkDisplayGenricCountContacts.Location = New System.Drawing.Point(10, 115)
        Me.chkDisplayGenricCountContacts.Name = "chkDisplayGenricCountContacts"
        Me.chkDisplayGenricCountContacts.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkDisplayGenricCountContacts.Properties.Appearance.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDisplayGenricCountContacts.Properties.Appearance.Options.UseBackColor = True
        Me.chkDisplayGenricCountContacts.Properties.Appearance.Options.UseFont = True
        Me.chkDisplayGenricCountContacts.Properties.Caption = "Display count"
        Me.chkDisplayGenricCountContacts.Size = New System.Drawing.Size(155, 20)
        Me.chkDisplayGenricCountContacts.TabIndex = 120
        '
        'pnlGenericContacts
        '
        Me.pnlGenericContacts.Controls.Add(Me.radCountAllGenericContacts)
        Me.pnlGenericContacts.Location = New System.Drawing.Point(10, 186)
        Me.pnlGenericContacts.Name = "pnlGenericContacts"
        Me.pnlGenericContacts.Size = New System.Drawing.Size(219, 72)
        Me.pnlGenericContacts.TabIndex = 11
        '
        'radCountAllGenericContacts
        '
        Me.radCountAllGenericContacts.BackColor = System.Drawing.Color.Transparent
        Me.radCountAllGenericContacts.Checked = True
        Me.radCountAllGenericContacts.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radCountAllGenericContacts.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.radCountAllGenericContacts.Location = New System.Drawing.Point(25, 2)
        Me.radCountAllGenericContacts.Name = "radCountAllGenericContacts"
        Me.radCountAllGenericContacts.Size = New System.Drawing.Size(345, 22)
        Me.radCountAllGenericContacts.TabIndex = 2
        Me.radCountAllGenericContacts.TabStop = True
        Me.radCountAllGenericContacts.Text = "Count all records"
        Me.radCountAllGenericContacts.UseVisualStyleBackColor = False
        '
        'pnlOpportunityContacts
        '
        Me.pnlOpportunityContacts.Controls.Add(Me.radOpportunitiesCountAllContacts)
        Me.pnlOpportunityContacts.Controls.Add(Me.radOpportunitiesCountOpenContacts)
        Me.pnlOpportunityContacts.Location = New System.Drawing.Point(10, 186)
        Me.pnlOpportunityContacts.Name = "pnlOpportunityContacts"
        Me.pnlOpportunityContacts.Size = New System.Drawing.Size(243, 58)
        Me.pnlOpportunityContacts.TabIndex = 10
        '
        'radOpportunitiesCountAllContacts
        '
        Me.radOpportunitiesCountAllContacts.BackColor = System.Drawing.Color.Transparent
        Me.radOpportunitiesCountAllContacts.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radOpportunitiesCountAllContacts.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.radOpportunitiesCountAllContacts.Location = New System.Drawing.Point(25, 0)
        Me.radOpportunitiesCountAllContacts.Name = "radOpportunitiesCountAllContacts"
        Me.radOpportunitiesCountAllContacts.Size = New System.Drawing.Size(207, 22)
        Me.radOpportunitiesCountAllContacts.TabIndex = 2
        Me.radOpportunitiesCountAllContacts.TabStop = True
        Me.radOpportunitiesCountAllContacts.Text = "Count all opportunities"
        Me.radOpportunitiesCountAllContacts.UseVisualStyleBackColor = False
        '
        'radOpportunitiesCountOpenContacts
        '
        Me.radOpportunitiesCountOpenContacts.BackColor = System.Drawing.Color.Transparent
        Me.radOpportunitiesCountOpenContacts.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radOpportunitiesCountOpenContacts.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.radOpportunitiesCountOpenContacts.Location = New System.Drawing.Point(25, 25)
        Me.radOpportunitiesCountOpenContacts.Name = "radOpportunitiesCountOpenContacts"
        Me.radOpportunitiesCountOpenContacts.Size = New System.Drawing.Size(207, 22)
        Me.radOpportunitiesCountOpenContacts.TabIndex = 0
        Me.radOpportunitiesCountOpenContacts.TabStop = True
        Me.radOpportunitiesCountOpenContacts.Text = "Count open opportunities"
        Me.radOpportunitiesCountOpenContacts.UseVisualStyleBackColor = False
        '
        'pnlAactivityContacts
        '
        Me.pnlAactivityContacts.Controls.Add(Me.radActivitiesCountAllContacts)
        Me.pnlAactivityContacts.Controls.Add(Me.radActivitiesCountUnclearedContacts)
        Me.pnlAactivityContacts.Location = New System.Drawing.Point(10, 186)
        Me.pnlAactivityContacts.Name = "pnlAactivityContacts"
        Me.pnlAactivityContacts.Size = New System.Drawing.Size(267, 83)
        Me.pnlAactivityContacts.TabIndex = 9
        '
        'radActivitiesCountAllContacts
        '
        Me.radActivitiesCountAllContacts.BackColor = System.Drawing.Color.Transparent
        Me.radActivitiesCountAllContacts.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radActivitiesCountAllContacts.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.radActivitiesCountAllContacts.Location = New System.Drawing.Point(25, 0)
        Me.radActivitiesCountAllContacts.Name = "radActivitiesCountAllContacts"
        Me.radActivitiesCountAllContacts.Size = New System.Drawing.Size(181, 22)
        Me.radActivitiesCountAllContacts.TabIndex = 8
        Me.radActivitiesCountAllContacts.TabStop = True
        Me.radActivitiesCountAllContacts.Text = "Count all activities"
        Me.radActivitiesCountAllContacts.UseVisualStyleBackColor = False
        '
        'radActivitiesCountUnclearedContacts
        '
        Me.radActivitiesCountUnclearedContacts.BackColor = System.Drawing.Color.Transparent
        Me.radActivitiesCountUnclearedContacts.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radActivitiesCountUnclearedContacts.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.radActivitiesCountUnclearedContacts.Location = New System.Drawing.Point(25, 25)
        Me.radActivitiesCountUnclearedContacts.Name = "radActivitiesCountUnclearedContacts"
        Me.radActivitiesCountUnclearedContacts.Size = New System.Drawing.Size(218, 22)
        Me.radActivitiesCountUnclearedContacts.TabIndex = 9
        Me.radActivitiesCountUnclearedContacts.TabStop = True
        Me.radActivitiesCountUnclearedContacts.Text = "Count uncleared activities"
        Me.radActivitiesCountUnclearedContacts.UseVisualStyleBackColor = False
        '
        'pnlQryContacts
        '
        Me.pnlQryContacts.Controls.Add(Me.lstQueriesContacts)
        Me.pnlQryContacts.Controls.Add(Me.btnQueryDeleteContact)
        Me.pnlQryContacts.Controls.Add(Me.btnQueryNewContact)
        Me.pnlQryContacts.Controls.Add(Me.btnQueryEditContact)
        Me.pnlQryContacts.Location = New System.Drawing.Point(10, 186)
        Me.pnlQryContacts.Name = "pnlQryContacts"
        Me.pnlQryContacts.Size = New System.Drawing.Size(368, 94)
        Me.pnlQryContacts.TabIndex = 122
        Me.pnlQryContacts.Visible = False
        '
        'lstQueriesContacts
        '
        Me.lstQueriesContacts.FormattingEnabled = True
        Me.lstQueriesContacts.Location = New System.Drawing.Point(10, 0)
        Me.lstQueriesContacts.Name = "lstQueriesContacts"
        Me.lstQueriesContacts.Size = New System.Drawing.Size(238, 84)
        Me.lstQueriesContacts.TabIndex = 0
        '
        'btnQueryDeleteContact
        '
        Me.btnQueryDeleteContact.ImageKey = "Delete.bmp"
        Me.btnQueryDeleteContact.ImageList = Me.imgTabButtons
        Me.btnQueryDeleteContact.Location = New System.Drawing.Point(273, 63)
        Me.btnQueryDeleteContact.Name = "btnQueryDeleteContact"
        Me.btnQueryDeleteContact.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Custom
        Me.btnQueryDeleteContact.OfficeCustomColor = System.Drawing.Color.White
        Me.btnQueryDeleteContact.Size = New System.Drawing.Size(75, 29)
        Me.btnQueryDeleteContact.TabIndex = 130
        Me.btnQueryDeleteContact.Text = "Delete"
        '
        'btnQueryNewContact
        '
        Me.btnQueryNewContact.ImageKey = "new.bmp"
        Me.btnQueryNewContact.ImageList = Me.imgTabButtons
        Me.btnQueryNewContact.Location = New System.Drawing.Point(273, 3)
        Me.btnQueryNewContact.Name = "btnQueryNewContact"
        Me.btnQueryNewContact.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Custom
        Me.btnQueryNewContact.OfficeCustomColor = System.Drawing.Color.White
        Me.btnQueryNewContact.Size = New System.Drawing.Size(75, 29)
        Me.btnQueryNewContact.TabIndex = 128
        Me.btnQueryNewContact.Text = "New"
        '
        'btnQueryEditContact
        '
        Me.btnQueryEditContact.ImageKey = "edit.bmp"
        Me.btnQueryEditContact.ImageList = Me.imgTabButtons
        Me.btnQueryEditContact.Location = New System.Drawing.Point(273, 33)
        Me.btnQueryEditContact.Name = "btnQueryEditContact"
        Me.btnQueryEditContact.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Custom
        Me.btnQueryEditContact.OfficeCustomColor = System.Drawing.Color.White
        Me.btnQueryEditContact.Size = New System.Drawing.Size(75, 29)
        Me.btnQueryEditContact.TabIndex = 129
        Me.btnQueryEditContact.Text = "Edit"
        '
        'uitpCompanies
        '
        Me.uitpCompanies.Controls.Add(Me.GridEX_TabsCompanies)
        Me.uitpCompanies.Controls.Add(Me.GroupBoxCompanies)
        Me.uitpCompanies.Controls.Add(Me.Panel11)
        Me.uitpCompanies.Key = "uitpCompanies"
        Me.uitpCompanies.Location = New System.Drawing.Point(1, 33)
        Me.uitpCompanies.Name = "uitpCompanies"
        Me.uitpCompanies.Size = New System.Drawing.Size(657, 414)
        Me.uitpCompanies.TabStop = True
        Me.uitpCompanies.Text = "Companies"
        '
        'GridEX_TabsCompanies
        '
        Me.GridEX_TabsCompanies.ColumnAutoResize = True
        Me.GridEX_TabsCompanies.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.[True]
        GridEX_TabsCompanies_DesignTimeLayout.LayoutString = resources.GetString("GridEX_TabsCompanies_DesignTimeLayout.LayoutString")
        Me.GridEX_TabsCompanies.DesignTimeLayout = GridEX_TabsCompanies_DesignTimeLayout
        Me.GridEX_TabsCompanies.GridLines = Janus.Windows.GridEX.GridLines.Vertical
        Me.GridEX_TabsCompanies.GridLineStyle = Janus.Windows.GridEX.GridLineStyle.Solid
        Me.GridEX_TabsCompanies.GroupByBoxVisible = False
        Me.GridEX_TabsCompanies.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
        Me.GridEX_TabsCompanies.Location = New System.Drawing.Point(15, 25)
        Me.GridEX_TabsCompanies.Name = "GridEX_TabsCompanies"
        Me.GridEX_TabsCompanies.ScrollBars = Janus.Windows.GridEX.ScrollBars.Vertical
        Me.GridEX_TabsCompanies.Size = New System.Drawing.Size(200, 362)
        Me.GridEX_TabsCompanies.TabIndex = 128
        '
        'GroupBoxCompanies
        '
        Me.GroupBoxCompanies.BackColor = System.Drawing.Color.Transparent
        Me.GroupBoxCompanies.Controls.Add(Me.btnImageTabCompany)
        Me.GroupBoxCompanies.Controls.Add(Me.radOptionOtherCompanies)
        Me.GroupBoxCompanies.Controls.Add(Me.pnlGenericCompanies)
        Me.GroupBoxCompanies.Controls.Add(Me.pnlAactivityCompanies)
        Me.GroupBoxCompanies.Controls.Add(Me.pnlOpportunityCompanies)
        Me.GroupBoxCompanies.Controls.Add(Me.pnlQryCompanies)
        Me.GroupBoxCompanies.Controls.Add(Me.lblOptionsCompanies)
        Me.GroupBoxCompanies.Controls.Add(Me.lblExampleCompanies)
        Me.GroupBoxCompanies.Controls.Add(Me.chkOptionIconsCompanies)
        Me.GroupBoxCompanies.Controls.Add(Me.chkDisplayGenricCountCompanies)
        Me.GroupBoxCompanies.Controls.Add(Me.radOptionPlusSignCompanies)
        Me.GroupBoxCompanies.Controls.Add(Me.radOptionYellowCirclesCompanies)
        Me.GroupBoxCompanies.Controls.Add(Me.radOptionRedCirclesCompanies)
        Me.GroupBoxCompanies.Controls.Add(Me.radOptionGreenCirclesCompanies)
        Me.GroupBoxCompanies.Controls.Add(Me.radOptionBlueXCompanies)
        Me.GroupBoxCompanies.Controls.Add(Me.radOptionCheckBoxCompanies)
        Me.GroupBoxCompanies.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBoxCompanies.Location = New System.Drawing.Point(230, 20)
        Me.GroupBoxCompanies.Margin = New System.Windows.Forms.Padding(2)
        Me.GroupBoxCompanies.Name = "GroupBoxCompanies"
        Me.GroupBoxCompanies.Padding = New System.Windows.Forms.Padding(2)
        Me.GroupBoxCompanies.Size = New System.Drawing.Size(410, 367)
        Me.GroupBoxCompanies.TabIndex = 129
        Me.GroupBoxCompanies.TabStop = False
        Me.GroupBoxCompanies.Text = "Company Tab Options"
        '
        'btnImageTabCompany
        '
        Me.btnImageTabCompany.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnImageTabCompany.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnImageTabCompany.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnImageTabCompany.Location = New System.Drawing.Point(154, 114)
        Me.btnImageTabCompany.Name = "btnImageTabCompany"
        Me.btnImageTabCompany.Size = New System.Drawing.Size(101, 21)
        Me.btnImageTabCompany.TabIndex = 262
        Me.btnImageTabCompany.Text = "Select Image"
        Me.btnImageTabCompany.UseVisualStyleBackColor = True
        '
        'radOptionOtherCompanies
        '
        Me.radOptionOtherCompanies.Enabled = False
        Me.radOptionOtherCompanies.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radOptionOtherCompanies.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.radOptionOtherCompanies.ImageKey = "Other.png"
        Me.radOptionOtherCompanies.ImageList = Me.imgTabIndicatorIcons
        Me.radOptionOtherCompanies.Location = New System.Drawing.Point(48, 113)
        Me.radOptionOtherCompanies.Name = "radOptionOtherCompanies"
        Me.radOptionOtherCompanies.Size = New System.Drawing.Size(100, 22)
        Me.radOptionOtherCompanies.TabIndex = 261
        Me.radOptionOtherCompanies.TabStop = True
        Me.radOptionOtherCompanies.Text = "    Other"
        Me.radOptionOtherCompanies.UseVisualStyleBackColor = True
        '
        'pnlGenericCompanies
        '
        Me.pnlGenericCompanies.Controls.Add(Me.radCountAllGenericCompanies)
        Me.pnlGenericCompanies.Location = New System.Drawing.Point(23, 226)
        Me.pnlGenericCompanies.Name = "pnlGenericCompanies"
        Me.pnlGenericCompanies.Size = New System.Drawing.Size(232, 72)
        Me.pnlGenericCompanies.TabIndex = 127
        '
        'radCountAllGenericCompanies
        '
        Me.radCountAllGenericCompanies.BackColor = System.Drawing.Color.Transparent
        Me.radCountAllGenericCompanies.Checked = True
        Me.radCountAllGenericCompanies.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radCountAllGenericCompanies.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.radCountAllGenericCompanies.Location = New System.Drawing.Point(25, 0)
        Me.radCountAllGenericCompanies.Name = "radCountAllGenericCompanies"
        Me.radCountAllGenericCompanies.Size = New System.Drawing.Size(242, 22)
        Me.radCountAllGenericCompanies.TabIndex = 2
        Me.radCountAllGenericCompanies.TabStop = True
        Me.radCountAllGenericCompanies.Text = "Count all records"
        Me.radCountAllGenericCompanies.UseVisualStyleBackColor = False
        '
        'pnlAactivityCompanies
        '
        Me.pnlAactivityCompanies.Controls.Add(Me.radActivitiesCountAllCompanies)
        Me.pnlAactivityCompanies.Controls.Add(Me.radActivitiesCountUnclearedCompanies)
        Me.pnlAactivityCompanies.Location = New System.Drawing.Point(23, 226)
        Me.pnlAactivityCompanies.Name = "pnlAactivityCompanies"
        Me.pnlAactivityCompanies.Size = New System.Drawing.Size(267, 83)
        Me.pnlAactivityCompanies.TabIndex = 125
        '
        'radActivitiesCountAllCompanies
        '
        Me.radActivitiesCountAllCompanies.BackColor = System.Drawing.Color.Transparent
        Me.radActivitiesCountAllCompanies.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radActivitiesCountAllCompanies.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.radActivitiesCountAllCompanies.Location = New System.Drawing.Point(25, 0)
        Me.radActivitiesCountAllCompanies.Name = "radActivitiesCountAllCompanies"
        Me.radActivitiesCountAllCompanies.Size = New System.Drawing.Size(181, 22)
        Me.radActivitiesCountAllCompanies.TabIndex = 8
        Me.radActivitiesCountAllCompanies.TabStop = True
        Me.radActivitiesCountAllCompanies.Text = "Count all activities"
        Me.radActivitiesCountAllCompanies.UseVisualStyleBackColor = False
        '
        'radActivitiesCountUnclearedCompanies
        '
        Me.radActivitiesCountUnclearedCompanies.BackColor = System.Drawing.Color.Transparent
        Me.radActivitiesCountUnclearedCompanies.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radActivitiesCountUnclearedCompanies.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.radActivitiesCountUnclearedCompanies.Location = New System.Drawing.Point(25, 25)
        Me.radActivitiesCountUnclearedCompanies.Name = "radActivitiesCountUnclearedCompanies"
        Me.radActivitiesCountUnclearedCompanies.Size = New System.Drawing.Size(218, 22)
        Me.radActivitiesCountUnclearedCompanies.TabIndex = 9
        Me.radActivitiesCountUnclearedCompanies.TabStop = True
        Me.radActivitiesCountUnclearedCompanies.Text = "Count uncleared activities"
        Me.radActivitiesCountUnclearedCompanies.UseVisualStyleBackColor = False
        '
        'pnlOpportunityCompanies
        '
        Me.pnlOpportunityCompanies.Controls.Add(Me.radOpportunitiesCountAllCompanies)
        Me.pnlOpportunityCompanies.Controls.Add(Me.radOpportunitiesCountOpenCompanies)
        Me.pnlOpportunityCompanies.Location = New System.Drawing.Point(23, 226)
        Me.pnlOpportunityCompanies.Name = "pnlOpportunityCompanies"
        Me.pnlOpportunityCompanies.Size = New System.Drawing.Size(243, 68)
        Me.pnlOpportunityCompanies.TabIndex = 126
        '
        'radOpportunitiesCountAllCompanies
        '
        Me.radOpportunitiesCountAllCompanies.BackColor = System.Drawing.Color.Transparent
        Me.radOpportunitiesCountAllCompanies.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radOpportunitiesCountAllCompanies.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.radOpportunitiesCountAllCompanies.Location = New System.Drawing.Point(25, 0)
        Me.radOpportunitiesCountAllCompanies.Name = "radOpportunitiesCountAllCompanies"
        Me.radOpportunitiesCountAllCompanies.Size = New System.Drawing.Size(207, 22)
        Me.radOpportunitiesCountAllCompanies.TabIndex = 2
        Me.radOpportunitiesCountAllCompanies.TabStop = True
        Me.radOpportunitiesCountAllCompanies.Text = "Count all opportunities"
        Me.radOpportunitiesCountAllCompanies.UseVisualStyleBackColor = False
        '
        'radOpportunitiesCountOpenCompanies
        '
        Me.radOpportunitiesCountOpenCompanies.BackColor = System.Drawing.Color.Transparent
        Me.radOpportunitiesCountOpenCompanies.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radOpportunitiesCountOpenCompanies.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.radOpportunitiesCountOpenCompanies.Location = New System.Drawing.Point(25, 25)
        Me.radOpportunitiesCountOpenCompanies.Name = "radOpportunitiesCountOpenCompanies"
        Me.radOpportunitiesCountOpenCompanies.Size = New System.Drawing.Size(207, 22)
        Me.radOpportunitiesCountOpenCompanies.TabIndex = 0
        Me.radOpportunitiesCountOpenCompanies.TabStop = True
        Me.radOpportunitiesCountOpenCompanies.Text = "Count open opportunities"
        Me.radOpportunitiesCountOpenCompanies.UseVisualStyleBackColor = False
        '
        'pnlQryCompanies
        '
        Me.pnlQryCompanies.Controls.Add(Me.lstQueriesCompanies)
        Me.pnlQryCompanies.Controls.Add(Me.btnQueryDeleteCompany)
        Me.pnlQryCompanies.Controls.Add(Me.btnQueryNewCompany)
        Me.pnlQryCompanies.Controls.Add(Me.btnQueryEditCompany)
        Me.pnlQryCompanies.Location = New System.Drawing.Point(23, 226)
        Me.pnlQryCompanies.Name = "pnlQryCompanies"
        Me.pnlQryCompanies.Size = New System.Drawing.Size(360, 131)
        Me.pnlQryCompanies.TabIndex = 128
        Me.pnlQryCompanies.Visible = False
        '
        'lstQueriesCompanies
        '
        Me.lstQueriesCompanies.FormattingEnabled = True
        Me.lstQueriesCompanies.Location = New System.Drawing.Point(10, 0)
        Me.lstQueriesCompanies.Name = "lstQueriesCompanies"
        Me.lstQueriesCompanies.Size = New System.Drawing.Size(238, 106)
        Me.lstQueriesCompanies.TabIndex = 0
        '
        'btnQueryDeleteCompany
        '
        Me.btnQueryDeleteCompany.ImageKey = "Delete.bmp"
        Me.btnQueryDeleteCompany.ImageList = Me.imgTabButtons
        Me.btnQueryDeleteCompany.Location = New System.Drawing.Point(273, 73)
        Me.btnQueryDeleteCompany.Name = "btnQueryDeleteCompany"
        Me.btnQueryDeleteCompany.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Custom
        Me.btnQueryDeleteCompany.OfficeCustomColor = System.Drawing.Color.White
        Me.btnQueryDeleteCompany.Size = New System.Drawing.Size(75, 29)
        Me.btnQueryDeleteCompany.TabIndex = 130
        Me.btnQueryDeleteCompany.Text = "Delete"
        '
        'btnQueryNewCompany
        '
        Me.btnQueryNewCompany.ImageKey = "new.bmp"
        Me.btnQueryNewCompany.ImageList = Me.imgTabButtons
        Me.btnQueryNewCompany.Location = New System.Drawing.Point(273, 3)
        Me.btnQueryNewCompany.Name = "btnQueryNewCompany"
        Me.btnQueryNewCompany.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Custom
        Me.btnQueryNewCompany.OfficeCustomColor = System.Drawing.Color.White
        Me.btnQueryNewCompany.Size = New System.Drawing.Size(75, 29)
        Me.btnQueryNewCompany.TabIndex = 128
        Me.btnQueryNewCompany.Text = "New"
        '
        'btnQueryEditCompany
        '
        Me.btnQueryEditCompany.ImageKey = "edit.bmp"
        Me.btnQueryEditCompany.ImageList = Me.imgTabButtons
        Me.btnQueryEditCompany.Location = New System.Drawing.Point(273, 38)
        Me.btnQueryEditCompany.Name = "btnQueryEditCompany"
        Me.btnQueryEditCompany.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Custom
        Me.btnQueryEditCompany.OfficeCustomColor = System.Drawing.Color.White
        Me.btnQueryEditCompany.Size = New System.Drawing.Size(75, 29)
        Me.btnQueryEditCompany.TabIndex = 129
        Me.btnQueryEditCompany.Text = "Edit"
        '
        'lblOptionsCompanies
        '
        Me.lblOptionsCompanies.BackColor = System.Drawing.Color.Transparent
        Me.lblOptionsCompanies.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOptionsCompanies.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblOptionsCompanies.Location = New System.Drawing.Point(20, 199)
        Me.lblOptionsCompanies.Name = "lblOptionsCompanies"
        Me.lblOptionsCompanies.Size = New System.Drawing.Size(297, 21)
        Me.lblOptionsCompanies.TabIndex = 121
        Me.lblOptionsCompanies.Text = "Display indicator if company matches criteria."
        '
        'lblExampleCompanies
        '
        Me.lblExampleCompanies.Enabled = False
        Me.lblExampleCompanies.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblExampleCompanies.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblExampleCompanies.Location = New System.Drawing.Point(45, 166)
        Me.lblExampleCompanies.Name = "lblExampleCompanies"
        Me.lblExampleCompanies.Size = New System.Drawing.Size(238, 21)
        Me.lblExampleCompanies.TabIndex = 18
        Me.lblExampleCompanies.Text = "Example:  "" Opportunities (5)"""
        Me.lblExampleCompanies.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkOptionIconsCompanies
        '
        Me.chkOptionIconsCompanies.Location = New System.Drawing.Point(23, 29)
        Me.chkOptionIconsCompanies.Name = "chkOptionIconsCompanies"
        Me.chkOptionIconsCompanies.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkOptionIconsCompanies.Properties.Appearance.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkOptionIconsCompanies.Properties.Appearance.Options.UseBackColor = True
        Me.chkOptionIconsCompanies.Properties.Appearance.Options.UseFont = True
        Me.chkOptionIconsCompanies.Properties.Caption = "Display Indicator"
        Me.chkOptionIconsCompanies.Size = New System.Drawing.Size(131, 20)
        Me.chkOptionIconsCompanies.TabIndex = 124
        '
        'chkDisplayGenricCountCompanies
        '
        Me.chkDisplayGenricCountCompanies.Location = New System.Drawing.Point(23, 145)
        Me.chkDisplayGenricCountCompanies.Name = "chkDisplayGenricCountCompanies"
        Me.chkDisplayGenricCountCompanies.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkDisplayGenricCountCompanies.Properties.Appearance.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDisplayGenricCountCompanies.Properties.Appearance.Options.UseBackColor = True
        Me.chkDisplayGenricCountCompanies.Properties.Appearance.Options.UseFont = True
        Me.chkDisplayGenricCountCompanies.Properties.Caption = "Display count on tab"
        Me.chkDisplayGenricCountCompanies.Size = New System.Drawing.Size(155, 20)
        Me.chkDisplayGenricCountCompanies.TabIndex = 120
        '
        'radOptionPlusSignCompanies
        '
        Me.radOptionPlusSignCompanies.Enabled = False
        Me.radOptionPlusSignCompanies.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radOptionPlusSignCompanies.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.radOptionPlusSignCompanies.ImageKey = "tb_12_Circle_YellowInvert.png"
        Me.radOptionPlusSignCompanies.ImageList = Me.imgTabIndicatorIcons
        Me.radOptionPlusSignCompanies.Location = New System.Drawing.Point(249, 87)
        Me.radOptionPlusSignCompanies.Name = "radOptionPlusSignCompanies"
        Me.radOptionPlusSignCompanies.Size = New System.Drawing.Size(161, 29)
        Me.radOptionPlusSignCompanies.TabIndex = 6
        Me.radOptionPlusSignCompanies.TabStop = True
        Me.radOptionPlusSignCompanies.Text = "     Yellow Inverted"
        Me.radOptionPlusSignCompanies.UseVisualStyleBackColor = True
        '
        'radOptionYellowCirclesCompanies
        '
        Me.radOptionYellowCirclesCompanies.Enabled = False
        Me.radOptionYellowCirclesCompanies.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radOptionYellowCirclesCompanies.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.radOptionYellowCirclesCompanies.ImageKey = "tb_12_Circle_Yellow.png"
        Me.radOptionYellowCirclesCompanies.ImageList = Me.imgTabIndicatorIcons
        Me.radOptionYellowCirclesCompanies.Location = New System.Drawing.Point(48, 85)
        Me.radOptionYellowCirclesCompanies.Name = "radOptionYellowCirclesCompanies"
        Me.radOptionYellowCirclesCompanies.Size = New System.Drawing.Size(92, 28)
        Me.radOptionYellowCirclesCompanies.TabIndex = 2
        Me.radOptionYellowCirclesCompanies.TabStop = True
        Me.radOptionYellowCirclesCompanies.Text = "     Yellow"
        Me.radOptionYellowCirclesCompanies.UseVisualStyleBackColor = True
        '
        'radOptionRedCirclesCompanies
        '
        Me.radOptionRedCirclesCompanies.Enabled = False
        Me.radOptionRedCirclesCompanies.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radOptionRedCirclesCompanies.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.radOptionRedCirclesCompanies.ImageKey = "tb_12_Circle_Red.png"
        Me.radOptionRedCirclesCompanies.ImageList = Me.imgTabIndicatorIcons
        Me.radOptionRedCirclesCompanies.Location = New System.Drawing.Point(154, 85)
        Me.radOptionRedCirclesCompanies.Name = "radOptionRedCirclesCompanies"
        Me.radOptionRedCirclesCompanies.Size = New System.Drawing.Size(92, 28)
        Me.radOptionRedCirclesCompanies.TabIndex = 3
        Me.radOptionRedCirclesCompanies.TabStop = True
        Me.radOptionRedCirclesCompanies.Text = "     Red"
        Me.radOptionRedCirclesCompanies.UseVisualStyleBackColor = True
        '
        'radOptionGreenCirclesCompanies
        '
        Me.radOptionGreenCirclesCompanies.Enabled = False
        Me.radOptionGreenCirclesCompanies.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radOptionGreenCirclesCompanies.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.radOptionGreenCirclesCompanies.ImageKey = "tb_12_Circle_Green.png"
        Me.radOptionGreenCirclesCompanies.ImageList = Me.imgTabIndicatorIcons
        Me.radOptionGreenCirclesCompanies.Location = New System.Drawing.Point(48, 56)
        Me.radOptionGreenCirclesCompanies.Name = "radOptionGreenCirclesCompanies"
        Me.radOptionGreenCirclesCompanies.Size = New System.Drawing.Size(92, 29)
        Me.radOptionGreenCirclesCompanies.TabIndex = 1
        Me.radOptionGreenCirclesCompanies.TabStop = True
        Me.radOptionGreenCirclesCompanies.Text = "     Green"
        Me.radOptionGreenCirclesCompanies.UseVisualStyleBackColor = True
        '
        'radOptionBlueXCompanies
        '
        Me.radOptionBlueXCompanies.Enabled = False
        Me.radOptionBlueXCompanies.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radOptionBlueXCompanies.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.radOptionBlueXCompanies.ImageKey = "tb_12_Circle_GreenInvert.png"
        Me.radOptionBlueXCompanies.ImageList = Me.imgTabIndicatorIcons
        Me.radOptionBlueXCompanies.Location = New System.Drawing.Point(249, 56)
        Me.radOptionBlueXCompanies.Name = "radOptionBlueXCompanies"
        Me.radOptionBlueXCompanies.Size = New System.Drawing.Size(156, 29)
        Me.radOptionBlueXCompanies.TabIndex = 5
        Me.radOptionBlueXCompanies.TabStop = True
        Me.radOptionBlueXCompanies.Text = "     Green Inverted"
        Me.radOptionBlueXCompanies.UseVisualStyleBackColor = True
        '
        'radOptionCheckBoxCompanies
        '
        Me.radOptionCheckBoxCompanies.Enabled = False
        Me.radOptionCheckBoxCompanies.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radOptionCheckBoxCompanies.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.radOptionCheckBoxCompanies.ImageKey = "tb_12_Circle_Blue.png"
        Me.radOptionCheckBoxCompanies.ImageList = Me.imgTabIndicatorIcons
        Me.radOptionCheckBoxCompanies.Location = New System.Drawing.Point(154, 56)
        Me.radOptionCheckBoxCompanies.Name = "radOptionCheckBoxCompanies"
        Me.radOptionCheckBoxCompanies.Size = New System.Drawing.Size(125, 28)
        Me.radOptionCheckBoxCompanies.TabIndex = 4
        Me.radOptionCheckBoxCompanies.TabStop = True
        Me.radOptionCheckBoxCompanies.Text = "     Blue"
        Me.radOptionCheckBoxCompanies.UseVisualStyleBackColor = True
        '
        'Panel11
        '
        Me.Panel11.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel11.Location = New System.Drawing.Point(0, 0)
        Me.Panel11.Name = "Panel11"
        Me.Panel11.Size = New System.Drawing.Size(657, 414)
        Me.Panel11.TabIndex = 130
        '
        'uitpGroups
        '
        Me.uitpGroups.Controls.Add(Me.GridEX_TabsGroups)
        Me.uitpGroups.Controls.Add(Me.GroupBoxGroup)
        Me.uitpGroups.Controls.Add(Me.Panel14)
        Me.uitpGroups.Key = "uitpGroups"
        Me.uitpGroups.Location = New System.Drawing.Point(1, 33)
        Me.uitpGroups.Name = "uitpGroups"
        Me.uitpGroups.Size = New System.Drawing.Size(616, 356)
        Me.uitpGroups.TabStop = True
        Me.uitpGroups.Text = "Groups"
        '
        'GridEX_TabsGroups
        '
        Me.GridEX_TabsGroups.ColumnAutoResize = True
        Me.GridEX_TabsGroups.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.[True]
        GridEX_TabsGroups_DesignTimeLayout.LayoutString = resources.GetString("GridEX_TabsGroups_DesignTimeLayout.LayoutString")
        Me.GridEX_TabsGroups.DesignTimeLayout = GridEX_TabsGroups_DesignTimeLayout
        Me.GridEX_TabsGroups.GridLines = Janus.Windows.GridEX.GridLines.Vertical
        Me.GridEX_TabsGroups.GridLineStyle = Janus.Windows.GridEX.GridLineStyle.Solid
        Me.GridEX_TabsGroups.GroupByBoxVisible = False
        Me.GridEX_TabsGroups.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
        Me.GridEX_TabsGroups.Location = New System.Drawing.Point(15, 25)
        Me.GridEX_TabsGroups.Name = "GridEX_TabsGroups"
        Me.GridEX_TabsGroups.ScrollBars = Janus.Windows.GridEX.ScrollBars.Vertical
        Me.GridEX_TabsGroups.Size = New System.Drawing.Size(200, 362)
        Me.GridEX_TabsGroups.TabIndex = 128
        '
        'GroupBoxGroup
        '
        Me.GroupBoxGroup.BackColor = System.Drawing.Color.Transparent
        Me.GroupBoxGroup.Controls.Add(Me.btnImageTabGroup)
        Me.GroupBoxGroup.Controls.Add(Me.radOptionOtherGroups)
        Me.GroupBoxGroup.Controls.Add(Me.lblOptionsGroups)
        Me.GroupBoxGroup.Controls.Add(Me.lblExampleGroups)
        Me.GroupBoxGroup.Controls.Add(Me.pnlGenericGroups)
        Me.GroupBoxGroup.Controls.Add(Me.chkOptionIconsGroups)
        Me.GroupBoxGroup.Controls.Add(Me.pnlAactivityGroups)
        Me.GroupBoxGroup.Controls.Add(Me.chkDisplayGenricCountGroups)
        Me.GroupBoxGroup.Controls.Add(Me.radOptionPlusSignGroups)
        Me.GroupBoxGroup.Controls.Add(Me.radOptionYellowCirclesGroups)
        Me.GroupBoxGroup.Controls.Add(Me.radOptionRedCirclesGroups)
        Me.GroupBoxGroup.Controls.Add(Me.radOptionGreenCirclesGroups)
        Me.GroupBoxGroup.Controls.Add(Me.radOptionBlueXGroups)
        Me.GroupBoxGroup.Controls.Add(Me.radOptionCheckBoxGroups)
        Me.GroupBoxGroup.Controls.Add(Me.pnlOpportunityGroups)
        Me.GroupBoxGroup.Controls.Add(Me.pnlQryGroups)
        Me.GroupBoxGroup.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBoxGroup.Location = New System.Drawing.Point(230, 20)
        Me.GroupBoxGroup.Margin = New System.Windows.Forms.Padding(2)
        Me.GroupBoxGroup.Name = "GroupBoxGroup"
        Me.GroupBoxGroup.Padding = New System.Windows.Forms.Padding(2)
        Me.GroupBoxGroup.Size = New System.Drawing.Size(410, 367)
        Me.GroupBoxGroup.TabIndex = 129
        Me.GroupBoxGroup.TabStop = False
        Me.GroupBoxGroup.Text = "Group Tab Options"
        '
        'btnImageTabGroup
        '
        Me.btnImageTabGroup.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnImageTabGroup.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnImageTabGroup.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnImageTabGroup.Location = New System.Drawing.Point(154, 114)
        Me.btnImageTabGroup.Name = "btnImageTabGroup"
        Me.btnImageTabGroup.Size = New System.Drawing.Size(101, 21)
        Me.btnImageTabGroup.TabIndex = 262
        Me.btnImageTabGroup.Text = "Select Image"
        Me.btnImageTabGroup.UseVisualStyleBackColor = True
        '
        'radOptionOtherGroups
        '
        Me.radOptionOtherGroups.Enabled = False
        Me.radOptionOtherGroups.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radOptionOtherGroups.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.radOptionOtherGroups.ImageKey = "Other.png"
        Me.radOptionOtherGroups.ImageList = Me.imgTabIndicatorIcons
        Me.radOptionOtherGroups.Location = New System.Drawing.Point(48, 113)
        Me.radOptionOtherGroups.Name = "radOptionOtherGroups"
        Me.radOptionOtherGroups.Size = New System.Drawing.Size(100, 22)
        Me.radOptionOtherGroups.TabIndex = 261
        Me.radOptionOtherGroups.TabStop = True
        Me.radOptionOtherGroups.Text = "    Other"
        Me.radOptionOtherGroups.UseVisualStyleBackColor = True
        '
        'lblOptionsGroups
        '
        Me.lblOptionsGroups.BackColor = System.Drawing.Color.Transparent
        Me.lblOptionsGroups.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOptionsGroups.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblOptionsGroups.Location = New System.Drawing.Point(20, 199)
        Me.lblOptionsGroups.Name = "lblOptionsGroups"
        Me.lblOptionsGroups.Size = New System.Drawing.Size(297, 21)
        Me.lblOptionsGroups.TabIndex = 121
        Me.lblOptionsGroups.Text = "Display indicator if group matches criteria."
        '
        'lblExampleGroups
        '
        Me.lblExampleGroups.Enabled = False
        Me.lblExampleGroups.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblExampleGroups.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblExampleGroups.Location = New System.Drawing.Point(45, 166)
        Me.lblExampleGroups.Name = "lblExampleGroups"
        Me.lblExampleGroups.Size = New System.Drawing.Size(238, 21)
        Me.lblExampleGroups.TabIndex = 18
        Me.lblExampleGroups.Text = "Example:  "" Opportunities (5)"""
        Me.lblExampleGroups.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlGenericGroups
        '
        Me.pnlGenericGroups.Controls.Add(Me.radCountAllGenericGroups)
        Me.pnlGenericGroups.Location = New System.Drawing.Point(23, 226)
        Me.pnlGenericGroups.Name = "pnlGenericGroups"
        Me.pnlGenericGroups.Size = New System.Drawing.Size(232, 72)
        Me.pnlGenericGroups.TabIndex = 11
        '
        'radCountAllGenericGroups
        '
        Me.radCountAllGenericGroups.BackColor = System.Drawing.Color.Transparent
        Me.radCountAllGenericGroups.Checked = True
        Me.radCountAllGenericGroups.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radCountAllGenericGroups.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.radCountAllGenericGroups.Location = New System.Drawing.Point(25, 0)
        Me.radCountAllGenericGroups.Name = "radCountAllGenericGroups"
        Me.radCountAllGenericGroups.Size = New System.Drawing.Size(242, 22)
        Me.radCountAllGenericGroups.TabIndex = 2
        Me.radCountAllGenericGroups.TabStop = True
        Me.radCountAllGenericGroups.Text = "Count all records"
        Me.radCountAllGenericGroups.UseVisualStyleBackColor = False
        '
        'chkOptionIconsGroups
        '
        Me.chkOptionIconsGroups.Location = New System.Drawing.Point(23, 29)
        Me.chkOptionIconsGroups.Name = "chkOptionIconsGroups"
        Me.chkOptionIconsGroups.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkOptionIconsGroups.Properties.Appearance.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkOptionIconsGroups.Properties.Appearance.Options.UseBackColor = True
        Me.chkOptionIconsGroups.Properties.Appearance.Options.UseFont = True
        Me.chkOptionIconsGroups.Properties.Caption = "Display Indicator"
        Me.chkOptionIconsGroups.Size = New System.Drawing.Size(131, 20)
        Me.chkOptionIconsGroups.TabIndex = 124
        '
        'pnlAactivityGroups
        '
        Me.pnlAactivityGroups.Controls.Add(Me.radActivitiesCountAllGroups)
        Me.pnlAactivityGroups.Controls.Add(Me.radActivitiesCountUnclearedGroups)
        Me.pnlAactivityGroups.Location = New System.Drawing.Point(23, 226)
        Me.pnlAactivityGroups.Name = "pnlAactivityGroups"
        Me.pnlAactivityGroups.Size = New System.Drawing.Size(267, 83)
        Me.pnlAactivityGroups.TabIndex = 9
        '
        'radActivitiesCountAllGroups
        '
        Me.radActivitiesCountAllGroups.BackColor = System.Drawing.Color.Transparent
        Me.radActivitiesCountAllGroups.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radActivitiesCountAllGroups.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.radActivitiesCountAllGroups.Location = New System.Drawing.Point(25, 0)
        Me.radActivitiesCountAllGroups.Name = "radActivitiesCountAllGroups"
        Me.radActivitiesCountAllGroups.Size = New System.Drawing.Size(181, 22)
        Me.radActivitiesCountAllGroups.TabIndex = 8
        Me.radActivitiesCountAllGroups.TabStop = True
        Me.radActivitiesCountAllGroups.Text = "Count all activities"
        Me.radActivitiesCountAllGroups.UseVisualStyleBackColor = False
        '
        'radActivitiesCountUnclearedGroups
        '
        Me.radActivitiesCountUnclearedGroups.BackColor = System.Drawing.Color.Transparent
        Me.radActivitiesCountUnclearedGroups.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radActivitiesCountUnclearedGroups.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.radActivitiesCountUnclearedGroups.Location = New System.Drawing.Point(25, 25)
        Me.radActivitiesCountUnclearedGroups.Name = "radActivitiesCountUnclearedGroups"
        Me.radActivitiesCountUnclearedGroups.Size = New System.Drawing.Size(218, 22)
        Me.radActivitiesCountUnclearedGroups.TabIndex = 9
        Me.radActivitiesCountUnclearedGroups.TabStop = True
        Me.radActivitiesCountUnclearedGroups.Text = "Count uncleared activities"
        Me.radActivitiesCountUnclearedGroups.UseVisualStyleBackColor = False
        '
        'chkDisplayGenricCountGroups
        '
        Me.chkDisplayGenricCountGroups.Location = New System.Drawing.Point(23, 145)
        Me.chkDisplayGenricCountGroups.Name = "chkDisplayGenricCountGroups"
        Me.chkDisplayGenricCountGroups.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkDisplayGenricCountGroups.Properties.Appearance.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDisplayGenricCountGroups.Properties.Appearance.Options.UseBackColor = True
        Me.chkDisplayGenricCountGroups.Properties.Appearance.Options.UseFont = True
        Me.chkDisplayGenricCountGroups.Properties.Caption = "Display count on tab"
        Me.chkDisplayGenricCountGroups.Size = New System.Drawing.Size(155, 20)
        Me.chkDisplayGenricCountGroups.TabIndex = 120
        '
        'radOptionPlusSignGroups
        '
        Me.radOptionPlusSignGroups.Enabled = False
        Me.radOptionPlusSignGroups.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radOptionPlusSignGroups.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.radOptionPlusSignGroups.ImageKey = "tb_12_Circle_YellowInvert.png"
        Me.radOptionPlusSignGroups.ImageList = Me.imgTabIndicatorIcons
        Me.radOptionPlusSignGroups.Location = New System.Drawing.Point(249, 87)
        Me.radOptionPlusSignGroups.Name = "radOptionPlusSignGroups"
        Me.radOptionPlusSignGroups.Size = New System.Drawing.Size(161, 29)
        Me.radOptionPlusSignGroups.TabIndex = 6
        Me.radOptionPlusSignGroups.TabStop = True
        Me.radOptionPlusSignGroups.Text = "     Yellow Inverted"
        Me.radOptionPlusSignGroups.UseVisualStyleBackColor = True
        '
        'radOptionYellowCirclesGroups
        '
        Me.radOptionYellowCirclesGroups.Enabled = False
        Me.radOptionYellowCirclesGroups.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radOptionYellowCirclesGroups.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.radOptionYellowCirclesGroups.ImageKey = "tb_12_Circle_Yellow.png"
        Me.radOptionYellowCirclesGroups.ImageList = Me.imgTabIndicatorIcons
        Me.radOptionYellowCirclesGroups.Location = New System.Drawing.Point(48, 85)
        Me.radOptionYellowCirclesGroups.Name = "radOptionYellowCirclesGroups"
        Me.radOptionYellowCirclesGroups.Size = New System.Drawing.Size(92, 28)
        Me.radOptionYellowCirclesGroups.TabIndex = 2
        Me.radOptionYellowCirclesGroups.TabStop = True
        Me.radOptionYellowCirclesGroups.Text = "     Yellow"
        Me.radOptionYellowCirclesGroups.UseVisualStyleBackColor = True
        '
        'radOptionRedCirclesGroups
        '
        Me.radOptionRedCirclesGroups.Enabled = False
        Me.radOptionRedCirclesGroups.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radOptionRedCirclesGroups.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.radOptionRedCirclesGroups.ImageKey = "tb_12_Circle_Red.png"
        Me.radOptionRedCirclesGroups.ImageList = Me.imgTabIndicatorIcons
        Me.radOptionRedCirclesGroups.Location = New System.Drawing.Point(154, 85)
        Me.radOptionRedCirclesGroups.Name = "radOptionRedCirclesGroups"
        Me.radOptionRedCirclesGroups.Size = New System.Drawing.Size(92, 28)
        Me.radOptionRedCirclesGroups.TabIndex = 3
        Me.radOptionRedCirclesGroups.TabStop = True
        Me.radOptionRedCirclesGroups.Text = "     Red"
        Me.radOptionRedCirclesGroups.UseVisualStyleBackColor = True
        '
        'radOptionGreenCirclesGroups
        '
        Me.radOptionGreenCirclesGroups.Enabled = False
        Me.radOptionGreenCirclesGroups.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radOptionGreenCirclesGroups.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.radOptionGreenCirclesGroups.ImageKey = "tb_12_Circle_Green.png"
        Me.radOptionGreenCirclesGroups.ImageList = Me.imgTabIndicatorIcons
        Me.radOptionGreenCirclesGroups.Location = New System.Drawing.Point(48, 56)
        Me.radOptionGreenCirclesGroups.Name = "radOptionGreenCirclesGroups"
        Me.radOptionGreenCirclesGroups.Size = New System.Drawing.Size(92, 29)
        Me.radOptionGreenCirclesGroups.TabIndex = 1
        Me.radOptionGreenCirclesGroups.TabStop = True
        Me.radOptionGreenCirclesGroups.Text = "     Green"
        Me.radOptionGreenCirclesGroups.UseVisualStyleBackColor = True
        '
        'radOptionBlueXGroups
        '
        Me.radOptionBlueXGroups.Enabled = False
        Me.radOptionBlueXGroups.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radOptionBlueXGroups.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.radOptionBlueXGroups.ImageKey = "tb_12_Circle_GreenInvert.png"
        Me.radOptionBlueXGroups.ImageList = Me.imgTabIndicatorIcons
        Me.radOptionBlueXGroups.Location = New System.Drawing.Point(249, 56)
        Me.radOptionBlueXGroups.Name = "radOptionBlueXGroups"
        Me.radOptionBlueXGroups.Size = New System.Drawing.Size(156, 29)
        Me.radOptionBlueXGroups.TabIndex = 5
        Me.radOptionBlueXGroups.TabStop = True
        Me.radOptionBlueXGroups.Text = "     Green Inverted"
        Me.radOptionBlueXGroups.UseVisualStyleBackColor = True
        '
        'radOptionCheckBoxGroups
        '
        Me.radOptionCheckBoxGroups.Enabled = False
        Me.radOptionCheckBoxGroups.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radOptionCheckBoxGroups.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.radOptionCheckBoxGroups.ImageKey = "tb_12_Circle_Blue.png"
        Me.radOptionCheckBoxGroups.ImageList = Me.imgTabIndicatorIcons
        Me.radOptionCheckBoxGroups.Location = New System.Drawing.Point(154, 56)
        Me.radOptionCheckBoxGroups.Name = "radOptionCheckBoxGroups"
        Me.radOptionCheckBoxGroups.Size = New System.Drawing.Size(125, 28)
        Me.radOptionCheckBoxGroups.TabIndex = 4
        Me.radOptionCheckBoxGroups.TabStop = True
        Me.radOptionCheckBoxGroups.Text = "     Blue"
        Me.radOptionCheckBoxGroups.UseVisualStyleBackColor = True
        '
        'pnlOpportunityGroups
        '
        Me.pnlOpportunityGroups.Controls.Add(Me.radOpportunitiesCountAllGroups)
        Me.pnlOpportunityGroups.Controls.Add(Me.radOpportunitiesCountOpenGroups)
        Me.pnlOpportunityGroups.Location = New System.Drawing.Point(23, 226)
        Me.pnlOpportunityGroups.Name = "pnlOpportunityGroups"
        Me.pnlOpportunityGroups.Size = New System.Drawing.Size(243, 101)
        Me.pnlOpportunityGroups.TabIndex = 10
        '
        'radOpportunitiesCountAllGroups
        '
        Me.radOpportunitiesCountAllGroups.BackColor = System.Drawing.Color.Transparent
        Me.radOpportunitiesCountAllGroups.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radOpportunitiesCountAllGroups.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.radOpportunitiesCountAllGroups.Location = New System.Drawing.Point(25, 0)
        Me.radOpportunitiesCountAllGroups.Name = "radOpportunitiesCountAllGroups"
        Me.radOpportunitiesCountAllGroups.Size = New System.Drawing.Size(207, 22)
        Me.radOpportunitiesCountAllGroups.TabIndex = 2
        Me.radOpportunitiesCountAllGroups.TabStop = True
        Me.radOpportunitiesCountAllGroups.Text = "Count all opportunities"
        Me.radOpportunitiesCountAllGroups.UseVisualStyleBackColor = False
        '
        'radOpportunitiesCountOpenGroups
        '
        Me.radOpportunitiesCountOpenGroups.BackColor = System.Drawing.Color.Transparent
        Me.radOpportunitiesCountOpenGroups.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radOpportunitiesCountOpenGroups.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.radOpportunitiesCountOpenGroups.Location = New System.Drawing.Point(25, 25)
        Me.radOpportunitiesCountOpenGroups.Name = "radOpportunitiesCountOpenGroups"
        Me.radOpportunitiesCountOpenGroups.Size = New System.Drawing.Size(207, 22)
        Me.radOpportunitiesCountOpenGroups.TabIndex = 0
        Me.radOpportunitiesCountOpenGroups.TabStop = True
        Me.radOpportunitiesCountOpenGroups.Text = "Count open opportunities"
        Me.radOpportunitiesCountOpenGroups.UseVisualStyleBackColor = False
        '
        'pnlQryGroups
        '
        Me.pnlQryGroups.Controls.Add(Me.lstQueriesGroups)
        Me.pnlQryGroups.Controls.Add(Me.btnQueryDeleteGroup)
        Me.pnlQryGroups.Controls.Add(Me.btnQueryNewGroup)
        Me.pnlQryGroups.Controls.Add(Me.btnQueryEditGroup)
        Me.pnlQryGroups.Location = New System.Drawing.Point(23, 226)
        Me.pnlQryGroups.Name = "pnlQryGroups"
        Me.pnlQryGroups.Size = New System.Drawing.Size(386, 134)
        Me.pnlQryGroups.TabIndex = 122
        Me.pnlQryGroups.Visible = False
        '
        'lstQueriesGroups
        '
        Me.lstQueriesGroups.FormattingEnabled = True
        Me.lstQueriesGroups.Location = New System.Drawing.Point(10, 0)
        Me.lstQueriesGroups.Name = "lstQueriesGroups"
        Me.lstQueriesGroups.Size = New System.Drawing.Size(238, 106)
        Me.lstQueriesGroups.TabIndex = 0
        '
        'btnQueryDeleteGroup
        '
        Me.btnQueryDeleteGroup.ImageKey = "Delete.bmp"
        Me.btnQueryDeleteGroup.ImageList = Me.imgTabButtons
        Me.btnQueryDeleteGroup.Location = New System.Drawing.Point(273, 73)
        Me.btnQueryDeleteGroup.Name = "btnQueryDeleteGroup"
        Me.btnQueryDeleteGroup.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Custom
        Me.btnQueryDeleteGroup.OfficeCustomColor = System.Drawing.Color.White
        Me.btnQueryDeleteGroup.Size = New System.Drawing.Size(75, 29)
        Me.btnQueryDeleteGroup.TabIndex = 130
        Me.btnQueryDeleteGroup.Text = "Delete"
        '
        'btnQueryNewGroup
        '
        Me.btnQueryNewGroup.ImageKey = "new.bmp"
        Me.btnQueryNewGroup.ImageList = Me.imgTabButtons
        Me.btnQueryNewGroup.Location = New System.Drawing.Point(273, 3)
        Me.btnQueryNewGroup.Name = "btnQueryNewGroup"
        Me.btnQueryNewGroup.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Custom
        Me.btnQueryNewGroup.OfficeCustomColor = System.Drawing.Color.White
        Me.btnQueryNewGroup.Size = New System.Drawing.Size(75, 29)
        Me.btnQueryNewGroup.TabIndex = 128
        Me.btnQueryNewGroup.Text = "New"
        '
        'btnQueryEditGroup
        '
        Me.btnQueryEditGroup.ImageKey = "edit.bmp"
        Me.btnQueryEditGroup.ImageList = Me.imgTabButtons
        Me.btnQueryEditGroup.Location = New System.Drawing.Point(273, 38)
        Me.btnQueryEditGroup.Name = "btnQueryEditGroup"
        Me.btnQueryEditGroup.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Custom
        Me.btnQueryEditGroup.OfficeCustomColor = System.Drawing.Color.White
        Me.btnQueryEditGroup.Size = New System.Drawing.Size(75, 29)
        Me.btnQueryEditGroup.TabIndex = 129
        Me.btnQueryEditGroup.Text = "Edit"
        '
        'Panel14
        '
        Me.Panel14.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel14.Location = New System.Drawing.Point(0, 0)
        Me.Panel14.Name = "Panel14"
        Me.Panel14.Size = New System.Drawing.Size(616, 356)
        Me.Panel14.TabIndex = 130
        '
        'uitpOpportunities
        '
        Me.uitpOpportunities.Controls.Add(Me.GridEX_TabsOpportunities)
        Me.uitpOpportunities.Controls.Add(Me.GroupBoxOpportunities)
        Me.uitpOpportunities.Controls.Add(Me.Panel15)
        Me.uitpOpportunities.Key = "uitpOpportunities"
        Me.uitpOpportunities.Location = New System.Drawing.Point(1, 33)
        Me.uitpOpportunities.Name = "uitpOpportunities"
        Me.uitpOpportunities.Size = New System.Drawing.Size(657, 414)
        Me.uitpOpportunities.TabStop = True
        Me.uitpOpportunities.Text = "Opportunities"
        '
        'GridEX_TabsOpportunities
        '
        Me.GridEX_TabsOpportunities.ColumnAutoResize = True
        Me.GridEX_TabsOpportunities.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.[True]
    End Sub

End Class
