' Holds the public surface and construction of a task-list user control: lookup filter properties,
' helpers that change toolbar command captions, visibility and enablement, view and tab mode
' properties, lazily created custom sub-entity managers with the column keys derived from them,
' and preference-backed settings. The constructor stores the host objects and sets the tab mode
' before the view mode. When a framework is present, it then builds the embedded activities grid,
' hooks host events, loads preferences, prepares the layout and lookup folders, saves factory
' layouts before loading the user's, and applies edit and tag modes. The view-mode setter opens or
' closes dock panels and ties RefreshTaskListDetailsView to the host's current-record event that
' matches the tab mode. Dispose saves preferences and unhooks host handlers before the base
' disposal runs.
#Region " Imports "
Imports Janus.Windows.GridEX
Imports Janus.Windows.UI
Imports Janus.Windows.UI.CommandBars
Imports Janus.Windows.EditControls
Imports Janus.Windows.CalendarCombo
Imports Janus.Windows.TimeLine
Imports Janus.Windows.Schedule
Imports Janus.Windows.UI.Dock
Imports Janus.Windows.UI.Tab
Imports System.Drawing.Printing
Imports System.Environment
Imports System.IO

Imports Act.UI
Imports Act.Framework


Imports Act.Framework.Relationships
Imports Act.Framework.Activities

Imports Act.Framework.CustomEntities
Imports Act.Utilities

Imports ClassesPreferences = Gallanex.Common.Classes.Preferences

Imports Gallanex.Common.Data
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Classes.TaskScheduler
Imports Gallanex.Common.Classes.ModuleOptions
Imports Janus.Windows
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.DocEngine
Imports Gallanex.Common.Toolkit
Imports DevExpress.XtraPivotGrid
Imports DevExpress.XtraCharts
Imports DevExpress.XtraEditors
Imports System.Data.SqlClient
Imports Gallanex.Common.Views.Tables
Imports Gallanex.Common.WebService

#End Region

Partial Public Class UsrViewTaskList
	Inherits System.Windows.Forms.UserControl

