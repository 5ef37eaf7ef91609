' Declares the state of a Windows Forms dialog class that is split across partial class files and
' carries the DesignerGenerated attribute. The fields hold the Act framework and application
' hosts, single Act records and record lists, custom sub-entity managers with their entities,
' several preference objects, report and query builder objects, a file system watcher and task
' scheduler values. No methods are declared here, so the fields only give state that the class's
' methods share.
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Classes.Document
Imports Gallanex.Common.Classes.EmailTextTemplate
Imports Gallanex.Common.Classes.ACT
Imports Gallanex.Common.Reporting
Imports Gallanex.Common.Reporting.Data

Imports DevExpress.XtraReports.UI
Imports System.IO
Imports Microsoft.Win32.TaskScheduler

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmDialogPrintEntityDS
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Usual Windows Forms container for components owned by the form.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' WithEvents lets Handles clauses in the class bind to these controls' events, and assigning a
    ''' new control to a field moves those handlers to it.
    ''' </summary>
    Friend WithEvents pnlCampaignFill As System.Windows.Forms.Panel
    Friend WithEvents pnlCampaignLeft As Gallanex.Common.Classes.CustomControls.PanelRoundedGallanex
    Friend WithEvents pnlAlertRight As System.Windows.Forms.Panel
    Friend WithEvents PanelRoundedGallanex1 As Gallanex.Common.Classes.CustomControls.PanelRoundedGallanex
    Friend WithEvents Panel1 As System.Windows.Forms.Panel

    Private progessbarTimer As Integer
    Friend HostFramework As Act.Framework.ActFramework
    Private HostApplication As Act.UI.ActApplication
    Private _AttachedContact As Act.Framework.Contacts.Contact
    Private _AttachedCompany As Act.Framework.Companies.Company
    Private _AttachedGroup As Act.Framework.Groups.Group
    Private _AttachedContactList As Act.Framework.Contacts.ContactList
    Private _AttachedCompanyList As Act.Framework.Companies.CompanyList
    Private _AttachedGroupList As Act.Framework.Groups.GroupList
    Private _AttachedOpportunityList As Act.Framework.Opportunities.OpportunityList
    Private _CurrentActivity As Act.Framework.Activities.Activity
    Private _CurrentOpportunity As Act.Framework.Opportunities.Opportunity
    Private _CurrentContact As Act.Framework.Contacts.Contact
    Private _CurrentCompany As Act.Framework.Companies.Company
    Private _CurrentGroup As Act.Framework.Groups.Group
    Private _EntityDataRow As System.Data.DataRow
    ''' <summary>
    ''' All three managers and the entity fields below use CustomSubEntityGallanex as their type, so
    ''' the parent, the entity and the list children share that one class.
    ''' </summary>
    Private _EntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of Classes.CustomSubEntityGallanex)
    Private _EntityParentManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of Classes.CustomSubEntityGallanex)
    Private _EntityListChildManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
    Private _EntityParent As Classes.CustomSubEntityGallanex
    Private _Entity As Classes.CustomSubEntityGallanex
    Private _EntityListChild As Act.Framework.CustomEntities.CustomEntityList(Of Classes.CustomSubEntityGallanex)
    Private TemplateNameAndPath As String
    Private CurrentReportsFolder As String
    Private PreferencesEntity As Gallanex.Common.Classes.Preferences_View 'this holds the user preferences
    Private Preferences As Preferences_Impact
    Private PreferencesPrint As PreferencesDataSet
    Private EntityViewMode As GallanexEnumorators.EntityViewMode
    Private EntityTabMode As GallanexEnumorators.EntityTabMode
    Private HostTableName As Gallanex.Common.Classes.ACTData.ACTTableName
    ''' <summary>
    ''' These two counters start at zero, as every Integer field does, until code sets them.
    ''' </summary>
    Private intTotal As Integer
    Private intCurrent As Integer
    Private lShowReports As Boolean
    ''' <summary>
    ''' Typed as Object, so members called on it are late bound and resolved only at run time, and a
    ''' misspelled member is not caught at compile time.
    ''' </summary>
    Private oWord As Object 'Word.Application

    Private CurrentSecurityRole As SecurityRoles
    Private CurrentMyRecordTable As System.Data.DataTable
    Private CurrentUserCount As Integer
    Private MasterZipFileName As String

    Friend WithEvents editBarButtonItem As DevExpress.XtraBars.BarButtonItem

    Private usrFilterPanel As usrFilterPanel

    ''' <summary>
    ''' Auto-implemented private property whose hidden backing field starts as Nothing.
    ''' </summary>
    Private Property PreviewDocumentPath As String

    Private Report As Global.Gallanex.Common.Reporting.Gallanex.ReportDesigner.XtraReportACT
    Private PreferencesReportRuntime As Gallanex.Common.Classes.Preferences_View
    Private QueryStatistics As ActiveDatabaseSoftware.ActiveQueryBuilder.QueryStatistics
    Private CurrentUserSecurityRole As SecurityRoles
    Private usrListDataTables As Gallanex.Common.Reporting.CustomControls.usrListDataTables
    Private QueryBuilder1 As ActiveDatabaseSoftware.ActiveQueryBuilder.QueryBuilder

    ''' <summary>
    ''' Holds a delegate of the handler type declared inside usrListDataTables, and it must be
    ''' assigned before it is invoked.
    ''' </summary>
    Private RefreshReport As Gallanex.Common.Reporting.CustomControls.usrListDataTables.UpdateReportEventHandler
    ''' <summary>
    ''' FileSystemWatcher raises its events on thread pool threads, so handlers that touch form
    ''' controls must marshal back to the UI thread.
    ''' </summary>
    Private fsWatch As FileSystemWatcher
    Private CurrentReportFileName As String
    Private CurrentAutoRunFileName As String
    Private CurrentTaskSchedulerFileName As String
    Private CurrentACTDBName As String
    Private CurrentTaskName As String
    Private CurrentUserName As String
    Private CurrentPassword As String
    ''' <summary>
    ''' TaskService implements IDisposable and keeps its connection to the Windows Task Scheduler
    ''' open until it is disposed.
    ''' </summary>
    Private TaskService As TaskService

End Class
