' Holds the state of a Windows Forms user control that presents a task list. It keeps references
' to the host application and framework, user preferences, a visual style manager, lists of filter
' choices, two activity lists, and the grid, command, panel and timer components it uses. Three
' custom sub-entity managers and a progress bar form are Shared, so every instance of the control
' reads and writes the same objects, while every other field belongs to one instance. No field has
' an initializer, so each reference-type field starts as Nothing until some code assigns it.
Imports DevExpress.XtraPivotGrid
Imports System.Threading.Thread
Imports System.Drawing.Printing
Imports Gallanex.Common.Views.TaskList
Imports Janus.Windows.GridEX
Imports Gallanex.Common.GridEx
Imports System.ComponentModel
Imports Gallanex.Common.Utilities.GallanexUtilities
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports Act.Framework.Activities
Imports Gallanex.Common.Utilities.RichTextBoxPrintCtrl

Partial Public Class UsrViewTaskList
    Inherits System.Windows.Forms.UserControl


#Region " Point to which control's properties"

    ''' <summary>
    ''' The style manager reference is Friend, so any code in the assembly can read or replace it.
    ''' It is Nothing until assigned, and any member call made before then raises a
    ''' NullReferenceException.
    ''' </summary>
    Friend VisualStyleManager As usrVisualStyleManager

#End Region
#Region " Properties and d.s. to return the values of the instance "
    ''' <summary>
    ''' The preferences object for this instance; Friend access lets other code in the assembly read
    ''' it or swap it.
    ''' </summary>
    Friend Preferences As Classes.Preferences_Impact

    ''' <summary>
    ''' Per-instance handles to the host application and its framework. Both start as Nothing and
    ''' must be assigned before any code reaches into the host.
    ''' </summary>
    Friend HostApplication As Act.UI.ActApplication
    Friend HostFramework As Act.Framework.ActFramework

#End Region

#Region " Custom Entity Framework "
#Region " Custom Subentities "
    ''' <summary>
    ''' These managers are Shared, so the project, relation and extended managers each serve every
    ''' instance of the control, and assigning one through any instance replaces it for all of them.
    ''' All three are typed to the same sub-entity class.
    ''' </summary>
    Friend Shared _EntityManagerProject As Act.Framework.CustomEntities.CustomSubEntityManager(Of Classes.CustomSubEntityGallanex)
    Friend Shared _EntityManagerRelation As Act.Framework.CustomEntities.CustomSubEntityManager(Of Classes.CustomSubEntityGallanex)
    Friend Shared _EntityManagerExtended As Act.Framework.CustomEntities.CustomSubEntityManager(Of Classes.CustomSubEntityGallanex)

#End Region
#End Region

    ''' <summary>
    ''' These non-generic ArrayLists hold Object items, so code that reads them must cast each
    ''' element back to its real type. A wrongly typed item fails only at that cast, not when it is
    ''' added.
    ''' </summary>
    Friend AryTaskPriorities As System.Collections.ArrayList
    Friend AryTaskTypes As System.Collections.ArrayList
    Friend AryTaskDates As System.Collections.ArrayList
    Friend AryTaskAvailUsers As System.Collections.ArrayList
    Friend AryTaskOptions As System.Collections.ArrayList

    ''' <summary>
    ''' This progress bar is Shared, so every instance of the control points at the same form, and
    ''' assigning it from one instance changes it for all the others.
    ''' </summary>
    Friend Shared oProgressBar As Gallanex.Common.Utilities.frmProgressBar

#Region " Points to which control to print "
    ''' <summary>
    ''' The status bar field is Private, so only code inside this class can reach it.
    ''' </summary>
    Private StatusBar As System.Windows.Forms.StatusBar
#End Region

