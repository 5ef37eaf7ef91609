' Declares the designer half of a Windows Forms dialog: the labels, combo boxes, check boxes, tree
' views, list boxes, tab pages, buttons and DevExpress ribbon items it shows, plus a DataSet, a
' DataTable and five DataColumns, and a few private fields that hold host objects and lookup
' state. The DesignerGenerated attribute marks the class as designer-maintained. The control
' fields are Friend WithEvents, so other code in the same assembly can reach them and bind
' handlers to them. Every field starts as Nothing until it is assigned.
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports Act.Framework
Imports Act.Shared.Collections
Imports Act.UI
Imports Gallanex.Common.Classes
Imports Gallanex.Common.DocEngine
Imports Gallanex.Common.Reporting
Imports Gallanex.Common.UI
Imports Janus.Windows.EditControls
Imports Janus.Windows.UI.CommandBars
Imports Janus.Windows.UI.Dock
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmMathFunctionEdit
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Each WithEvents field lets Handles clauses bind to the control it holds. Assigning another
    ''' instance moves those handlers to the new one, and renaming the field breaks every Handles
    ''' clause that names it.
    ''' </summary>
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    ''' <summary>
    ''' UiBtnCancel and uiBtnSaveandClose differ in more than letter case, so both names are valid,
    ''' but typing either with any casing refers to the same field.
    ''' </summary>
    Friend WithEvents UiBtnCancel As Janus.Windows.EditControls.UIButton
    Friend WithEvents uiBtnSaveandClose As Janus.Windows.EditControls.UIButton
    ''' <summary>
    ''' When a ComboBox has no selection, SelectedIndex is -1 and SelectedItem is Nothing, so check
    ''' for that before reading it.
    ''' </summary>
    Friend WithEvents cboContactFields As System.Windows.Forms.ComboBox
    Friend WithEvents cboContactFieldsLogical As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    ''' <summary>
    ''' Value is a Decimal, and assigning a number outside Minimum to Maximum throws
    ''' ArgumentOutOfRangeException, so clamp any value before setting it.
    ''' </summary>
    Friend WithEvents spnOrder As System.Windows.Forms.NumericUpDown
    ''' <summary>
    ''' A DataTable can belong to only one DataSet at a time, and adding it to a second one throws
    ''' ArgumentException.
    ''' </summary>
    Friend WithEvents odsViewNames As System.Data.DataSet
    ''' <summary>
    ''' DataColumn1 to DataColumn5 belong to this table; lookups by column name depend on each
    ''' column's ColumnName, not on these field names.
    ''' </summary>
    Friend WithEvents ViewNames As System.Data.DataTable
    ''' <summary>
    ''' A DataColumn can belong to only one DataTable, and adding it to another table throws
    ''' ArgumentException.
    ''' </summary>
    Friend WithEvents DataColumn1 As System.Data.DataColumn
    Friend WithEvents DataColumn2 As System.Data.DataColumn
    Friend WithEvents DataColumn3 As System.Data.DataColumn
    Friend WithEvents DataColumn4 As System.Data.DataColumn
    Friend WithEvents DataColumn5 As System.Data.DataColumn
    ''' <summary>
    ''' CheckedChanged fires whenever code sets Checked as well as on a user click, so setting these
    ''' boxes while loading values runs any bound handler.
    ''' </summary>
    Friend WithEvents chkActive As System.Windows.Forms.CheckBox
    Friend WithEvents chkActiveFormClose As System.Windows.Forms.CheckBox
    Friend WithEvents chkActiveFormOpen As System.Windows.Forms.CheckBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents chkActiveFieldChanged As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' A TreeNode's ImageIndex picks an image by position from the ImageList assigned to its
    ''' TreeView, so reordering images in that list changes the icon each node shows.
    ''' </summary>
    Friend WithEvents TreeView1 As System.Windows.Forms.TreeView
    Friend WithEvents TreeView2 As System.Windows.Forms.TreeView
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents uiBtnSave As Janus.Windows.EditControls.UIButton
    Friend WithEvents cboMathEntityLanguage As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' chkRunonStartup, chkRunStartup and chkRunShutdown are three separate CheckBox fields, and a
    ''' handler bound to one does not fire for the others.
    ''' </summary>
    Friend WithEvents chkRunonStartup As System.Windows.Forms.CheckBox
    Friend WithEvents pnlProperties As System.Windows.Forms.Panel
    ''' <summary>
    ''' DevExpress bar items raise ItemClick rather than Click, so Handles clauses on these fields
    ''' must name ItemClick.
    ''' </summary>
    Friend WithEvents bbClose As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonOptions As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarEditItem1 As DevExpress.XtraBars.BarEditItem
    Friend WithEvents BarButtonEditTemplate As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbRefresh As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem1 As DevExpress.XtraBars.BarButtonItem
    ''' <summary>
    ''' bbShowCodes is a BarToggleSwitchItem and bbShowCodesss is a BarCheckItem, so handlers and
    ''' state read from one do not apply to the other.
    ''' </summary>
    Friend WithEvents bbShowCodes As DevExpress.XtraBars.BarToggleSwitchItem
    Friend WithEvents RibbonPageGroup3 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents RibbonPageGroup1 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents RibbonPageGroup2 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents RibbonPageCategory1 As DevExpress.XtraBars.Ribbon.RibbonPageCategory
    Friend WithEvents bbAttachPDFs As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbEmailAsBody As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbEmailAsAttachment As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbSendViaDocuSign As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem2 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem3 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarListItem1 As DevExpress.XtraBars.BarListItem
    Friend WithEvents BarCheckItem1 As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents BarEditItem2 As DevExpress.XtraBars.BarEditItem
    Friend WithEvents BarEditItem3 As DevExpress.XtraBars.BarEditItem
    Friend WithEvents bbAttachDOC As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbAttachPDF As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarSubItem1 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents bbsubAttachAsPDF As DevExpress.XtraBars.BarButtonItem
    ''' <summary>
    ''' bbsubAttachAsDOC is a BarStaticItem, not a BarButtonItem like the neighbouring bbsub items,
    ''' so it cannot be assigned to a BarButtonItem variable.
    ''' </summary>
    Friend WithEvents bbsubAttachAsDOC As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents BarEditItem4 As DevExpress.XtraBars.BarEditItem
    Friend WithEvents bbsubAttachAsRTF As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbsubAttachAsTEMPLATE As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbsubEmailAsPDFAttachment As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbsubEmailAsDOCAttachment As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbsubEmailAsBody As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbsubEmailBodyText As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem4 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem5 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem6 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbShowCodesss As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents bbCurrentRecord As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents BarButtonItem7 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarToggleSwitchItem1 As DevExpress.XtraBars.BarToggleSwitchItem
    Friend WithEvents BarToggleSwitchItem2 As DevExpress.XtraBars.BarToggleSwitchItem
    Friend WithEvents bbCurrentRecordOnly As DevExpress.XtraBars.BarToggleSwitchItem
    Friend WithEvents RibbonPageGroup4 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents RibbonPageGroup5 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents RibbonPageGroup6 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    ''' <summary>
    ''' A RibbonControl shows items through its pages and their page groups, so an item added to no
    ''' group does not appear on any page.
    ''' </summary>
    Friend WithEvents RibbonControl As DevExpress.XtraBars.Ribbon.RibbonControl
    Friend WithEvents RibbonPage1 As DevExpress.XtraBars.Ribbon.RibbonPage
    Friend WithEvents RibbonPageGroup7 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    ''' <summary>
    ''' bbSave and bbsave2 differ by a digit, so they stay distinct even though VB ignores case in
    ''' names.
    ''' </summary>
    Friend WithEvents bbSave As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbPreview As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbRunTest As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbAdd As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbBuild As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonPageGroup8 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents RibbonPageGroup9 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents RibbonPageGroup10 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents bbSaveAndClose As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbsave2 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbadd2 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnAddScript As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents imgTreeView As ImageList
    Friend WithEvents imgTreeView16 As ImageList
    Friend WithEvents lblImage As Label
    Friend WithEvents lblButtonPreview As Label
    Friend WithEvents btnImageRemove As UI.ImpactControls.iButton
    ''' <summary>
    ''' A DropDownButton shows the popup set in its DropDownControl property, and with no popup set
    ''' only its own click fires.
    ''' </summary>
    Friend WithEvents uiBtnDesign As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents btnImage As UI.ImpactControls.iButton
    Friend WithEvents txtButtonText As Classes.CustomControls.TextBoxRounded
    Friend WithEvents lbltext As Label
    Friend WithEvents pnlButton As Panel
    Friend WithEvents chkRunShutdown As CheckBox
    Friend WithEvents chkRunStartup As CheckBox
    Friend WithEvents bbColorMathFields As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbBuildSQL As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents txtName As Classes.CustomControls.TextBoxRounded
    ''' <summary>
    ''' Controls on a TabPage stay in memory when that page is not selected, so their values can be
    ''' read from any tab.
    ''' </summary>
    Friend WithEvents TabControl1 As TabControl
    Friend WithEvents TabPage1 As TabPage
    Friend WithEvents TabPage2 As TabPage
    Friend WithEvents Panel1 As Panel
    ''' <summary>
    ''' ListBoxControl reports SelectedIndex -1 when no item is chosen, so check for it before
    ''' indexing the items.
    ''' </summary>
    Friend WithEvents lstFieldsSet As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents btnAskChat As UI.ImpactControls.iButton
    Friend WithEvents btnGetValue As UI.ImpactControls.iButton
    Friend WithEvents Panel2 As Panel
    Friend WithEvents btnSetValue As UI.ImpactControls.iButton
    Friend WithEvents lstFieldsGet As DevExpress.XtraEditors.ListBoxControl

    ''' <summary>
    ''' Class-level Dim fields are Private and start as Nothing; using one before it is assigned
    ''' throws NullReferenceException.
    ''' </summary>
    Dim HostFramework As ActFramework
    Dim HostApplication As ActApplication

    ''' <summary>
    ''' ACTDatabasesTypes is reached only through this form, and like the other private fields it
    ''' stays Nothing until code sets it.
    ''' </summary>
    Dim ACTDatabasesTypes As Classes.ACTData.ACTTableName
    ''' <summary>
    ''' With the = operator, VB treats a Nothing string as equal to an empty string, but calling a
    ''' member such as Length on Nothing throws NullReferenceException.
    ''' </summary>
    Dim Entityname As String
    Dim Preferences As Preferences_Impact

    ''' <summary>
    ''' VB names are case-insensitive, so no other member of this class can be named Control or
    ''' differ from this one only by case.
    ''' </summary>
    Dim control As Windows.Forms.Control

    ''' <summary>
    ''' ComponentCollection is read-only, so code can list or look up components in Comps but cannot
    ''' add to it.
    ''' </summary>
    Dim Comps As ComponentCollection
    ''' <summary>
    ''' Ctrl is a separate field from control and does not clash with it, because the names differ
    ''' by letters and not only by case.
    ''' </summary>
    Dim Ctrl As Windows.Forms.Control

End Class
