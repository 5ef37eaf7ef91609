<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class usrAttachedToList
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.components = New System.ComponentModel.Container
        Dim GridEX_Contacts_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Dim GridEX_Groups_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Dim GridEX_Companies_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Dim GridEX_opps_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Dim GridEX_Users_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(usrAttachedToList))
        Dim GridEX_UsersContacts_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Me.UiCommandManager1 = New Janus.Windows.UI.CommandBars.UICommandManager(Me.components)
        Me.BottomRebar1 = New Janus.Windows.UI.CommandBars.UIRebar
        Me.mnuCustomizeColumns = New Janus.Windows.UI.CommandBars.UICommand("mnuCustomizeColumns")
        Me.mnuSort = New Janus.Windows.UI.CommandBars.UICommand("mnuSort")
        Me.mnuGroupBy = New Janus.Windows.UI.CommandBars.UICommand("mnuGroupBy")
        Me.mnuAppearances = New Janus.Windows.UI.CommandBars.UICommand("mnuAppearances")
        Me.mnuExportto = New Janus.Windows.UI.CommandBars.UICommand("mnuExportto")
        Me.mnuExportToExcel = New Janus.Windows.UI.CommandBars.UICommand("mnuExportToExcel")
        Me.mnuPrint = New Janus.Windows.UI.CommandBars.UICommand("mnuPrint")
        Me.UiContextMenu1 = New Janus.Windows.UI.CommandBars.UIContextMenu
        Me.mnuCustomizeColumns2 = New Janus.Windows.UI.CommandBars.UICommand("mnuCustomizeColumns")
        Me.mnuAppearances1 = New Janus.Windows.UI.CommandBars.UICommand("mnuAppearances")
        Me.Separator1 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuSort1 = New Janus.Windows.UI.CommandBars.UICommand("mnuSort")
        Me.mnuGroupBy1 = New Janus.Windows.UI.CommandBars.UICommand("mnuGroupBy")
        Me.Separator2 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuExportto1 = New Janus.Windows.UI.CommandBars.UICommand("mnuExportto")
        Me.mnuExportToExcel1 = New Janus.Windows.UI.CommandBars.UICommand("mnuExportToExcel")
        Me.Separator3 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuPrint1 = New Janus.Windows.UI.CommandBars.UICommand("mnuPrint")
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.LeftRebar1 = New Janus.Windows.UI.CommandBars.UIRebar
        Me.RightRebar1 = New Janus.Windows.UI.CommandBars.UIRebar
        Me.TopRebar1 = New Janus.Windows.UI.CommandBars.UIRebar
        Me.mnuCustomizeColumns1 = New Janus.Windows.UI.CommandBars.UICommand("mnuCustomizeColumns")
        Me.uiTabControlGallanex1 = New Gallanex.Common.Classes.CustomControls.TabControlGallanex
        Me.UiTPContacts = New Janus.Windows.UI.Tab.UITabPage
        Me.GridEX_Contacts = New Janus.Windows.GridEX.GridEX
        Me.UiTPGroups = New Janus.Windows.UI.Tab.UITabPage
        Me.GridEX_Groups = New Janus.Windows.GridEX.GridEX
        Me.UiTPCompanies = New Janus.Windows.UI.Tab.UITabPage
        Me.GridEX_Companies = New Janus.Windows.GridEX.GridEX
        Me.UiTPOpportunities = New Janus.Windows.UI.Tab.UITabPage
        Me.GridEX_opps = New Janus.Windows.GridEX.GridEX
        Me.UiTPUsers = New Janus.Windows.UI.Tab.UITabPage
        Me.GridEX_Users = New Janus.Windows.GridEX.GridEX
        Me.UiTPUsersContacts = New Janus.Windows.UI.Tab.UITabPage
        Me.GridEX_UsersContacts = New Janus.Windows.GridEX.GridEX
        Me.uibtnContactsAdd = New System.Windows.Forms.Button
        CType(Me.UiCommandManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BottomRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UiContextMenu1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LeftRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RightRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TopRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uiTabControlGallanex1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.uiTabControlGallanex1.SuspendLayout()
        Me.UiTPContacts.SuspendLayout()
        CType(Me.GridEX_Contacts, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiTPGroups.SuspendLayout()
        CType(Me.GridEX_Groups, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiTPCompanies.SuspendLayout()
        CType(Me.GridEX_Companies, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiTPOpportunities.SuspendLayout()
        CType(Me.GridEX_opps, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiTPUsers.SuspendLayout()
        CType(Me.GridEX_Users, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiTPUsersContacts.SuspendLayout()
        CType(Me.GridEX_UsersContacts, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'UiCommandManager1
        '
        Me.UiCommandManager1.BottomRebar = Me.BottomRebar1
        Me.UiCommandManager1.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.mnuCustomizeColumns, Me.mnuSort, Me.mnuGroupBy, Me.mnuAppearances, Me.mnuExportto, Me.mnuExportToExcel, Me.mnuPrint})
        Me.UiCommandManager1.ContainerControl = Me
        Me.UiCommandManager1.ContextMenus.AddRange(New Janus.Windows.UI.CommandBars.UIContextMenu() {Me.UiContextMenu1})
        Me.UiCommandManager1.Id = New System.Guid("f3e94c51-eb36-43ed-89d2-189857a74545")
        Me.UiCommandManager1.ImageList = Me.ImageList1
        Me.UiCommandManager1.LeftRebar = Me.LeftRebar1
        Me.UiCommandManager1.Office2007ColorScheme = Janus.Windows.UI.Office2007ColorScheme.Silver
        Me.UiCommandManager1.RightRebar = Me.RightRebar1
        Me.UiCommandManager1.TopRebar = Me.TopRebar1
        Me.UiCommandManager1.VisualStyle = Janus.Windows.UI.VisualStyle.Office2007
        '
        'BottomRebar1
        '
        Me.BottomRebar1.CommandManager = Me.UiCommandManager1
        Me.BottomRebar1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BottomRebar1.Location = New System.Drawing.Point(0, 181)
        Me.BottomRebar1.Name = "BottomRebar1"
        Me.BottomRebar1.Size = New System.Drawing.Size(724, 0)
        '
        'mnuCustomizeColumns
        '
        Me.mnuCustomizeColumns.ImageKey = "ACT_Layouts_Customize.bmp"
        Me.mnuCustomizeColumns.Key = "mnuCustomizeColumns"
        Me.mnuCustomizeColumns.Name = "mnuCustomizeColumns"
        Me.mnuCustomizeColumns.Text = "Customize Columns"
        '
        'mnuSort
        '
        Me.mnuSort.ImageIndex = 1
        Me.mnuSort.Key = "mnuSort"
        Me.mnuSort.Name = "mnuSort"
        Me.mnuSort.Text = "Sort..."
        '
        'mnuGroupBy
        '
        Me.mnuGroupBy.ImageIndex = 2
        Me.mnuGroupBy.Key = "mnuGroupBy"
        Me.mnuGroupBy.Name = "mnuGroupBy"
        Me.mnuGroupBy.Text = "Group By..."
        '
        'mnuAppearances
        '
        Me.mnuAppearances.ImageIndex = 3
        Me.mnuAppearances.Key = "mnuAppearances"
        Me.mnuAppearances.Name = "mnuAppearances"
        Me.mnuAppearances.Text = "Appearances..."
        '
        'mnuExportto
        '
        Me.mnuExportto.Key = "mnuExportto"
        Me.mnuExportto.Name = "mnuExportto"
        Me.mnuExportto.Text = "Export To..."
        '
        'mnuExportToExcel
        '
        Me.mnuExportToExcel.ImageIndex = 4
        Me.mnuExportToExcel.Key = "mnuExportToExcel"
        Me.mnuExportToExcel.Name = "mnuExportToExcel"
        Me.mnuExportToExcel.Text = "Export To Excel..."
        '
        'mnuPrint
        '
        Me.mnuPrint.ImageIndex = 5
        Me.mnuPrint.Key = "mnuPrint"
        Me.mnuPrint.Name = "mnuPrint"
        Me.mnuPrint.Text = "Print..."
        '
        'UiContextMenu1
        '
        Me.UiContextMenu1.CommandManager = Me.UiCommandManager1
        Me.UiContextMenu1.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.mnuCustomizeColumns2, Me.mnuAppearances1, Me.Separator1, Me.mnuSort1, Me.mnuGroupBy1, Me.Separator2, Me.mnuExportto1, Me.mnuExportToExcel1, Me.Separator3, Me.mnuPrint1})
        Me.UiContextMenu1.Key = "ContextMenu1"
        '
        'mnuCustomizeColumns2
        '
        Me.mnuCustomizeColumns2.Key = "mnuCustomizeColumns"
        Me.mnuCustomizeColumns2.Name = "mnuCustomizeColumns2"
        '
        'mnuAppearances1
        '
        Me.mnuAppearances1.Key = "mnuAppearances"
        Me.mnuAppearances1.Name = "mnuAppearances1"
        '
        'Separator1
        '
        Me.Separator1.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator1.Key = "Separator"
        Me.Separator1.Name = "Separator1"
        '
        'mnuSort1
        '
        Me.mnuSort1.Key = "mnuSort"
        Me.mnuSort1.Name = "mnuSort1"
        '
        'mnuGroupBy1
        '
        Me.mnuGroupBy1.Key = "mnuGroupBy"
        Me.mnuGroupBy1.Name = "mnuGroupBy1"
        '
        'Separator2
        '
        Me.Separator2.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator2.Key = "Separator"
        Me.Separator2.Name = "Separator2"
        '
        'mnuExportto1
        '
        Me.mnuExportto1.Key = "mnuExportto"
        Me.mnuExportto1.Name = "mnuExportto1"
        '
        'mnuExportToExcel1
        '
        Me.mnuExportToExcel1.Key = "mnuExportToExcel"
        Me.mnuExportToExcel1.Name = "mnuExportToExcel1"
        '
        'Separator3
        '
        Me.Separator3.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator3.Key = "Separator"
        Me.Separator3.Name = "Separator3"
        '
        'mnuPrint1
        '
        Me.mnuPrint1.Key = "mnuPrint"
        Me.mnuPrint1.Name = "mnuPrint1"
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Magenta
        Me.ImageList1.Images.SetKeyName(0, "ACT_Layouts_Customize.bmp")
        Me.ImageList1.Images.SetKeyName(1, "ACT_Sort.bmp")
        Me.ImageList1.Images.SetKeyName(2, "ACT_Groupby.bmp")
        Me.ImageList1.Images.SetKeyName(3, "ACT_Appearance.bmp")
        Me.ImageList1.Images.SetKeyName(4, "ACT_ExportExcel.bmp")
        Me.ImageList1.Images.SetKeyName(5, "ACT_Print.bmp")
        '
        'LeftRebar1
        '
        Me.LeftRebar1.CommandManager = Me.UiCommandManager1
        Me.LeftRebar1.Dock = System.Windows.Forms.DockStyle.Left
        Me.LeftRebar1.Location = New System.Drawing.Point(0, 0)
        Me.LeftRebar1.Name = "LeftRebar1"
        Me.LeftRebar1.Size = New System.Drawing.Size(0, 181)
        '
        'RightRebar1
        '
        Me.RightRebar1.CommandManager = Me.UiCommandManager1
        Me.RightRebar1.Dock = System.Windows.Forms.DockStyle.Right
        Me.RightRebar1.Location = New System.Drawing.Point(724, 0)
        Me.RightRebar1.Name = "RightRebar1"
        Me.RightRebar1.Size = New System.Drawing.Size(0, 181)
        '
        'TopRebar1
        '
        Me.TopRebar1.CommandManager = Me.UiCommandManager1
        Me.TopRebar1.Dock = System.Windows.Forms.DockStyle.Top
        Me.TopRebar1.Location = New System.Drawing.Point(0, 0)
        Me.TopRebar1.Name = "TopRebar1"
        Me.TopRebar1.Size = New System.Drawing.Size(724, 0)
        '
        'mnuCustomizeColumns1
        '
        Me.mnuCustomizeColumns1.Key = "mnuCustomizeColumns"
        Me.mnuCustomizeColumns1.Name = "mnuCustomizeColumns1"
        '
        'uiTabControlGallanex1
        '
        Me.uiTabControlGallanex1.ACTisRemovable = "True"
        Me.uiTabControlGallanex1.ACTSecurity = ""
        Me.uiTabControlGallanex1.AllowDrop = True
        Me.uiTabControlGallanex1.BackColor = System.Drawing.Color.Transparent
        Me.uiTabControlGallanex1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.uiTabControlGallanex1.Location = New System.Drawing.Point(0, 0)
        Me.uiTabControlGallanex1.Name = "uiTabControlGallanex1"
        Me.uiTabControlGallanex1.Office2007ColorScheme = Janus.Windows.UI.Office2007ColorScheme.Silver
        Me.uiTabControlGallanex1.Size = New System.Drawing.Size(724, 181)
        Me.uiTabControlGallanex1.TabIndex = 1
        Me.uiTabControlGallanex1.TabPages.AddRange(New Janus.Windows.UI.Tab.UITabPage() {Me.UiTPContacts, Me.UiTPGroups, Me.UiTPCompanies, Me.UiTPOpportunities, Me.UiTPUsers, Me.UiTPUsersContacts})
        Me.uiTabControlGallanex1.Tooltip = ""
        Me.uiTabControlGallanex1.VisualStyle = Janus.Windows.UI.Tab.TabVisualStyle.Office2007
        '
        'UiTPContacts
        '
        Me.UiTPContacts.Controls.Add(Me.GridEX_Contacts)
        Me.UiTPContacts.Icon = CType(resources.GetObject("UiTPContacts.Icon"), System.Drawing.Icon)
        Me.UiTPContacts.Key = "UiTPContacts"
        Me.UiTPContacts.Location = New System.Drawing.Point(1, 23)
        Me.UiTPContacts.Name = "UiTPContacts"
        Me.UiTPContacts.Size = New System.Drawing.Size(722, 157)
        Me.UiTPContacts.TabStop = True
        Me.UiTPContacts.Text = "Contacts      "
        '
        'GridEX_Contacts
        '
        Me.GridEX_Contacts.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.GridEX_Contacts.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.GridEX_Contacts.BorderStyle = Janus.Windows.GridEX.BorderStyle.None
        Me.GridEX_Contacts.ColumnAutoResize = True
        GridEX_Contacts_DesignTimeLayout.LayoutString = resources.GetString("GridEX_Contacts_DesignTimeLayout.LayoutString")
        Me.GridEX_Contacts.DesignTimeLayout = GridEX_Contacts_DesignTimeLayout
        Me.GridEX_Contacts.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridEX_Contacts.EmptyRows = True
        Me.GridEX_Contacts.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.GridEX_Contacts.GridLines = Janus.Windows.GridEX.GridLines.None
        Me.GridEX_Contacts.GroupByBoxVisible = False
        Me.GridEX_Contacts.IncrementalSearchMode = Janus.Windows.GridEX.IncrementalSearchMode.StartsWith
        Me.GridEX_Contacts.Location = New System.Drawing.Point(0, 0)
        Me.GridEX_Contacts.Name = "GridEX_Contacts"
        Me.GridEX_Contacts.SettingsKey = "usrAttachtoList"
        Me.GridEX_Contacts.Size = New System.Drawing.Size(722, 157)
        Me.GridEX_Contacts.TabIndex = 0
        '
        'UiTPGroups
        '
        Me.UiTPGroups.Controls.Add(Me.GridEX_Groups)
        Me.UiTPGroups.Icon = CType(resources.GetObject("UiTPGroups.Icon"), System.Drawing.Icon)
        Me.UiTPGroups.Key = "UiTPGroups"
        Me.UiTPGroups.Location = New System.Drawing.Point(1, 23)
        Me.UiTPGroups.Name = "UiTPGroups"
        Me.UiTPGroups.Size = New System.Drawing.Size(722, 157)
        Me.UiTPGroups.TabStop = True
        Me.UiTPGroups.Text = "Groups        "
        '
        'GridEX_Groups
        '
        Me.GridEX_Groups.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.GridEX_Groups.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.GridEX_Groups.BorderStyle = Janus.Windows.GridEX.BorderStyle.None
        Me.GridEX_Groups.ColumnAutoResize = True
        GridEX_Groups_DesignTimeLayout.LayoutString = resources.GetString("GridEX_Groups_DesignTimeLayout.LayoutString")
        Me.GridEX_Groups.DesignTimeLayout = GridEX_Groups_DesignTimeLayout
        Me.GridEX_Groups.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridEX_Groups.EmptyRows = True
        Me.GridEX_Groups.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.GridEX_Groups.GridLines = Janus.Windows.GridEX.GridLines.None
        Me.GridEX_Groups.GroupByBoxVisible = False
        Me.GridEX_Groups.IncrementalSearchMode = Janus.Windows.GridEX.IncrementalSearchMode.StartsWith
        Me.GridEX_Groups.Location = New System.Drawing.Point(0, 0)
        Me.GridEX_Groups.Name = "GridEX_Groups"
        Me.GridEX_Groups.SettingsKey = "usrAttachtoList"
        Me.GridEX_Groups.Size = New System.Drawing.Size(722, 157)
        Me.GridEX_Groups.TabIndex = 1
        '
        'UiTPCompanies
        '
        Me.UiTPCompanies.Controls.Add(Me.GridEX_Companies)
        Me.UiTPCompanies.Icon = CType(resources.GetObject("UiTPCompanies.Icon"), System.Drawing.Icon)
        Me.UiTPCompanies.Key = "UiTPCompanies"
        Me.UiTPCompanies.Location = New System.Drawing.Point(1, 23)
        Me.UiTPCompanies.Name = "UiTPCompanies"
        Me.UiTPCompanies.Size = New System.Drawing.Size(722, 157)
        Me.UiTPCompanies.TabStop = True
        Me.UiTPCompanies.Text = "Companies     "
        '
        'GridEX_Companies
        '
        Me.GridEX_Companies.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.GridEX_Companies.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.GridEX_Companies.BorderStyle = Janus.Windows.GridEX.BorderStyle.None
        Me.GridEX_Companies.ColumnAutoResize = True
        GridEX_Companies_DesignTimeLayout.LayoutString = resources.GetString("GridEX_Companies_DesignTimeLayout.LayoutString")
        Me.GridEX_Companies.DesignTimeLayout = GridEX_Companies_DesignTimeLayout
        Me.GridEX_Companies.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridEX_Companies.EmptyRows = True
        Me.GridEX_Companies.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.GridEX_Companies.GridLines = Janus.Windows.GridEX.GridLines.None
        Me.GridEX_Companies.GroupByBoxVisible = False
        Me.GridEX_Companies.IncrementalSearchMode = Janus.Windows.GridEX.IncrementalSearchMode.StartsWith
        Me.GridEX_Companies.Location = New System.Drawing.Point(0, 0)
        Me.GridEX_Companies.Name = "GridEX_Companies"
        Me.GridEX_Companies.SettingsKey = "usrAttachtoList"
        Me.GridEX_Companies.Size = New System.Drawing.Size(722, 157)
        Me.GridEX_Companies.TabIndex = 1
        '
        'UiTPOpportunities
        '
        Me.UiTPOpportunities.Controls.Add(Me.GridEX_opps)
        Me.UiTPOpportunities.Icon = CType(resources.GetObject("UiTPOpportunities.Icon"), System.Drawing.Icon)
        Me.UiTPOpportunities.Key = "UiTPOpportunities"
        Me.UiTPOpportunities.Location = New System.Drawing.Point(1, 23)
        Me.UiTPOpportunities.Name = "UiTPOpportunities"
        Me.UiTPOpportunities.Size = New System.Drawing.Size(722, 157)
        Me.UiTPOpportunities.TabStop = True
        Me.UiTPOpportunities.Text = "Opportunities   "
        '
        'GridEX_opps
        '
        Me.GridEX_opps.AllowDelete = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.GridEX_opps.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.GridEX_opps.AllowRemoveColumns = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.GridEX_opps.BackColor = System.Drawing.Color.White
        Me.GridEX_opps.BorderStyle = Janus.Windows.GridEX.BorderStyle.None
        Me.GridEX_opps.BuiltInTextsData = "<LocalizableData ID=""LocalizableStrings"" Collection=""true""><FilterRowInfoText>En" & _
            "ter text on this line, then hit the 'Enter' key</FilterRowInfoText></LocalizableD" & _
            "ata>"
        Me.GridEX_opps.ColumnAutoResize = True
        GridEX_opps_DesignTimeLayout.LayoutString = resources.GetString("GridEX_opps_DesignTimeLayout.LayoutString")
        Me.GridEX_opps.DesignTimeLayout = GridEX_opps_DesignTimeLayout
        Me.GridEX_opps.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridEX_opps.EnterKeyBehavior = Janus.Windows.GridEX.EnterKeyBehavior.MoveToNextCell
        Me.GridEX_opps.FilterRowFormatStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GridEX_opps.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.GridEX_opps.GridLines = Janus.Windows.GridEX.GridLines.Horizontal
        Me.GridEX_opps.GroupByBoxFormatStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GridEX_opps.GroupByBoxFormatStyle.BackColorGradient = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GridEX_opps.GroupByBoxInfoFormatStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GridEX_opps.GroupByBoxInfoFormatStyle.BackColorGradient = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GridEX_opps.GroupByBoxVisible = False
        Me.GridEX_opps.GroupRowFormatStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GridEX_opps.GroupRowFormatStyle.BackColorGradient = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GridEX_opps.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
        Me.GridEX_opps.IncrementalSearchMode = Janus.Windows.GridEX.IncrementalSearchMode.StartsWith
        Me.GridEX_opps.Location = New System.Drawing.Point(0, 0)
        Me.GridEX_opps.Name = "GridEX_opps"
        Me.GridEX_opps.RowFormatStyle.BackColor = System.Drawing.Color.White
        Me.GridEX_opps.SelectionMode = Janus.Windows.GridEX.SelectionMode.MultipleSelection
        Me.GridEX_opps.SettingsKey = "usrAttachtoList"
        Me.GridEX_opps.Size = New System.Drawing.Size(722, 157)
        Me.GridEX_opps.TabIndex = 2
        Me.GridEX_opps.TotalRow = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.GridEX_opps.TreeLineColor = System.Drawing.Color.Blue
        '
        'UiTPUsers
        '
        Me.UiTPUsers.Controls.Add(Me.GridEX_Users)
        Me.UiTPUsers.Icon = CType(resources.GetObject("UiTPUsers.Icon"), System.Drawing.Icon)
        Me.UiTPUsers.Key = "UiTPUsers"
        Me.UiTPUsers.Location = New System.Drawing.Point(1, 23)
        Me.UiTPUsers.Name = "UiTPUsers"
        Me.UiTPUsers.Size = New System.Drawing.Size(722, 157)
        Me.UiTPUsers.TabStop = True
        Me.UiTPUsers.Text = "Users            "
        '
        'GridEX_Users
        '
        Me.GridEX_Users.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.GridEX_Users.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.GridEX_Users.BorderStyle = Janus.Windows.GridEX.BorderStyle.None
        Me.GridEX_Users.ColumnAutoResize = True
        GridEX_Users_DesignTimeLayout.LayoutString = resources.GetString("GridEX_Users_DesignTimeLayout.LayoutString")
        Me.GridEX_Users.DesignTimeLayout = GridEX_Users_DesignTimeLayout
        Me.GridEX_Users.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridEX_Users.EmptyRows = True
        Me.GridEX_Users.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.GridEX_Users.GridLines = Janus.Windows.GridEX.GridLines.None
        Me.GridEX_Users.GroupByBoxVisible = False
        Me.GridEX_Users.IncrementalSearchMode = Janus.Windows.GridEX.IncrementalSearchMode.StartsWith
        Me.GridEX_Users.Location = New System.Drawing.Point(0, 0)
        Me.GridEX_Users.Name = "GridEX_Users"
        Me.GridEX_Users.SettingsKey = "usrAttachtoList"
        Me.GridEX_Users.Size = New System.Drawing.Size(722, 157)
        Me.GridEX_Users.TabIndex = 1
        '
        'UiTPUsersContacts
        '
        Me.UiTPUsersContacts.Controls.Add(Me.GridEX_UsersContacts)
        Me.UiTPUsersContacts.Icon = CType(resources.GetObject("UiTPUsersContacts.Icon"), System.Drawing.Icon)
        Me.UiTPUsersContacts.Key = "UiTPUsersContacts"
        Me.UiTPUsersContacts.Location = New System.Drawing.Point(1, 23)
        Me.UiTPUsersContacts.Name = "UiTPUsersContacts"
        Me.UiTPUsersContacts.Size = New System.Drawing.Size(722, 157)
        Me.UiTPUsersContacts.TabStop = True
        Me.UiTPUsersContacts.Text = "Users            "
        '
        'GridEX_UsersContacts
        '
        Me.GridEX_UsersContacts.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.GridEX_UsersContacts.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.GridEX_UsersContacts.BorderStyle = Janus.Windows.GridEX.BorderStyle.None
        Me.GridEX_UsersContacts.ColumnAutoResize = True
        GridEX_UsersContacts_DesignTimeLayout.LayoutString = resources.GetString("GridEX_UsersContacts_DesignTimeLayout.LayoutString")
        Me.GridEX_UsersContacts.DesignTimeLayout = GridEX_UsersContacts_DesignTimeLayout
        Me.GridEX_UsersContacts.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridEX_UsersContacts.EmptyRows = True
        Me.GridEX_UsersContacts.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.GridEX_UsersContacts.GridLines = Janus.Windows.GridEX.GridLines.None
        Me.GridEX_UsersContacts.GroupByBoxVisible = False
        Me.GridEX_UsersContacts.IncrementalSearchMode = Janus.Windows.GridEX.IncrementalSearchMode.StartsWith
        Me.GridEX_UsersContacts.Location = New System.Drawing.Point(0, 0)
        Me.GridEX_UsersContacts.Name = "GridEX_UsersContacts"
        Me.GridEX_UsersContacts.SettingsKey = "usrAttachtoList"
        Me.GridEX_UsersContacts.Size = New System.Drawing.Size(722, 157)
        Me.GridEX_UsersContacts.TabIndex = 1
        '
        'uibtnContactsAdd
        '
        Me.uibtnContactsAdd.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uibtnContactsAdd.BackColor = System.Drawing.SystemColors.Control
        Me.uibtnContactsAdd.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.uibtnContactsAdd.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uibtnContactsAdd.Location = New System.Drawing.Point(587, 2)
        Me.uibtnContactsAdd.Name = "uibtnContactsAdd"
        Me.uibtnContactsAdd.Size = New System.Drawing.Size(135, 21)
        Me.uibtnContactsAdd.TabIndex = 5
        Me.uibtnContactsAdd.Text = "[ Select Contacts... ]"
        Me.uibtnContactsAdd.UseVisualStyleBackColor = False
        '
        'usrAttachedToList
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.uibtnContactsAdd)
        Me.Controls.Add(Me.uiTabControlGallanex1)
        Me.Controls.Add(Me.LeftRebar1)
        Me.Controls.Add(Me.RightRebar1)
        Me.Controls.Add(Me.TopRebar1)
        Me.Controls.Add(Me.BottomRebar1)
        Me.Name = "usrAttachedToList"
        Me.Size = New System.Drawing.Size(724, 181)
        CType(Me.UiCommandManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BottomRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UiContextMenu1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LeftRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RightRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TopRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uiTabControlGallanex1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.uiTabControlGallanex1.ResumeLayout(False)
        Me.UiTPContacts.ResumeLayout(False)
        CType(Me.GridEX_Contacts, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiTPGroups.ResumeLayout(False)
        CType(Me.GridEX_Groups, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiTPCompanies.ResumeLayout(False)
        CType(Me.GridEX_Companies, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiTPOpportunities.ResumeLayout(False)
        CType(Me.GridEX_opps, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiTPUsers.ResumeLayout(False)
        CType(Me.GridEX_Users, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiTPUsersContacts.ResumeLayout(False)
        CType(Me.GridEX_UsersContacts, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GridEX_Contacts As Janus.Windows.GridEX.GridEX
    Friend WithEvents uiTabControlGallanex1 As Gallanex.Common.Classes.CustomControls.TabControlGallanex
    Friend WithEvents UiTPContacts As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents UiTPGroups As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents UiTPCompanies As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents UiCommandManager1 As Janus.Windows.UI.CommandBars.UICommandManager
    Friend WithEvents BottomRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents mnuCustomizeColumns As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents LeftRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents RightRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents TopRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents mnuCustomizeColumns1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents UiContextMenu1 As Janus.Windows.UI.CommandBars.UIContextMenu
    Friend WithEvents mnuCustomizeColumns2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuSort As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuGroupBy As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuAppearances As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuExportto As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuExportToExcel As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuAppearances1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuSort1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuGroupBy1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuExportto1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuExportToExcel1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents mnuPrint As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator3 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuPrint1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents uibtnContactsAdd As System.Windows.Forms.Button
    Friend WithEvents UiTPUsers As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents GridEX_Groups As Janus.Windows.GridEX.GridEX
    Friend WithEvents GridEX_Companies As Janus.Windows.GridEX.GridEX
    Friend WithEvents GridEX_Users As Janus.Windows.GridEX.GridEX
    Friend WithEvents UiTPUsersContacts As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents GridEX_UsersContacts As Janus.Windows.GridEX.GridEX
    Friend WithEvents UiTPOpportunities As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents GridEX_opps As Janus.Windows.GridEX.GridEX

End Class
