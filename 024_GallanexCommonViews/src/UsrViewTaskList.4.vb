' Wires a task-list user control to host application events and manages its per-database
' preference and grid-layout files. A host logon runs LoadPreferences, which builds the preference
' objects, resolves lookup and layout folders under the user's documents folder, creates base
' layouts when they are missing and loads the saved layout into the activity and invitation grids.
' Logoff or UI closing saves the panel and grid layouts, detaches host, toolbar and activity
' handlers, and sets isLoggingOff so later calls to those handlers return at once. Every refresh
' entry point ends in RefreshTaskListGridEx, gated by visibility or by the MasterSwitch
' preference.
Imports Gallanex.UI.Impact
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Classes.Extensions
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.ControlsUtilities
Imports Gallanex.Common.Utilities.DataFunctions

Imports System.IO
Imports System.IO.Packaging
Imports System.Xml
Imports System.Xml.Serialization

Imports Janus.Windows.CalendarCombo
Imports Janus.Windows.GridEX
Imports Janus.Windows.GridEX.EditControls
Imports Janus.Windows.Schedule
Imports Janus.Windows.UI
Imports Janus.Windows.UI.Dock
Imports Janus.Windows.UI.CommandBars
Imports Janus.Windows.UI.Tab

Imports Act.Framework
Imports Act.Framework.Contacts
Imports Act.Framework.Documents
Imports Act.Framework.Groups
Imports Act.Framework.Opportunities
Imports Act.Framework.Forms
Imports Act.Common
Imports Act.Framework.Contracts
Imports Act.Framework.Methodology
Imports Act.Framework.Activities
Imports Act.Framework.Notes
Imports Act.Framework.Documents.DocumentExtensions
Imports Act.Framework.Emails
Imports Act.Framework.Opportunities.OpportunityExtensions
Imports System.Data.SqlClient
Imports Act.Framework.CustomEntities

Imports Act.Shared
Imports Act.Shared.Extensions
Imports Act.Shared.Extensions.Extensions

Partial Public Class UsrViewTaskList

    Inherits System.Windows.Forms.UserControl

#Region "Start Me Up"
#End Region

#Region " "

#End Region
#Region "Private Variables"
#End Region
#Region "Private Properties"
#End Region
#Region "Public Methods"


