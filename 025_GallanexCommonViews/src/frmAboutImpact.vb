Option Explicit On
Option Strict On

Imports System.Security.Principal

Imports Gallanex.Common.Classes
Imports Gallanex.Common.Classes.Integrations
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.GridEx
Imports Act.Framework
Imports Act.UI
Imports Microsoft.Win32
Imports Microsoft.Win32.TaskScheduler

Imports Gallanex.Common.Utilities.Utilities
Imports Gallanex.Common.Data

Imports Gallanex.Common.WebService

Imports gextension
Imports Gallanex.Common.Toolkit
Imports Gallanex.Common.Views.Controls
Imports Gallanex.Common.Views.Classes

''' <summary>
''' This is the container Form for all the options!
''' </summary>
''' <remarks></remarks>
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmAboutImpact
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents btnImage5 As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents btnImage3 As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents btnImage2 As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents btnImage1 As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents txtSearchName As System.Windows.Forms.TextBox
    Friend WithEvents txtDashboardName As System.Windows.Forms.TextBox
    Friend WithEvents txtReportname As System.Windows.Forms.TextBox
    Friend WithEvents txtCalendarName As System.Windows.Forms.TextBox
    Friend WithEvents UiChkbxCanUsersCustomizeColumnCaptions As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents LabelControl6 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtProductName As System.Windows.Forms.TextBox
    Friend WithEvents cboGeocodeInstall As System.Windows.Forms.ComboBox
    Friend WithEvents cboGeocodeDefault As System.Windows.Forms.ComboBox
    Friend WithEvents LabelControl7 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl5 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents GroupControl4 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents btnGeocodeUpdateALL As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents uiChkRescheduleActivitiesOnTaskList As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cboAttachContact As System.Windows.Forms.ComboBox
    Friend WithEvents GroupControl6 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents uiBtnTableCreate As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents uiBtnTableCreateImport As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents uiBtnTableCreateTemplate As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents lblServicePack As System.Windows.Forms.Label
    Friend WithEvents lblProductNameBody As System.Windows.Forms.Label
    Friend WithEvents pnlHeader As System.Windows.Forms.Panel
    Friend WithEvents UiChkAttachCurrentContact As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents uiBtnSyncPackage As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents cboRunReportMode As System.Windows.Forms.ComboBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents GroupControl8 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents uiBtnSchedule As Janus.Windows.EditControls.UIButton
    Friend WithEvents chkIsScheduled As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents ImageListGeneric As System.Windows.Forms.ImageList
    Friend WithEvents GroupControl7 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents lblActivityCalcDefault As System.Windows.Forms.Label
    Friend WithEvents lstActitityCalcsCustom As System.Windows.Forms.CheckedListBox
    Friend WithEvents LinkLabel3 As System.Windows.Forms.LinkLabel
    Friend WithEvents uiBtnAddDefaultFields As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents GroupControl9 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents lstActitityCalcsDefault As System.Windows.Forms.CheckedListBox
    Friend WithEvents lblActivityCalcCustom As System.Windows.Forms.Label

    'Customized Event to get triggered when Preferences are Saved.
    ' Public, as in 024's copy: the plug-in (Impact's OpenAbout) handles it.
    Public Shared Event PreferencesSaved As CustomEventArgs
    ''' <summary>
    ''' This event is Shared and Private, so only code inside this
    ''' class can raise or handle it. Handlers attach to the type rather than to one form, so a
    ''' handler added through one instance also runs when another instance raises the event. A
    ''' handler stays attached, and keeps its target object alive, until RemoveHandler is called.
    ''' </summary>
    Private Shared Event AboutLoaded As AboutLoadedEventHandler

    ''' <summary>
    ''' These enum fields start at the enum's zero value, not Nothing, so an unassigned mode cannot
    ''' be told apart from a mode whose value is zero.
    ''' </summary>
    Private ProductMode As GallanexEnumorators.ProductMode
    Private PluginMode As GallanexEnumorators.PluginMode
    Private ApplicationMode As GallanexEnumorators.ApplicationMode

    ''' <summary>
    ''' HostApplication and HostFramework start as Nothing, so any member that reads them before
    ''' they are assigned throws a NullReferenceException.
    ''' </summary>
    Private HostApplication As ActApplication

    Private HostFramework As ActFramework

    Private AvailViewsDataTable As ModuleOptions.AvailViewsDataTable
    ''' <summary>
    ''' Both fields are typed Object, so under Option Strict On every member access or conversion
    ''' needs an explicit cast. Each reads as Nothing until it is assigned, which is different from
    ''' any value stored in it later.
    ''' </summary>
    Private AssemblyInfoEx As Object

    ''' <summary>
    ''' Four list preferences share the Preferences_View type but sit in separate fields, so each
    ''' list has its own reference. All of them start as Nothing until they are assigned.
    ''' </summary>
    Private Preferences As Preferences_Impact
    Private PreferencesContactList As Preferences_View
    Private PreferencesGroupList As Preferences_View
    Private PreferencesCompanyList As Preferences_View
    Private PreferencesCalendar As Preferences_Calendar
    Private PreferencesTask As Preferences_TaskList
    ' A Preferences_View (frmAboutImpact.2.vb's constructor) or a Preferences_OpportunityList (024's,
    ' in frmAboutImpact.Plugin.vb): both are read through GetValue.
    Private PreferencesOpportunityList As Object
    Private PreferencesReportRuntime As Preferences_View
    Private PreferencesMemory As Preferences_Memory
    Private CurrentTaskName As String
    Private dsMathFunctions As System.Data.DataSet

End Class
