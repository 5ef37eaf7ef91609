' Builds and tears down a task-list user control that sits inside a host application and
' framework. The constructor stores the host objects and modes, styles the option grids, creates
' an activities grid control and docks it into a panel, hooks host events and loads preferences.
' It then makes sure the layout and lookup folders exist, saves factory layouts before loading the
' user's layouts, and sets edit and tag mode from stored preference values. Most setup steps sit
' in their own Try blocks, so a failure is logged and the later steps still run. Dispose saves
' preferences and unhooks host handlers before it releases components.
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.GallanexEnumorators
Partial Public Class UsrViewTaskList
    Inherits System.Windows.Forms.UserControl

#Region " Windows Form Designer generated code "

    Public Sub New(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework, ByVal EntityViewMode As Object, ByVal EntityTabMode As Object, ByVal UniquePreferenceFolderName As String, ByVal ApplicationMode As Gallanex.Common.Utilities.GallanexEnumorators.ApplicationMode)
        InitializeComponent()
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        ' CInt on an Object argument turns Nothing into 0 and throws on a value it cannot convert.
        ' These casts run before any Try block, so a bad mode value makes the constructor itself
        ' throw.
        Me.EntityTabMode = CType(CInt(EntityTabMode), Gallanex.Common.Utilities.GallanexEnumorators.EntityTabMode)
        Me.EntityViewMode = CType(CInt(EntityViewMode), Gallanex.Common.Utilities.GallanexEnumorators.EntityViewMode)
        Me.ApplicationMode = ApplicationMode
        ' Without a host application the control keeps only its modes and framework: no grid
        ' styling, no activities grid, no preferences and no event hookup happen.
        If Me.HostApplication Is Nothing Then Return
        GridEx.GridExFunctions.GridExSetDefaultStyle(GridEXDateRange)
        GridEx.GridExFunctions.GridExSetDefaultStyle(GridEXTypes)
        GridEx.GridExFunctions.GridExSetDefaultStyle(GridEXPriorities)
        GridEx.GridExFunctions.GridExSetDefaultStyle(GridEXAvailUsers)
        GridEx.GridExFunctions.GridExSetDefaultStyle(GridEXOptions)
        GridEx.GridExFunctions.GridExSetDefaultStyle(GridEXColorRules)
        GridEx.GridExFunctions.GridExSetDefaultStyle(GridEXTypesDetails)
        GridEx.GridExFunctions.GridExSetDefaultStyle(GridEXOptionsDetails)
        Me.UniquePreferenceFolderName = UniquePreferenceFolderName
        Try
            Try
                ' If this fails, usrGridEXActivities stays Nothing. The later steps that use it
                ' are each wrapped in their own Try, so their failures are logged and do not stop
                ' the constructor.
                Me.usrGridEXActivities = New usrGridEXActivities(Me.HostApplication, Me.HostFramework, Me)
            Catch ex As Exception
                LogError.Write(ex, "usrTaskListView:New:usrGridExTasks")
            End Try
            ' These two calls are covered only by the outer Try. If either throws, every remaining
            ' setup step down to the outer Catch is skipped.
            AddHandlersForHost()
            LoadPreferences()
            Try
                pnlGridExActivities.Controls.Add(Me.usrGridEXActivities)
                Me.usrGridEXActivities.Dock = DockStyle.Fill
                Me.usrGridEXActivities.Visible = True
                Me.usrGridEXActivities.BringToFront()
            Catch ex As Exception
                LogError.Write(ex, "usrTaskListView:New:Controls.Add")
            End Try
            Try
                ' The layout folder is created first because the lookup folder check and the
                ' layout saves below both use paths under PreferencesTLP.
                If Not Computer.FolderExists(PreferencesTLP.AppLayoutFolder) Then System.IO.Directory.CreateDirectory(PreferencesTLP.AppLayoutFolder)
                ' Default lookups are created only when the lookup folder itself is missing. An
                ' existing but empty folder gets none. If CreateDefaultLookups fails after the
                ' folder is created, the folder is removed so a later start tries again.
                If Not Computer.FolderExists(PreferencesTLP.AppLookupFolder) Then
                    System.IO.Directory.CreateDirectory(PreferencesTLP.AppLookupFolder)
                    Try
                        CreateDefaultLookups()
                    Catch
                        System.IO.Directory.Delete(PreferencesTLP.AppLookupFolder, True)
                        Throw
                    End Try
                End If
            Catch ex As Exception
                LogError.Write(ex, "CreateDefaultLookups - " & PreferencesTLP.AppLayoutFolder)
            End Try
            Try
                ' The designer's panel arrangement is written as the factory file before the
                ' user's saved file is loaded over it, so the factory copy always reflects the
                ' unmodified layout. File names include EntityViewMode, so each view mode keeps
                ' its own pair of files.
                GridEx.PanelFunctions.PanelSaveLayouts(PreferencesTLP.xmlFileNamePanelLayoutFactory(Me.EntityViewMode.ToString()), UiPanelManager1)
                GridEx.PanelFunctions.PanelLoadLayouts(PreferencesTLP.xmlFileNamePanelLayout(Me.EntityViewMode.ToString()), UiPanelManager1)
            Catch ex As Exception
                LogError.Write(ex, "UsrViewTaskList:New:PanelLoadLayouts")
            End Try
            Try
                ' The grid's layout at this point, after LoadPreferences, is stored as the base
                ' factory layout for the current ApplicationMode.
                GridEx.GridExFunctions.GridExSaveLayouts(PreferencesTLP.AppLayoutFolder & PreferencesTLP.xmlFileNameBaseLayoutFactory, Me.usrGridEXActivities.GridExActivities, Me.ApplicationMode)
            Catch ex As Exception
                LogError.Write(ex, "UsrViewTaskList:New:GridExSaveLayouts")
            End Try
            Try
                ' The match is an exact, case-sensitive "TRUE". Any other stored value, including
                ' lower case, turns edit mode off.
                If PreferencesTLP.GetValue("EditSwitch") = "TRUE" Then
                    Gridex_AllowEdit("TRUE")
                    mnuACT_editMode.ImageIndex = 83
                    mnuACT_editMode.ToolTipText = "Turn Edit Mode OFF"
                Else
                    Gridex_AllowEdit("FALSE")
                    mnuACT_editMode.ImageIndex = 84
                    mnuACT_editMode.ToolTipText = "Turn Edit Mode ON"
                End If
                ' Tag mode controls both whether rows can be deleted in the activities grid and
                ' whether the tag panel is shown. The toolbar icon and tooltip are set to offer
                ' the opposite action.
                If PreferencesTLP.GetValue("TagModeSwitch") = "TRUE" Then
                    Me.usrGridEXActivities.GridExActivities.AllowDelete = Janus.Windows.GridEX.InheritableBoolean.True
                    PanelTagMode.Visible = True
                    mnuACT_TagMode.ImageIndex = 85
                    mnuACT_TagMode.ToolTipText = "Turn Tag Mode OFF"
                Else
                    Me.usrGridEXActivities.GridExActivities.AllowDelete = Janus.Windows.GridEX.InheritableBoolean.False
                    PanelTagMode.Visible = False
                    mnuACT_TagMode.ImageIndex = 86
                    mnuACT_TagMode.ToolTipText = "Turn Tag Mode ON"
                End If
            Catch ex As Exception
                LogError.Write(ex, "UsrViewTaskList:New:ToolBarText")
            End Try
        Catch ex As Exception
            LogError.Write(ex, "UsrViewTaskList:New")
        End Try
        Me.EntityViewMode = Me.EntityViewMode
        Me.EntityTabMode = Me.EntityTabMode
        If Me.HostApplication IsNot Nothing Then
            ' Removing the handler before adding it keeps it attached only once. RemoveHandler
            ' does nothing when the handler is not attached.
            RemoveHandler Me.HostApplication.CurrentViewChanged, AddressOf HostApplication_CurrentViewChanged
            AddHandler Me.HostApplication.CurrentViewChanged, AddressOf HostApplication_CurrentViewChanged
        End If
        AddHostAppplicationHandlers()
    End Sub

    ''' <summary>
    ''' SavePreferences runs on every call, whether or not disposing is True. It runs before the
    ''' handlers are removed and before the components are released.
    ''' </summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        SavePreferences()
        RemoveHostAppplicationHandlersAll()
        RemoveHostAppplicationHandlersAll()
        ' Designer components are released only on explicit disposal, not when disposing is False.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

