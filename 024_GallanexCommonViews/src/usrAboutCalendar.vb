' Declares the state of a Windows Forms user control for calendar preferences: a shared save
' event, handles to the host application and framework, two preference objects, grid data sources,
' untyped lists, designer controls and a set of fonts. The file holds declarations only, and no
' method here reads or writes these fields. Option Strict On forbids implicit narrowing
' conversions and late binding, so values drawn from the ArrayList fields or from control
' properties typed as Object need explicit casts.
Option Strict On

Imports Gallanex.Common.Toolkit
Imports System.IO.Directory
Imports System.IO.Path
Imports Gallanex.Common.Classes
Imports System.Drawing.Printing
Imports Gallanex.Common.Utilities

Partial Public Class usrAboutCalendar 'Preferences
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' The event is declared As a delegate type, and because it is Shared, handlers attach to the
    ''' class rather than to one control instance. A handler therefore hears the event from every
    ''' instance and stays referenced until it is removed with RemoveHandler.
    ''' </summary>
    Public Shared Event PreferencesSaved As CustomEventArgs
    ''' <summary>
    ''' Friend scope makes this registration object reachable from any code in the same assembly,
    ''' not only from this control.
    ''' </summary>
    Friend Registration As Gallanex.Common.WebService.Registration
    ''' <summary>
    ''' These two host handles are plain private fields, not WithEvents, so no Handles clause can
    ''' subscribe to their events through them.
    ''' </summary>
    Private HostApplication As Act.UI.ActApplication
    Private HostFramework As Act.Framework.ActFramework
    ''' <summary>
    ''' The two preference objects have distinct types, Preferences_Calendar and Preferences_Impact,
    ''' so settings stored on one are not visible through the other.
    ''' </summary>
    Private PreferencesCVP As Gallanex.Common.Classes.Preferences_Calendar
    Private PreferencesToolkit As Gallanex.Common.Classes.Preferences_Impact


#Region " Form Variables"

#End Region


#Region " Enums"

#End Region

#Region " Classes "

#End Region

    ''' <summary>
    ''' Three of these sources are typed as Rules, while oDSSubEntities is a plain
    ''' System.Data.DataSet.
    ''' </summary>
    Private odsTypesEditForms As Gallanex.Common.GridEx.Rules
    Private odsTypesProjects As Gallanex.Common.GridEx.Rules
    Private oDSSubEntities As System.Data.DataSet
    Private oDSCalendarGoogle As Gallanex.Common.GridEx.Rules

#Region " Array Lists "

    ''' <summary>
    ''' ArrayList is untyped, so under Option Strict every element read back is Object and must be
    ''' cast to its real type before use.
    ''' </summary>
    Private mOrderItems As ArrayList
    Private mVisibleFieldsColumns As ArrayList
    Private mVisibleFieldsPopUp As ArrayList
    Private mAvailableFieldsContacts As ArrayList

#End Region

#Region " Data Services "

    ''' <summary>
    ''' All four data services share the Rules type used by the grid sources above.
    ''' </summary>
    Private odsAvailUsers As Gallanex.Common.GridEx.Rules
    Private odsResouces As Gallanex.Common.GridEx.Rules
    Private odsTypes As Gallanex.Common.GridEx.Rules
    Private odsPriorities As Gallanex.Common.GridEx.Rules

#End Region

#Region " Constructors / Destructors "

#End Region

