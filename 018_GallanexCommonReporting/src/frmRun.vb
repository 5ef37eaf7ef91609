' Declares the controls and private state of a DevExpress ribbon form used to run reports. The
' form holds a ribbon with two print ribbon controllers and their print-preview bar items, and a
' PrintControl that displays a document's pages. It also has status bar items for progress and
' zoom, and Windows Forms panels with a script parameter box, a criteria combo box, report name
' and footer boxes, and check boxes. No methods are declared here: every field is either a Friend
' WithEvents control or a private value. Each of these starts as Nothing, False or the enum's zero
' value until something assigns it.
Imports DevExpress.XtraPrinting.Preview
Imports System.ComponentModel
Imports DevExpress.Data
Imports DevExpress.XtraPrinting
Imports System.Windows.Forms
Imports System.Drawing
Imports DevExpress.XtraPrintingLinks
Imports DevExpress.XtraCharts
Imports System.Drawing.Printing
Imports DevExpress.XtraBars
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraEditors
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraReports.UI
Imports DevExpress.XtraReports.UserDesigner
Imports DevExpress.XtraReports.Design
Imports Microsoft.Win32.TaskScheduler
Imports Gallanex.Common.Reporting.Ribbon
Imports Gallanex.Common.Utilities

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmRun
    Inherits DevExpress.XtraBars.Ribbon.RibbonForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Every Friend WithEvents field here can be wired by Handles clauses, and assigning a new
    ''' instance to one moves those handlers onto the new object. Renaming a field means updating
    ''' its Handles clauses and the designer code that refers to it.
    ''' </summary>
    Friend WithEvents PrintRibbonController1 As DevExpress.XtraPrinting.Preview.PrintRibbonController
    ''' <summary>
    ''' On a RibbonForm the RibbonControl provides the pages and groups shown across the top of the
    ''' window. A bar item appears on a page only through a link placed in one of that page's
    ''' groups.
    ''' </summary>
    Friend WithEvents RibbonControl1 As DevExpress.XtraBars.Ribbon.RibbonControl
    ''' <summary>
    ''' A PrintPreviewBarItem runs whatever printing command is set in its Command property, against
    ''' the print control its controller works with. The number in a field's name plays no part in
    ''' this, so the numbered items can only be told apart by that property.
    ''' </summary>
    Friend WithEvents PrintPreviewBarItem1 As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    Friend WithEvents PrintPreviewBarItem3 As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    ''' <summary>
    ''' mnu_Print has the same type as the numbered items, so its name gives it no print behaviour.
    ''' What it does still comes from its Command property, and the same holds for mnu_QuickPrint
    ''' and mnu_Close.
    ''' </summary>
    Friend WithEvents mnu_Print As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    Friend WithEvents mnu_QuickPrint As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    Friend WithEvents PrintPreviewBarItem7 As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    Friend WithEvents PrintPreviewBarItem8 As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    Friend WithEvents PrintPreviewBarItem9 As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    Friend WithEvents PrintPreviewBarItem10 As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    Friend WithEvents PrintPreviewBarItem11 As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    Friend WithEvents PrintPreviewBarItem12 As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    Friend WithEvents PrintPreviewBarItem13 As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    Friend WithEvents PrintPreviewBarItem14 As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    Friend WithEvents PrintPreviewBarItem15 As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    Friend WithEvents PrintPreviewBarItem16 As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    Friend WithEvents PrintPreviewBarItem17 As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    Friend WithEvents PrintPreviewBarItem18 As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    Friend WithEvents PrintPreviewBarItem19 As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    Friend WithEvents PrintPreviewBarItem20 As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    Friend WithEvents PrintPreviewBarItem21 As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    Friend WithEvents PrintPreviewBarItem22 As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    Friend WithEvents mnu_Close As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    Friend WithEvents PrintPreviewBarItem26 As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    Friend WithEvents PrintPreviewBarItem27 As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    Friend WithEvents PrintPreviewBarItem28 As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    Friend WithEvents PrintPreviewBarItem29 As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    Friend WithEvents PrintPreviewBarItem30 As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    Friend WithEvents PrintPreviewBarItem31 As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    Friend WithEvents PrintPreviewBarItem32 As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    Friend WithEvents PrintPreviewBarItem33 As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    Friend WithEvents PrintPreviewBarItem34 As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    Friend WithEvents PrintPreviewBarItem35 As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    Friend WithEvents PrintPreviewBarItem36 As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    Friend WithEvents PrintPreviewBarItem37 As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    Friend WithEvents PrintPreviewBarItem38 As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    Friend WithEvents PrintPreviewBarItem39 As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    Friend WithEvents PrintPreviewBarItem40 As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    Friend WithEvents PrintPreviewBarItem41 As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    Friend WithEvents PrintPreviewBarItem42 As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    Friend WithEvents PrintPreviewBarItem43 As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    Friend WithEvents PrintPreviewBarItem44 As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    Friend WithEvents PrintPreviewBarItem45 As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    Friend WithEvents PrintPreviewBarItem46 As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    Friend WithEvents PrintPreviewBarItem47 As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    ''' <summary>
    ''' The print controller rewrites a PrintPreviewStaticItem's caption according to the item's
    ''' Type, so a caption set from code may be replaced while a document is shown.
    ''' </summary>
    Friend WithEvents PrintPreviewStaticItem1 As DevExpress.XtraPrinting.Preview.PrintPreviewStaticItem
    ''' <summary>
    ''' A BarStaticItem only displays its Caption. Unlike the PrintPreviewBarItem fields it has no
    ''' Command property, so no printing command runs through it.
    ''' </summary>
    Friend WithEvents BarStaticItem1 As DevExpress.XtraBars.BarStaticItem
    ''' <summary>
    ''' A bar edit item draws its in-place editor from the repository item assigned to its Edit
    ''' property. Until that property is assigned it has no editor settings of its own.
    ''' </summary>
    Friend WithEvents ProgressBarEditItem1 As DevExpress.XtraPrinting.Preview.ProgressBarEditItem
    ''' <summary>
    ''' A repository item holds editor settings only and shows nothing by itself. One repository
    ''' item can back several edit items, so a change here reaches every item that points to it.
    ''' </summary>
    Friend WithEvents RepositoryItemProgressBar1 As DevExpress.XtraEditors.Repository.RepositoryItemProgressBar
    Friend WithEvents PrintPreviewBarItem48 As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    Friend WithEvents BarButtonItem1 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents PrintPreviewStaticItem2 As DevExpress.XtraPrinting.Preview.PrintPreviewStaticItem
    ''' <summary>
    ''' Works like the progress item: the track bar it shows comes from the zoom repository item
    ''' assigned to its Edit property.
    ''' </summary>
    Friend WithEvents ZoomTrackBarEditItem1 As DevExpress.XtraPrinting.Preview.ZoomTrackBarEditItem
    Friend WithEvents RepositoryItemZoomTrackBar1 As DevExpress.XtraEditors.Repository.RepositoryItemZoomTrackBar
    ''' <summary>
    ''' This is one of the two print preview ribbon pages on the form, the other being
    ''' RibbonPagePreview. The groups below appear only on the page whose Groups collection holds
    ''' them, and only the ribbon's selected page is visible at a time.
    ''' </summary>
    Friend WithEvents RibbonPageRun As DevExpress.XtraPrinting.Preview.PrintPreviewRibbonPage
    Friend WithEvents PrintPreviewRibbonPageGroup2 As DevExpress.XtraPrinting.Preview.PrintPreviewRibbonPageGroup
    Friend WithEvents PrintPreviewRibbonPageGroup7 As DevExpress.XtraPrinting.Preview.PrintPreviewRibbonPageGroup
    ''' <summary>
    ''' A RibbonStatusBar takes its look and item handling from the RibbonControl set in its Ribbon
    ''' property. Status items placed on it are still bar items of that ribbon.
    ''' </summary>
    Friend WithEvents RibbonStatusBar1 As DevExpress.XtraBars.Ribbon.RibbonStatusBar
    ''' <summary>
    ''' This is a Janus docking inner container. The ui-prefixed uiPanelScriptParameters and
    ''' uiPanelHeaderContainer below are plain Windows Forms panels, so Janus panel members do not
    ''' apply to them.
    ''' </summary>
    Friend WithEvents uiPanelFilterContainer As Janus.Windows.UI.Dock.UIPanelInnerContainer
    ''' <summary>
    ''' This is a plain BarButtonItem, not a PrintPreviewBarItem, so it carries no printing command.
    ''' A click only raises ItemClick for handlers, and the same is true of the other mnu_ button
    ''' items declared with this type.
    ''' </summary>
    Friend WithEvents mnu_Preview As DevExpress.XtraBars.BarButtonItem
    ''' <summary>
    ''' A PrintControl displays the pages of the printing system assigned to its PrintingSystem
    ''' property. The print ribbon controllers' commands affect this control only if a controller is
    ''' bound to it.
    ''' </summary>
    Friend WithEvents PrintControl1 As DevExpress.XtraPrinting.Control.PrintControl
    Friend WithEvents RibbonPageGroup1 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    ''' <summary>
    ''' The numbered panels and labels are plain Windows Forms controls. Where Dock is used, the
    ''' order of the controls in the parent's Controls collection decides which one claims its edge
    ''' first, so reordering them can change the layout.
    ''' </summary>
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents lblTableName As System.Windows.Forms.Label
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    ''' <summary>
    ''' This has the same type as the other print bar items. Which of the two controllers manages it
    ''' depends on how it is bound, not on its place in this list.
    ''' </summary>
    Friend WithEvents PrintPreviewBarItem2 As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    ''' <summary>
    ''' This is a second controller, separate from PrintRibbonController1. Check which controller an
    ''' item belongs to before moving it between ribbon pages.
    ''' </summary>
    Friend WithEvents PrintRibbonController2 As DevExpress.XtraPrinting.Preview.PrintRibbonController
    ''' <summary>
    ''' BarStaticItem2 is a separate item from BarStaticItem1. Changing the caption of one leaves
    ''' the other untouched.
    ''' </summary>
    Friend WithEvents BarStaticItem2 As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents ProgressBarEditItem2 As DevExpress.XtraPrinting.Preview.ProgressBarEditItem
    ''' <summary>
    ''' This is a separate instance from RepositoryItemProgressBar1. Settings changed on it do not
    ''' reach an edit item whose Edit property points to the other instance.
    ''' </summary>
    Friend WithEvents RepositoryItemProgressBar2 As DevExpress.XtraEditors.Repository.RepositoryItemProgressBar
    Friend WithEvents PrintPreviewBarItem89 As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    Friend WithEvents BarButtonItem2 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ZoomTrackBarEditItem2 As DevExpress.XtraPrinting.Preview.ZoomTrackBarEditItem
    ''' <summary>
    ''' This is kept apart from RepositoryItemZoomTrackBar1 in the same way, so each zoom item takes
    ''' its range and look only from the repository item it is assigned.
    ''' </summary>
    Friend WithEvents RepositoryItemZoomTrackBar2 As DevExpress.XtraEditors.Repository.RepositoryItemZoomTrackBar
    Friend WithEvents PrintPreviewBarItem5 As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    Friend WithEvents PrintPreviewBarItem23 As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    Friend WithEvents PrintPreviewBarItem24 As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    Friend WithEvents PrintPreviewBarItem25 As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    Friend WithEvents PrintPreviewBarItem49 As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    Friend WithEvents PrintPreviewBarItem50 As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    Friend WithEvents PrintPreviewBarItem51 As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    Friend WithEvents PrintPreviewBarItem52 As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    Friend WithEvents PrintPreviewBarItem53 As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    Friend WithEvents PrintPreviewBarItem54 As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    Friend WithEvents PrintPreviewBarItem55 As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    Friend WithEvents PrintPreviewBarItem56 As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    Friend WithEvents PrintPreviewBarItem57 As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    Friend WithEvents PrintPreviewBarItem58 As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    Friend WithEvents PrintPreviewBarItem59 As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    Friend WithEvents PrintPreviewBarItem60 As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    Friend WithEvents PrintPreviewBarItem61 As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    Friend WithEvents PrintPreviewBarItem62 As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    Friend WithEvents PrintPreviewBarItem63 As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    Friend WithEvents PrintPreviewBarItem64 As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    Friend WithEvents PrintPreviewBarItem65 As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    Friend WithEvents PrintPreviewBarItem67 As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    Friend WithEvents PrintPreviewBarItem68 As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    Friend WithEvents PrintPreviewBarItem69 As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    Friend WithEvents PrintPreviewBarItem70 As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    Friend WithEvents PrintPreviewBarItem71 As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    Friend WithEvents PrintPreviewBarItem72 As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    Friend WithEvents PrintPreviewBarItem73 As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    Friend WithEvents PrintPreviewBarItem74 As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    Friend WithEvents PrintPreviewBarItem75 As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    Friend WithEvents PrintPreviewBarItem76 As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    Friend WithEvents PrintPreviewBarItem77 As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    Friend WithEvents PrintPreviewBarItem78 As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    Friend WithEvents PrintPreviewBarItem79 As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    Friend WithEvents PrintPreviewBarItem80 As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    Friend WithEvents PrintPreviewBarItem81 As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    Friend WithEvents PrintPreviewBarItem82 As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    Friend WithEvents PrintPreviewBarItem83 As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    Friend WithEvents PrintPreviewBarItem84 As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    Friend WithEvents PrintPreviewBarItem85 As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    Friend WithEvents PrintPreviewBarItem86 As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    Friend WithEvents PrintPreviewBarItem87 As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    Friend WithEvents PrintPreviewBarItem88 As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    ''' <summary>
    ''' This is the second print preview ribbon page. A bar item can have links in groups on both
    ''' pages, and the two links share one item, so disabling the item affects both places.
    ''' </summary>
    Friend WithEvents RibbonPagePreview As DevExpress.XtraPrinting.Preview.PrintPreviewRibbonPage
    Friend WithEvents PrintPreviewRibbonPageGroup3 As DevExpress.XtraPrinting.Preview.PrintPreviewRibbonPageGroup
    Friend WithEvents PrintPreviewRibbonPageGroup4 As DevExpress.XtraPrinting.Preview.PrintPreviewRibbonPageGroup
    Friend WithEvents PrintPreviewRibbonPageGroup5 As DevExpress.XtraPrinting.Preview.PrintPreviewRibbonPageGroup
    Friend WithEvents PrintPreviewRibbonPageGroup6 As DevExpress.XtraPrinting.Preview.PrintPreviewRibbonPageGroup
    Friend WithEvents PrintPreviewRibbonPageGroup8 As DevExpress.XtraPrinting.Preview.PrintPreviewRibbonPageGroup
    Friend WithEvents PrintPreviewRibbonPageGroup9 As DevExpress.XtraPrinting.Preview.PrintPreviewRibbonPageGroup
    ''' <summary>
    ''' mnu_ClosePreview is a plain BarButtonItem like mnu_Preview. Any effect of a click comes from
    ''' its ItemClick handlers, not from a printing command.
    ''' </summary>
    Friend WithEvents mnu_ClosePreview As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonPageGroup2 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents mnu_home As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem3 As DevExpress.XtraBars.BarButtonItem
    ''' <summary>
    ''' This is a different item from mnu_Parameters below. Handles clauses must use this exact
    ''' spelling or they will not compile.
    ''' </summary>
    Friend WithEvents mnu_Paramteres2 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonPageGroup3 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents mnu_Parameters As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mnu_Preview2 As DevExpress.XtraBars.BarButtonItem
    ''' <summary>
    ''' mnu_ShowQuery is another plain BarButtonItem. It raises ItemClick and does nothing further
    ''' on its own.
    ''' </summary>
    Friend WithEvents mnu_ShowQuery As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonPageGroup4 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    ''' <summary>
    ''' This is a plain Panel despite the ui prefix, so it has no Janus docking behaviour.
    ''' </summary>
    Friend WithEvents uiPanelScriptParameters As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    ''' <summary>
    ''' TextBox.Text never returns Nothing: when nothing was typed it reads back as a zero-length
    ''' string, so a caller can test its length without a Nothing check.
    ''' </summary>
    Friend WithEvents txtScriptParameters As System.Windows.Forms.TextBox
    ''' <summary>
    ''' SelectedIndex is -1 and SelectedItem is Nothing whenever no entry is chosen, including when
    ''' the Items list is empty. Code that reads the selection must check for that case first.
    ''' </summary>
    Friend WithEvents cboReportCriteria As System.Windows.Forms.ComboBox
    Friend WithEvents mnu_Help As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mnu_helpPreview As DevExpress.XtraBars.BarButtonItem
    ''' <summary>
    ''' A RibbonGalleryBarItem shows the items held in the groups of its Gallery. It displays
    ''' nothing until items are added to those groups.
    ''' </summary>
    Friend WithEvents ribbonGallerySkins As DevExpress.XtraBars.RibbonGalleryBarItem
    Friend WithEvents pnlCurrentWhereClause As System.Windows.Forms.Panel
    ''' <summary>
    ''' A Label cannot be edited by the user, so any text shown here has to be set from code.
    ''' </summary>
    Friend WithEvents lblCurrentWhereClause As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    ''' <summary>
    ''' CheckedChanged fires when Checked is set from code as well as when the box is clicked.
    ''' Assigning Checked while the form is loading can therefore run the handlers early.
    ''' </summary>
    Friend WithEvents chkHideDetails As System.Windows.Forms.CheckBox
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    ''' <summary>
    ''' This is a plain Panel despite the ui prefix.
    ''' </summary>
    Friend WithEvents uiPanelHeaderContainer As System.Windows.Forms.Panel
    ''' <summary>
    ''' TextBox.MaxLength defaults to 32767 characters. Typing stops at that limit, while text
    ''' assigned from code is not cut.
    ''' </summary>
    Friend WithEvents txtReportName As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents Label6 As System.Windows.Forms.Label
    ''' <summary>
    ''' This is a separate TextBox from txtReportName, and its MaxLength and Text are set
    ''' independently of it.
    ''' </summary>
    Friend WithEvents txtReportFooter As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lblReportFooterMissing As System.Windows.Forms.Label
    Friend WithEvents lblReportNameMissing As System.Windows.Forms.Label
    ''' <summary>
    ''' With ThreeState off, clicking only switches Checked between True and False, and CheckState
    ''' never becomes Indeterminate through the user.
    ''' </summary>
    Friend WithEvents chkUseCriteriaInFooter As System.Windows.Forms.CheckBox