#End Region


#Region " Properties "

    Friend _EntityViewMode As Gallanex.Common.Utilities.GallanexEnumorators.EntityViewMode = Gallanex.Common.Utilities.GallanexEnumorators.EntityViewMode.ActivityBasic
    Friend _EntityTabMode As Gallanex.Common.Utilities.GallanexEnumorators.EntityTabMode = Gallanex.Common.Utilities.GallanexEnumorators.EntityTabMode.None
    Friend _ParentEntityName As String = String.Empty
    Friend _ActivityStatusMode As GallanexEnumorators.ActivityStatusMode = GallanexEnumorators.ActivityStatusMode.Open
    Friend _AttachedtoCurrentContact As Boolean = False
    ''' <summary>
    ''' Each control instance gets its own table of available views.
    ''' </summary>
    Friend AvailViewsDataTable As New Classes.ModuleOptions.AvailViewsDataTable
    Friend UniquePreferenceFolderName As String = String.Empty
    Dim isLoggingOff As Boolean = False
    Dim oDSTasksColorsRules As New GridEx.Rules()
    Dim oDSTasksPriorities As New GridEx.Rules()
    Dim oDSTasksTypes As New GridEx.Rules()
    Dim oDSTasksDates As New GridEx.Rules()
    Dim oDSTasksAvailUsers As New GridEx.Rules()
    Dim oDSTasksOptions As New GridEx.Rules()
    Dim odsTypesEditForms As New GridEx.Rules()
    Dim odsTypesProjects As New GridEx.Rules()
    Dim dtGridExChild As New DataTable("GridEXChild")
    Dim AryActivities As New ArrayList
    Dim docToPrint As New System.Drawing.Printing.PrintDocument()
    Dim RTFTextBox As New RichTextBox()
    Private FieldChooserX As Int32 = -1
    Private FieldChooserY As Int32 = -1
#End Region


#Region " Fields - Host Interface "
    ''' <summary>
    ''' WithEvents lets any Handles clauses for this field bind when the constructor assigns it and
    ''' unbind if it is reassigned.
    ''' </summary>
    Friend WithEvents usrGridEXActivities As usrGridEXActivities = Nothing

#End Region

#Region " Fields - Preferences "

    Friend _ColorInListColumnKey As String = String.Empty
    Friend _PositionInListColumnKey As String = String.Empty
    Friend _RecordGUIDColumnKey As String = String.Empty
#End Region

#Region " Fields - Private Class Care Fields "
    ''' <summary>
    ''' Shared flags that other parts of this class read and set to control when the task list
    ''' refreshes or rebinds.
    ''' </summary>
    Friend SkipRefresh As Boolean = False
    Private BindSelectors As Boolean = True
    Friend TaskListLastRefreshTime As Int64 = 0
    Friend TaskListShowProgressBarTime As Int64 = 2
    Friend loFormFloat As Boolean = False
    Friend loFormFloatFirstTimeGrid As Boolean = True
    Friend loFormFloatFirstTimeCalendar As Boolean = True
    Friend NeedToRefreshTaskListPlus As Boolean = False
    Friend NeedToRefreshAfterSelectingMultiples As Boolean = False
    Friend ACTDatabaseOutOfSync As Boolean = False
#End Region

#Region " Fields - Lookup Fields - Backward compatibility "

    ' Fields used as lookup filters
    Friend _LookupStartDate As Date = Now.Date
    ''' <summary>
    ''' This and _LookupStartDate both default to the date part of Now, taken when the instance is
    ''' created, so the start and end of the initial filter are equal.
    ''' </summary>
    Friend _LookupEndDate As Date = Now.Date
    Friend _LookupShowCleared As Boolean = False
    Friend _LookupShowPrivate As Boolean = False
    Friend _LookupShowOnlyTimeless As Boolean = False
#End Region


#Region " Fields - Grouping "

#End Region

#Region " Fields - State Design"


    ''' <summary>
    ''' The data mode defaults to FromCurrentToFuture until another part of the class changes it.
    ''' </summary>
    Friend EntityDataMode As GallanexEnumorators.EntityDataMode = GallanexEnumorators.EntityDataMode.FromCurrentToFuture

#End Region

End Class
