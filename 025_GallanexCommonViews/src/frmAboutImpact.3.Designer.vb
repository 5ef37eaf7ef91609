Partial Class frmAboutImpact
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart3()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAboutImpact))
        Dim GridEXCustomTables_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Dim GridEXCustomTables_DesignTimeLayout_Reference_0 As Janus.Windows.Common.Layouts.JanusLayoutReference = New Janus.Windows.Common.Layouts.JanusLayoutReference("GridEXLayoutData.RootTable.Columns.Column2.ValueList.Item0.Image")
        Dim GridEXCustomTables_DesignTimeLayout_Reference_1 As Janus.Windows.Common.Layouts.JanusLayoutReference = New Janus.Windows.Common.Layouts.JanusLayoutReference("GridEXLayoutData.RootTable.Columns.Column2.ValueList.Item1.Image")
        Dim GridEXCustomTables_DesignTimeLayout_Reference_2 As Janus.Windows.Common.Layouts.JanusLayoutReference = New Janus.Windows.Common.Layouts.JanusLayoutReference("GridEXLayoutData.RootTable.Columns.Column3.ValueList.Item0.Image")
        Dim GridEXCustomTables_DesignTimeLayout_Reference_3 As Janus.Windows.Common.Layouts.JanusLayoutReference = New Janus.Windows.Common.Layouts.JanusLayoutReference("GridEXLayoutData.RootTable.Columns.Column3.ValueList.Item1.Image")
        Dim GridEXCustomTables_DesignTimeLayout_Reference_4 As Janus.Windows.Common.Layouts.JanusLayoutReference = New Janus.Windows.Common.Layouts.JanusLayoutReference("GridEXLayoutData.RootTable.Columns.Column4.ValueList.Item0.Image")
        Dim GridEXCustomTables_DesignTimeLayout_Reference_5 As Janus.Windows.Common.Layouts.JanusLayoutReference = New Janus.Windows.Common.Layouts.JanusLayoutReference("GridEXLayoutData.RootTable.Columns.Column4.ValueList.Item1.Image")
        Dim GridEXCustomTables_DesignTimeLayout_Reference_6 As Janus.Windows.Common.Layouts.JanusLayoutReference = New Janus.Windows.Common.Layouts.JanusLayoutReference("GridEXLayoutData.RootTable.Columns.Column5.ValueList.Item0.Image")
        Dim GridEXCustomTables_DesignTimeLayout_Reference_7 As Janus.Windows.Common.Layouts.JanusLayoutReference = New Janus.Windows.Common.Layouts.JanusLayoutReference("GridEXLayoutData.RootTable.Columns.Column5.ValueList.Item1.Image")
        Dim GridEXCustomTables_DesignTimeLayout_Reference_8 As Janus.Windows.Common.Layouts.JanusLayoutReference = New Janus.Windows.Common.Layouts.JanusLayoutReference("GridEXLayoutData.RootTable.Columns.Column6.ValueList.Item0.Image")
        Dim GridEXCustomTables_DesignTimeLayout_Reference_9 As Janus.Windows.Common.Layouts.JanusLayoutReference = New Janus.Windows.Common.Layouts.JanusLayoutReference("GridEXLayoutData.RootTable.Columns.Column6.ValueList.Item1.Image")
        Dim GridEXCustomTables_DesignTimeLayout_Reference_10 As Janus.Windows.Common.Layouts.JanusLayoutReference = New Janus.Windows.Common.Layouts.JanusLayoutReference("GridEXLayoutData.RootTable.Columns.Column7.ValueList.Item0.Image")
        Dim GridEXCustomTables_DesignTimeLayout_Reference_11 As Janus.Windows.Common.Layouts.JanusLayoutReference = New Janus.Windows.Common.Layouts.JanusLayoutReference("GridEXLayoutData.RootTable.Columns.Column7.ValueList.Item1.Image")
        '
        'uiBtnTableCreateImport
        '
        Me.uiBtnTableCreateImport.Text = "Import"
        '
        'uiBtnTableCreateTemplate
        '
        Me.uiBtnTableCreateTemplate.ImageIndex = 13
        Me.uiBtnTableCreateTemplate.ImageList = Me.imgButtons
        Me.uiBtnTableCreateTemplate.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.uiBtnTableCreateTemplate.Location = New System.Drawing.Point(128, 47)
        Me.uiBtnTableCreateTemplate.Name = "uiBtnTableCreateTemplate"
        Me.uiBtnTableCreateTemplate.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.uiBtnTableCreateTemplate.ShowArrowButton = False
        Me.uiBtnTableCreateTemplate.Size = New System.Drawing.Size(95, 28)
        Me.uiBtnTableCreateTemplate.TabIndex = 6
        Me.uiBtnTableCreateTemplate.Text = "Use template"
        '
        'uiBtnTableCreate
        '
        Me.uiBtnTableCreate.ImageIndex = 0
        Me.uiBtnTableCreate.ImageList = Me.imgButtons
        Me.uiBtnTableCreate.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.uiBtnTableCreate.Location = New System.Drawing.Point(23, 47)
        Me.uiBtnTableCreate.Name = "uiBtnTableCreate"
        Me.uiBtnTableCreate.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.uiBtnTableCreate.ShowArrowButton = False
        Me.uiBtnTableCreate.Size = New System.Drawing.Size(95, 28)
        Me.uiBtnTableCreate.TabIndex = 3
        Me.uiBtnTableCreate.Text = "Create Blank"
        '
        'btnTablesDesktop
        '
        Me.btnTablesDesktop.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnTablesDesktop.Enabled = False
        Me.btnTablesDesktop.ImageList = Me.imgMenu
        Me.btnTablesDesktop.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnTablesDesktop.Location = New System.Drawing.Point(306, 270)
        Me.btnTablesDesktop.LookAndFeel.SkinName = "Caramel"
        Me.btnTablesDesktop.Name = "btnTablesDesktop"
        Me.btnTablesDesktop.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.btnTablesDesktop.ShowArrowButton = False
        Me.btnTablesDesktop.Size = New System.Drawing.Size(280, 30)
        Me.btnTablesDesktop.TabIndex = 201
        Me.btnTablesDesktop.Text = "Create a stand-alone view outside of ACT!"
        '
        'btnTableSettings
        '
        Me.btnTableSettings.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnTableSettings.Enabled = False
        Me.btnTableSettings.ImageIndex = 1
        Me.btnTableSettings.ImageList = Me.imgButtons
        Me.btnTableSettings.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnTableSettings.Location = New System.Drawing.Point(20, 270)
        Me.btnTableSettings.LookAndFeel.SkinName = "Caramel"
        Me.btnTableSettings.Name = "btnTableSettings"
        Me.btnTableSettings.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.btnTableSettings.ShowArrowButton = False
        Me.btnTableSettings.Size = New System.Drawing.Size(280, 30)
        Me.btnTableSettings.TabIndex = 200
        Me.btnTableSettings.Text = "Click here to modify the table's settings"
        '
        'GridEXCustomTables
        '
        Me.GridEXCustomTables.AllowCardSizing = False
        Me.GridEXCustomTables.AllowColumnDrag = False
        Me.GridEXCustomTables.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GridEXCustomTables.BackColor = System.Drawing.Color.White
        Me.GridEXCustomTables.BorderStyle = Janus.Windows.GridEX.BorderStyle.None
        Me.GridEXCustomTables.ColumnAutoResize = True
        GridEXCustomTables_DesignTimeLayout_Reference_0.Instance = CType(resources.GetObject("GridEXCustomTables_DesignTimeLayout_Reference_0.Instance"), Object)
        GridEXCustomTables_DesignTimeLayout_Reference_1.Instance = CType(resources.GetObject("GridEXCustomTables_DesignTimeLayout_Reference_1.Instance"), Object)
        GridEXCustomTables_DesignTimeLayout_Reference_2.Instance = CType(resources.GetObject("GridEXCustomTables_DesignTimeLayout_Reference_2.Instance"), Object)
        GridEXCustomTables_DesignTimeLayout_Reference_3.Instance = CType(resources.GetObject("GridEXCustomTables_DesignTimeLayout_Reference_3.Instance"), Object)
        GridEXCustomTables_DesignTimeLayout_Reference_4.Instance = CType(resources.GetObject("GridEXCustomTables_DesignTimeLayout_Reference_4.Instance"), Object)
        GridEXCustomTables_DesignTimeLayout_Reference_5.Instance = CType(resources.GetObject("GridEXCustomTables_DesignTimeLayout_Reference_5.Instance"), Object)
        GridEXCustomTables_DesignTimeLayout_Reference_6.Instance = CType(resources.GetObject("GridEXCustomTables_DesignTimeLayout_Reference_6.Instance"), Object)
        GridEXCustomTables_DesignTimeLayout_Reference_7.Instance = CType(resources.GetObject("GridEXCustomTables_DesignTimeLayout_Reference_7.Instance"), Object)
        GridEXCustomTables_DesignTimeLayout_Reference_8.Instance = CType(resources.GetObject("GridEXCustomTables_DesignTimeLayout_Reference_8.Instance"), Object)
        GridEXCustomTables_DesignTimeLayout_Reference_9.Instance = CType(resources.GetObject("GridEXCustomTables_DesignTimeLayout_Reference_9.Instance"), Object)
        GridEXCustomTables_DesignTimeLayout_Reference_10.Instance = CType(resources.GetObject("GridEXCustomTables_DesignTimeLayout_Reference_10.Instance"), Object)
        GridEXCustomTables_DesignTimeLayout_Reference_11.Instance = CType(resources.GetObject("GridEXCustomTables_DesignTimeLayout_Reference_11.Instance"), Object)
        GridEXCustomTables_DesignTimeLayout.LayoutReferences.AddRange(New Janus.Windows.Common.Layouts.JanusLayoutReference() {GridEXCustomTables_DesignTimeLayout_Reference_0, GridEXCustomTables_DesignTimeLayout_Reference_1, GridEXCustomTables_DesignTimeLayout_Reference_2, GridEXCustomTables_DesignTimeLayout_Reference_3, GridEXCustomTables_DesignTimeLayout_Reference_4, GridEXCustomTables_DesignTimeLayout_Reference_5, GridEXCustomTables_DesignTimeLayout_Reference_6, GridEXCustomTables_DesignTimeLayout_Reference_7, GridEXCustomTables_DesignTimeLayout_Reference_8, GridEXCustomTables_DesignTimeLayout_Reference_9, GridEXCustomTables_DesignTimeLayout_Reference_10, GridEXCustomTables_DesignTimeLayout_Reference_11})
        GridEXCustomTables_DesignTimeLayout.LayoutString = resources.GetString("GridEXCustomTables_DesignTimeLayout.LayoutString")
        Me.GridEXCustomTables.DesignTimeLayout = GridEXCustomTables_DesignTimeLayout
        Me.GridEXCustomTables.EmptyRows = True
        Me.GridEXCustomTables.Font = New System.Drawing.Font("Verdana", 9.75!)
        Me.GridEXCustomTables.GridLineColor = System.Drawing.SystemColors.ActiveBorder
        Me.GridEXCustomTables.GridLines = Janus.Windows.GridEX.GridLines.Horizontal
        Me.GridEXCustomTables.GridLineStyle = Janus.Windows.GridEX.GridLineStyle.Solid
        Me.GridEXCustomTables.GroupByBoxVisible = False
        Me.GridEXCustomTables.HeaderFormatStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.GridEXCustomTables.HeaderFormatStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.GridEXCustomTables.HeaderFormatStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.GridEXCustomTables.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
        Me.GridEXCustomTables.Location = New System.Drawing.Point(20, 20)
        Me.GridEXCustomTables.Name = "GridEXCustomTables"
        Me.GridEXCustomTables.OfficeColorScheme = Janus.Windows.GridEX.OfficeColorScheme.Custom
        Me.GridEXCustomTables.OfficeCustomColor = System.Drawing.Color.FromArgb(CType(CType(190, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.GridEXCustomTables.RowFormatStyle.BackColor = System.Drawing.Color.Empty
        Me.GridEXCustomTables.Size = New System.Drawing.Size(707, 240)
        Me.GridEXCustomTables.TabIndex = 145
        Me.GridEXCustomTables.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2007
        '
        'pnlTablesUserInterface
        '
        Me.pnlTablesUserInterface.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.pnlTablesUserInterface.Controls.Add(Me.Label9)
        Me.pnlTablesUserInterface.Controls.Add(Me.UiChkExtendedPickerForm)
        Me.pnlTablesUserInterface.Location = New System.Drawing.Point(20, 414)
        Me.pnlTablesUserInterface.Name = "pnlTablesUserInterface"
        Me.pnlTablesUserInterface.Size = New System.Drawing.Size(345, 82)
        Me.pnlTablesUserInterface.TabIndex = 2
        Me.pnlTablesUserInterface.Text = "User Interface"
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Location = New System.Drawing.Point(38, 46)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(235, 26)
        Me.Label9.TabIndex = 128
        Me.Label9.Text = "contacts, companies, groups and/or opportunities to a custom table."
        '
        'uiBtnManageTable
        '
        Me.uiBtnManageTable.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnManageTable.ImageIndex = 7
        Me.uiBtnManageTable.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.uiBtnManageTable.Location = New System.Drawing.Point(592, 270)
        Me.uiBtnManageTable.Name = "uiBtnManageTable"
        Me.uiBtnManageTable.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.uiBtnManageTable.ShowArrowButton = False
        Me.uiBtnManageTable.Size = New System.Drawing.Size(135, 30)
        Me.uiBtnManageTable.TabIndex = 132
        Me.uiBtnManageTable.Text = "Manage Tables"
        '
        'pnlAddingRecords
        '
        Me.pnlAddingRecords.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlAddingRecords.Controls.Add(Me.Label4)
        Me.pnlAddingRecords.Controls.Add(Me.cboAttachContact)
        Me.pnlAddingRecords.Controls.Add(Me.Label3)
        Me.pnlAddingRecords.Controls.Add(Me.cboAttachCompany)
        Me.pnlAddingRecords.Location = New System.Drawing.Point(380, 311)
        Me.pnlAddingRecords.Name = "pnlAddingRecords"
        Me.pnlAddingRecords.Size = New System.Drawing.Size(347, 92)
        Me.pnlAddingRecords.TabIndex = 1
        Me.pnlAddingRecords.Text = "Adding Records"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(10, 62)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(90, 13)
        Me.Label4.TabIndex = 135
        Me.Label4.Tag = ""
        Me.Label4.Text = "Opportunity View"
        '
        'cboAttachContact
        '
        Me.cboAttachContact.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboAttachContact.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cboAttachContact.FormattingEnabled = True
        Me.cboAttachContact.Items.AddRange(New Object() {"Do not attach contacts", "Attach contacts attached to the opportunity"})
        Me.cboAttachContact.Location = New System.Drawing.Point(106, 58)
        Me.cboAttachContact.Name = "cboAttachContact"
        Me.cboAttachContact.Size = New System.Drawing.Size(233, 21)
        Me.cboAttachContact.TabIndex = 134
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(10, 35)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(70, 13)
        Me.Label3.TabIndex = 133
        Me.Label3.Tag = ""
        Me.Label3.Text = "Contact View"
        '
        'cboAttachCompany
        '
        Me.cboAttachCompany.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboAttachCompany.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cboAttachCompany.FormattingEnabled = True
        Me.cboAttachCompany.Items.AddRange(New Object() {"Do not attach contact's company", "Attach only the primary company", "Attach alll companies the contact is attached to"})
        Me.cboAttachCompany.Location = New System.Drawing.Point(106, 31)
        Me.cboAttachCompany.Name = "cboAttachCompany"
        Me.cboAttachCompany.Size = New System.Drawing.Size(233, 21)
        Me.cboAttachCompany.TabIndex = 128
        '
        'pnlTablesEditOption
        '
        Me.pnlTablesEditOption.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.pnlTablesEditOption.Controls.Add(Me.Label2)
        Me.pnlTablesEditOption.Controls.Add(Me.cboEditDetails)
        Me.pnlTablesEditOption.Controls.Add(Me.cboEditListViewOpen)
        Me.pnlTablesEditOption.Controls.Add(Me.Label1)
        Me.pnlTablesEditOption.Location = New System.Drawing.Point(19, 311)
        Me.pnlTablesEditOption.Name = "pnlTablesEditOption"
        Me.pnlTablesEditOption.Size = New System.Drawing.Size(346, 92)
        Me.pnlTablesEditOption.TabIndex = 0
        Me.pnlTablesEditOption.Text = "Editing Records"
        '
        'cboEditDetails
        '
        Me.cboEditDetails.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboEditDetails.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cboEditDetails.FormattingEnabled = True
        Me.cboEditDetails.Items.AddRange(New Object() {"Open single window", "Open multiple windows", "Go to the details page"})
        Me.cboEditDetails.Location = New System.Drawing.Point(180, 58)
        Me.cboEditDetails.Name = "cboEditDetails"
        Me.cboEditDetails.Size = New System.Drawing.Size(140, 21)
        Me.cboEditDetails.TabIndex = 132
        '
        'cboEditListViewOpen
        '
        Me.cboEditListViewOpen.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboEditListViewOpen.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cboEditListViewOpen.FormattingEnabled = True
        Me.cboEditListViewOpen.Items.AddRange(New Object() {"Open single window", "Open multiple windows", "Go to the details page"})
        Me.cboEditListViewOpen.Location = New System.Drawing.Point(180, 30)
        Me.cboEditListViewOpen.Name = "cboEditListViewOpen"
        Me.cboEditListViewOpen.Size = New System.Drawing.Size(140, 21)
        Me.cboEditListViewOpen.TabIndex = 129
        '
        'TabActivities
        '
        Me.TabActivities.Controls.Add(Me.GroupControl9)
        Me.TabActivities.Controls.Add(Me.GroupControl7)
        Me.TabActivities.Controls.Add(Me.GroupControl2)
        Me.TabActivities.Controls.Add(Me.pnlActivities)
        Me.TabActivities.ImageIndex = 3
        Me.TabActivities.Name = "TabActivities"
        Me.TabActivities.Size = New System.Drawing.Size(734, 525)
        Me.TabActivities.Text = "   Activities"
        '
        'GroupControl9
        '
        Me.GroupControl9.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupControl9.Appearance.BackColor = System.Drawing.Color.White
        Me.GroupControl9.Appearance.BackColor2 = System.Drawing.Color.White
        Me.GroupControl9.Appearance.BorderColor = System.Drawing.Color.White
        Me.GroupControl9.Appearance.Options.UseBackColor = True
        Me.GroupControl9.Appearance.Options.UseBorderColor = True
        Me.GroupControl9.Controls.Add(Me.lblActivityCalcCustom)
        Me.GroupControl9.Controls.Add(Me.LinkLabel3)
        Me.GroupControl9.Controls.Add(Me.Label12)
        Me.GroupControl9.Controls.Add(Me.lstActitityCalcsCustom)
        Me.GroupControl9.Location = New System.Drawing.Point(533, 292)
        Me.GroupControl9.Name = "GroupControl9"
        Me.GroupControl9.Size = New System.Drawing.Size(194, 218)
        Me.GroupControl9.TabIndex = 212
        Me.GroupControl9.Text = "Custom Activity Calculations"
        '
        'lblActivityCalcCustom
        '
        Me.lblActivityCalcCustom.BackColor = System.Drawing.Color.Transparent
        Me.lblActivityCalcCustom.Location = New System.Drawing.Point(14, 30)
        Me.lblActivityCalcCustom.Name = "lblActivityCalcCustom"
        Me.lblActivityCalcCustom.Size = New System.Drawing.Size(167, 32)
        Me.lblActivityCalcCustom.TabIndex = 158
        Me.lblActivityCalcCustom.Text = "Total selected custom fields into the xxx table."
        '
        'LinkLabel3
        '
        Me.LinkLabel3.AutoSize = True
        Me.LinkLabel3.BackColor = System.Drawing.Color.Transparent
        Me.LinkLabel3.Location = New System.Drawing.Point(14, 188)
        Me.LinkLabel3.Name = "LinkLabel3"
        Me.LinkLabel3.Size = New System.Drawing.Size(59, 13)
        Me.LinkLabel3.TabIndex = 157
        Me.LinkLabel3.TabStop = True
        Me.LinkLabel3.Text = "Read more"
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Location = New System.Drawing.Point(14, 174)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(172, 14)
        Me.Label12.TabIndex = 23
        Me.Label12.Text = "Fields must exist in both tables."
        '
        'lstActitityCalcsCustom
        '
        Me.lstActitityCalcsCustom.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lstActitityCalcsCustom.FormattingEnabled = True
        Me.lstActitityCalcsCustom.Location = New System.Drawing.Point(12, 64)
        Me.lstActitityCalcsCustom.Name = "lstActitityCalcsCustom"
        Me.lstActitityCalcsCustom.Size = New System.Drawing.Size(168, 98)
        Me.lstActitityCalcsCustom.TabIndex = 24
        Me.lstActitityCalcsCustom.ThreeDCheckBoxes = True
        '
        'GroupControl7
        '
        Me.GroupControl7.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupControl7.Appearance.BackColor = System.Drawing.Color.White
        Me.GroupControl7.Appearance.BackColor2 = System.Drawing.Color.White
        Me.GroupControl7.Appearance.BorderColor = System.Drawing.Color.White
        Me.GroupControl7.Appearance.Options.UseBackColor = True
        Me.GroupControl7.Appearance.Options.UseBorderColor = True
        Me.GroupControl7.Controls.Add(Me.lstActitityCalcsDefault)
        Me.GroupControl7.Controls.Add(Me.lblActivityCalcDefault)
        Me.GroupControl7.Controls.Add(Me.uiBtnAddDefaultFields)
        Me.GroupControl7.Location = New System.Drawing.Point(280, 292)
        Me.GroupControl7.Name = "GroupControl7"
        Me.GroupControl7.Size = New System.Drawing.Size(243, 218)
        Me.GroupControl7.TabIndex = 210
        Me.GroupControl7.Text = "Default Activity Calculations"
        '
        'lstActitityCalcsDefault
        '
        Me.lstActitityCalcsDefault.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lstActitityCalcsDefault.FormattingEnabled = True
        Me.lstActitityCalcsDefault.Location = New System.Drawing.Point(12, 64)
        Me.lstActitityCalcsDefault.Name = "lstActitityCalcsDefault"
        Me.lstActitityCalcsDefault.Size = New System.Drawing.Size(219, 98)
        Me.lstActitityCalcsDefault.TabIndex = 211
        Me.lstActitityCalcsDefault.ThreeDCheckBoxes = True
        Me.lstActitityCalcsDefault.UseCompatibleTextRendering = True
        '
        'lblActivityCalcDefault
        '
        Me.lblActivityCalcDefault.BackColor = System.Drawing.Color.Transparent
        Me.lblActivityCalcDefault.Location = New System.Drawing.Point(13, 30)
        Me.lblActivityCalcDefault.Name = "lblActivityCalcDefault"
        Me.lblActivityCalcDefault.Size = New System.Drawing.Size(167, 30)
        Me.lblActivityCalcDefault.TabIndex = 22
        Me.lblActivityCalcDefault.Text = "Total activities values into the custom table."
        '
        'uiBtnAddDefaultFields
        '
        Me.uiBtnAddDefaultFields.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnAddDefaultFields.ImageIndex = 1
        Me.uiBtnAddDefaultFields.ImageList = Me.imgButtons
        Me.uiBtnAddDefaultFields.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.uiBtnAddDefaultFields.Location = New System.Drawing.Point(12, 174)
        Me.uiBtnAddDefaultFields.LookAndFeel.SkinName = "Caramel"
        Me.uiBtnAddDefaultFields.Name = "uiBtnAddDefaultFields"
        Me.uiBtnAddDefaultFields.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.uiBtnAddDefaultFields.ShowArrowButton = False
        Me.uiBtnAddDefaultFields.Size = New System.Drawing.Size(219, 30)
        Me.uiBtnAddDefaultFields.TabIndex = 210
        Me.uiBtnAddDefaultFields.Text = "Add Default Calculated Fields"
        '
        'GroupControl2
        '
        Me.GroupControl2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupControl2.Appearance.BackColor = System.Drawing.Color.White
        Me.GroupControl2.Appearance.BackColor2 = System.Drawing.Color.White
        Me.GroupControl2.Appearance.BorderColor = System.Drawing.Color.White
        Me.GroupControl2.Appearance.Options.UseBackColor = True
        Me.GroupControl2.Appearance.Options.UseBorderColor = True
        Me.GroupControl2.Controls.Add(Me.chkProjectMasterSwitch)
        Me.GroupControl2.Controls.Add(Me.cboActivityAttachedTo)
        Me.GroupControl2.Controls.Add(Me.GridEXActivityTypesProjects)
        Me.GroupControl2.Location = New System.Drawing.Point(20, 292)
        Me.GroupControl2.Name = "GroupControl2"
        Me.GroupControl2.Size = New System.Drawing.Size(250, 218)
        Me.GroupControl2.TabIndex = 209
        Me.GroupControl2.Text = "Activities Tracking Options"
        '
        'pnlActivities
        '
        Me.pnlActivities.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlActivities.Controls.Add(Me.LabelControl2)
        Me.pnlActivities.Controls.Add(Me.UiChkTrackActivityHistory)
        Me.pnlActivities.Controls.Add(Me.uiBtnActivityCalendarOptions)
        Me.pnlActivities.Controls.Add(Me.uiBtnActivityManage)
        Me.pnlActivities.Controls.Add(Me.GridEXActivityTypesEdit)
        Me.pnlActivities.Controls.Add(Me.uiBtnActivityEditLayout)
        Me.pnlActivities.Controls.Add(Me.uiBtnActivityUseEnhanced)
        Me.pnlActivities.Controls.Add(Me.Label62)
        Me.pnlActivities.Location = New System.Drawing.Point(20, 20)
        Me.pnlActivities.Name = "pnlActivities"
        Me.pnlActivities.Size = New System.Drawing.Size(707, 260)
        Me.pnlActivities.TabIndex = 3
        Me.pnlActivities.Text = "Activity Options"
        '
        'LabelControl2
        '
        Me.LabelControl2.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.LabelControl2.Location = New System.Drawing.Point(23, 52)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(337, 26)
        Me.LabelControl2.TabIndex = 207
        Me.LabelControl2.Text = "Enhancing the activity forms allows you to re-design the activity and add additio" & _
            "nal fields such as ‘mileage’ or ‘hours on-site’."
        '
        'uiBtnActivityCalendarOptions
        '
        Me.uiBtnActivityCalendarOptions.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnActivityCalendarOptions.Enabled = False
        Me.uiBtnActivityCalendarOptions.ImageIndex = 14
        Me.uiBtnActivityCalendarOptions.ImageList = Me.imgButtons
        Me.uiBtnActivityCalendarOptions.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.uiBtnActivityCalendarOptions.Location = New System.Drawing.Point(572, 199)
        Me.uiBtnActivityCalendarOptions.LookAndFeel.SkinName = "Caramel"
        Me.uiBtnActivityCalendarOptions.Name = "uiBtnActivityCalendarOptions"
        Me.uiBtnActivityCalendarOptions.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.uiBtnActivityCalendarOptions.ShowArrowButton = False
        Me.uiBtnActivityCalendarOptions.Size = New System.Drawing.Size(120, 30)
        Me.uiBtnActivityCalendarOptions.TabIndex = 208
        Me.uiBtnActivityCalendarOptions.Text = "Calendar Options"
        '
        'uiBtnActivityManage
        '
        Me.uiBtnActivityManage.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnActivityManage.ImageList = Me.imgButtons
        Me.uiBtnActivityManage.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.uiBtnActivityManage.Location = New System.Drawing.Point(572, 161)
        Me.uiBtnActivityManage.LookAndFeel.SkinName = "Caramel"
        Me.uiBtnActivityManage.Name = "uiBtnActivityManage"
        Me.uiBtnActivityManage.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.uiBtnActivityManage.ShowArrowButton = False
        Me.uiBtnActivityManage.Size = New System.Drawing.Size(120, 30)
        Me.uiBtnActivityManage.TabIndex = 204
        Me.uiBtnActivityManage.Text = "Manage Activities"
        '
        'uiBtnActivityEditLayout
        '
        Me.uiBtnActivityEditLayout.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnActivityEditLayout.ImageIndex = 0
        Me.uiBtnActivityEditLayout.ImageList = Me.imgButtons
        Me.uiBtnActivityEditLayout.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.uiBtnActivityEditLayout.Location = New System.Drawing.Point(572, 87)
        Me.uiBtnActivityEditLayout.LookAndFeel.SkinName = "Caramel"
        Me.uiBtnActivityEditLayout.Name = "uiBtnActivityEditLayout"
        Me.uiBtnActivityEditLayout.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.uiBtnActivityEditLayout.ShowArrowButton = False
        Me.uiBtnActivityEditLayout.Size = New System.Drawing.Size(120, 30)
        Me.uiBtnActivityEditLayout.TabIndex = 202
        Me.uiBtnActivityEditLayout.Text = "Edit Layout"
        '
        'uiBtnActivityUseEnhanced
        '
        Me.uiBtnActivityUseEnhanced.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnActivityUseEnhanced.ImageIndex = 4
        Me.uiBtnActivityUseEnhanced.ImageList = Me.imgButtons
        Me.uiBtnActivityUseEnhanced.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.uiBtnActivityUseEnhanced.Location = New System.Drawing.Point(572, 123)
        Me.uiBtnActivityUseEnhanced.LookAndFeel.SkinName = "Caramel"
        Me.uiBtnActivityUseEnhanced.Name = "uiBtnActivityUseEnhanced"
        Me.uiBtnActivityUseEnhanced.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.uiBtnActivityUseEnhanced.ShowArrowButton = False
        Me.uiBtnActivityUseEnhanced.Size = New System.Drawing.Size(120, 30)
        Me.uiBtnActivityUseEnhanced.TabIndex = 201
        Me.uiBtnActivityUseEnhanced.Text = "Use Enhanced"
        '
        'TabTemplates
        '
        Me.TabTemplates.Controls.Add(Me.pnlProjects)
        Me.TabTemplates.ImageIndex = 4
        Me.TabTemplates.Name = "TabTemplates"
        Me.TabTemplates.Size = New System.Drawing.Size(734, 525)
        Me.TabTemplates.Text = "  Templates"
        '
        'pnlProjects
        '
        Me.pnlProjects.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlProjects.Controls.Add(Me.lstTemplates)
        Me.pnlProjects.Controls.Add(Me.LinkLabel2)
        Me.pnlProjects.Controls.Add(Me.lblTemplateTypeDescription)
        Me.pnlProjects.Controls.Add(Me.cboTemplateTypes)
        Me.pnlProjects.Controls.Add(Me.uiBtnPreview)
        Me.pnlProjects.Controls.Add(Me.uiBtnTemplateInstall)
        Me.pnlProjects.Controls.Add(Me.uiBtnDownload)
        Me.pnlProjects.Controls.Add(Me.PictureBox1)
        Me.pnlProjects.Controls.Add(Me.Label5)
        Me.pnlProjects.Location = New System.Drawing.Point(20, 20)
        Me.pnlProjects.Name = "pnlProjects"
        Me.pnlProjects.Size = New System.Drawing.Size(707, 476)
        Me.pnlProjects.TabIndex = 2
        Me.pnlProjects.Text = "Templates"
        '
        'lstTemplates
        '
        Me.lstTemplates.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lstTemplates.ImageList = Me.imgTemplateTypes
        Me.lstTemplates.Location = New System.Drawing.Point(23, 154)
        Me.lstTemplates.Name = "lstTemplates"
        Me.lstTemplates.Size = New System.Drawing.Size(322, 255)
        Me.lstTemplates.TabIndex = 158
        '
        'imgTemplateTypes
        '
        Me.imgTemplateTypes.ImageStream = CType(resources.GetObject("imgTemplateTypes.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgTemplateTypes.TransparentColor = System.Drawing.Color.Empty
        Me.imgTemplateTypes.Images.SetKeyName(0, "template_Project.png")
        Me.imgTemplateTypes.Images.SetKeyName(1, "template_View.png")
        Me.imgTemplateTypes.Images.SetKeyName(2, "template_Table.png")
        Me.imgTemplateTypes.Images.SetKeyName(3, "template_Repx.png")
        Me.imgTemplateTypes.Images.SetKeyName(4, "template_Chart.png")
        Me.imgTemplateTypes.Images.SetKeyName(5, "template_Pivot.png")
        Me.imgTemplateTypes.Images.SetKeyName(6, "template_Utilities.png")
        Me.imgTemplateTypes.Images.SetKeyName(7, "template_3rdParty.png")
        '
        'LinkLabel2
        '
        Me.LinkLabel2.AutoSize = True
        Me.LinkLabel2.Location = New System.Drawing.Point(21, 91)
        Me.LinkLabel2.Name = "LinkLabel2"
        Me.LinkLabel2.Size = New System.Drawing.Size(235, 13)
        Me.LinkLabel2.TabIndex = 157
        Me.LinkLabel2.TabStop = True
        Me.LinkLabel2.Text = "Click here to get more info on custom templates"
        '
        'lblTemplateTypeDescription
        '
        Me.lblTemplateTypeDescription.BackColor = System.Drawing.Color.Transparent
        Me.lblTemplateTypeDescription.Location = New System.Drawing.Point(356, 37)
        Me.lblTemplateTypeDescription.Name = "lblTemplateTypeDescription"
        Me.lblTemplateTypeDescription.Size = New System.Drawing.Size(346, 42)
        Me.lblTemplateTypeDescription.TabIndex = 139
        Me.lblTemplateTypeDescription.Text = "Project templates have mutliple tables to track multiple events. Designed for spe" & _
            "cific verticals and easily modified for your industry."
        '
        'cboTemplateTypes
        '
        Me.cboTemplateTypes.Location = New System.Drawing.Point(20, 37)
        Me.cboTemplateTypes.Name = "cboTemplateTypes"
        Me.cboTemplateTypes.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboTemplateTypes.Size = New System.Drawing.Size(320, 20)
        Me.cboTemplateTypes.TabIndex = 138
        '
        'uiBtnPreview
        '
        Me.uiBtnPreview.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnPreview.BackColor = System.Drawing.Color.Khaki
        Me.uiBtnPreview.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.uiBtnPreview.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnPreview.Location = New System.Drawing.Point(356, 154)
        Me.uiBtnPreview.Name = "uiBtnPreview"
        Me.uiBtnPreview.Size = New System.Drawing.Size(324, 23)
        Me.uiBtnPreview.TabIndex = 137
        Me.uiBtnPreview.Text = "Enlarge Preview"
        Me.uiBtnPreview.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.uiBtnPreview.UseVisualStyleBackColor = False
        '
        'uiBtnTemplateInstall
        '
        Me.uiBtnTemplateInstall.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnTemplateInstall.Enabled = False
        Me.uiBtnTemplateInstall.ImageIndex = 9
        Me.uiBtnTemplateInstall.ImageList = Me.imgButtons
        Me.uiBtnTemplateInstall.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.uiBtnTemplateInstall.Location = New System.Drawing.Point(356, 425)
        Me.uiBtnTemplateInstall.Name = "uiBtnTemplateInstall"
        Me.uiBtnTemplateInstall.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.uiBtnTemplateInstall.ShowArrowButton = False
        Me.uiBtnTemplateInstall.Size = New System.Drawing.Size(324, 30)
        Me.uiBtnTemplateInstall.TabIndex = 136
        Me.uiBtnTemplateInstall.Text = "Install Selected Template"
        '
        'uiBtnDownload
        '
        Me.uiBtnDownload.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.uiBtnDownload.ImageIndex = 12
        Me.uiBtnDownload.ImageList = Me.imgButtons
        Me.uiBtnDownload.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.uiBtnDownload.Location = New System.Drawing.Point(23, 425)
        Me.uiBtnDownload.Name = "uiBtnDownload"
        Me.uiBtnDownload.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.uiBtnDownload.ShowArrowButton = False
        Me.uiBtnDownload.Size = New System.Drawing.Size(322, 30)
        Me.uiBtnDownload.TabIndex = 135
        Me.uiBtnDownload.Text = "Download more templates from the web"
        '
        'PictureBox1
        '
        Me.PictureBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox1.Location = New System.Drawing.Point(356, 183)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(324, 226)
        Me.PictureBox1.TabIndex = 133
        Me.PictureBox1.TabStop = False
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Location = New System.Drawing.Point(20, 116)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(629, 31)
        Me.Label5.TabIndex = 132
        Me.Label5.Text = "If you do not see your desired template, choose a template that is similar to your" & _
            " needs.  These templates are a starting point and can be heavily customized to f" & _
            "it your exact needs." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'TabMath
        '
        Me.TabMath.Controls.Add(Me.GroupControl8)
        Me.TabMath.Controls.Add(Me.pnlMathOptions)
        Me.TabMath.Controls.Add(Me.GridEX_MathFunctions)
        Me.TabMath.ImageIndex = 5
        Me.TabMath.Name = "TabMath"
        Me.TabMath.Size = New System.Drawing.Size(734, 525)
        Me.TabMath.Text = "   Math"
        '
        'GroupControl8
        '
        Me.GroupControl8.Controls.Add(Me.uiBtnSchedule)
        Me.GroupControl8.Controls.Add(Me.chkIsScheduled)
        Me.GroupControl8.Location = New System.Drawing.Point(20, 401)
        Me.GroupControl8.Margin = New System.Windows.Forms.Padding(2)
        Me.GroupControl8.Name = "GroupControl8"
        Me.GroupControl8.Size = New System.Drawing.Size(707, 95)
        Me.GroupControl8.TabIndex = 123
        Me.GroupControl8.Text = "Auto Run Schedule"
        '
        'uiBtnSchedule
        '
        Me.uiBtnSchedule.ImageHorizontalAlignment = Janus.Windows.EditControls.ImageHorizontalAlignment.Near
        Me.uiBtnSchedule.ImageKey = "Rep_Clock.png"
        Me.uiBtnSchedule.ImageList = Me.ImageListGeneric
        Me.uiBtnSchedule.ImageSize = New System.Drawing.Size(32, 32)
        Me.uiBtnSchedule.ImageVerticalAlignment = Janus.Windows.EditControls.ImageVerticalAlignment.Top
        Me.uiBtnSchedule.Location = New System.Drawing.Point(14, 29)
        Me.uiBtnSchedule.Name = "uiBtnSchedule"
        Me.uiBtnSchedule.Size = New System.Drawing.Size(60, 55)
        Me.uiBtnSchedule.TabIndex = 0
        Me.uiBtnSchedule.Text = "Create"
        Me.uiBtnSchedule.TextVerticalAlignment = Janus.Windows.EditControls.TextAlignment.Far
        '
        'ImageListGeneric
        '
        Me.ImageListGeneric.ImageStream = CType(resources.GetObject("ImageListGeneric.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageListGeneric.TransparentColor = System.Drawing.Color.Empty
        Me.ImageListGeneric.Images.SetKeyName(0, "Rep_Printer.png")
        Me.ImageListGeneric.Images.SetKeyName(1, "Rep_Clock.png")
        Me.ImageListGeneric.Images.SetKeyName(2, "Rep_Attachment.png")
        Me.ImageListGeneric.Images.SetKeyName(3, "Rep_Email.png")
        Me.ImageListGeneric.Images.SetKeyName(4, "Rep_Html_Files.png")
        Me.ImageListGeneric.Images.SetKeyName(5, "Rep_PDF_Files.png")
        Me.ImageListGeneric.Images.SetKeyName(6, "Rep_XML_Files.png")
        Me.ImageListGeneric.Images.SetKeyName(7, "Rep_Test_Email.png")
        Me.ImageListGeneric.Images.SetKeyName(8, "Rep_Options.png")
        Me.ImageListGeneric.Images.SetKeyName(9, "Rep_Email_Options.png")
        '
        'chkIsScheduled
        '
        Me.chkIsScheduled.Location = New System.Drawing.Point(87, 30)
        Me.chkIsScheduled.Name = "chkIsScheduled"
        Me.chkIsScheduled.Properties.Caption = "NOT scheduled  (Click to create a new schedule)"
        Me.chkIsScheduled.Size = New System.Drawing.Size(477, 19)
        Me.chkIsScheduled.TabIndex = 0
        '
        'pnlMathOptions
        '
        Me.pnlMathOptions.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlMathOptions.Appearance.BackColor = System.Drawing.Color.White
        Me.pnlMathOptions.Appearance.BackColor2 = System.Drawing.Color.White
        Me.pnlMathOptions.Appearance.BorderColor = System.Drawing.Color.White
        Me.pnlMathOptions.Appearance.Options.UseBackColor = True
        Me.pnlMathOptions.Appearance.Options.UseBorderColor = True
        Me.pnlMathOptions.Controls.Add(Me.cboMathEntityType)
        Me.pnlMathOptions.Controls.Add(Me.UiBtnMathEdit)
        Me.pnlMathOptions.Controls.Add(Me.UiBtnMathColors)
        Me.pnlMathOptions.Controls.Add(Me.UiBtnMathNew)
        Me.pnlMathOptions.Controls.Add(Me.UiBtnMathDelete)
        Me.pnlMathOptions.Controls.Add(Me.UiChkMathStripNonNumeric)
        Me.pnlMathOptions.Location = New System.Drawing.Point(20, 273)
        Me.pnlMathOptions.Name = "pnlMathOptions"
        Me.pnlMathOptions.Size = New System.Drawing.Size(707, 120)
        Me.pnlMathOptions.TabIndex = 134
        Me.pnlMathOptions.Text = "Math Options"
        '
        'cboMathEntityType
        '
        Me.cboMathEntityType.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboMathEntityType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboMathEntityType.FormattingEnabled = True
        Me.cboMathEntityType.Location = New System.Drawing.Point(547, 35)
        Me.cboMathEntityType.Name = "cboMathEntityType"
        Me.cboMathEntityType.Size = New System.Drawing.Size(148, 21)
        Me.cboMathEntityType.TabIndex = 122
        '
        'UiBtnMathEdit
        '
        Me.UiBtnMathEdit.Enabled = False
        Me.UiBtnMathEdit.ImageIndex = 1
        Me.UiBtnMathEdit.ImageList = Me.imgButtons
        Me.UiBtnMathEdit.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleLeft
    End Sub

End Class