#Region " Declarations "
    ''' <summary>
    ''' String fields that have not been assigned hold Nothing, so code that reads these before they
    ''' are set has to allow for that.
    ''' </summary>
    Private RepxFileName As String
    Private CurrentConnectionString As String
    ''' <summary>
    ''' This is kept apart from CurrentConnectionString, so assigning one leaves the other as it
    ''' was.
    ''' </summary>
    Private CurrentDatabase As String
    ''' <summary>
    ''' This is Nothing until a report is assigned, so members called on it before then will throw.
    ''' </summary>
    Private Report As Gallanex.ReportDesigner.XtraReportACT
    ''' <summary>
    ''' The enum starts at its zero value until it is assigned.
    ''' </summary>
    Private ProductMode As GallanexEnumorators.ProductMode
    ''' <summary>
    ''' A Boolean field starts False, so DisplayFilters reads False until code assigns it.
    ''' </summary>
    Private DisplayFilters As Boolean
    ''' <summary>
    ''' These two fields share a type but are separate values. Setting one never changes the other.
    ''' </summary>
    Private CurrentUserSecurityRole As Data.SecurityRoles
    Private CurrentUserSecurityRoleCriteria As Data.SecurityRoles
    ''' <summary>
    ''' The type name is unqualified, so the compiler must resolve it from the class's own namespace
    ''' or from one of the imported namespaces.
    ''' </summary>
    Private PreferencesReportRuntime As Preferences_View
    ''' <summary>
    ''' The field has the same name as its type, so inside this class the bare name refers to the
    ''' field. Reaching the type itself needs a namespace qualifier.
    ''' </summary>
    Private frmReportDesigner As frmReportDesigner
    ''' <summary>
    ''' This type is named by its full namespace path, since no Imports line brings that namespace
    ''' into scope.
    ''' </summary>
    Private QueryStatistics As ActiveDatabaseSoftware.ActiveQueryBuilder.QueryStatistics

    ''' <summary>
    ''' SkinGalleryHelper is also an unqualified name and resolves the same way as Preferences_View.
    ''' If it is a class, the field is Nothing until assigned.
    ''' </summary>
    Private skinGalleryHelper As SkinGalleryHelper
    ''' <summary>
    ''' This is False until it is set.
    ''' </summary>
    Private _FromDesigner As Boolean
#End Region

End Class