#Region " Windows Form Designer generated code "


	''' <summary>
	''' Hands the ActivityList member to callers outside the control; nothing is loaded or refreshed
	''' here.
	''' </summary>
	Public Function getActivityList() As Act.Framework.Activities.ActivityList
		Return ActivityList
	End Function

	''' <summary>
	''' Lookup criteria kept for callers. Both dates default to today's date with a zero time part,
	''' taken when the control instance is created. The DataSet filters start as Nothing and the
	''' Boolean switches start off.
	''' </summary>
	Public Property LookupActivityIDs() As Guid()
	Public Property LookupStartDate As DateTime = Now.Date
	Public Property LookupEndDate As DateTime = Now.Date
	Public Property LookupTypes As DataSet = Nothing
	Public Property LookupPriorities As DataSet = Nothing
	Public Property LookupUser As DataSet = Nothing
	Public Property LookupShowCleared As Boolean = False
	Public Property LookupShowPrivate As Boolean = False
	Public Property LookupShowOnlyTimeless As Boolean = False
	''' <summary>
	''' Sets the caption of a command found by key. An unknown key or any other failure is
	''' swallowed, so the call simply does nothing instead of throwing.
	''' </summary>
	Public Sub SetCommandbarText(key As String, txt As String)
		Try
			uiCommandManager1.Commands(key).Text = txt
		Catch ex As Exception
		End Try
	End Sub
	''' <summary>
	''' Same pattern for the extended toolbar: a missing key leaves every caption unchanged and
	''' raises nothing.
	''' </summary>
	Public Sub SetToolbarText(key As String, txt As String)
		Try
			uiTaskListToolbarExtended.Commands(key).Text = txt
		Catch ex As Exception
		End Try
	End Sub
	''' <summary>
	''' Maps the Boolean onto the toolbar's three-state InheritableBoolean, always writing an
	''' explicit True or False and never the inherited state.
	''' </summary>
	Public Sub SetToolbarItem(key As String, visible As Boolean)
		Try
			If visible Then
				uiTaskListToolbarExtended.Commands(key).Visible = Janus.Windows.UI.InheritableBoolean.True
			Else
				uiTaskListToolbarExtended.Commands(key).Visible = Janus.Windows.UI.InheritableBoolean.False
			End If
		Catch ex As Exception
		End Try
	End Sub
	''' <summary>
	''' Enables or disables the whole extended toolbar at once; any failure is ignored.
	''' </summary>
	Public Sub SetToolbarEnabled(enabled As Boolean)
		Try
			uiTaskListToolbarExtended.Enabled = enabled
		Catch ex As Exception
		End Try
	End Sub
	''' <summary>
	''' True when at least one of the three plug-in DLLs exists in the Plugins folder beside the
	''' executable. All three files are checked because Or does not short-circuit, and nothing is
	''' cached, so each read touches the disk.
	''' </summary>
	Public ReadOnly Property isToolkitInstalled As Boolean
		Get
			Dim exists = System.IO.File.Exists(Application.StartupPath + "\Plugins\Gallanex.UI.Impact.v5.dll")
			exists = exists Or System.IO.File.Exists(Application.StartupPath + "\Plugins\Gallanex.UI.Impact.Tables.v5.dll")
			exists = exists Or System.IO.File.Exists(Application.StartupPath + "\Plugins\Gallanex.UI.Impact.TablesRuntime.v5.dll")
			Return exists
		End Get
	End Property
	''' <summary>
	''' Checks a single calendar DLL in the same Plugins folder, again on every read.
	''' </summary>
	Public ReadOnly Property isCalendarToolkitInstalled As Boolean
		Get
			Dim exists = System.IO.File.Exists(Application.StartupPath + "\Plugins\Gallanex.UI.Impact.Calendar.v5.dll")
			Return exists
		End Get
	End Property

	''' <summary>
	''' The default, View_quick, matches no case in the setter, so assigning it only closes both
	''' details panels.
	''' </summary>
	Private _EntityViewMode As GallanexEnumorators.EntityViewMode = GallanexEnumorators.EntityViewMode.View_quick
	Public Property EntityViewMode() As GallanexEnumorators.EntityViewMode
		Get
			Return _EntityViewMode
		End Get
		Set(ByVal value As GallanexEnumorators.EntityViewMode)
			_EntityViewMode = value

			' Both details panels are closed on every assignment; only View_full reopens them
			' below.
			uiPanelDetailsOptions.Closed = True
			uiPanelDetailsTypes.Closed = True

			Select Case value
				Case GallanexEnumorators.EntityViewMode.Invalid
					PanelStates(True, UiPanelManager1)
					' Invalid also hides the extended toolbar, and no other case here makes it
					' visible again.
					uiTaskListToolbarExtended.Visible = False
				Case GallanexEnumorators.EntityViewMode.View_detail
					PanelStates(True, UiPanelManager1)
				Case GallanexEnumorators.EntityViewMode.View_full
					PanelStates(True, UiPanelManager1)

					uiPanelDetailsOptions.Closed = False
					uiPanelDetailsTypes.Closed = False

					Select Case EntityTabMode
						Case GallanexEnumorators.EntityTabMode.People
							' Removing before adding keeps exactly one subscription, even though
							' the constructor runs this setter more than once.
							RemoveHandler HostApplication.CurrentContactChanged, AddressOf RefreshTaskListDetailsView
							AddHandler HostApplication.CurrentContactChanged, AddressOf RefreshTaskListDetailsView
						Case GallanexEnumorators.EntityTabMode.Accounts
							RemoveHandler HostApplication.CurrentCompanyChanged, AddressOf RefreshTaskListDetailsView
							AddHandler HostApplication.CurrentCompanyChanged, AddressOf RefreshTaskListDetailsView
						Case GallanexEnumorators.EntityTabMode.Groups
							RemoveHandler HostApplication.CurrentGroupChanged, AddressOf RefreshTaskListDetailsView
							AddHandler HostApplication.CurrentGroupChanged, AddressOf RefreshTaskListDetailsView
						Case GallanexEnumorators.EntityTabMode.Opportunities
							RemoveHandler HostApplication.CurrentOpportunityChanged, AddressOf RefreshTaskListDetailsView
							AddHandler HostApplication.CurrentOpportunityChanged, AddressOf RefreshTaskListDetailsView
					End Select

				Case GallanexEnumorators.EntityViewMode.TaskList, GallanexEnumorators.EntityViewMode.Detailed, GallanexEnumorators.EntityViewMode.GroupDetail
					' The plug-in's detail Activities tabs (TaskList/ContactDetails, Detailed/CompanyDetails,
					' GroupDetail/Activities and GroupDetail/OpportunityActivities, listed as EntityTabCopy/Contacts,
					' Companies, Groups, opportunities) follow the host's current record as View_full's modes do above.
					Select Case EntityTabMode
						Case GallanexEnumorators.EntityTabMode.ContactDetails
							RemoveHandler HostApplication.CurrentContactChanged, AddressOf RefreshTaskListDetailsView
							AddHandler HostApplication.CurrentContactChanged, AddressOf RefreshTaskListDetailsView
						Case GallanexEnumorators.EntityTabMode.CompanyDetails
							RemoveHandler HostApplication.CurrentCompanyChanged, AddressOf RefreshTaskListDetailsView
							AddHandler HostApplication.CurrentCompanyChanged, AddressOf RefreshTaskListDetailsView
						Case GallanexEnumorators.EntityTabMode.Activities
							RemoveHandler HostApplication.CurrentGroupChanged, AddressOf RefreshTaskListDetailsView
							AddHandler HostApplication.CurrentGroupChanged, AddressOf RefreshTaskListDetailsView
						Case GallanexEnumorators.EntityTabMode.OpportunityActivities
							RemoveHandler HostApplication.CurrentOpportunityChanged, AddressOf RefreshTaskListDetailsView
							AddHandler HostApplication.CurrentOpportunityChanged, AddressOf RefreshTaskListDetailsView
					End Select

				Case GallanexEnumorators.EntityViewMode.ViewAndLink, GallanexEnumorators.EntityViewMode.Dashboard
					' The plug-in's task list and the dashboard's open their filter panels, which this designer
					' closes (024's leaves them open).
					UiPanelGroup2.Closed = False
					For Each panel As Janus.Windows.UI.Dock.UIPanelBase In UiPanelGroup2.Panels
						panel.Closed = False
					Next
			End Select
		End Set
	End Property


	''' <summary>
	''' A plain stored value with no side effects; the view-mode setter reads it when choosing which
	''' host event to hook.
	''' </summary>
	Private _EntityTabMode As GallanexEnumorators.EntityTabMode = GallanexEnumorators.EntityTabMode.None
	Public Property EntityTabMode() As GallanexEnumorators.EntityTabMode
		Get
			Return _EntityTabMode
		End Get
		Set(ByVal value As GallanexEnumorators.EntityTabMode)
			_EntityTabMode = value
		End Set
	End Property

	Private Property UICommandStyle As Janus.Windows.UI.CommandBars.CommandStyle
		Get
			Return uiCommandManager1.CommandsStyle
		End Get
		Set(value As Janus.Windows.UI.CommandBars.CommandStyle)
			uiCommandManager1.CommandsStyle = value
		End Set
	End Property

	''' <summary>
	''' True makes the filter group auto-hide, and reading returns its current auto-hide state.
	''' </summary>
	Public Property UIFilterStyle As Boolean
		Get
			Return UiPanelGroup2.AutoHide	' Notice, this is just piggybacking off the auto-hide function, bad coding technique
		End Get
		Set(value As Boolean)
			UiPanelGroup2.AutoHide = value	' Notice, this is just piggybacking off the auto-hide function, bad coding technique
		End Set
	End Property

	''' <summary>
	''' Defaults to Active; the setter only stores the value and triggers no refresh.
	''' </summary>
	Private _ActivityStatusMode As GallanexEnumorators.ActivityStatusMode = GallanexEnumorators.ActivityStatusMode.Active

	Property ActivityStatusMode As GallanexEnumorators.ActivityStatusMode
		Get
			Return _ActivityStatusMode
		End Get
		Set(value As GallanexEnumorators.ActivityStatusMode)
			_ActivityStatusMode = value
		End Set
	End Property

	''' <summary>
	''' ParentEntityID starts as Guid.Empty and ParentEntityName as an empty string rather than
	''' Nothing.
	''' </summary>
	Public Property ParentEntityID() As Guid
	Public Property ParentEntityName() As String = String.Empty

	Public ReadOnly Property EntityNameProject As String
		Get

			' Preference keys are prefixed with the current database name, so each database keeps
			' its own settings; only the exact uppercase string TRUE counts as on.
			Dim UseCVP = Preferences.GetValue(Me.HostFramework.CurrentDatabase & ".Project.CustomTable.DefaultToCVP")

			If UseCVP <> "TRUE" Then
				Return Preferences.GetValue(Me.HostFramework.CurrentDatabase & ".ActivityTracking.CustomTable")

			Else
				Dim appPreferences = New Classes.Preferences_Calendar(Environment.GetFolderPath(SpecialFolder.MyDocuments) & "\\Gallanex Impact V5\Gallanex.Views.Calendar\", HostFramework.SupplementalFileManager.Workgroup.Path.ToString())
				Return Preferences.GetValue(Me.HostFramework.CurrentDatabase & ".ActivityTracking.CustomTable")
			End If
		End Get
	End Property

	''' <summary>
	''' Built on first read from the relation entity's descriptor. If no descriptor is found the
	''' getter returns Nothing, and because Nothing is not cached, the next read looks again.
	''' </summary>
	Friend Property EntityManagerRelation() As CustomSubEntityManager(Of CustomSubEntityGallanex)
		Get
			If _EntityManagerRelation Is Nothing Then
				Dim descriptor As CustomEntityDescriptor = _
				 Gallanex.Common.Classes.CustomSubEntity.GetCustomEntityDescriptor( _
				 HostFramework, ACTData.GALLANEX_RELATION_ENTITY_NAME)

				If (Not descriptor Is Nothing) Then
					_EntityManagerRelation = HostFramework.CustomEntities.GetSubEntityManager(Of CustomSubEntityGallanex)(descriptor)
				End If
			End If
			Return _EntityManagerRelation
		End Get
		Set(ByVal Value As CustomSubEntityManager(Of CustomSubEntityGallanex))
			_EntityManagerRelation = Value
		End Set
	End Property

	''' <summary>
	''' Created on first read through GetEntityManager; a Nothing result is not cached, so later
	''' reads try again.
	''' </summary>
	Friend Property EntityManagerExtended() As CustomSubEntityManager(Of CustomSubEntityGallanex)
		Get
			If (_EntityManagerExtended Is Nothing) Then
				_EntityManagerExtended = Gallanex.Common.Classes.CustomSubEntity.GetEntityManager(Me.HostFramework, ACTData.GALLANEX_EXTENDED_ACTIVITY)

			End If
			Return _EntityManagerExtended
		End Get
		Set(ByVal Value As CustomSubEntityManager(Of CustomSubEntityGallanex))
			_EntityManagerExtended = Value
		End Set
	End Property

	''' <summary>
	''' The descriptor is found by the table name that EntityNameProject reads from preferences at
	''' that moment. Once a manager is cached, a later change to that preference has no effect until
	''' the property is set back to Nothing.
	''' </summary>
	Friend Property EntityManagerProject() As CustomSubEntityManager(Of CustomSubEntityGallanex)
		Get
			If (_EntityManagerProject Is Nothing) Then
				Dim descriptor As CustomEntityDescriptor = _
				 Gallanex.Common.Classes.CustomSubEntity.GetCustomEntityDescriptor( _
				  HostFramework, EntityNameProject)

				If (Not descriptor Is Nothing) Then
					_EntityManagerProject = HostFramework.CustomEntities.GetSubEntityManager(Of CustomSubEntityGallanex)(descriptor)
				End If
			End If
			Return _EntityManagerProject
		End Get
		Set(ByVal Value As CustomSubEntityManager(Of CustomSubEntityGallanex))
			_EntityManagerProject = Value
		End Set
	End Property

	Private _ColorInListColumnKey As String = String.Empty
	''' <summary>
	''' Rebuilt on every read rather than cached. With an extended entity named Task the key is
	''' "Task ColorInList"; with no extended manager it is empty.
	''' </summary>
	Friend ReadOnly Property ColorInListColumnKey() As String
		Get
			If EntityManagerExtended IsNot Nothing Then
				_ColorInListColumnKey = EntityManagerExtended.ManagedEntity.Name & " ColorInList"
			Else
				_ColorInListColumnKey = String.Empty
			End If
			Return _ColorInListColumnKey
		End Get
	End Property

	Private _PositionInListColumnKey As String = String.Empty
	''' <summary>
	''' Resolved once. It uses the column name of the field aliased PositionInList when such a field
	''' exists, and otherwise the literal text PositionInList. The empty-string test doubles as the
	''' cache flag.
	''' </summary>
	Friend ReadOnly Property PositionInListColumnKey() As String
		Get
			If _PositionInListColumnKey = String.Empty Then
				Dim PositionInListDescriptor = Gallanex.Common.Classes.CustomSubEntity.GetFieldDescriptorByAlias("PositionInList", EntityManagerExtended)
				If PositionInListDescriptor IsNot Nothing Then
					_PositionInListColumnKey = Gallanex.Common.Classes.CustomSubEntity.GetColumnNameFromDescriptor(PositionInListDescriptor)
				Else
					_PositionInListColumnKey = "PositionInList"
				End If
			End If
			Return _PositionInListColumnKey
		End Get
	End Property


	Private _RecordGUIDColumnKey As String = String.Empty
	''' <summary>
	''' Cached after the first read that finds an extended manager; while that manager is Nothing
	''' the key stays empty and is tried again on the next read.
	''' </summary>
	Friend ReadOnly Property RecordGUIDColumnKey() As String
		Get
			If _RecordGUIDColumnKey = String.Empty AndAlso Not IsNothing(EntityManagerExtended) Then
				' The entity name appears twice, so "Task" gives "Task TaskID".
				_RecordGUIDColumnKey = EntityManagerExtended.ManagedEntity.Name & " " & EntityManagerExtended.ManagedEntity.Name & "ID"
			End If
			Return _RecordGUIDColumnKey
		End Get
	End Property

	Friend Property HourFormat As Integer
		Get
			' A missing or non-numeric preference yields 0; for example "24" reads as 24 and "abc"
			' as 0 because the conversion error is swallowed.
			Dim value As Integer = 0
			If PreferencesTLP.GetValue("Calendar.HourFormat") <> String.Empty Then
				Try
					value = Convert.ToInt32(PreferencesTLP.GetValue("Calendar.HourFormat"))
				Catch ex As Exception
				End Try
			End If
			Return value
		End Get
		Set(value As Integer)
			' Stores the number in the task-list preferences under the same Calendar.HourFormat
			' key the getter reads.
			PreferencesTLP.SetValue("Calendar.HourFormat", value)
		End Set
	End Property


	Dim TagFrom As String
	Dim TagTo As String
	Dim DragSkip As Boolean
	Dim AvailViewsDataTable As New ModuleOptions.AvailViewsDataTable

	Dim UniquePreferenceFolderName As String = String.Empty
	Dim isLoggingOff As Boolean = False
	Dim DuplicateDeletePending As Boolean

	Friend oDSTasksColorsRules As New Rules
	Friend oDSTasksPriorities As New Rules
	Friend oDSTasksTypes As New Rules
	Dim oDSTasksDates As New Rules
	Friend oDSTasksAvailUsers As New Rules
	Friend oDSTasksOptions As New Rules

	Friend odsTypesEditForms As New Rules
	Dim odsTypesProjects As New Rules

	Public dtGridExChild As New DataTable("GridEXChild")

	Friend AryActivities As New ArrayList

	Dim docToPrint As New PrintDocument
	Dim RTFTextBox As New RichTextBox

	Dim FieldChooserX As Integer = -1
	Dim FieldChooserY As Integer = -1

	Friend usrGridEXActivities As usrGridEXActivities = Nothing

	''' <summary>
	''' Starts as Nothing. The constructor reads its folder paths and layout file names only after
	''' LoadPreferences has run.
	''' </summary>
	Private PreferencesTLP As Classes.Preferences_TaskList = Nothing

	Friend SkipRefresh As Boolean = False
	Dim BindSelectors As Boolean = True
	Dim TaskListLastRefreshTime As Integer = 0
	Dim TaskListShowProgressBarTime As Integer = 2

	Dim loFormFloat As Boolean = False
	Dim loFormFloatFirstTimeGrid As Boolean = True
	Dim loFormFloatFirstTimeCalendar As Boolean = True


	Dim NeedToRefreshTaskListPlus As Boolean = False

	Dim NeedToRefreshAfterSelectingMultiples As Boolean = False

	Public ACTDatabaseOutOfSync As Boolean = False
	''' <summary>
	''' The modes arrive as Object and are cast to the enums, so a value that cannot convert throws
	''' before any other setup.
	''' </summary>
	Public Sub New(ByVal HostApplication As ActApplication _
	 , ByVal HostFramework As ActFramework, ByVal EntityViewMode As Object, ByVal EntityTabMode As Object, ByVal UniquePreferenceFolderName As String)

		InitializeComponent()

		Me.HostApplication = HostApplication
		Me.HostFramework = HostFramework
		' The tab mode must be set before the view mode. In View_full and the plug-in's tab modes the view-mode setter reads
		' EntityTabMode to choose which host event to hook.
		Me.EntityTabMode = CType(EntityTabMode, GallanexEnumorators.EntityTabMode)
		Me.EntityViewMode = CType(EntityViewMode, GallanexEnumorators.EntityViewMode)


		' Without a framework (ACT!'s, or the Sidekick's own, which has no ACT! window) the
		' constructor stops here. Only the modes are set, and no grid, preferences or handlers are created.
		If Me.HostFramework Is Nothing Then Exit Sub
		' Gives each filter and details grid the shared default style before any data or layout
		' reaches them.
		Gallanex.Common.GridEx.GridExFunctions.GridExSetDefaultStyle(GridEXDateRange)
		Gallanex.Common.GridEx.GridExFunctions.GridExSetDefaultStyle(GridEXTypes)
		Gallanex.Common.GridEx.GridExFunctions.GridExSetDefaultStyle(GridEXPriorities)
		Gallanex.Common.GridEx.GridExFunctions.GridExSetDefaultStyle(GridEXAvailUsers)
		Gallanex.Common.GridEx.GridExFunctions.GridExSetDefaultStyle(GridEXOptions)
		Gallanex.Common.GridEx.GridExFunctions.GridExSetDefaultStyle(GridEXColorRules)
		Gallanex.Common.GridEx.GridExFunctions.GridExSetDefaultStyle(GridEXTypesDetails)
		Gallanex.Common.GridEx.GridExFunctions.GridExSetDefaultStyle(GridEXOptionsDetails)

		' Stored before LoadPreferences runs below.
		Me.UniquePreferenceFolderName = UniquePreferenceFolderName

		Try
			Try
				' If the grid cannot be built, the failure is only logged and setup continues.
				' Later steps that use usrGridEXActivities then fail inside their own Try blocks
				' and are logged too.
				usrGridEXActivities = New usrGridEXActivities(Me.HostApplication, Me.HostFramework, Me)

			Catch ex As Exception
				Gallanex.Common.Utilities.LogError.Write(ex, "usrTaskListView:New:usrGridExTasks")
			End Try

			AddHandlersForHost()
			LoadPreferences()
			Try

				Me.pnlGridExActivities.Controls.Add(usrGridEXActivities)
				usrGridEXActivities.Dock = System.Windows.Forms.DockStyle.Fill
				usrGridEXActivities.Visible = True
				usrGridEXActivities.BringToFront()
			Catch ex As Exception
				Gallanex.Common.Utilities.LogError.Write(ex, "usrTaskListView:New:Controls.Add")
			End Try
			Try
				' The layout folder is created first, and the lookup folder is checked only after
				' it.
				If Not Gallanex.Common.Utilities.Computer.FolderExists(PreferencesTLP.AppLayoutFolder) Then
					System.IO.Directory.CreateDirectory(PreferencesTLP.AppLayoutFolder)
				End If
				' Default lookups are created only when the lookup folder itself is missing. An
				' existing folder with missing files is not refilled. If CreateDefaultLookups fails, the
				' folder is removed so a later start tries again.
				If Not Gallanex.Common.Utilities.Computer.FolderExists(PreferencesTLP.AppLookupFolder) Then
					System.IO.Directory.CreateDirectory(PreferencesTLP.AppLookupFolder)
					Try
						CreateDefaultLookups()
					Catch
						System.IO.Directory.Delete(PreferencesTLP.AppLookupFolder, True)
						Throw
					End Try
				End If
			Catch ex As Exception
				Gallanex.Common.Utilities.LogError.Write(ex, "CreateDefaultLookups - " & PreferencesTLP.AppLayoutFolder)
			End Try
			Try
				' The panel layout as it stands now, after the designer and the view-mode setter,
				' is saved as this view mode's factory file. The user's saved layout for the same
				' mode is then loaded over it.
				Gallanex.Common.GridEx.PanelFunctions.PanelSaveLayouts(PreferencesTLP.xmlFileNamePanelLayoutFactory(Me.EntityViewMode.ToString), UiPanelManager1)
				Gallanex.Common.GridEx.PanelFunctions.PanelLoadLayouts(PreferencesTLP.xmlFileNamePanelLayout(Me.EntityViewMode.ToString), UiPanelManager1)
			Catch ex As Exception
				Gallanex.Common.Utilities.LogError.Write(ex, "UsrViewTaskList:New:PanelLoadLayouts")
			End Try
			Try
				' Writes the grid's starting layout as the base factory file. If the grid failed
				' to build, this step throws and the error is only logged.
				Gallanex.Common.GridEx.GridExFunctions.GridExSaveLayouts(String.Concat(PreferencesTLP.AppLayoutFolder, PreferencesTLP.xmlFileNameBaseLayoutFactory), Me.usrGridEXActivities.GridExActivities)
			Catch ex As Exception
				Gallanex.Common.Utilities.LogError.Write(ex, "UsrViewTaskList:New:GridExSaveLayouts")
			End Try
			Try
				' Only the exact string TRUE turns each mode on; any other stored value selects
				' the off state. Each tooltip names the action the button will perform next.
				If PreferencesTLP.GetValue("EditSwitch") = "TRUE" Then
					Gridex_AllowEdit("TRUE")
					mnuACT_editMode.ImageIndex = 83
					mnuACT_editMode.ToolTipText = "Turn Edit Mode OFF"
				Else
					Gridex_AllowEdit("FALSE")
					mnuACT_editMode.ImageIndex = 84
					mnuACT_editMode.ToolTipText = "Turn Edit Mode ON"
				End If
				If PreferencesTLP.GetValue("TagModeSwitch") = "TRUE" Then
					' Tag mode also controls whether rows can be deleted from the activities grid,
					' and it shows or hides the tag panel.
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
				Gallanex.Common.Utilities.LogError.Write(ex, "UsrViewTaskList:New:ToolBarText")
			End Try
		Catch ex As Exception
			Gallanex.Common.Utilities.LogError.Write(ex, "UsrViewTaskList:New")
		End Try
		' Assigning the view mode to itself reruns its setter after the user's panel layout has
		' loaded, so the panel states and current-record handler it applies take precedence over
		' the loaded layout. The tab-mode setter only stores its value. This runs even if setup
		' above failed, though not when there is no framework.
		Me.EntityViewMode = Me.EntityViewMode
		Me.EntityTabMode = Me.EntityTabMode
		If Me.HostApplication IsNot Nothing Then
			' Remove then add keeps a single CurrentViewChanged subscription.
			RemoveHandler Me.HostApplication.CurrentViewChanged, AddressOf HostApplication_CurrentViewChanged
			AddHandler Me.HostApplication.CurrentViewChanged, AddressOf HostApplication_CurrentViewChanged
		End If
		AddHostAppplicationHandlers()

	End Sub

	''' <summary>
	''' Preferences are saved and host handlers removed whether disposing is True or False; only the
	''' release of designer components depends on that flag.
	''' </summary>
	Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		SavePreferences()
		RemoveHostAppplicationHandlersAll()
		RemoveHostAppplicationHandlersAll()
		If disposing Then
			If Not (components Is Nothing) Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(disposing)
	End Sub

#End Region


End Class
