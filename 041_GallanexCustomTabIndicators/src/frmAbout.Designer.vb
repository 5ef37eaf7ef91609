Partial Public NotInheritable Class frmAbout
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAbout))
        Dim GridEX_TabsContacts_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Dim GridEX_TabsCompanies_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Dim GridEX_TabsGroups_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Dim GridEX_TabsOpportunities_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Me.ImageListNav = New System.Windows.Forms.ImageList(Me.components)
        Me.UiTabOptions = New Janus.Windows.UI.Tab.UITab()
        Me.TabAbout = New Janus.Windows.UI.Tab.UITabPage()
        Me.UiTabViews = New Janus.Windows.UI.Tab.UITab()
        Me.ImageListACTTab = New System.Windows.Forms.ImageList(Me.components)
        Me.uitpContacts = New Janus.Windows.UI.Tab.UITabPage()
        Me.GridEX_TabsContacts = New Janus.Windows.GridEX.GridEX()
        Me.GroupBoxContacts = New System.Windows.Forms.GroupBox()
        Me.lblOptionsContacts = New System.Windows.Forms.Label()
        Me.pnlGenericContacts = New System.Windows.Forms.Panel()
        Me.radCountAllGenericContacts = New System.Windows.Forms.RadioButton()
        Me.lblExampleContacts = New System.Windows.Forms.Label()
        Me.chkOptionIconsContacts = New System.Windows.Forms.CheckBox()
        Me.pnlAactivityContacts = New System.Windows.Forms.Panel()
        Me.radActivitiesCountAllContacts = New System.Windows.Forms.RadioButton()
        Me.radActivitiesCountUnclearedContacts = New System.Windows.Forms.RadioButton()
        Me.chkDisplayGenricCountContacts = New System.Windows.Forms.CheckBox()
        Me.pnlOpportunityContacts = New System.Windows.Forms.Panel()
        Me.radOpportunitiesCountAllContacts = New System.Windows.Forms.RadioButton()
        Me.radOpportunitiesCountOpenContacts = New System.Windows.Forms.RadioButton()
        Me.radOptionPlusSignContacts = New System.Windows.Forms.RadioButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.radOptionYellowCirclesContacts = New System.Windows.Forms.RadioButton()
        Me.radOptionRedCirclesContacts = New System.Windows.Forms.RadioButton()
        Me.radOptionGreenCirclesContacts = New System.Windows.Forms.RadioButton()
        Me.radOptionBlueXContacts = New System.Windows.Forms.RadioButton()
        Me.radOptionCheckBoxContacts = New System.Windows.Forms.RadioButton()
        Me.pnlQryContacts = New System.Windows.Forms.Panel()
        Me.lstQueriesContacts = New System.Windows.Forms.CheckedListBox()
        Me.btnQueryDeleteContact = New Janus.Windows.EditControls.UIButton()
        Me.ImageListButtons = New System.Windows.Forms.ImageList(Me.components)
        Me.btnQueryNewContact = New Janus.Windows.EditControls.UIButton()
        Me.btnQueryEditContact = New Janus.Windows.EditControls.UIButton()
        Me.uitpCompanies = New Janus.Windows.UI.Tab.UITabPage()
        Me.GridEX_TabsCompanies = New Janus.Windows.GridEX.GridEX()
        Me.GroupBoxCompanies = New System.Windows.Forms.GroupBox()
        Me.pnlGenericCompanies = New System.Windows.Forms.Panel()
        Me.radCountAllGenericCompanies = New System.Windows.Forms.RadioButton()
        Me.pnlAactivityCompanies = New System.Windows.Forms.Panel()
        Me.radActivitiesCountAllCompanies = New System.Windows.Forms.RadioButton()
        Me.radActivitiesCountUnclearedCompanies = New System.Windows.Forms.RadioButton()
        Me.pnlOpportunityCompanies = New System.Windows.Forms.Panel()
        Me.radOpportunitiesCountAllCompanies = New System.Windows.Forms.RadioButton()
        Me.radOpportunitiesCountOpenCompanies = New System.Windows.Forms.RadioButton()
        Me.pnlQryCompanies = New System.Windows.Forms.Panel()
        Me.lstQueriesCompanies = New System.Windows.Forms.CheckedListBox()
        Me.btnQueryDeleteCompany = New Janus.Windows.EditControls.UIButton()
        Me.btnQueryNewCompany = New Janus.Windows.EditControls.UIButton()
        Me.btnQueryEditCompany = New Janus.Windows.EditControls.UIButton()
        Me.lblOptionsCompanies = New System.Windows.Forms.Label()
        Me.lblExampleCompanies = New System.Windows.Forms.Label()
        Me.chkOptionIconsCompanies = New System.Windows.Forms.CheckBox()
        Me.chkDisplayGenricCountCompanies = New System.Windows.Forms.CheckBox()
        Me.radOptionPlusSignCompanies = New System.Windows.Forms.RadioButton()
        Me.radOptionYellowCirclesCompanies = New System.Windows.Forms.RadioButton()
        Me.radOptionRedCirclesCompanies = New System.Windows.Forms.RadioButton()
        Me.radOptionGreenCirclesCompanies = New System.Windows.Forms.RadioButton()
        Me.radOptionBlueXCompanies = New System.Windows.Forms.RadioButton()
        Me.radOptionCheckBoxCompanies = New System.Windows.Forms.RadioButton()
        Me.uitpGroups = New Janus.Windows.UI.Tab.UITabPage()
        Me.GridEX_TabsGroups = New Janus.Windows.GridEX.GridEX()
        Me.GroupBoxGroup = New System.Windows.Forms.GroupBox()
        Me.lblOptionsGroups = New System.Windows.Forms.Label()
        Me.lblExampleGroups = New System.Windows.Forms.Label()
        Me.pnlGenericGroups = New System.Windows.Forms.Panel()
        Me.radCountAllGenericGroups = New System.Windows.Forms.RadioButton()
        Me.chkOptionIconsGroups = New System.Windows.Forms.CheckBox()
        Me.pnlAactivityGroups = New System.Windows.Forms.Panel()
        Me.radActivitiesCountAllGroups = New System.Windows.Forms.RadioButton()
        Me.radActivitiesCountUnclearedGroups = New System.Windows.Forms.RadioButton()
        Me.chkDisplayGenricCountGroups = New System.Windows.Forms.CheckBox()
        Me.radOptionPlusSignGroups = New System.Windows.Forms.RadioButton()
        Me.radOptionYellowCirclesGroups = New System.Windows.Forms.RadioButton()
        Me.radOptionRedCirclesGroups = New System.Windows.Forms.RadioButton()
        Me.radOptionGreenCirclesGroups = New System.Windows.Forms.RadioButton()
        Me.radOptionBlueXGroups = New System.Windows.Forms.RadioButton()
        Me.radOptionCheckBoxGroups = New System.Windows.Forms.RadioButton()
        Me.pnlOpportunityGroups = New System.Windows.Forms.Panel()
        Me.radOpportunitiesCountAllGroups = New System.Windows.Forms.RadioButton()
        Me.radOpportunitiesCountOpenGroups = New System.Windows.Forms.RadioButton()
        Me.pnlQryGroups = New System.Windows.Forms.Panel()
        Me.lstQueriesGroups = New System.Windows.Forms.CheckedListBox()
        Me.btnQueryDeleteGroup = New Janus.Windows.EditControls.UIButton()
        Me.btnQueryNewGroup = New Janus.Windows.EditControls.UIButton()
        Me.btnQueryEditGroup = New Janus.Windows.EditControls.UIButton()
        Me.uitpOpportunities = New Janus.Windows.UI.Tab.UITabPage()
        Me.GridEX_TabsOpportunities = New Janus.Windows.GridEX.GridEX()
        Me.GroupBoxOpportunities = New System.Windows.Forms.GroupBox()
        Me.lblOptionsOpportunities = New System.Windows.Forms.Label()
        Me.lblExampleOpportunities = New System.Windows.Forms.Label()
        Me.pnlGenericOpportunities = New System.Windows.Forms.Panel()
        Me.radCountAllGenericOpportunities = New System.Windows.Forms.RadioButton()
        Me.chkOptionIconsOpportunities = New System.Windows.Forms.CheckBox()
        Me.pnlAactivityOpportunities = New System.Windows.Forms.Panel()
        Me.radActivitiesCountAllOpportunities = New System.Windows.Forms.RadioButton()
        Me.radActivitiesCountUnclearedOpportunities = New System.Windows.Forms.RadioButton()
        Me.chkDisplayGenricCountOpportunities = New System.Windows.Forms.CheckBox()
        Me.radOptionPlusSignOpportunities = New System.Windows.Forms.RadioButton()
        Me.radOptionYellowCirclesOpportunities = New System.Windows.Forms.RadioButton()
        Me.radOptionRedCirclesOpportunities = New System.Windows.Forms.RadioButton()
        Me.radOptionGreenCirclesOpportunities = New System.Windows.Forms.RadioButton()
        Me.radOptionBlueXOpportunities = New System.Windows.Forms.RadioButton()
        Me.radOptionCheckBoxOpportunities = New System.Windows.Forms.RadioButton()
        Me.pnlProductsOpportunities = New System.Windows.Forms.Panel()
        Me.radOpportunitiesCountAllOpportunities = New System.Windows.Forms.RadioButton()
        Me.pnlQryOpportunities = New System.Windows.Forms.Panel()
        Me.lstQueriesOpportunities = New System.Windows.Forms.CheckedListBox()
        Me.btnQueryDeleteOpportunity = New Janus.Windows.EditControls.UIButton()
        Me.btnQueryNewOpportunity = New Janus.Windows.EditControls.UIButton()
        Me.btnQueryEditOpportunity = New Janus.Windows.EditControls.UIButton()
        Me.TabGeneral = New Janus.Windows.UI.Tab.UITabPage()
        Me.UiChkSharedPreferences = New Janus.Windows.EditControls.UICheckBox()
        Me.lblPrilagesWarning = New System.Windows.Forms.Label()
        Me.txtPreferenceFolderPaths = New System.Windows.Forms.TextBox()
        Me.TabRegistration = New Janus.Windows.UI.Tab.UITabPage()
        Me.lnkLoadedAssemblies = New System.Windows.Forms.LinkLabel()
        Me.lblBeta = New System.Windows.Forms.Label()
        Me.pnlRegistration = New System.Windows.Forms.GroupBox()
        Me.lblSerialNumber = New System.Windows.Forms.Label()
        Me.lblemail = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.lblContact = New System.Windows.Forms.Label()
        Me.lnkRegistration = New System.Windows.Forms.LinkLabel()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lblServer = New System.Windows.Forms.Label()
        Me.lblOSVerions = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.pnlTop = New System.Windows.Forms.Panel()
        Me.lblImpactVersion = New System.Windows.Forms.Label()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnApply = New System.Windows.Forms.Button()
        Me.pnlFill = New System.Windows.Forms.Panel()
        CType(Me.UiTabOptions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiTabOptions.SuspendLayout()
        Me.TabAbout.SuspendLayout()
        CType(Me.UiTabViews, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiTabViews.SuspendLayout()
        Me.uitpContacts.SuspendLayout()
        CType(Me.GridEX_TabsContacts, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBoxContacts.SuspendLayout()
        Me.pnlGenericContacts.SuspendLayout()
        Me.pnlAactivityContacts.SuspendLayout()
        Me.pnlOpportunityContacts.SuspendLayout()
        Me.pnlQryContacts.SuspendLayout()
        Me.uitpCompanies.SuspendLayout()
        CType(Me.GridEX_TabsCompanies, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBoxCompanies.SuspendLayout()
        Me.pnlGenericCompanies.SuspendLayout()
        Me.pnlAactivityCompanies.SuspendLayout()
        Me.pnlOpportunityCompanies.SuspendLayout()
        Me.pnlQryCompanies.SuspendLayout()
        Me.uitpGroups.SuspendLayout()
        CType(Me.GridEX_TabsGroups, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBoxGroup.SuspendLayout()
        Me.pnlGenericGroups.SuspendLayout()
        Me.pnlAactivityGroups.SuspendLayout()
        Me.pnlOpportunityGroups.SuspendLayout()
        Me.pnlQryGroups.SuspendLayout()
        Me.uitpOpportunities.SuspendLayout()
        CType(Me.GridEX_TabsOpportunities, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBoxOpportunities.SuspendLayout()
        Me.pnlGenericOpportunities.SuspendLayout()
        Me.pnlAactivityOpportunities.SuspendLayout()
        Me.pnlProductsOpportunities.SuspendLayout()
        Me.pnlQryOpportunities.SuspendLayout()
        Me.TabGeneral.SuspendLayout()
        Me.TabRegistration.SuspendLayout()
        Me.pnlRegistration.SuspendLayout()
        Me.pnlTop.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.pnlFill.SuspendLayout()
        Me.SuspendLayout()
        '
        'ImageListNav
        '
        Me.ImageListNav.ImageStream = CType(resources.GetObject("ImageListNav.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageListNav.TransparentColor = System.Drawing.Color.Fuchsia
        Me.ImageListNav.Images.SetKeyName(0, "About.bmp")
        Me.ImageListNav.Images.SetKeyName(1, "ColorPaintBrush.bmp")
        Me.ImageListNav.Images.SetKeyName(2, "Layouts.bmp")
        Me.ImageListNav.Images.SetKeyName(3, "General.bmp")
        Me.ImageListNav.Images.SetKeyName(4, "Projects.jpg")
        Me.ImageListNav.Images.SetKeyName(5, "Columns.bmp")
        Me.ImageListNav.Images.SetKeyName(6, "Help16.bmp")
        Me.ImageListNav.Images.SetKeyName(7, "TimeLine.bmp")
        Me.ImageListNav.Images.SetKeyName(8, "scheduling.bmp")
        Me.ImageListNav.Images.SetKeyName(9, "Appointment_InvitationGreenCircle.bmp")
        Me.ImageListNav.Images.SetKeyName(10, "Columns.bmp")
        Me.ImageListNav.Images.SetKeyName(11, "account.gif")
        '
        'UiTabOptions
        '
        Me.UiTabOptions.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UiTabOptions.FirstTabOffset = 3
        Me.UiTabOptions.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UiTabOptions.ImageList = Me.ImageListNav
        Me.UiTabOptions.ItemSize = New System.Drawing.Size(110, 30)
        Me.UiTabOptions.Location = New System.Drawing.Point(15, 15)
        Me.UiTabOptions.Name = "UiTabOptions"
        Me.UiTabOptions.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Custom
        Me.UiTabOptions.OfficeCustomColor = System.Drawing.Color.White
        Me.UiTabOptions.Padding = New System.Windows.Forms.Padding(10)
        Me.UiTabOptions.PageBorder = Janus.Windows.UI.Tab.PageBorder.None
        Me.UiTabOptions.Size = New System.Drawing.Size(636, 468)
        Me.UiTabOptions.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.UiTabOptions.TabIndex = 114
        Me.UiTabOptions.TabPages.AddRange(New Janus.Windows.UI.Tab.UITabPage() {Me.TabAbout, Me.TabGeneral, Me.TabRegistration})
        Me.UiTabOptions.TabStripAlignment = Janus.Windows.UI.Tab.TabStripAlignment.Left
        Me.UiTabOptions.TextOrientation = Janus.Windows.UI.Tab.TextOrientation.Horizontal
        Me.UiTabOptions.VisualStyle = Janus.Windows.UI.Tab.TabVisualStyle.VisualStudio2005
        '
        'TabAbout
        '
        Me.TabAbout.Controls.Add(Me.UiTabViews)
        Me.TabAbout.ImageKey = "About.bmp"
        Me.TabAbout.Key = "TabAbout"
        Me.TabAbout.Location = New System.Drawing.Point(112, 0)
        Me.TabAbout.Name = "TabAbout"
        Me.TabAbout.Size = New System.Drawing.Size(524, 468)
        Me.TabAbout.TabStop = True
        Me.TabAbout.Text = "Options"
        '
        'UiTabViews
        '
        Me.UiTabViews.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UiTabViews.FirstTabOffset = 3
        Me.UiTabViews.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UiTabViews.ImageList = Me.ImageListACTTab
        Me.UiTabViews.ImageSize = New System.Drawing.Size(32, 32)
        Me.UiTabViews.ItemSize = New System.Drawing.Size(120, 30)
        Me.UiTabViews.Location = New System.Drawing.Point(0, 0)
        Me.UiTabViews.Name = "UiTabViews"
        Me.UiTabViews.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Custom
        Me.UiTabViews.OfficeCustomColor = System.Drawing.Color.White
        Me.UiTabViews.Padding = New System.Windows.Forms.Padding(10)
        Me.UiTabViews.PageBorder = Janus.Windows.UI.Tab.PageBorder.None
        Me.UiTabViews.Size = New System.Drawing.Size(524, 468)
        Me.UiTabViews.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.UiTabViews.TabIndex = 115
        Me.UiTabViews.TabPages.AddRange(New Janus.Windows.UI.Tab.UITabPage() {Me.uitpContacts, Me.uitpCompanies, Me.uitpGroups, Me.uitpOpportunities})
        Me.UiTabViews.TextOrientation = Janus.Windows.UI.Tab.TextOrientation.Horizontal
        Me.UiTabViews.VisualStyle = Janus.Windows.UI.Tab.TabVisualStyle.VisualStudio2005
        '
        'ImageListACTTab
        '
        Me.ImageListACTTab.ImageStream = CType(resources.GetObject("ImageListACTTab.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageListACTTab.TransparentColor = System.Drawing.Color.Magenta
        Me.ImageListACTTab.Images.SetKeyName(0, "Nav_Opportunity.png")
        Me.ImageListACTTab.Images.SetKeyName(1, "Nav_Company.png")
        Me.ImageListACTTab.Images.SetKeyName(2, "Nav_Contact.png")
        Me.ImageListACTTab.Images.SetKeyName(3, "Nav_group.png")
        '
        'uitpContacts
        '
        Me.uitpContacts.Controls.Add(Me.GridEX_TabsContacts)
        Me.uitpContacts.Controls.Add(Me.GroupBoxContacts)
        Me.uitpContacts.ImageKey = "Nav_Contact.png"
        Me.uitpContacts.Key = "uitpContacts"
        Me.uitpContacts.Location = New System.Drawing.Point(0, 32)
        Me.uitpContacts.Name = "uitpContacts"
        Me.uitpContacts.Size = New System.Drawing.Size(524, 436)
        Me.uitpContacts.TabStop = True
        Me.uitpContacts.Text = "Contacts"
        '
        'GridEX_TabsContacts
        '
        Me.GridEX_TabsContacts.ColumnAutoResize = True
        Me.GridEX_TabsContacts.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.True
        GridEX_TabsContacts_DesignTimeLayout.LayoutString = resources.GetString("GridEX_TabsContacts_DesignTimeLayout.LayoutString")
        Me.GridEX_TabsContacts.DesignTimeLayout = GridEX_TabsContacts_DesignTimeLayout
        Me.GridEX_TabsContacts.GridLines = Janus.Windows.GridEX.GridLines.None
        Me.GridEX_TabsContacts.GridLineStyle = Janus.Windows.GridEX.GridLineStyle.Dotted
        Me.GridEX_TabsContacts.GroupByBoxVisible = False
        Me.GridEX_TabsContacts.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
        Me.GridEX_TabsContacts.Location = New System.Drawing.Point(15, 20)
        Me.GridEX_TabsContacts.Name = "GridEX_TabsContacts"
        Me.GridEX_TabsContacts.Size = New System.Drawing.Size(173, 416)
        Me.GridEX_TabsContacts.TabIndex = 126
        '
        'GroupBoxContacts
        '
        Me.GroupBoxContacts.BackColor = System.Drawing.Color.Transparent
        Me.GroupBoxContacts.Controls.Add(Me.lblOptionsContacts)
        Me.GroupBoxContacts.Controls.Add(Me.pnlGenericContacts)
        Me.GroupBoxContacts.Controls.Add(Me.lblExampleContacts)
        Me.GroupBoxContacts.Controls.Add(Me.chkOptionIconsContacts)
        Me.GroupBoxContacts.Controls.Add(Me.pnlAactivityContacts)
        Me.GroupBoxContacts.Controls.Add(Me.chkDisplayGenricCountContacts)
        Me.GroupBoxContacts.Controls.Add(Me.pnlOpportunityContacts)
        Me.GroupBoxContacts.Controls.Add(Me.radOptionPlusSignContacts)
        Me.GroupBoxContacts.Controls.Add(Me.radOptionYellowCirclesContacts)
        Me.GroupBoxContacts.Controls.Add(Me.radOptionRedCirclesContacts)
        Me.GroupBoxContacts.Controls.Add(Me.radOptionGreenCirclesContacts)
        Me.GroupBoxContacts.Controls.Add(Me.radOptionBlueXContacts)
        Me.GroupBoxContacts.Controls.Add(Me.radOptionCheckBoxContacts)
        Me.GroupBoxContacts.Controls.Add(Me.pnlQryContacts)
        Me.GroupBoxContacts.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBoxContacts.Location = New System.Drawing.Point(202, 15)
        Me.GroupBoxContacts.Margin = New System.Windows.Forms.Padding(2)
        Me.GroupBoxContacts.Name = "GroupBoxContacts"
        Me.GroupBoxContacts.Padding = New System.Windows.Forms.Padding(2)
        Me.GroupBoxContacts.Size = New System.Drawing.Size(309, 419)
        Me.GroupBoxContacts.TabIndex = 127
        Me.GroupBoxContacts.TabStop = False
        Me.GroupBoxContacts.Text = "Contact Tab Options"
        '
        'lblOptionsContacts
        '
        Me.lblOptionsContacts.BackColor = System.Drawing.Color.Transparent
        Me.lblOptionsContacts.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOptionsContacts.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblOptionsContacts.Location = New System.Drawing.Point(20, 223)
        Me.lblOptionsContacts.Name = "lblOptionsContacts"
        Me.lblOptionsContacts.Size = New System.Drawing.Size(297, 21)
        Me.lblOptionsContacts.TabIndex = 121
        Me.lblOptionsContacts.Text = "Display indicator if contact matches criteria."
        '
        'pnlGenericContacts
        '
        Me.pnlGenericContacts.Controls.Add(Me.radCountAllGenericContacts)
        Me.pnlGenericContacts.Location = New System.Drawing.Point(23, 250)
        Me.pnlGenericContacts.Name = "pnlGenericContacts"
        Me.pnlGenericContacts.Size = New System.Drawing.Size(206, 72)
        Me.pnlGenericContacts.TabIndex = 11
        '
        'radCountAllGenericContacts
        '
        Me.radCountAllGenericContacts.BackColor = System.Drawing.Color.Transparent
        Me.radCountAllGenericContacts.Checked = True
        Me.radCountAllGenericContacts.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radCountAllGenericContacts.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.radCountAllGenericContacts.Location = New System.Drawing.Point(17, 12)
        Me.radCountAllGenericContacts.Name = "radCountAllGenericContacts"
        Me.radCountAllGenericContacts.Size = New System.Drawing.Size(212, 22)
        Me.radCountAllGenericContacts.TabIndex = 2
        Me.radCountAllGenericContacts.TabStop = True
        Me.radCountAllGenericContacts.Text = "Count all records"
        Me.radCountAllGenericContacts.UseVisualStyleBackColor = False
        '
        'lblExampleContacts
        '
        Me.lblExampleContacts.Enabled = False
        Me.lblExampleContacts.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblExampleContacts.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblExampleContacts.Location = New System.Drawing.Point(45, 181)
        Me.lblExampleContacts.Name = "lblExampleContacts"
        Me.lblExampleContacts.Size = New System.Drawing.Size(238, 21)
        Me.lblExampleContacts.TabIndex = 18
        Me.lblExampleContacts.Text = "Example:  "" Opportunities (5)"""
        Me.lblExampleContacts.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkOptionIconsContacts
        '
        Me.chkOptionIconsContacts.AutoSize = True
        Me.chkOptionIconsContacts.BackColor = System.Drawing.Color.Transparent
        Me.chkOptionIconsContacts.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkOptionIconsContacts.Location = New System.Drawing.Point(23, 29)
        Me.chkOptionIconsContacts.Name = "chkOptionIconsContacts"
        Me.chkOptionIconsContacts.Size = New System.Drawing.Size(131, 18)
        Me.chkOptionIconsContacts.TabIndex = 124
        Me.chkOptionIconsContacts.Text = "Display Indicator"
        Me.chkOptionIconsContacts.UseVisualStyleBackColor = False
        '
        'pnlAactivityContacts
        '
        Me.pnlAactivityContacts.Controls.Add(Me.radActivitiesCountAllContacts)
        Me.pnlAactivityContacts.Controls.Add(Me.radActivitiesCountUnclearedContacts)
        Me.pnlAactivityContacts.Location = New System.Drawing.Point(23, 250)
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
        'chkDisplayGenricCountContacts
        '
        Me.chkDisplayGenricCountContacts.AutoSize = True
        Me.chkDisplayGenricCountContacts.BackColor = System.Drawing.Color.Transparent
        Me.chkDisplayGenricCountContacts.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDisplayGenricCountContacts.Location = New System.Drawing.Point(23, 160)
        Me.chkDisplayGenricCountContacts.Name = "chkDisplayGenricCountContacts"
        Me.chkDisplayGenricCountContacts.Size = New System.Drawing.Size(155, 18)
        Me.chkDisplayGenricCountContacts.TabIndex = 120
        Me.chkDisplayGenricCountContacts.Text = "Display count on tab"
        Me.chkDisplayGenricCountContacts.UseVisualStyleBackColor = False
        '
        'pnlOpportunityContacts
        '
        Me.pnlOpportunityContacts.Controls.Add(Me.radOpportunitiesCountAllContacts)
        Me.pnlOpportunityContacts.Controls.Add(Me.radOpportunitiesCountOpenContacts)
        Me.pnlOpportunityContacts.Location = New System.Drawing.Point(23, 250)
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
        'radOptionPlusSignContacts
        '
        Me.radOptionPlusSignContacts.Enabled = False
        Me.radOptionPlusSignContacts.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radOptionPlusSignContacts.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.radOptionPlusSignContacts.ImageKey = "PlusSign.bmp"
        Me.radOptionPlusSignContacts.ImageList = Me.ImageList1
        Me.radOptionPlusSignContacts.Location = New System.Drawing.Point(159, 111)
        Me.radOptionPlusSignContacts.Name = "radOptionPlusSignContacts"
        Me.radOptionPlusSignContacts.Size = New System.Drawing.Size(125, 29)
        Me.radOptionPlusSignContacts.TabIndex = 6
        Me.radOptionPlusSignContacts.TabStop = True
        Me.radOptionPlusSignContacts.Text = "     Plus Sign"
        Me.radOptionPlusSignContacts.UseVisualStyleBackColor = True
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Magenta
        Me.ImageList1.Images.SetKeyName(0, "CheckBox_ON.bmp")
        Me.ImageList1.Images.SetKeyName(1, "CheckBox_BLUE_ON.bmp")
        Me.ImageList1.Images.SetKeyName(2, "GreenCircle_ON.bmp")
        Me.ImageList1.Images.SetKeyName(3, "RedCircle_ON.bmp")
        Me.ImageList1.Images.SetKeyName(4, "YellowCircle.bmp")
        Me.ImageList1.Images.SetKeyName(5, "PlusSign.bmp")
        '
        'radOptionYellowCirclesContacts
        '
        Me.radOptionYellowCirclesContacts.Enabled = False
        Me.radOptionYellowCirclesContacts.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radOptionYellowCirclesContacts.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.radOptionYellowCirclesContacts.ImageKey = "YellowCircle.bmp"
        Me.radOptionYellowCirclesContacts.ImageList = Me.ImageList1
        Me.radOptionYellowCirclesContacts.Location = New System.Drawing.Point(48, 82)
        Me.radOptionYellowCirclesContacts.Name = "radOptionYellowCirclesContacts"
        Me.radOptionYellowCirclesContacts.Size = New System.Drawing.Size(92, 28)
        Me.radOptionYellowCirclesContacts.TabIndex = 2
        Me.radOptionYellowCirclesContacts.TabStop = True
        Me.radOptionYellowCirclesContacts.Text = "     Yellow"
        Me.radOptionYellowCirclesContacts.UseVisualStyleBackColor = True
        '
        'radOptionRedCirclesContacts
        '
        Me.radOptionRedCirclesContacts.Enabled = False
        Me.radOptionRedCirclesContacts.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radOptionRedCirclesContacts.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.radOptionRedCirclesContacts.ImageKey = "RedCircle_ON.bmp"
        Me.radOptionRedCirclesContacts.ImageList = Me.ImageList1
        Me.radOptionRedCirclesContacts.Location = New System.Drawing.Point(49, 111)
        Me.radOptionRedCirclesContacts.Name = "radOptionRedCirclesContacts"
        Me.radOptionRedCirclesContacts.Size = New System.Drawing.Size(92, 28)
        Me.radOptionRedCirclesContacts.TabIndex = 3
        Me.radOptionRedCirclesContacts.TabStop = True
        Me.radOptionRedCirclesContacts.Text = "     Red"
        Me.radOptionRedCirclesContacts.UseVisualStyleBackColor = True
        '
        'radOptionGreenCirclesContacts
        '
        Me.radOptionGreenCirclesContacts.Enabled = False
        Me.radOptionGreenCirclesContacts.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radOptionGreenCirclesContacts.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.radOptionGreenCirclesContacts.ImageKey = "GreenCircle_ON.bmp"
        Me.radOptionGreenCirclesContacts.ImageList = Me.ImageList1
        Me.radOptionGreenCirclesContacts.Location = New System.Drawing.Point(49, 53)
        Me.radOptionGreenCirclesContacts.Name = "radOptionGreenCirclesContacts"
        Me.radOptionGreenCirclesContacts.Size = New System.Drawing.Size(92, 29)
        Me.radOptionGreenCirclesContacts.TabIndex = 1
        Me.radOptionGreenCirclesContacts.TabStop = True
        Me.radOptionGreenCirclesContacts.Text = "     Green"
        Me.radOptionGreenCirclesContacts.UseVisualStyleBackColor = True
        '
        'radOptionBlueXContacts
        '
        Me.radOptionBlueXContacts.Enabled = False
        Me.radOptionBlueXContacts.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radOptionBlueXContacts.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.radOptionBlueXContacts.ImageKey = "CheckBox_BLUE_ON.bmp"
        Me.radOptionBlueXContacts.ImageList = Me.ImageList1
        Me.radOptionBlueXContacts.Location = New System.Drawing.Point(159, 82)
        Me.radOptionBlueXContacts.Name = "radOptionBlueXContacts"
        Me.radOptionBlueXContacts.Size = New System.Drawing.Size(125, 29)
        Me.radOptionBlueXContacts.TabIndex = 5
        Me.radOptionBlueXContacts.TabStop = True
        Me.radOptionBlueXContacts.Text = "     Blue ""X""s"
        Me.radOptionBlueXContacts.UseVisualStyleBackColor = True
        '
        'radOptionCheckBoxContacts
        '
        Me.radOptionCheckBoxContacts.Enabled = False
        Me.radOptionCheckBoxContacts.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radOptionCheckBoxContacts.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.radOptionCheckBoxContacts.ImageKey = "CheckBox_ON.bmp"
        Me.radOptionCheckBoxContacts.ImageList = Me.ImageList1
        Me.radOptionCheckBoxContacts.Location = New System.Drawing.Point(159, 53)
        Me.radOptionCheckBoxContacts.Name = "radOptionCheckBoxContacts"
        Me.radOptionCheckBoxContacts.Size = New System.Drawing.Size(125, 28)
        Me.radOptionCheckBoxContacts.TabIndex = 4
        Me.radOptionCheckBoxContacts.TabStop = True
        Me.radOptionCheckBoxContacts.Text = "     Check Boxes"
        Me.radOptionCheckBoxContacts.UseVisualStyleBackColor = True
        '
        'pnlQryContacts
        '
        Me.pnlQryContacts.Controls.Add(Me.lstQueriesContacts)
        Me.pnlQryContacts.Controls.Add(Me.btnQueryDeleteContact)
        Me.pnlQryContacts.Controls.Add(Me.btnQueryNewContact)
        Me.pnlQryContacts.Controls.Add(Me.btnQueryEditContact)
        Me.pnlQryContacts.Location = New System.Drawing.Point(23, 250)
        Me.pnlQryContacts.Name = "pnlQryContacts"
        Me.pnlQryContacts.Size = New System.Drawing.Size(267, 164)
        Me.pnlQryContacts.TabIndex = 122
        '
        'lstQueriesContacts
        '
        Me.lstQueriesContacts.FormattingEnabled = True
        Me.lstQueriesContacts.Location = New System.Drawing.Point(10, 0)
        Me.lstQueriesContacts.Name = "lstQueriesContacts"
        Me.lstQueriesContacts.Size = New System.Drawing.Size(238, 123)
        Me.lstQueriesContacts.TabIndex = 0
        '
        'btnQueryDeleteContact
        '
        Me.btnQueryDeleteContact.ImageKey = "Delete.bmp"
        Me.btnQueryDeleteContact.ImageList = Me.ImageListButtons
        Me.btnQueryDeleteContact.Location = New System.Drawing.Point(173, 127)
        Me.btnQueryDeleteContact.Name = "btnQueryDeleteContact"
        Me.btnQueryDeleteContact.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Custom
        Me.btnQueryDeleteContact.OfficeCustomColor = System.Drawing.Color.White
        Me.btnQueryDeleteContact.Size = New System.Drawing.Size(75, 29)
        Me.btnQueryDeleteContact.TabIndex = 130
        Me.btnQueryDeleteContact.Text = "Delete"
        Me.btnQueryDeleteContact.VisualStyle = Janus.Windows.UI.VisualStyle.Office2003
        '
        'ImageListButtons
        '
        Me.ImageListButtons.ImageStream = CType(resources.GetObject("ImageListButtons.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageListButtons.TransparentColor = System.Drawing.Color.Magenta
        Me.ImageListButtons.Images.SetKeyName(0, "new.bmp")
        Me.ImageListButtons.Images.SetKeyName(1, "edit.bmp")
        Me.ImageListButtons.Images.SetKeyName(2, "Delete.bmp")
        '
        'btnQueryNewContact
        '
        Me.btnQueryNewContact.ImageKey = "new.bmp"
        Me.btnQueryNewContact.ImageList = Me.ImageListButtons
        Me.btnQueryNewContact.Location = New System.Drawing.Point(11, 127)
        Me.btnQueryNewContact.Name = "btnQueryNewContact"
        Me.btnQueryNewContact.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Custom
        Me.btnQueryNewContact.OfficeCustomColor = System.Drawing.Color.White
        Me.btnQueryNewContact.Size = New System.Drawing.Size(75, 29)
        Me.btnQueryNewContact.TabIndex = 128
        Me.btnQueryNewContact.Text = "New"
        Me.btnQueryNewContact.VisualStyle = Janus.Windows.UI.VisualStyle.Office2003
        '
        'btnQueryEditContact
        '
        Me.btnQueryEditContact.ImageKey = "edit.bmp"
        Me.btnQueryEditContact.ImageList = Me.ImageListButtons
        Me.btnQueryEditContact.Location = New System.Drawing.Point(91, 127)
        Me.btnQueryEditContact.Name = "btnQueryEditContact"
        Me.btnQueryEditContact.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Custom
        Me.btnQueryEditContact.OfficeCustomColor = System.Drawing.Color.White
        Me.btnQueryEditContact.Size = New System.Drawing.Size(75, 29)
        Me.btnQueryEditContact.TabIndex = 129
        Me.btnQueryEditContact.Text = "Edit"
        Me.btnQueryEditContact.VisualStyle = Janus.Windows.UI.VisualStyle.Office2003
        '
        'uitpCompanies
        '
        Me.uitpCompanies.Controls.Add(Me.GridEX_TabsCompanies)
        Me.uitpCompanies.Controls.Add(Me.GroupBoxCompanies)
        Me.uitpCompanies.ImageKey = "Nav_Company.png"
        Me.uitpCompanies.Key = "uitpCompanies"
        Me.uitpCompanies.Location = New System.Drawing.Point(0, 32)
        Me.uitpCompanies.Name = "uitpCompanies"
        Me.uitpCompanies.Size = New System.Drawing.Size(524, 436)
        Me.uitpCompanies.TabStop = True
        Me.uitpCompanies.Text = "Companies"
        '
        'GridEX_TabsCompanies
        '
        Me.GridEX_TabsCompanies.ColumnAutoResize = True
        Me.GridEX_TabsCompanies.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.True
        GridEX_TabsCompanies_DesignTimeLayout.LayoutString = resources.GetString("GridEX_TabsCompanies_DesignTimeLayout.LayoutString")
        Me.GridEX_TabsCompanies.DesignTimeLayout = GridEX_TabsCompanies_DesignTimeLayout
        Me.GridEX_TabsCompanies.GridLines = Janus.Windows.GridEX.GridLines.None
        Me.GridEX_TabsCompanies.GridLineStyle = Janus.Windows.GridEX.GridLineStyle.Dotted
        Me.GridEX_TabsCompanies.GroupByBoxVisible = False
        Me.GridEX_TabsCompanies.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
        Me.GridEX_TabsCompanies.Location = New System.Drawing.Point(15, 20)
        Me.GridEX_TabsCompanies.Name = "GridEX_TabsCompanies"
        Me.GridEX_TabsCompanies.Size = New System.Drawing.Size(173, 414)
        Me.GridEX_TabsCompanies.TabIndex = 128
        '
        'GroupBoxCompanies
        '
        Me.GroupBoxCompanies.BackColor = System.Drawing.Color.Transparent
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
        Me.GroupBoxCompanies.Location = New System.Drawing.Point(202, 15)
        Me.GroupBoxCompanies.Margin = New System.Windows.Forms.Padding(2)
        Me.GroupBoxCompanies.Name = "GroupBoxCompanies"
        Me.GroupBoxCompanies.Padding = New System.Windows.Forms.Padding(2)
        Me.GroupBoxCompanies.Size = New System.Drawing.Size(309, 419)
        Me.GroupBoxCompanies.TabIndex = 129
        Me.GroupBoxCompanies.TabStop = False
        Me.GroupBoxCompanies.Text = "Company Tab Options"
        '
        'pnlGenericCompanies
        '
        Me.pnlGenericCompanies.Controls.Add(Me.radCountAllGenericCompanies)
        Me.pnlGenericCompanies.Location = New System.Drawing.Point(23, 250)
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
        Me.pnlAactivityCompanies.Location = New System.Drawing.Point(23, 250)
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
        Me.pnlOpportunityCompanies.Location = New System.Drawing.Point(23, 250)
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
        Me.pnlQryCompanies.Location = New System.Drawing.Point(23, 250)
        Me.pnlQryCompanies.Name = "pnlQryCompanies"
        Me.pnlQryCompanies.Size = New System.Drawing.Size(267, 164)
        Me.pnlQryCompanies.TabIndex = 128
        '
        'lstQueriesCompanies
        '
        Me.lstQueriesCompanies.FormattingEnabled = True
        Me.lstQueriesCompanies.Location = New System.Drawing.Point(10, 0)
        Me.lstQueriesCompanies.Name = "lstQueriesCompanies"
        Me.lstQueriesCompanies.Size = New System.Drawing.Size(238, 123)
        Me.lstQueriesCompanies.TabIndex = 0
        '
        'btnQueryDeleteCompany
        '
        Me.btnQueryDeleteCompany.ImageKey = "Delete.bmp"
        Me.btnQueryDeleteCompany.ImageList = Me.ImageListButtons
        Me.btnQueryDeleteCompany.Location = New System.Drawing.Point(173, 127)
        Me.btnQueryDeleteCompany.Name = "btnQueryDeleteCompany"
        Me.btnQueryDeleteCompany.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Custom
        Me.btnQueryDeleteCompany.OfficeCustomColor = System.Drawing.Color.White
        Me.btnQueryDeleteCompany.Size = New System.Drawing.Size(75, 29)
        Me.btnQueryDeleteCompany.TabIndex = 130
        Me.btnQueryDeleteCompany.Text = "Delete"
        Me.btnQueryDeleteCompany.VisualStyle = Janus.Windows.UI.VisualStyle.Office2003
        '
        'btnQueryNewCompany
        '
        Me.btnQueryNewCompany.ImageKey = "new.bmp"
        Me.btnQueryNewCompany.ImageList = Me.ImageListButtons
        Me.btnQueryNewCompany.Location = New System.Drawing.Point(11, 127)
        Me.btnQueryNewCompany.Name = "btnQueryNewCompany"
        Me.btnQueryNewCompany.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Custom
        Me.btnQueryNewCompany.OfficeCustomColor = System.Drawing.Color.White
        Me.btnQueryNewCompany.Size = New System.Drawing.Size(75, 29)
        Me.btnQueryNewCompany.TabIndex = 128
        Me.btnQueryNewCompany.Text = "New"
        Me.btnQueryNewCompany.VisualStyle = Janus.Windows.UI.VisualStyle.Office2003
        '
        'btnQueryEditCompany
        '
        Me.btnQueryEditCompany.ImageKey = "edit.bmp"
        Me.btnQueryEditCompany.ImageList = Me.ImageListButtons
        Me.btnQueryEditCompany.Location = New System.Drawing.Point(91, 127)
        Me.btnQueryEditCompany.Name = "btnQueryEditCompany"
        Me.btnQueryEditCompany.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Custom
        Me.btnQueryEditCompany.OfficeCustomColor = System.Drawing.Color.White
        Me.btnQueryEditCompany.Size = New System.Drawing.Size(75, 29)
        Me.btnQueryEditCompany.TabIndex = 129
        Me.btnQueryEditCompany.Text = "Edit"
        Me.btnQueryEditCompany.VisualStyle = Janus.Windows.UI.VisualStyle.Office2003
        '
        'lblOptionsCompanies
        '
        Me.lblOptionsCompanies.BackColor = System.Drawing.Color.Transparent
        Me.lblOptionsCompanies.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOptionsCompanies.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblOptionsCompanies.Location = New System.Drawing.Point(20, 223)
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
        Me.lblExampleCompanies.Location = New System.Drawing.Point(45, 181)
        Me.lblExampleCompanies.Name = "lblExampleCompanies"
        Me.lblExampleCompanies.Size = New System.Drawing.Size(238, 21)
        Me.lblExampleCompanies.TabIndex = 18
        Me.lblExampleCompanies.Text = "Example:  "" Opportunities (5)"""
        Me.lblExampleCompanies.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkOptionIconsCompanies
        '
        Me.chkOptionIconsCompanies.AutoSize = True
        Me.chkOptionIconsCompanies.BackColor = System.Drawing.Color.Transparent
        Me.chkOptionIconsCompanies.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkOptionIconsCompanies.Location = New System.Drawing.Point(23, 29)
        Me.chkOptionIconsCompanies.Name = "chkOptionIconsCompanies"
        Me.chkOptionIconsCompanies.Size = New System.Drawing.Size(131, 18)
        Me.chkOptionIconsCompanies.TabIndex = 124
        Me.chkOptionIconsCompanies.Text = "Display Indicator"
        Me.chkOptionIconsCompanies.UseVisualStyleBackColor = False
        '
        'chkDisplayGenricCountCompanies
        '
        Me.chkDisplayGenricCountCompanies.AutoSize = True
        Me.chkDisplayGenricCountCompanies.BackColor = System.Drawing.Color.Transparent
        Me.chkDisplayGenricCountCompanies.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDisplayGenricCountCompanies.Location = New System.Drawing.Point(23, 160)
        Me.chkDisplayGenricCountCompanies.Name = "chkDisplayGenricCountCompanies"
        Me.chkDisplayGenricCountCompanies.Size = New System.Drawing.Size(155, 18)
        Me.chkDisplayGenricCountCompanies.TabIndex = 120
        Me.chkDisplayGenricCountCompanies.Text = "Display count on tab"
        Me.chkDisplayGenricCountCompanies.UseVisualStyleBackColor = False
        '
        'radOptionPlusSignCompanies
        '
        Me.radOptionPlusSignCompanies.Enabled = False
        Me.radOptionPlusSignCompanies.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radOptionPlusSignCompanies.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.radOptionPlusSignCompanies.ImageKey = "PlusSign.bmp"
        Me.radOptionPlusSignCompanies.ImageList = Me.ImageList1
        Me.radOptionPlusSignCompanies.Location = New System.Drawing.Point(159, 111)
        Me.radOptionPlusSignCompanies.Name = "radOptionPlusSignCompanies"
        Me.radOptionPlusSignCompanies.Size = New System.Drawing.Size(125, 29)
        Me.radOptionPlusSignCompanies.TabIndex = 6
        Me.radOptionPlusSignCompanies.TabStop = True
        Me.radOptionPlusSignCompanies.Text = "     Plus Sign"
        Me.radOptionPlusSignCompanies.UseVisualStyleBackColor = True
        '
        'radOptionYellowCirclesCompanies
        '
        Me.radOptionYellowCirclesCompanies.Enabled = False
        Me.radOptionYellowCirclesCompanies.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radOptionYellowCirclesCompanies.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.radOptionYellowCirclesCompanies.ImageKey = "YellowCircle.bmp"
        Me.radOptionYellowCirclesCompanies.ImageList = Me.ImageList1
        Me.radOptionYellowCirclesCompanies.Location = New System.Drawing.Point(48, 82)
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
        Me.radOptionRedCirclesCompanies.ImageKey = "RedCircle_ON.bmp"
        Me.radOptionRedCirclesCompanies.ImageList = Me.ImageList1
        Me.radOptionRedCirclesCompanies.Location = New System.Drawing.Point(49, 111)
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
        Me.radOptionGreenCirclesCompanies.ImageKey = "GreenCircle_ON.bmp"
        Me.radOptionGreenCirclesCompanies.ImageList = Me.ImageList1
        Me.radOptionGreenCirclesCompanies.Location = New System.Drawing.Point(49, 53)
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
        Me.radOptionBlueXCompanies.ImageKey = "CheckBox_BLUE_ON.bmp"
        Me.radOptionBlueXCompanies.ImageList = Me.ImageList1
        Me.radOptionBlueXCompanies.Location = New System.Drawing.Point(159, 82)
        Me.radOptionBlueXCompanies.Name = "radOptionBlueXCompanies"
        Me.radOptionBlueXCompanies.Size = New System.Drawing.Size(125, 29)
        Me.radOptionBlueXCompanies.TabIndex = 5
        Me.radOptionBlueXCompanies.TabStop = True
        Me.radOptionBlueXCompanies.Text = "     Blue ""X""s"
        Me.radOptionBlueXCompanies.UseVisualStyleBackColor = True
        '
        'radOptionCheckBoxCompanies
        '
        Me.radOptionCheckBoxCompanies.Enabled = False
        Me.radOptionCheckBoxCompanies.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radOptionCheckBoxCompanies.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.radOptionCheckBoxCompanies.ImageKey = "CheckBox_ON.bmp"
        Me.radOptionCheckBoxCompanies.ImageList = Me.ImageList1
        Me.radOptionCheckBoxCompanies.Location = New System.Drawing.Point(159, 53)
        Me.radOptionCheckBoxCompanies.Name = "radOptionCheckBoxCompanies"
        Me.radOptionCheckBoxCompanies.Size = New System.Drawing.Size(125, 28)
        Me.radOptionCheckBoxCompanies.TabIndex = 4
        Me.radOptionCheckBoxCompanies.TabStop = True
        Me.radOptionCheckBoxCompanies.Text = "     Check Boxes"
        Me.radOptionCheckBoxCompanies.UseVisualStyleBackColor = True
        '
        'uitpGroups
        '
        Me.uitpGroups.Controls.Add(Me.GridEX_TabsGroups)
        Me.uitpGroups.Controls.Add(Me.GroupBoxGroup)
        Me.uitpGroups.ImageKey = "Nav_group.png"
        Me.uitpGroups.Key = "uitpGroups"
        Me.uitpGroups.Location = New System.Drawing.Point(0, 32)
        Me.uitpGroups.Name = "uitpGroups"
        Me.uitpGroups.Size = New System.Drawing.Size(524, 436)
        Me.uitpGroups.TabStop = True
        Me.uitpGroups.Text = "Groups"
        '
        'GridEX_TabsGroups
        '
        Me.GridEX_TabsGroups.ColumnAutoResize = True
        Me.GridEX_TabsGroups.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.True
        GridEX_TabsGroups_DesignTimeLayout.LayoutString = resources.GetString("GridEX_TabsGroups_DesignTimeLayout.LayoutString")
        Me.GridEX_TabsGroups.DesignTimeLayout = GridEX_TabsGroups_DesignTimeLayout
        Me.GridEX_TabsGroups.GridLines = Janus.Windows.GridEX.GridLines.None
        Me.GridEX_TabsGroups.GridLineStyle = Janus.Windows.GridEX.GridLineStyle.Dotted
        Me.GridEX_TabsGroups.GroupByBoxVisible = False
        Me.GridEX_TabsGroups.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
        Me.GridEX_TabsGroups.Location = New System.Drawing.Point(15, 20)
        Me.GridEX_TabsGroups.Name = "GridEX_TabsGroups"
        Me.GridEX_TabsGroups.Size = New System.Drawing.Size(173, 414)
        Me.GridEX_TabsGroups.TabIndex = 128
        '
        'GroupBoxGroup
        '
        Me.GroupBoxGroup.BackColor = System.Drawing.Color.Transparent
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
        Me.GroupBoxGroup.Location = New System.Drawing.Point(202, 15)
        Me.GroupBoxGroup.Margin = New System.Windows.Forms.Padding(2)
        Me.GroupBoxGroup.Name = "GroupBoxGroup"
        Me.GroupBoxGroup.Padding = New System.Windows.Forms.Padding(2)
        Me.GroupBoxGroup.Size = New System.Drawing.Size(309, 419)
        Me.GroupBoxGroup.TabIndex = 129
        Me.GroupBoxGroup.TabStop = False
        Me.GroupBoxGroup.Text = "Group Tab Options"
        '
        'lblOptionsGroups
        '
        Me.lblOptionsGroups.BackColor = System.Drawing.Color.Transparent
        Me.lblOptionsGroups.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOptionsGroups.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblOptionsGroups.Location = New System.Drawing.Point(20, 223)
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
        Me.lblExampleGroups.Location = New System.Drawing.Point(45, 181)
        Me.lblExampleGroups.Name = "lblExampleGroups"
        Me.lblExampleGroups.Size = New System.Drawing.Size(238, 21)
        Me.lblExampleGroups.TabIndex = 18
        Me.lblExampleGroups.Text = "Example:  "" Opportunities (5)"""
        Me.lblExampleGroups.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlGenericGroups
        '
        Me.pnlGenericGroups.Controls.Add(Me.radCountAllGenericGroups)
        Me.pnlGenericGroups.Location = New System.Drawing.Point(23, 250)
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
        Me.chkOptionIconsGroups.AutoSize = True
        Me.chkOptionIconsGroups.BackColor = System.Drawing.Color.Transparent
        Me.chkOptionIconsGroups.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkOptionIconsGroups.Location = New System.Drawing.Point(23, 29)
        Me.chkOptionIconsGroups.Name = "chkOptionIconsGroups"
        Me.chkOptionIconsGroups.Size = New System.Drawing.Size(131, 18)
        Me.chkOptionIconsGroups.TabIndex = 124
        Me.chkOptionIconsGroups.Text = "Display Indicator"
        Me.chkOptionIconsGroups.UseVisualStyleBackColor = False
        '
        'pnlAactivityGroups
        '
        Me.pnlAactivityGroups.Controls.Add(Me.radActivitiesCountAllGroups)
        Me.pnlAactivityGroups.Controls.Add(Me.radActivitiesCountUnclearedGroups)
        Me.pnlAactivityGroups.Location = New System.Drawing.Point(23, 250)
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
        Me.chkDisplayGenricCountGroups.AutoSize = True
        Me.chkDisplayGenricCountGroups.BackColor = System.Drawing.Color.Transparent
        Me.chkDisplayGenricCountGroups.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDisplayGenricCountGroups.Location = New System.Drawing.Point(23, 160)
        Me.chkDisplayGenricCountGroups.Name = "chkDisplayGenricCountGroups"
        Me.chkDisplayGenricCountGroups.Size = New System.Drawing.Size(155, 18)
        Me.chkDisplayGenricCountGroups.TabIndex = 120
        Me.chkDisplayGenricCountGroups.Text = "Display count on tab"
        Me.chkDisplayGenricCountGroups.UseVisualStyleBackColor = False
        '
        'radOptionPlusSignGroups
        '
        Me.radOptionPlusSignGroups.Enabled = False
        Me.radOptionPlusSignGroups.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radOptionPlusSignGroups.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.radOptionPlusSignGroups.ImageKey = "PlusSign.bmp"
        Me.radOptionPlusSignGroups.ImageList = Me.ImageList1
        Me.radOptionPlusSignGroups.Location = New System.Drawing.Point(159, 111)
        Me.radOptionPlusSignGroups.Name = "radOptionPlusSignGroups"
        Me.radOptionPlusSignGroups.Size = New System.Drawing.Size(125, 29)
        Me.radOptionPlusSignGroups.TabIndex = 6
        Me.radOptionPlusSignGroups.TabStop = True
        Me.radOptionPlusSignGroups.Text = "     Plus Sign"
        Me.radOptionPlusSignGroups.UseVisualStyleBackColor = True
        '
        'radOptionYellowCirclesGroups
        '
        Me.radOptionYellowCirclesGroups.Enabled = False
        Me.radOptionYellowCirclesGroups.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radOptionYellowCirclesGroups.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.radOptionYellowCirclesGroups.ImageKey = "YellowCircle.bmp"
        Me.radOptionYellowCirclesGroups.ImageList = Me.ImageList1
        Me.radOptionYellowCirclesGroups.Location = New System.Drawing.Point(48, 82)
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
        Me.radOptionRedCirclesGroups.ImageKey = "RedCircle_ON.bmp"
        Me.radOptionRedCirclesGroups.ImageList = Me.ImageList1
        Me.radOptionRedCirclesGroups.Location = New System.Drawing.Point(49, 111)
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
        Me.radOptionGreenCirclesGroups.ImageKey = "GreenCircle_ON.bmp"
        Me.radOptionGreenCirclesGroups.ImageList = Me.ImageList1
        Me.radOptionGreenCirclesGroups.Location = New System.Drawing.Point(49, 53)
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
        Me.radOptionBlueXGroups.ImageKey = "CheckBox_BLUE_ON.bmp"
        Me.radOptionBlueXGroups.ImageList = Me.ImageList1
        Me.radOptionBlueXGroups.Location = New System.Drawing.Point(159, 82)
        Me.radOptionBlueXGroups.Name = "radOptionBlueXGroups"
        Me.radOptionBlueXGroups.Size = New System.Drawing.Size(125, 29)
        Me.radOptionBlueXGroups.TabIndex = 5
        Me.radOptionBlueXGroups.TabStop = True
        Me.radOptionBlueXGroups.Text = "     Blue ""X""s"
        Me.radOptionBlueXGroups.UseVisualStyleBackColor = True
        '
        'radOptionCheckBoxGroups
        '
        Me.radOptionCheckBoxGroups.Enabled = False
        Me.radOptionCheckBoxGroups.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radOptionCheckBoxGroups.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.radOptionCheckBoxGroups.ImageKey = "CheckBox_ON.bmp"
        Me.radOptionCheckBoxGroups.ImageList = Me.ImageList1
        Me.radOptionCheckBoxGroups.Location = New System.Drawing.Point(159, 53)
        Me.radOptionCheckBoxGroups.Name = "radOptionCheckBoxGroups"
        Me.radOptionCheckBoxGroups.Size = New System.Drawing.Size(125, 28)
        Me.radOptionCheckBoxGroups.TabIndex = 4
        Me.radOptionCheckBoxGroups.TabStop = True
        Me.radOptionCheckBoxGroups.Text = "     Check Boxes"
        Me.radOptionCheckBoxGroups.UseVisualStyleBackColor = True
        '
        'pnlOpportunityGroups
        '
        Me.pnlOpportunityGroups.Controls.Add(Me.radOpportunitiesCountAllGroups)
        Me.pnlOpportunityGroups.Controls.Add(Me.radOpportunitiesCountOpenGroups)
        Me.pnlOpportunityGroups.Location = New System.Drawing.Point(23, 250)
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
        Me.pnlQryGroups.Location = New System.Drawing.Point(23, 250)
        Me.pnlQryGroups.Name = "pnlQryGroups"
        Me.pnlQryGroups.Size = New System.Drawing.Size(267, 164)
        Me.pnlQryGroups.TabIndex = 122
        '
        'lstQueriesGroups
        '
        Me.lstQueriesGroups.FormattingEnabled = True
        Me.lstQueriesGroups.Location = New System.Drawing.Point(10, 0)
        Me.lstQueriesGroups.Name = "lstQueriesGroups"
        Me.lstQueriesGroups.Size = New System.Drawing.Size(238, 123)
        Me.lstQueriesGroups.TabIndex = 0
        '
        'btnQueryDeleteGroup
        '
        Me.btnQueryDeleteGroup.ImageKey = "Delete.bmp"
        Me.btnQueryDeleteGroup.ImageList = Me.ImageListButtons
        Me.btnQueryDeleteGroup.Location = New System.Drawing.Point(173, 127)
        Me.btnQueryDeleteGroup.Name = "btnQueryDeleteGroup"
        Me.btnQueryDeleteGroup.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Custom
        Me.btnQueryDeleteGroup.OfficeCustomColor = System.Drawing.Color.White
        Me.btnQueryDeleteGroup.Size = New System.Drawing.Size(75, 29)
        Me.btnQueryDeleteGroup.TabIndex = 130
        Me.btnQueryDeleteGroup.Text = "Delete"
        Me.btnQueryDeleteGroup.VisualStyle = Janus.Windows.UI.VisualStyle.Office2003
        '
        'btnQueryNewGroup
        '
        Me.btnQueryNewGroup.ImageKey = "new.bmp"
        Me.btnQueryNewGroup.ImageList = Me.ImageListButtons
        Me.btnQueryNewGroup.Location = New System.Drawing.Point(11, 127)
        Me.btnQueryNewGroup.Name = "btnQueryNewGroup"
        Me.btnQueryNewGroup.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Custom
        Me.btnQueryNewGroup.OfficeCustomColor = System.Drawing.Color.White
        Me.btnQueryNewGroup.Size = New System.Drawing.Size(75, 29)
        Me.btnQueryNewGroup.TabIndex = 128
        Me.btnQueryNewGroup.Text = "New"
        Me.btnQueryNewGroup.VisualStyle = Janus.Windows.UI.VisualStyle.Office2003
        '
        'btnQueryEditGroup
        '
        Me.btnQueryEditGroup.ImageKey = "edit.bmp"
        Me.btnQueryEditGroup.ImageList = Me.ImageListButtons
        Me.btnQueryEditGroup.Location = New System.Drawing.Point(91, 127)
        Me.btnQueryEditGroup.Name = "btnQueryEditGroup"
        Me.btnQueryEditGroup.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Custom
        Me.btnQueryEditGroup.OfficeCustomColor = System.Drawing.Color.White
        Me.btnQueryEditGroup.Size = New System.Drawing.Size(75, 29)
        Me.btnQueryEditGroup.TabIndex = 129
        Me.btnQueryEditGroup.Text = "Edit"
        Me.btnQueryEditGroup.VisualStyle = Janus.Windows.UI.VisualStyle.Office2003
        '
        'uitpOpportunities
        '
        Me.uitpOpportunities.Controls.Add(Me.GridEX_TabsOpportunities)
        Me.uitpOpportunities.Controls.Add(Me.GroupBoxOpportunities)
        Me.uitpOpportunities.ImageKey = "Nav_Opportunity.png"
        Me.uitpOpportunities.Key = "uitpOpportunities"
        Me.uitpOpportunities.Location = New System.Drawing.Point(0, 32)
        Me.uitpOpportunities.Name = "uitpOpportunities"
        Me.uitpOpportunities.Size = New System.Drawing.Size(524, 436)
        Me.uitpOpportunities.TabStop = True
        Me.uitpOpportunities.Text = "Opportunities"
        '
        'GridEX_TabsOpportunities
        '
        Me.GridEX_TabsOpportunities.ColumnAutoResize = True
        Me.GridEX_TabsOpportunities.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.True
        GridEX_TabsOpportunities_DesignTimeLayout.LayoutString = resources.GetString("GridEX_TabsOpportunities_DesignTimeLayout.LayoutString")
        Me.GridEX_TabsOpportunities.DesignTimeLayout = GridEX_TabsOpportunities_DesignTimeLayout
        Me.GridEX_TabsOpportunities.GridLines = Janus.Windows.GridEX.GridLines.None
        Me.GridEX_TabsOpportunities.GridLineStyle = Janus.Windows.GridEX.GridLineStyle.Dotted
        Me.GridEX_TabsOpportunities.GroupByBoxVisible = False
        Me.GridEX_TabsOpportunities.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
        Me.GridEX_TabsOpportunities.Location = New System.Drawing.Point(15, 20)
        Me.GridEX_TabsOpportunities.Name = "GridEX_TabsOpportunities"
        Me.GridEX_TabsOpportunities.Size = New System.Drawing.Size(173, 414)
        Me.GridEX_TabsOpportunities.TabIndex = 128
        '
        'GroupBoxOpportunities
        '
        Me.GroupBoxOpportunities.BackColor = System.Drawing.Color.Transparent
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
        Me.GroupBoxOpportunities.Location = New System.Drawing.Point(202, 15)
        Me.GroupBoxOpportunities.Margin = New System.Windows.Forms.Padding(2)
        Me.GroupBoxOpportunities.Name = "GroupBoxOpportunities"
        Me.GroupBoxOpportunities.Padding = New System.Windows.Forms.Padding(2)
        Me.GroupBoxOpportunities.Size = New System.Drawing.Size(309, 419)
        Me.GroupBoxOpportunities.TabIndex = 129
        Me.GroupBoxOpportunities.TabStop = False
        Me.GroupBoxOpportunities.Text = "Opportunity Tab Options"
        '
        'lblOptionsOpportunities
        '
        Me.lblOptionsOpportunities.BackColor = System.Drawing.Color.Transparent
        Me.lblOptionsOpportunities.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOptionsOpportunities.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblOptionsOpportunities.Location = New System.Drawing.Point(20, 223)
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
        Me.lblExampleOpportunities.Location = New System.Drawing.Point(45, 181)
        Me.lblExampleOpportunities.Name = "lblExampleOpportunities"
        Me.lblExampleOpportunities.Size = New System.Drawing.Size(238, 21)
        Me.lblExampleOpportunities.TabIndex = 18
        Me.lblExampleOpportunities.Text = "Example:  "" Opportunities (5)"""
        Me.lblExampleOpportunities.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlGenericOpportunities
        '
        Me.pnlGenericOpportunities.Controls.Add(Me.radCountAllGenericOpportunities)
        Me.pnlGenericOpportunities.Location = New System.Drawing.Point(23, 250)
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
        Me.chkOptionIconsOpportunities.AutoSize = True
        Me.chkOptionIconsOpportunities.BackColor = System.Drawing.Color.Transparent
        Me.chkOptionIconsOpportunities.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkOptionIconsOpportunities.Location = New System.Drawing.Point(23, 29)
        Me.chkOptionIconsOpportunities.Name = "chkOptionIconsOpportunities"
        Me.chkOptionIconsOpportunities.Size = New System.Drawing.Size(131, 18)
        Me.chkOptionIconsOpportunities.TabIndex = 124
        Me.chkOptionIconsOpportunities.Text = "Display Indicator"
        Me.chkOptionIconsOpportunities.UseVisualStyleBackColor = False
        '
        'pnlAactivityOpportunities
        '
        Me.pnlAactivityOpportunities.Controls.Add(Me.radActivitiesCountAllOpportunities)
        Me.pnlAactivityOpportunities.Controls.Add(Me.radActivitiesCountUnclearedOpportunities)
        Me.pnlAactivityOpportunities.Location = New System.Drawing.Point(23, 250)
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
        Me.chkDisplayGenricCountOpportunities.AutoSize = True
        Me.chkDisplayGenricCountOpportunities.BackColor = System.Drawing.Color.Transparent
        Me.chkDisplayGenricCountOpportunities.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDisplayGenricCountOpportunities.Location = New System.Drawing.Point(23, 160)
        Me.chkDisplayGenricCountOpportunities.Name = "chkDisplayGenricCountOpportunities"
        Me.chkDisplayGenricCountOpportunities.Size = New System.Drawing.Size(155, 18)
        Me.chkDisplayGenricCountOpportunities.TabIndex = 120
        Me.chkDisplayGenricCountOpportunities.Text = "Display count on tab"
        Me.chkDisplayGenricCountOpportunities.UseVisualStyleBackColor = False
        '
        'radOptionPlusSignOpportunities
        '
        Me.radOptionPlusSignOpportunities.Enabled = False
        Me.radOptionPlusSignOpportunities.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radOptionPlusSignOpportunities.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.radOptionPlusSignOpportunities.ImageKey = "PlusSign.bmp"
        Me.radOptionPlusSignOpportunities.ImageList = Me.ImageList1
        Me.radOptionPlusSignOpportunities.Location = New System.Drawing.Point(159, 111)
        Me.radOptionPlusSignOpportunities.Name = "radOptionPlusSignOpportunities"
        Me.radOptionPlusSignOpportunities.Size = New System.Drawing.Size(125, 29)
        Me.radOptionPlusSignOpportunities.TabIndex = 6
        Me.radOptionPlusSignOpportunities.TabStop = True
        Me.radOptionPlusSignOpportunities.Text = "     Plus Sign"
        Me.radOptionPlusSignOpportunities.UseVisualStyleBackColor = True
        '
        'radOptionYellowCirclesOpportunities
        '
        Me.radOptionYellowCirclesOpportunities.Enabled = False
        Me.radOptionYellowCirclesOpportunities.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radOptionYellowCirclesOpportunities.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.radOptionYellowCirclesOpportunities.ImageKey = "YellowCircle.bmp"
        Me.radOptionYellowCirclesOpportunities.ImageList = Me.ImageList1
        Me.radOptionYellowCirclesOpportunities.Location = New System.Drawing.Point(48, 82)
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
        Me.radOptionRedCirclesOpportunities.ImageKey = "RedCircle_ON.bmp"
        Me.radOptionRedCirclesOpportunities.ImageList = Me.ImageList1
        Me.radOptionRedCirclesOpportunities.Location = New System.Drawing.Point(49, 111)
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
        Me.radOptionGreenCirclesOpportunities.ImageKey = "GreenCircle_ON.bmp"
        Me.radOptionGreenCirclesOpportunities.ImageList = Me.ImageList1
        Me.radOptionGreenCirclesOpportunities.Location = New System.Drawing.Point(49, 53)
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
        Me.radOptionBlueXOpportunities.ImageKey = "CheckBox_BLUE_ON.bmp"
        Me.radOptionBlueXOpportunities.ImageList = Me.ImageList1
        Me.radOptionBlueXOpportunities.Location = New System.Drawing.Point(159, 82)
        Me.radOptionBlueXOpportunities.Name = "radOptionBlueXOpportunities"
        Me.radOptionBlueXOpportunities.Size = New System.Drawing.Size(125, 29)
        Me.radOptionBlueXOpportunities.TabIndex = 5
        Me.radOptionBlueXOpportunities.TabStop = True
        Me.radOptionBlueXOpportunities.Text = "     Blue ""X""s"
        Me.radOptionBlueXOpportunities.UseVisualStyleBackColor = True
        '
        'radOptionCheckBoxOpportunities
        '
        Me.radOptionCheckBoxOpportunities.Enabled = False
        Me.radOptionCheckBoxOpportunities.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radOptionCheckBoxOpportunities.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.radOptionCheckBoxOpportunities.ImageKey = "CheckBox_ON.bmp"
        Me.radOptionCheckBoxOpportunities.ImageList = Me.ImageList1
        Me.radOptionCheckBoxOpportunities.Location = New System.Drawing.Point(159, 53)
        Me.radOptionCheckBoxOpportunities.Name = "radOptionCheckBoxOpportunities"
        Me.radOptionCheckBoxOpportunities.Size = New System.Drawing.Size(125, 28)
        Me.radOptionCheckBoxOpportunities.TabIndex = 4
        Me.radOptionCheckBoxOpportunities.TabStop = True
        Me.radOptionCheckBoxOpportunities.Text = "     Check Boxes"
        Me.radOptionCheckBoxOpportunities.UseVisualStyleBackColor = True
        '
        'pnlProductsOpportunities
        '
        Me.pnlProductsOpportunities.Controls.Add(Me.radOpportunitiesCountAllOpportunities)
        Me.pnlProductsOpportunities.Location = New System.Drawing.Point(23, 250)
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
        Me.pnlQryOpportunities.Location = New System.Drawing.Point(23, 250)
        Me.pnlQryOpportunities.Name = "pnlQryOpportunities"
        Me.pnlQryOpportunities.Size = New System.Drawing.Size(267, 164)
        Me.pnlQryOpportunities.TabIndex = 122
        '
        'lstQueriesOpportunities
        '
        Me.lstQueriesOpportunities.FormattingEnabled = True
        Me.lstQueriesOpportunities.Location = New System.Drawing.Point(10, 0)
        Me.lstQueriesOpportunities.Name = "lstQueriesOpportunities"
        Me.lstQueriesOpportunities.Size = New System.Drawing.Size(238, 123)
        Me.lstQueriesOpportunities.TabIndex = 0
        '
        'btnQueryDeleteOpportunity
        '
        Me.btnQueryDeleteOpportunity.ImageKey = "Delete.bmp"
        Me.btnQueryDeleteOpportunity.ImageList = Me.ImageListButtons
        Me.btnQueryDeleteOpportunity.Location = New System.Drawing.Point(173, 127)
        Me.btnQueryDeleteOpportunity.Name = "btnQueryDeleteOpportunity"
        Me.btnQueryDeleteOpportunity.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Custom
        Me.btnQueryDeleteOpportunity.OfficeCustomColor = System.Drawing.Color.White
        Me.btnQueryDeleteOpportunity.Size = New System.Drawing.Size(75, 29)
        Me.btnQueryDeleteOpportunity.TabIndex = 130
        Me.btnQueryDeleteOpportunity.Text = "Delete"
        Me.btnQueryDeleteOpportunity.VisualStyle = Janus.Windows.UI.VisualStyle.Office2003
        '
        'btnQueryNewOpportunity
        '
        Me.btnQueryNewOpportunity.ImageKey = "new.bmp"
        Me.btnQueryNewOpportunity.ImageList = Me.ImageListButtons
        Me.btnQueryNewOpportunity.Location = New System.Drawing.Point(11, 127)
        Me.btnQueryNewOpportunity.Name = "btnQueryNewOpportunity"
        Me.btnQueryNewOpportunity.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Custom
        Me.btnQueryNewOpportunity.OfficeCustomColor = System.Drawing.Color.White
        Me.btnQueryNewOpportunity.Size = New System.Drawing.Size(75, 29)
        Me.btnQueryNewOpportunity.TabIndex = 128
        Me.btnQueryNewOpportunity.Text = "New"
        Me.btnQueryNewOpportunity.VisualStyle = Janus.Windows.UI.VisualStyle.Office2003
        '
        'btnQueryEditOpportunity
        '
        Me.btnQueryEditOpportunity.ImageKey = "edit.bmp"
        Me.btnQueryEditOpportunity.ImageList = Me.ImageListButtons
        Me.btnQueryEditOpportunity.Location = New System.Drawing.Point(91, 127)
        Me.btnQueryEditOpportunity.Name = "btnQueryEditOpportunity"
        Me.btnQueryEditOpportunity.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Custom
        Me.btnQueryEditOpportunity.OfficeCustomColor = System.Drawing.Color.White
        Me.btnQueryEditOpportunity.Size = New System.Drawing.Size(75, 29)
        Me.btnQueryEditOpportunity.TabIndex = 129
        Me.btnQueryEditOpportunity.Text = "Edit"
        Me.btnQueryEditOpportunity.VisualStyle = Janus.Windows.UI.VisualStyle.Office2003
        '
        'TabGeneral
        '
        Me.TabGeneral.Controls.Add(Me.UiChkSharedPreferences)
        Me.TabGeneral.Controls.Add(Me.lblPrilagesWarning)
        Me.TabGeneral.Controls.Add(Me.txtPreferenceFolderPaths)
        Me.TabGeneral.ImageKey = "General.bmp"
        Me.TabGeneral.Key = "TabGeneral"
        Me.TabGeneral.Location = New System.Drawing.Point(112, 0)
        Me.TabGeneral.Name = "TabGeneral"
        Me.TabGeneral.Size = New System.Drawing.Size(524, 468)
        Me.TabGeneral.TabStop = True
        Me.TabGeneral.Text = "General"
        '
        'UiChkSharedPreferences
        '
        Me.UiChkSharedPreferences.AutoSize = True
        Me.UiChkSharedPreferences.BackColor = System.Drawing.Color.Transparent
        Me.UiChkSharedPreferences.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.UiChkSharedPreferences.Location = New System.Drawing.Point(25, 23)
        Me.UiChkSharedPreferences.Name = "UiChkSharedPreferences"
        Me.UiChkSharedPreferences.Size = New System.Drawing.Size(170, 19)
        Me.UiChkSharedPreferences.TabIndex = 122
        Me.UiChkSharedPreferences.Text = "User shared preferences"
        '
        'lblPrilagesWarning
        '
        Me.lblPrilagesWarning.BackColor = System.Drawing.Color.Transparent
        Me.lblPrilagesWarning.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPrilagesWarning.ForeColor = System.Drawing.Color.DarkRed
        Me.lblPrilagesWarning.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblPrilagesWarning.Location = New System.Drawing.Point(209, 16)
        Me.lblPrilagesWarning.Name = "lblPrilagesWarning"
        Me.lblPrilagesWarning.Size = New System.Drawing.Size(292, 33)
        Me.lblPrilagesWarning.TabIndex = 124
        Me.lblPrilagesWarning.Text = "You do not have privileges to save changes. Please log on as administrator or man" & _
            "ager."
        Me.lblPrilagesWarning.Visible = False
        '
        'txtPreferenceFolderPaths
        '
        Me.txtPreferenceFolderPaths.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtPreferenceFolderPaths.Location = New System.Drawing.Point(27, 64)
        Me.txtPreferenceFolderPaths.Multiline = True
        Me.txtPreferenceFolderPaths.Name = "txtPreferenceFolderPaths"
        Me.txtPreferenceFolderPaths.ReadOnly = True
        Me.txtPreferenceFolderPaths.Size = New System.Drawing.Size(485, 61)
        Me.txtPreferenceFolderPaths.TabIndex = 123
        '
        'TabRegistration
        '
        Me.TabRegistration.Controls.Add(Me.lnkLoadedAssemblies)
        Me.TabRegistration.Controls.Add(Me.lblBeta)
        Me.TabRegistration.Controls.Add(Me.pnlRegistration)
        Me.TabRegistration.Controls.Add(Me.Label32)
        Me.TabRegistration.Controls.Add(Me.Label30)
        Me.TabRegistration.ImageKey = "account.gif"
        Me.TabRegistration.Key = "TabRegistration"
        Me.TabRegistration.Location = New System.Drawing.Point(112, 0)
        Me.TabRegistration.Name = "TabRegistration"
        Me.TabRegistration.Size = New System.Drawing.Size(524, 468)
        Me.TabRegistration.TabStop = True
        Me.TabRegistration.Tag = ""
        Me.TabRegistration.Text = "Registration"
        '
        'lnkLoadedAssemblies
        '
        Me.lnkLoadedAssemblies.AutoSize = True
        Me.lnkLoadedAssemblies.BackColor = System.Drawing.Color.Transparent
        Me.lnkLoadedAssemblies.Font = New System.Drawing.Font("Tahoma", 12.0!)
        Me.lnkLoadedAssemblies.Location = New System.Drawing.Point(350, 424)
        Me.lnkLoadedAssemblies.Name = "lnkLoadedAssemblies"
        Me.lnkLoadedAssemblies.Size = New System.Drawing.Size(171, 19)
        Me.lnkLoadedAssemblies.TabIndex = 165
        Me.lnkLoadedAssemblies.TabStop = True
        Me.lnkLoadedAssemblies.Text = "Get Plugin Information"
        '
        'lblBeta
        '
        Me.lblBeta.BackColor = System.Drawing.Color.Transparent
        Me.lblBeta.Font = New System.Drawing.Font("Verdana", 14.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBeta.ForeColor = System.Drawing.Color.Black
        Me.lblBeta.Location = New System.Drawing.Point(254, 276)
        Me.lblBeta.Name = "lblBeta"
        Me.lblBeta.Size = New System.Drawing.Size(243, 29)
        Me.lblBeta.TabIndex = 161
        Me.lblBeta.Text = "Version 5.0.1.011"
        '
        'pnlRegistration
        '
        Me.pnlRegistration.Controls.Add(Me.lblSerialNumber)
        Me.pnlRegistration.Controls.Add(Me.lblemail)
        Me.pnlRegistration.Controls.Add(Me.Label7)
        Me.pnlRegistration.Controls.Add(Me.lblContact)
        Me.pnlRegistration.Controls.Add(Me.lnkRegistration)
        Me.pnlRegistration.Controls.Add(Me.Label6)
        Me.pnlRegistration.Controls.Add(Me.lblServer)
        Me.pnlRegistration.Controls.Add(Me.lblOSVerions)
        Me.pnlRegistration.Controls.Add(Me.Label14)
        Me.pnlRegistration.Location = New System.Drawing.Point(22, 19)
        Me.pnlRegistration.Name = "pnlRegistration"
        Me.pnlRegistration.Size = New System.Drawing.Size(321, 253)
        Me.pnlRegistration.TabIndex = 160
        Me.pnlRegistration.TabStop = False
        Me.pnlRegistration.Text = "Registration Information"
        '
        'lblSerialNumber
        '
        Me.lblSerialNumber.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSerialNumber.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblSerialNumber.Location = New System.Drawing.Point(101, 43)
        Me.lblSerialNumber.Name = "lblSerialNumber"
        Me.lblSerialNumber.Size = New System.Drawing.Size(198, 22)
        Me.lblSerialNumber.TabIndex = 208
        Me.lblSerialNumber.Text = "lblSerialNumber"
        '
        'lblemail
        '
        Me.lblemail.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblemail.Location = New System.Drawing.Point(25, 146)
        Me.lblemail.Name = "lblemail"
        Me.lblemail.Size = New System.Drawing.Size(274, 15)
        Me.lblemail.TabIndex = 207
        Me.lblemail.Text = "lblemail"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Location = New System.Drawing.Point(9, 106)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(88, 13)
        Me.Label7.TabIndex = 205
        Me.Label7.Text = "Registered to:"
        '
        'lblContact
        '
        Me.lblContact.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblContact.Location = New System.Drawing.Point(25, 126)
        Me.lblContact.Name = "lblContact"
        Me.lblContact.Size = New System.Drawing.Size(274, 17)
        Me.lblContact.TabIndex = 206
        Me.lblContact.Text = "lblContact"
        '
        'lnkRegistration
        '
        Me.lnkRegistration.AutoSize = True
        Me.lnkRegistration.BackColor = System.Drawing.Color.Transparent
        Me.lnkRegistration.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lnkRegistration.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.lnkRegistration.Location = New System.Drawing.Point(101, 75)
        Me.lnkRegistration.Name = "lnkRegistration"
        Me.lnkRegistration.Size = New System.Drawing.Size(132, 13)
        Me.lnkRegistration.TabIndex = 204
        Me.lnkRegistration.TabStop = True
        Me.lnkRegistration.Text = "Purchase Product Key"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Location = New System.Drawing.Point(9, 190)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(50, 13)
        Me.Label6.TabIndex = 203
        Me.Label6.Text = "System"
        '
        'lblServer
        '
        Me.lblServer.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblServer.Location = New System.Drawing.Point(25, 228)
        Me.lblServer.Name = "lblServer"
        Me.lblServer.Size = New System.Drawing.Size(274, 15)
        Me.lblServer.TabIndex = 202
        Me.lblServer.Text = "lblServer"
        '
        'lblOSVerions
        '
        Me.lblOSVerions.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblOSVerions.Location = New System.Drawing.Point(25, 208)
        Me.lblOSVerions.Name = "lblOSVerions"
        Me.lblOSVerions.Size = New System.Drawing.Size(274, 17)
        Me.lblOSVerions.TabIndex = 201
        Me.lblOSVerions.Text = "lblOSVerions"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Location = New System.Drawing.Point(9, 41)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(76, 13)
        Me.Label14.TabIndex = 128
        Me.Label14.Text = "Product Key"
        '
        'Label32
        '
        Me.Label32.BackColor = System.Drawing.Color.Transparent
        Me.Label32.Location = New System.Drawing.Point(19, 384)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(441, 40)
        Me.Label32.TabIndex = 159
        Me.Label32.Text = "To register this module please restart ACT! and enter your activation code on the" & _
            " startup screen."
        '
        'Label30
        '
        Me.Label30.BackColor = System.Drawing.Color.Transparent
        Me.Label30.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label30.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label30.Location = New System.Drawing.Point(19, 313)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(441, 58)
        Me.Label30.TabIndex = 138
        Me.Label30.Text = resources.GetString("Label30.Text")
        '
        'pnlTop
        '
        Me.pnlTop.BackColor = System.Drawing.Color.White
        Me.pnlTop.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlTop.Controls.Add(Me.lblImpactVersion)
        Me.pnlTop.Controls.Add(Me.PictureBox2)
        Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTop.Location = New System.Drawing.Point(0, 0)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Size = New System.Drawing.Size(666, 67)
        Me.pnlTop.TabIndex = 129
        '
        'lblImpactVersion
        '
        Me.lblImpactVersion.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblImpactVersion.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblImpactVersion.Location = New System.Drawing.Point(535, 33)
        Me.lblImpactVersion.Name = "lblImpactVersion"
        Me.lblImpactVersion.Size = New System.Drawing.Size(120, 25)
        Me.lblImpactVersion.TabIndex = 118
        Me.lblImpactVersion.Text = "x.x.x.x"
        Me.lblImpactVersion.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = Global.Gallanex.Custom.TabIndicators.My.Resources.Resources.banner_TabIndicators
        Me.PictureBox2.Location = New System.Drawing.Point(13, 6)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(510, 54)
        Me.PictureBox2.TabIndex = 120
        Me.PictureBox2.TabStop = False
        '
        'LinkLabel1
        '
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkLabel1.Location = New System.Drawing.Point(18, 21)
        Me.LinkLabel1.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(169, 16)
        Me.LinkLabel1.TabIndex = 110
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "www.vendorsite.example"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(239, Byte), Integer))
        Me.Panel1.Controls.Add(Me.btnCancel)
        Me.Panel1.Controls.Add(Me.LinkLabel1)
        Me.Panel1.Controls.Add(Me.btnOK)
        Me.Panel1.Controls.Add(Me.btnApply)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 565)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(666, 56)
        Me.Panel1.TabIndex = 130
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnCancel.Location = New System.Drawing.Point(561, 14)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(90, 30)
        Me.btnCancel.TabIndex = 2
        Me.btnCancel.Text = "&Cancel"
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnOK.Location = New System.Drawing.Point(369, 14)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(90, 30)
        Me.btnOK.TabIndex = 0
        Me.btnOK.Text = "&OK"
        '
        'btnApply
        '
        Me.btnApply.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnApply.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnApply.Location = New System.Drawing.Point(465, 14)
        Me.btnApply.Name = "btnApply"
        Me.btnApply.Size = New System.Drawing.Size(90, 30)
        Me.btnApply.TabIndex = 1
        Me.btnApply.Text = "Apply"
        '
        'pnlFill
        '
        Me.pnlFill.BackColor = System.Drawing.Color.White
        Me.pnlFill.Controls.Add(Me.UiTabOptions)
        Me.pnlFill.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlFill.Location = New System.Drawing.Point(0, 67)
        Me.pnlFill.Name = "pnlFill"
        Me.pnlFill.Padding = New System.Windows.Forms.Padding(15)
        Me.pnlFill.Size = New System.Drawing.Size(666, 498)
        Me.pnlFill.TabIndex = 131
        '
        'frmAbout
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(666, 621)
        Me.Controls.Add(Me.pnlFill)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.pnlTop)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAbout"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "About Tab Indicator"
        CType(Me.UiTabOptions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiTabOptions.ResumeLayout(False)
        Me.TabAbout.ResumeLayout(False)
        CType(Me.UiTabViews, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiTabViews.ResumeLayout(False)
        Me.uitpContacts.ResumeLayout(False)
        CType(Me.GridEX_TabsContacts, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBoxContacts.ResumeLayout(False)
        Me.GroupBoxContacts.PerformLayout()
        Me.pnlGenericContacts.ResumeLayout(False)
        Me.pnlAactivityContacts.ResumeLayout(False)
        Me.pnlOpportunityContacts.ResumeLayout(False)
        Me.pnlQryContacts.ResumeLayout(False)
        Me.uitpCompanies.ResumeLayout(False)
        CType(Me.GridEX_TabsCompanies, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBoxCompanies.ResumeLayout(False)
        Me.GroupBoxCompanies.PerformLayout()
        Me.pnlGenericCompanies.ResumeLayout(False)
        Me.pnlAactivityCompanies.ResumeLayout(False)
        Me.pnlOpportunityCompanies.ResumeLayout(False)
        Me.pnlQryCompanies.ResumeLayout(False)
        Me.uitpGroups.ResumeLayout(False)
        CType(Me.GridEX_TabsGroups, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBoxGroup.ResumeLayout(False)
        Me.GroupBoxGroup.PerformLayout()
        Me.pnlGenericGroups.ResumeLayout(False)
        Me.pnlAactivityGroups.ResumeLayout(False)
        Me.pnlOpportunityGroups.ResumeLayout(False)
        Me.pnlQryGroups.ResumeLayout(False)
        Me.uitpOpportunities.ResumeLayout(False)
        CType(Me.GridEX_TabsOpportunities, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBoxOpportunities.ResumeLayout(False)
        Me.GroupBoxOpportunities.PerformLayout()
        Me.pnlGenericOpportunities.ResumeLayout(False)
        Me.pnlAactivityOpportunities.ResumeLayout(False)
        Me.pnlProductsOpportunities.ResumeLayout(False)
        Me.pnlQryOpportunities.ResumeLayout(False)
        Me.TabGeneral.ResumeLayout(False)
        Me.TabGeneral.PerformLayout()
        Me.TabRegistration.ResumeLayout(False)
        Me.TabRegistration.PerformLayout()
        Me.pnlRegistration.ResumeLayout(False)
        Me.pnlRegistration.PerformLayout()
        Me.pnlTop.ResumeLayout(False)
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.pnlFill.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