#End Region

    ''' <summary>
    ''' Attaches nine host-framework activity events. It removes them first so repeated calls leave
    ''' each handler subscribed once, but that removal only runs while HostFramework reports a
    ''' logged-on session.
    ''' </summary>
    Private Sub AddHostAppplicationHandlers()
        ' Remove any existing handlers to avoid adding them twice
        RemoveHostAppplicationHandlers()

        AddHandler HostFramework.Activities.CreateActivityComplete, AddressOf ActivityCreateComplete
        AddHandler HostFramework.Activities.UpdateActivityComplete, AddressOf ActivityUpdateComplete
        AddHandler HostFramework.Activities.DeleteActivityComplete, AddressOf ActivityDeleteComplete

        AddHandler HostFramework.Activities.ActivityCleared, AddressOf ActivityCleared
        AddHandler HostFramework.Activities.ActivityUncleared, AddressOf ActivityUnCleared

        AddHandler HostFramework.Activities.CustomActivityAdded, AddressOf CustomActivityAdded
        AddHandler HostFramework.Activities.CustomActivityChanged, AddressOf CustomActivityChanged
        AddHandler HostFramework.Activities.CustomActivityRemoved, AddressOf CustomActivityRemoved

        AddHandler HostFramework.Activities.ActivityPriorityUpdated, AddressOf ActivityPriorityUpdated

        Select Case EntityViewMode
            Case GallanexEnumorators.EntityViewMode.As_Current
            Case Else

        End Select

    End Sub
    ''' <summary>
    ''' Mirrors the nine subscriptions made in AddHostAppplicationHandlers. When the framework is
    ''' not logged on it leaves every subscription in place.
    ''' </summary>
    Friend Sub RemoveHostAppplicationHandlers()
        If HostFramework.IsLoggedOn Then

            RemoveHandler HostFramework.Activities.CreateActivityComplete, AddressOf ActivityCreateComplete
            RemoveHandler HostFramework.Activities.UpdateActivityComplete, AddressOf ActivityUpdateComplete
            RemoveHandler HostFramework.Activities.DeleteActivityComplete, AddressOf ActivityDeleteComplete

            RemoveHandler HostFramework.Activities.ActivityCleared, AddressOf ActivityCleared
            RemoveHandler HostFramework.Activities.ActivityUncleared, AddressOf ActivityUnCleared

            RemoveHandler HostFramework.Activities.CustomActivityAdded, AddressOf CustomActivityAdded
            RemoveHandler HostFramework.Activities.CustomActivityChanged, AddressOf CustomActivityChanged
            RemoveHandler HostFramework.Activities.CustomActivityRemoved, AddressOf CustomActivityRemoved

            RemoveHandler HostFramework.Activities.ActivityPriorityUpdated, AddressOf ActivityPriorityUpdated

        End If

    End Sub
    ''' <summary>
    ''' Adds to the activity cleanup by detaching the contact, company, group and opportunity change
    ''' events that route to RefreshTaskListDetailsView, plus the view-changed and AfterLogon
    ''' handlers. In VB, RemoveHandler on a handler that is not attached has no effect, so this can
    ''' run whatever was subscribed.
    ''' </summary>
    Private Sub RemoveHostAppplicationHandlersAll()

        RemoveHostAppplicationHandlers()

        RemoveHandler HostApplication.CurrentContactChanged, AddressOf Me.RefreshTaskListDetailsView
        RemoveHandler HostApplication.CurrentCompanyChanged, AddressOf Me.RefreshTaskListDetailsView
        RemoveHandler HostApplication.CurrentGroupChanged, AddressOf Me.RefreshTaskListDetailsView
        RemoveHandler HostApplication.CurrentOpportunityChanged, AddressOf Me.RefreshTaskListDetailsView
        RemoveHandler HostApplication.CurrentViewChanged, AddressOf HostApplication_CurrentViewChanged
        RemoveHandler HostApplication.AfterLogon, AddressOf HostApplicationAfterLogon

    End Sub
    ''' <summary>
    ''' Clears earlier subscriptions before re-adding them, so repeated calls never stack handlers.
    ''' Both BeforeLogoff and AfterLogoff route to HostApplicationBeforeLogoff, so cleanup runs on
    ''' whichever fires first and the isLoggingOff flag turns the second call into a no-op.
    ''' </summary>
    Private Sub AddHandlersForHost()

        RemoveHandlersForHost()
        If HostApplication IsNot Nothing Then
            AddHandler HostApplication.AfterLogon, AddressOf HostApplicationAfterLogon
            AddHandler HostApplication.BeforeLogoff, AddressOf HostApplicationBeforeLogoff
            AddHandler HostApplication.AfterLogoff, AddressOf HostApplicationBeforeLogoff
            AddHandler HostApplication.UIClosing, AddressOf HostApplicationUIClosing
            ' Caches the host's refresh menu control, looked up by key in the "Connected Menus"
            ' command bar. A missing key makes this line fail before the method returns.
            Me.ACTRefreshMenu = HostApplication.Explorer.CommandBarCollection.Item("Connected Menus").ControlCollection.Item("act-ui://com.act/application/menu/view/refresh")

        End If

    End Sub
    Private Sub RemoveHandlersForHost()

        If HostApplication IsNot Nothing Then
            RemoveHandler HostApplication.AfterLogon, AddressOf HostApplicationAfterLogon
            RemoveHandler HostApplication.BeforeLogoff, AddressOf HostApplicationBeforeLogoff
            RemoveHandler HostApplication.AfterLogoff, AddressOf HostApplicationBeforeLogoff
            RemoveHandler HostApplication.UIClosing, AddressOf HostApplicationUIClosing

        End If

    End Sub
