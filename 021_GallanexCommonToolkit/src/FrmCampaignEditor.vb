' Declares the controls and private state of frmCampaignEditor, a Windows Forms form marked as
' designer-generated. The controls come from three libraries: standard Windows Forms, DevExpress
' (ribbon, bar items, tab pages, rich edit, check edits) and Janus (GridEX, UIComboBox,
' UIGroupBox, NumericEditBox), so similar-looking fields expose different APIs. Every field from
' lstContactFields through btnInsertFieldSubject is Friend WithEvents, so Handles clauses can bind
' to it, and the binding follows whatever instance the field currently holds. The private fields
' at the end hold the host objects, DataSets, current row, task name and automation type, which
' are shared by whatever code runs on this instance.
Imports Janus.Windows.UI.Dock
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraBars
Imports Gallanex.Common.GridEx
Imports DevExpress.XtraTab
Imports DevExpress.XtraEditors
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Classes
Imports DevExpress.XtraRichEdit
Imports DevExpress.XtraRichEdit.API.Native
Imports Microsoft.Win32.TaskScheduler
Imports Gallanex.Common.Toolkit.CampaignActionInterface
Imports Act.UI
Imports Zoople

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmCampaignEditor
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents means that assigning a new control to this field unhooks every Handles handler
    ''' from the old instance and hooks it to the new one, and assigning Nothing unhooks them all.
    ''' Friend makes the field readable and replaceable from anywhere in the assembly, not just this
    ''' form. A ListBox reports SelectedIndex -1 and SelectedItem Nothing when no row is selected,
    ''' so readers must allow for that case.
    ''' </summary>
    Friend WithEvents lstContactFields As System.Windows.Forms.ListBox
    ''' <summary>
    ''' A Button raises Click only while it is Enabled and Visible, so toggling either also switches
    ''' off any Handles handler bound to this field.
    ''' </summary>
    Friend WithEvents btnInsertField As System.Windows.Forms.Button
    ''' <summary>
    ''' A LinkLabel raises LinkClicked when its link area is clicked, which is separate from the
    ''' ordinary Click event.
    ''' </summary>
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents lblDailySend As System.Windows.Forms.Label
    ''' <summary>
    ''' Although the name starts with num, the declared type is BaseControlUICharacter, the same
    ''' type as txtNotesDetails and txtEmailSubject, not NumericUpDown like numMinutes. Code must
    ''' use the members of that type.
    ''' </summary>
    Friend WithEvents numAutoSendCount As Gallanex.Common.Classes.CustomControls.BaseControlUICharacter
    Friend WithEvents RibbonPageGroup2 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    ''' <summary>
    ''' Two BarAndDockingController instances are declared side by side. Each keeps its own
    ''' settings, so changing one does not affect the other.
    ''' </summary>
    Friend WithEvents StyleControlGrey As DevExpress.XtraBars.BarAndDockingController
    Friend WithEvents StyleControlWhite As DevExpress.XtraBars.BarAndDockingController
    ''' <summary>
    ''' In the DevExpress ribbon, a RibbonControl holds RibbonPages, a RibbonPage holds
    ''' RibbonPageGroups, and a group shows links to BarItems. A bar button has to be linked into a
    ''' group to appear on this page.
    ''' </summary>
    Friend WithEvents mainRibbonPage As DevExpress.XtraBars.Ribbon.RibbonPage
    Friend WithEvents rbnPageSave As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents bbChangeName As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents rbnPageLayout As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents bbAlignLeft As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbAlignCenter As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbAlignRight As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbAlignJustify As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents rbnPageFormat As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents bbFontBold As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbFontItalic As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbFontUnderline As DevExpress.XtraBars.BarButtonItem
    ''' <summary>
    ''' The bbi-prefixed fields are separate from bbSaveAndClose, bBSave and bbDelete further down.
    ''' VB identifiers ignore case, so a new field named BBSAVE would clash with bBSave.
    ''' </summary>
    Friend WithEvents bbiSave As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiSaveAndClose As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiSaveAndNew As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiReset As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiDelete As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbSchedule As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbLayoutMobile As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbExtendedProperties As DevExpress.XtraBars.BarButtonItem
    ''' <summary>
    ''' mainRibbonControl owns the BarItems declared here, so a Handles bbX.ItemClick handler fires
    ''' when any link to that item is clicked.
    ''' </summary>
    Friend WithEvents mainRibbonControl As DevExpress.XtraBars.Ribbon.RibbonControl
    Friend WithEvents bbInsertImage As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbShowCodes As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbSpel As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents rbnPagePreview As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents pnlFields As System.Windows.Forms.Panel
    ''' <summary>
    ''' A WinForms Splitter resizes the control docked just before it in z-order. Changing the
    ''' docking order of the neighbouring panels changes which control it resizes.
    ''' </summary>
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    ''' <summary>
    ''' A Janus GridEX control rather than a WinForms DataGridView, so its rows, columns and events
    ''' follow the Janus API.
    ''' </summary>
    Friend WithEvents GridEX_Queries As Janus.Windows.GridEX.GridEX
    ''' <summary>
    ''' SelectedNode is Nothing until a node is selected, so handlers reading it need that check.
    ''' </summary>
    Friend WithEvents treeGroup As System.Windows.Forms.TreeView
    Friend WithEvents RibbonPageGroup6 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents bbSaveAndClose As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbAttach As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbInsertField As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bBSave As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbSaveAs As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents pnlCSS As System.Windows.Forms.Panel
    Friend WithEvents lblBackColor As System.Windows.Forms.Label
    Friend WithEvents LinkLabel2 As System.Windows.Forms.LinkLabel
    ''' <summary>
    ''' The Janus UIComboBox fields differ from the WinForms ComboBox fields cboYesNo, cboDropDown
    ''' and cboFields. Code cannot treat the two kinds interchangeably.
    ''' </summary>
    Friend WithEvents cboType As Janus.Windows.EditControls.UIComboBox
    Friend WithEvents pnlCampaign As System.Windows.Forms.Panel
    Friend WithEvents pnlCampaignFill As System.Windows.Forms.Panel
    Friend WithEvents pnlRemindersRight As System.Windows.Forms.Panel
    Friend WithEvents pnlCampaignLeft As Gallanex.Common.Classes.CustomControls.PanelRoundedGallanex
    Friend WithEvents PanelRoundedGallanex1 As Gallanex.Common.Classes.CustomControls.PanelRoundedGallanex
    Friend WithEvents bbDelete As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents UiGroupBox1 As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents lblDailySentText As System.Windows.Forms.Label
    Friend WithEvents lblCapText As System.Windows.Forms.Label
    ''' <summary>
    ''' A user control of type usrTaskScheduleOptions. Its public members are the only way this form
    ''' reaches the values it holds.
    ''' </summary>
    Friend WithEvents UsrTaskScheduleOptions1 As Gallanex.Common.Reporting.usrTaskScheduleOptions
    Friend WithEvents btnInsertFieldTable As System.Windows.Forms.Button
    Friend WithEvents lstTableFields As System.Windows.Forms.ListBox
    Friend WithEvents btnContacCondition As System.Windows.Forms.Button
    Friend WithEvents PopupMenu1 As DevExpress.XtraBars.PopupMenu
    Friend WithEvents BarSubItem2 As DevExpress.XtraBars.BarSubItem
    ''' <summary>
    ''' A BarMdiChildrenListItem lists the MDI child windows of the form hosting the bars. It has
    ''' entries only when that form is an MDI container with open children.
    ''' </summary>
    Friend WithEvents BarMdiChildrenListItem1 As DevExpress.XtraBars.BarMdiChildrenListItem
    Friend WithEvents bbRunOutlook As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbRunOutlookTest As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbRunOutlookRun As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents rbnPageInsert As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents bbFollowUp As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbInsertLinkWordPress As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbPreview As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbSendNow As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents rbnPageSend As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents bbRunOutlookPreview As DevExpress.XtraBars.BarButtonItem
    ''' <summary>
    ''' Every reference has to use this exact spelling, pnlAutomtionLeft, including any Handles
    ''' clause.
    ''' </summary>
    Friend WithEvents pnlAutomtionLeft As Gallanex.Common.Classes.CustomControls.PanelRoundedGallanex
    ''' <summary>
    ''' tcActions and the tab page fields XtraTabPage1 through XtraTabPage8 are DevExpress types.
    ''' Their selection events and properties are the XtraTab ones, not those of the WinForms
    ''' TabControl.
    ''' </summary>
    Friend WithEvents tcActions As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents XtraTabPage1 As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents pnlActivity As System.Windows.Forms.Panel
    Friend WithEvents cboActivityPriority As Janus.Windows.EditControls.UIComboBox
    Friend WithEvents cboScheduledFor As Janus.Windows.EditControls.UIComboBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents chkExtend As System.Windows.Forms.CheckBox
    Friend WithEvents cboActivityType As Janus.Windows.EditControls.UIComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents pnlExtend As System.Windows.Forms.Panel
    Friend WithEvents btnInsertRegarding As System.Windows.Forms.Button
    ''' <summary>
    ''' Setting Value on a NumericUpDown outside Minimum..Maximum throws
    ''' ArgumentOutOfRangeException, so values loaded from data must fall inside that range first.
    ''' The same applies to numDayOffset and numQuantity.
    ''' </summary>
    Friend WithEvents numMinutes As System.Windows.Forms.NumericUpDown
    Friend WithEvents cboAnchorField As Janus.Windows.EditControls.UIComboBox
    Friend WithEvents cboTime As Janus.Windows.EditControls.UIComboBox
    Friend WithEvents numDayOffset As System.Windows.Forms.NumericUpDown
    Friend WithEvents cboRegarding As Janus.Windows.EditControls.UIComboBox
    Friend WithEvents cboOffsetType As Janus.Windows.EditControls.UIComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents XtraTabPage2 As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents pnlNotes As System.Windows.Forms.Panel
    Friend WithEvents txtNotesDetails As Gallanex.Common.Classes.CustomControls.BaseControlUICharacter
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents XtraTabPage3 As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents pnlHistory As System.Windows.Forms.Panel
    Friend WithEvents txtHistoryDetails As Gallanex.Common.Classes.CustomControls.BaseControlUICharacter
    Friend WithEvents cboHistoryRegarding As Janus.Windows.EditControls.UIComboBox
    Friend WithEvents cboHistoryTypes As Janus.Windows.EditControls.UIComboBox
    Friend WithEvents cboHistoryResults As Janus.Windows.EditControls.UIComboBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents lblReguard As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents XtraTabPage4 As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents pnlOpportunity As System.Windows.Forms.Panel
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents txtOppName As Gallanex.Common.Classes.CustomControls.BaseControlUICharacter
    Friend WithEvents cboProcess As Janus.Windows.EditControls.UIComboBox
    Friend WithEvents cboStage As Janus.Windows.EditControls.UIComboBox
    Friend WithEvents cboProducts As Janus.Windows.EditControls.UIComboBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents lblText As System.Windows.Forms.Label
    ''' <summary>
    ''' A DevExpress CheckEdit exposes Checked and CheckState and raises CheckedChanged. The same
    ''' holds for chkRunonStartup, chkRunOnShutdown and chkRecordManager, unlike the WinForms
    ''' CheckBox chkExtend.
    ''' </summary>
    Friend WithEvents chkAddProduct As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents pnlProductDescription As System.Windows.Forms.Panel
    ''' <summary>
    ''' numPrice, numCost and numDiscount use the Janus NumericEditBox, while numQuantity beside
    ''' them is a WinForms NumericUpDown. Reading all four needs two different APIs.
    ''' </summary>
    Friend WithEvents numPrice As Janus.Windows.GridEX.EditControls.NumericEditBox
    Friend WithEvents numCost As Janus.Windows.GridEX.EditControls.NumericEditBox
    Friend WithEvents numDiscount As Janus.Windows.GridEX.EditControls.NumericEditBox
    Friend WithEvents numQuantity As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents XtraTabPage5 As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents pnlDocument As System.Windows.Forms.Panel
    Friend WithEvents cboOutputPrinterNames As Janus.Windows.EditControls.UIComboBox
    Friend WithEvents cboTemplatesDocument As Janus.Windows.EditControls.UIComboBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents XtraTabPage6 As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents btnInsertOpp As System.Windows.Forms.Button
    Friend WithEvents XtraTabPage7 As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents pnlCustom As System.Windows.Forms.Panel
    ''' <summary>
    ''' A DevExpress RichEditControl. The imported DevExpress.XtraRichEdit.API.Native namespace
    ''' provides the Document model types used to read and change its content.
    ''' </summary>
    Friend WithEvents txtScriptCode As DevExpress.XtraRichEdit.RichEditControl
    Friend WithEvents uiBtnScriptEdit As System.Windows.Forms.Button
    Friend WithEvents cboActionType As Janus.Windows.EditControls.UIComboBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents LabelControl4 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents cboYesNo As System.Windows.Forms.ComboBox
    Friend WithEvents NumericEditBox As Janus.Windows.GridEX.EditControls.NumericEditBox
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents cboDropDown As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' What Text returns from a MaskedTextBox depends on its Mask and TextMaskFormat, so prompt and
    ''' literal characters may or may not be included.
    ''' </summary>
    Friend WithEvents txtText As System.Windows.Forms.MaskedTextBox
    Friend WithEvents cboFields As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' Setting Value on a DateTimePicker outside MinDate..MaxDate throws
    ''' ArgumentOutOfRangeException.
    ''' </summary>
    Friend WithEvents dtDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Panel10 As System.Windows.Forms.Panel
    Friend WithEvents Panel11 As System.Windows.Forms.Panel
    Friend WithEvents LabelControl5 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents chkRunonStartup As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkRunOnShutdown As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Label4 As System.Windows.Forms.Label
    ''' <summary>
    ''' ShowDialog returns DialogResult.OK only when the user confirms a file, so FileName should be
    ''' read only after checking that result.
    ''' </summary>
    Friend WithEvents OpenFileDialog1 As OpenFileDialog
    ''' <summary>
    ''' From here on the type names are short: Label, Panel, Button, ImageList, CheckedListBox. Each
    ''' must resolve to exactly one type among the namespaces in scope, so adding an import that
    ''' also defines one of these names makes the declaration ambiguous.
    ''' </summary>
    Friend WithEvents Label7 As Label
    Friend WithEvents pnlTop As Panel
    Friend WithEvents Label1 As Label
    Friend WithEvents txtEmailSubject As Gallanex.Common.Classes.CustomControls.BaseControlUICharacter
    ''' <summary>
    ''' txtCcCombined and txtCC are separate fields of the same type, so writing one does not change
    ''' the other.
    ''' </summary>
    Friend WithEvents txtCcCombined As Gallanex.Common.Classes.CustomControls.BaseControlUICharacter
    Friend WithEvents txtToCombined As Gallanex.Common.Classes.CustomControls.BaseControlUICharacter
    Friend WithEvents Panel3 As Panel
    Friend WithEvents btncc As Button
    Friend WithEvents btnTo As Button
    ''' <summary>
    ''' A plain Label; any value shown in it is text only and must be parsed before use as a number.
    ''' </summary>
    Friend WithEvents lblCamID As Label
    Friend WithEvents pnlEmail As Panel
    ''' <summary>
    ''' btnInsertSubject and btnInsertFieldSubject are two distinct buttons, each with its own Click
    ''' binding.
    ''' </summary>
    Friend WithEvents btnInsertSubject As Button
    Friend WithEvents Label30 As Label
    Friend WithEvents btnEditBodyImg As Janus.Windows.EditControls.UIButton
    Friend WithEvents uiBtnAddTemplate As Button
    Friend WithEvents chkRecordManager As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents txtCC As Gallanex.Common.Classes.CustomControls.BaseControlUICharacter
    Friend WithEvents uiBtnNew As Button
    Friend WithEvents btnInsertAttachment As Button
    Friend WithEvents txtEmailAttachmentName As Gallanex.Common.Classes.CustomControls.BaseControlUICharacter
    Friend WithEvents Label34 As Label
    Friend WithEvents cboTemplatesEmailAttachment As Janus.Windows.EditControls.UIComboBox
    ''' <summary>
    ''' In a CheckedListBox, CheckedItems holds the ticked entries and SelectedItems holds the
    ''' highlighted ones. These two sets differ, so the right collection must be read.
    ''' </summary>
    Friend WithEvents chklstEmailFlds As CheckedListBox
    Friend WithEvents cboTemplatesEmailBody As Janus.Windows.EditControls.UIComboBox
    ''' <summary>
    ''' txtEmailSubjectAuto is a separate field from txtEmailSubject.
    ''' </summary>
    Friend WithEvents txtEmailSubjectAuto As Gallanex.Common.Classes.CustomControls.BaseControlUICharacter
    Friend WithEvents Label28 As Label
    Friend WithEvents Label29 As Label
    Friend WithEvents lblEmailTemplate As Label
    ''' <summary>
    ''' ImageListBB and ImageList1 are independent image lists. An index refers to whichever list a
    ''' control is bound to, so the same index can give different images.
    ''' </summary>
    Friend WithEvents ImageListBB As ImageList
    Friend WithEvents XtraTabPage8 As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents Label31 As Label
    Friend WithEvents Label36 As Label
    Friend WithEvents Label35 As Label
    ''' <summary>
    ''' The last designer-declared control. The non-WithEvents private fields follow it.
    ''' </summary>
    Friend WithEvents btnInsertFieldSubject As Button

    ''' <summary>
    ''' oEdit is not declared WithEvents, so no Handles clause can bind to it. Any handler on it has
    ''' to be attached with AddHandler and detached with RemoveHandler, or it stays attached while
    ''' the instance lives.
    ''' </summary>
    Private oEdit As HTMLEditControl
    ''' <summary>
    ''' These toolbar item fields are not WithEvents either, so their Click handlers follow the same
    ''' AddHandler rule as oEdit.
    ''' </summary>
    Private btnTableProperties As ToolStripItem
    ''' <summary>
    ''' Declared as the base ToolStripItem, so each field can hold a button, label or any other
    ''' ToolStrip item type. Members specific to a subtype need a cast.
    ''' </summary>
    Private btnCellProperties As ToolStripItem
    Private btnLinkWordPress As ToolStripItem
    Private btnLinkWebGeneric As ToolStripItem


    ''' <summary>
    ''' The host framework and application references start as Nothing, so every member access
    ''' through them needs an assigned instance first.
    ''' </summary>
    Private HostFramework As Act.Framework.ActFramework
    Private HostApplication As ActApplication
    Private ACTDatabasesTypes As ACTData.ACTTableName
    Private Entityname As String
    ''' <summary>
    ''' The field name Preferences differs from its type name Preferences_Impact, so the name always
    ''' refers to this instance field.
    ''' </summary>
    Private Preferences As Preferences_Impact
    ''' <summary>
    ''' All three DataSet fields start as Nothing, so table access through them needs an assigned
    ''' DataSet first.
    ''' </summary>
    Private dsNotificationTable As DataSet
    ''' <summary>
    ''' Each DataSet field is independent; filling dsCampaignTable leaves dsNotificationTable and
    ''' dsAutomationTable unchanged.
    ''' </summary>
    Private dsCampaignTable As DataSet
    Private dsAutomationTable As DataSet
    ''' <summary>
    ''' Starts as Nothing until a row is assigned.
    ''' </summary>
    Private _DataRow As DataRow
    ''' <summary>
    ''' String fields start as Nothing, not as an empty string. Code that reads CurrentTaskName,
    ''' Entityname, TextNonSchedule, padFile, actionName, actionID, selectString or SQLCurrentWhere
    ''' before assignment gets Nothing.
    ''' </summary>
    Private CurrentTaskName As String
    ''' <summary>
    ''' An enumeration field starts at the member whose underlying value is zero until it is
    ''' assigned. Code that tests AutomationType before then sees that member.
    ''' </summary>
    Private AutomationType As GallanexEnumorators.AutomationType


End Class
