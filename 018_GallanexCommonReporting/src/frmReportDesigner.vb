' Declares the controls and private state of a Windows Forms window that hosts the DevExpress
' report designer in a ribbon, together with print-preview and HTML-view ribbon pages, a set of
' tabbed docking views, a panel and several custom ribbon buttons. The ribbon controller and the
' CommandBarItem, PrintPreviewBarItem and button-group fields are the designer's command surface.
' The string, enum and object fields below them hold the session's context: file names, connection
' and database details, user role, product and automation modes, and task-scheduling details.
' Because the class is Partial, every field here is visible to all declarations of
' frmReportDesigner in the assembly. Because most controls are declared WithEvents, handlers
' marked with a Handles clause attach when the field is assigned and detach when it is replaced.
' TextClicked is the only member here that code outside the class can subscribe to.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmReportDesigner
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Connects the ribbon's report-designer commands to a designer. The CommandBarItem entries act
    ''' on the report being edited only through that link, so removing or replacing this controller
    ''' leaves those items with nothing to act on.
    ''' </summary>
    Friend WithEvents XrDesignRibbonController1 As DevExpress.XtraReports.UserDesigner.XRDesignRibbonController
    ''' <summary>
    ''' Owns the ribbon pages, page groups and every bar item declared in this class. An item that
    ''' is not in this control's item collection does not appear on any page.
    ''' </summary>
    Friend WithEvents RibbonControl As DevExpress.XtraBars.Ribbon.RibbonControl
    ''' <summary>
    ''' Drop-down menu attached to the ribbon's application button. It has its own item links and
    ''' does not reuse the page groups.
    ''' </summary>
    Friend WithEvents ApplicationMenu1 As DevExpress.XtraBars.Ribbon.ApplicationMenu
    ''' <summary>
    ''' The numeric suffixes on these command items are designer-assigned and carry no meaning or
    ''' order. Identify an item by the designer command it is bound to, not by its number, before
    ''' moving or removing it.
    ''' </summary>
    Friend WithEvents CommandBarItem52 As DevExpress.XtraReports.UserDesigner.CommandBarItem
    Friend WithEvents CommandBarItem53 As DevExpress.XtraReports.UserDesigner.CommandBarItem
    Friend WithEvents CommandBarItem1 As DevExpress.XtraReports.UserDesigner.CommandBarItem
    Friend WithEvents CommandBarItem2 As DevExpress.XtraReports.UserDesigner.CommandBarItem
    Friend WithEvents CommandBarItem3 As DevExpress.XtraReports.UserDesigner.CommandBarItem
    Friend WithEvents CommandBarItem4 As DevExpress.XtraReports.UserDesigner.CommandBarItem
    Friend WithEvents CommandBarItem5 As DevExpress.XtraReports.UserDesigner.CommandBarItem
    Friend WithEvents CommandBarItem6 As DevExpress.XtraReports.UserDesigner.CommandBarItem
    Friend WithEvents CommandBarItem7 As DevExpress.XtraReports.UserDesigner.CommandBarItem
    Friend WithEvents CommandBarItem8 As DevExpress.XtraReports.UserDesigner.CommandBarItem
    Friend WithEvents CommandBarItem9 As DevExpress.XtraReports.UserDesigner.CommandBarItem
    Friend WithEvents CommandBarItem10 As DevExpress.XtraReports.UserDesigner.CommandBarItem
    Friend WithEvents CommandBarItem11 As DevExpress.XtraReports.UserDesigner.CommandBarItem
    Friend WithEvents CommandBarItem12 As DevExpress.XtraReports.UserDesigner.CommandBarItem
    Friend WithEvents CommandBarItem13 As DevExpress.XtraReports.UserDesigner.CommandBarItem
    Friend WithEvents CommandBarItem14 As DevExpress.XtraReports.UserDesigner.CommandBarItem
    Friend WithEvents CommandBarItem15 As DevExpress.XtraReports.UserDesigner.CommandBarItem
    Friend WithEvents CommandBarItem16 As DevExpress.XtraReports.UserDesigner.CommandBarItem
    Friend WithEvents CommandBarItem17 As DevExpress.XtraReports.UserDesigner.CommandBarItem
    Friend WithEvents CommandBarItem18 As DevExpress.XtraReports.UserDesigner.CommandBarItem
    Friend WithEvents CommandBarItem19 As DevExpress.XtraReports.UserDesigner.CommandBarItem
    Friend WithEvents CommandBarItem20 As DevExpress.XtraReports.UserDesigner.CommandBarItem
    Friend WithEvents CommandBarItem21 As DevExpress.XtraReports.UserDesigner.CommandBarItem
    Friend WithEvents CommandBarItem22 As DevExpress.XtraReports.UserDesigner.CommandBarItem
    Friend WithEvents CommandBarItem23 As DevExpress.XtraReports.UserDesigner.CommandBarItem
    Friend WithEvents CommandBarItem24 As DevExpress.XtraReports.UserDesigner.CommandBarItem
    Friend WithEvents CommandBarItem25 As DevExpress.XtraReports.UserDesigner.CommandBarItem
    Friend WithEvents CommandBarItem26 As DevExpress.XtraReports.UserDesigner.CommandBarItem
    ''' <summary>
    ''' Colour-picker variants of the command items, holding a chosen colour rather than simply
    ''' firing a command. They sit among the plain command items, but their behaviour differs.
    ''' </summary>
    Friend WithEvents CommandColorBarItem1 As DevExpress.XtraReports.UserDesigner.CommandColorBarItem
    Friend WithEvents CommandColorBarItem2 As DevExpress.XtraReports.UserDesigner.CommandColorBarItem
    Friend WithEvents CommandBarItem27 As DevExpress.XtraReports.UserDesigner.CommandBarItem
    Friend WithEvents CommandBarItem28 As DevExpress.XtraReports.UserDesigner.CommandBarItem
    Friend WithEvents CommandBarItem29 As DevExpress.XtraReports.UserDesigner.CommandBarItem
    Friend WithEvents CommandBarItem30 As DevExpress.XtraReports.UserDesigner.CommandBarItem
    Friend WithEvents CommandBarItem35 As DevExpress.XtraReports.UserDesigner.CommandBarItem
    Friend WithEvents CommandBarItem36 As DevExpress.XtraReports.UserDesigner.CommandBarItem
    Friend WithEvents CommandBarItem37 As DevExpress.XtraReports.UserDesigner.CommandBarItem
    Friend WithEvents CommandBarItem38 As DevExpress.XtraReports.UserDesigner.CommandBarItem
    Friend WithEvents CommandBarItem39 As DevExpress.XtraReports.UserDesigner.CommandBarItem
    Friend WithEvents CommandBarItem40 As DevExpress.XtraReports.UserDesigner.CommandBarItem
    Friend WithEvents CommandBarItem41 As DevExpress.XtraReports.UserDesigner.CommandBarItem
    Friend WithEvents CommandBarItem42 As DevExpress.XtraReports.UserDesigner.CommandBarItem
    Friend WithEvents CommandBarItem43 As DevExpress.XtraReports.UserDesigner.CommandBarItem
    Friend WithEvents CommandBarItem44 As DevExpress.XtraReports.UserDesigner.CommandBarItem
    Friend WithEvents CommandBarItem45 As DevExpress.XtraReports.UserDesigner.CommandBarItem
    Friend WithEvents CommandBarItem46 As DevExpress.XtraReports.UserDesigner.CommandBarItem
    ''' <summary>
    ''' A BarEditItem shows an editor inside the ribbon. That editor's behaviour comes from a
    ''' repository item assigned to the BarEditItem, such as the two combo-box repository items
    ''' declared alongside. Changing the repository item changes the editor without changing the bar
    ''' item.
    ''' </summary>
    Friend WithEvents BarEditItem1 As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RecentlyUsedItemsComboBox1 As DevExpress.XtraReports.UserDesigner.RecentlyUsedItemsComboBox
    Friend WithEvents BarEditItem2 As DevExpress.XtraBars.BarEditItem
    Friend WithEvents DesignRepositoryItemComboBox1 As DevExpress.XtraReports.UserDesigner.DesignRepositoryItemComboBox
    ''' <summary>
    ''' Bar item that lists the designer's dock panels so the user can show or hide them from the
    ''' ribbon.
    ''' </summary>
    Friend WithEvents BarDockPanelsListItem1 As DevExpress.XtraReports.UserDesigner.BarDockPanelsListItem
    ''' <summary>
    ''' Designer command item for the report's scripts view.
    ''' </summary>
    Friend WithEvents ScriptsCommandBarItem1 As DevExpress.XtraReports.UserDesigner.ScriptsCommandBarItem
    Friend WithEvents CommandBarItem47 As DevExpress.XtraReports.UserDesigner.CommandBarItem
    Friend WithEvents CommandBarItem48 As DevExpress.XtraReports.UserDesigner.CommandBarItem
    Friend WithEvents CommandBarItem49 As DevExpress.XtraReports.UserDesigner.CommandBarItem
    Friend WithEvents CommandBarItem50 As DevExpress.XtraReports.UserDesigner.CommandBarItem
    Friend WithEvents CommandBarItem51 As DevExpress.XtraReports.UserDesigner.CommandBarItem
    ''' <summary>
    ''' Button groups that gather several designer command items into one cluster inside a ribbon
    ''' page group. Moving a command between groups changes only its layout, not its command.
    ''' </summary>
    Friend WithEvents XrDesignBarButtonGroup1 As DevExpress.XtraReports.UserDesigner.XRDesignBarButtonGroup
    Friend WithEvents XrDesignBarButtonGroup2 As DevExpress.XtraReports.UserDesigner.XRDesignBarButtonGroup
    Friend WithEvents XrDesignBarButtonGroup3 As DevExpress.XtraReports.UserDesigner.XRDesignBarButtonGroup
    Friend WithEvents XrDesignBarButtonGroup4 As DevExpress.XtraReports.UserDesigner.XRDesignBarButtonGroup
    Friend WithEvents XrDesignBarButtonGroup5 As DevExpress.XtraReports.UserDesigner.XRDesignBarButtonGroup
    Friend WithEvents XrDesignBarButtonGroup6 As DevExpress.XtraReports.UserDesigner.XRDesignBarButtonGroup
    Friend WithEvents XrDesignBarButtonGroup7 As DevExpress.XtraReports.UserDesigner.XRDesignBarButtonGroup
    Friend WithEvents XrDesignBarButtonGroup8 As DevExpress.XtraReports.UserDesigner.XRDesignBarButtonGroup
    Friend WithEvents XrDesignBarButtonGroup9 As DevExpress.XtraReports.UserDesigner.XRDesignBarButtonGroup
    ''' <summary>
    ''' Preview ribbon items, each bound to a printing-system command, such as navigation, zoom or
    ''' export, that acts on the preview document. As with the designer items, the suffix numbers
    ''' are not meaningful.
    ''' </summary>
    Friend WithEvents PrintPreviewBarItem1 As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    Friend WithEvents PrintPreviewBarItem3 As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    Friend WithEvents PrintPreviewBarItem5 As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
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
    Friend WithEvents PrintPreviewBarItem23 As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    Friend WithEvents PrintPreviewBarItem24 As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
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
    ''' <summary>
    ''' Static items and the progress-bar edit item below feed a status area with text and progress
    ''' from the printing system. The progress bar needs its repository item to render.
    ''' </summary>
    Friend WithEvents PrintPreviewStaticItem1 As DevExpress.XtraPrinting.Preview.PrintPreviewStaticItem
    Friend WithEvents BarStaticItem1 As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents ProgressBarEditItem1 As DevExpress.XtraPrinting.Preview.ProgressBarEditItem
    Friend WithEvents RepositoryItemProgressBar1 As DevExpress.XtraEditors.Repository.RepositoryItemProgressBar
    Friend WithEvents PrintPreviewBarItem48 As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    ''' <summary>
    ''' Plain bar button with no printing or designer command type. Anything it does must come from
    ''' a click handler rather than from a bound command.
    ''' </summary>
    Friend WithEvents BarButtonItem1 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents PrintPreviewStaticItem2 As DevExpress.XtraPrinting.Preview.PrintPreviewStaticItem
    ''' <summary>
    ''' Zoom slider for the preview. It works together with RepositoryItemZoomTrackBar1, which
    ''' supplies the track-bar editor and its range.
    ''' </summary>
    Friend WithEvents ZoomTrackBarEditItem1 As DevExpress.XtraPrinting.Preview.ZoomTrackBarEditItem
    Friend WithEvents RepositoryItemZoomTrackBar1 As DevExpress.XtraEditors.Repository.RepositoryItemZoomTrackBar
    ''' <summary>
    ''' Report-designer ribbon page. The six XrDesignRibbonPageGroup fields that follow are the kind
    ''' of group such a page contains.
    ''' </summary>
    Friend WithEvents RibbonPageColumn As DevExpress.XtraReports.UserDesigner.XRDesignRibbonPage
    Friend WithEvents XrDesignRibbonPageGroup1 As DevExpress.XtraReports.UserDesigner.XRDesignRibbonPageGroup
    Friend WithEvents XrDesignRibbonPageGroup2 As DevExpress.XtraReports.UserDesigner.XRDesignRibbonPageGroup
    Friend WithEvents XrDesignRibbonPageGroup3 As DevExpress.XtraReports.UserDesigner.XRDesignRibbonPageGroup
    Friend WithEvents XrDesignRibbonPageGroup4 As DevExpress.XtraReports.UserDesigner.XRDesignRibbonPageGroup
    Friend WithEvents XrDesignRibbonPageGroup5 As DevExpress.XtraReports.UserDesigner.XRDesignRibbonPageGroup
    Friend WithEvents XrDesignRibbonPageGroup6 As DevExpress.XtraReports.UserDesigner.XRDesignRibbonPageGroup
    ''' <summary>
    ''' Print-preview ribbon page. The PrintPreviewRibbonPageGroup fields after it are groups of
    ''' that kind and hold the preview bar items.
    ''' </summary>
    Friend WithEvents RibbonPageLayout As DevExpress.XtraPrinting.Preview.PrintPreviewRibbonPage
    Friend WithEvents PrintPreviewRibbonPageGroup2 As DevExpress.XtraPrinting.Preview.PrintPreviewRibbonPageGroup
    Friend WithEvents PrintPreviewRibbonPageGroup3 As DevExpress.XtraPrinting.Preview.PrintPreviewRibbonPageGroup
    Friend WithEvents PrintPreviewRibbonPageGroup4 As DevExpress.XtraPrinting.Preview.PrintPreviewRibbonPageGroup
    Friend WithEvents PrintPreviewRibbonPageGroup5 As DevExpress.XtraPrinting.Preview.PrintPreviewRibbonPageGroup
    Friend WithEvents PrintPreviewRibbonPageGroup6 As DevExpress.XtraPrinting.Preview.PrintPreviewRibbonPageGroup
    Friend WithEvents PrintPreviewRibbonPageGroup7 As DevExpress.XtraPrinting.Preview.PrintPreviewRibbonPageGroup
    ''' <summary>
    ''' Ribbon page shown for the designer's HTML view. XrDesignRibbonPageGroup9 is declared with
    ''' it.
    ''' </summary>
    Friend WithEvents RibbonPageHTMLView As DevExpress.XtraReports.UserDesigner.XRHtmlRibbonPage
    Friend WithEvents XrDesignRibbonPageGroup9 As DevExpress.XtraReports.UserDesigner.XRDesignRibbonPageGroup
    ''' <summary>
    ''' Tabbed views from the Docking2010 document manager. Each one arranges documents as tabs, and
    ''' any number may be declared even if only one is active in a given manager at a time.
    ''' </summary>
    Friend WithEvents TabbedView81 As DevExpress.XtraBars.Docking2010.Views.Tabbed.TabbedView
    Friend WithEvents TabbedView82 As DevExpress.XtraBars.Docking2010.Views.Tabbed.TabbedView
    ''' <summary>
    ''' Ordinary ribbon page groups rather than designer or preview groups. They are the place for
    ''' custom buttons such as the save and lookup items declared below.
    ''' </summary>
    Friend WithEvents RibbonPageGroup20 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents RibbonPageGroup21 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents RibbonPageGroup22 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents TabbedView83 As DevExpress.XtraBars.Docking2010.Views.Tabbed.TabbedView
    ''' <summary>
    ''' Plain WinForms panel. Any dock or fill behaviour it has comes from its own properties rather
    ''' than from the docking framework.
    ''' </summary>
    Friend WithEvents pnlRemindersFill As System.Windows.Forms.Panel
    Friend WithEvents TabbedView84 As DevExpress.XtraBars.Docking2010.Views.Tabbed.TabbedView
    Friend WithEvents TabbedView85 As DevExpress.XtraBars.Docking2010.Views.Tabbed.TabbedView
    Friend WithEvents TabbedView86 As DevExpress.XtraBars.Docking2010.Views.Tabbed.TabbedView
    Friend WithEvents TabbedView87 As DevExpress.XtraBars.Docking2010.Views.Tabbed.TabbedView
    Friend WithEvents TabbedView88 As DevExpress.XtraBars.Docking2010.Views.Tabbed.TabbedView
    Friend WithEvents TabbedView89 As DevExpress.XtraBars.Docking2010.Views.Tabbed.TabbedView
    ''' <summary>
    ''' Custom ribbon button with no built-in designer command. Its action depends entirely on
    ''' whatever handles its ItemClick event.
    ''' </summary>
    Friend WithEvents bbSaveAndCLose As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonPageGroup23 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents TabbedView90 As DevExpress.XtraBars.Docking2010.Views.Tabbed.TabbedView
    Friend WithEvents TabbedView91 As DevExpress.XtraBars.Docking2010.Views.Tabbed.TabbedView
    ''' <summary>
    ''' Another custom button, declared next to its own ribbon page group. Like the others, it has
    ''' no bound command.
    ''' </summary>
    Friend WithEvents bbSaveandCloseReminders As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonPageGroup24 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents TabbedView92 As DevExpress.XtraBars.Docking2010.Views.Tabbed.TabbedView
    Friend WithEvents TabbedView93 As DevExpress.XtraBars.Docking2010.Views.Tabbed.TabbedView
    Friend WithEvents TabbedView94 As DevExpress.XtraBars.Docking2010.Views.Tabbed.TabbedView
    Friend WithEvents TabbedView95 As DevExpress.XtraBars.Docking2010.Views.Tabbed.TabbedView
    ''' <summary>
    ''' Custom button with no bound designer or preview command. Its click handler alone defines
    ''' what it does.
    ''' </summary>
    Friend WithEvents bbpreviewEmail As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonPageGroup25 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents TabbedView96 As DevExpress.XtraBars.Docking2010.Views.Tabbed.TabbedView
    Friend WithEvents TabbedView97 As DevExpress.XtraBars.Docking2010.Views.Tabbed.TabbedView
    Friend WithEvents TabbedView98 As DevExpress.XtraBars.Docking2010.Views.Tabbed.TabbedView
    Friend WithEvents TabbedView99 As DevExpress.XtraBars.Docking2010.Views.Tabbed.TabbedView
    Friend WithEvents TabbedView100 As DevExpress.XtraBars.Docking2010.Views.Tabbed.TabbedView
    Friend WithEvents TabbedView101 As DevExpress.XtraBars.Docking2010.Views.Tabbed.TabbedView
    Friend WithEvents TabbedView102 As DevExpress.XtraBars.Docking2010.Views.Tabbed.TabbedView
    Friend WithEvents TabbedView103 As DevExpress.XtraBars.Docking2010.Views.Tabbed.TabbedView
    Friend WithEvents TabbedView104 As DevExpress.XtraBars.Docking2010.Views.Tabbed.TabbedView
    Friend WithEvents TabbedView105 As DevExpress.XtraBars.Docking2010.Views.Tabbed.TabbedView
    Friend WithEvents TabbedView106 As DevExpress.XtraBars.Docking2010.Views.Tabbed.TabbedView
    ''' <summary>
    ''' Custom button whose effect lies only in its click handler.
    ''' </summary>
    Friend WithEvents bbSaveData As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents TabbedView107 As DevExpress.XtraBars.Docking2010.Views.Tabbed.TabbedView
    Friend WithEvents TabbedView108 As DevExpress.XtraBars.Docking2010.Views.Tabbed.TabbedView
    ''' <summary>
    ''' Custom button. As with the other bb-prefixed items, the ribbon gives it no built-in action.
    ''' </summary>
    Friend WithEvents bbpLookup As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents TabbedView109 As DevExpress.XtraBars.Docking2010.Views.Tabbed.TabbedView
    Friend WithEvents TabbedView110 As DevExpress.XtraBars.Docking2010.Views.Tabbed.TabbedView

    ''' <summary>
    ''' Names of the report layout, query and dashboard inputs this form works with. They are
    ''' Nothing until assigned, so code that reads them must handle that case.
    ''' </summary>
    Private _RepxFileName As String
    Private _QryxFileName As String
    Private _DashboardQueryString As String
    ''' <summary>
    ''' Role of the current user, typed by Data.SecurityRoles. Code that gates ribbon items or
    ''' actions by role can read it from here.
    ''' </summary>
    Private CurrentUserSecurityRole As Data.SecurityRoles
    ''' <summary>
    ''' Product-mode and automation-type values share the GallanexEnumorators enum container. As
    ''' value types, each starts at its enum's zero member until set.
    ''' </summary>
    Private ProductMode As Global.Gallanex.Common.Utilities.GallanexEnumorators.ProductMode
    Private ShowDesignForm As Boolean
    ''' <summary>
    ''' Declared As Object, so member calls on it are resolved at run time under late binding and
    ''' fail only when executed, not at compile time.
    ''' </summary>
    Private HostFramework As Object
    Private QuickBooksMode As Boolean
    ''' <summary>
    ''' Connection string, database name and workgroup path for the current session. They are plain
    ''' strings, so nothing here checks that they agree with one another.
    ''' </summary>
    Private CurrentConnectionString As String
    Private CurrentDatabase As String
    Private CurrentWorkGroupPath As String
    Private PadFile As String

    Private PreferencesPrint As Global.Gallanex.Common.DocEngine.PreferencesDataSet   'Used to retrieve default font properties for Printing
    Private AutomationType As Global.Gallanex.Common.Utilities.GallanexEnumorators.AutomationType
    ''' <summary>
    ''' Design-time service that raises change notifications, such as changing, changed, added and
    ''' removed, for components being edited. Holding it lets the form observe or announce edits
    ''' made to report components.
    ''' </summary>
    Private componentChangeService As System.ComponentModel.Design.IComponentChangeService

    ''' <summary>
    ''' In-memory table and query object kept alongside the report file names. Both are Nothing
    ''' until filled.
    ''' </summary>
    Private dtACT_COLUMNS As DataTable 'new 1-28-19
    Private odtQueryTable As Global.Gallanex.Common.Reporting.Query


    ''' <summary>
    ''' File names, task name and credentials used when working with scheduled or automatic runs.
    ''' They are stored as plain strings in the form instance.
    ''' </summary>
    Private CurrentAutoRunFileName As String
    Private CurrentTaskSchedulerFileName As String
    Private CurrentACTDBName As String
    Private CurrentTaskName As String
    Private CurrentUserName As String
    Private CurrentPassword As String
    ''' <summary>
    ''' Managed wrapper over the Windows Task Scheduler. TaskService implements IDisposable, so an
    ''' instance held here should be disposed when the form no longer needs it.
    ''' </summary>
    Private TaskService As Microsoft.Win32.TaskScheduler.TaskService
    ''' <summary>
    ''' PDF export permission settings, such as printing, modifying and copying, that apply to
    ''' documents exported to PDF.
    ''' </summary>
    Private PermissionOptions As DevExpress.XtraPrinting.PdfPermissionsOptions        'new 1-28-19
    ''' <summary>
    ''' DataSet that can carry several related tables of start-up values in one object.
    ''' </summary>
    Private dsStartUpParameters As System.Data.DataSet   'new 1-28-19
    ''' <summary>
    ''' Email-client choice taken from the ExportOptions type. Being a field, it keeps whatever
    ''' value was last assigned for the life of the form.
    ''' </summary>
    Private EmailClient As ExportOptions.EmailClient

    ''' <summary>
    ''' Event carrying a TextEventArgs payload. RaiseEvent on it does nothing when no handler is
    ''' attached, so raising it is harmless with no subscribers.
    ''' </summary>
    Public Event TextClicked As EventHandler(Of TextEventArgs)

End Class