#Region "Designer Additions"

    ''' <summary>
    ''' WithEvents lets methods bind to these controls through Handles clauses. Assigning a new
    ''' control to one of these fields moves those handlers to the new instance.
    ''' </summary>
    Friend WithEvents chkInvitationAccept As System.Windows.Forms.CheckBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents uitbarAppointmentHeight As Janus.Windows.EditControls.UITrackBar
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents cboDayEndHour As System.Windows.Forms.ComboBox
    Friend WithEvents cboDayStartHour As System.Windows.Forms.ComboBox
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents chkDeductMasterSwitch As System.Windows.Forms.CheckBox
    Friend WithEvents cboProjectCustomTable As System.Windows.Forms.ComboBox
    Friend WithEvents chkProjectMasterSwitch As System.Windows.Forms.CheckBox
    Friend WithEvents GridEXActivityTypesProjects As Janus.Windows.GridEX.GridEX
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Unlike its neighbours, schedulePrintDocument is Public and lacks WithEvents. Code outside
    ''' the assembly can replace it, and Handles clauses cannot attach to its events.
    ''' </summary>
    Public schedulePrintDocument As Janus.Windows.Schedule.SchedulePrintDocument
    Friend WithEvents ImgPlusMinus As System.Windows.Forms.ImageList
    Friend WithEvents uitbarBannerHeight As Janus.Windows.EditControls.UITrackBar
    Friend WithEvents radBtn24 As System.Windows.Forms.RadioButton
    Friend WithEvents radBtn12 As System.Windows.Forms.RadioButton
    Friend WithEvents uitbarTimeIncrements As Janus.Windows.EditControls.UITrackBar
    Friend WithEvents lblTimeIncrements As System.Windows.Forms.Label
    Friend WithEvents chkAutoRefresh As System.Windows.Forms.CheckBox
    Friend WithEvents UiChkWeekMonthUniqCalendar As Janus.Windows.EditControls.UICheckBox
    Friend WithEvents uitbarNumberOfWeeks As Janus.Windows.EditControls.UITrackBar
    Friend WithEvents lblAppointmentHeight As System.Windows.Forms.Label
    Friend WithEvents lblNumberOfWeeks As System.Windows.Forms.Label
    Friend WithEvents UiChkHideIconAndText As Janus.Windows.EditControls.UICheckBox
    Friend WithEvents chkAppointmentStopDrag As System.Windows.Forms.CheckBox
    Friend WithEvents UiChkFloat As Janus.Windows.EditControls.UICheckBox
    Friend WithEvents txtPreferenceFolderPaths As System.Windows.Forms.TextBox
    Friend WithEvents chkInvitationShow As System.Windows.Forms.CheckBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents GridEX_Google As Janus.Windows.GridEX.GridEX
    Friend WithEvents UiColorButtonHoliday As Janus.Windows.EditControls.UIColorButton
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents lblTimerInterval As System.Windows.Forms.Label
    Friend WithEvents uitbarTimerInterval As Janus.Windows.EditControls.UITrackBar
    Friend WithEvents grbTopTier As System.Windows.Forms.GroupBox
    Friend WithEvents cboTopTierFormat As System.Windows.Forms.ComboBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents nudTopTierCount As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents cboTopTierInterval As System.Windows.Forms.ComboBox
    Friend WithEvents grbMiddleTier As System.Windows.Forms.GroupBox
    Friend WithEvents cboMiddleTierFormat As System.Windows.Forms.ComboBox
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents nudMiddleTierCount As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents cboMiddleTierInterval As System.Windows.Forms.ComboBox
    Friend WithEvents cboTimescaleTiers As System.Windows.Forms.ComboBox
    Friend WithEvents grbBottomTier As System.Windows.Forms.GroupBox
    Friend WithEvents cboBottomTierFormat As System.Windows.Forms.ComboBox
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents nudSize As System.Windows.Forms.NumericUpDown
    Friend WithEvents nudBottomTierCount As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents cboBottomTierInterval As System.Windows.Forms.ComboBox
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents UiBtnFormatTimeLineView As Janus.Windows.EditControls.UIButton
    Friend WithEvents btnDayViewFont As Janus.Windows.EditControls.UIButton
    ''' <summary>
    ''' PluginMode is a private enum-typed field declared among the designer controls. It is not a
    ''' control itself.
    ''' </summary>
    Private PluginMode As GallanexEnumorators.PluginMode

#End Region

    ''' <summary>
    ''' In the Windows Forms designer pattern, this container is the field that designer code uses
    ''' to track non-visual components such as the ImageList fields.
    ''' </summary>
    Private components As System.ComponentModel.IContainer


#Region " Menu "

#End Region

#Region " Preferences Form "

#End Region


#Region " Variables "


    'LI-5507
    Private sDescriptionMembers As String

#Region " Private Variables "

#End Region

#Region " Public Variables "
#End Region

    ''' <summary>
    ''' There are twelve Font fields: six for on-screen views and tooltips, and six with a Print
    ''' prefix for printed output. Font implements IDisposable and holds an operating-system handle.
    ''' </summary>
    Private _dayFont As Font
    Private _monthFont As Font
    Private _weekFont As Font
    Private _dayViewFont As Font
    Private _tooltipFont As Font
    Private _tooltipFooterFont As Font
    Private _PrintDayFont As Font
    Private _PrintMonthFont As Font
    Private _PrintWeekFont As Font
    Private _PrintDateHeadingFont As Font
    Private _PrintHeaderFont As Font
    Private _PrintFooterFont As Font

#End Region

#Region " Properties "
#End Region

    ''' <summary>
    ''' This grid reference is declared without WithEvents, so no Handles clause can bind to the
    ''' events of whichever GridEX it holds.
    ''' </summary>
    Private _GridEx As Janus.Windows.GridEX.GridEX


End Class
