' Declares the fields of the task list user control: untyped lookup lists, one progress form
' shared by every instance, the activity list, the command-bar commands and context menus, an
' in-memory data set with its tables and columns, a color-rules grid, a refresh timer and a table
' of group state. Every field is a reference type declared without an initializer, so each starts
' as Nothing, and the shared one stays Nothing until some instance assigns it. Nothing here
' creates an object, so any other member of the class that reads a field depends on that object
' being created first.
Imports System.Drawing.Printing
Imports Act.Framework.CustomEntities


Partial Public Class UsrViewTaskList
    Inherits System.Windows.Forms.UserControl


#Region "Declare Variables"



    'customsubentities

    'extract from preferences


    'extract from preferences


    Friend AryTaskPriorities As System.Collections.ArrayList
    ''' <summary>
    ''' Like the priorities list above it, the types, dates, available users and options lists are
    ''' untyped ArrayLists. Each element is Object, so readers must cast, and a wrong cast fails
    ''' only at run time with InvalidCastException. Being Friend, these lists can be read and
    ''' replaced from anywhere in the assembly, not only from this control.
    ''' </summary>
    Friend AryTaskTypes As System.Collections.ArrayList
    Friend AryTaskDates As System.Collections.ArrayList
    ''' <summary>
    ''' An ArrayList index outside 0 to Count - 1 throws ArgumentOutOfRangeException rather than
    ''' returning Nothing, so readers of any of these lists must check Count first.
    ''' </summary>
    Friend AryTaskAvailUsers As System.Collections.ArrayList
    Friend AryTaskOptions As System.Collections.ArrayList

    ''' <summary>
    ''' Shared, so all task-list controls use one progress form; showing, closing or disposing
    ''' it from one view affects every other view that holds it.
    ''' </summary>
    Friend Shared oProgressBar As Gallanex.Common.Utilities.frmProgressBar

    'temp vars
    Private StatusBar As StatusBar



    ''' <summary>
    ''' Private, so only this class reaches it. It stays Nothing until the class assigns a list, so
    ''' any member that reads it before then gets a NullReferenceException.
    ''' </summary>
    Private cActivityList As Act.Framework.Activities.ActivityList

    ''' <summary>
    ''' IContainer raises no events, so this field needs no WithEvents. It is Nothing until a
    ''' container is created and assigned to it.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' WithEvents lets a Handles clause bind to this command's events. Assigning another command to
    ''' the field detaches those handlers from the old object and attaches them to the new one, and
    ''' setting it to Nothing detaches them. The same holds for every WithEvents field below.
    ''' </summary>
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
    Friend WithEvents mnuQueryManage As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuQueryClear As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuColumns2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuColumns1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuColumnSetNew1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuColumnSetSave1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator41 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuColumnsCustomize1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator42 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuColumnSetManager1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuColumnSetNew As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuColumnSetSave As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuColumnsCustomize As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuColumnSetManager As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuOptions2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents HEADER4 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents APPEARENCE4 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator44 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuACT_viewToolbar2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuACT_viewFilterPanel2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator18 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuACT_ExportTo1 As Janus.Windows.UI.CommandBars.UICommand

    Friend WithEvents ABOUT2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents RESETPANELS2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator14 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Reschedule_Calendar As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents APPEARENCE1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents PRINT2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents EXPORT2EXCEL2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents GROUPBY2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator22 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuACT_editMode As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuACT_TagMode As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator24 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuACT_ExportTo As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents tbACT_Schedule As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuErase As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuACT_viewCardStyle As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuACT_viewToolbar As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuACT_viewFilterPanel As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuSelectAll As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuSelectNone As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuSelectorRefresh As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuSelectAll1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuSelectNone1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator29 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuSelectorRefresh1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents ContextMenuDates As Janus.Windows.UI.CommandBars.UIContextMenu
    ''' <summary>
    ''' The data set and the tables and columns below are each held in their own field, so code can
    ''' reach a column directly instead of looking it up by name in a table's Columns collection.
    ''' </summary>
    Friend WithEvents oDSInvitations As System.Data.DataSet
    Friend WithEvents DataTable1 As System.Data.DataTable
    Friend WithEvents DataColumn231 As System.Data.DataColumn
    Friend WithEvents DataColumn233 As System.Data.DataColumn
    Friend WithEvents DataColumn234 As System.Data.DataColumn
    ''' <summary>
    ''' Visual Basic names are case-insensitive, so this field and any member spelled
    ''' mnuChangePriority are the same name, and declaring both in the class would clash.
    ''' </summary>
    Friend WithEvents MnuChangePriority As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuChangeType As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuChangeRegarding As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuFilter2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuSelectMultiple As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuSelectMultiple1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator31 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuSortDescending As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuSortAscending As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuColumnsBestFit As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuColumnsBestFitAll As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuColumnsAutoFit As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuColumnsFrozen As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuColumnEditDetails As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents ContextMenuColumns As Janus.Windows.UI.CommandBars.UIContextMenu
    Friend WithEvents mnuSortAscending1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuSortDescending1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator32 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuColumnsBestFitAll1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuColumnsAutoFit1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator33 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuColumnEditDetails1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuColumnsFrozen1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator34 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents ACT_Customize_columns3 As Janus.Windows.UI.CommandBars.UICommand
    ''' <summary>
    ''' A Panel is a container control, so controls placed in it move, hide and dispose along with
    ''' it.
    ''' </summary>
    Friend WithEvents PanelTypes As System.Windows.Forms.Panel
    Friend WithEvents GridEXColorRules As Janus.Windows.GridEX.GridEX
    ''' <summary>
    ''' A DataColumn can belong to only one DataTable at a time. Adding this column to a second
    ''' table while it is still in the first throws ArgumentException.
    ''' </summary>
    Friend WithEvents ParentID As System.Data.DataColumn
    Friend WithEvents DataColumn237 As System.Data.DataColumn
    ''' <summary>
    ''' A DataTable can belong to only one DataSet at a time, so adding this table to a second set
    ''' while it is still in the first throws ArgumentException.
    ''' </summary>
    Friend WithEvents Contacts As System.Data.DataTable
    Friend WithEvents DataColumn240 As System.Data.DataColumn
    ''' <summary>
    ''' Holding the column object keeps this reference valid when the table's columns are reordered,
    ''' whereas a stored ordinal would then point at a different column.
    ''' </summary>
    Friend WithEvents DataColumn239 As System.Data.DataColumn
    ''' <summary>
    ''' A Windows Forms Timer raises Tick on the UI thread only while Enabled is True, so its
    ''' handler can touch controls directly. A Tick that takes longer than the interval holds up
    ''' the message loop instead of overlapping itself.
    ''' </summary>
    Friend WithEvents TimerRefresh As System.Windows.Forms.Timer

    ''' <summary>
    ''' Hashtable keys and values are Object, so reads need a cast. Add throws ArgumentException
    ''' on a duplicate key, while assigning through the indexer overwrites. The field is Nothing
    ''' until a Hashtable is created.
    ''' </summary>
    Private mGroupState As Hashtable

#End Region
End Class