#Region "Handle Extra Datasources"
    ''' <summary>
    ''' LoadPreferences must run first because it creates PreferencesTLP, which the activity-type
    ''' loads below read their XML file names from.
    ''' </summary>
    Public Sub HostApplicationAfterLogon(ByVal Sender As Object, ByVal e As System.EventArgs)

        ' Host has fully logged on ' Load Preferences
        LoadPreferences()

        BindSelectorsAll()

        Me.odsTypesEditForms = Gallanex.Common.Classes.Activities.LoadActivityTypesFromXML(Me.HostFramework, Me.PreferencesTLP.xmlFileNameCalendarTypesEditForm, True)
        Me.odsTypesProjects = Gallanex.Common.Classes.Activities.LoadActivityTypesFromXML(Me.HostFramework, Me.PreferencesTLP.xmlFileNameTaskTypesProjects, True)
        ' The three entity managers are cleared only after LoadPreferences has already passed
        ' EntityManagerProject to the layout loaders.
        Me.EntityManagerExtended = Nothing
        Me.EntityManagerProject = Nothing
        Me.EntityManagerRelation = Nothing
    End Sub
    ''' <summary>
    ''' Runs for both BeforeLogoff and AfterLogoff, so the isLoggingOff guard limits the save and
    ''' teardown to the first event. The flag is set only at the very end, so if an earlier step
    ''' throws, the next event repeats the cleanup.
    ''' </summary>
    Private Sub HostApplicationBeforeLogoff(ByVal sender As Object, ByVal e As System.EventArgs)
        If Me.isLoggingOff Then Exit Sub
        SavePreferences()

        RemoveHandlersForHost()

        RemoveHandlersToolbar()
        RemoveHostAppplicationHandlers()

        RemoveHandler HostApplication.BeforeLogoff, AddressOf HostApplicationBeforeLogoff
        RemoveHandler HostApplication.AfterLogoff, AddressOf HostApplicationBeforeLogoff
        RemoveHandler HostApplication.UIClosing, AddressOf HostApplicationUIClosing
        RemoveHandler HostApplication.AfterLogon, AddressOf HostApplicationAfterLogon

        Me.EntityManagerExtended = Nothing
        Me.EntityManagerProject = Nothing
        Me.EntityManagerRelation = Nothing

        ' The activities grid is disposed and released here. Later calls that reach it, such as
        ' SavePreferences, end in their exception handling.
        Me.usrGridEXActivities.Dispose()
        Me.usrGridEXActivities = Nothing
        Me.isLoggingOff = True
    End Sub
    ''' <summary>
    ''' Follows the same save-and-detach sequence as logoff but keeps the grid and entity managers
    ''' alive, and also unhooks the date-range selector. Setting the flag stops a later logoff event
    ''' from saving a second time.
    ''' </summary>
    Private Sub HostApplicationUIClosing(ByVal sender As Object, ByVal e As System.EventArgs)

        If Me.isLoggingOff Then Exit Sub
        SavePreferences()

        RemoveHandlersForHost()
        RemoveHandlersToolbar()
        RemoveHostAppplicationHandlers()
        RemoveHandler GridEXDateRange.SelectionChanged, AddressOf GridEXDateRange_SelectionChanged

        Me.isLoggingOff = True
    End Sub
#End Region

    ''' <summary>
    ''' With no host, the list refreshes straight away. Otherwise it refreshes only when the task
    ''' view becomes current and a deferred refresh was requested.
    ''' </summary>
    Private Sub HostApplication_CurrentViewChanged(ByVal Sender As Object, ByVal e As EventArgs)
        If HostApplication Is Nothing Then
            RefreshTaskListPlus()
            Return
        Else
            Select Case HostApplication.CurrentViewName
                Case "Act.UI.ITaskView"
                    ' The flag is cleared before refreshing, so one request gives one refresh.
                    ' Example: flag True, then a switch to "Act.UI.ITaskView" sets it False and
                    ' refreshes, and a second switch to that view does nothing.
                    If Me.NeedToRefreshTaskListPlus Then
                        Me.NeedToRefreshTaskListPlus = False
                        RefreshTaskListPlus()
                    End If
                Case Else
            End Select

        End If

    End Sub
    ''' <summary>
    ''' The confirmation appears only when SavePreferences returns True. A failed save is logged
    ''' there and shows no message.
    ''' </summary>
    Private Sub SavePreferencesMessage(ByVal lDisplayMessge As Boolean)

        If SavePreferences() Then
            MessageBox.Show("The current column set named '" & PreferencesTLP.xmlFileNameCurrentLayout(EntityViewMode) & "' has been saved.", "Gallanex.UI.Impact.TaskList.v4", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)

        End If

    End Sub

