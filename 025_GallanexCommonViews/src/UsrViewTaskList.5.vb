' Ties the task list user control to the host application's lifecycle and activity events, and
' loads and saves its per-database preferences and grid layouts. On logon, LoadPreferences builds
' the two preference objects, seeds the layout folders, restores the grid layout and date-field
' selector, and attaches toolbar handlers. On logoff and UI closing, the code saves layouts and
' detaches subscriptions, and the shared isLoggingOff flag lets that teardown run at most once.
' Each Add method first calls its Remove counterpart to detach earlier subscriptions before
' attaching. Every refresh path ends in RefreshTaskListGridEx; depending on the entry point it is
' gated by visibility, by the MasterSwitch preference, or not at all.
Imports Act.Framework
Imports Act.Framework.Activities
Imports Act.Framework.CustomEntities
Imports Act.UI
Imports Act.UI.Core
Imports Gallanex.Common.Classes
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.Objects
Imports Janus.Windows
Imports Janus.Windows.GridEX
Imports Janus.Windows.UI.CommandBars
Imports Janus.Windows.UI.Dock
Imports System
Imports System.Diagnostics
Imports System.Windows.Forms
Imports Act.Shared

Partial Public Class UsrViewTaskList
    Inherits System.Windows.Forms.UserControl

#Region "Object Definitions"

#End Region

