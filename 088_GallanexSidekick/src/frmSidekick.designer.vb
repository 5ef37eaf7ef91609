Partial Class frmSidekick
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSidekick))
        Dim UICommandCategory1 As Janus.Windows.UI.CommandBars.UICommandCategory = New Janus.Windows.UI.CommandBars.UICommandCategory()
        Me.dropDownCommandOptions = New Janus.Windows.Ribbon.DropDownCommand()
        Me.dropDownCommandNew = New Janus.Windows.Ribbon.DropDownCommand()
        Me.dropDownCommandClose = New Janus.Windows.Ribbon.DropDownCommand()
        Me.dropDownCommandOpen = New Janus.Windows.Ribbon.DropDownCommand()
        Me.separatorCommand1 = New Janus.Windows.Ribbon.SeparatorCommand()
        Me.DropDownCommandExit = New Janus.Windows.Ribbon.DropDownCommand()
        Me.separatorCommand7 = New Janus.Windows.Ribbon.SeparatorCommand()
        Me.pnlViewContainer = New System.Windows.Forms.Panel()
        Me.pnlWelcome = New System.Windows.Forms.Panel()
        Me.pnlDatabaseList = New System.Windows.Forms.Panel()
        Me.uiBtnLogin = New System.Windows.Forms.Button()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.chkShowPath = New System.Windows.Forms.CheckBox()
        Me.lbDatabases = New System.Windows.Forms.ListBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.uiBtnLocate = New System.Windows.Forms.Button()
        Me.uiBtnRemove = New System.Windows.Forms.Button()
        Me.UiCommandManager1 = New Janus.Windows.UI.CommandBars.UICommandManager(Me.components)
        Me.BottomRebar1 = New Janus.Windows.UI.CommandBars.UIRebar()
        Me.UiCmdBarTopMenu = New Janus.Windows.UI.CommandBars.UICommandBar()
        Me.File1 = New Janus.Windows.UI.CommandBars.UICommand("mnuFile")
        Me.Edit1 = New Janus.Windows.UI.CommandBars.UICommand("mnuEdit")
        Me.View1 = New Janus.Windows.UI.CommandBars.UICommand("mnuView")
        Me.Help1 = New Janus.Windows.UI.CommandBars.UICommand("mnuHelp")
        Me.mnuFile = New Janus.Windows.UI.CommandBars.UICommand("mnuFile")
        Me.New1 = New Janus.Windows.UI.CommandBars.UICommand("mnuFileNew")
        Me.Open1 = New Janus.Windows.UI.CommandBars.UICommand("mnuFileOpen")
        Me.Close1 = New Janus.Windows.UI.CommandBars.UICommand("mnuFileClose")
        Me.Separator1 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.Save1 = New Janus.Windows.UI.CommandBars.UICommand("mnuFileSave")
        Me.SaveAs1 = New Janus.Windows.UI.CommandBars.UICommand("mnuFileSaveAs")
        Me.Separator2 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuFileImport1 = New Janus.Windows.UI.CommandBars.UICommand("mnuFileImport")
        Me.mnuFileExport1 = New Janus.Windows.UI.CommandBars.UICommand("mnuFileExport")
        Me.Separator7 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuFileSetPassword1 = New Janus.Windows.UI.CommandBars.UICommand("mnuFileSetPassword")
        Me.Separator8 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.Print1 = New Janus.Windows.UI.CommandBars.UICommand("mnuFilePrint")
        Me.mnuFilePrintQuick1 = New Janus.Windows.UI.CommandBars.UICommand("mnuFilePrintQuick")
        Me.Separator3 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.Exit1 = New Janus.Windows.UI.CommandBars.UICommand("mnuFileExit")
        Me.mnuFileNew2 = New Janus.Windows.UI.CommandBars.UICommand("mnuFileNew")
        Me.mnuFileOpen = New Janus.Windows.UI.CommandBars.UICommand("mnuFileOpen")
        Me.mnuFileClose = New Janus.Windows.UI.CommandBars.UICommand("mnuFileClose")
        Me.mnuFileSave = New Janus.Windows.UI.CommandBars.UICommand("mnuFileSave")
        Me.mnuFileSaveAs = New Janus.Windows.UI.CommandBars.UICommand("mnuFileSaveAs")
        Me.mnuFileImport = New Janus.Windows.UI.CommandBars.UICommand("mnuFileImport")
        Me.mnuFileExport = New Janus.Windows.UI.CommandBars.UICommand("mnuFileExport")
        Me.mnuFileExit2 = New Janus.Windows.UI.CommandBars.UICommand("mnuFileExit")
        Me.mnuFileSetPassword = New Janus.Windows.UI.CommandBars.UICommand("mnuFileSetPassword")
        Me.mnuFilePrint = New Janus.Windows.UI.CommandBars.UICommand("mnuFilePrint")
        Me.mnuFilePrintQuick = New Janus.Windows.UI.CommandBars.UICommand("mnuFilePrintQuick")
        Me.mnuEdit = New Janus.Windows.UI.CommandBars.UICommand("mnuEdit")
        Me.EditCut1 = New Janus.Windows.UI.CommandBars.UICommand("mnuEditCut")
        Me.EditCopy1 = New Janus.Windows.UI.CommandBars.UICommand("mnuEditCopy")
        Me.EditPaste1 = New Janus.Windows.UI.CommandBars.UICommand("mnuEditPaste")
        Me.Separator6 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuEditFind1 = New Janus.Windows.UI.CommandBars.UICommand("mnuEditFind")
        Me.Separator9 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuRefresh1 = New Janus.Windows.UI.CommandBars.UICommand("mnuRefresh")
        Me.mnuEditCut = New Janus.Windows.UI.CommandBars.UICommand("mnuEditCut")
        Me.mnuEditCopy = New Janus.Windows.UI.CommandBars.UICommand("mnuEditCopy")
        Me.mnuEditPaste = New Janus.Windows.UI.CommandBars.UICommand("mnuEditPaste")
        Me.mnuEditFind = New Janus.Windows.UI.CommandBars.UICommand("mnuEditFind")
        Me.mnuView = New Janus.Windows.UI.CommandBars.UICommand("mnuView")
        Me.mnuViewWelcome1 = New Janus.Windows.UI.CommandBars.UICommand("mnuViewHome")
        Me.Separator5 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuViewContacts1 = New Janus.Windows.UI.CommandBars.UICommand("mnuViewContacts")
        Me.mnuViewGroups1 = New Janus.Windows.UI.CommandBars.UICommand("mnuViewGroups")
        Me.mnuViewCompanies1 = New Janus.Windows.UI.CommandBars.UICommand("mnuViewCompanies")
        Me.mnuViewOpportunities1 = New Janus.Windows.UI.CommandBars.UICommand("mnuViewOpportunities")
        Me.Separator10 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuViewTasks1 = New Janus.Windows.UI.CommandBars.UICommand("mnuViewTasks")
        Me.mnuViewCValendar1 = New Janus.Windows.UI.CommandBars.UICommand("mnuViewCalendar")
        Me.mnuViewCalendarTimeLine1 = New Janus.Windows.UI.CommandBars.UICommand("mnuViewCalendarTimeLine")
        Me.Separator11 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuViewHistories1 = New Janus.Windows.UI.CommandBars.UICommand("mnuViewHistories")
        Me.mnuViewNotes1 = New Janus.Windows.UI.CommandBars.UICommand("mnuViewNotes")
        Me.Separator12 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuViewReports1 = New Janus.Windows.UI.CommandBars.UICommand("mnuViewReports")
        Me.mnuHelp = New Janus.Windows.UI.CommandBars.UICommand("mnuHelp")
        Me.HelpAbout1 = New Janus.Windows.UI.CommandBars.UICommand("mnuHelpAbout")
        Me.mnuHelpAbout = New Janus.Windows.UI.CommandBars.UICommand("mnuHelpAbout")
        Me.mnuRefresh = New Janus.Windows.UI.CommandBars.UICommand("mnuRefresh")
        Me.mnuViewContacts = New Janus.Windows.UI.CommandBars.UICommand("mnuViewContacts")
        Me.mnuViewHome = New Janus.Windows.UI.CommandBars.UICommand("mnuViewHome")
        Me.mnuViewCompanies = New Janus.Windows.UI.CommandBars.UICommand("mnuViewCompanies")
        Me.mnuViewGroups = New Janus.Windows.UI.CommandBars.UICommand("mnuViewGroups")
        Me.mnuViewOpportunities = New Janus.Windows.UI.CommandBars.UICommand("mnuViewOpportunities")
        Me.mnuViewTasks = New Janus.Windows.UI.CommandBars.UICommand("mnuViewTasks")
        Me.mnuViewCalendar = New Janus.Windows.UI.CommandBars.UICommand("mnuViewCalendar")
        Me.mnuViewCalendarToday1 = New Janus.Windows.UI.CommandBars.UICommand("mnuViewCalendarToday")
        Me.Separator4 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuViewCalendarDaily1 = New Janus.Windows.UI.CommandBars.UICommand("mnuViewCalendarDaily")
        Me.mnuViewCalendarWorkWeek1 = New Janus.Windows.UI.CommandBars.UICommand("mnuViewCalendarWorkWeek")
        Me.mnuViewCalendarWeekly1 = New Janus.Windows.UI.CommandBars.UICommand("mnuViewCalendarWeekly")
        Me.mnuViewCalendarMonthly1 = New Janus.Windows.UI.CommandBars.UICommand("mnuViewCalendarMonthly")
        Me.mnuViewCalendarDaily = New Janus.Windows.UI.CommandBars.UICommand("mnuViewCalendarDaily")
        Me.mnuViewCalendarWeekly = New Janus.Windows.UI.CommandBars.UICommand("mnuViewCalendarWeekly")
        Me.mnuViewCalendarWorkWeek = New Janus.Windows.UI.CommandBars.UICommand("mnuViewCalendarWorkWeek")
        Me.mnuViewCalendarMonthly = New Janus.Windows.UI.CommandBars.UICommand("mnuViewCalendarMonthly")
        Me.mnuViewCalendarToday = New Janus.Windows.UI.CommandBars.UICommand("mnuViewCalendarToday")
        Me.mnuViewCalendarTimeLine = New Janus.Windows.UI.CommandBars.UICommand("mnuViewCalendarTimeLine")
        Me.mnuViewReports = New Janus.Windows.UI.CommandBars.UICommand("mnuViewReports")
        Me.mnuViewHistories = New Janus.Windows.UI.CommandBars.UICommand("mnuViewHistories")
        Me.mnuViewNotes = New Janus.Windows.UI.CommandBars.UICommand("mnuViewNotes")
        Me.imgMenu = New System.Windows.Forms.ImageList(Me.components)
        Me.LeftRebar1 = New Janus.Windows.UI.CommandBars.UIRebar()
        Me.RightRebar1 = New Janus.Windows.UI.CommandBars.UIRebar()
        Me.TopRebar1 = New Janus.Windows.UI.CommandBars.UIRebar()
        Me.bbcViewTaskList = New Janus.Windows.Ribbon.ButtonCommand()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.UiPanelManager1 = New Janus.Windows.UI.Dock.UIPanelManager(Me.components)
        Me.imlSmallIcons = New System.Windows.Forms.ImageList(Me.components)
        Me.imlBigIcons = New System.Windows.Forms.ImageList(Me.components)
        Me.uipNavigator = New Janus.Windows.UI.Dock.UIPanelGroup()
        Me.uiPanelHome = New Janus.Windows.UI.Dock.UIPanel()
        Me.uiPanelHomeContainer = New Janus.Windows.UI.Dock.UIPanelInnerContainer()
        Me.uiPanelContacts = New Janus.Windows.UI.Dock.UIPanel()
        Me.uiPanelContactListContainer = New Janus.Windows.UI.Dock.UIPanelInnerContainer()
        Me.uiPanelGroups = New Janus.Windows.UI.Dock.UIPanel()
        Me.uiPanelGroupsContainer = New Janus.Windows.UI.Dock.UIPanelInnerContainer()
        Me.uiPanelCompanies = New Janus.Windows.UI.Dock.UIPanel()
        Me.uiPanelCompaniesContainer = New Janus.Windows.UI.Dock.UIPanelInnerContainer()
        Me.uiPanelOpportunities = New Janus.Windows.UI.Dock.UIPanel()
        Me.uiPanelOpportunityListContainer = New Janus.Windows.UI.Dock.UIPanelInnerContainer()
        Me.uiPanelTasks = New Janus.Windows.UI.Dock.UIPanel()
        Me.uiPanelViewsContainer = New Janus.Windows.UI.Dock.UIPanelInnerContainer()
        Me.uiPanelCalendar = New Janus.Windows.UI.Dock.UIPanel()
        Me.uiPanelCalendarContainer = New Janus.Windows.UI.Dock.UIPanelInnerContainer()
        Me.uiPanelHistories = New Janus.Windows.UI.Dock.UIPanel()
        Me.uiPanelHistoryContainer = New Janus.Windows.UI.Dock.UIPanelInnerContainer()
        Me.uiPanelNotes = New Janus.Windows.UI.Dock.UIPanel()
        Me.uiPanelNotesContainer = New Janus.Windows.UI.Dock.UIPanelInnerContainer()
        Me.uiPanelReports = New Janus.Windows.UI.Dock.UIPanel()
        Me.uiPanelReportsContainer = New Janus.Windows.UI.Dock.UIPanelInnerContainer()
        Me.ImageListPnlSmall = New System.Windows.Forms.ImageList(Me.components)
        Me.ImageListPnlLarge = New System.Windows.Forms.ImageList(Me.components)
        Me.tmrAlarm = New System.Windows.Forms.Timer(Me.components)
        Me.UiStatusBar1 = New Janus.Windows.UI.StatusBar.UIStatusBar()
        Me.pnlViewContainer.SuspendLayout()
        Me.pnlWelcome.SuspendLayout()
        Me.pnlDatabaseList.SuspendLayout()
        CType(Me.UiCommandManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BottomRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UiCmdBarTopMenu, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LeftRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RightRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TopRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TopRebar1.SuspendLayout()
        CType(Me.UiPanelManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uipNavigator, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.uipNavigator.SuspendLayout()
        CType(Me.uiPanelHome, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.uiPanelHome.SuspendLayout()
        CType(Me.uiPanelContacts, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.uiPanelContacts.SuspendLayout()
        CType(Me.uiPanelGroups, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.uiPanelGroups.SuspendLayout()
        CType(Me.uiPanelCompanies, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.uiPanelCompanies.SuspendLayout()
        CType(Me.uiPanelOpportunities, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.uiPanelOpportunities.SuspendLayout()
        CType(Me.uiPanelTasks, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.uiPanelTasks.SuspendLayout()
        CType(Me.uiPanelCalendar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.uiPanelCalendar.SuspendLayout()
        CType(Me.uiPanelHistories, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.uiPanelHistories.SuspendLayout()
        CType(Me.uiPanelNotes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.uiPanelNotes.SuspendLayout()
        CType(Me.uiPanelReports, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.uiPanelReports.SuspendLayout()
        Me.SuspendLayout()
        '
        'dropDownCommandOptions
        '
        Me.dropDownCommandOptions.Key = "dropDownCommandOptions"
        Me.dropDownCommandOptions.Name = "dropDownCommandOptions"
        Me.dropDownCommandOptions.SuperTipSettings.ImageListProvider = Me.dropDownCommandOptions
        Me.dropDownCommandOptions.Text = "Options"
        '
        'dropDownCommandNew
        '
        Me.dropDownCommandNew.Key = "dropDownCommandNew"
        Me.dropDownCommandNew.KeyTip = "N"
        Me.dropDownCommandNew.LargeImageIndex = 4
        Me.dropDownCommandNew.Name = "dropDownCommandNew"
        Me.dropDownCommandNew.SuperTipSettings.ImageListProvider = Me.dropDownCommandNew
        Me.dropDownCommandNew.Text = "&New"
        '
        'dropDownCommandClose
        '
        Me.dropDownCommandClose.Key = "dropDownCommandClose"
        Me.dropDownCommandClose.KeyTip = "C"
        Me.dropDownCommandClose.LargeImageIndex = 28
        Me.dropDownCommandClose.Name = "dropDownCommandClose"
        Me.dropDownCommandClose.SuperTipSettings.ImageListProvider = Me.dropDownCommandClose
        Me.dropDownCommandClose.Text = "&Close"
        '
        'dropDownCommandOpen
        '
        Me.dropDownCommandOpen.Key = "dropDownCommandOpen"
        Me.dropDownCommandOpen.KeyTip = "O"
        Me.dropDownCommandOpen.LargeImageKey = "OpenFolder.ico"
        Me.dropDownCommandOpen.Name = "dropDownCommandOpen"
        Me.dropDownCommandOpen.SuperTipSettings.ImageListProvider = Me.dropDownCommandOpen
        Me.dropDownCommandOpen.Text = "&Open"
        '
        'separatorCommand1
        '
        Me.separatorCommand1.Key = "separatorCommand1"
        Me.separatorCommand1.Name = "separatorCommand1"
        '
        'DropDownCommandExit
        '
        Me.DropDownCommandExit.Key = "DropDownCommandExit"
        Me.DropDownCommandExit.Name = "DropDownCommandExit"
        Me.DropDownCommandExit.SuperTipSettings.ImageListProvider = Me.DropDownCommandExit
        Me.DropDownCommandExit.Text = "Exit"
        '
        'separatorCommand7
        '
        Me.separatorCommand7.Key = "separatorCommand7"
        Me.separatorCommand7.Name = "separatorCommand7"
        '
        'pnlViewContainer
        '
        Me.pnlViewContainer.BackColor = System.Drawing.Color.Transparent
        Me.pnlViewContainer.Controls.Add(Me.pnlWelcome)
        Me.pnlViewContainer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlViewContainer.Location = New System.Drawing.Point(203, 26)
        Me.pnlViewContainer.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.pnlViewContainer.Name = "pnlViewContainer"
        Me.pnlViewContainer.Padding = New System.Windows.Forms.Padding(1, 0, 0, 0)
        Me.pnlViewContainer.Size = New System.Drawing.Size(801, 660)
        Me.pnlViewContainer.TabIndex = 2
        '
        'pnlWelcome
        '
        Me.pnlWelcome.Controls.Add(Me.pnlDatabaseList)
        Me.pnlWelcome.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlWelcome.Enabled = False
        Me.pnlWelcome.Location = New System.Drawing.Point(1, 0)
        Me.pnlWelcome.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.pnlWelcome.Name = "pnlWelcome"
        Me.pnlWelcome.Size = New System.Drawing.Size(800, 660)
        Me.pnlWelcome.TabIndex = 17
        '
        'pnlDatabaseList
        '
        Me.pnlDatabaseList.Controls.Add(Me.uiBtnLogin)
        Me.pnlDatabaseList.Controls.Add(Me.chkShowPath)
        Me.pnlDatabaseList.Controls.Add(Me.lbDatabases)
        Me.pnlDatabaseList.Controls.Add(Me.Label1)
        Me.pnlDatabaseList.Controls.Add(Me.uiBtnLocate)
        Me.pnlDatabaseList.Controls.Add(Me.uiBtnRemove)
        Me.pnlDatabaseList.Enabled = False
        Me.pnlDatabaseList.Location = New System.Drawing.Point(80, 28)
        Me.pnlDatabaseList.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.pnlDatabaseList.Name = "pnlDatabaseList"
        Me.pnlDatabaseList.Size = New System.Drawing.Size(523, 291)
        Me.pnlDatabaseList.TabIndex = 17
        '
        'uiBtnLogin
        '
        Me.uiBtnLogin.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.uiBtnLogin.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.uiBtnLogin.ImageKey = "Calendar_Next.bmp"
        Me.uiBtnLogin.ImageList = Me.ImageList1
        Me.uiBtnLogin.Location = New System.Drawing.Point(13, 243)
        Me.uiBtnLogin.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.uiBtnLogin.Name = "uiBtnLogin"
        Me.uiBtnLogin.Size = New System.Drawing.Size(133, 32)
        Me.uiBtnLogin.TabIndex = 18
        Me.uiBtnLogin.Text = "Logon"
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Fuchsia
        Me.ImageList1.Images.SetKeyName(0, "Calendar_Next.bmp")
        Me.ImageList1.Images.SetKeyName(1, "Calendar_Previous.bmp")
        Me.ImageList1.Images.SetKeyName(2, "Navigation_Delete.bmp")
        Me.ImageList1.Images.SetKeyName(3, "checkMarkGreen.bmp")
        '
        'chkShowPath
        '
        Me.chkShowPath.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkShowPath.AutoSize = True
        Me.chkShowPath.Location = New System.Drawing.Point(173, 255)
        Me.chkShowPath.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.chkShowPath.Name = "chkShowPath"
        Me.chkShowPath.Size = New System.Drawing.Size(94, 18)
        Me.chkShowPath.TabIndex = 17
        Me.chkShowPath.Text = "Show Path"
        Me.chkShowPath.UseVisualStyleBackColor = True
        '
        'lbDatabases
        '
        Me.lbDatabases.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.lbDatabases.DisplayMember = "value"
        Me.lbDatabases.FormattingEnabled = True
        Me.lbDatabases.ItemHeight = 14
        Me.lbDatabases.Location = New System.Drawing.Point(12, 27)
        Me.lbDatabases.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.lbDatabases.Name = "lbDatabases"
        Me.lbDatabases.Size = New System.Drawing.Size(492, 200)
        Me.lbDatabases.TabIndex = 13
        Me.lbDatabases.ValueMember = "value"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(8, 5)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(279, 18)
        Me.Label1.TabIndex = 14
        Me.Label1.Text = "Previous databases:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'uiBtnLocate
        '
        Me.uiBtnLocate.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnLocate.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.uiBtnLocate.ImageKey = "checkMarkGreen.bmp"
        Me.uiBtnLocate.ImageList = Me.ImageList1
        Me.uiBtnLocate.Location = New System.Drawing.Point(285, 243)
        Me.uiBtnLocate.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.uiBtnLocate.Name = "uiBtnLocate"
        Me.uiBtnLocate.Size = New System.Drawing.Size(107, 32)
        Me.uiBtnLocate.TabIndex = 15
        Me.uiBtnLocate.Text = "&Add"
        '
        'uiBtnRemove
        '
        Me.uiBtnRemove.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnRemove.Enabled = False
        Me.uiBtnRemove.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.uiBtnRemove.ImageKey = "Navigation_Delete.bmp"
        Me.uiBtnRemove.ImageList = Me.ImageList1
        Me.uiBtnRemove.Location = New System.Drawing.Point(400, 243)
        Me.uiBtnRemove.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.uiBtnRemove.Name = "uiBtnRemove"
        Me.uiBtnRemove.Size = New System.Drawing.Size(107, 32)
        Me.uiBtnRemove.TabIndex = 16
        Me.uiBtnRemove.Text = "    Remove"
        '
        'UiCommandManager1
        '
        Me.UiCommandManager1.BottomRebar = Me.BottomRebar1
        UICommandCategory1.CategoryName = "File"
        Me.UiCommandManager1.Categories.AddRange(New Janus.Windows.UI.CommandBars.UICommandCategory() {UICommandCategory1})
        Me.UiCommandManager1.CommandBars.AddRange(New Janus.Windows.UI.CommandBars.UICommandBar() {Me.UiCmdBarTopMenu})
        Me.UiCommandManager1.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.mnuFile, Me.mnuFileNew2, Me.mnuFileOpen, Me.mnuFileClose, Me.mnuFileSave, Me.mnuFileSaveAs, Me.mnuFileImport, Me.mnuFileExport, Me.mnuFileExit2, Me.mnuFileSetPassword, Me.mnuFilePrint, Me.mnuFilePrintQuick, Me.mnuEdit, Me.mnuEditCut, Me.mnuEditCopy, Me.mnuEditPaste, Me.mnuEditFind, Me.mnuView, Me.mnuHelp, Me.mnuHelpAbout, Me.mnuRefresh, Me.mnuViewContacts, Me.mnuViewHome, Me.mnuViewCompanies, Me.mnuViewGroups, Me.mnuViewOpportunities, Me.mnuViewTasks, Me.mnuViewCalendar, Me.mnuViewCalendarDaily, Me.mnuViewCalendarWeekly, Me.mnuViewCalendarWorkWeek, Me.mnuViewCalendarMonthly, Me.mnuViewCalendarToday, Me.mnuViewCalendarTimeLine, Me.mnuViewReports, Me.mnuViewHistories, Me.mnuViewNotes})
        Me.UiCommandManager1.CommandsStateStyles.FormatStyle.Font = New System.Drawing.Font("Verdana", 9.0!)
        Me.UiCommandManager1.ContainerControl = Me
        Me.UiCommandManager1.DaysForInfrequency = 5
        Me.UiCommandManager1.Id = New System.Guid("011d8e92-1976-4189-b396-a9d5af625784")
        Me.UiCommandManager1.ImageList = Me.imgMenu
        Me.UiCommandManager1.LeftRebar = Me.LeftRebar1
        Me.UiCommandManager1.Office2007ColorScheme = Janus.Windows.UI.Office2007ColorScheme.Custom
        Me.UiCommandManager1.Office2007CustomColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.UiCommandManager1.RightRebar = Me.RightRebar1
        Me.UiCommandManager1.TopRebar = Me.TopRebar1
        Me.UiCommandManager1.VisualStyle = Janus.Windows.UI.VisualStyle.Office2007
        '
        'BottomRebar1
        '
        Me.BottomRebar1.CommandManager = Me.UiCommandManager1
        Me.BottomRebar1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BottomRebar1.Location = New System.Drawing.Point(0, 520)
        Me.BottomRebar1.Name = "BottomRebar1"
        Me.BottomRebar1.Size = New System.Drawing.Size(981, 0)
        '
        'UiCmdBarTopMenu
        '
        Me.UiCmdBarTopMenu.CommandBarType = Janus.Windows.UI.CommandBars.CommandBarType.MenuBar
        Me.UiCmdBarTopMenu.CommandManager = Me.UiCommandManager1
        Me.UiCmdBarTopMenu.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.File1, Me.Edit1, Me.View1, Me.Help1})
        Me.UiCmdBarTopMenu.Key = "Menu"
        Me.UiCmdBarTopMenu.Location = New System.Drawing.Point(0, 0)
        Me.UiCmdBarTopMenu.LockCommandBar = Janus.Windows.UI.InheritableBoolean.True
        Me.UiCmdBarTopMenu.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.UiCmdBarTopMenu.Name = "UiCmdBarTopMenu"
        Me.UiCmdBarTopMenu.RowIndex = 0
        Me.UiCmdBarTopMenu.Size = New System.Drawing.Size(1004, 26)
        Me.UiCmdBarTopMenu.Text = "Menu"
        '
        'File1
        '
        Me.File1.Key = "mnuFile"
        Me.File1.Name = "File1"
        '
        'Edit1
        '
        Me.Edit1.Key = "mnuEdit"
        Me.Edit1.Name = "Edit1"
        '
        'View1
        '
        Me.View1.Key = "mnuView"
        Me.View1.Name = "View1"
        '
        'Help1
        '
        Me.Help1.Key = "mnuHelp"
        Me.Help1.Name = "Help1"
        '
        'mnuFile
        '
        Me.mnuFile.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.New1, Me.Open1, Me.Close1, Me.Separator1, Me.Save1, Me.SaveAs1, Me.Separator2, Me.mnuFileImport1, Me.mnuFileExport1, Me.Separator7, Me.mnuFileSetPassword1, Me.Separator8, Me.Print1, Me.mnuFilePrintQuick1, Me.Separator3, Me.Exit1})
        Me.mnuFile.Key = "mnuFile"
        Me.mnuFile.Name = "mnuFile"
        Me.mnuFile.Text = "&File"
        '
        'New1
        '
        Me.New1.CategoryName = "File"
        Me.New1.Key = "mnuFileNew"
        Me.New1.Name = "New1"
        '
        'Open1
        '
        Me.Open1.CategoryName = "File"
        Me.Open1.Key = "mnuFileOpen"
        Me.Open1.Name = "Open1"
        '
        'Close1
        '
        Me.Close1.Key = "mnuFileClose"
        Me.Close1.Name = "Close1"
        '
        'Separator1
        '
        Me.Separator1.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator1.Key = "Separator"
        Me.Separator1.Name = "Separator1"
        '
        'Save1
        '
        Me.Save1.CategoryName = "File"
        Me.Save1.Key = "mnuFileSave"
        Me.Save1.Name = "Save1"
        '
        'SaveAs1
        '
        Me.SaveAs1.CategoryName = "File"
        Me.SaveAs1.Key = "mnuFileSaveAs"
        Me.SaveAs1.Name = "SaveAs1"
        '
        'Separator2
        '
        Me.Separator2.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator2.Key = "Separator"
        Me.Separator2.Name = "Separator2"
        '
        'mnuFileImport1
        '
        Me.mnuFileImport1.Key = "mnuFileImport"
        Me.mnuFileImport1.Name = "mnuFileImport1"
        '
        'mnuFileExport1
        '
        Me.mnuFileExport1.Key = "mnuFileExport"
        Me.mnuFileExport1.Name = "mnuFileExport1"
        '
        'Separator7
        '
        Me.Separator7.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator7.Key = "Separator"
        Me.Separator7.Name = "Separator7"
        '
        'mnuFileSetPassword1
        '
        Me.mnuFileSetPassword1.Key = "mnuFileSetPassword"
        Me.mnuFileSetPassword1.Name = "mnuFileSetPassword1"
        '
        'Separator8
        '
        Me.Separator8.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator8.Key = "Separator"
        Me.Separator8.Name = "Separator8"
        '
        'Print1
        '
        Me.Print1.Key = "mnuFilePrint"
        Me.Print1.Name = "Print1"
        '
        'mnuFilePrintQuick1
        '
        Me.mnuFilePrintQuick1.Key = "mnuFilePrintQuick"
        Me.mnuFilePrintQuick1.Name = "mnuFilePrintQuick1"
        '
        'Separator3
        '
        Me.Separator3.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator3.Key = "Separator"
        Me.Separator3.Name = "Separator3"
        '
        'Exit1
        '
        Me.Exit1.CategoryName = "File"
        Me.Exit1.Key = "mnuFileExit"
        Me.Exit1.Name = "Exit1"
        '
        'mnuFileNew2
        '
        Me.mnuFileNew2.CategoryName = "File"
        Me.mnuFileNew2.ImageKey = "newDB.bmp"
        Me.mnuFileNew2.Key = "mnuFileNew"
        Me.mnuFileNew2.Name = "mnuFileNew2"
        Me.mnuFileNew2.Shortcut = System.Windows.Forms.Shortcut.CtrlN
        Me.mnuFileNew2.Text = "&New Database..."
        Me.mnuFileNew2.ToolTipText = "Create a new database"
        '
        'mnuFileOpen
        '
        Me.mnuFileOpen.CategoryName = "File"
        Me.mnuFileOpen.ImageKey = "OpenDB.bmp"
        Me.mnuFileOpen.Key = "mnuFileOpen"
        Me.mnuFileOpen.Name = "mnuFileOpen"
        Me.mnuFileOpen.Shortcut = System.Windows.Forms.Shortcut.CtrlO
        Me.mnuFileOpen.Text = "&Open Database..."
        Me.mnuFileOpen.ToolTipText = "Open database"
        '
        'mnuFileClose
        '
        Me.mnuFileClose.CategoryName = "File"
        Me.mnuFileClose.ImageKey = "Close.bmp"
        Me.mnuFileClose.Key = "mnuFileClose"
        Me.mnuFileClose.Name = "mnuFileClose"
        Me.mnuFileClose.Text = "&Close"
        '
        'mnuFileSave
        '
        Me.mnuFileSave.CategoryName = "File"
        Me.mnuFileSave.ImageKey = "Save.bmp"
        Me.mnuFileSave.Key = "mnuFileSave"
        Me.mnuFileSave.Name = "mnuFileSave"
        Me.mnuFileSave.Text = "&Save"
        Me.mnuFileSave.ToolTipText = "Save"
        '
        'mnuFileSaveAs
        '
        Me.mnuFileSaveAs.CategoryName = "File"
        Me.mnuFileSaveAs.Key = "mnuFileSaveAs"
        Me.mnuFileSaveAs.Name = "mnuFileSaveAs"
        Me.mnuFileSaveAs.Text = "Save Copy &As..."
        Me.mnuFileSaveAs.ToolTipText = "Save a copy as another database"
        '
        'mnuFileImport
        '
        Me.mnuFileImport.Key = "mnuFileImport"
        Me.mnuFileImport.Name = "mnuFileImport"
        Me.mnuFileImport.Text = "Import..."
        '
        'mnuFileExport
        '
        Me.mnuFileExport.Key = "mnuFileExport"
        Me.mnuFileExport.Name = "mnuFileExport"
        Me.mnuFileExport.Text = "Export..."
        '
        'mnuFileExit2
        '
        Me.mnuFileExit2.CategoryName = "File"
        Me.mnuFileExit2.ImageKey = "Exit.bmp"
        Me.mnuFileExit2.Key = "mnuFileExit"
        Me.mnuFileExit2.Name = "mnuFileExit2"
        Me.mnuFileExit2.Text = "E&xit"
        '
        'mnuFileSetPassword
        '
        Me.mnuFileSetPassword.Key = "mnuFileSetPassword"
        Me.mnuFileSetPassword.Name = "mnuFileSetPassword"
        Me.mnuFileSetPassword.Text = "Set Password..."
        '
        'mnuFilePrint
        '
        Me.mnuFilePrint.CategoryName = "File"
        Me.mnuFilePrint.Enabled = Janus.Windows.UI.InheritableBoolean.True
        Me.mnuFilePrint.ImageKey = "Print.bmp"
        Me.mnuFilePrint.Key = "mnuFilePrint"
        Me.mnuFilePrint.Name = "mnuFilePrint"
        Me.mnuFilePrint.Shortcut = System.Windows.Forms.Shortcut.CtrlP
        Me.mnuFilePrint.Text = "Print..."
        Me.mnuFilePrint.ToolTipText = "Print"
        '
        'mnuFilePrintQuick
        '
        Me.mnuFilePrintQuick.Key = "mnuFilePrintQuick"
        Me.mnuFilePrintQuick.Name = "mnuFilePrintQuick"
        Me.mnuFilePrintQuick.Text = "Quick Print..."
        '
        'mnuEdit
        '
        Me.mnuEdit.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.EditCut1, Me.EditCopy1, Me.EditPaste1, Me.Separator6, Me.mnuEditFind1, Me.Separator9, Me.mnuRefresh1})
        Me.mnuEdit.Key = "mnuEdit"
        Me.mnuEdit.Name = "mnuEdit"
        Me.mnuEdit.Text = "Edit"
        '
        'EditCut1
        '
        Me.EditCut1.Key = "mnuEditCut"
        Me.EditCut1.Name = "EditCut1"
        '
        'EditCopy1
        '
        Me.EditCopy1.Key = "mnuEditCopy"
        Me.EditCopy1.Name = "EditCopy1"
        '
        'EditPaste1
        '
        Me.EditPaste1.Key = "mnuEditPaste"
        Me.EditPaste1.Name = "EditPaste1"
        '
        'Separator6
        '
        Me.Separator6.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator6.Key = "Separator"
        Me.Separator6.Name = "Separator6"
        '
        'mnuEditFind1
        '
        Me.mnuEditFind1.Key = "mnuEditFind"
        Me.mnuEditFind1.Name = "mnuEditFind1"
        '
        'Separator9
        '
        Me.Separator9.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator9.Key = "Separator"
        Me.Separator9.Name = "Separator9"
        '
        'mnuRefresh1
        '
        Me.mnuRefresh1.Key = "mnuRefresh"
        Me.mnuRefresh1.Name = "mnuRefresh1"
        '
        'mnuEditCut
        '
        Me.mnuEditCut.ImageKey = "Cut.bmp"
        Me.mnuEditCut.Key = "mnuEditCut"
        Me.mnuEditCut.Name = "mnuEditCut"
        Me.mnuEditCut.Text = "Cut"
        '
        'mnuEditCopy
        '
        Me.mnuEditCopy.ImageKey = "Copy.bmp"
        Me.mnuEditCopy.Key = "mnuEditCopy"
        Me.mnuEditCopy.Name = "mnuEditCopy"
        Me.mnuEditCopy.Text = "Copy"
        '
        'mnuEditPaste
        '
        Me.mnuEditPaste.ImageKey = "Paste.bmp"
        Me.mnuEditPaste.Key = "mnuEditPaste"
        Me.mnuEditPaste.Name = "mnuEditPaste"
        Me.mnuEditPaste.Text = "Paste"
        '
        'mnuEditFind
        '
        Me.mnuEditFind.ImageKey = "Lookup.bmp"
        Me.mnuEditFind.Key = "mnuEditFind"
        Me.mnuEditFind.Name = "mnuEditFind"
        Me.mnuEditFind.Shortcut = System.Windows.Forms.Shortcut.CtrlF
        Me.mnuEditFind.Text = "Find..."
        '
        'mnuView
        '
        Me.mnuView.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.mnuViewWelcome1, Me.Separator5, Me.mnuViewContacts1, Me.mnuViewGroups1, Me.mnuViewCompanies1, Me.mnuViewOpportunities1, Me.Separator10, Me.mnuViewTasks1, Me.mnuViewCValendar1, Me.mnuViewCalendarTimeLine1, Me.Separator11, Me.mnuViewHistories1, Me.mnuViewNotes1, Me.Separator12, Me.mnuViewReports1})
        Me.mnuView.Key = "mnuView"
        Me.mnuView.MergeOrder = 1
        Me.mnuView.Name = "mnuView"
        Me.mnuView.Text = "&View"
        '
        'mnuViewWelcome1
        '
        Me.mnuViewWelcome1.Key = "mnuViewHome"
        Me.mnuViewWelcome1.Name = "mnuViewWelcome1"
        '
        'Separator5
        '
        Me.Separator5.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator5.Key = "Separator"
        Me.Separator5.Name = "Separator5"
        '
        'mnuViewContacts1
        '
        Me.mnuViewContacts1.Key = "mnuViewContacts"
        Me.mnuViewContacts1.Name = "mnuViewContacts1"
        '
        'mnuViewGroups1
        '
        Me.mnuViewGroups1.Key = "mnuViewGroups"
        Me.mnuViewGroups1.Name = "mnuViewGroups1"
        '
        'mnuViewCompanies1
        '
        Me.mnuViewCompanies1.Key = "mnuViewCompanies"
        Me.mnuViewCompanies1.Name = "mnuViewCompanies1"
        '
        'mnuViewOpportunities1
        '
        Me.mnuViewOpportunities1.Key = "mnuViewOpportunities"
        Me.mnuViewOpportunities1.Name = "mnuViewOpportunities1"
        '
        'Separator10
        '
        Me.Separator10.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator10.Key = "Separator"
        Me.Separator10.Name = "Separator10"
        '
        'mnuViewTasks1
        '
        Me.mnuViewTasks1.Key = "mnuViewTasks"
        Me.mnuViewTasks1.Name = "mnuViewTasks1"
        '
        'mnuViewCValendar1
        '
        Me.mnuViewCValendar1.Key = "mnuViewCalendar"
        Me.mnuViewCValendar1.Name = "mnuViewCValendar1"
        '
        'mnuViewCalendarTimeLine1
        '
        Me.mnuViewCalendarTimeLine1.Key = "mnuViewCalendarTimeLine"
        Me.mnuViewCalendarTimeLine1.Name = "mnuViewCalendarTimeLine1"
        '
        'Separator11
        '
        Me.Separator11.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator11.Key = "Separator"
        Me.Separator11.Name = "Separator11"
        '
        'mnuViewHistories1
        '
        Me.mnuViewHistories1.Key = "mnuViewHistories"
        Me.mnuViewHistories1.Name = "mnuViewHistories1"
        '
        'mnuViewNotes1
        '
        Me.mnuViewNotes1.Key = "mnuViewNotes"
        Me.mnuViewNotes1.Name = "mnuViewNotes1"
        '
        'Separator12
        '
        Me.Separator12.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator12.Key = "Separator"
        Me.Separator12.Name = "Separator12"
        '
        'mnuViewReports1
        '
        Me.mnuViewReports1.Key = "mnuViewReports"
        Me.mnuViewReports1.Name = "mnuViewReports1"
        '
        'mnuHelp
        '
        Me.mnuHelp.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.HelpAbout1})
        Me.mnuHelp.ImageKey = "Help.bmp"
        Me.mnuHelp.Key = "mnuHelp"
        Me.mnuHelp.Name = "mnuHelp"
        Me.mnuHelp.Text = "Help"
        '
        'HelpAbout1
        '
        Me.HelpAbout1.Key = "mnuHelpAbout"
        Me.HelpAbout1.Name = "HelpAbout1"
        '
        'mnuHelpAbout
        '
        Me.mnuHelpAbout.ImageKey = "About.bmp"
        Me.mnuHelpAbout.Key = "mnuHelpAbout"
        Me.mnuHelpAbout.Name = "mnuHelpAbout"
        Me.mnuHelpAbout.Text = "About"
        '
        'mnuRefresh
        '
        Me.mnuRefresh.ImageKey = "Refresh.bmp"
        Me.mnuRefresh.Key = "mnuRefresh"
        Me.mnuRefresh.Name = "mnuRefresh"
        Me.mnuRefresh.Shortcut = System.Windows.Forms.Shortcut.F5
        Me.mnuRefresh.Text = "Refresh"
        '
        'mnuViewContacts
        '
        Me.mnuViewContacts.Key = "mnuViewContacts"
        Me.mnuViewContacts.Name = "mnuViewContacts"
        Me.mnuViewContacts.Shortcut = System.Windows.Forms.Shortcut.F11
        Me.mnuViewContacts.Text = "Contacts"
        '
        'mnuViewHome
        '
        Me.mnuViewHome.Key = "mnuViewHome"
        Me.mnuViewHome.Name = "mnuViewHome"
        Me.mnuViewHome.Text = "Home"
        '
        'mnuViewCompanies
        '
        Me.mnuViewCompanies.Key = "mnuViewCompanies"
        Me.mnuViewCompanies.Name = "mnuViewCompanies"
        Me.mnuViewCompanies.Shortcut = System.Windows.Forms.Shortcut.AltF10
        Me.mnuViewCompanies.Text = "Companies"
        '
        'mnuViewGroups
        '
        Me.mnuViewGroups.Key = "mnuViewGroups"
        Me.mnuViewGroups.Name = "mnuViewGroups"
        Me.mnuViewGroups.Shortcut = System.Windows.Forms.Shortcut.F10
        Me.mnuViewGroups.Text = "Groups"
        '
        'mnuViewOpportunities
        '
        Me.mnuViewOpportunities.Key = "mnuViewOpportunities"
        Me.mnuViewOpportunities.Name = "mnuViewOpportunities"
        Me.mnuViewOpportunities.Shortcut = System.Windows.Forms.Shortcut.ShiftF7
        Me.mnuViewOpportunities.Text = "Opportunities"
        '
        'mnuViewTasks
        '
        Me.mnuViewTasks.Key = "mnuViewTasks"
        Me.mnuViewTasks.Name = "mnuViewTasks"
        Me.mnuViewTasks.Shortcut = System.Windows.Forms.Shortcut.F7
        Me.mnuViewTasks.Text = "Tasks"
        '
        'mnuViewCalendar
        '
        Me.mnuViewCalendar.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.mnuViewCalendarToday1, Me.Separator4, Me.mnuViewCalendarDaily1, Me.mnuViewCalendarWorkWeek1, Me.mnuViewCalendarWeekly1, Me.mnuViewCalendarMonthly1})
        Me.mnuViewCalendar.Key = "mnuViewCalendar"
        Me.mnuViewCalendar.Name = "mnuViewCalendar"
        Me.mnuViewCalendar.Text = "Calendar"
        '
        'mnuViewCalendarToday1
        '
        Me.mnuViewCalendarToday1.Key = "mnuViewCalendarToday"
        Me.mnuViewCalendarToday1.Name = "mnuViewCalendarToday1"
        '
        'Separator4
        '
        Me.Separator4.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator4.Key = "Separator"
        Me.Separator4.Name = "Separator4"
        '
        'mnuViewCalendarDaily1
        '
        Me.mnuViewCalendarDaily1.Key = "mnuViewCalendarDaily"
        Me.mnuViewCalendarDaily1.Name = "mnuViewCalendarDaily1"
        '
        'mnuViewCalendarWorkWeek1
        '
        Me.mnuViewCalendarWorkWeek1.Key = "mnuViewCalendarWorkWeek"
        Me.mnuViewCalendarWorkWeek1.Name = "mnuViewCalendarWorkWeek1"
        '
        'mnuViewCalendarWeekly1
        '
        Me.mnuViewCalendarWeekly1.Key = "mnuViewCalendarWeekly"
        Me.mnuViewCalendarWeekly1.Name = "mnuViewCalendarWeekly1"
        '
        'mnuViewCalendarMonthly1
        '
        Me.mnuViewCalendarMonthly1.Key = "mnuViewCalendarMonthly"
        Me.mnuViewCalendarMonthly1.Name = "mnuViewCalendarMonthly1"
        '
        'mnuViewCalendarDaily
        '
        Me.mnuViewCalendarDaily.Key = "mnuViewCalendarDaily"
        Me.mnuViewCalendarDaily.Name = "mnuViewCalendarDaily"
        Me.mnuViewCalendarDaily.Shortcut = System.Windows.Forms.Shortcut.ShiftF5
        Me.mnuViewCalendarDaily.Text = "Daily"
        '
        'mnuViewCalendarWeekly
        '
        Me.mnuViewCalendarWeekly.Key = "mnuViewCalendarWeekly"
        Me.mnuViewCalendarWeekly.Name = "mnuViewCalendarWeekly"
        Me.mnuViewCalendarWeekly.Shortcut = System.Windows.Forms.Shortcut.F3
        Me.mnuViewCalendarWeekly.Text = "Weekly"
        '
        'mnuViewCalendarWorkWeek
        '
        Me.mnuViewCalendarWorkWeek.Key = "mnuViewCalendarWorkWeek"
        Me.mnuViewCalendarWorkWeek.Name = "mnuViewCalendarWorkWeek"
        Me.mnuViewCalendarWorkWeek.Shortcut = System.Windows.Forms.Shortcut.ShiftF3
        Me.mnuViewCalendarWorkWeek.Text = "Work Week"
        '
        'mnuViewCalendarMonthly
        '
        Me.mnuViewCalendarMonthly.Key = "mnuViewCalendarMonthly"
        Me.mnuViewCalendarMonthly.Name = "mnuViewCalendarMonthly"
        Me.mnuViewCalendarMonthly.Shortcut = System.Windows.Forms.Shortcut.CtrlF5
        Me.mnuViewCalendarMonthly.Text = "Monthly"
        '
        'mnuViewCalendarToday
        '
        Me.mnuViewCalendarToday.Key = "mnuViewCalendarToday"
        Me.mnuViewCalendarToday.Name = "mnuViewCalendarToday"
        Me.mnuViewCalendarToday.Text = "Today"
        '
        'mnuViewCalendarTimeLine
        '
        Me.mnuViewCalendarTimeLine.Key = "mnuViewCalendarTimeLine"
        Me.mnuViewCalendarTimeLine.Name = "mnuViewCalendarTimeLine"
        Me.mnuViewCalendarTimeLine.Text = "TimeLine"
        '
        'mnuViewReports
        '
        Me.mnuViewReports.ImageKey = "Reports.bmp"
        Me.mnuViewReports.Key = "mnuViewReports"
        Me.mnuViewReports.Name = "mnuViewReports"
        Me.mnuViewReports.Text = "Reports"
        '
        'mnuViewHistories
        '
        Me.mnuViewHistories.Key = "mnuViewHistories"
        Me.mnuViewHistories.Name = "mnuViewHistories"
        Me.mnuViewHistories.Text = "Histories"
        '
        'mnuViewNotes
        '
        Me.mnuViewNotes.Key = "mnuViewNotes"
        Me.mnuViewNotes.Name = "mnuViewNotes"
        Me.mnuViewNotes.Text = "Notes"
        '
        'imgMenu
        '
        Me.imgMenu.ImageStream = CType(resources.GetObject("imgMenu.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgMenu.TransparentColor = System.Drawing.Color.Magenta
        Me.imgMenu.Images.SetKeyName(0, "Help.bmp")
        Me.imgMenu.Images.SetKeyName(1, "About.bmp")
        Me.imgMenu.Images.SetKeyName(2, "Delete.jpg")
        Me.imgMenu.Images.SetKeyName(3, "General.bmp")
        Me.imgMenu.Images.SetKeyName(4, "Columns.bmp")
        Me.imgMenu.Images.SetKeyName(5, "ColorPaintBrush.bmp")
        Me.imgMenu.Images.SetKeyName(6, "Sort.bmp")
        Me.imgMenu.Images.SetKeyName(7, "Sort_Ascending.bmp")
        Me.imgMenu.Images.SetKeyName(8, "Sort_Descending.bmp")
        Me.imgMenu.Images.SetKeyName(9, "Collapse.bmp")
        Me.imgMenu.Images.SetKeyName(10, "Expand.bmp")
        Me.imgMenu.Images.SetKeyName(11, "Groupby.bmp")
        Me.imgMenu.Images.SetKeyName(12, "Refresh.bmp")
        Me.imgMenu.Images.SetKeyName(13, "Print.bmp")
        Me.imgMenu.Images.SetKeyName(14, "Call.bmp")
        Me.imgMenu.Images.SetKeyName(15, "Meeting.bmp")
        Me.imgMenu.Images.SetKeyName(16, "ToDo.bmp")
        Me.imgMenu.Images.SetKeyName(17, "ReAssign.bmp")
        Me.imgMenu.Images.SetKeyName(18, "Reschedule.bmp")
        Me.imgMenu.Images.SetKeyName(19, "Lookup.bmp")
        Me.imgMenu.Images.SetKeyName(20, "LookupReversed.bmp")
        Me.imgMenu.Images.SetKeyName(21, "Export.bmp")
        Me.imgMenu.Images.SetKeyName(22, "Export_Excel.bmp")
        Me.imgMenu.Images.SetKeyName(23, "Filter.bmp")
        Me.imgMenu.Images.SetKeyName(24, "CardStyle.bmp")
        Me.imgMenu.Images.SetKeyName(25, "BestFitAll.bmp")
        Me.imgMenu.Images.SetKeyName(26, "BestFitNoScroll.bmp")
        Me.imgMenu.Images.SetKeyName(27, "Pinned.bmp")
        Me.imgMenu.Images.SetKeyName(28, "QuerySave.bmp")
        Me.imgMenu.Images.SetKeyName(29, "PDF.bmp")
        Me.imgMenu.Images.SetKeyName(30, "Delete.bmp")
        Me.imgMenu.Images.SetKeyName(31, "new.bmp")
        Me.imgMenu.Images.SetKeyName(32, "Edit.bmp")
        Me.imgMenu.Images.SetKeyName(33, "Clear.bmp")
        Me.imgMenu.Images.SetKeyName(34, "Document.bmp")
        Me.imgMenu.Images.SetKeyName(35, "Query.bmp")
        Me.imgMenu.Images.SetKeyName(36, "Designer.bmp")
        Me.imgMenu.Images.SetKeyName(37, "Layouts.bmp")
        Me.imgMenu.Images.SetKeyName(38, "OpenParent.bmp")
        Me.imgMenu.Images.SetKeyName(39, "NavBack.bmp")
        Me.imgMenu.Images.SetKeyName(40, "NavFirst.bmp")
        Me.imgMenu.Images.SetKeyName(41, "NavLast.bmp")
        Me.imgMenu.Images.SetKeyName(42, "NavNext.bmp")
        Me.imgMenu.Images.SetKeyName(43, "Details16.bmp")
        Me.imgMenu.Images.SetKeyName(44, "List16.bmp")
        Me.imgMenu.Images.SetKeyName(45, "Both.bmp")
        Me.imgMenu.Images.SetKeyName(46, "newDB.bmp")
        Me.imgMenu.Images.SetKeyName(47, "OpenDB.bmp")
        Me.imgMenu.Images.SetKeyName(48, "Close.bmp")
        Me.imgMenu.Images.SetKeyName(49, "Save.bmp")
        Me.imgMenu.Images.SetKeyName(50, "Exit.bmp")
        Me.imgMenu.Images.SetKeyName(51, "Cut.bmp")
        Me.imgMenu.Images.SetKeyName(52, "Copy.bmp")
        Me.imgMenu.Images.SetKeyName(53, "Paste.bmp")
        Me.imgMenu.Images.SetKeyName(54, "Refresh.bmp")
        Me.imgMenu.Images.SetKeyName(55, "Reports.bmp")
        '
        'LeftRebar1
        '
        Me.LeftRebar1.CommandManager = Me.UiCommandManager1
        Me.LeftRebar1.Dock = System.Windows.Forms.DockStyle.Left
        Me.LeftRebar1.Location = New System.Drawing.Point(0, 0)
        Me.LeftRebar1.Name = "LeftRebar1"
        Me.LeftRebar1.Size = New System.Drawing.Size(0, 520)
        '
        'RightRebar1
        '
        Me.RightRebar1.CommandManager = Me.UiCommandManager1
        Me.RightRebar1.Dock = System.Windows.Forms.DockStyle.Right
        Me.RightRebar1.Location = New System.Drawing.Point(981, 0)
        Me.RightRebar1.Name = "RightRebar1"
        Me.RightRebar1.Size = New System.Drawing.Size(0, 520)
        '
        'TopRebar1
        '
        Me.TopRebar1.CommandBars.AddRange(New Janus.Windows.UI.CommandBars.UICommandBar() {Me.UiCmdBarTopMenu})
        Me.TopRebar1.CommandManager = Me.UiCommandManager1
        Me.TopRebar1.Controls.Add(Me.UiCmdBarTopMenu)
        Me.TopRebar1.Dock = System.Windows.Forms.DockStyle.Top
        Me.TopRebar1.Location = New System.Drawing.Point(0, 0)
        Me.TopRebar1.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.TopRebar1.Name = "TopRebar1"
        Me.TopRebar1.Size = New System.Drawing.Size(1004, 26)
        '
        'bbcViewTaskList
        '
        Me.bbcViewTaskList.ImageKey = "Act.UI.ITaskView.ico"
        Me.bbcViewTaskList.Key = "bbcViewTaskList"
        Me.bbcViewTaskList.LargeImageKey = "Act.UI.ITaskView.ico"
        Me.bbcViewTaskList.Name = "bbcViewTaskList"
        Me.bbcViewTaskList.SuperTipSettings.ImageListProvider = Me.bbcViewTaskList
        Me.bbcViewTaskList.Text = "Tasks"
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'UiPanelManager1
        '
        Me.UiPanelManager1.BackColorGradientSplitter = System.Drawing.Color.FromArgb(CType(CType(175, Byte), Integer), CType(CType(175, Byte), Integer), CType(CType(175, Byte), Integer))
        Me.UiPanelManager1.ContainerControl = Me
        Me.UiPanelManager1.DefaultPanelSettings.ActiveCaptionMode = Janus.Windows.UI.Dock.ActiveCaptionMode.WhenFloating
        Me.UiPanelManager1.DefaultPanelSettings.AutoHideButtonVisible = False
        Me.UiPanelManager1.DefaultPanelSettings.CaptionDoubleClickAction = Janus.Windows.UI.Dock.CaptionDoubleClickAction.MaximizeWithinParent
        Me.UiPanelManager1.DefaultPanelSettings.CaptionStyle = Janus.Windows.UI.Dock.PanelCaptionStyle.Dark
        Me.UiPanelManager1.DefaultPanelSettings.CloseButtonVisible = False
        Me.UiPanelManager1.DefaultPanelSettings.DarkCaptionFormatStyle.FontBold = Janus.Windows.UI.TriState.True
        Me.UiPanelManager1.DefaultPanelSettings.DarkCaptionFormatStyle.FontName = "Arial"
        Me.UiPanelManager1.DefaultPanelSettings.DarkCaptionFormatStyle.FontSize = 12.0!
        Me.UiPanelManager1.DefaultPanelSettings.InnerAreaStyle = Janus.Windows.UI.Dock.PanelInnerAreaStyle.UseInheritedColors
        Me.UiPanelManager1.DefaultPanelSettings.TabStateStyles.FormatStyle.BackColor = System.Drawing.Color.White
        Me.UiPanelManager1.DefaultPanelSettings.TabStateStyles.FormatStyle.BackColorGradient = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.UiPanelManager1.DefaultPanelSettings.TabStateStyles.FormatStyle.BackgroundGradientMode = Janus.Windows.UI.BackgroundGradientMode.Vertical
        Me.UiPanelManager1.DefaultPanelSettings.TabStateStyles.FormatStyle.Font = New System.Drawing.Font("Verdana", 9.0!)
        Me.UiPanelManager1.DefaultPanelSettings.TabStateStyles.FormatStyle.FontBold = Janus.Windows.UI.TriState.True
        Me.UiPanelManager1.DefaultPanelSettings.TabStateStyles.HotFormatStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(254, Byte), Integer), CType(CType(186, Byte), Integer), CType(CType(79, Byte), Integer))
        Me.UiPanelManager1.DefaultPanelSettings.TabStateStyles.HotFormatStyle.BackColorGradient = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(158, Byte), Integer))
        Me.UiPanelManager1.DefaultPanelSettings.TabStateStyles.HotFormatStyle.BackgroundGradientMode = Janus.Windows.UI.BackgroundGradientMode.Vertical
        Me.UiPanelManager1.DefaultPanelSettings.TabStateStyles.PressedFormatStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(251, Byte), Integer), CType(CType(140, Byte), Integer), CType(CType(60, Byte), Integer))
        Me.UiPanelManager1.DefaultPanelSettings.TabStateStyles.PressedFormatStyle.BackColorGradient = System.Drawing.Color.FromArgb(CType(CType(254, Byte), Integer), CType(CType(211, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.UiPanelManager1.DefaultPanelSettings.TabStateStyles.PressedFormatStyle.BackgroundGradientMode = Janus.Windows.UI.BackgroundGradientMode.Vertical
        Me.UiPanelManager1.DefaultPanelSettings.TabStateStyles.SelectedFormatStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(63, Byte), Integer))
        Me.UiPanelManager1.DefaultPanelSettings.TabStateStyles.SelectedFormatStyle.BackColorGradient = System.Drawing.Color.FromArgb(CType(CType(254, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(122, Byte), Integer))
        Me.UiPanelManager1.DefaultPanelSettings.TabStateStyles.SelectedFormatStyle.BackgroundGradientMode = Janus.Windows.UI.BackgroundGradientMode.Vertical
        Me.UiPanelManager1.ImageList = Me.imlSmallIcons
        Me.UiPanelManager1.LargeImageList = Me.imlBigIcons
        Me.UiPanelManager1.Office2007ColorScheme = Janus.Windows.UI.Office2007ColorScheme.Custom
        Me.UiPanelManager1.Office2007CustomColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.UiPanelManager1.PanelPadding.Bottom = 0
        Me.UiPanelManager1.PanelPadding.Left = 0
        Me.UiPanelManager1.PanelPadding.Right = 0
        Me.UiPanelManager1.PanelPadding.Top = 0
        Me.UiPanelManager1.UseCompatibleTextRendering = True
        Me.UiPanelManager1.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2007
        Me.uipNavigator.Id = New System.Guid("088ccf74-412f-4eca-ba13-76b81be2e8b9")
        Me.uipNavigator.StaticGroup = True
        Me.uiPanelHome.Id = New System.Guid("cee504f7-4f05-4590-a3e1-200877463df7")
        Me.uipNavigator.Panels.Add(Me.uiPanelHome)
        Me.uiPanelContacts.Id = New System.Guid("356791c5-93c1-4ca2-b4fa-8174d2210b9c")
        Me.uipNavigator.Panels.Add(Me.uiPanelContacts)
        Me.uiPanelGroups.Id = New System.Guid("3ad811d3-6ce5-47a5-9ae7-975bccabb817")
        Me.uipNavigator.Panels.Add(Me.uiPanelGroups)
        Me.uiPanelCompanies.Id = New System.Guid("b7d9008e-6ec7-4d0b-866c-11d856034ba5")
        Me.uipNavigator.Panels.Add(Me.uiPanelCompanies)
        Me.uiPanelOpportunities.Id = New System.Guid("6795a1dd-1d83-4617-9cad-8a0dc22327c8")
        Me.uipNavigator.Panels.Add(Me.uiPanelOpportunities)
        Me.uiPanelTasks.Id = New System.Guid("fc9d471d-52d3-4fed-ac9a-135909aea7d2")
        Me.uipNavigator.Panels.Add(Me.uiPanelTasks)
        Me.uiPanelCalendar.Id = New System.Guid("bfeae79b-11be-47b5-9f86-ad92617bfd27")
        Me.uipNavigator.Panels.Add(Me.uiPanelCalendar)
        Me.uiPanelHistories.Id = New System.Guid("4492e7ec-016a-4f36-a4f5-e395946eb6a2")
        Me.uipNavigator.Panels.Add(Me.uiPanelHistories)
        Me.uiPanelNotes.Id = New System.Guid("65a21447-eea1-406f-8128-a9b0a236d4dd")
        Me.uipNavigator.Panels.Add(Me.uiPanelNotes)
        Me.uiPanelReports.Id = New System.Guid("2f6fe3ae-c505-4d74-b0bb-f5dbc455aef1")
        Me.uipNavigator.Panels.Add(Me.uiPanelReports)
        Me.UiPanelManager1.Panels.Add(Me.uipNavigator)
        Me.UiPanelManager1.BeginPanelInfo()
        Me.UiPanelManager1.AddDockPanelInfo(New System.Guid("088ccf74-412f-4eca-ba13-76b81be2e8b9"), Janus.Windows.UI.Dock.PanelGroupStyle.OutlookNavigator, Janus.Windows.UI.Dock.PanelDockStyle.Left, True, New System.Drawing.Size(203, 660), True)
        Me.UiPanelManager1.AddDockPanelInfo(New System.Guid("cee504f7-4f05-4590-a3e1-200877463df7"), New System.Guid("088ccf74-412f-4eca-ba13-76b81be2e8b9"), 41, True)
        Me.UiPanelManager1.AddDockPanelInfo(New System.Guid("356791c5-93c1-4ca2-b4fa-8174d2210b9c"), New System.Guid("088ccf74-412f-4eca-ba13-76b81be2e8b9"), 41, True)
        Me.UiPanelManager1.AddDockPanelInfo(New System.Guid("3ad811d3-6ce5-47a5-9ae7-975bccabb817"), New System.Guid("088ccf74-412f-4eca-ba13-76b81be2e8b9"), -1, True)
        Me.UiPanelManager1.AddDockPanelInfo(New System.Guid("b7d9008e-6ec7-4d0b-866c-11d856034ba5"), New System.Guid("088ccf74-412f-4eca-ba13-76b81be2e8b9"), -1, True)
        Me.UiPanelManager1.AddDockPanelInfo(New System.Guid("6795a1dd-1d83-4617-9cad-8a0dc22327c8"), New System.Guid("088ccf74-412f-4eca-ba13-76b81be2e8b9"), 41, True)
        Me.UiPanelManager1.AddDockPanelInfo(New System.Guid("fc9d471d-52d3-4fed-ac9a-135909aea7d2"), New System.Guid("088ccf74-412f-4eca-ba13-76b81be2e8b9"), 41, True)
        Me.UiPanelManager1.AddDockPanelInfo(New System.Guid("bfeae79b-11be-47b5-9f86-ad92617bfd27"), New System.Guid("088ccf74-412f-4eca-ba13-76b81be2e8b9"), 41, True)
        Me.UiPanelManager1.AddDockPanelInfo(New System.Guid("4492e7ec-016a-4f36-a4f5-e395946eb6a2"), New System.Guid("088ccf74-412f-4eca-ba13-76b81be2e8b9"), -1, True)
        Me.UiPanelManager1.AddDockPanelInfo(New System.Guid("65a21447-eea1-406f-8128-a9b0a236d4dd"), New System.Guid("088ccf74-412f-4eca-ba13-76b81be2e8b9"), -1, True)
        Me.UiPanelManager1.AddDockPanelInfo(New System.Guid("2f6fe3ae-c505-4d74-b0bb-f5dbc455aef1"), New System.Guid("088ccf74-412f-4eca-ba13-76b81be2e8b9"), -1, True)
        Me.UiPanelManager1.AddFloatingPanelInfo(New System.Guid("088ccf74-412f-4eca-ba13-76b81be2e8b9"), Janus.Windows.UI.Dock.PanelGroupStyle.OutlookNavigator, True, New System.Drawing.Point(1191, 421), New System.Drawing.Size(200, 200), False)
        Me.UiPanelManager1.AddFloatingPanelInfo(New System.Guid("cee504f7-4f05-4590-a3e1-200877463df7"), New System.Guid("088ccf74-412f-4eca-ba13-76b81be2e8b9"), 41, False)
        Me.UiPanelManager1.AddFloatingPanelInfo(New System.Guid("356791c5-93c1-4ca2-b4fa-8174d2210b9c"), New System.Guid("088ccf74-412f-4eca-ba13-76b81be2e8b9"), 41, False)
        Me.UiPanelManager1.AddFloatingPanelInfo(New System.Guid("fc9d471d-52d3-4fed-ac9a-135909aea7d2"), New System.Guid("088ccf74-412f-4eca-ba13-76b81be2e8b9"), 41, False)
        Me.UiPanelManager1.AddFloatingPanelInfo(New System.Guid("bfeae79b-11be-47b5-9f86-ad92617bfd27"), New System.Guid("088ccf74-412f-4eca-ba13-76b81be2e8b9"), 41, False)
        Me.UiPanelManager1.AddFloatingPanelInfo(New System.Guid("6795a1dd-1d83-4617-9cad-8a0dc22327c8"), New System.Guid("088ccf74-412f-4eca-ba13-76b81be2e8b9"), 41, False)
        Me.UiPanelManager1.AddFloatingPanelInfo(New System.Guid("4faa4af0-1c3a-4bb4-ab1a-96664d2dfd51"), Janus.Windows.UI.Dock.PanelGroupStyle.Default, True, New System.Drawing.Point(-1, -1), New System.Drawing.Size(-1, -1), False)
        Me.UiPanelManager1.AddFloatingPanelInfo(New System.Guid("6813ff94-2ed2-4d64-a74d-6711d3b669da"), New System.Drawing.Point(-1, -1), New System.Drawing.Size(-1, -1), False)
        Me.UiPanelManager1.AddFloatingPanelInfo(New System.Guid("e9043e1e-0a58-4bf9-9527-63c0a00bda7b"), New System.Drawing.Point(-1, -1), New System.Drawing.Size(-1, -1), False)
        Me.UiPanelManager1.AddFloatingPanelInfo(New System.Guid("053846f1-1615-4d14-aecb-2f154d367792"), Janus.Windows.UI.Dock.PanelGroupStyle.Default, True, New System.Drawing.Point(-1, -1), New System.Drawing.Size(-1, -1), False)
        Me.UiPanelManager1.AddFloatingPanelInfo(New System.Guid("0737458f-0b94-414f-a86a-2af2cc4a4adc"), New System.Drawing.Point(-1, -1), New System.Drawing.Size(-1, -1), False)
        Me.UiPanelManager1.AddFloatingPanelInfo(New System.Guid("a965e6c2-7956-48dd-aa59-1f12223ef9ce"), New System.Drawing.Point(-1, -1), New System.Drawing.Size(-1, -1), False)
        Me.UiPanelManager1.AddFloatingPanelInfo(New System.Guid("3905a378-da84-4b4b-8519-696c5b94ef29"), Janus.Windows.UI.Dock.PanelGroupStyle.Default, True, New System.Drawing.Point(-1, -1), New System.Drawing.Size(-1, -1), False)
        Me.UiPanelManager1.AddFloatingPanelInfo(New System.Guid("919b0e00-f13c-44c1-aaa1-bb83065bf322"), New System.Drawing.Point(-1, -1), New System.Drawing.Size(-1, -1), False)
        Me.UiPanelManager1.AddFloatingPanelInfo(New System.Guid("9e23df3a-c179-4ba7-9eb9-914ff8170e5c"), New System.Drawing.Point(-1, -1), New System.Drawing.Size(-1, -1), False)
        Me.UiPanelManager1.AddFloatingPanelInfo(New System.Guid("0e5aba41-5b0c-4a82-9ed4-57e42a1d2ea9"), New System.Drawing.Point(-1, -1), New System.Drawing.Size(-1, -1), False)
        Me.UiPanelManager1.AddFloatingPanelInfo(New System.Guid("4492e7ec-016a-4f36-a4f5-e395946eb6a2"), New System.Drawing.Point(-1, -1), New System.Drawing.Size(-1, -1), False)
        Me.UiPanelManager1.AddFloatingPanelInfo(New System.Guid("65a21447-eea1-406f-8128-a9b0a236d4dd"), New System.Drawing.Point(-1, -1), New System.Drawing.Size(-1, -1), False)
        Me.UiPanelManager1.AddFloatingPanelInfo(New System.Guid("3ad811d3-6ce5-47a5-9ae7-975bccabb817"), New System.Drawing.Point(-1, -1), New System.Drawing.Size(-1, -1), False)
        Me.UiPanelManager1.AddFloatingPanelInfo(New System.Guid("b7d9008e-6ec7-4d0b-866c-11d856034ba5"), New System.Drawing.Point(-1, -1), New System.Drawing.Size(-1, -1), False)
        Me.UiPanelManager1.AddFloatingPanelInfo(New System.Guid("2f6fe3ae-c505-4d74-b0bb-f5dbc455aef1"), New System.Drawing.Point(-1, -1), New System.Drawing.Size(-1, -1), False)
        Me.UiPanelManager1.EndPanelInfo()
        '
        'imlSmallIcons
        '
        Me.imlSmallIcons.ImageStream = CType(resources.GetObject("imlSmallIcons.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imlSmallIcons.TransparentColor = System.Drawing.Color.Fuchsia
        Me.imlSmallIcons.Images.SetKeyName(0, "Act.UI.ITaskView.ico")
        Me.imlSmallIcons.Images.SetKeyName(1, "Act.UI.ICalendarView.ico")
        Me.imlSmallIcons.Images.SetKeyName(2, "Act.UI.IOpportunityView.ico")
        Me.imlSmallIcons.Images.SetKeyName(3, "Act.UI.IHome.ico")
        Me.imlSmallIcons.Images.SetKeyName(4, "Act.UI.IContactListView.ico")
        Me.imlSmallIcons.Images.SetKeyName(5, "List16.bmp")
        Me.imlSmallIcons.Images.SetKeyName(6, "Act.Shared.Images.record_history.ico")
        Me.imlSmallIcons.Images.SetKeyName(7, "Act.UI.ICompanyListView.ico")
        Me.imlSmallIcons.Images.SetKeyName(8, "Act.UI.IGroupListView.ico")
        Me.imlSmallIcons.Images.SetKeyName(9, "Act.Shared.Images.note.ico")
        Me.imlSmallIcons.Images.SetKeyName(10, "Reports.bmp")
        '
        'imlBigIcons
        '
        Me.imlBigIcons.ImageStream = CType(resources.GetObject("imlBigIcons.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imlBigIcons.TransparentColor = System.Drawing.Color.Fuchsia
        Me.imlBigIcons.Images.SetKeyName(0, "Act.UI.ICalendarView.ico")
        Me.imlBigIcons.Images.SetKeyName(1, "Act.UI.ITaskView.ico")
        Me.imlBigIcons.Images.SetKeyName(2, "Act.UI.IOpportunityView.ico")
        Me.imlBigIcons.Images.SetKeyName(3, "Act.UI.IHome.ico")
        Me.imlBigIcons.Images.SetKeyName(4, "Act.UI.IContactListView.ico")
        Me.imlBigIcons.Images.SetKeyName(5, "List.bmp")
        Me.imlBigIcons.Images.SetKeyName(6, "Act.Shared.Images.record_history.ico")
        Me.imlBigIcons.Images.SetKeyName(7, "Act.UI.IGroupListView.ico")
        Me.imlBigIcons.Images.SetKeyName(8, "Act.UI.ICompanyListView.ico")
        Me.imlBigIcons.Images.SetKeyName(9, "Act.Shared.Images.note.ico")
        Me.imlBigIcons.Images.SetKeyName(10, "Reports.bmp")
        '
        'uipNavigator
        '
        Me.uipNavigator.AutoHideButtonVisible = Janus.Windows.UI.InheritableBoolean.[False]
        Me.uipNavigator.CloseButtonVisible = Janus.Windows.UI.InheritableBoolean.[False]
        Me.uipNavigator.Enabled = False
        Me.uipNavigator.FloatingLocation = New System.Drawing.Point(1191, 421)
        Me.uipNavigator.GroupStyle = Janus.Windows.UI.Dock.PanelGroupStyle.OutlookNavigator
        Me.uipNavigator.Location = New System.Drawing.Point(0, 26)
        Me.uipNavigator.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.uipNavigator.Name = "uipNavigator"
        Me.uipNavigator.SelectedPanel = Me.uiPanelReports
        Me.uipNavigator.ShowOutlookNavigatorConfigureMenu = False
        Me.uipNavigator.Size = New System.Drawing.Size(203, 660)
        Me.uipNavigator.SplitterSize = 6
        Me.uipNavigator.TabAlignment = Janus.Windows.UI.Dock.TabAlignment.Left
        Me.uipNavigator.TabIndex = 7
        Me.uipNavigator.Visible = False
        '
        'uiPanelHome
        '
        Me.uiPanelHome.ImageKey = "Act.UI.IHome.ico"
        Me.uiPanelHome.InnerContainer = Me.uiPanelHomeContainer
        Me.uiPanelHome.LargeImageKey = "Act.UI.IHome.ico"
        Me.uiPanelHome.Location = New System.Drawing.Point(0, 0)
        Me.uiPanelHome.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.uiPanelHome.Name = "uiPanelHome"
        Me.uiPanelHome.Size = New System.Drawing.Size(199, 302)
        Me.uiPanelHome.TabIndex = 4
        Me.uiPanelHome.Text = "Home"
        '
        'uiPanelHomeContainer
        '
        Me.uiPanelHomeContainer.Location = New System.Drawing.Point(1, 26)
        Me.uiPanelHomeContainer.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.uiPanelHomeContainer.Name = "uiPanelHomeContainer"
        Me.uiPanelHomeContainer.Size = New System.Drawing.Size(197, 276)
        Me.uiPanelHomeContainer.TabIndex = 0
        '
        'uiPanelContacts
        '
        Me.uiPanelContacts.ImageKey = "Act.UI.IContactListView.ico"
        Me.uiPanelContacts.InnerContainer = Me.uiPanelContactListContainer
        Me.uiPanelContacts.LargeImageKey = "Act.UI.IContactListView.ico"
        Me.uiPanelContacts.Location = New System.Drawing.Point(0, 0)
        Me.uiPanelContacts.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.uiPanelContacts.Name = "uiPanelContacts"
        Me.uiPanelContacts.Size = New System.Drawing.Size(199, 302)
        Me.uiPanelContacts.TabIndex = 0
        Me.uiPanelContacts.TabStateStyles.FormatStyle.FontBold = Janus.Windows.UI.TriState.True
        Me.uiPanelContacts.Text = "Contacts"
        '
        'uiPanelContactListContainer
        '
        Me.uiPanelContactListContainer.Location = New System.Drawing.Point(1, 26)
        Me.uiPanelContactListContainer.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.uiPanelContactListContainer.Name = "uiPanelContactListContainer"
        Me.uiPanelContactListContainer.Size = New System.Drawing.Size(197, 276)
        Me.uiPanelContactListContainer.TabIndex = 0
        '
        'uiPanelGroups
        '
        Me.uiPanelGroups.ImageKey = "Act.UI.IGroupListView.ico"
        Me.uiPanelGroups.InnerContainer = Me.uiPanelGroupsContainer
        Me.uiPanelGroups.LargeImageKey = "Act.UI.IGroupListView.ico"
        Me.uiPanelGroups.Location = New System.Drawing.Point(0, 0)
        Me.uiPanelGroups.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.uiPanelGroups.Name = "uiPanelGroups"
        Me.uiPanelGroups.Size = New System.Drawing.Size(199, 302)
        Me.uiPanelGroups.TabIndex = 4
        Me.uiPanelGroups.Text = "Groups"
        '
        'uiPanelGroupsContainer
        '
        Me.uiPanelGroupsContainer.Location = New System.Drawing.Point(1, 26)
        Me.uiPanelGroupsContainer.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.uiPanelGroupsContainer.Name = "uiPanelGroupsContainer"
        Me.uiPanelGroupsContainer.Size = New System.Drawing.Size(197, 276)
        Me.uiPanelGroupsContainer.TabIndex = 0
        '
        'uiPanelCompanies
        '
        Me.uiPanelCompanies.ImageKey = "Act.UI.ICompanyListView.ico"
        Me.uiPanelCompanies.InnerContainer = Me.uiPanelCompaniesContainer
        Me.uiPanelCompanies.LargeImageKey = "Act.UI.ICompanyListView.ico"
        Me.uiPanelCompanies.Location = New System.Drawing.Point(0, 0)
        Me.uiPanelCompanies.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.uiPanelCompanies.Name = "uiPanelCompanies"
        Me.uiPanelCompanies.Size = New System.Drawing.Size(199, 302)
        Me.uiPanelCompanies.TabIndex = 4
        Me.uiPanelCompanies.Text = "Companies"
        '
        'uiPanelCompaniesContainer
        '
        Me.uiPanelCompaniesContainer.Location = New System.Drawing.Point(1, 26)
        Me.uiPanelCompaniesContainer.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.uiPanelCompaniesContainer.Name = "uiPanelCompaniesContainer"
        Me.uiPanelCompaniesContainer.Size = New System.Drawing.Size(197, 276)
        Me.uiPanelCompaniesContainer.TabIndex = 0
        '
        'uiPanelOpportunities
        '
        Me.uiPanelOpportunities.ImageKey = "Act.UI.IOpportunityView.ico"
        Me.uiPanelOpportunities.InnerContainer = Me.uiPanelOpportunityListContainer
        Me.uiPanelOpportunities.LargeImageKey = "Act.UI.IOpportunityView.ico"
        Me.uiPanelOpportunities.Location = New System.Drawing.Point(0, 0)
        Me.uiPanelOpportunities.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.uiPanelOpportunities.Name = "uiPanelOpportunities"
        Me.uiPanelOpportunities.Size = New System.Drawing.Size(199, 302)
        Me.uiPanelOpportunities.TabIndex = 3
        Me.uiPanelOpportunities.Text = "Opportunities"
        '
        'uiPanelOpportunityListContainer
        '
        Me.uiPanelOpportunityListContainer.Location = New System.Drawing.Point(1, 26)
        Me.uiPanelOpportunityListContainer.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.uiPanelOpportunityListContainer.Name = "uiPanelOpportunityListContainer"
        Me.uiPanelOpportunityListContainer.Size = New System.Drawing.Size(197, 276)
        Me.uiPanelOpportunityListContainer.TabIndex = 0
        '
        'uiPanelTasks
        '
        Me.uiPanelTasks.ImageKey = "Act.UI.ITaskView.ico"
        Me.uiPanelTasks.InnerContainer = Me.uiPanelViewsContainer
        Me.uiPanelTasks.LargeImageKey = "Act.UI.ITaskView.ico"
        Me.uiPanelTasks.Location = New System.Drawing.Point(0, 0)
        Me.uiPanelTasks.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.uiPanelTasks.Name = "uiPanelTasks"
        Me.uiPanelTasks.Size = New System.Drawing.Size(199, 302)
        Me.uiPanelTasks.TabIndex = 1
        Me.uiPanelTasks.Text = "Activities"
        '
        'uiPanelViewsContainer
        '
        Me.uiPanelViewsContainer.Location = New System.Drawing.Point(1, 26)
        Me.uiPanelViewsContainer.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.uiPanelViewsContainer.Name = "uiPanelViewsContainer"
        Me.uiPanelViewsContainer.Size = New System.Drawing.Size(197, 276)
        Me.uiPanelViewsContainer.TabIndex = 0
        '
        'uiPanelCalendar
        '
        Me.uiPanelCalendar.ImageKey = "Act.UI.ICalendarView.ico"
        Me.uiPanelCalendar.InnerContainer = Me.uiPanelCalendarContainer
        Me.uiPanelCalendar.LargeImageKey = "Act.UI.ICalendarView.ico"
        Me.uiPanelCalendar.Location = New System.Drawing.Point(0, 0)
        Me.uiPanelCalendar.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.uiPanelCalendar.Name = "uiPanelCalendar"
        Me.uiPanelCalendar.Size = New System.Drawing.Size(199, 302)
        Me.uiPanelCalendar.TabIndex = 2
        Me.uiPanelCalendar.Text = "Calendar"
        '
        'uiPanelCalendarContainer
        '
        Me.uiPanelCalendarContainer.Location = New System.Drawing.Point(1, 26)
        Me.uiPanelCalendarContainer.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.uiPanelCalendarContainer.Name = "uiPanelCalendarContainer"
        Me.uiPanelCalendarContainer.Size = New System.Drawing.Size(197, 276)
        Me.uiPanelCalendarContainer.TabIndex = 0
        '
        'uiPanelHistories
        '
        Me.uiPanelHistories.ImageKey = "Act.Shared.Images.record_history.ico"
        Me.uiPanelHistories.InnerContainer = Me.uiPanelHistoryContainer
        Me.uiPanelHistories.LargeImageKey = "Act.Shared.Images.record_history.ico"
        Me.uiPanelHistories.Location = New System.Drawing.Point(0, 0)
        Me.uiPanelHistories.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.uiPanelHistories.Name = "uiPanelHistories"
        Me.uiPanelHistories.Size = New System.Drawing.Size(199, 302)
        Me.uiPanelHistories.TabIndex = 4
        Me.uiPanelHistories.Text = "Histories"
        '
        'uiPanelHistoryContainer
        '
        Me.uiPanelHistoryContainer.Location = New System.Drawing.Point(1, 26)
        Me.uiPanelHistoryContainer.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.uiPanelHistoryContainer.Name = "uiPanelHistoryContainer"
        Me.uiPanelHistoryContainer.Size = New System.Drawing.Size(197, 276)
        Me.uiPanelHistoryContainer.TabIndex = 0
        '
        'uiPanelNotes
        '
        Me.uiPanelNotes.ImageKey = "Act.Shared.Images.note.ico"
        Me.uiPanelNotes.InnerContainer = Me.uiPanelNotesContainer
        Me.uiPanelNotes.LargeImageKey = "Act.Shared.Images.note.ico"
        Me.uiPanelNotes.Location = New System.Drawing.Point(0, 0)
        Me.uiPanelNotes.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.uiPanelNotes.Name = "uiPanelNotes"
        Me.uiPanelNotes.Size = New System.Drawing.Size(199, 302)
        Me.uiPanelNotes.TabIndex = 4
        Me.uiPanelNotes.Text = "Notes"
        '
        'uiPanelNotesContainer
        '
        Me.uiPanelNotesContainer.Location = New System.Drawing.Point(1, 26)
        Me.uiPanelNotesContainer.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.uiPanelNotesContainer.Name = "uiPanelNotesContainer"
        Me.uiPanelNotesContainer.Size = New System.Drawing.Size(197, 276)
        Me.uiPanelNotesContainer.TabIndex = 0
        '
        'uiPanelReports
        '
        Me.uiPanelReports.ImageKey = "Reports.bmp"
        Me.uiPanelReports.InnerContainer = Me.uiPanelReportsContainer
        Me.uiPanelReports.LargeImageKey = "Reports.bmp"
        Me.uiPanelReports.Location = New System.Drawing.Point(0, 0)
        Me.uiPanelReports.Name = "uiPanelReports"
        Me.uiPanelReports.Size = New System.Drawing.Size(199, 302)
        Me.uiPanelReports.TabIndex = 4
        Me.uiPanelReports.Text = "Reports"
        '
        'uiPanelReportsContainer
        '
        Me.uiPanelReportsContainer.Location = New System.Drawing.Point(1, 26)
        Me.uiPanelReportsContainer.Name = "uiPanelReportsContainer"
        Me.uiPanelReportsContainer.Size = New System.Drawing.Size(197, 276)
        Me.uiPanelReportsContainer.TabIndex = 0
        '
        'ImageListPnlSmall
        '
        Me.ImageListPnlSmall.ImageStream = CType(resources.GetObject("ImageListPnlSmall.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageListPnlSmall.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageListPnlSmall.Images.SetKeyName(0, "")
        Me.ImageListPnlSmall.Images.SetKeyName(1, "")
        '
        'ImageListPnlLarge
        '
        Me.ImageListPnlLarge.ImageStream = CType(resources.GetObject("ImageListPnlLarge.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageListPnlLarge.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageListPnlLarge.Images.SetKeyName(0, "")
        Me.ImageListPnlLarge.Images.SetKeyName(1, "")
        '
        'tmrAlarm
        '
        Me.tmrAlarm.Enabled = True
        Me.tmrAlarm.Interval = 10000
        '
        'UiStatusBar1
        '
        Me.UiStatusBar1.Location = New System.Drawing.Point(0, 686)
        Me.UiStatusBar1.Name = "UiStatusBar1"
        Me.UiStatusBar1.Office2007ColorScheme = Janus.Windows.UI.Office2007ColorScheme.Custom
        Me.UiStatusBar1.Office2007CustomColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.UiStatusBar1.Size = New System.Drawing.Size(1004, 16)
        Me.UiStatusBar1.TabIndex = 8
        Me.UiStatusBar1.VisualStyle = Janus.Windows.UI.VisualStyle.Office2007
        '
        'frmSidekick
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1004, 702)
        Me.Controls.Add(Me.pnlViewContainer)
        Me.Controls.Add(Me.uipNavigator)
        Me.Controls.Add(Me.UiStatusBar1)
        Me.Controls.Add(Me.TopRebar1)
        Me.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Name = "frmSidekick"
        Me.Text = "frmApplication"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.pnlViewContainer.ResumeLayout(False)
        Me.pnlWelcome.ResumeLayout(False)
        Me.pnlDatabaseList.ResumeLayout(False)
        Me.pnlDatabaseList.PerformLayout()
        CType(Me.UiCommandManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BottomRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UiCmdBarTopMenu, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LeftRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RightRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TopRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TopRebar1.ResumeLayout(False)
        CType(Me.UiPanelManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uipNavigator, System.ComponentModel.ISupportInitialize).EndInit()
        Me.uipNavigator.ResumeLayout(False)
        CType(Me.uiPanelHome, System.ComponentModel.ISupportInitialize).EndInit()
        Me.uiPanelHome.ResumeLayout(False)
        CType(Me.uiPanelContacts, System.ComponentModel.ISupportInitialize).EndInit()
        Me.uiPanelContacts.ResumeLayout(False)
        CType(Me.uiPanelGroups, System.ComponentModel.ISupportInitialize).EndInit()
        Me.uiPanelGroups.ResumeLayout(False)
        CType(Me.uiPanelCompanies, System.ComponentModel.ISupportInitialize).EndInit()
        Me.uiPanelCompanies.ResumeLayout(False)
        CType(Me.uiPanelOpportunities, System.ComponentModel.ISupportInitialize).EndInit()
        Me.uiPanelOpportunities.ResumeLayout(False)
        CType(Me.uiPanelTasks, System.ComponentModel.ISupportInitialize).EndInit()
        Me.uiPanelTasks.ResumeLayout(False)
        CType(Me.uiPanelCalendar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.uiPanelCalendar.ResumeLayout(False)
        CType(Me.uiPanelHistories, System.ComponentModel.ISupportInitialize).EndInit()
        Me.uiPanelHistories.ResumeLayout(False)
        CType(Me.uiPanelNotes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.uiPanelNotes.ResumeLayout(False)
        CType(Me.uiPanelReports, System.ComponentModel.ISupportInitialize).EndInit()
        Me.uiPanelReports.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
