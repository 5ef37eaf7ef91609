' The designer half of frmCampaignEditor (written: no folder holds its InitializeComponent): the controls its
' code uses, created, named and placed in a plain layout (ribbon, lookup, action tabs, update and run options,
' the e-mail editor, the field list), with its handlers attached; images are blank (the originals are missing).
Partial Public Class frmCampaignEditor
    Inherits System.Windows.Forms.Form

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then components.Dispose()
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.lstContactFields = New System.Windows.Forms.ListBox()
        Me.btnInsertField = New System.Windows.Forms.Button()
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.lblDailySend = New System.Windows.Forms.Label()
        Me.numAutoSendCount = New Gallanex.Common.Classes.CustomControls.BaseControlUICharacter()
        Me.RibbonPageGroup2 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.StyleControlGrey = New DevExpress.XtraBars.BarAndDockingController()
        Me.StyleControlWhite = New DevExpress.XtraBars.BarAndDockingController()
        Me.mainRibbonPage = New DevExpress.XtraBars.Ribbon.RibbonPage()
        Me.rbnPageSave = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.bbChangeName = New DevExpress.XtraBars.BarButtonItem()
        Me.rbnPageLayout = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.bbAlignLeft = New DevExpress.XtraBars.BarButtonItem()
        Me.bbAlignCenter = New DevExpress.XtraBars.BarButtonItem()
        Me.bbAlignRight = New DevExpress.XtraBars.BarButtonItem()
        Me.bbAlignJustify = New DevExpress.XtraBars.BarButtonItem()
        Me.rbnPageFormat = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.bbFontBold = New DevExpress.XtraBars.BarButtonItem()
        Me.bbFontItalic = New DevExpress.XtraBars.BarButtonItem()
        Me.bbFontUnderline = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiSave = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiSaveAndClose = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiSaveAndNew = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiReset = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiDelete = New DevExpress.XtraBars.BarButtonItem()
        Me.bbSchedule = New DevExpress.XtraBars.BarButtonItem()
        Me.bbLayoutMobile = New DevExpress.XtraBars.BarButtonItem()
        Me.bbExtendedProperties = New DevExpress.XtraBars.BarButtonItem()
        Me.mainRibbonControl = New DevExpress.XtraBars.Ribbon.RibbonControl()
        Me.bbInsertImage = New DevExpress.XtraBars.BarButtonItem()
        Me.bbShowCodes = New DevExpress.XtraBars.BarButtonItem()
        Me.bbSpel = New DevExpress.XtraBars.BarButtonItem()
        Me.rbnPagePreview = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.pnlFields = New System.Windows.Forms.Panel()
        Me.Splitter1 = New System.Windows.Forms.Splitter()
        Me.GridEX_Queries = New Janus.Windows.GridEX.GridEX()
        Me.treeGroup = New System.Windows.Forms.TreeView()
        Me.RibbonPageGroup6 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.bbSaveAndClose = New DevExpress.XtraBars.BarButtonItem()
        Me.bbAttach = New DevExpress.XtraBars.BarButtonItem()
        Me.bbInsertField = New DevExpress.XtraBars.BarButtonItem()
        Me.bBSave = New DevExpress.XtraBars.BarButtonItem()
        Me.bbSaveAs = New DevExpress.XtraBars.BarButtonItem()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.pnlCSS = New System.Windows.Forms.Panel()
        Me.lblBackColor = New System.Windows.Forms.Label()
        Me.LinkLabel2 = New System.Windows.Forms.LinkLabel()
        Me.cboType = New Janus.Windows.EditControls.UIComboBox()
        Me.pnlCampaign = New System.Windows.Forms.Panel()
        Me.pnlCampaignFill = New System.Windows.Forms.Panel()
        Me.pnlRemindersRight = New System.Windows.Forms.Panel()
        Me.pnlCampaignLeft = New Gallanex.Common.Classes.CustomControls.PanelRoundedGallanex()
        Me.PanelRoundedGallanex1 = New Gallanex.Common.Classes.CustomControls.PanelRoundedGallanex()
        Me.bbDelete = New DevExpress.XtraBars.BarButtonItem()
        Me.UiGroupBox1 = New Janus.Windows.EditControls.UIGroupBox()
        Me.lblDailySentText = New System.Windows.Forms.Label()
        Me.lblCapText = New System.Windows.Forms.Label()
        Me.UsrTaskScheduleOptions1 = New Gallanex.Common.Reporting.usrTaskScheduleOptions()
        Me.btnInsertFieldTable = New System.Windows.Forms.Button()
        Me.lstTableFields = New System.Windows.Forms.ListBox()
        Me.btnContacCondition = New System.Windows.Forms.Button()
        Me.PopupMenu1 = New DevExpress.XtraBars.PopupMenu()
        Me.BarSubItem2 = New DevExpress.XtraBars.BarSubItem()
        Me.BarMdiChildrenListItem1 = New DevExpress.XtraBars.BarMdiChildrenListItem()
        Me.bbRunOutlook = New DevExpress.XtraBars.BarButtonItem()
        Me.bbRunOutlookTest = New DevExpress.XtraBars.BarButtonItem()
        Me.bbRunOutlookRun = New DevExpress.XtraBars.BarButtonItem()
        Me.rbnPageInsert = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.bbFollowUp = New DevExpress.XtraBars.BarButtonItem()
        Me.bbInsertLinkWordPress = New DevExpress.XtraBars.BarButtonItem()
        Me.bbPreview = New DevExpress.XtraBars.BarButtonItem()
        Me.bbSendNow = New DevExpress.XtraBars.BarButtonItem()
        Me.rbnPageSend = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.bbRunOutlookPreview = New DevExpress.XtraBars.BarButtonItem()
        Me.pnlAutomtionLeft = New Gallanex.Common.Classes.CustomControls.PanelRoundedGallanex()
        Me.tcActions = New DevExpress.XtraTab.XtraTabControl()
        Me.XtraTabPage1 = New DevExpress.XtraTab.XtraTabPage()
        Me.pnlActivity = New System.Windows.Forms.Panel()
        Me.cboActivityPriority = New Janus.Windows.EditControls.UIComboBox()
        Me.cboScheduledFor = New Janus.Windows.EditControls.UIComboBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.chkExtend = New System.Windows.Forms.CheckBox()
        Me.cboActivityType = New Janus.Windows.EditControls.UIComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.pnlExtend = New System.Windows.Forms.Panel()
        Me.btnInsertRegarding = New System.Windows.Forms.Button()
        Me.numMinutes = New System.Windows.Forms.NumericUpDown()
        Me.cboAnchorField = New Janus.Windows.EditControls.UIComboBox()
        Me.cboTime = New Janus.Windows.EditControls.UIComboBox()
        Me.numDayOffset = New System.Windows.Forms.NumericUpDown()
        Me.cboRegarding = New Janus.Windows.EditControls.UIComboBox()
        Me.cboOffsetType = New Janus.Windows.EditControls.UIComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.XtraTabPage2 = New DevExpress.XtraTab.XtraTabPage()
        Me.pnlNotes = New System.Windows.Forms.Panel()
        Me.txtNotesDetails = New Gallanex.Common.Classes.CustomControls.BaseControlUICharacter()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.XtraTabPage3 = New DevExpress.XtraTab.XtraTabPage()
        Me.pnlHistory = New System.Windows.Forms.Panel()
        Me.txtHistoryDetails = New Gallanex.Common.Classes.CustomControls.BaseControlUICharacter()
        Me.cboHistoryRegarding = New Janus.Windows.EditControls.UIComboBox()
        Me.cboHistoryTypes = New Janus.Windows.EditControls.UIComboBox()
        Me.cboHistoryResults = New Janus.Windows.EditControls.UIComboBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.lblReguard = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.XtraTabPage4 = New DevExpress.XtraTab.XtraTabPage()
        Me.pnlOpportunity = New System.Windows.Forms.Panel()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.txtOppName = New Gallanex.Common.Classes.CustomControls.BaseControlUICharacter()
        Me.cboProcess = New Janus.Windows.EditControls.UIComboBox()
        Me.cboStage = New Janus.Windows.EditControls.UIComboBox()
        Me.cboProducts = New Janus.Windows.EditControls.UIComboBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.lblText = New System.Windows.Forms.Label()
        Me.chkAddProduct = New DevExpress.XtraEditors.CheckEdit()
        Me.pnlProductDescription = New System.Windows.Forms.Panel()
        Me.numPrice = New Janus.Windows.GridEX.EditControls.NumericEditBox()
        Me.numCost = New Janus.Windows.GridEX.EditControls.NumericEditBox()
        Me.numDiscount = New Janus.Windows.GridEX.EditControls.NumericEditBox()
        Me.numQuantity = New System.Windows.Forms.NumericUpDown()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.XtraTabPage5 = New DevExpress.XtraTab.XtraTabPage()
        Me.pnlDocument = New System.Windows.Forms.Panel()
        Me.cboOutputPrinterNames = New Janus.Windows.EditControls.UIComboBox()
        Me.cboTemplatesDocument = New Janus.Windows.EditControls.UIComboBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.XtraTabPage6 = New DevExpress.XtraTab.XtraTabPage()
        Me.btnInsertOpp = New System.Windows.Forms.Button()
        Me.XtraTabPage7 = New DevExpress.XtraTab.XtraTabPage()
        Me.pnlCustom = New System.Windows.Forms.Panel()
        Me.txtScriptCode = New DevExpress.XtraRichEdit.RichEditControl()
        Me.uiBtnScriptEdit = New System.Windows.Forms.Button()
        Me.cboActionType = New Janus.Windows.EditControls.UIComboBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel8 = New System.Windows.Forms.Panel()
        Me.LabelControl4 = New DevExpress.XtraEditors.LabelControl()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.cboYesNo = New System.Windows.Forms.ComboBox()
        Me.NumericEditBox = New Janus.Windows.GridEX.EditControls.NumericEditBox()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.cboDropDown = New System.Windows.Forms.ComboBox()
        Me.txtText = New System.Windows.Forms.MaskedTextBox()
        Me.cboFields = New System.Windows.Forms.ComboBox()
        Me.dtDate = New System.Windows.Forms.DateTimePicker()
        Me.Panel10 = New System.Windows.Forms.Panel()
        Me.Panel11 = New System.Windows.Forms.Panel()
        Me.LabelControl5 = New DevExpress.XtraEditors.LabelControl()
        Me.chkRunonStartup = New DevExpress.XtraEditors.CheckEdit()
        Me.chkRunOnShutdown = New DevExpress.XtraEditors.CheckEdit()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.pnlTop = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtEmailSubject = New Gallanex.Common.Classes.CustomControls.BaseControlUICharacter()
        Me.txtCcCombined = New Gallanex.Common.Classes.CustomControls.BaseControlUICharacter()
        Me.txtToCombined = New Gallanex.Common.Classes.CustomControls.BaseControlUICharacter()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.btncc = New System.Windows.Forms.Button()
        Me.btnTo = New System.Windows.Forms.Button()
        Me.lblCamID = New System.Windows.Forms.Label()
        Me.pnlEmail = New System.Windows.Forms.Panel()
        Me.btnInsertSubject = New System.Windows.Forms.Button()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.btnEditBodyImg = New Janus.Windows.EditControls.UIButton()
        Me.uiBtnAddTemplate = New System.Windows.Forms.Button()
        Me.chkRecordManager = New DevExpress.XtraEditors.CheckEdit()
        Me.txtCC = New Gallanex.Common.Classes.CustomControls.BaseControlUICharacter()
        Me.uiBtnNew = New System.Windows.Forms.Button()
        Me.btnInsertAttachment = New System.Windows.Forms.Button()
        Me.txtEmailAttachmentName = New Gallanex.Common.Classes.CustomControls.BaseControlUICharacter()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.cboTemplatesEmailAttachment = New Janus.Windows.EditControls.UIComboBox()
        Me.chklstEmailFlds = New System.Windows.Forms.CheckedListBox()
        Me.cboTemplatesEmailBody = New Janus.Windows.EditControls.UIComboBox()
        Me.txtEmailSubjectAuto = New Gallanex.Common.Classes.CustomControls.BaseControlUICharacter()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.lblEmailTemplate = New System.Windows.Forms.Label()
        Me.ImageListBB = New System.Windows.Forms.ImageList(Me.components)
        Me.XtraTabPage8 = New DevExpress.XtraTab.XtraTabPage()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.btnInsertFieldSubject = New System.Windows.Forms.Button()
        Me.GridEX_Contacts = New Janus.Windows.GridEX.GridEX()
        Me.chkCreateHistory = New System.Windows.Forms.CheckBox()
        Me.chkToday = New System.Windows.Forms.CheckBox()
        Me.chkUpdateAfter = New System.Windows.Forms.CheckBox()
        Me.htmlEditControl1 = New Zoople.HTMLEditControl()
        Me.edtCSSBackColor = New DevExpress.XtraEditors.ColorPickEdit()
        Me.SuspendLayout()
        Me.mainRibbonControl.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.bbChangeName, Me.bbAlignLeft, Me.bbAlignCenter, Me.bbAlignRight, Me.bbAlignJustify, Me.bbFontBold, Me.bbFontItalic, Me.bbFontUnderline, Me.bbiSave, Me.bbiSaveAndClose, Me.bbiSaveAndNew, Me.bbiReset, Me.bbiDelete, Me.bbSchedule, Me.bbLayoutMobile, Me.bbExtendedProperties, Me.bbInsertImage, Me.bbShowCodes, Me.bbSpel, Me.bbSaveAndClose, Me.bbAttach, Me.bbInsertField, Me.bBSave, Me.bbSaveAs, Me.bbDelete, Me.BarSubItem2, Me.BarMdiChildrenListItem1, Me.bbRunOutlook, Me.bbRunOutlookTest, Me.bbRunOutlookRun, Me.bbFollowUp, Me.bbInsertLinkWordPress, Me.bbPreview, Me.bbSendNow, Me.bbRunOutlookPreview})
        Me.mainRibbonControl.Pages.Add(Me.mainRibbonPage)
        Me.mainRibbonPage.Text = "Campaign"
        Me.mainRibbonPage.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.rbnPageSave, Me.rbnPageSend, Me.rbnPageLayout, Me.rbnPageFormat, Me.rbnPageInsert, Me.rbnPagePreview, Me.RibbonPageGroup2, Me.RibbonPageGroup6})
        Me.rbnPageSave.Text = "Save"
        Me.rbnPageSave.ItemLinks.Add(Me.bBSave)
        Me.rbnPageSave.ItemLinks.Add(Me.bbSaveAndClose)
        Me.rbnPageSave.ItemLinks.Add(Me.bbSaveAs)
        Me.rbnPageSave.ItemLinks.Add(Me.bbChangeName)
        Me.rbnPageSave.ItemLinks.Add(Me.bbDelete)
        Me.rbnPageSend.Text = "Send"
        Me.rbnPageSend.ItemLinks.Add(Me.bbRunOutlookRun)
        Me.rbnPageSend.ItemLinks.Add(Me.bbRunOutlookPreview)
        Me.rbnPageSend.ItemLinks.Add(Me.bbRunOutlookTest)
        Me.rbnPageSend.ItemLinks.Add(Me.bbSchedule)
        Me.rbnPageSend.ItemLinks.Add(Me.bbFollowUp)
        Me.rbnPageLayout.Text = "Layout"
        Me.rbnPageLayout.ItemLinks.Add(Me.bbAlignLeft)
        Me.rbnPageLayout.ItemLinks.Add(Me.bbAlignCenter)
        Me.rbnPageLayout.ItemLinks.Add(Me.bbAlignRight)
        Me.rbnPageLayout.ItemLinks.Add(Me.bbAlignJustify)
        Me.rbnPageFormat.Text = "Format"
        Me.rbnPageFormat.ItemLinks.Add(Me.bbFontBold)
        Me.rbnPageFormat.ItemLinks.Add(Me.bbFontItalic)
        Me.rbnPageFormat.ItemLinks.Add(Me.bbFontUnderline)
        Me.rbnPageInsert.Text = "Insert"
        Me.rbnPageInsert.ItemLinks.Add(Me.bbInsertField)
        Me.rbnPageInsert.ItemLinks.Add(Me.bbInsertImage)
        Me.rbnPageInsert.ItemLinks.Add(Me.bbAttach)
        Me.rbnPageInsert.ItemLinks.Add(Me.bbInsertLinkWordPress)
        Me.rbnPagePreview.Text = "Preview"
        Me.rbnPagePreview.ItemLinks.Add(Me.bbPreview)
        Me.rbnPagePreview.ItemLinks.Add(Me.bbShowCodes)
        Me.rbnPagePreview.ItemLinks.Add(Me.bbSpel)
        Me.RibbonPageGroup2.Text = "Record"
        Me.RibbonPageGroup2.ItemLinks.Add(Me.bbiSave)
        Me.RibbonPageGroup2.ItemLinks.Add(Me.bbiSaveAndClose)
        Me.RibbonPageGroup2.ItemLinks.Add(Me.bbiSaveAndNew)
        Me.RibbonPageGroup2.ItemLinks.Add(Me.bbiReset)
        Me.RibbonPageGroup2.ItemLinks.Add(Me.bbiDelete)
        Me.RibbonPageGroup6.Text = "Options"
        Me.RibbonPageGroup6.ItemLinks.Add(Me.bbRunOutlook)
        Me.RibbonPageGroup6.ItemLinks.Add(Me.bbSendNow)
        Me.RibbonPageGroup6.ItemLinks.Add(Me.bbLayoutMobile)
        Me.RibbonPageGroup6.ItemLinks.Add(Me.bbExtendedProperties)
        Me.bbChangeName.Caption = "Change Name"
        Me.bbAlignLeft.Caption = "Left"
        Me.bbAlignCenter.Caption = "Center"
        Me.bbAlignRight.Caption = "Right"
        Me.bbAlignJustify.Caption = "Justify"
        Me.bbFontBold.Caption = "Bold"
        Me.bbFontItalic.Caption = "Italic"
        Me.bbFontUnderline.Caption = "Underline"
        Me.bbiSave.Caption = "Save"
        Me.bbiSaveAndClose.Caption = "Save and Close"
        Me.bbiSaveAndNew.Caption = "Save and New"
        Me.bbiReset.Caption = "Reset"
        Me.bbiDelete.Caption = "Delete"
        Me.bbSchedule.Caption = "Schedule"
        Me.bbLayoutMobile.Caption = "Mobile"
        Me.bbExtendedProperties.Caption = "Properties"
        Me.bbInsertImage.Caption = "Image"
        Me.bbShowCodes.Caption = "Show Codes"
        Me.bbSpel.Caption = "Spelling"
        Me.bbSaveAndClose.Caption = "Save && Close"
        Me.bbAttach.Caption = "Attachment"
        Me.bbInsertField.Caption = "Hide Fields"
        Me.bBSave.Caption = "Save"
        Me.bbSaveAs.Caption = "Save As"
        Me.bbDelete.Caption = "Delete"
        Me.bbRunOutlook.Caption = "Outlook"
        Me.bbRunOutlookTest.Caption = "Test"
        Me.bbRunOutlookRun.Caption = "Send All Emails"
        Me.bbFollowUp.Caption = "Follow Up"
        Me.bbInsertLinkWordPress.Caption = "WordPress Insert"
        Me.bbPreview.Caption = "Preview"
        Me.bbSendNow.Caption = "Send Now"
        Me.bbRunOutlookPreview.Caption = "Preview Emails"
        Me.RibbonPageGroup2.Visible = False
        Me.RibbonPageGroup6.Visible = False
        Me.mainRibbonControl.Name = "mainRibbonControl"
        Me.tcActions.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.XtraTabPage1, Me.XtraTabPage2, Me.XtraTabPage3, Me.XtraTabPage4, Me.XtraTabPage5, Me.XtraTabPage6, Me.XtraTabPage7, Me.XtraTabPage8})
        Me.XtraTabPage1.Text = "Activity"
        Me.XtraTabPage2.Text = "Note"
        Me.XtraTabPage3.Text = "History"
        Me.XtraTabPage4.Text = "Opportunity"
        Me.XtraTabPage5.Text = "Document"
        Me.XtraTabPage6.Text = "E-mail"
        Me.XtraTabPage7.Text = "Script"
        Me.XtraTabPage8.Text = "No Action"
        Me.Controls.Add(Me.pnlCampaign)
        Me.pnlCampaign.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Controls.Add(Me.pnlTop)
        Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTop.Height = 32
        Me.Controls.Add(Me.mainRibbonControl)
        Me.mainRibbonControl.Dock = System.Windows.Forms.DockStyle.Top
        Me.mainRibbonControl.Height = 120
        Me.pnlCampaign.Controls.Add(Me.pnlCampaignFill)
        Me.pnlCampaignFill.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlCampaign.Controls.Add(Me.Splitter1)
        Me.Splitter1.Dock = System.Windows.Forms.DockStyle.Right
        Me.Splitter1.Width = 4
        Me.pnlCampaign.Controls.Add(Me.pnlFields)
        Me.pnlFields.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlFields.Width = 220
        Me.pnlCampaignFill.Controls.Add(Me.pnlAutomtionLeft)
        Me.pnlAutomtionLeft.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlCampaignFill.Controls.Add(Me.pnlCampaignLeft)
        Me.pnlCampaignLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlCampaignLeft.Width = 470
        Me.pnlCampaignFill.Controls.Add(Me.pnlRemindersRight)
        Me.pnlRemindersRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlCampaignFill.Controls.Add(Me.PanelRoundedGallanex1)
        Me.PanelRoundedGallanex1.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlCampaignLeft.Controls.Add(Me.htmlEditControl1)
        Me.htmlEditControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlCampaignLeft.Controls.Add(Me.pnlCSS)
        Me.pnlCSS.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlCSS.Height = 30
        Me.pnlCampaignLeft.Controls.Add(Me.pnlEmail)
        Me.pnlEmail.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlEmail.Height = 120
        Me.pnlCampaignLeft.Controls.Add(Me.Panel1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Height = 250
        Me.pnlCampaignLeft.Controls.Add(Me.Panel3)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlAutomtionLeft.Controls.Add(Me.UsrTaskScheduleOptions1)
        Me.UsrTaskScheduleOptions1.Dock = System.Windows.Forms.DockStyle.Top
        Me.UsrTaskScheduleOptions1.Height = 120
        Me.pnlAutomtionLeft.Controls.Add(Me.Panel11)
        Me.Panel11.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel11.Height = 32
        Me.pnlAutomtionLeft.Controls.Add(Me.Panel10)
        Me.Panel10.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel10.Height = 70
        Me.pnlAutomtionLeft.Controls.Add(Me.tcActions)
        Me.tcActions.Dock = System.Windows.Forms.DockStyle.Top
        Me.tcActions.Height = 330
        Me.pnlAutomtionLeft.Controls.Add(Me.Panel2)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Height = 32
        Me.pnlAutomtionLeft.Controls.Add(Me.Panel4)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlAutomtionLeft.Controls.Add(Me.Panel8)
        Me.Panel8.Dock = System.Windows.Forms.DockStyle.Top
        Me.XtraTabPage1.Controls.Add(Me.pnlActivity)
        Me.pnlActivity.Dock = System.Windows.Forms.DockStyle.Fill
        Me.XtraTabPage2.Controls.Add(Me.pnlNotes)
        Me.pnlNotes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.XtraTabPage3.Controls.Add(Me.pnlHistory)
        Me.pnlHistory.Dock = System.Windows.Forms.DockStyle.Fill
        Me.XtraTabPage4.Controls.Add(Me.pnlOpportunity)
        Me.pnlOpportunity.Dock = System.Windows.Forms.DockStyle.Fill
        Me.XtraTabPage5.Controls.Add(Me.pnlDocument)
        Me.pnlDocument.Dock = System.Windows.Forms.DockStyle.Fill
        Me.XtraTabPage7.Controls.Add(Me.pnlCustom)
        Me.pnlCustom.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlTop.Controls.Add(Me.Label1)
        Me.Label1.Location = New System.Drawing.Point(8, 8)
        Me.Label1.Size = New System.Drawing.Size(110, 20)
        Me.pnlTop.Controls.Add(Me.lblCamID)
        Me.lblCamID.Location = New System.Drawing.Point(124, 8)
        Me.lblCamID.Size = New System.Drawing.Size(110, 20)
        Me.pnlTop.Controls.Add(Me.Label7)
        Me.Label7.Location = New System.Drawing.Point(240, 8)
        Me.Label7.Size = New System.Drawing.Size(110, 20)
        Me.pnlFields.Controls.Add(Me.Label2)
        Me.Label2.Location = New System.Drawing.Point(8, 8)
        Me.Label2.Size = New System.Drawing.Size(110, 20)
        Me.pnlFields.Controls.Add(Me.lstContactFields)
        Me.lstContactFields.Location = New System.Drawing.Point(8, 34)
        Me.lstContactFields.Size = New System.Drawing.Size(200, 220)
        Me.pnlFields.Controls.Add(Me.btnInsertField)
        Me.btnInsertField.Location = New System.Drawing.Point(8, 260)
        Me.btnInsertField.Size = New System.Drawing.Size(90, 24)
        Me.pnlFields.Controls.Add(Me.lstTableFields)
        Me.lstTableFields.Location = New System.Drawing.Point(8, 290)
        Me.lstTableFields.Size = New System.Drawing.Size(200, 160)
        Me.pnlFields.Controls.Add(Me.btnInsertFieldTable)
        Me.btnInsertFieldTable.Location = New System.Drawing.Point(8, 456)
        Me.btnInsertFieldTable.Size = New System.Drawing.Size(90, 24)
        Me.pnlEmail.Controls.Add(Me.Label30)
        Me.Label30.Location = New System.Drawing.Point(8, 8)
        Me.Label30.Size = New System.Drawing.Size(110, 20)
        Me.pnlEmail.Controls.Add(Me.btnTo)
        Me.btnTo.Location = New System.Drawing.Point(124, 8)
        Me.btnTo.Size = New System.Drawing.Size(90, 24)
        Me.pnlEmail.Controls.Add(Me.txtToCombined)
        Me.txtToCombined.Location = New System.Drawing.Point(220, 8)
        Me.txtToCombined.Size = New System.Drawing.Size(300, 22)
        Me.pnlEmail.Controls.Add(Me.Label11)
        Me.Label11.Location = New System.Drawing.Point(8, 38)
        Me.Label11.Size = New System.Drawing.Size(110, 20)
        Me.pnlEmail.Controls.Add(Me.btncc)
        Me.btncc.Location = New System.Drawing.Point(124, 38)
        Me.btncc.Size = New System.Drawing.Size(90, 24)
        Me.pnlEmail.Controls.Add(Me.txtCcCombined)
        Me.txtCcCombined.Location = New System.Drawing.Point(220, 38)
        Me.txtCcCombined.Size = New System.Drawing.Size(300, 22)
        Me.pnlEmail.Controls.Add(Me.Label17)
        Me.Label17.Location = New System.Drawing.Point(8, 68)
        Me.Label17.Size = New System.Drawing.Size(110, 20)
        Me.pnlEmail.Controls.Add(Me.btnInsertSubject)
        Me.btnInsertSubject.Location = New System.Drawing.Point(124, 68)
        Me.btnInsertSubject.Size = New System.Drawing.Size(90, 24)
        Me.pnlEmail.Controls.Add(Me.txtEmailSubject)
        Me.txtEmailSubject.Location = New System.Drawing.Point(220, 68)
        Me.txtEmailSubject.Size = New System.Drawing.Size(300, 22)
        Me.pnlEmail.Controls.Add(Me.LinkLabel1)
        Me.LinkLabel1.Location = New System.Drawing.Point(8, 98)
        Me.LinkLabel1.Size = New System.Drawing.Size(110, 20)
        Me.pnlCSS.Controls.Add(Me.lblBackColor)
        Me.lblBackColor.Location = New System.Drawing.Point(8, 8)
        Me.lblBackColor.Size = New System.Drawing.Size(110, 20)
        Me.pnlCSS.Controls.Add(Me.edtCSSBackColor)
        Me.edtCSSBackColor.Location = New System.Drawing.Point(124, 8)
        Me.edtCSSBackColor.Size = New System.Drawing.Size(120, 22)
        Me.pnlCSS.Controls.Add(Me.LinkLabel2)
        Me.LinkLabel2.Location = New System.Drawing.Point(250, 8)
        Me.LinkLabel2.Size = New System.Drawing.Size(110, 20)
        Me.Panel2.Controls.Add(Me.LabelControl1)
        Me.LabelControl1.Location = New System.Drawing.Point(8, 8)
        Me.LabelControl1.Size = New System.Drawing.Size(110, 20)
        Me.Panel2.Controls.Add(Me.cboActionType)
        Me.cboActionType.Location = New System.Drawing.Point(124, 8)
        Me.cboActionType.Size = New System.Drawing.Size(220, 22)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Label4.Location = New System.Drawing.Point(8, 8)
        Me.Label4.Size = New System.Drawing.Size(110, 20)
        Me.Panel1.Controls.Add(Me.cboType)
        Me.cboType.Location = New System.Drawing.Point(124, 8)
        Me.cboType.Size = New System.Drawing.Size(220, 22)
        Me.Panel1.Controls.Add(Me.btnContacCondition)
        Me.btnContacCondition.Location = New System.Drawing.Point(350, 8)
        Me.btnContacCondition.Size = New System.Drawing.Size(90, 24)
        Me.Panel1.Controls.Add(Me.treeGroup)
        Me.treeGroup.Location = New System.Drawing.Point(8, 38)
        Me.treeGroup.Size = New System.Drawing.Size(420, 200)
        Me.Panel1.Controls.Add(Me.GridEX_Queries)
        Me.GridEX_Queries.Location = New System.Drawing.Point(8, 38)
        Me.GridEX_Queries.Size = New System.Drawing.Size(420, 200)
        Me.Panel1.Controls.Add(Me.GridEX_Contacts)
        Me.GridEX_Contacts.Location = New System.Drawing.Point(8, 38)
        Me.GridEX_Contacts.Size = New System.Drawing.Size(420, 200)
        Me.Panel1.Controls.Add(Me.UiGroupBox1)
        Me.UiGroupBox1.Location = New System.Drawing.Point(434, 38)
        Me.UiGroupBox1.Size = New System.Drawing.Size(420, 90)
        Me.UiGroupBox1.Controls.Add(Me.lblCapText)
        Me.lblCapText.Location = New System.Drawing.Point(8, 8)
        Me.lblCapText.Size = New System.Drawing.Size(110, 20)
        Me.UiGroupBox1.Controls.Add(Me.numAutoSendCount)
        Me.numAutoSendCount.Location = New System.Drawing.Point(124, 8)
        Me.numAutoSendCount.Size = New System.Drawing.Size(260, 22)
        Me.UiGroupBox1.Controls.Add(Me.lblDailySend)
        Me.lblDailySend.Location = New System.Drawing.Point(8, 36)
        Me.lblDailySend.Size = New System.Drawing.Size(110, 20)
        Me.UiGroupBox1.Controls.Add(Me.lblDailySentText)
        Me.lblDailySentText.Location = New System.Drawing.Point(124, 36)
        Me.lblDailySentText.Size = New System.Drawing.Size(110, 20)
        Me.pnlActivity.Controls.Add(Me.Label9)
        Me.Label9.Location = New System.Drawing.Point(8, 8)
        Me.Label9.Size = New System.Drawing.Size(110, 20)
        Me.pnlActivity.Controls.Add(Me.cboActivityType)
        Me.cboActivityType.Location = New System.Drawing.Point(124, 8)
        Me.cboActivityType.Size = New System.Drawing.Size(220, 22)
        Me.pnlActivity.Controls.Add(Me.Label21)
        Me.Label21.Location = New System.Drawing.Point(8, 36)
        Me.Label21.Size = New System.Drawing.Size(110, 20)
        Me.pnlActivity.Controls.Add(Me.cboScheduledFor)
        Me.cboScheduledFor.Location = New System.Drawing.Point(124, 36)
        Me.cboScheduledFor.Size = New System.Drawing.Size(220, 22)
        Me.pnlActivity.Controls.Add(Me.Label8)
        Me.Label8.Location = New System.Drawing.Point(8, 64)
        Me.Label8.Size = New System.Drawing.Size(110, 20)
        Me.pnlActivity.Controls.Add(Me.cboActivityPriority)
        Me.cboActivityPriority.Location = New System.Drawing.Point(124, 64)
        Me.cboActivityPriority.Size = New System.Drawing.Size(220, 22)
        Me.pnlActivity.Controls.Add(Me.chkExtend)
        Me.chkExtend.Location = New System.Drawing.Point(8, 92)
        Me.chkExtend.Size = New System.Drawing.Size(160, 22)
        Me.pnlActivity.Controls.Add(Me.pnlExtend)
        Me.pnlExtend.Location = New System.Drawing.Point(8, 120)
        Me.pnlExtend.Size = New System.Drawing.Size(640, 110)
        Me.pnlExtend.Controls.Add(Me.Label3)
        Me.Label3.Location = New System.Drawing.Point(8, 8)
        Me.Label3.Size = New System.Drawing.Size(110, 20)
        Me.pnlExtend.Controls.Add(Me.cboAnchorField)
        Me.cboAnchorField.Location = New System.Drawing.Point(124, 8)
        Me.cboAnchorField.Size = New System.Drawing.Size(220, 22)
        Me.pnlExtend.Controls.Add(Me.numDayOffset)
        Me.numDayOffset.Location = New System.Drawing.Point(350, 8)
        Me.numDayOffset.Size = New System.Drawing.Size(80, 22)
        Me.pnlExtend.Controls.Add(Me.cboOffsetType)
        Me.cboOffsetType.Location = New System.Drawing.Point(436, 8)
        Me.cboOffsetType.Size = New System.Drawing.Size(220, 22)
        Me.pnlExtend.Controls.Add(Me.Label10)
        Me.Label10.Location = New System.Drawing.Point(8, 36)
        Me.Label10.Size = New System.Drawing.Size(110, 20)
        Me.pnlExtend.Controls.Add(Me.cboTime)
        Me.cboTime.Location = New System.Drawing.Point(124, 36)
        Me.cboTime.Size = New System.Drawing.Size(220, 22)
        Me.pnlExtend.Controls.Add(Me.numMinutes)
        Me.numMinutes.Location = New System.Drawing.Point(350, 36)
        Me.numMinutes.Size = New System.Drawing.Size(80, 22)
        Me.pnlExtend.Controls.Add(Me.Label12)
        Me.Label12.Location = New System.Drawing.Point(8, 64)
        Me.Label12.Size = New System.Drawing.Size(110, 20)
        Me.pnlExtend.Controls.Add(Me.cboRegarding)
        Me.cboRegarding.Location = New System.Drawing.Point(124, 64)
        Me.cboRegarding.Size = New System.Drawing.Size(220, 22)
        Me.pnlExtend.Controls.Add(Me.btnInsertRegarding)
        Me.btnInsertRegarding.Location = New System.Drawing.Point(350, 64)
        Me.btnInsertRegarding.Size = New System.Drawing.Size(90, 24)
        Me.pnlExtend.Controls.Add(Me.Label13)
        Me.Label13.Location = New System.Drawing.Point(8, 94)
        Me.Label13.Size = New System.Drawing.Size(110, 20)
        Me.pnlNotes.Controls.Add(Me.Label24)
        Me.Label24.Location = New System.Drawing.Point(8, 8)
        Me.Label24.Size = New System.Drawing.Size(110, 20)
        Me.pnlNotes.Controls.Add(Me.txtNotesDetails)
        Me.txtNotesDetails.Location = New System.Drawing.Point(8, 34)
        Me.txtNotesDetails.Size = New System.Drawing.Size(420, 140)
        Me.pnlHistory.Controls.Add(Me.Label14)
        Me.Label14.Location = New System.Drawing.Point(8, 8)
        Me.Label14.Size = New System.Drawing.Size(110, 20)
        Me.pnlHistory.Controls.Add(Me.cboHistoryTypes)
        Me.cboHistoryTypes.Location = New System.Drawing.Point(124, 8)
        Me.cboHistoryTypes.Size = New System.Drawing.Size(220, 22)
        Me.pnlHistory.Controls.Add(Me.Label15)
        Me.Label15.Location = New System.Drawing.Point(8, 36)
        Me.Label15.Size = New System.Drawing.Size(110, 20)
        Me.pnlHistory.Controls.Add(Me.cboHistoryResults)
        Me.cboHistoryResults.Location = New System.Drawing.Point(124, 36)
        Me.cboHistoryResults.Size = New System.Drawing.Size(220, 22)
        Me.pnlHistory.Controls.Add(Me.lblReguard)
        Me.lblReguard.Location = New System.Drawing.Point(8, 64)
        Me.lblReguard.Size = New System.Drawing.Size(110, 20)
        Me.pnlHistory.Controls.Add(Me.cboHistoryRegarding)
        Me.cboHistoryRegarding.Location = New System.Drawing.Point(124, 64)
        Me.cboHistoryRegarding.Size = New System.Drawing.Size(220, 22)
        Me.pnlHistory.Controls.Add(Me.Label16)
        Me.Label16.Location = New System.Drawing.Point(8, 92)
        Me.Label16.Size = New System.Drawing.Size(110, 20)
        Me.pnlHistory.Controls.Add(Me.txtHistoryDetails)
        Me.txtHistoryDetails.Location = New System.Drawing.Point(8, 118)
        Me.txtHistoryDetails.Size = New System.Drawing.Size(420, 120)
        Me.pnlOpportunity.Controls.Add(Me.Label18)
        Me.Label18.Location = New System.Drawing.Point(8, 8)
        Me.Label18.Size = New System.Drawing.Size(110, 20)
        Me.pnlOpportunity.Controls.Add(Me.txtOppName)
        Me.txtOppName.Location = New System.Drawing.Point(124, 8)
        Me.txtOppName.Size = New System.Drawing.Size(260, 22)
        Me.pnlOpportunity.Controls.Add(Me.Label19)
        Me.Label19.Location = New System.Drawing.Point(8, 36)
        Me.Label19.Size = New System.Drawing.Size(110, 20)
        Me.pnlOpportunity.Controls.Add(Me.cboProcess)
        Me.cboProcess.Location = New System.Drawing.Point(124, 36)
        Me.cboProcess.Size = New System.Drawing.Size(220, 22)
        Me.pnlOpportunity.Controls.Add(Me.cboStage)
        Me.cboStage.Location = New System.Drawing.Point(350, 36)
        Me.cboStage.Size = New System.Drawing.Size(220, 22)
        Me.pnlOpportunity.Controls.Add(Me.chkAddProduct)
        Me.chkAddProduct.Location = New System.Drawing.Point(8, 64)
        Me.chkAddProduct.Size = New System.Drawing.Size(160, 22)
        Me.pnlOpportunity.Controls.Add(Me.cboProducts)
        Me.cboProducts.Location = New System.Drawing.Point(174, 64)
        Me.cboProducts.Size = New System.Drawing.Size(220, 22)
        Me.pnlOpportunity.Controls.Add(Me.pnlProductDescription)
        Me.pnlProductDescription.Location = New System.Drawing.Point(8, 92)
        Me.pnlProductDescription.Size = New System.Drawing.Size(640, 60)
        Me.pnlOpportunity.Controls.Add(Me.lblText)
        Me.lblText.Location = New System.Drawing.Point(8, 158)
        Me.lblText.Size = New System.Drawing.Size(110, 20)
        Me.pnlProductDescription.Controls.Add(Me.Label20)
        Me.Label20.Location = New System.Drawing.Point(8, 8)
        Me.Label20.Size = New System.Drawing.Size(110, 20)
        Me.pnlProductDescription.Controls.Add(Me.numQuantity)
        Me.numQuantity.Location = New System.Drawing.Point(124, 8)
        Me.numQuantity.Size = New System.Drawing.Size(80, 22)
        Me.pnlProductDescription.Controls.Add(Me.Label22)
        Me.Label22.Location = New System.Drawing.Point(210, 8)
        Me.Label22.Size = New System.Drawing.Size(110, 20)
        Me.pnlProductDescription.Controls.Add(Me.numCost)
        Me.numCost.Location = New System.Drawing.Point(326, 8)
        Me.numCost.Size = New System.Drawing.Size(80, 22)
        Me.pnlProductDescription.Controls.Add(Me.Label23)
        Me.Label23.Location = New System.Drawing.Point(8, 36)
        Me.Label23.Size = New System.Drawing.Size(110, 20)
        Me.pnlProductDescription.Controls.Add(Me.numPrice)
        Me.numPrice.Location = New System.Drawing.Point(124, 36)
        Me.numPrice.Size = New System.Drawing.Size(80, 22)
        Me.pnlProductDescription.Controls.Add(Me.Label25)
        Me.Label25.Location = New System.Drawing.Point(210, 36)
        Me.Label25.Size = New System.Drawing.Size(110, 20)
        Me.pnlProductDescription.Controls.Add(Me.numDiscount)
        Me.numDiscount.Location = New System.Drawing.Point(326, 36)
        Me.numDiscount.Size = New System.Drawing.Size(80, 22)
        Me.pnlDocument.Controls.Add(Me.Label26)
        Me.Label26.Location = New System.Drawing.Point(8, 8)
        Me.Label26.Size = New System.Drawing.Size(110, 20)
        Me.pnlDocument.Controls.Add(Me.cboTemplatesDocument)
        Me.cboTemplatesDocument.Location = New System.Drawing.Point(124, 8)
        Me.cboTemplatesDocument.Size = New System.Drawing.Size(220, 22)
        Me.pnlDocument.Controls.Add(Me.Label27)
        Me.Label27.Location = New System.Drawing.Point(8, 36)
        Me.Label27.Size = New System.Drawing.Size(110, 20)
        Me.pnlDocument.Controls.Add(Me.cboOutputPrinterNames)
        Me.cboOutputPrinterNames.Location = New System.Drawing.Point(124, 36)
        Me.cboOutputPrinterNames.Size = New System.Drawing.Size(220, 22)
        Me.XtraTabPage6.Controls.Add(Me.Label28)
        Me.Label28.Location = New System.Drawing.Point(8, 8)
        Me.Label28.Size = New System.Drawing.Size(110, 20)
        Me.XtraTabPage6.Controls.Add(Me.txtEmailSubjectAuto)
        Me.txtEmailSubjectAuto.Location = New System.Drawing.Point(124, 8)
        Me.txtEmailSubjectAuto.Size = New System.Drawing.Size(260, 22)
        Me.XtraTabPage6.Controls.Add(Me.btnInsertFieldSubject)
        Me.btnInsertFieldSubject.Location = New System.Drawing.Point(390, 8)
        Me.btnInsertFieldSubject.Size = New System.Drawing.Size(90, 24)
        Me.XtraTabPage6.Controls.Add(Me.lblEmailTemplate)
        Me.lblEmailTemplate.Location = New System.Drawing.Point(8, 38)
        Me.lblEmailTemplate.Size = New System.Drawing.Size(110, 20)
        Me.XtraTabPage6.Controls.Add(Me.cboTemplatesEmailBody)
        Me.cboTemplatesEmailBody.Location = New System.Drawing.Point(124, 38)
        Me.cboTemplatesEmailBody.Size = New System.Drawing.Size(220, 22)
        Me.XtraTabPage6.Controls.Add(Me.btnEditBodyImg)
        Me.btnEditBodyImg.Location = New System.Drawing.Point(350, 38)
        Me.btnEditBodyImg.Size = New System.Drawing.Size(90, 24)
        Me.XtraTabPage6.Controls.Add(Me.uiBtnAddTemplate)
        Me.uiBtnAddTemplate.Location = New System.Drawing.Point(446, 38)
        Me.uiBtnAddTemplate.Size = New System.Drawing.Size(90, 24)
        Me.XtraTabPage6.Controls.Add(Me.uiBtnNew)
        Me.uiBtnNew.Location = New System.Drawing.Point(542, 38)
        Me.uiBtnNew.Size = New System.Drawing.Size(90, 24)
        Me.XtraTabPage6.Controls.Add(Me.Label34)
        Me.Label34.Location = New System.Drawing.Point(8, 68)
        Me.Label34.Size = New System.Drawing.Size(110, 20)
        Me.XtraTabPage6.Controls.Add(Me.cboTemplatesEmailAttachment)
        Me.cboTemplatesEmailAttachment.Location = New System.Drawing.Point(124, 68)
        Me.cboTemplatesEmailAttachment.Size = New System.Drawing.Size(220, 22)
        Me.XtraTabPage6.Controls.Add(Me.txtEmailAttachmentName)
        Me.txtEmailAttachmentName.Location = New System.Drawing.Point(350, 68)
        Me.txtEmailAttachmentName.Size = New System.Drawing.Size(260, 22)
        Me.XtraTabPage6.Controls.Add(Me.btnInsertAttachment)
        Me.btnInsertAttachment.Location = New System.Drawing.Point(616, 68)
        Me.btnInsertAttachment.Size = New System.Drawing.Size(90, 24)
        Me.XtraTabPage6.Controls.Add(Me.Label29)
        Me.Label29.Location = New System.Drawing.Point(8, 98)
        Me.Label29.Size = New System.Drawing.Size(110, 20)
        Me.XtraTabPage6.Controls.Add(Me.chklstEmailFlds)
        Me.chklstEmailFlds.Location = New System.Drawing.Point(124, 98)
        Me.chklstEmailFlds.Size = New System.Drawing.Size(220, 90)
        Me.XtraTabPage6.Controls.Add(Me.chkRecordManager)
        Me.chkRecordManager.Location = New System.Drawing.Point(350, 98)
        Me.chkRecordManager.Size = New System.Drawing.Size(160, 22)
        Me.XtraTabPage6.Controls.Add(Me.txtCC)
        Me.txtCC.Location = New System.Drawing.Point(516, 98)
        Me.txtCC.Size = New System.Drawing.Size(260, 22)
        Me.XtraTabPage6.Controls.Add(Me.Label35)
        Me.Label35.Location = New System.Drawing.Point(8, 194)
        Me.Label35.Size = New System.Drawing.Size(110, 20)
        Me.XtraTabPage6.Controls.Add(Me.btnInsertOpp)
        Me.btnInsertOpp.Location = New System.Drawing.Point(124, 194)
        Me.btnInsertOpp.Size = New System.Drawing.Size(90, 24)
        Me.pnlCustom.Controls.Add(Me.uiBtnScriptEdit)
        Me.uiBtnScriptEdit.Location = New System.Drawing.Point(8, 8)
        Me.uiBtnScriptEdit.Size = New System.Drawing.Size(90, 24)
        Me.pnlCustom.Controls.Add(Me.txtScriptCode)
        Me.txtScriptCode.Location = New System.Drawing.Point(8, 38)
        Me.txtScriptCode.Size = New System.Drawing.Size(600, 240)
        Me.XtraTabPage8.Controls.Add(Me.Label31)
        Me.Label31.Location = New System.Drawing.Point(8, 8)
        Me.Label31.Size = New System.Drawing.Size(110, 20)
        Me.XtraTabPage8.Controls.Add(Me.Label36)
        Me.Label36.Location = New System.Drawing.Point(8, 34)
        Me.Label36.Size = New System.Drawing.Size(110, 20)
        Me.Panel10.Controls.Add(Me.Label32)
        Me.Label32.Location = New System.Drawing.Point(8, 8)
        Me.Label32.Size = New System.Drawing.Size(110, 20)
        Me.Panel10.Controls.Add(Me.cboFields)
        Me.cboFields.Location = New System.Drawing.Point(124, 8)
        Me.cboFields.Size = New System.Drawing.Size(220, 22)
        Me.Panel10.Controls.Add(Me.txtText)
        Me.txtText.Location = New System.Drawing.Point(350, 8)
        Me.txtText.Size = New System.Drawing.Size(200, 22)
        Me.Panel10.Controls.Add(Me.dtDate)
        Me.dtDate.Location = New System.Drawing.Point(350, 8)
        Me.dtDate.Size = New System.Drawing.Size(160, 22)
        Me.Panel10.Controls.Add(Me.cboYesNo)
        Me.cboYesNo.Location = New System.Drawing.Point(350, 8)
        Me.cboYesNo.Size = New System.Drawing.Size(220, 22)
        Me.Panel10.Controls.Add(Me.cboDropDown)
        Me.cboDropDown.Location = New System.Drawing.Point(350, 8)
        Me.cboDropDown.Size = New System.Drawing.Size(220, 22)
        Me.Panel10.Controls.Add(Me.NumericEditBox)
        Me.NumericEditBox.Location = New System.Drawing.Point(350, 8)
        Me.NumericEditBox.Size = New System.Drawing.Size(80, 22)
        Me.Panel10.Controls.Add(Me.chkToday)
        Me.chkToday.Location = New System.Drawing.Point(436, 8)
        Me.chkToday.Size = New System.Drawing.Size(160, 22)
        Me.Panel10.Controls.Add(Me.chkUpdateAfter)
        Me.chkUpdateAfter.Location = New System.Drawing.Point(8, 36)
        Me.chkUpdateAfter.Size = New System.Drawing.Size(160, 22)
        Me.Panel10.Controls.Add(Me.chkCreateHistory)
        Me.chkCreateHistory.Location = New System.Drawing.Point(174, 36)
        Me.chkCreateHistory.Size = New System.Drawing.Size(160, 22)
        Me.Panel11.Controls.Add(Me.LabelControl5)
        Me.LabelControl5.Location = New System.Drawing.Point(8, 8)
        Me.LabelControl5.Size = New System.Drawing.Size(110, 20)
        Me.Panel11.Controls.Add(Me.chkRunonStartup)
        Me.chkRunonStartup.Location = New System.Drawing.Point(124, 8)
        Me.chkRunonStartup.Size = New System.Drawing.Size(160, 22)
        Me.Panel11.Controls.Add(Me.chkRunOnShutdown)
        Me.chkRunOnShutdown.Location = New System.Drawing.Point(290, 8)
        Me.chkRunOnShutdown.Size = New System.Drawing.Size(160, 22)
        Me.Panel4.Controls.Add(Me.Label33)
        Me.Label33.Location = New System.Drawing.Point(8, 8)
        Me.Label33.Size = New System.Drawing.Size(110, 20)
        Me.Panel8.Controls.Add(Me.LabelControl4)
        Me.LabelControl4.Location = New System.Drawing.Point(8, 8)
        Me.LabelControl4.Size = New System.Drawing.Size(110, 20)
        Me.lstContactFields.Name = "lstContactFields"
        Me.btnInsertField.Text = "Insert"
        Me.btnInsertField.Name = "btnInsertField"
        Me.LinkLabel1.Text = "CAN-SPAM compliance"
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.Label11.Text = "Cc"
        Me.Label11.Name = "Label11"
        Me.Label17.Text = "Subject"
        Me.Label17.Name = "Label17"
        Me.lblDailySend.Text = "Takes"
        Me.lblDailySend.Name = "lblDailySend"
        Me.numAutoSendCount.Name = "numAutoSendCount"
        Me.Label2.Text = "Fields"
        Me.Label2.Name = "Label2"
        Me.pnlFields.Name = "pnlFields"
        Me.Splitter1.Name = "Splitter1"
        Me.GridEX_Queries.Name = "GridEX_Queries"
        Me.treeGroup.Name = "treeGroup"
        Me.pnlCSS.Name = "pnlCSS"
        Me.lblBackColor.Text = "Page color"
        Me.lblBackColor.Name = "lblBackColor"
        Me.LinkLabel2.Text = "Bulk e-mail practices"
        Me.LinkLabel2.Name = "LinkLabel2"
        Me.cboType.Name = "cboType"
        Me.pnlCampaign.Name = "pnlCampaign"
        Me.pnlCampaignFill.Name = "pnlCampaignFill"
        Me.pnlRemindersRight.Name = "pnlRemindersRight"
        Me.pnlCampaignLeft.Name = "pnlCampaignLeft"
        Me.PanelRoundedGallanex1.Name = "PanelRoundedGallanex1"
        Me.UiGroupBox1.Name = "UiGroupBox1"
        Me.lblDailySentText.Text = ""
        Me.lblDailySentText.Name = "lblDailySentText"
        Me.lblCapText.Text = "Send per run"
        Me.lblCapText.Name = "lblCapText"
        Me.UsrTaskScheduleOptions1.Name = "UsrTaskScheduleOptions1"
        Me.btnInsertFieldTable.Text = "Table Fields"
        Me.btnInsertFieldTable.Name = "btnInsertFieldTable"
        Me.lstTableFields.Name = "lstTableFields"
        Me.btnContacCondition.Text = "Conditions"
        Me.btnContacCondition.Name = "btnContacCondition"
        Me.pnlAutomtionLeft.Name = "pnlAutomtionLeft"
        Me.tcActions.Name = "tcActions"
        Me.XtraTabPage1.Name = "XtraTabPage1"
        Me.pnlActivity.Name = "pnlActivity"
        Me.cboActivityPriority.Name = "cboActivityPriority"
        Me.cboScheduledFor.Name = "cboScheduledFor"
        Me.Label21.Text = "Scheduled for"
        Me.Label21.Name = "Label21"
        Me.chkExtend.Text = "Schedule from a date"
        Me.chkExtend.Name = "chkExtend"
        Me.cboActivityType.Name = "cboActivityType"
        Me.Label9.Text = "Type"
        Me.Label9.Name = "Label9"
        Me.pnlExtend.Name = "pnlExtend"
        Me.btnInsertRegarding.Text = "Field..."
        Me.btnInsertRegarding.Name = "btnInsertRegarding"
        Me.numMinutes.Name = "numMinutes"
        Me.cboAnchorField.Name = "cboAnchorField"
        Me.cboTime.Name = "cboTime"
        Me.numDayOffset.Name = "numDayOffset"
        Me.cboRegarding.Name = "cboRegarding"
        Me.cboOffsetType.Name = "cboOffsetType"
        Me.Label8.Text = "Priority"
        Me.Label8.Name = "Label8"
        Me.Label3.Text = "Date from"
        Me.Label3.Name = "Label3"
        Me.Label10.Text = "Time"
        Me.Label10.Name = "Label10"
        Me.Label12.Text = "Regarding"
        Me.Label12.Name = "Label12"
        Me.Label13.Text = ""
        Me.Label13.Name = "Label13"
        Me.XtraTabPage2.Name = "XtraTabPage2"
        Me.pnlNotes.Name = "pnlNotes"
        Me.txtNotesDetails.Name = "txtNotesDetails"
        Me.Label24.Text = "Note"
        Me.Label24.Name = "Label24"
        Me.XtraTabPage3.Name = "XtraTabPage3"
        Me.pnlHistory.Name = "pnlHistory"
        Me.txtHistoryDetails.Name = "txtHistoryDetails"
        Me.cboHistoryRegarding.Name = "cboHistoryRegarding"
        Me.cboHistoryTypes.Name = "cboHistoryTypes"
        Me.cboHistoryResults.Name = "cboHistoryResults"
        Me.Label14.Text = "History type"
        Me.Label14.Name = "Label14"
        Me.Label15.Text = "Result"
        Me.Label15.Name = "Label15"
        Me.lblReguard.Text = "Regarding"
        Me.lblReguard.Name = "lblReguard"
        Me.Label16.Text = "Details"
        Me.Label16.Name = "Label16"
        Me.XtraTabPage4.Name = "XtraTabPage4"
        Me.pnlOpportunity.Name = "pnlOpportunity"
        Me.Label18.Text = "Name"
        Me.Label18.Name = "Label18"
        Me.txtOppName.Name = "txtOppName"
        Me.cboProcess.Name = "cboProcess"
        Me.cboStage.Name = "cboStage"
        Me.cboProducts.Name = "cboProducts"
        Me.Label19.Text = "Process / stage"
        Me.Label19.Name = "Label19"
        Me.lblText.Text = ""
        Me.lblText.Name = "lblText"
        Me.chkAddProduct.Text = "Add product"
        Me.chkAddProduct.Name = "chkAddProduct"
        Me.pnlProductDescription.Name = "pnlProductDescription"
        Me.numPrice.Name = "numPrice"
        Me.numCost.Name = "numCost"
        Me.numDiscount.Name = "numDiscount"
        Me.numQuantity.Name = "numQuantity"
        Me.Label20.Text = "Quantity"
        Me.Label20.Name = "Label20"
        Me.Label22.Text = "Cost"
        Me.Label22.Name = "Label22"
        Me.Label23.Text = "Price"
        Me.Label23.Name = "Label23"
        Me.Label25.Text = "Discount"
        Me.Label25.Name = "Label25"
        Me.XtraTabPage5.Name = "XtraTabPage5"
        Me.pnlDocument.Name = "pnlDocument"
        Me.cboOutputPrinterNames.Name = "cboOutputPrinterNames"
        Me.cboTemplatesDocument.Name = "cboTemplatesDocument"
        Me.Label26.Text = "Template"
        Me.Label26.Name = "Label26"
        Me.Label27.Text = "Printer"
        Me.Label27.Name = "Label27"
        Me.XtraTabPage6.Name = "XtraTabPage6"
        Me.btnInsertOpp.Text = "Field..."
        Me.btnInsertOpp.Name = "btnInsertOpp"
        Me.XtraTabPage7.Name = "XtraTabPage7"
        Me.pnlCustom.Name = "pnlCustom"
        Me.txtScriptCode.Name = "txtScriptCode"
        Me.uiBtnScriptEdit.Text = "Edit script"
        Me.uiBtnScriptEdit.Name = "uiBtnScriptEdit"
        Me.cboActionType.Name = "cboActionType"
        Me.Panel1.Name = "Panel1"
        Me.Panel8.Name = "Panel8"
        Me.LabelControl4.Text = ""
        Me.LabelControl4.Name = "LabelControl4"
        Me.Label32.Text = "Update field"
        Me.Label32.Name = "Label32"
        Me.cboYesNo.Name = "cboYesNo"
        Me.NumericEditBox.Name = "NumericEditBox"
        Me.Label33.Text = ""
        Me.Label33.Name = "Label33"
        Me.cboDropDown.Name = "cboDropDown"
        Me.txtText.Name = "txtText"
        Me.cboFields.Name = "cboFields"
        Me.dtDate.Name = "dtDate"
        Me.Panel10.Name = "Panel10"
        Me.Panel11.Name = "Panel11"
        Me.LabelControl5.Text = "Run"
        Me.LabelControl5.Name = "LabelControl5"
        Me.chkRunonStartup.Text = "On start-up"
        Me.chkRunonStartup.Name = "chkRunonStartup"
        Me.chkRunOnShutdown.Text = "On shut-down"
        Me.chkRunOnShutdown.Name = "chkRunOnShutdown"
        Me.Panel2.Name = "Panel2"
        Me.Panel4.Name = "Panel4"
        Me.LabelControl1.Text = "Action"
        Me.LabelControl1.Name = "LabelControl1"
        Me.Label4.Text = "Contacts from"
        Me.Label4.Name = "Label4"
        Me.Label7.Text = ""
        Me.Label7.Name = "Label7"
        Me.pnlTop.Name = "pnlTop"
        Me.Label1.Text = "Campaign"
        Me.Label1.Name = "Label1"
        Me.txtEmailSubject.Name = "txtEmailSubject"
        Me.txtCcCombined.Name = "txtCcCombined"
        Me.txtToCombined.Name = "txtToCombined"
        Me.Panel3.Name = "Panel3"
        Me.btncc.Text = "Cc..."
        Me.btncc.Name = "btncc"
        Me.btnTo.Text = "To..."
        Me.btnTo.Name = "btnTo"
        Me.lblCamID.Text = ""
        Me.lblCamID.Name = "lblCamID"
        Me.pnlEmail.Name = "pnlEmail"
        Me.btnInsertSubject.Text = "Name..."
        Me.btnInsertSubject.Name = "btnInsertSubject"
        Me.Label30.Text = "To"
        Me.Label30.Name = "Label30"
        Me.btnEditBodyImg.Text = "Edit"
        Me.btnEditBodyImg.Name = "btnEditBodyImg"
        Me.uiBtnAddTemplate.Text = "Add..."
        Me.uiBtnAddTemplate.Name = "uiBtnAddTemplate"
        Me.chkRecordManager.Text = "Record manager"
        Me.chkRecordManager.Name = "chkRecordManager"
        Me.txtCC.Name = "txtCC"
        Me.uiBtnNew.Text = "New..."
        Me.uiBtnNew.Name = "uiBtnNew"
        Me.btnInsertAttachment.Text = "Field..."
        Me.btnInsertAttachment.Name = "btnInsertAttachment"
        Me.txtEmailAttachmentName.Name = "txtEmailAttachmentName"
        Me.Label34.Text = "Attachment"
        Me.Label34.Name = "Label34"
        Me.cboTemplatesEmailAttachment.Name = "cboTemplatesEmailAttachment"
        Me.chklstEmailFlds.Name = "chklstEmailFlds"
        Me.cboTemplatesEmailBody.Name = "cboTemplatesEmailBody"
        Me.txtEmailSubjectAuto.Name = "txtEmailSubjectAuto"
        Me.Label28.Text = "Subject"
        Me.Label28.Name = "Label28"
        Me.Label29.Text = "Send to"
        Me.Label29.Name = "Label29"
        Me.lblEmailTemplate.Text = "Body template"
        Me.lblEmailTemplate.Name = "lblEmailTemplate"
        Me.XtraTabPage8.Name = "XtraTabPage8"
        Me.Label31.Text = "No action: the records are only updated."
        Me.Label31.Name = "Label31"
        Me.Label36.Text = ""
        Me.Label36.Name = "Label36"
        Me.Label35.Text = "Opportunity"
        Me.Label35.Name = "Label35"
        Me.btnInsertFieldSubject.Text = "Field..."
        Me.btnInsertFieldSubject.Name = "btnInsertFieldSubject"
        Me.GridEX_Contacts.Name = "GridEX_Contacts"
        Me.chkCreateHistory.Text = "Create history"
        Me.chkCreateHistory.Name = "chkCreateHistory"
        Me.chkToday.Text = "Today"
        Me.chkToday.Name = "chkToday"
        Me.chkUpdateAfter.Text = "Update after"
        Me.chkUpdateAfter.Name = "chkUpdateAfter"
        Me.htmlEditControl1.Name = "htmlEditControl1"
        Me.edtCSSBackColor.Name = "edtCSSBackColor"
        Me.pnlAutomtionLeft.AutoScroll = True
        Me.GridEX_Queries.DesignTimeLayout = New Janus.Windows.GridEX.GridEXLayout()
        Me.GridEX_Contacts.DesignTimeLayout = New Janus.Windows.GridEX.GridEXLayout()
        Me.numDayOffset.Minimum = -10000
        Me.numDayOffset.Maximum = 10000
        Me.numMinutes.Maximum = 1440
        Me.numQuantity.Maximum = 1000000
        Me.OpenFileDialog1.Filter = "Images|*.png;*.jpg;*.jpeg;*.gif;*.bmp"
        Me.treeGroup.DrawMode = System.Windows.Forms.TreeViewDrawMode.OwnerDrawText
        Me.treeGroup.HideSelection = False
        AddHandler Me.bBSave.ItemClick, AddressOf bBSave_ItemClick
        AddHandler Me.bbSaveAndClose.ItemClick, AddressOf bbSaveAndClose_ItemClick
        AddHandler Me.bbSaveAs.ItemClick, AddressOf bbSaveAs_ItemClick
        AddHandler Me.bbChangeName.ItemClick, AddressOf bbChangeName_ItemClick
        AddHandler Me.bbDelete.ItemClick, AddressOf bbDelete_ItemClick
        AddHandler Me.bbRunOutlookRun.ItemClick, AddressOf bbRunOutlookRun_ItemClick
        AddHandler Me.bbRunOutlookPreview.ItemClick, AddressOf bbRunOutlookPreview_ItemClick
        AddHandler Me.bbRunOutlookTest.ItemClick, AddressOf bbRunOutlookTest_ItemClick
        AddHandler Me.bbSchedule.ItemClick, AddressOf uiBtnSchedule_Click
        AddHandler Me.bbAlignLeft.ItemClick, AddressOf bbAlignLeft_ItemClick
        AddHandler Me.bbAlignCenter.ItemClick, AddressOf bbAlignCenter_ItemClick
        AddHandler Me.bbAlignRight.ItemClick, AddressOf bbAlignRight_ItemClick
        AddHandler Me.bbAlignJustify.ItemClick, AddressOf bbAlignJustify_ItemClick
        AddHandler Me.bbFontBold.ItemClick, AddressOf bbFontBold_ItemClick
        AddHandler Me.bbFontItalic.ItemClick, AddressOf bbFontItalic_ItemClick
        AddHandler Me.bbFontUnderline.ItemClick, AddressOf bbFontUnderline_ItemClick
        AddHandler Me.bbInsertField.ItemClick, AddressOf bbInsertField_ItemClick
        AddHandler Me.bbInsertImage.ItemClick, AddressOf bbInsertImage_ItemClick
        AddHandler Me.bbAttach.ItemClick, AddressOf bbAttach_ItemClick
        AddHandler Me.bbInsertLinkWordPress.ItemClick, AddressOf btnInsertLink_Click
        AddHandler Me.bbPreview.ItemClick, AddressOf BarButtonItem1_ItemClick
        AddHandler Me.bbShowCodes.ItemClick, AddressOf bbShowCodes_ItemClick
        AddHandler Me.bbSpel.ItemClick, AddressOf bbSpel_ItemClick
        AddHandler Me.cboFields.SelectedIndexChanged, AddressOf cboFields_SelectedIndexChanged
        AddHandler Me.chkAddProduct.CheckedChanged, AddressOf chkAddProduct_CheckedChanged
        AddHandler Me.cboProcess.SelectedIndexChanged, AddressOf cboProcess_SelectedIndexChanged
        AddHandler Me.cboHistoryTypes.SelectedIndexChanged, AddressOf cboHistoryTypes_SelectedIndexChanged
        AddHandler Me.cboActionType.SelectedIndexChanged, AddressOf cboAction_SelectedIndexChanged
        AddHandler Me.cboType.SelectedIndexChanged, AddressOf cboCampaignType_SelectedIndexChanged
        AddHandler Me.treeGroup.DrawNode, AddressOf myTreeView_DrawNode
        AddHandler Me.treeGroup.AfterSelect, AddressOf treeGroup_AfterSelect
        AddHandler Me.htmlEditControl1.UserInteraction, AddressOf HtmlEditControl1_UserInteraction
        AddHandler Me.btnTo.Click, AddressOf btnTo_Click
        AddHandler Me.txtToCombined.Click, AddressOf txtToCombined_Click
        AddHandler Me.btncc.Click, AddressOf btncc_Click
        AddHandler Me.txtCcCombined.Click, AddressOf txtCcCombined_Click
        AddHandler Me.LinkLabel1.LinkClicked, AddressOf LinkLabel1_LinkClicked
        AddHandler Me.LinkLabel2.LinkClicked, AddressOf LinkLabel2_LinkClicked
        AddHandler Me.edtCSSBackColor.EditValueChanged, AddressOf edtCSSBackColor_EditValueChanged
        AddHandler Me.txtEmailSubject.Validated, AddressOf txtEmailSubject_Validated
        AddHandler Me.GridEX_Queries.SelectionChanged, AddressOf GridEX_Queries_SelectionChanged
        AddHandler Me.numAutoSendCount.TextChanged, AddressOf numAutoSendCount_ValueChanged
        AddHandler Me.btnContacCondition.Click, AddressOf btnContacCondition_Click
        Me.ClientSize = New System.Drawing.Size(1300, 800)
        Me.Name = "frmCampaignEditor"
        Me.Text = "Campaign"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.ResumeLayout(False)
    End Sub

End Class
