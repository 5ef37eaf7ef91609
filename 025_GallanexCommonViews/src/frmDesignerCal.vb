' Declares the controls and private state of a designer-generated partial form class that derives
' from FormGallanex. It lays out tab pages, group panels, combo boxes, check boxes, labels and
' image lists, with host references, preference objects, field lists and fonts alongside them. It
' also exposes one class-level event, PreferencesSaved. This part declares only fields and the
' event, so every reference field starts as Nothing until other code assigns it.
Imports Act.Framework
Imports Act.Framework.ActClasses
Imports Act.UI
Imports Act.UI.Core
Imports DevExpress.XtraPivotGrid
Imports Gallanex.Common.Classes
Imports System.Drawing
Imports System.Windows.Forms
Imports Gallanex.Common.GridEx
Imports Janus.Windows.CalendarCombo
Imports Janus.Windows.EditControls
Imports Janus.Windows.TimeLine
Imports Janus.Windows.GridEX
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports DevExpress.XtraCharts
Imports DevExpress.XtraEditors
Imports Janus.Windows.FilterEditor
Imports DevExpress.XtraTab
Imports Gallanex.Common.Utilities
Imports DevExpress.Utils

Imports System.Collections
Imports Gallanex.Common.Classes.ModuleOptions
Imports Gallanex.Common.ModuleLocations

Imports System.ComponentModel

Imports DevExpress.XtraEditors.Controls
Imports Gallanex.Common.Interfaces
Imports Act.Shared.Licensing
Imports Act.Shared.SharedClass
Imports Gallanex.Common.Utilities.ErrManagment.ErrHandler
Imports System.Net.Mail
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.Data
Imports Gallanex.Common.DataEngines

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmDesignerCal
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex

    ''' <summary>
    ''' Holds the form's non-visual components, such as image lists, so they share one lifetime with
    ''' the form.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend WithEvents lets other code in the same assembly reach each control, and lets handlers
    ''' bind to it with Handles clauses instead of AddHandler.
    ''' </summary>
    Friend WithEvents cboTopTierFormat As System.Windows.Forms.ComboBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents nudTopTierCount As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents cboTopTierInterval As System.Windows.Forms.ComboBox
    Friend WithEvents Label46 As System.Windows.Forms.Label
    ''' <summary>
    ''' Most of the tabs and groups are DevExpress XtraTab and XtraEditors controls, but the combos
    ''' and labels are standard WinForms controls, so their styling and events follow two different
    ''' APIs.
    ''' </summary>
    Friend WithEvents TabTimeLines As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents pnlTimelineOptions As DevExpress.XtraEditors.GroupControl
    Friend WithEvents UiBtnFormatTimeLineView As Janus.Windows.EditControls.UIButton
    Friend WithEvents CheckBox1 As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents ImageListPlusMinus As System.Windows.Forms.ImageList
    Friend WithEvents XtraTabControl1 As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents pnlScheduleColor As DevExpress.XtraEditors.GroupControl
    ''' <summary>
    ''' A DevExpress DefaultLookAndFeel component sets the default skin for DevExpress controls that
    ''' do not override it.
    ''' </summary>
    Friend WithEvents DefaultLookAndFeel1 As DevExpress.LookAndFeel.DefaultLookAndFeel
    Friend WithEvents TabStyle As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents GroupControl1 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents chkLockFilterPanels As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkShowCleared As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkShowOutlookTasks As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkHideTimeless As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkShowPrivate As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkUseACTColors As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents GroupControl2 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents chkProjectMasterSwitch As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents cboCustomTables As System.Windows.Forms.ComboBox
    Friend WithEvents imgButtons As System.Windows.Forms.ImageList
    Friend WithEvents chkProjectMasterSwitchTimeLine As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkProjectMasterSwitchCalendar As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkProjectMasterSwitchTimeLineHide As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents TabProjects As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents cboDataEntry As System.Windows.Forms.ComboBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents cboLabel2 As System.Windows.Forms.ComboBox
    Friend WithEvents cboStartDate As System.Windows.Forms.ComboBox
    Friend WithEvents cboLabel1 As System.Windows.Forms.ComboBox
    Friend WithEvents cboEndDate As System.Windows.Forms.ComboBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents pnlProjectOptions As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents cboGroup4 As System.Windows.Forms.ComboBox
    Friend WithEvents cboGroup3 As System.Windows.Forms.ComboBox
    Friend WithEvents cboGroup2 As System.Windows.Forms.ComboBox
    Friend WithEvents cboGroup1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel

#Region " Events Declaration "

    ''' <summary>
    ''' Because the event is Shared, handlers attach to the class, not to a form instance, and every
    ''' subscriber is notified whichever instance raises it. The As clause means CustomEventArgs
    ''' must be a delegate type that fixes the handler signature.
    ''' </summary>
    Public Shared Event PreferencesSaved As CustomEventArgs


#End Region

#Region " Private Variable Declaration "
    Private HostApplication As Act.UI.ActApplication    'to store Host application.
    Private HostFramework As Act.Framework.ActFramework 'to store Host Framework.
    ''' <summary>
    ''' Calendar preferences, kept apart from the toolkit preferences below. The two are separate
    ''' objects of different types.
    ''' </summary>
    Private PreferencesCVP As Gallanex.Common.Classes.Preferences_Calendar
    Private PreferencesToolkit As Gallanex.Common.Classes.Preferences_Impact

    ''' <summary>
    ''' ArrayList stores items as Object, so code that reads these lists must cast each element back
    ''' to its real type.
    ''' </summary>
    Private mOrderItems As ArrayList
    Private mVisibleFieldsColumns As ArrayList
    Private mVisibleFieldsPopUp As ArrayList
    Private mAvailableFieldsContacts As ArrayList


    'Schedule tab

    Private PluginMode As Utilities.GallanexEnumorators.PluginMode

    ''' <summary>
    ''' Unlike the designer controls, this field lacks WithEvents, so Handles clauses cannot bind to
    ''' it. Any timeline event must be wired with AddHandler, and the control is Nothing until
    ''' created.
    ''' </summary>
    Private Timeline1 As Janus.Windows.TimeLine.TimeLine

    ''' <summary>
    ''' A single DataRow reference, Nothing until assigned, so reading its columns first would
    ''' throw.
    ''' </summary>
    Private drEntityProject As DataRow

    ''' <summary>
    ''' Declared without a size, the array is Nothing until assigned. Reading Length or an index
    ''' before then throws a NullReferenceException rather than returning zero.
    ''' </summary>
    Private strFieldsProject() As String

#End Region

#Region " Private Property Declaration "

    'Fonts for schedules
    Private _dayFont As Font
    ''' <summary>
    ''' Screen fonts are kept apart from the print-preview fonts below, so on-screen and printed
    ''' output can be styled separately.
    ''' </summary>
    Private _monthFont As Font
    Private _weekFont As Font
    Private _dayViewFont As Font
    Private _tooltipFont As Font
    Private _tooltipFooterFont As Font


    'Print Preview Fonts
    Private _PrintDayFont As Font
    ''' <summary>
    ''' Print-preview fonts, each Nothing until set, so code that uses them must assign or check
    ''' them first.
    ''' </summary>
    Private _PrintMonthFont As Font
    Private _PrintWeekFont As Font
    Private _PrintDateHeadingFont As Font
    Private _PrintHeaderFont As Font
    Private _PrintFooterFont As Font


    'Reference to GridEx Control.
    Private _GridEx As Janus.Windows.GridEX.GridEX
#End Region
End Class
