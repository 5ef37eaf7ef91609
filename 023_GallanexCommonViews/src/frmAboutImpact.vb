' Declares the designer-managed controls, class-level events and private state of a form that
' inherits FormGallanex. Its fields hold Act host and framework references, preference objects,
' contact and company field descriptors, scheduler and dataset objects, and the tab tables with
' their current rows. Every reference field starts as Nothing, so these fields must be assigned
' before anything dereferences them.
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports Gallanex.Common.WebService
Imports Act.Framework.Companies
Imports Act.Framework.Contacts
Imports Act.Framework.CustomEntities
Imports Microsoft.Win32.TaskScheduler

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmAboutImpact
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' Friend makes these controls reachable from any code in the assembly. Because they are
    ''' WithEvents, assigning a new instance to one of them moves any Handles-clause handlers to the
    ''' new object and detaches them from the old one.
    ''' </summary>
    Friend WithEvents UiBtnCampaignEdit As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents UiBtnCampaignDelete As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents bbCampaignHistory As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents chkUndeleteStatus As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents radAutoScheduled As System.Windows.Forms.RadioButton
    Friend WithEvents radAutoNonSchedule As System.Windows.Forms.RadioButton
    Friend WithEvents radAutoAll As System.Windows.Forms.RadioButton
    Friend WithEvents radEmailScheduled As System.Windows.Forms.RadioButton
    Friend WithEvents radEmailNonSchedule As System.Windows.Forms.RadioButton
    Friend WithEvents radEmailAll As System.Windows.Forms.RadioButton
    Friend WithEvents lblGCTime As System.Windows.Forms.Label
    Friend WithEvents chkGC As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents uiTrackGC As Janus.Windows.EditControls.UITrackBar
    Friend WithEvents uiCboLargeObjectHeapCompactionMode As Janus.Windows.EditControls.UIComboBox
    Friend WithEvents uicboGCLatencyMode As Janus.Windows.EditControls.UIComboBox
    Friend WithEvents txtThemeON As DevExpress.XtraEditors.LabelControl
    Friend WithEvents btnTabScripting As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents bbCampaignTotals As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents btnQueryRemoveContact As Janus.Windows.EditControls.UIButton
    Friend WithEvents chkCampaign As System.Windows.Forms.CheckBox
    Friend WithEvents chkMarketing As System.Windows.Forms.CheckBox
    Friend WithEvents chkTimelineTab As System.Windows.Forms.CheckBox
    Friend WithEvents cboPlaySound As Janus.Windows.EditControls.UIComboBox
    Friend WithEvents chkPopUpAlarmSound As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents cboAlarmPhone3 As Janus.Windows.EditControls.UIComboBox
    Friend WithEvents cboAlarmPhone2 As Janus.Windows.EditControls.UIComboBox
    Friend WithEvents cboAlarmPhone1 As Janus.Windows.EditControls.UIComboBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents chkPopUpAlarms As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents Panel68 As System.Windows.Forms.Panel
    Friend WithEvents Panel69 As System.Windows.Forms.Panel
    Friend WithEvents LabelControl4 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents btnPlaySound As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents chkDisableActPopup As DevExpress.XtraEditors.CheckEdit

#Region "Custom Events"


    'Create a customer Event
    Public Shared Event PreferencesSaved As CustomEventArgs
    ' This Event will be raised when product key is activated 
    Public Shared Event ProductKeyActivated As CustomEventArgs
    ' This is the Event raised by this control
    Public Shared Event AboutLoaded As AboutLoadedEventHandler

#End Region

#Region "Class Variables"

    ''' <summary>
    ''' Starts as Nothing, so code that shows or updates this progress form must create it first.
    ''' </summary>
    Private oProgressBarDual As frmProgressBarDual

    Private Registration As Registration
    Private selectedtabname As String

    ''' <summary>
    ''' The type is written out in full even though Gallanex.Common.Utilities is imported; both
    ''' forms name the same type.
    ''' </summary>
    Private tracefile As Gallanex.Common.Utilities.LogFile
    Private EntityDescriptor As CustomEntityDescriptor
    ''' <summary>
    ''' The generic argument fixes the item type, so entities read through this manager come back as
    ''' CustomSubEntityGallanex without casting.
    ''' </summary>
    Private CampaignHistoryManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
    Private CampaignIDFieldDescriptor As CustomEntityFieldDescriptor

#End Region