#Region " Point to usrTaskList.vb "
#End Region


    ''' <summary>
    ''' WithEvents lets Handles clauses bind to this field. Reassigning it detaches those handlers
    ''' from the old object and attaches them to the new one.
    ''' </summary>
    Friend WithEvents REFRESHTASKS1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cboFilterDateRange As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' A Dim field with no modifier in a class is Private, so these two activity lists are
    ''' reachable only from this class, and each starts as Nothing.
    ''' </summary>
    Dim ActivityList As Act.Framework.Activities.ActivityList
    Dim cActivityList As Act.Framework.Activities.ActivityList

    ''' <summary>
    ''' This enumeration field is Public and, until assigned, holds the enumeration's zero value
    ''' rather than Nothing.
    ''' </summary>
    Public EntityDataMode As Gallanex.Common.Utilities.GallanexEnumorators.EntityDataMode
    ''' <summary>
    ''' The conventional Windows Forms container field for components that are disposed together
    ''' with the control.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    Friend WithEvents mnuColor2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuColor1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuDocuments As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuDocumentCreate As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuDocumentEmail As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuDocumentsAdd As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuDocuments1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator37 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuDocumentsOpen As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuModes As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuEditMode As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuTagMode As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuQuery As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuQueryNew As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuQuerySave As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuQueryFilterRow As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuQueryNew1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuQuerySave1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator38 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuQueryFilterRow1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator39 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuQueryManage1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuQueryClear1 As Janus.Windows.UI.CommandBars.UICommand
    ''' <summary>
    ''' Each numbered DataColumn is its own field, and the number is only part of the name. Tell the
    ''' columns apart by the ColumnName each one is given, not by the order of these declarations.
    ''' </summary>
    Friend WithEvents DataColumn78 As System.Data.DataColumn
    Friend WithEvents DataColumn79 As System.Data.DataColumn
    Friend WithEvents DataColumn80 As System.Data.DataColumn
    Friend WithEvents DataColumn81 As System.Data.DataColumn
    Friend WithEvents DataColumn82 As System.Data.DataColumn
    Friend WithEvents DataColumn83 As System.Data.DataColumn
    Friend WithEvents DataColumn84 As System.Data.DataColumn
    Friend WithEvents DataColumn85 As System.Data.DataColumn
    Friend WithEvents DataColumn86 As System.Data.DataColumn
    Friend WithEvents DataColumn87 As System.Data.DataColumn
    Friend WithEvents DataColumn88 As System.Data.DataColumn
    Friend WithEvents DataColumn89 As System.Data.DataColumn
    Friend WithEvents DataColumn90 As System.Data.DataColumn
    Friend WithEvents DataColumn91 As System.Data.DataColumn
    Friend WithEvents DataColumn92 As System.Data.DataColumn
    Friend WithEvents DataColumn93 As System.Data.DataColumn
    Friend WithEvents DataColumn94 As System.Data.DataColumn
    Friend WithEvents DataColumn95 As System.Data.DataColumn
    Friend WithEvents DataColumn96 As System.Data.DataColumn
    Friend WithEvents DataColumn97 As System.Data.DataColumn
    Friend WithEvents DataColumn98 As System.Data.DataColumn
    Friend WithEvents DataColumn99 As System.Data.DataColumn
    Friend WithEvents DataColumn100 As System.Data.DataColumn
    Friend WithEvents DataColumn101 As System.Data.DataColumn
    Friend WithEvents DataColumn102 As System.Data.DataColumn
    Friend WithEvents DataColumn103 As System.Data.DataColumn
    Friend WithEvents DataColumn104 As System.Data.DataColumn
    Friend WithEvents DataColumn105 As System.Data.DataColumn
    Friend WithEvents DataColumn106 As System.Data.DataColumn
    Friend WithEvents DataColumn107 As System.Data.DataColumn
    Friend WithEvents DataColumn108 As System.Data.DataColumn
    Friend WithEvents DataColumn109 As System.Data.DataColumn
    Friend WithEvents DataColumn110 As System.Data.DataColumn
    Friend WithEvents DataColumn111 As System.Data.DataColumn
    Friend WithEvents DataColumn112 As System.Data.DataColumn
    Friend WithEvents DataColumn113 As System.Data.DataColumn
    ''' <summary>
    ''' The type and date-range grids are WithEvents fields, so their row and selection events can
    ''' be handled through Handles clauses on these names.
    ''' </summary>
    Friend WithEvents GridEXTypes As Janus.Windows.GridEX.GridEX
    Friend WithEvents GridEXDateRange As Janus.Windows.GridEX.GridEX
    ''' <summary>
    ''' The users and options docking panels are each declared alongside a UIPanelInnerContainer
    ''' field.
    ''' </summary>
    Friend WithEvents uiPanelUsers As Janus.Windows.UI.Dock.UIPanel
    Friend WithEvents uiPanelUsersContainer As Janus.Windows.UI.Dock.UIPanelInnerContainer
    Friend WithEvents uiPanelOptions As Janus.Windows.UI.Dock.UIPanel
    Friend WithEvents uiPanelOptionsContainer As Janus.Windows.UI.Dock.UIPanelInnerContainer
    Friend WithEvents GridEXOptions As Janus.Windows.GridEX.GridEX
    Friend WithEvents GridEXAvailUsers As Janus.Windows.GridEX.GridEX
    Friend WithEvents EXPORT2EXCELCOLOR1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator7 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuExport2ExcelColor As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents lblSelectedText As System.Windows.Forms.Label
    Friend WithEvents imgGridEx As System.Windows.Forms.ImageList
    Friend WithEvents FORMAT2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents FORMAT3 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents DataColumn115 As System.Data.DataColumn
    Friend WithEvents DataColumn116 As System.Data.DataColumn
    ''' <summary>
    ''' The ACT_-prefixed and mnuACT_-prefixed commands that follow are separate UICommand fields. A
    ''' handler written for one does not cover the other unless its Handles clause lists both.
    ''' </summary>
    Friend WithEvents ContextMenuACT As Janus.Windows.UI.CommandBars.UIContextMenu
    Friend WithEvents ACT_Schedule1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents ACT_Schedule_Call1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents ACT_Schedule_Meeting1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents ACT_Schedule_todo1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents ACT_Schedule_other1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator8 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents ACT_Clear_multiple_activities1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents ACT_Erase_Activity1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator9 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents ACT_Goto_contact1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents ACT_Create_lookup1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator10 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents ACT_Filter_Task_list1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents ACT_Print_task_list1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuACT_Schedule As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuACT_Schedule_Call As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuACT_Schedule_Meeting As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuACT_Schedule_other As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuACT_Reschedule As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuACT_ViewDetails As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuACT_Send_activity_email As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuClose As Janus.Windows.UI.CommandBars.UICommand

    Friend WithEvents PanelTypes As System.Windows.Forms.Panel
    Friend WithEvents GridEXColorRules As Janus.Windows.GridEX.GridEX
    ''' <summary>
    ''' The ParentID column is declared WithEvents like the numbered columns, so its events can be
    ''' handled the same way.
    ''' </summary>
    Friend WithEvents ParentID As System.Data.DataColumn
    Friend WithEvents DataColumn237 As System.Data.DataColumn

    ''' <summary>
    ''' As a WithEvents DataTable, Contacts can have handlers for events such as RowChanged bound to
    ''' it through Handles clauses.
    ''' </summary>
    Friend WithEvents Contacts As System.Data.DataTable

    Friend WithEvents DataColumn240 As System.Data.DataColumn

    Friend WithEvents DataColumn239 As System.Data.DataColumn
    ''' <summary>
    ''' This is a Windows Forms Timer, so its Tick event runs on the UI thread and can touch the
    ''' grids directly without marshalling.
    ''' </summary>
    Friend WithEvents TimerRefresh As System.Windows.Forms.Timer

    ''' <summary>
    ''' Hashtable keys and values are Object, so stored group state must be cast back when it is
    ''' read. The field starts as Nothing and must be created before the first Add.
    ''' </summary>
    Private mGroupState As Hashtable 'used to store grid group state 

End Class