#Region " Host Events and Event Handlers"

    ''' <summary>
    ''' Subscribes to the host's activity create, update, delete, clear, custom-type and priority
    ''' events. The leading remove call detaches earlier subscriptions so events are not delivered
    ''' twice, but that removal only happens while HostFramework is logged on.
    ''' </summary>
    Private Sub AddHostAppplicationHandlers()
        RemoveHostAppplicationHandlers()

        AddHandler HostFramework.Activities.CreateActivityComplete, New ActivityManager.ActivityChangeDelegate(AddressOf ActivityCreateComplete)
        AddHandler HostFramework.Activities.UpdateActivityComplete, New ActivityManager.ActivityChangeDelegate(AddressOf ActivityUpdateComplete)
        AddHandler HostFramework.Activities.DeleteActivityComplete, New ActivityManager.ActivityDeleteDelegate(AddressOf ActivityDeleteComplete)
        AddHandler HostFramework.Activities.ActivityCleared, New ActivityManager.ClearActivityDelegate(AddressOf ActivityCleared)
        AddHandler HostFramework.Activities.ActivityUncleared, New ActivityManager.ClearActivityDelegate(AddressOf ActivityUnCleared)
        AddHandler HostFramework.Activities.CustomActivityAdded, New ActivityManager.CustomActivityTypeAddedDelegate(AddressOf CustomActivityAdded)
        AddHandler HostFramework.Activities.CustomActivityChanged, New ActivityManager.CustomActivityTypeChangedDelegate(AddressOf CustomActivityChanged)
        AddHandler HostFramework.Activities.CustomActivityRemoved, New ActivityManager.CustomActivityTypeRemovedDelegate(AddressOf CustomActivityRemoved)
        AddHandler HostFramework.Activities.ActivityPriorityUpdated, New ActivityManager.ActivityPriorityUpdateDelegate(AddressOf ActivityPriorityUpdated)
        Select Case Me.EntityViewMode
            Case GallanexEnumorators.EntityViewMode.PersonalCalendars
            Case GallanexEnumorators.EntityViewMode.TeamCalendars

        End Select
    End Sub

    ''' <summary>
    ''' Detaches the activity handlers only when HostFramework exists and is logged on; otherwise it
    ''' returns without touching HostFramework.Activities. Removing a handler that is not attached
    ''' has no effect, so repeated calls are fine.
    ''' </summary>
    Friend Sub RemoveHostAppplicationHandlers()
        If HostFramework IsNot Nothing Then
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
        End If
    End Sub

    ''' <summary>
    ''' Broader teardown: the activity handlers, plus the current contact, company, group and
    ''' opportunity change events (all routed to RefreshTaskListDetailsView), the view-change
    ''' handler and AfterLogon. BeforeLogoff, AfterLogoff and UIClosing are left to
    ''' RemoveHandlersForHost.
    ''' </summary>
    Private Sub RemoveHostAppplicationHandlersAll()
        RemoveHostAppplicationHandlers()
        If HostApplication IsNot Nothing Then
            RemoveHandler HostApplication.CurrentContactChanged, AddressOf RefreshTaskListDetailsView
            RemoveHandler HostApplication.CurrentCompanyChanged, AddressOf RefreshTaskListDetailsView
            RemoveHandler HostApplication.CurrentGroupChanged, AddressOf RefreshTaskListDetailsView
            RemoveHandler HostApplication.CurrentOpportunityChanged, AddressOf RefreshTaskListDetailsView
            RemoveHandler HostApplication.CurrentViewChanged, AddressOf HostApplication_CurrentViewChanged
            RemoveHandler HostApplication.AfterLogon, AddressOf HostApplicationAfterLogon
        End If
    End Sub

    ''' <summary>
    ''' Attaches logon, logoff and UI-closing handlers after first removing them. AfterLogoff is
    ''' routed to the same method as BeforeLogoff, whose isLoggingOff check makes the second of the
    ''' two calls do nothing.
    ''' </summary>
    Private Sub AddHandlersForHost()
        RemoveHandlersForHost()
        If HostApplication IsNot Nothing Then
            AddHandler HostApplication.AfterLogon, AddressOf HostApplicationAfterLogon
            AddHandler HostApplication.BeforeLogoff, AddressOf HostApplicationBeforeLogoff
            AddHandler HostApplication.AfterLogoff, AddressOf HostApplicationBeforeLogoff
            AddHandler HostApplication.UIClosing, AddressOf HostApplicationUIClosing
            ' Looks up the host's View > Refresh command in the Connected Menus bar by its command
            ' URI. Assigning it to the ACTRefreshMenu field is what connects ACTRefreshMenu_Click
            ' through its Handles clause.
            ACTRefreshMenu = CType(HostApplication.Explorer.CommandBarCollection.Item("Connected Menus").ControlCollection.Item("act-ui://com.act/application/menu/view/refresh"), ACT.UI.Core.CommandBarControl)

        End If
    End Sub

    ''' <summary>
    ''' ACT!'s View > Refresh reloads the task list while it shows.
    ''' </summary>
    Private Sub ACTRefreshMenu_Click() Handles ACTRefreshMenu.Click
        ' RefreshTaskList does nothing while this control is hidden, so a Refresh clicked from
        ' another view is ignored here.
        RefreshTaskList()
    End Sub

    ''' <summary>
    ''' Detaches only the four lifecycle handlers; the activity and current-record handlers are
    ''' removed by the other Remove methods.
    ''' </summary>
    Friend Sub RemoveHandlersForHost()
        If HostApplication IsNot Nothing Then
            RemoveHandler HostApplication.AfterLogon, AddressOf HostApplicationAfterLogon
            RemoveHandler HostApplication.BeforeLogoff, AddressOf HostApplicationBeforeLogoff
            RemoveHandler HostApplication.AfterLogoff, AddressOf HostApplicationBeforeLogoff
            RemoveHandler HostApplication.UIClosing, AddressOf HostApplicationUIClosing

        End If
    End Sub

    ''' <summary>
    ''' Runs after each logon: reloads preferences and selector bindings, reloads both activity-type
    ''' datasets, then clears the three entity manager fields.
    ''' </summary>
    Public Sub HostApplicationAfterLogon(ByVal Sender As Object, ByVal e As System.EventArgs)
        LoadPreferences()
        BindSelectorsAll()
        odsTypesEditForms = LoadActivityTypesFromXML(HostFramework, Preferences.xmlFileNameCalendarTypesEditForm, False)
        ' LoadPreferences already filled odsTypesProjects with False as the last argument. This
        ' later call with True replaces that result, so after logon the True variant is the one in
        ' effect.
        odsTypesProjects = LoadActivityTypesFromXML(HostFramework, Preferences.xmlFileNameCalendarTypesProjects, True)
        EntityManagerExtended = Nothing
        EntityManagerProject = Nothing
        EntityManagerRelation = Nothing

    End Sub

    ''' <summary>
    ''' Shared by BeforeLogoff and AfterLogoff. The isLoggingOff check lets only the first call do
    ''' any work: it saves layouts, detaches every host, toolbar and activity handler, and disposes
    ''' the activity grid.
    ''' </summary>
    Private Sub HostApplicationBeforeLogoff(ByVal sender As Object, ByVal e As System.EventArgs)
        If isLoggingOff = False Then
            Call SavePreferences()
            Call RemoveHandlersForHost()
            Call RemoveHandlersToolbar()
            Call RemoveHostAppplicationHandlers()
            ' These repeat removals already done by RemoveHandlersForHost; removing a handler that
            ' is not attached has no effect.
            RemoveHandler HostApplication.BeforeLogoff, AddressOf HostApplicationBeforeLogoff
            RemoveHandler HostApplication.AfterLogoff, AddressOf HostApplicationBeforeLogoff
            RemoveHandler HostApplication.UIClosing, AddressOf HostApplicationUIClosing
            RemoveHandler HostApplication.AfterLogon, AddressOf HostApplicationAfterLogon
            EntityManagerExtended = Nothing
            EntityManagerProject = Nothing
            EntityManagerRelation = Nothing
            ' Disposal must follow SavePreferences above, which reads the layout from this grid.
            ' Once the field is Nothing, a second pass would fail, which is why isLoggingOff is
            ' set next.
            usrGridEXActivities.Dispose()
            usrGridEXActivities = Nothing
            isLoggingOff = True
        End If
    End Sub


    ''' <summary>
    ''' Saves layouts and detaches handlers like the logoff path, and also detaches the date range
    ''' grid's SelectionChanged handler, but leaves the activity grid undisposed. Setting
    ''' isLoggingOff here also makes a later logoff event skip its work.
    ''' </summary>
    Private Sub HostApplicationUIClosing(ByVal sender As Object, ByVal e As System.EventArgs)
        If isLoggingOff = False Then
            Call SavePreferences()
            Call RemoveHandlersForHost()
            Call RemoveHandlersToolbar()
            Call RemoveHostAppplicationHandlers()
            RemoveHandler GridEXDateRange.SelectionChanged, AddressOf GridEXDateRange_SelectionChanged
            isLoggingOff = True
        End If
    End Sub


    ''' <summary>
    ''' Deferred refresh: when the host switches to the task view and NeedToRefreshTaskListPlus is
    ''' set, the flag is cleared before refreshing so each setting of the flag yields one refresh.
    ''' </summary>
    Private Sub HostApplication_CurrentViewChanged(ByVal Sender As Object, ByVal e As System.EventArgs)
        If Not HostApplication Is Nothing Then
            Dim sView As String = HostApplication.CurrentViewName
            Select Case sView
                Case "Act.UI.ITaskView"
                    If NeedToRefreshTaskListPlus Then
                        NeedToRefreshTaskListPlus = False
                        RefreshTaskListPlus()
                    End If
            End Select
        Else
            ' With no host application there is no view name to test, so the refresh runs
            ' unconditionally.
            RefreshTaskListPlus()
        End If
    End Sub

    ''' <summary>
    ''' Shows a confirmation naming the current layout file only when SavePreferences returns True;
    ''' a failed save shows nothing, its error having already been logged.
    ''' </summary>
    Private Sub SavePreferencesMessage(ByVal lDisplayMessge As Boolean)
        If SavePreferences() = True Then
            MessageBox.Show("The current column set named '" & PreferencesTLP.xmlFileNameCurrentLayout(Me.EntityViewMode) & "' has been saved.", "Gallanex.UI.Impact.TaskList.v5", System.Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
        End If
    End Sub

    ''' <summary>
    ''' Each Try block logs its own exception and lets the next block run. Later blocks use
    ''' PreferencesTLP and Preferences, so if creating either of them failed, those blocks fail too
    ''' and are logged.
    ''' </summary>
    Public Sub LoadPreferences()

        Try


            _EntityManagerProject = Nothing


            Dim sEntityManager As String = String.Empty
            ' Task list preferences are keyed by the Documents folder, the workgroup path, the
            ' current database and UniquePreferenceFolderName.
            PreferencesTLP = New Preferences_TaskList(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\\Gallanex Impact V5\Gallanex.Views.TaskList\" & sEntityManager, HostFramework.SupplementalFileManager.Workgroup.Path.ToString(), HostFramework.CurrentDatabase.ToString(), Me.UniquePreferenceFolderName)
            If Me.EntityViewMode = GallanexEnumorators.EntityViewMode.ProjectEntity Then
                ' Project entity views turn shared preferences off; every other view mode keeps
                ' the value the preferences object starts with.
                PreferencesTLP.SharedPreferences = False
            End If

        Catch ex As Exception


            LogError.Write(ex, "usrTaskListView:LoadPreferences:NewPreferences")
        End Try


        Try
            ' Toolkit-wide preferences, which also supply the activity-type XML file names and the
            ' modules table used below.
            Preferences = New Preferences_Impact(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\\Gallanex Impact V5\Gallanex.UI.Toolkit\", HostFramework.SupplementalFileManager.Workgroup.Path.ToString(), HostFramework.CurrentDatabase)
            Preferences.CurrentDatabaseName = HostFramework.CurrentDatabase
            AvailViewsDataTable = Preferences.LoadModulesDataSet(HostFramework)
        Catch ex As Exception
            LogError.Write(ex, "New:NewPreferencesDIT")
        End Try

        Try
            uiTaskListToolbarExtended.Visible = True
        Catch ex As Exception
            LogError.Write(ex, "New:SetToolbar")
        End Try

        Try

            odsTypesEditForms = LoadActivityTypesFromXML(HostFramework, Preferences.xmlFileNameCalendarTypesEditForm, False)

            odsTypesProjects = LoadActivityTypesFromXML(HostFramework, Preferences.xmlFileNameCalendarTypesProjects, False)

            PreferencesTLP.xmlFileNameTaskListsRules = PreferencesTLP.AppLookupFolder & "\" & HostFramework.CurrentDatabase & "\TaskListRules.xml"
            ' Ensures the per-database lookup folder exists before any lookup file below is read
            ' or written.
            If Gallanex.Common.Utilities.Computer.FolderExists(PreferencesTLP.AppLookupFolder & "\" & HostFramework.CurrentDatabase & "\") = False Then
                System.IO.Directory.CreateDirectory(PreferencesTLP.AppLookupFolder & "\" & HostFramework.CurrentDatabase & "\")
            End If

            PreferencesTLP.AppLayoutFolder = PreferencesTLP.PreferenceFolder & "\Column Layouts\" & HostFramework.CurrentDatabase & "\"

            ' On first use of a database, its layout folder is created and seeded with every
            ' .Layout file from the shared Column Layouts folder. For example,
            ' PreferenceFolder\Column Layouts\Sales.Layout is copied to PreferenceFolder\Column
            ' Layouts\<database>\Sales.Layout. The extension test is case-insensitive, and files
            ' already present are not overwritten.
            If Gallanex.Common.Utilities.Computer.FolderExists(PreferencesTLP.AppLayoutFolder) = False Then
                System.IO.Directory.CreateDirectory(PreferencesTLP.AppLayoutFolder)
                Dim diCopy As New System.IO.DirectoryInfo(PreferencesTLP.PreferenceFolder & "\Column Layouts\")
                Dim fiCopy As System.IO.FileInfo
                Dim rgFiles() As System.IO.FileInfo = diCopy.GetFiles()
                For Each fiCopy In rgFiles
                    If fiCopy.Extension.ToUpper = ".LAYOUT" Then
                        If IO.File.Exists(PreferencesTLP.AppLayoutFolder & fiCopy.Name) = False Then
                            IO.File.Copy(PreferencesTLP.PreferenceFolder & "\Column Layouts\" & fiCopy.Name, PreferencesTLP.AppLayoutFolder & fiCopy.Name, True)
                        End If
                    End If
                Next
            End If


            ' If the base layout file is missing, the base layout is built on the grid, and then
            ' the base and current layouts are loaded into it.
            If System.IO.File.Exists(PreferencesTLP.AppLayoutFolder & "BaseLayout.Layout") = False Then
                Call CreateBaseLayout(usrGridEXActivities.GridExActivities)
                GridExLoadLayouts(PreferencesTLP.AppLayoutFolder & PreferencesTLP.xmlFileNameBaseLayout, "", usrGridEXActivities.GridExActivities, Me.HostFramework, "", Gallanex.Common.Classes.ACTData.ACTTableName.ACTUALACTIVITY, EntityManagerProject)
                GridExLoadLayouts(PreferencesTLP.AppLayoutFolder & PreferencesTLP.xmlFileNameCurrentLayout(Me.EntityViewMode.ToString), "", usrGridEXActivities.GridExActivities, Me.HostFramework, "", Gallanex.Common.Classes.ACTData.ACTTableName.ACTUALACTIVITY, EntityManagerProject)
            End If
            ' Same check for the contacts base layout, which is built on the grid and then loaded.
            If System.IO.File.Exists(PreferencesTLP.AppLayoutFolder & "BaseLayoutContacts.Layout") = False Then
                Call CreateBaseLayoutContacts(usrGridEXActivities.GridExActivities)
                GridExLoadLayouts(PreferencesTLP.AppLayoutFolder & PreferencesTLP.xmlFileNameBaseLayoutContacts, "", usrGridEXActivities.GridExActivities, Me.HostFramework, "", Gallanex.Common.Classes.ACTData.ACTTableName.ACTUALACTIVITY, EntityManagerProject)
                GridExLoadLayouts(PreferencesTLP.AppLayoutFolder & PreferencesTLP.xmlFileNameBaseLayoutContacts, "", usrGridEXActivities.GridExActivities, Me.HostFramework, "", Gallanex.Common.Classes.ACTData.ACTTableName.ACTUALACTIVITY, EntityManagerProject)
            End If
            ' The stored CurrentLayout preference names the layout file for this view mode. It is
            ' loaded after the base layouts, so it is the last one applied.
            PreferencesTLP.xmlFileNameCurrentLayout(Me.EntityViewMode.ToString) = PreferencesTLP.GetValue("CurrentLayout")
            GridExLoadLayouts(PreferencesTLP.AppLayoutFolder & PreferencesTLP.xmlFileNameCurrentLayout(Me.EntityViewMode.ToString), "", usrGridEXActivities.GridExActivities, Me.HostFramework, "", Gallanex.Common.Classes.ACTData.ACTTableName.ACTUALACTIVITY, EntityManagerProject)

            ' Per-database lookup file paths for the task and calendar selectors and for the
            ' activity ID file.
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

            ' The change handler is detached while the list is rebuilt, so clearing and selecting
            ' items here neither writes the preference back nor triggers a refresh. It is
            ' reattached after selection.
            RemoveHandler cboFilterDateRange.SelectedIndexChanged, AddressOf cboFilterDateRange_SelectedIndexChanged
            cboFilterDateRange.Items.Clear()
            cboFilterDateRange.DisplayMember = "Name"
            cboFilterDateRange.Items.Add(New ObjectNamed("START_DATE_TIME", "Activity Date"))
            cboFilterDateRange.Items.Add(New ObjectNamed("END_DATE_TIME", "Activity End Date"))
            cboFilterDateRange.Items.Add(New ObjectNamed("CREATE_DATE", "Created Date"))
            cboFilterDateRange.Items.Add(New ObjectNamed("EDIT_DATE", "Edit Date"))
            ' An empty stored date field defaults to START_DATE_TIME (Activity Date).
            If PreferencesTLP.GetValue("Activity.Filter.CurrentDateField") = String.Empty Then
                PreferencesTLP.SetValue("Activity.Filter.CurrentDateField", "START_DATE_TIME")
            End If
            Dim sCurrentFilter As String = PreferencesTLP.GetValue("Activity.Filter.CurrentDateField")
            ' Matches the stored field name case-insensitively against each item's Value; for
            ' example, a stored "edit_date" selects Edit Date.
            For Each onSelected As ObjectNamed In cboFilterDateRange.Items
                If CType(onSelected.Value, String).ToUpper = sCurrentFilter.ToUpper Then
                    cboFilterDateRange.SelectedItem = onSelected
                    Exit For
                End If
            Next
            ' A stored value that matches no item falls back to the Created Date entry, found by
            ' its display text.
            If cboFilterDateRange.SelectedItem Is Nothing Then
                For Each onSelected As ObjectNamed In cboFilterDateRange.Items
                    If onSelected.Text.ToString.ToUpper = "Created Date".ToUpper Then
                        cboFilterDateRange.SelectedItem = onSelected
                        Exit For
                    End If
                Next
            End If
            ' Final fallback: the first item is selected if nothing is selected yet and the list
            ' is not empty.
            If cboFilterDateRange.SelectedIndex = -1 Then
                If cboFilterDateRange.Items.Count Then
                    cboFilterDateRange.SelectedIndex = 0
                End If
            End If


            AddHandler cboFilterDateRange.SelectedIndexChanged, AddressOf cboFilterDateRange_SelectedIndexChanged
            AddHandlersToolbar()

            ' When the grid's root table already has a filter applied, the query panel UI is
            ' updated with False.
            If usrGridEXActivities.GridExActivities.RootTable.FilterApplied Is Nothing = False Then
                UpdateQueryPanelUI(False)
            End If


        Catch ex As Exception

            LogError.Write(ex, "TaskListPlus:UpdateActivityComplete:AddMenus")
        End Try

    End Sub

    ''' <summary>
    ''' Public entry point that returns the result of the private parameterless save.
    ''' </summary>
    Public Function SavePreferences(ByVal isClosing As Boolean) As Boolean
        Return SavePreferences()
    End Function

    ''' <summary>
    ''' Saves the panel layout and the current grid layout, each keyed by EntityViewMode so
    ''' every view mode keeps its own. Any exception is logged and returns False.
    ''' </summary>
    Private Function SavePreferences() As Boolean
        Try


            ' The panel layout is saved first; if that throws, the grid layout save is skipped and
            ' False is returned.
            Call PanelSaveLayouts(PreferencesTLP.xmlFileNamePanelLayout(Me.EntityViewMode.ToString), UiPanelManager1)
            Call GridExSaveLayouts(PreferencesTLP.AppLayoutFolder & PreferencesTLP.xmlFileNameCurrentLayout(Me.EntityViewMode.ToString), usrGridEXActivities.GridExActivities)

            Return True
        Catch ex As Exception
            LogError.Write(ex, "usrTaskListView:SavePreferences")
            Return False
        End Try
    End Function

    Private Sub cboFilterDateRange_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)

        Try
            ' Stores the chosen field's Value so that LoadPreferences reselects it next time. A
            ' Nothing selection throws here and is logged below, which skips the refresh.
            PreferencesTLP.SetValue("Activity.Filter.CurrentDateField", CType(cboFilterDateRange.SelectedItem, ObjectNamed).Value.ToString())

            ' Index 0 (Activity Date) keeps the date range grid white; any other field tints it
            ' light yellow, RGB 255, 255, 192.
            If cboFilterDateRange.SelectedIndex <> 0 Then
                GridEXDateRange.RowFormatStyle.BackColor = Color.FromArgb(&HFF, &HFF, &HC0)
                GridEXDateRange.BackColor = Color.FromArgb(&HFF, &HFF, &HC0)
            Else
                GridEXDateRange.RowFormatStyle.BackColor = Color.White
                GridEXDateRange.BackColor = Color.White
            End If
            ' Reloads the grid for the new date field, but only while the control is visible.
            RefreshTaskList()
        Catch ex As Exception
            LogError.Write(ex, "cboFilterDateRange_SelectedIndexChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Handler for the host's current contact, company, group and opportunity changes; while the
    ''' control is hidden, the refresh is skipped.
    ''' </summary>
    Private Sub RefreshTaskListDetailsView(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Me.Visible = True Then
            RefreshTaskList()
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Visibility-gated refresh, used by the date field selector, the record-change handler and the
    ''' host Refresh command.
    ''' </summary>
    Public Sub RefreshTaskList()

        If Me.Visible = True Then
            RefreshTaskListGridEx()
        End If

    End Sub

    ''' <summary>
    ''' Refreshes regardless of visibility, unlike RefreshTaskList.
    ''' </summary>
    Public Sub RefreshTaskListOnly()
        RefreshTaskListGridEx()
    End Sub

    ''' <summary>
    ''' Binds the selectors for the first load, then refreshes through the MasterSwitch gate.
    ''' </summary>
    Public Sub RefreshFirstTime()
        BindSelectorsFirstTime()
        Call RefreshTaskListPlus()
    End Sub

    Friend Sub RefreshTaskListPlus()

        ' Refreshes only when the MasterSwitch preference is exactly "TRUE". The comparison is
        ' case-sensitive, so a stored "True" or an empty value leaves the grid unrefreshed.
        If PreferencesTLP.GetValue("MasterSwitch") = "TRUE" Then
            RefreshTaskListGridEx()
        End If

    End Sub

End Class