#Region "Load and Save Preferences"

    ''' <summary>
    ''' Four separate Try blocks let a failure in one stage be logged while later stages still run.
    ''' The layout stage, however, depends on the PreferencesTLP object built in the first block.
    ''' </summary>
    Public Sub LoadPreferences()

        Dim PreferenceSubFolder As String
        Try
            ' NEW Preferences
            _EntityManagerProject = Nothing
            PreferenceSubFolder = String.Empty
            ' Root is MyDocuments plus "\Gallanex Impact V4\\Gallanex.Views.TaskList\" plus an
            ' empty subfolder. The workgroup path, database name and UniquePreferenceFolderName
            ' are passed in to scope the preferences.
            PreferencesTLP = New Preferences_TaskList(System.Environment.GetFolderPath(System.Environment.SpecialFolder.MyDocuments) & "\Gallanex Impact V4\" & "\" & "Gallanex.Views.TaskList" & "\" & PreferenceSubFolder, Me.HostFramework.SupplementalFileManager.Workgroup.Path.ToString, Me.HostFramework.CurrentDatabase.ToString, UniquePreferenceFolderName)
            ' Current-entity mode always works from non-shared preferences.
            If Me.EntityViewMode = GallanexEnumorators.EntityViewMode.As_Current Then
                PreferencesTLP.SharedPreferences = False
            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "usrTaskListView:LoadPreferences:NewPreferences")
        End Try

        Try
            ' NEW Preferences
            PreferencesDIT = New Preferences_Impact(System.Environment.GetFolderPath(System.Environment.SpecialFolder.MyDocuments) & "\Gallanex Impact V4\" & "\" & "Gallanex.UI.Toolkit" & "\", Me.HostFramework.SupplementalFileManager.Workgroup.Path.ToString)
            PreferencesDIT.CurrentDatabaseName = Me.HostFramework.CurrentDatabase
            Me.oDSSubEntities = Me.PreferencesDIT.GetSubEntitiesDataSet(Me.HostFramework)

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "New:NewPreferencesDIT")
        End Try


        Try
            Me.uiTaskListToolbarExtended.Visible = True
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "New:SetToolbar")
        End Try


        Try

            Me.odsTypesEditForms = Gallanex.Common.Classes.Activities.LoadActivityTypesFromXML(Me.HostFramework, Me.PreferencesTLP.xmlFileNameCalendarTypesEditForm, True)
            Me.odsTypesProjects = Gallanex.Common.Classes.Activities.LoadActivityTypesFromXML(Me.HostFramework, Me.PreferencesTLP.xmlFileNameTaskTypesProjects, True)

            ' ODS Rules
            PreferencesTLP.xmlFileNameTaskListsRules = PreferencesTLP.AppLookupFolder & "\" & Me.HostFramework.CurrentDatabase & "\TaskListRules.xml"

            ' Makes sure the per-database lookup folder exists before anything writes to it.
            ' Example: AppLookupFolder "C:\L" and database "Sales" give "C:\L\Sales\".
            If Not Gallanex.Common.Utilities.Computer.FolderExists(PreferencesTLP.AppLookupFolder & "\" & Me.HostFramework.CurrentDatabase & "\") Then
                System.IO.Directory.CreateDirectory(PreferencesTLP.AppLookupFolder & "\" & Me.HostFramework.CurrentDatabase & "\")
            End If

            ' Layouts are kept per database. When the folder is first created, it is seeded with
            ' the shared layouts.
            PreferencesTLP.AppLayoutFolder = PreferencesTLP.PreferenceFolder & "\Column Layouts\" & Me.HostFramework.CurrentDatabase & "\"
            If Not Gallanex.Common.Utilities.Computer.FolderExists(PreferencesTLP.AppLayoutFolder) Then

                System.IO.Directory.CreateDirectory(PreferencesTLP.AppLayoutFolder)
                'Copy User layouts

                Dim oCurrentAppDirectoryInfo As New DirectoryInfo(PreferencesTLP.PreferenceFolder & "\Column Layouts\")
                Dim oCurrentAppFileInfoArray As FileInfo() = oCurrentAppDirectoryInfo.GetFiles
                Dim oCurrentAppFileInfo As FileInfo

                For Each oCurrentAppFileInfo In oCurrentAppFileInfoArray
                    ' The extension is upper-cased before comparing, so ".layout" and ".Layout"
                    ' both match. Example: "Column Layouts\My.Layout" is copied to "Column
                    ' Layouts\Sales\My.Layout" unless a file with that name already exists there.
                    If oCurrentAppFileInfo.Extension.ToUpper = ".LAYOUT" Then
                        If Not File.Exists(PreferencesTLP.AppLayoutFolder & oCurrentAppFileInfo.Name) Then

                            System.IO.File.Copy(PreferencesTLP.PreferenceFolder & "\Column Layouts\" & oCurrentAppFileInfo.Name, PreferencesTLP.AppLayoutFolder & oCurrentAppFileInfo.Name, True)

                        End If
                    End If
                Next
            End If

            ' When BaseLayout.Layout is missing, a base layout is built from the grid and loaded,
            ' and the current layout is then applied over it.
            If Not File.Exists(PreferencesTLP.AppLayoutFolder & "BaseLayout.Layout") Then
                CreateBaseLayout(usrGridEXActivities.GridExActivities)
                ' This must occur first, then read the base
                GridExFunctions.GridExLoadLayouts(PreferencesTLP.AppLayoutFolder & PreferencesTLP.xmlFileNameBaseLayout, String.Empty, usrGridEXActivities.GridExActivities, Me.HostFramework, String.Empty, ACTData.ACTTableName.ActTableNameActivityChild, Me.EntityManagerProject)             'Start with a basic layout
                GridExFunctions.GridExLoadLayouts(PreferencesTLP.AppLayoutFolder & PreferencesTLP.xmlFileNameCurrentLayout(Me.EntityViewMode.ToString), String.Empty, usrGridEXActivities.GridExActivities, Me.HostFramework, String.Empty, ACTData.ACTTableName.ActTableNameActivityChild, Me.EntityManagerProject)

            End If

            ' The contacts base layout gets the same first-run creation and loading.
            If Not File.Exists(PreferencesTLP.AppLayoutFolder & "BaseLayoutContacts.Layout") Then
                CreateBaseLayoutContacts(usrGridEXActivities.GridExActivities)
                ' This must occur first, then read the base
                GridExFunctions.GridExLoadLayouts(PreferencesTLP.AppLayoutFolder & PreferencesTLP.xmlFileNameBaseLayoutContacts, String.Empty, usrGridEXActivities.GridExActivities, Me.HostFramework, String.Empty, ACTData.ACTTableName.ActTableNameActivityChild, Me.EntityManagerProject)             'Start with a basic layout
                GridExFunctions.GridExLoadLayouts(PreferencesTLP.AppLayoutFolder & PreferencesTLP.xmlFileNameBaseLayoutContacts, String.Empty, usrGridEXActivities.GridExActivities, Me.HostFramework, String.Empty, ACTData.ACTTableName.ActTableNameActivityChild, Me.EntityManagerProject)

            End If
            ' The active layout name comes from the stored "CurrentLayout" preference, keyed by
            ' the view mode, and is loaded into the activities grid.
            PreferencesTLP.xmlFileNameCurrentLayout(Me.EntityViewMode.ToString) = PreferencesTLP.GetValue("CurrentLayout")
            GridExFunctions.GridExLoadLayouts(PreferencesTLP.AppLayoutFolder & PreferencesTLP.xmlFileNameCurrentLayout(Me.EntityViewMode.ToString), String.Empty, usrGridEXActivities.GridExActivities, Me.HostFramework, String.Empty, ACTData.ACTTableName.ActTableNameActivityChild, Me.EntityManagerProject)

            ' The invitations grid receives the same layout file as the activities grid.
            GridExFunctions.GridExLoadLayouts(PreferencesTLP.AppLayoutFolder & PreferencesTLP.xmlFileNameCurrentLayout(Me.EntityViewMode.ToString), String.Empty, Me.usrGridEXInvitations.GridEX_Invitations, Me.HostFramework, String.Empty, ACTData.ACTTableName.ActTableNameActivityChild, Me.EntityManagerProject)


            ' Lookup file paths are recomputed on every load, so they follow whichever database is
            ' current.
            PreferencesTLP.xmlFileNameTaskPriorities = PreferencesTLP.AppLookupFolder & HostFramework.CurrentDatabase & "\TaskPriorities.xml"
            PreferencesTLP.xmlFileNameTaskTypes = PreferencesTLP.AppLookupFolder & HostFramework.CurrentDatabase & "\TaskTypes.xml"
            PreferencesTLP.xmlFileNameTaskEvents = PreferencesTLP.AppLookupFolder & HostFramework.CurrentDatabase & "\TaskEvents.xml"
            PreferencesTLP.xmlFileNameTaskDates = PreferencesTLP.AppLookupFolder & HostFramework.CurrentDatabase & "\TaskDates.xml"
            PreferencesTLP.xmlFileNameTaskAvailUsers = PreferencesTLP.AppLookupFolder & HostFramework.CurrentDatabase & "\TaskAvailUsers.xml"
            PreferencesTLP.xmlFileNameTaskOptions = PreferencesTLP.AppLookupFolder & HostFramework.CurrentDatabase & "\TaskOptions.xml"

            PreferencesTLP.xmlFileNameCalendarResources = PreferencesTLP.AppLookupFolder & HostFramework.CurrentDatabase & "\CalendarResources.xml"

            PreferencesTLP.xmlFileNameCalendarPriorities = PreferencesTLP.AppLookupFolder & HostFramework.CurrentDatabase & "\CalendarPriorities.xml"
            PreferencesTLP.xmlFileNameCalendarTypes = PreferencesTLP.AppLookupFolder & HostFramework.CurrentDatabase & "\CalendarTypes.xml"
            PreferencesTLP.xmlFileNameCalendarEvents = PreferencesTLP.AppLookupFolder & HostFramework.CurrentDatabase & "\CalendarEvents.xml"
            PreferencesTLP.xmlFileNameCalendarAvailUsers = PreferencesTLP.AppLookupFolder & HostFramework.CurrentDatabase & "\CalendarAvailUsers.xml"
            PreferencesTLP.xmlFileNameCalendarOptions = PreferencesTLP.AppLookupFolder & HostFramework.CurrentDatabase & "\CalendarOptions.xml"

            PreferencesTLP.xmlFileNameActivityID = PreferencesTLP.AppLookupFolder & HostFramework.CurrentDatabase & "\TaskActivityID.xml"

            ' Toolbar handlers are attached only when every earlier step in this block succeeded.
            ' An exception above this line leaves the toolbar unwired.
            AddHandlersToolbar()

            ' "Is Nothing = False" means a filter is applied, and only then is the query panel UI
            ' updated.
            If usrGridEXActivities.GridExActivities.RootTable.FilterApplied Is Nothing = False Then
                UpdateQueryPanelUI(False)

            End If

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "TaskListPlus:UpdateActivityComplete:AddMenus")

        End Try

    End Sub

    ''' <summary>
    ''' Public entry point that delegates to the private save and returns its success flag.
    ''' </summary>
    Public Function SavePreferences(ByVal isClosing As Boolean) As Boolean
        Return SavePreferences()
    End Function
    ''' <summary>
    ''' Any exception is logged and reported as False. The panel layout is written before
    ''' the grid layout, so a grid failure can leave the panel saved but not the grid.
    ''' </summary>
    Private Function SavePreferences() As Boolean

        Try
            PanelFunctions.PanelSaveLayouts(PreferencesTLP.xmlFileNamePanelLayout(Me.EntityViewMode.ToString), UiPanelManager1)
            GridExFunctions.GridExSaveLayouts(PreferencesTLP.AppLayoutFolder & PreferencesTLP.xmlFileNameCurrentLayout(Me.EntityViewMode.ToString), usrGridEXActivities.GridExActivities)

            Return True

        Catch ex As Exception
            LogError.Write(ex, "usrTaskListView:SavePreferences")
            Return False

        End Try

    End Function
#End Region

    ''' <summary>
    ''' Lets the host's context-change events, such as contact, company, group or opportunity
    ''' changes, trigger a refresh through the EventHandler signature.
    ''' </summary>
    Private Sub RefreshTaskListDetailsView(ByVal sender As Object, ByVal e As System.EventArgs)
        RefreshTaskList()
    End Sub
    ''' <summary>
    ''' Hidden controls skip the grid reload. RefreshTaskListOnly below reloads even when the
    ''' control is not visible.
    ''' </summary>
    Public Sub RefreshTaskList()
        If Me.Visible Then
            RefreshTaskListGridEx()
        End If
    End Sub
    Public Sub RefreshTaskListOnly()
        RefreshTaskListGridEx()

    End Sub

#Region " "

    ''' <summary>
    ''' Refreshes only when the MasterSwitch preference reads "TRUE". Any other value, including an
    ''' empty one, skips the refresh, and PreferencesTLP must already have been created by
    ''' LoadPreferences.
    ''' </summary>
    Friend Sub RefreshTaskListPlus()

        If PreferencesTLP.GetValue("MasterSwitch") = "TRUE" Then
            RefreshTaskListGridEx()


        End If

    End Sub

#End Region

End Class