#Region "Imports for 12"

        Private ProductMode As ProductMode
        Private PluginMode As PluginMode

        Private ApplicationMode As ApplicationMode
        ''' <summary>
        ''' Both host references are Nothing until assigned, so any field descriptor or manager
        ''' taken from the framework can only be obtained after they are set.
        ''' </summary>
        Private HostApplication As Act.UI.ActApplication
        Private HostFramework As Act.Framework.ActFramework

        Private DefaultPreference As String
        Private SelectedTabIndex As TabPageIndex

        Private odsTypesEditForms As Gallanex.Common.GridEx.Rules
        Private odsTypesProjects As Gallanex.Common.GridEx.Rules

        Private AvailViewsDataTable As Gallanex.Common.Classes.ModuleOptions.AvailViewsDataTable

        ''' <summary>
        ''' Declared as Object, so member access on it is late-bound and checked only at run time. A
        ''' misspelled member fails when called rather than when compiled, and such calls will not
        ''' compile under Option Strict On.
        ''' </summary>
        Private AssemblyInfoEx As Object
        ''' <summary>
        ''' Defaults to False, so code reading this flag before it is set treats the geocode fields
        ''' as not installed.
        ''' </summary>
        Private isGeocodeFieldsInstalled As Boolean

#End Region

#Region "Preferences Pointers"

        ' new preferenes pointers v12
        Private Preferences As Preferences_Impact
        ''' <summary>
        ''' The contact, group, company, opportunity and report-runtime fields share the
        ''' Preferences_View type, so one routine written against that type can handle any of them.
        ''' </summary>
        Private PreferencesContactList As Preferences_View
        Private PreferencesGroupList As Preferences_View
        Private PreferencesCompanyList As Preferences_View
        Private PreferencesCalendar As Preferences_Calendar

        Private PreferencesTask As Preferences_TaskList
        Private PreferencesOpportunityList As Preferences_View
        Private PreferencesReportRuntime As Preferences_View

        Private PreferencesSmartNotes As Preferences_SmartNotes

#End Region

#Region "private variables"

        ''' <summary>
        ''' TaskService from the Task Scheduler library implements IDisposable and holds a
        ''' connection to the Windows Task Scheduler, so whoever creates it should also dispose it.
        ''' </summary>
        Private TaskService As TaskService

        ''' <summary>
        ''' The three DataSet fields start as Nothing; reading their Tables before they are built
        ''' throws a NullReferenceException.
        ''' </summary>
        Private dsMathFunctions As DataSet
        Private dsAutomationFunctions As DataSet
        Private dsCampaignFunctions As DataSet

#End Region

#Region "Descriptor Variables"

        ''' <summary>
        ''' ContactFieldDescriptor and Act.Framework.Contacts.ContactFieldDescriptor are the same
        ''' type because of the Imports, so the short and qualified declarations here are
        ''' interchangeable.
        ''' </summary>
        Private fldStreet As ContactFieldDescriptor
        Private fldCity As Act.Framework.Contacts.ContactFieldDescriptor
        Private fldState As Act.Framework.Contacts.ContactFieldDescriptor
        Private fldSPostCode As Act.Framework.Contacts.ContactFieldDescriptor
        Private fldCountry As Act.Framework.Contacts.ContactFieldDescriptor

        Private geolongFieldContactLatitude As ContactFieldDescriptor
        Private geolatiFieldContactLongitude As Act.Framework.Contacts.ContactFieldDescriptor
        Private geolongFieldContactActLatitude As ContactFieldDescriptor
        Private geolatiFieldContactActLongitude As Act.Framework.Contacts.ContactFieldDescriptor
        Private geolongFieldContactBusLatitude As ContactFieldDescriptor
        Private geolatiFieldContactBusLongitude As Act.Framework.Contacts.ContactFieldDescriptor

        Private utcField As Act.Framework.Contacts.ContactFieldDescriptor

        ''' <summary>
        ''' As with the contact descriptors, the short CompanyFieldDescriptor and the fully
        ''' qualified name refer to one type.
        ''' </summary>
        Private fldStreetCompany As CompanyFieldDescriptor
        Private fldCityCompany As Act.Framework.Companies.CompanyFieldDescriptor
        Private fldStateCompany As Act.Framework.Companies.CompanyFieldDescriptor
        Private fldSPostCodeCompany As Act.Framework.Companies.CompanyFieldDescriptor
        Private fldCountryCompany As Act.Framework.Companies.CompanyFieldDescriptor

        Private longFieldCompany As CompanyFieldDescriptor
        Private latiFieldCompany As Act.Framework.Companies.CompanyFieldDescriptor
        Private utcFieldCompany As Act.Framework.Companies.CompanyFieldDescriptor

#End Region

#Region "Paramaters"


        ''' <summary>
        ''' Each table is Nothing until built. Rows added to one of them belong to that table alone,
        ''' and a row cannot be added to a second table without first being removed or copied.
        ''' </summary>
        Private dtTabsTableContacts As DataTable
        Private dtTabsTableCompanies As DataTable
        Private dtTabsTablegroups As DataTable
        Private dtTabsTableOpportunities As DataTable

        ''' <summary>
        ''' A DataRow field holds a reference to a row, so edits made through it change the row's
        ''' owning table. If that row is deleted, reading its current values throws a
        ''' DeletedRowInaccessibleException.
        ''' </summary>
        Private CurrentDataRowContact As DataRow
        Private CurrentDataRowCompany As DataRow
        Private CurrentDataRowGroup As DataRow
        Private CurrentDataRowOpportunity As DataRow

        ''' <summary>
        ''' Typed dataset: its tables and columns are reached through generated properties, not
        ''' string names.
        ''' </summary>
        Private dsSmartRules As dsSmartNoteRules

#End Region

End Class
