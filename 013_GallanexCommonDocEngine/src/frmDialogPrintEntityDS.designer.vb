Partial Class frmDialogPrintEntityDS
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDialogPrintEntityDS))
        Dim GridExReports_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Me.txtDocumentname = New System.Windows.Forms.TextBox()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.lblCounter = New System.Windows.Forms.Label()
        Me.imgButtons = New System.Windows.Forms.ImageList(Me.components)
        Me.PdfViewer1 = New DevExpress.XtraPdfViewer.PdfViewer()
        Me.RibbonControl1 = New DevExpress.XtraBars.Ribbon.RibbonControl()
        Me.StyleControlWhite = New DevExpress.XtraBars.BarAndDockingController(Me.components)
        Me.PdfFileOpenBarItem1 = New DevExpress.XtraPdfViewer.Bars.PdfFileOpenBarItem()
        Me.PdfFileSaveAsBarItem1 = New DevExpress.XtraPdfViewer.Bars.PdfFileSaveAsBarItem()
        Me.PdfFilePrintBarItem1 = New DevExpress.XtraPdfViewer.Bars.PdfFilePrintBarItem()
        Me.PdfFindTextBarItem1 = New DevExpress.XtraPdfViewer.Bars.PdfFindTextBarItem()
        Me.PdfPreviousPageBarItem1 = New DevExpress.XtraPdfViewer.Bars.PdfPreviousPageBarItem()
        Me.PdfNextPageBarItem1 = New DevExpress.XtraPdfViewer.Bars.PdfNextPageBarItem()
        Me.PdfSetPageNumberBarItem1 = New DevExpress.XtraPdfViewer.Bars.PdfSetPageNumberBarItem()
        Me.RepositoryItemPageNumberEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemPageNumberEdit()
        Me.PdfZoomOutBarItem1 = New DevExpress.XtraPdfViewer.Bars.PdfZoomOutBarItem()
        Me.PdfZoomInBarItem1 = New DevExpress.XtraPdfViewer.Bars.PdfZoomInBarItem()
        Me.PdfExactZoomListBarSubItem1 = New DevExpress.XtraPdfViewer.Bars.PdfExactZoomListBarSubItem()
        Me.PdfZoom10CheckItem1 = New DevExpress.XtraPdfViewer.Bars.PdfZoom10CheckItem()
        Me.PdfZoom25CheckItem1 = New DevExpress.XtraPdfViewer.Bars.PdfZoom25CheckItem()
        Me.PdfZoom50CheckItem1 = New DevExpress.XtraPdfViewer.Bars.PdfZoom50CheckItem()
        Me.PdfZoom75CheckItem1 = New DevExpress.XtraPdfViewer.Bars.PdfZoom75CheckItem()
        Me.PdfZoom100CheckItem1 = New DevExpress.XtraPdfViewer.Bars.PdfZoom100CheckItem()
        Me.PdfZoom125CheckItem1 = New DevExpress.XtraPdfViewer.Bars.PdfZoom125CheckItem()
        Me.PdfZoom150CheckItem1 = New DevExpress.XtraPdfViewer.Bars.PdfZoom150CheckItem()
        Me.PdfZoom200CheckItem1 = New DevExpress.XtraPdfViewer.Bars.PdfZoom200CheckItem()
        Me.PdfZoom400CheckItem1 = New DevExpress.XtraPdfViewer.Bars.PdfZoom400CheckItem()
        Me.PdfZoom500CheckItem1 = New DevExpress.XtraPdfViewer.Bars.PdfZoom500CheckItem()
        Me.PdfSetActualSizeZoomModeCheckItem1 = New DevExpress.XtraPdfViewer.Bars.PdfSetActualSizeZoomModeCheckItem()
        Me.PdfSetPageLevelZoomModeCheckItem1 = New DevExpress.XtraPdfViewer.Bars.PdfSetPageLevelZoomModeCheckItem()
        Me.PdfSetFitWidthZoomModeCheckItem1 = New DevExpress.XtraPdfViewer.Bars.PdfSetFitWidthZoomModeCheckItem()
        Me.PdfSetFitVisibleZoomModeCheckItem1 = New DevExpress.XtraPdfViewer.Bars.PdfSetFitVisibleZoomModeCheckItem()
        Me.bbAttachPDFs = New DevExpress.XtraBars.BarButtonItem()
        Me.bbEmailAsBody = New DevExpress.XtraBars.BarButtonItem()
        Me.bbEmailAsAttachment = New DevExpress.XtraBars.BarButtonItem()
        Me.DropDownEmail = New DevExpress.XtraBars.PopupMenu(Me.components)
        Me.bbsubEmailAsPDFAttachment = New DevExpress.XtraBars.BarButtonItem()
        Me.bbsubEmailAsEXCELAttachment = New DevExpress.XtraBars.BarButtonItem()
        Me.bbsubEmailBodyText = New DevExpress.XtraBars.BarButtonItem()
        Me.bbsubEmailAsBody = New DevExpress.XtraBars.BarButtonItem()
        Me.bbSendViaDocuSign = New DevExpress.XtraBars.BarButtonItem()
        Me.bbClose = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonOptions = New DevExpress.XtraBars.BarButtonItem()
        Me.BarListItem1 = New DevExpress.XtraBars.BarListItem()
        Me.BarCheckItem1 = New DevExpress.XtraBars.BarCheckItem()
        Me.BarEditItem1 = New DevExpress.XtraBars.BarEditItem()
        Me.BarEditItem2 = New DevExpress.XtraBars.BarEditItem()
        Me.RepositoryItemCheckedComboBoxEdit2 = New DevExpress.XtraEditors.Repository.RepositoryItemCheckedComboBoxEdit()
        Me.bbAttachDOC = New DevExpress.XtraBars.BarButtonItem()
        Me.bbAttachPDF = New DevExpress.XtraBars.BarButtonItem()
        Me.DropDownAttach = New DevExpress.XtraBars.PopupMenu(Me.components)
        Me.bbsubAttachAsPDF = New DevExpress.XtraBars.BarButtonItem()
        Me.bbsubAttachAsDOC = New DevExpress.XtraBars.BarStaticItem()
        Me.bbsubAttachAsRTF = New DevExpress.XtraBars.BarButtonItem()
        Me.bbsubAttachAsTEMPLATE = New DevExpress.XtraBars.BarButtonItem()
        Me.BarSubItem1 = New DevExpress.XtraBars.BarSubItem()
        Me.BarEditItem3 = New DevExpress.XtraBars.BarEditItem()
        Me.RepositoryItemTextEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemTextEdit()
        Me.BarButtonEditTemplate = New DevExpress.XtraBars.BarButtonItem()
        Me.bbRefresh = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem1 = New DevExpress.XtraBars.BarButtonItem()
        Me.bbShowCodesss = New DevExpress.XtraBars.BarCheckItem()
        Me.bbCurrentRecord = New DevExpress.XtraBars.BarCheckItem()
        Me.BarButtonItem2 = New DevExpress.XtraBars.BarButtonItem()
        Me.GalleryDropDown1 = New DevExpress.XtraBars.Ribbon.GalleryDropDown(Me.components)
        Me.BarToggleSwitchItem1 = New DevExpress.XtraBars.BarToggleSwitchItem()
        Me.bbShowCodes = New DevExpress.XtraBars.BarToggleSwitchItem()
        Me.bbCurrentRecordOnly = New DevExpress.XtraBars.BarToggleSwitchItem()
        Me.bbNew = New DevExpress.XtraBars.BarButtonItem()
        Me.bbDelete = New DevExpress.XtraBars.BarButtonItem()
        Me.RibbonMiniToolbar1 = New DevExpress.XtraBars.Ribbon.RibbonMiniToolbar(Me.components)
        Me.PdfRibbonPage1 = New DevExpress.XtraPdfViewer.Bars.PdfRibbonPage()
        Me.PdfFileRibbonPageGroup1 = New DevExpress.XtraPdfViewer.Bars.PdfFileRibbonPageGroup()
        Me.RibbonPageGroup3 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.PdfNavigationRibbonPageGroup1 = New DevExpress.XtraPdfViewer.Bars.PdfNavigationRibbonPageGroup()
        Me.PdfZoomRibbonPageGroup1 = New DevExpress.XtraPdfViewer.Bars.PdfZoomRibbonPageGroup()
        Me.RibbonPageGroup1 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.RibbonPageGroup2 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.RepositoryItemCheckedComboBoxEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemCheckedComboBoxEdit()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.pnlReports = New System.Windows.Forms.Panel()
        Me.pnlCampaignFill = New System.Windows.Forms.Panel()
        Me.pnlCampaignLeft = New Gallanex.Common.Classes.CustomControls.PanelRoundedGallanex()
        Me.pnlReportFilter = New Janus.Windows.UI.Dock.UIPanelInnerContainer()
        Me.pnlAlertRight = New System.Windows.Forms.Panel()
        Me.PanelRoundedGallanex1 = New Gallanex.Common.Classes.CustomControls.PanelRoundedGallanex()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.uiLstTemplates = New System.Windows.Forms.ListBox()
        Me.pnlAddExisting = New System.Windows.Forms.Panel()
        Me.uiBtnAddTemplate = New DevExpress.XtraEditors.DropDownButton()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.GridExReports = New Janus.Windows.GridEX.GridEX()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.uiLstTemplatesAct = New System.Windows.Forms.ListBox()
        Me.uiLstReports = New System.Windows.Forms.ListBox()
        Me.ChkUseOlder = New DevExpress.XtraEditors.CheckEdit()
        Me.pnlDocname = New System.Windows.Forms.Panel()
        Me.pnlEntities = New System.Windows.Forms.Panel()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lstOppsContacts = New System.Windows.Forms.CheckedListBox()
        Me.lstOpps = New System.Windows.Forms.CheckedListBox()
        Me.lstGroups = New System.Windows.Forms.CheckedListBox()
        Me.lstCompanies = New System.Windows.Forms.CheckedListBox()
        Me.lstContacts = New System.Windows.Forms.CheckedListBox()
        Me.PdfBarController1 = New DevExpress.XtraPdfViewer.Bars.PdfBarController(Me.components)
        Me.PdfExactZoomListBarSubItem2 = New DevExpress.XtraPdfViewer.Bars.PdfExactZoomListBarSubItem()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.PdfExactZoomListBarSubItem3 = New DevExpress.XtraPdfViewer.Bars.PdfExactZoomListBarSubItem()
        Me.PdfExactZoomListBarSubItem4 = New DevExpress.XtraPdfViewer.Bars.PdfExactZoomListBarSubItem()
        Me.BarButtonItem3 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem4 = New DevExpress.XtraBars.BarButtonItem()
        CType(Me.RibbonControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StyleControlWhite, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemPageNumberEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DropDownEmail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemCheckedComboBoxEdit2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DropDownAttach, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemTextEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GalleryDropDown1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemCheckedComboBoxEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.pnlReports.SuspendLayout()
        Me.pnlCampaignFill.SuspendLayout()
        Me.pnlCampaignLeft.SuspendLayout()
        Me.pnlAlertRight.SuspendLayout()
        Me.PanelRoundedGallanex1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.pnlAddExisting.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        CType(Me.GridExReports, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage3.SuspendLayout()
        CType(Me.ChkUseOlder.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlDocname.SuspendLayout()
        Me.pnlEntities.SuspendLayout()
        CType(Me.PdfBarController1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txtDocumentname
        '
        Me.txtDocumentname.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDocumentname.Location = New System.Drawing.Point(106, 3)
        Me.txtDocumentname.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.txtDocumentname.Name = "txtDocumentname"
        Me.txtDocumentname.Size = New System.Drawing.Size(234, 23)
        Me.txtDocumentname.TabIndex = 1
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "tb_Word.png")
        Me.ImageList1.Images.SetKeyName(1, "tb12_Report_16x16.png")
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'lblCounter
        '
        Me.lblCounter.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblCounter.AutoSize = True
        Me.lblCounter.BackColor = System.Drawing.Color.Transparent
        Me.lblCounter.ForeColor = System.Drawing.SystemColors.ButtonShadow
        Me.lblCounter.Location = New System.Drawing.Point(1079, 19)
        Me.lblCounter.Name = "lblCounter"
        Me.lblCounter.Size = New System.Drawing.Size(59, 13)
        Me.lblCounter.TabIndex = 152
        Me.lblCounter.Text = "Row 1 of 1"
        Me.lblCounter.Visible = False
        '
        'imgButtons
        '
        Me.imgButtons.ImageStream = CType(resources.GetObject("imgButtons.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgButtons.TransparentColor = System.Drawing.Color.Magenta
        Me.imgButtons.Images.SetKeyName(0, "tb_New.png")
        Me.imgButtons.Images.SetKeyName(1, "tb_Edit.png")
        Me.imgButtons.Images.SetKeyName(2, "tb_Delete.png")
        Me.imgButtons.Images.SetKeyName(3, "tb_Duplicate.png")
        Me.imgButtons.Images.SetKeyName(4, "tb_checkMark.png")
        Me.imgButtons.Images.SetKeyName(5, "tb_lock_go.png")
        Me.imgButtons.Images.SetKeyName(6, "tb_Pivot.png")
        Me.imgButtons.Images.SetKeyName(7, "tb_Chart.png")
        Me.imgButtons.Images.SetKeyName(8, "cog.png")
        '
        'PdfViewer1
        '
        Me.PdfViewer1.Appearance.BackColor = System.Drawing.Color.White
        Me.PdfViewer1.Appearance.Options.UseBackColor = True
        Me.PdfViewer1.DetachStreamAfterLoadComplete = True
        Me.PdfViewer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PdfViewer1.Location = New System.Drawing.Point(3, 84)
        Me.PdfViewer1.LookAndFeel.SkinName = "Office 2016 Colorful"
        Me.PdfViewer1.LookAndFeel.UseDefaultLookAndFeel = False
        Me.PdfViewer1.MenuManager = Me.RibbonControl1
        Me.PdfViewer1.Name = "PdfViewer1"
        Me.PdfViewer1.NavigationPaneInitialSelectedPage = DevExpress.XtraPdfViewer.PdfNavigationPanePage.Thumbnails
        Me.PdfViewer1.NavigationPaneInitialVisibility = DevExpress.XtraPdfViewer.PdfNavigationPaneVisibility.Hidden
        Me.PdfViewer1.NavigationPanePageVisibility = DevExpress.XtraPdfViewer.PdfNavigationPanePageVisibility.None
        Me.PdfViewer1.Size = New System.Drawing.Size(962, 471)
        Me.PdfViewer1.TabIndex = 173
        Me.PdfViewer1.ZoomMode = DevExpress.XtraPdfViewer.PdfZoomMode.PageLevel
        '
        'RibbonControl1
        '
        Me.RibbonControl1.AllowMdiChildButtons = False
        Me.RibbonControl1.AllowMinimizeRibbon = False
        Me.RibbonControl1.ApplicationButtonDropDownControl = Me.txtDocumentname
        Me.RibbonControl1.Controller = Me.StyleControlWhite
        Me.RibbonControl1.DrawGroupCaptions = DevExpress.Utils.DefaultBoolean.[False]
        Me.RibbonControl1.ExpandCollapseItem.Id = 0
        Me.RibbonControl1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.RibbonControl1.ExpandCollapseItem, Me.RibbonControl1.SearchEditItem, Me.PdfFileOpenBarItem1, Me.PdfFileSaveAsBarItem1, Me.PdfFilePrintBarItem1, Me.PdfFindTextBarItem1, Me.PdfPreviousPageBarItem1, Me.PdfNextPageBarItem1, Me.PdfSetPageNumberBarItem1, Me.PdfZoomOutBarItem1, Me.PdfZoomInBarItem1, Me.PdfExactZoomListBarSubItem1, Me.PdfZoom10CheckItem1, Me.PdfZoom25CheckItem1, Me.PdfZoom50CheckItem1, Me.PdfZoom75CheckItem1, Me.PdfZoom100CheckItem1, Me.PdfZoom125CheckItem1, Me.PdfZoom150CheckItem1, Me.PdfZoom200CheckItem1, Me.PdfZoom400CheckItem1, Me.PdfZoom500CheckItem1, Me.PdfSetActualSizeZoomModeCheckItem1, Me.PdfSetPageLevelZoomModeCheckItem1, Me.PdfSetFitWidthZoomModeCheckItem1, Me.PdfSetFitVisibleZoomModeCheckItem1, Me.bbAttachPDFs, Me.bbEmailAsBody, Me.bbEmailAsAttachment, Me.bbSendViaDocuSign, Me.bbClose, Me.BarButtonOptions, Me.BarListItem1, Me.BarCheckItem1, Me.BarEditItem1, Me.BarEditItem2, Me.bbAttachDOC, Me.bbAttachPDF, Me.BarSubItem1, Me.bbsubAttachAsPDF, Me.bbsubAttachAsDOC, Me.BarEditItem3, Me.bbsubAttachAsRTF, Me.bbsubAttachAsTEMPLATE, Me.bbsubEmailAsPDFAttachment, Me.bbsubEmailAsEXCELAttachment, Me.bbsubEmailAsBody, Me.bbsubEmailBodyText, Me.BarButtonEditTemplate, Me.bbRefresh, Me.BarButtonItem1, Me.bbShowCodesss, Me.bbCurrentRecord, Me.BarButtonItem2, Me.BarToggleSwitchItem1, Me.bbShowCodes, Me.bbCurrentRecordOnly, Me.bbNew, Me.bbDelete})
        Me.RibbonControl1.Location = New System.Drawing.Point(0, 0)
        Me.RibbonControl1.MaxItemId = 66
        Me.RibbonControl1.MiniToolbars.Add(Me.RibbonMiniToolbar1)
        Me.RibbonControl1.Name = "RibbonControl1"
        Me.RibbonControl1.OptionsPageCategories.ShowCaptions = False
        Me.RibbonControl1.Pages.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPage() {Me.PdfRibbonPage1})
        Me.RibbonControl1.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemPageNumberEdit1, Me.RepositoryItemCheckedComboBoxEdit1, Me.RepositoryItemCheckedComboBoxEdit2, Me.RepositoryItemTextEdit1})
        Me.RibbonControl1.ShowApplicationButton = DevExpress.Utils.DefaultBoolean.[False]
        Me.RibbonControl1.ShowDisplayOptionsMenuButton = DevExpress.Utils.DefaultBoolean.[False]
        Me.RibbonControl1.ShowExpandCollapseButton = DevExpress.Utils.DefaultBoolean.[False]
        Me.RibbonControl1.ShowPageHeadersMode = DevExpress.XtraBars.Ribbon.ShowPageHeadersMode.Show
        Me.RibbonControl1.ShowQatLocationSelector = False
        Me.RibbonControl1.ShowToolbarCustomizeItem = False
        Me.RibbonControl1.Size = New System.Drawing.Size(1313, 79)
        Me.RibbonControl1.Toolbar.ShowCustomizeItem = False
        Me.RibbonControl1.ToolbarLocation = DevExpress.XtraBars.Ribbon.RibbonQuickAccessToolbarLocation.Hidden
        '
        'StyleControlWhite
        '
        Me.StyleControlWhite.LookAndFeel.SkinName = "Office 2019 White"
        Me.StyleControlWhite.LookAndFeel.UseDefaultLookAndFeel = False
        Me.StyleControlWhite.PropertiesBar.AllowLinkLighting = False
        '
        'PdfFileOpenBarItem1
        '
        Me.PdfFileOpenBarItem1.Id = 1
        Me.PdfFileOpenBarItem1.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys))
        Me.PdfFileOpenBarItem1.Name = "PdfFileOpenBarItem1"
        '
        'PdfFileSaveAsBarItem1
        '
        Me.PdfFileSaveAsBarItem1.Id = 2
        Me.PdfFileSaveAsBarItem1.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys))
        Me.PdfFileSaveAsBarItem1.Name = "PdfFileSaveAsBarItem1"
        '
        'PdfFilePrintBarItem1
        '
        Me.PdfFilePrintBarItem1.Id = 3
        Me.PdfFilePrintBarItem1.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys))
        Me.PdfFilePrintBarItem1.Name = "PdfFilePrintBarItem1"
        '
        'PdfFindTextBarItem1
        '
        Me.PdfFindTextBarItem1.Id = 4
        Me.PdfFindTextBarItem1.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F), System.Windows.Forms.Keys))
        Me.PdfFindTextBarItem1.Name = "PdfFindTextBarItem1"
        '
        'PdfPreviousPageBarItem1
        '
        Me.PdfPreviousPageBarItem1.Id = 5
        Me.PdfPreviousPageBarItem1.Name = "PdfPreviousPageBarItem1"
        '
        'PdfNextPageBarItem1
        '
        Me.PdfNextPageBarItem1.Id = 6
        Me.PdfNextPageBarItem1.Name = "PdfNextPageBarItem1"
        '
        'PdfSetPageNumberBarItem1
        '
        Me.PdfSetPageNumberBarItem1.Edit = Me.RepositoryItemPageNumberEdit1
        Me.PdfSetPageNumberBarItem1.EditValue = 0
        Me.PdfSetPageNumberBarItem1.Id = 7
        Me.PdfSetPageNumberBarItem1.Name = "PdfSetPageNumberBarItem1"
        '
        'RepositoryItemPageNumberEdit1
        '
        Me.RepositoryItemPageNumberEdit1.AutoHeight = False
        Me.RepositoryItemPageNumberEdit1.Mask.EditMask = "########;"
        Me.RepositoryItemPageNumberEdit1.Name = "RepositoryItemPageNumberEdit1"
        '
        'PdfZoomOutBarItem1
        '
        Me.PdfZoomOutBarItem1.Id = 8
        Me.PdfZoomOutBarItem1.Name = "PdfZoomOutBarItem1"
        '
        'PdfZoomInBarItem1
        '
        Me.PdfZoomInBarItem1.Id = 9
        Me.PdfZoomInBarItem1.Name = "PdfZoomInBarItem1"
        '
        'PdfExactZoomListBarSubItem1
        '
        Me.PdfExactZoomListBarSubItem1.Id = 10
        Me.PdfExactZoomListBarSubItem1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.PdfZoom10CheckItem1, True), New DevExpress.XtraBars.LinkPersistInfo(Me.PdfZoom25CheckItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.PdfZoom50CheckItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.PdfZoom75CheckItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.PdfZoom100CheckItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.PdfZoom125CheckItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.PdfZoom150CheckItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.PdfZoom200CheckItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.PdfZoom400CheckItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.PdfZoom500CheckItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.PdfSetActualSizeZoomModeCheckItem1, True), New DevExpress.XtraBars.LinkPersistInfo(Me.PdfSetPageLevelZoomModeCheckItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.PdfSetFitWidthZoomModeCheckItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.PdfSetFitVisibleZoomModeCheckItem1)})
        Me.PdfExactZoomListBarSubItem1.Name = "PdfExactZoomListBarSubItem1"
        Me.PdfExactZoomListBarSubItem1.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        Me.PdfExactZoomListBarSubItem1.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'PdfZoom10CheckItem1
        '
        Me.PdfZoom10CheckItem1.Id = 11
        Me.PdfZoom10CheckItem1.Name = "PdfZoom10CheckItem1"
        '
        'PdfZoom25CheckItem1
        '
        Me.PdfZoom25CheckItem1.Id = 12
        Me.PdfZoom25CheckItem1.Name = "PdfZoom25CheckItem1"
        '
        'PdfZoom50CheckItem1
        '
        Me.PdfZoom50CheckItem1.Id = 13
        Me.PdfZoom50CheckItem1.Name = "PdfZoom50CheckItem1"
        '
        'PdfZoom75CheckItem1
        '
        Me.PdfZoom75CheckItem1.Id = 14
        Me.PdfZoom75CheckItem1.Name = "PdfZoom75CheckItem1"
        '
        'PdfZoom100CheckItem1
        '
        Me.PdfZoom100CheckItem1.Id = 15
        Me.PdfZoom100CheckItem1.Name = "PdfZoom100CheckItem1"
        '
        'PdfZoom125CheckItem1
        '
        Me.PdfZoom125CheckItem1.Id = 16
        Me.PdfZoom125CheckItem1.Name = "PdfZoom125CheckItem1"
        '
        'PdfZoom150CheckItem1
        '
        Me.PdfZoom150CheckItem1.Id = 17
        Me.PdfZoom150CheckItem1.Name = "PdfZoom150CheckItem1"
        '
        'PdfZoom200CheckItem1
        '
        Me.PdfZoom200CheckItem1.Id = 18
        Me.PdfZoom200CheckItem1.Name = "PdfZoom200CheckItem1"
        '
        'PdfZoom400CheckItem1
        '
        Me.PdfZoom400CheckItem1.Id = 19
        Me.PdfZoom400CheckItem1.Name = "PdfZoom400CheckItem1"
        '
        'PdfZoom500CheckItem1
        '
        Me.PdfZoom500CheckItem1.Id = 20
        Me.PdfZoom500CheckItem1.Name = "PdfZoom500CheckItem1"
        '
        'PdfSetActualSizeZoomModeCheckItem1
        '
        Me.PdfSetActualSizeZoomModeCheckItem1.Id = 21
        Me.PdfSetActualSizeZoomModeCheckItem1.Name = "PdfSetActualSizeZoomModeCheckItem1"
        '
        'PdfSetPageLevelZoomModeCheckItem1
        '
        Me.PdfSetPageLevelZoomModeCheckItem1.Id = 22
        Me.PdfSetPageLevelZoomModeCheckItem1.Name = "PdfSetPageLevelZoomModeCheckItem1"
        '
        'PdfSetFitWidthZoomModeCheckItem1
        '
        Me.PdfSetFitWidthZoomModeCheckItem1.Id = 23
        Me.PdfSetFitWidthZoomModeCheckItem1.Name = "PdfSetFitWidthZoomModeCheckItem1"
        '
        'PdfSetFitVisibleZoomModeCheckItem1
        '
        Me.PdfSetFitVisibleZoomModeCheckItem1.Id = 24
        Me.PdfSetFitVisibleZoomModeCheckItem1.Name = "PdfSetFitVisibleZoomModeCheckItem1"
        '
        'bbAttachPDFs
        '
        Me.bbAttachPDFs.Caption = "Attach as PDF"
        Me.bbAttachPDFs.Id = 25
        Me.bbAttachPDFs.ImageOptions.Image = CType(resources.GetObject("bbAttachPDFs.ImageOptions.Image"), System.Drawing.Image)
        Me.bbAttachPDFs.ImageOptions.LargeImage = CType(resources.GetObject("bbAttachPDFs.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.bbAttachPDFs.Name = "bbAttachPDFs"
        '
        'bbEmailAsBody
        '
        Me.bbEmailAsBody.Caption = "Email"
        Me.bbEmailAsBody.Id = 26
        Me.bbEmailAsBody.ImageOptions.Image = CType(resources.GetObject("bbEmailAsBody.ImageOptions.Image"), System.Drawing.Image)
        Me.bbEmailAsBody.ImageOptions.LargeImage = CType(resources.GetObject("bbEmailAsBody.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.bbEmailAsBody.LargeWidth = 60
        Me.bbEmailAsBody.Name = "bbEmailAsBody"
        Me.bbEmailAsBody.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'bbEmailAsAttachment
        '
        Me.bbEmailAsAttachment.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        Me.bbEmailAsAttachment.Caption = "e-mail"
        Me.bbEmailAsAttachment.CausesValidation = True
        Me.bbEmailAsAttachment.DropDownControl = Me.DropDownEmail
        Me.bbEmailAsAttachment.Id = 27
        Me.bbEmailAsAttachment.ImageOptions.Image = CType(resources.GetObject("bbEmailAsAttachment.ImageOptions.Image"), System.Drawing.Image)
        Me.bbEmailAsAttachment.ImageOptions.LargeImage = CType(resources.GetObject("bbEmailAsAttachment.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.bbEmailAsAttachment.LargeWidth = 60
        Me.bbEmailAsAttachment.Name = "bbEmailAsAttachment"
        '
        'DropDownEmail
        '
        Me.DropDownEmail.ItemLinks.Add(Me.bbsubEmailAsPDFAttachment)
        Me.DropDownEmail.ItemLinks.Add(Me.bbsubEmailAsEXCELAttachment)
        Me.DropDownEmail.Name = "DropDownEmail"
        Me.DropDownEmail.Ribbon = Me.RibbonControl1
        '
        'bbsubEmailAsPDFAttachment
        '
        Me.bbsubEmailAsPDFAttachment.Caption = "Attach as PDF"
        Me.bbsubEmailAsPDFAttachment.Id = 45
        Me.bbsubEmailAsPDFAttachment.Name = "bbsubEmailAsPDFAttachment"
        '
        'bbsubEmailAsEXCELAttachment
        '
        Me.bbsubEmailAsEXCELAttachment.Caption = "Attach as EXCEL"
        Me.bbsubEmailAsEXCELAttachment.Id = 46
        Me.bbsubEmailAsEXCELAttachment.Name = "bbsubEmailAsEXCELAttachment"
        '
        'bbsubEmailBodyText
        '
        Me.bbsubEmailBodyText.Caption = "Design email body when attaching..."
        Me.bbsubEmailBodyText.Id = 48
        Me.bbsubEmailBodyText.Name = "bbsubEmailBodyText"
        '
        'bbsubEmailAsBody
        '
        Me.bbsubEmailAsBody.Caption = "Email as Body"
        Me.bbsubEmailAsBody.Id = 47
        Me.bbsubEmailAsBody.Name = "bbsubEmailAsBody"
        '
        'bbSendViaDocuSign
        '
        Me.bbSendViaDocuSign.Caption = "e-Sign"
        Me.bbSendViaDocuSign.Id = 28
        Me.bbSendViaDocuSign.ImageOptions.Image = CType(resources.GetObject("bbSendViaDocuSign.ImageOptions.Image"), System.Drawing.Image)
        Me.bbSendViaDocuSign.ImageOptions.LargeImage = CType(resources.GetObject("bbSendViaDocuSign.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.bbSendViaDocuSign.LargeWidth = 60
        Me.bbSendViaDocuSign.Name = "bbSendViaDocuSign"
        Me.bbSendViaDocuSign.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'bbClose
        '
        Me.bbClose.Caption = "Close"
        Me.bbClose.Id = 29
        Me.bbClose.ImageOptions.Image = CType(resources.GetObject("bbClose.ImageOptions.Image"), System.Drawing.Image)
        Me.bbClose.ImageOptions.LargeImage = CType(resources.GetObject("bbClose.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.bbClose.LargeWidth = 60
        Me.bbClose.Name = "bbClose"
        '
        'BarButtonOptions
        '
        Me.BarButtonOptions.Caption = "Options"
        Me.BarButtonOptions.Id = 30
        Me.BarButtonOptions.ImageOptions.Image = CType(resources.GetObject("BarButtonOptions.ImageOptions.Image"), System.Drawing.Image)
        Me.BarButtonOptions.ImageOptions.LargeImage = CType(resources.GetObject("BarButtonOptions.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.BarButtonOptions.LargeWidth = 60
        Me.BarButtonOptions.Name = "BarButtonOptions"
        '
        'BarListItem1
        '
        Me.BarListItem1.Caption = "BarListItem1"
        Me.BarListItem1.Id = 31
        Me.BarListItem1.Name = "BarListItem1"
        Me.BarListItem1.Strings.AddRange(New Object() {"1111", "2222", "3333", "444"})
        '
        'BarCheckItem1
        '
        Me.BarCheckItem1.Caption = "BarCheckItem1"
        Me.BarCheckItem1.Id = 33
        Me.BarCheckItem1.Name = "BarCheckItem1"
        '
        'BarEditItem1
        '
        Me.BarEditItem1.Edit = Me.RepositoryItemPageNumberEdit1
        Me.BarEditItem1.Id = 34
        Me.BarEditItem1.Name = "BarEditItem1"
        '
        'BarEditItem2
        '
        Me.BarEditItem2.Caption = "BarEditItem2"
        Me.BarEditItem2.Edit = Me.RepositoryItemCheckedComboBoxEdit2
        Me.BarEditItem2.Id = 35
        Me.BarEditItem2.Name = "BarEditItem2"
        '
        'RepositoryItemCheckedComboBoxEdit2
        '
        Me.RepositoryItemCheckedComboBoxEdit2.AutoHeight = False
        Me.RepositoryItemCheckedComboBoxEdit2.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.RepositoryItemCheckedComboBoxEdit2.Name = "RepositoryItemCheckedComboBoxEdit2"
        '
        'bbAttachDOC
        '
        Me.bbAttachDOC.Caption = "Attach as DOC"
        Me.bbAttachDOC.Id = 36
        Me.bbAttachDOC.Name = "bbAttachDOC"
        '
        'bbAttachPDF
        '
        Me.bbAttachPDF.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        Me.bbAttachPDF.Caption = "Attach"
        Me.bbAttachPDF.CausesValidation = True
        Me.bbAttachPDF.DropDownControl = Me.DropDownAttach
        Me.bbAttachPDF.Id = 38
        Me.bbAttachPDF.ImageOptions.Image = CType(resources.GetObject("bbAttachPDF.ImageOptions.Image"), System.Drawing.Image)
        Me.bbAttachPDF.ImageOptions.LargeImage = CType(resources.GetObject("bbAttachPDF.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.bbAttachPDF.LargeWidth = 60
        Me.bbAttachPDF.Name = "bbAttachPDF"
        Me.bbAttachPDF.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'DropDownAttach
        '
        Me.DropDownAttach.ItemLinks.Add(Me.bbsubAttachAsPDF)
        Me.DropDownAttach.ItemLinks.Add(Me.bbsubAttachAsDOC)
        Me.DropDownAttach.ItemLinks.Add(Me.bbsubAttachAsRTF)
        Me.DropDownAttach.ItemLinks.Add(Me.bbsubAttachAsTEMPLATE)
        Me.DropDownAttach.Name = "DropDownAttach"
        Me.DropDownAttach.Ribbon = Me.RibbonControl1
        '
        'bbsubAttachAsPDF
        '
        Me.bbsubAttachAsPDF.Caption = "Attach as PDF"
        Me.bbsubAttachAsPDF.Id = 40
        Me.bbsubAttachAsPDF.Name = "bbsubAttachAsPDF"
        '
        'bbsubAttachAsDOC
        '
        Me.bbsubAttachAsDOC.Caption = "Attach as DOC"
        Me.bbsubAttachAsDOC.Id = 41
        Me.bbsubAttachAsDOC.Name = "bbsubAttachAsDOC"
        '
        'bbsubAttachAsRTF
        '
        Me.bbsubAttachAsRTF.Caption = "Attach as RTF"
        Me.bbsubAttachAsRTF.Id = 43
        Me.bbsubAttachAsRTF.Name = "bbsubAttachAsRTF"
        '
        'bbsubAttachAsTEMPLATE
        '
        Me.bbsubAttachAsTEMPLATE.Caption = "Same as Template"
        Me.bbsubAttachAsTEMPLATE.Id = 44
        Me.bbsubAttachAsTEMPLATE.Name = "bbsubAttachAsTEMPLATE"
        Me.bbsubAttachAsTEMPLATE.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'BarSubItem1
        '
        Me.BarSubItem1.Caption = "BarSubItem1"
        Me.BarSubItem1.Id = 39
        Me.BarSubItem1.Name = "BarSubItem1"
        '
        'BarEditItem3
        '
        Me.BarEditItem3.Caption = "BarEditItem3"
        Me.BarEditItem3.Edit = Me.RepositoryItemTextEdit1
        Me.BarEditItem3.Id = 42
        Me.BarEditItem3.Name = "BarEditItem3"
        '
        'RepositoryItemTextEdit1
        '
        Me.RepositoryItemTextEdit1.AutoHeight = False
        Me.RepositoryItemTextEdit1.Name = "RepositoryItemTextEdit1"
        '
        'BarButtonEditTemplate
        '
        Me.BarButtonEditTemplate.Caption = "Edit"
        Me.BarButtonEditTemplate.Id = 49
        Me.BarButtonEditTemplate.ImageOptions.Image = CType(resources.GetObject("BarButtonEditTemplate.ImageOptions.Image"), System.Drawing.Image)
        Me.BarButtonEditTemplate.ImageOptions.LargeImage = CType(resources.GetObject("BarButtonEditTemplate.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.BarButtonEditTemplate.LargeWidth = 60
        Me.BarButtonEditTemplate.Name = "BarButtonEditTemplate"
        '
        'bbRefresh
        '
        Me.bbRefresh.Caption = "Refresh"
        Me.bbRefresh.Id = 50
        Me.bbRefresh.ImageOptions.Image = CType(resources.GetObject("bbRefresh.ImageOptions.Image"), System.Drawing.Image)
        Me.bbRefresh.ImageOptions.LargeImage = CType(resources.GetObject("bbRefresh.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.bbRefresh.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F5)
        Me.bbRefresh.Name = "bbRefresh"
        '
        'BarButtonItem1
        '
        Me.BarButtonItem1.Caption = "Schedule"
        Me.BarButtonItem1.Id = 51
        Me.BarButtonItem1.ImageOptions.Image = CType(resources.GetObject("BarButtonItem1.ImageOptions.Image"), System.Drawing.Image)
        Me.BarButtonItem1.ImageOptions.LargeImage = CType(resources.GetObject("BarButtonItem1.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.BarButtonItem1.Name = "BarButtonItem1"
        Me.BarButtonItem1.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'bbShowCodesss
        '
        Me.bbShowCodesss.Caption = "Show <Codes>"
        Me.bbShowCodesss.Id = 52
        Me.bbShowCodesss.Name = "bbShowCodesss"
        '
        'bbCurrentRecord
        '
        Me.bbCurrentRecord.Caption = "Current Record Only"
        Me.bbCurrentRecord.Id = 53
        Me.bbCurrentRecord.Name = "bbCurrentRecord"
        '
        'BarButtonItem2
        '
        Me.BarButtonItem2.ActAsDropDown = True
        Me.BarButtonItem2.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        Me.BarButtonItem2.Caption = "BarButtonItem2"
        Me.BarButtonItem2.DropDownControl = Me.GalleryDropDown1
        Me.BarButtonItem2.Id = 54
        Me.BarButtonItem2.Name = "BarButtonItem2"
        '
        'GalleryDropDown1
        '
        Me.GalleryDropDown1.Name = "GalleryDropDown1"
        Me.GalleryDropDown1.Ribbon = Me.RibbonControl1
        '
        'BarToggleSwitchItem1
        '
        Me.BarToggleSwitchItem1.Caption = "BarToggleSwitchItem1"
        Me.BarToggleSwitchItem1.Id = 56
        Me.BarToggleSwitchItem1.Name = "BarToggleSwitchItem1"
        '
        'bbShowCodes
        '
        Me.bbShowCodes.Caption = "Show <Field Codes>"
        Me.bbShowCodes.Id = 60
        Me.bbShowCodes.Name = "bbShowCodes"
        '
        'bbCurrentRecordOnly
        '
        Me.bbCurrentRecordOnly.Caption = "Current Record Only"
        Me.bbCurrentRecordOnly.Enabled = False
        Me.bbCurrentRecordOnly.Id = 61
        Me.bbCurrentRecordOnly.Name = "bbCurrentRecordOnly"
        '
        'bbNew
        '
        Me.bbNew.Caption = "New"
        Me.bbNew.Id = 64
        Me.bbNew.ImageOptions.Image = CType(resources.GetObject("bbNew.ImageOptions.Image"), System.Drawing.Image)
        Me.bbNew.ImageOptions.LargeImage = CType(resources.GetObject("bbNew.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.bbNew.Name = "bbNew"
        '
        'bbDelete
        '
        Me.bbDelete.Caption = "Delete"
        Me.bbDelete.Id = 65
        Me.bbDelete.ImageOptions.Image = CType(resources.GetObject("bbDelete.ImageOptions.Image"), System.Drawing.Image)
        Me.bbDelete.ImageOptions.LargeImage = CType(resources.GetObject("bbDelete.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.bbDelete.Name = "bbDelete"
        '
        'RibbonMiniToolbar1
        '
        Me.RibbonMiniToolbar1.ParentControl = Me
        '
        'PdfRibbonPage1
        '
        Me.PdfRibbonPage1.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.PdfFileRibbonPageGroup1, Me.RibbonPageGroup3, Me.PdfNavigationRibbonPageGroup1, Me.PdfZoomRibbonPageGroup1, Me.RibbonPageGroup1, Me.RibbonPageGroup2})
        Me.PdfRibbonPage1.Name = "PdfRibbonPage1"
        Me.PdfRibbonPage1.Text = "Template Viewer"
        '
        'PdfFileRibbonPageGroup1
        '
        Me.PdfFileRibbonPageGroup1.CaptionButtonVisible = DevExpress.Utils.DefaultBoolean.[False]
        Me.PdfFileRibbonPageGroup1.ItemLinks.Add(Me.PdfFilePrintBarItem1)
        Me.PdfFileRibbonPageGroup1.ItemLinks.Add(Me.PdfFileSaveAsBarItem1)
        Me.PdfFileRibbonPageGroup1.Name = "PdfFileRibbonPageGroup1"
        '
        'RibbonPageGroup3
        '
        Me.RibbonPageGroup3.CaptionButtonVisible = DevExpress.Utils.DefaultBoolean.[False]
        Me.RibbonPageGroup3.ItemLinks.Add(Me.bbNew)
        Me.RibbonPageGroup3.ItemLinks.Add(Me.BarButtonEditTemplate)
        Me.RibbonPageGroup3.ItemLinks.Add(Me.bbDelete)
        Me.RibbonPageGroup3.ItemLinks.Add(Me.BarButtonOptions)
        Me.RibbonPageGroup3.Name = "RibbonPageGroup3"
        Me.RibbonPageGroup3.Text = "Options"
        '
        'PdfNavigationRibbonPageGroup1
        '
        Me.PdfNavigationRibbonPageGroup1.CaptionButtonVisible = DevExpress.Utils.DefaultBoolean.[False]
        Me.PdfNavigationRibbonPageGroup1.ItemLinks.Add(Me.PdfPreviousPageBarItem1)
        Me.PdfNavigationRibbonPageGroup1.ItemLinks.Add(Me.PdfNextPageBarItem1)
        Me.PdfNavigationRibbonPageGroup1.ItemsLayout = DevExpress.XtraBars.Ribbon.RibbonPageGroupItemsLayout.ThreeRows
        Me.PdfNavigationRibbonPageGroup1.Name = "PdfNavigationRibbonPageGroup1"
        Me.PdfNavigationRibbonPageGroup1.Visible = False
        '
        'PdfZoomRibbonPageGroup1
        '
        Me.PdfZoomRibbonPageGroup1.CaptionButtonVisible = DevExpress.Utils.DefaultBoolean.[False]
        Me.PdfZoomRibbonPageGroup1.ItemLinks.Add(Me.bbRefresh)
        Me.PdfZoomRibbonPageGroup1.ItemLinks.Add(Me.PdfZoomOutBarItem1)
        Me.PdfZoomRibbonPageGroup1.ItemLinks.Add(Me.PdfZoomInBarItem1)
        Me.PdfZoomRibbonPageGroup1.ItemLinks.Add(Me.PdfExactZoomListBarSubItem1)
        Me.PdfZoomRibbonPageGroup1.Name = "PdfZoomRibbonPageGroup1"
        Me.PdfZoomRibbonPageGroup1.ShowCaptionButtonMode = DevExpress.XtraBars.Commands.Ribbon.ShowCaptionButtonMode.ShowAllExpandCollapse
        Me.PdfZoomRibbonPageGroup1.State = DevExpress.XtraBars.Ribbon.RibbonPageGroupState.Expanded
        '
        'RibbonPageGroup1
        '
        Me.RibbonPageGroup1.CaptionButtonVisible = DevExpress.Utils.DefaultBoolean.[False]
        Me.RibbonPageGroup1.ItemLinks.Add(Me.BarButtonItem1)
        Me.RibbonPageGroup1.ItemLinks.Add(Me.bbAttachPDF, True)
        Me.RibbonPageGroup1.ItemLinks.Add(Me.bbEmailAsAttachment)
        Me.RibbonPageGroup1.ItemLinks.Add(Me.bbSendViaDocuSign)
        Me.RibbonPageGroup1.Name = "RibbonPageGroup1"
        Me.RibbonPageGroup1.Text = "Actions"
        '
        'RibbonPageGroup2
        '
        Me.RibbonPageGroup2.CaptionButtonVisible = DevExpress.Utils.DefaultBoolean.[False]
        Me.RibbonPageGroup2.ItemLinks.Add(Me.bbShowCodes)
        Me.RibbonPageGroup2.ItemLinks.Add(Me.bbCurrentRecordOnly)
        Me.RibbonPageGroup2.Name = "RibbonPageGroup2"
        Me.RibbonPageGroup2.Text = "Options"
        Me.RibbonPageGroup2.Visible = False
        '
        'RepositoryItemCheckedComboBoxEdit1
        '
        Me.RepositoryItemCheckedComboBoxEdit1.AutoHeight = False
        Me.RepositoryItemCheckedComboBoxEdit1.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.RepositoryItemCheckedComboBoxEdit1.Name = "RepositoryItemCheckedComboBoxEdit1"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.ForeColor = System.Drawing.SystemColors.ButtonShadow
        Me.Label1.Location = New System.Drawing.Point(8, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(89, 13)
        Me.Label1.TabIndex = 198
        Me.Label1.Text = "Document Name:"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.pnlReports)
        Me.Panel1.Controls.Add(Me.ChkUseOlder)
        Me.Panel1.Controls.Add(Me.pnlDocname)
        Me.Panel1.Controls.Add(Me.lblCounter)
        Me.Panel1.Controls.Add(Me.pnlEntities)
        Me.Panel1.Controls.Add(Me.RibbonControl1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1313, 734)
        Me.Panel1.TabIndex = 199
        '
        'pnlReports
        '
        Me.pnlReports.BackColor = System.Drawing.SystemColors.Control
        Me.pnlReports.Controls.Add(Me.pnlCampaignFill)
        Me.pnlReports.Controls.Add(Me.pnlAlertRight)
        Me.pnlReports.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlReports.Location = New System.Drawing.Point(0, 151)
        Me.pnlReports.Name = "pnlReports"
        Me.pnlReports.Padding = New System.Windows.Forms.Padding(0, 15, 0, 10)
        Me.pnlReports.Size = New System.Drawing.Size(1313, 583)
        Me.pnlReports.TabIndex = 216
        '
        'pnlCampaignFill
        '
        Me.pnlCampaignFill.BackColor = System.Drawing.SystemColors.Control
        Me.pnlCampaignFill.Controls.Add(Me.pnlCampaignLeft)
        Me.pnlCampaignFill.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlCampaignFill.Location = New System.Drawing.Point(345, 15)
        Me.pnlCampaignFill.Name = "pnlCampaignFill"
        Me.pnlCampaignFill.Size = New System.Drawing.Size(968, 558)
        Me.pnlCampaignFill.TabIndex = 33
        '
        'pnlCampaignLeft
        '
        Me.pnlCampaignLeft.BackColor = System.Drawing.SystemColors.Control
        Me.pnlCampaignLeft.BackGroundColor = System.Drawing.SystemColors.Control
        Me.pnlCampaignLeft.BorderColor = System.Drawing.Color.Orange
        Me.pnlCampaignLeft.BorderSize = 1
        Me.pnlCampaignLeft.Controls.Add(Me.PdfViewer1)
        Me.pnlCampaignLeft.Controls.Add(Me.pnlReportFilter)
        Me.pnlCampaignLeft.CornerDiameter = 8
        Me.pnlCampaignLeft.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlCampaignLeft.FooterBackColor = System.Drawing.Color.White
        Me.pnlCampaignLeft.FooterFont = New System.Drawing.Font("Arial", 9.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pnlCampaignLeft.FooterText = "Footer Text"
        Me.pnlCampaignLeft.FooterTextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.pnlCampaignLeft.FooterVisible = False
        Me.pnlCampaignLeft.HeaderBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.pnlCampaignLeft.HeaderFont = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pnlCampaignLeft.HeaderText = "Header Text"
        Me.pnlCampaignLeft.HeaderTextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.pnlCampaignLeft.HeaderVisible = False
        Me.pnlCampaignLeft.ImpactBorderStyle = Gallanex.Common.Classes.CustomControls.ImpactBorderStyle.Vista
        Me.pnlCampaignLeft.Location = New System.Drawing.Point(0, 0)
        Me.pnlCampaignLeft.Name = "pnlCampaignLeft"
        Me.pnlCampaignLeft.Padding = New System.Windows.Forms.Padding(3)
        Me.pnlCampaignLeft.RunDesignerWizard = True
        Me.pnlCampaignLeft.Size = New System.Drawing.Size(968, 558)
        Me.pnlCampaignLeft.TabIndex = 0
        Me.pnlCampaignLeft.Text = "Header Text"
        '
        'pnlReportFilter
        '
        Me.pnlReportFilter.BackColor = System.Drawing.SystemColors.Info
        Me.pnlReportFilter.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlReportFilter.Location = New System.Drawing.Point(3, 3)
        Me.pnlReportFilter.Name = "pnlReportFilter"
        Me.pnlReportFilter.Size = New System.Drawing.Size(962, 81)
        Me.pnlReportFilter.TabIndex = 174
        '
        'pnlAlertRight
        '
        Me.pnlAlertRight.BackColor = System.Drawing.SystemColors.Control
        Me.pnlAlertRight.Controls.Add(Me.PanelRoundedGallanex1)
        Me.pnlAlertRight.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlAlertRight.Location = New System.Drawing.Point(0, 15)
        Me.pnlAlertRight.Name = "pnlAlertRight"
        Me.pnlAlertRight.Padding = New System.Windows.Forms.Padding(15, 0, 15, 0)
        Me.pnlAlertRight.Size = New System.Drawing.Size(345, 558)
        Me.pnlAlertRight.TabIndex = 32
        '
        'PanelRoundedGallanex1
        '
        Me.PanelRoundedGallanex1.BackColor = System.Drawing.SystemColors.Control
        Me.PanelRoundedGallanex1.BackGroundColor = System.Drawing.Color.White
        Me.PanelRoundedGallanex1.BorderColor = System.Drawing.Color.Orange
        Me.PanelRoundedGallanex1.BorderSize = 1
        Me.PanelRoundedGallanex1.Controls.Add(Me.TabControl1)
        Me.PanelRoundedGallanex1.Controls.Add(Me.uiLstReports)
        Me.PanelRoundedGallanex1.CornerDiameter = 8
        Me.PanelRoundedGallanex1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelRoundedGallanex1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PanelRoundedGallanex1.FooterBackColor = System.Drawing.Color.White
        Me.PanelRoundedGallanex1.FooterFont = New System.Drawing.Font("Arial", 9.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PanelRoundedGallanex1.FooterText = "Footer Text"
        Me.PanelRoundedGallanex1.FooterTextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.PanelRoundedGallanex1.FooterVisible = False
        Me.PanelRoundedGallanex1.HeaderBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.PanelRoundedGallanex1.HeaderFont = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PanelRoundedGallanex1.HeaderText = "Reports"
        Me.PanelRoundedGallanex1.HeaderTextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.PanelRoundedGallanex1.HeaderVisible = True
        Me.PanelRoundedGallanex1.ImpactBorderStyle = Gallanex.Common.Classes.CustomControls.ImpactBorderStyle.Vista
        Me.PanelRoundedGallanex1.Location = New System.Drawing.Point(15, 0)
        Me.PanelRoundedGallanex1.Name = "PanelRoundedGallanex1"
        Me.PanelRoundedGallanex1.RunDesignerWizard = True
        Me.PanelRoundedGallanex1.Size = New System.Drawing.Size(315, 558)
        Me.PanelRoundedGallanex1.TabIndex = 0
        Me.PanelRoundedGallanex1.Text = "Reports"
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.ImageList = Me.ImageList1
        Me.TabControl1.ItemSize = New System.Drawing.Size(96, 32)
        Me.TabControl1.Location = New System.Drawing.Point(21, 325)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(294, 284)
        Me.TabControl1.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.TabControl1.TabIndex = 206
        Me.TabControl1.Visible = False
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.uiLstTemplates)
        Me.TabPage1.Controls.Add(Me.pnlAddExisting)
        Me.TabPage1.ImageKey = "tb_Word.png"
        Me.TabPage1.Location = New System.Drawing.Point(4, 36)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(286, 244)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Templates"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'uiLstTemplates
        '
        Me.uiLstTemplates.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.uiLstTemplates.Dock = System.Windows.Forms.DockStyle.Fill
        Me.uiLstTemplates.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiLstTemplates.FormattingEnabled = True
        Me.uiLstTemplates.ItemHeight = 16
        Me.uiLstTemplates.Location = New System.Drawing.Point(0, 0)
        Me.uiLstTemplates.Name = "uiLstTemplates"
        Me.uiLstTemplates.Size = New System.Drawing.Size(286, 221)
        Me.uiLstTemplates.TabIndex = 204
        '
        'pnlAddExisting
        '
        Me.pnlAddExisting.Controls.Add(Me.uiBtnAddTemplate)
        Me.pnlAddExisting.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlAddExisting.Location = New System.Drawing.Point(0, 221)
        Me.pnlAddExisting.Name = "pnlAddExisting"
        Me.pnlAddExisting.Size = New System.Drawing.Size(286, 23)
        Me.pnlAddExisting.TabIndex = 207
        '
        'uiBtnAddTemplate
        '
        Me.uiBtnAddTemplate.Dock = System.Windows.Forms.DockStyle.Fill
        Me.uiBtnAddTemplate.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Show
        Me.uiBtnAddTemplate.ImageOptions.Image = CType(resources.GetObject("uiBtnAddTemplate.ImageOptions.Image"), System.Drawing.Image)
        Me.uiBtnAddTemplate.ImageOptions.ImageIndex = 0
        Me.uiBtnAddTemplate.ImageOptions.ImageList = Me.imgButtons
        Me.uiBtnAddTemplate.Location = New System.Drawing.Point(0, 0)
        Me.uiBtnAddTemplate.LookAndFeel.UseDefaultLookAndFeel = False
        Me.uiBtnAddTemplate.LookAndFeel.UseWindowsXPTheme = True
        Me.uiBtnAddTemplate.Name = "uiBtnAddTemplate"
        Me.uiBtnAddTemplate.Padding = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.uiBtnAddTemplate.Size = New System.Drawing.Size(286, 23)
        Me.uiBtnAddTemplate.TabIndex = 206
        Me.uiBtnAddTemplate.Text = "Add an exisiting Act template"
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.GridExReports)
        Me.TabPage2.ImageKey = "tb12_Report_16x16.png"
        Me.TabPage2.Location = New System.Drawing.Point(4, 36)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(286, 244)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Reports"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'GridExReports
        '
        Me.GridExReports.AllowCardSizing = False
        Me.GridExReports.AllowColumnDrag = False
        Me.GridExReports.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.GridExReports.ColumnAutoResize = True
        Me.GridExReports.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.[False]
        GridExReports_DesignTimeLayout.LayoutString = resources.GetString("GridExReports_DesignTimeLayout.LayoutString")
        Me.GridExReports.DesignTimeLayout = GridExReports_DesignTimeLayout
        Me.GridExReports.EmptyRows = True
        Me.GridExReports.FocusCellFormatStyle.BackColor = System.Drawing.SystemColors.Highlight
        Me.GridExReports.FocusCellFormatStyle.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.GridExReports.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.GridExReports.GridLines = Janus.Windows.GridEX.GridLines.Vertical
        Me.GridExReports.GroupByBoxVisible = False
        Me.GridExReports.HideSelection = Janus.Windows.GridEX.HideSelection.HighlightInactive
        Me.GridExReports.IncrementalSearchMode = Janus.Windows.GridEX.IncrementalSearchMode.None
        Me.GridExReports.Location = New System.Drawing.Point(45, 14)
        Me.GridExReports.Name = "GridExReports"
        Me.GridExReports.OfficeColorScheme = Janus.Windows.GridEX.OfficeColorScheme.[Custom]
        Me.GridExReports.OfficeCustomColor = System.Drawing.Color.FromArgb(CType(CType(10, Byte), Integer), CType(CType(10, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.GridExReports.ScrollBars = Janus.Windows.GridEX.ScrollBars.None
        Me.GridExReports.Size = New System.Drawing.Size(207, 199)
        Me.GridExReports.TabIndex = 206
        Me.GridExReports.Visible = False
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.uiLstTemplatesAct)
        Me.TabPage3.ImageKey = "tb_Word.png"
        Me.TabPage3.Location = New System.Drawing.Point(4, 36)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(286, 244)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Act"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'uiLstTemplatesAct
        '
        Me.uiLstTemplatesAct.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.uiLstTemplatesAct.Dock = System.Windows.Forms.DockStyle.Fill
        Me.uiLstTemplatesAct.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiLstTemplatesAct.FormattingEnabled = True
        Me.uiLstTemplatesAct.ItemHeight = 16
        Me.uiLstTemplatesAct.Location = New System.Drawing.Point(0, 0)
        Me.uiLstTemplatesAct.Name = "uiLstTemplatesAct"
        Me.uiLstTemplatesAct.Size = New System.Drawing.Size(286, 244)
        Me.uiLstTemplatesAct.TabIndex = 205
        '
        'uiLstReports
        '
        Me.uiLstReports.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiLstReports.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.uiLstReports.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiLstReports.FormattingEnabled = True
        Me.uiLstReports.ItemHeight = 16
        Me.uiLstReports.Location = New System.Drawing.Point(8, 27)
        Me.uiLstReports.Name = "uiLstReports"
        Me.uiLstReports.Size = New System.Drawing.Size(301, 528)
        Me.uiLstReports.TabIndex = 207
        '
        'ChkUseOlder
        '
        Me.ChkUseOlder.EditValue = True
        Me.ChkUseOlder.Location = New System.Drawing.Point(1140, 53)
        Me.ChkUseOlder.Name = "ChkUseOlder"
        Me.ChkUseOlder.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ChkUseOlder.Properties.Appearance.Options.UseBackColor = True
        Me.ChkUseOlder.Properties.Caption = "Use the older ""Create Documents"" style"
        Me.ChkUseOlder.Size = New System.Drawing.Size(231, 20)
        Me.ChkUseOlder.TabIndex = 199
        Me.ChkUseOlder.Visible = False
        '
        'pnlDocname
        '
        Me.pnlDocname.Controls.Add(Me.txtDocumentname)
        Me.pnlDocname.Controls.Add(Me.Label1)
        Me.pnlDocname.Location = New System.Drawing.Point(958, 12)
        Me.pnlDocname.Name = "pnlDocname"
        Me.pnlDocname.Size = New System.Drawing.Size(343, 30)
        Me.pnlDocname.TabIndex = 174
        '
        'pnlEntities
        '
        Me.pnlEntities.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.pnlEntities.Controls.Add(Me.Panel4)
        Me.pnlEntities.Controls.Add(Me.Label7)
        Me.pnlEntities.Controls.Add(Me.Label6)
        Me.pnlEntities.Controls.Add(Me.Label5)
        Me.pnlEntities.Controls.Add(Me.Label4)
        Me.pnlEntities.Controls.Add(Me.Label3)
        Me.pnlEntities.Controls.Add(Me.lstOppsContacts)
        Me.pnlEntities.Controls.Add(Me.lstOpps)
        Me.pnlEntities.Controls.Add(Me.lstGroups)
        Me.pnlEntities.Controls.Add(Me.lstCompanies)
        Me.pnlEntities.Controls.Add(Me.lstContacts)
        Me.pnlEntities.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlEntities.Location = New System.Drawing.Point(0, 79)
        Me.pnlEntities.Name = "pnlEntities"
        Me.pnlEntities.Size = New System.Drawing.Size(1313, 72)
        Me.pnlEntities.TabIndex = 200
        Me.pnlEntities.Visible = False
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.Color.DarkGray
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel4.Location = New System.Drawing.Point(0, 70)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(1313, 2)
        Me.Panel4.TabIndex = 209
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.ForeColor = System.Drawing.SystemColors.ButtonShadow
        Me.Label7.Location = New System.Drawing.Point(898, 3)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(111, 13)
        Me.Label7.TabIndex = 207
        Me.Label7.Text = "Opportunity Contacts"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.ForeColor = System.Drawing.SystemColors.ButtonShadow
        Me.Label6.Location = New System.Drawing.Point(676, 2)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(72, 13)
        Me.Label6.TabIndex = 206
        Me.Label6.Text = "Opportunities"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.ForeColor = System.Drawing.SystemColors.ButtonShadow
        Me.Label5.Location = New System.Drawing.Point(457, 3)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(41, 13)
        Me.Label5.TabIndex = 205
        Me.Label5.Text = "Groups"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.ForeColor = System.Drawing.SystemColors.ButtonShadow
        Me.Label4.Location = New System.Drawing.Point(237, 3)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(59, 13)
        Me.Label4.TabIndex = 204
        Me.Label4.Text = "Companies"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.ForeColor = System.Drawing.SystemColors.ButtonShadow
        Me.Label3.Location = New System.Drawing.Point(22, 3)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(50, 13)
        Me.Label3.TabIndex = 203
        Me.Label3.Text = "Contacts"
        '
        'lstOppsContacts
        '
        Me.lstOppsContacts.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lstOppsContacts.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lstOppsContacts.CheckOnClick = True
        Me.lstOppsContacts.FormattingEnabled = True
        Me.lstOppsContacts.Location = New System.Drawing.Point(880, 21)
        Me.lstOppsContacts.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.lstOppsContacts.Name = "lstOppsContacts"
        Me.lstOppsContacts.Size = New System.Drawing.Size(221, 48)
        Me.lstOppsContacts.TabIndex = 7
        '
        'lstOpps
        '
        Me.lstOpps.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lstOpps.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lstOpps.CheckOnClick = True
        Me.lstOpps.FormattingEnabled = True
        Me.lstOpps.Location = New System.Drawing.Point(660, 21)
        Me.lstOpps.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.lstOpps.Name = "lstOpps"
        Me.lstOpps.Size = New System.Drawing.Size(221, 48)
        Me.lstOpps.TabIndex = 6
        '
        'lstGroups
        '
        Me.lstGroups.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lstGroups.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lstGroups.CheckOnClick = True
        Me.lstGroups.FormattingEnabled = True
        Me.lstGroups.Location = New System.Drawing.Point(440, 21)
        Me.lstGroups.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.lstGroups.Name = "lstGroups"
        Me.lstGroups.Size = New System.Drawing.Size(221, 48)
        Me.lstGroups.TabIndex = 5
        '
        'lstCompanies
        '
        Me.lstCompanies.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lstCompanies.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lstCompanies.CheckOnClick = True
        Me.lstCompanies.FormattingEnabled = True
        Me.lstCompanies.Location = New System.Drawing.Point(220, 21)
        Me.lstCompanies.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.lstCompanies.Name = "lstCompanies"
        Me.lstCompanies.Size = New System.Drawing.Size(221, 48)
        Me.lstCompanies.TabIndex = 4
        '
        'lstContacts
        '
        Me.lstContacts.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lstContacts.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lstContacts.CheckOnClick = True
        Me.lstContacts.FormattingEnabled = True
        Me.lstContacts.Location = New System.Drawing.Point(4, 21)
        Me.lstContacts.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.lstContacts.Name = "lstContacts"
        Me.lstContacts.Size = New System.Drawing.Size(214, 48)
        Me.lstContacts.TabIndex = 3
        '
        'PdfBarController1
        '
        Me.PdfBarController1.BarItems.Add(Me.PdfFileOpenBarItem1)
        Me.PdfBarController1.BarItems.Add(Me.PdfFileSaveAsBarItem1)
        Me.PdfBarController1.BarItems.Add(Me.PdfFilePrintBarItem1)
        Me.PdfBarController1.BarItems.Add(Me.PdfFindTextBarItem1)
        Me.PdfBarController1.BarItems.Add(Me.PdfPreviousPageBarItem1)
        Me.PdfBarController1.BarItems.Add(Me.PdfNextPageBarItem1)
        Me.PdfBarController1.BarItems.Add(Me.PdfSetPageNumberBarItem1)
        Me.PdfBarController1.BarItems.Add(Me.PdfZoomOutBarItem1)
        Me.PdfBarController1.BarItems.Add(Me.PdfZoomInBarItem1)
        Me.PdfBarController1.BarItems.Add(Me.PdfExactZoomListBarSubItem1)
        Me.PdfBarController1.BarItems.Add(Me.PdfZoom10CheckItem1)
        Me.PdfBarController1.BarItems.Add(Me.PdfZoom25CheckItem1)
        Me.PdfBarController1.BarItems.Add(Me.PdfZoom50CheckItem1)
        Me.PdfBarController1.BarItems.Add(Me.PdfZoom75CheckItem1)
        Me.PdfBarController1.BarItems.Add(Me.PdfZoom100CheckItem1)
        Me.PdfBarController1.BarItems.Add(Me.PdfZoom125CheckItem1)
        Me.PdfBarController1.BarItems.Add(Me.PdfZoom150CheckItem1)
        Me.PdfBarController1.BarItems.Add(Me.PdfZoom200CheckItem1)
        Me.PdfBarController1.BarItems.Add(Me.PdfZoom400CheckItem1)
        Me.PdfBarController1.BarItems.Add(Me.PdfZoom500CheckItem1)
        Me.PdfBarController1.BarItems.Add(Me.PdfSetActualSizeZoomModeCheckItem1)
        Me.PdfBarController1.BarItems.Add(Me.PdfSetPageLevelZoomModeCheckItem1)
        Me.PdfBarController1.BarItems.Add(Me.PdfSetFitWidthZoomModeCheckItem1)
        Me.PdfBarController1.BarItems.Add(Me.PdfSetFitVisibleZoomModeCheckItem1)
        Me.PdfBarController1.Control = Me.PdfViewer1
        '
        'PdfExactZoomListBarSubItem2
        '
        Me.PdfExactZoomListBarSubItem2.Id = 10
        Me.PdfExactZoomListBarSubItem2.Name = "PdfExactZoomListBarSubItem2"
        Me.PdfExactZoomListBarSubItem2.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        '
        'Timer1
        '
        '
        'PdfExactZoomListBarSubItem3
        '
        Me.PdfExactZoomListBarSubItem3.Id = 10
        Me.PdfExactZoomListBarSubItem3.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.PdfZoom10CheckItem1, True), New DevExpress.XtraBars.LinkPersistInfo(Me.PdfZoom25CheckItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.PdfZoom50CheckItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.PdfZoom75CheckItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.PdfZoom100CheckItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.PdfZoom125CheckItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.PdfZoom150CheckItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.PdfZoom200CheckItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.PdfZoom400CheckItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.PdfZoom500CheckItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.PdfSetActualSizeZoomModeCheckItem1, True), New DevExpress.XtraBars.LinkPersistInfo(Me.PdfSetPageLevelZoomModeCheckItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.PdfSetFitWidthZoomModeCheckItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.PdfSetFitVisibleZoomModeCheckItem1)})
        Me.PdfExactZoomListBarSubItem3.Name = "PdfExactZoomListBarSubItem3"
        Me.PdfExactZoomListBarSubItem3.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        '
        'PdfExactZoomListBarSubItem4
        '
        Me.PdfExactZoomListBarSubItem4.Id = 10
        Me.PdfExactZoomListBarSubItem4.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.PdfZoom10CheckItem1, True), New DevExpress.XtraBars.LinkPersistInfo(Me.PdfZoom25CheckItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.PdfZoom50CheckItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.PdfZoom75CheckItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.PdfZoom100CheckItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.PdfZoom125CheckItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.PdfZoom150CheckItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.PdfZoom200CheckItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.PdfZoom400CheckItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.PdfZoom500CheckItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.PdfSetActualSizeZoomModeCheckItem1, True), New DevExpress.XtraBars.LinkPersistInfo(Me.PdfSetPageLevelZoomModeCheckItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.PdfSetFitWidthZoomModeCheckItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.PdfSetFitVisibleZoomModeCheckItem1)})
        Me.PdfExactZoomListBarSubItem4.Name = "PdfExactZoomListBarSubItem4"
        Me.PdfExactZoomListBarSubItem4.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        '
        'BarButtonItem3
        '
        Me.BarButtonItem3.Caption = "Schedule"
        Me.BarButtonItem3.Id = 51
        Me.BarButtonItem3.ImageOptions.Image = CType(resources.GetObject("BarButtonItem3.ImageOptions.Image"), System.Drawing.Image)
        Me.BarButtonItem3.ImageOptions.LargeImage = CType(resources.GetObject("BarButtonItem3.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.BarButtonItem3.Name = "BarButtonItem3"
        '
        'BarButtonItem4
        '
        Me.BarButtonItem4.Caption = "Schedule"
        Me.BarButtonItem4.Id = 51
        Me.BarButtonItem4.ImageOptions.Image = CType(resources.GetObject("BarButtonItem4.ImageOptions.Image"), System.Drawing.Image)
        Me.BarButtonItem4.ImageOptions.LargeImage = CType(resources.GetObject("BarButtonItem4.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.BarButtonItem4.Name = "BarButtonItem4"
        '
        'frmDialogPrintEntityDS
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(1313, 734)
        Me.Controls.Add(Me.Panel1)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.Name = "frmDialogPrintEntityDS"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Reports"
        CType(Me.RibbonControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StyleControlWhite, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemPageNumberEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DropDownEmail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemCheckedComboBoxEdit2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DropDownAttach, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemTextEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GalleryDropDown1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemCheckedComboBoxEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.pnlReports.ResumeLayout(False)
        Me.pnlCampaignFill.ResumeLayout(False)
        Me.pnlCampaignLeft.ResumeLayout(False)
        Me.pnlAlertRight.ResumeLayout(False)
        Me.PanelRoundedGallanex1.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.pnlAddExisting.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        CType(Me.GridExReports, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage3.ResumeLayout(False)
        CType(Me.ChkUseOlder.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlDocname.ResumeLayout(False)
        Me.pnlDocname.PerformLayout()
        Me.pnlEntities.ResumeLayout(False)
        Me.pnlEntities.PerformLayout()
        CType(Me.PdfBarController1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
