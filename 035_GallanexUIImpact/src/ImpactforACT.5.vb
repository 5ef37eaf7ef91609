' Adds menu and toolbar command handlers to the host CRM plugin class. They create new activities,
' drive the contact list grid, open modal forms (schema definition, about, import, parent-child,
' printing) and push changed preferences back into the UI. Most handlers work on plugin view
' controls and preference objects kept in fields, and these may still be Nothing, so each use is
' guarded. Forms that can save preferences have PreferencesSaved attached while they are open and
' detached afterwards. PreferencesSaved reloads the plugin's own preferences first and then passes
' them to every view that exists.
Imports System.Drawing.Imaging

Imports Infragistics
Imports Infragistics.Win
Imports Infragistics.Win.FormattedLinkLabel
Imports Infragistics.Win.UltraWinDock
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinTabbedMdi


Imports Act.Framework
Imports Act.Framework.Companies
Imports Act.Framework.Activities
Imports Act.Framework.Contacts
Imports Act.Framework.Groups
Imports Act.Framework.CustomEntities
Imports Act.Framework.Opportunities

Imports Act.UI
Imports Act.UI.Core
Imports Act.UI.Views
Imports Act.UI.Menus
Imports Act.UI.Activities

Imports Gallanex.Common.DocEngine
Imports Gallanex.Common.Hook
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Classes.ACTDataSet
Imports Gallanex.Common.Views
Imports Gallanex.Common.Toolkit
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.ImportEngine
Imports Gallanex.Common.WebService
Imports Janus.Windows.UI.Dock
Imports Janus.Windows.UI.CommandBars
Imports Janus.Windows.UI.StatusBar
Imports Janus.Windows.UI.Tab
Imports Janus.Windows.Ribbon
Imports DevExpress
Partial Public Class ImpactforACT

    Implements IPlugin
    'The plugin mode tell the plugin what it should do based on the environment it is running in.
    Private Const PluginMode As GallanexEnumorators.PluginMode = GallanexEnumorators.PluginMode.Impact
    'The host application for this plugin


    'Variable to store a reference to ACT! 

    'Availablieews datatable contains the list of views

    Private usrViewReports As usrViewReports

    ''' <summary>
    ''' List views hosted by the plugin. Each one stays Nothing until its view is created, so every
    ''' handler below checks it before use.
    ''' </summary>
    Private usrViewContactList As usrViewGeneric
    Private usrViewGroupList As usrViewGeneric
    Private usrViewCompanyList As usrViewGeneric
    Private UsrViewTaskList As usrViewGeneric
    Private UsrViewOpportunityList As usrViewGeneric
    ''' <summary>
    ''' Per-view preference sets. They are passed to the About form and the print dialogs. The
    ''' calendar set's "MasterSwitch" value decides whether the activity commands create the plugin
    ''' calendar.
    ''' </summary>
    Private PreferencesCalendar As Preferences_Calendar
    Private PreferencesTaskList As Preferences_TaskList
    Private PreferencesOpportunityList As Preferences_View
    Private PreferencesContactList As Preferences_View
    Private PreferencesGroupList As Preferences_View
    Private PreferencesCompanyList As Preferences_View
    Private PreferencesMemory As Preferences_Memory
    Private PreferencesReportRuntime As Preferences_View

    ''' <summary>
    ''' Shared by all instances of the class and passed as-is to the About form.
    ''' </summary>
    Friend Shared AssemblyInfo As AssemblyInfoEx

#Region "SubForm calendar"

    ''' <summary>
    ''' Creates a new activity of the host's activity type at index 1. It follows the same pattern
    ''' as mnuCall_Click and mnuToDO_Click: the plugin's own editor is used when the plugin calendar
    ''' exists, and the host's scheduling dialog is used otherwise or when the edit style resolves
    ''' to Modal.
    ''' </summary>
    Public Sub mnuMeeting_Click(ByVal CommandID As String)
        Try
            Cursor.Current = Cursors.WaitCursor

            ' Looks up the entity managers for the extended-activity and relation custom
            ' sub-entities. They are only used on the non-modal path, where NewActivity receives
            ' them.
            Dim colManagerExtendedActivity As CustomSubEntityManager(Of CustomSubEntityGallanex)
            colManagerExtendedActivity = CustomSubEntity.GetEntityManager(HostFramework, ACTData.GALLANEX_EXTENDED_ACTIVITY)
            Dim colManagerRelations As CustomSubEntityManager(Of CustomSubEntityGallanex)
            colManagerRelations = CustomSubEntity.GetEntityManager(HostFramework, ACTData.GALLANEX_RELATION_ENTITY_NAME)

            ' Creates the plugin calendar on demand, but only when the calendar preferences hold
            ' exactly "TRUE" for MasterSwitch. The comparison is case-sensitive, so "True" does
            ' not create it.
            If Me.UsrViewCalendar Is Nothing Then
                Dim CalendarView As String = Preferences.GetValue(Preferences.CurrentDatabaseName & ".MasterSwitch." & "Act.UI.ICalendarView").ToString.ToUpper
                CalendarView = PreferencesCalendar.GetValue("MasterSwitch")
                If CalendarView = "TRUE" Then
                    CreateCustomViewCalendarView(True)
                End If
            End If

            If Not Me.UsrViewCalendar Is Nothing Then
                Dim eEditStyle As EditStyle
                Dim dsTypes As DataSet = Nothing
                ' Reads the activity-type table from the edit-form XML preferences. The edit style
                ' is then looked up by the name of the type being created.
                dsTypes = LoadActivityTypesFromXML(HostFramework, Preferences.xmlFileNameCalendarTypesEditForm, False)
                eEditStyle = GetEditStyle(dsTypes, HostFramework.Activities.GetActivityType(1).Name)
                ' Both license view modes force FloatWithDocking, whatever the XML says for this
                ' type.
                If UsrViewCalendar.EntityViewMode = EntityViewMode.CalendarPlusLicense Or UsrViewCalendar.EntityViewMode = EntityViewMode.TaskListPlusLicense Then
                    eEditStyle = EditStyle.FloatWithDocking
                End If
                ' Holding Ctrl and Alt forces Modal. This check runs after the license override
                ' and so wins over it: CalendarPlusLicense together with Ctrl+Alt ends up Modal
                ' and goes to the host dialog.
                If My.Computer.Keyboard.CtrlKeyDown = True And My.Computer.Keyboard.AltKeyDown = True Then
                    eEditStyle = EditStyle.Modal
                End If
                ' Modal means the host's own scheduler. Selected contacts are passed only when the
                ' contact list view exists and is the host's current view; otherwise the host
                ' decides the attendees.
                If eEditStyle = EditStyle.Modal Then
                    If Not Me.usrViewContactList Is Nothing And HostApplication.CurrentViewName = "Act.UI.IContactListView" Then
                        Dim mylist As ContactList = usrViewContactList.GetContactListSelected(True)
                        HostApplication.UIActivityManager.ScheduleNewActivity(HostFramework.Activities.GetActivityType(1), mylist)
                    Else
                        HostApplication.UIActivityManager.ScheduleNewActivity(HostFramework.Activities.GetActivityType(1))
                    End If
                Else
                    ' On the plugin editor path the selected contacts are used whenever the
                    ' contact list view exists, even if another view is current. This case runs in
                    ' coordinator data mode.
                    If Not usrViewContactList Is Nothing Then
                        Dim mylist As ContactList = usrViewContactList.GetContactListSelected(True)
                        NewActivity(HostApplication, HostFramework, EntityDataMode.aCoordinator, HostFramework.Activities.GetActivityType(1), eEditStyle, _
                                colManagerExtendedActivity, colManagerRelations, mylist)

                    Else
                        ' Without a contact list view the new activity is tied to the host's
                        ' current contact and uses the calendar's own data mode.
                        NewActivity(HostApplication, HostFramework, Me.UsrViewCalendar.EntityDataMode, HostFramework.Activities.GetActivityType(1), _
                                           HostApplication.ApplicationState.CurrentContact, "", eEditStyle, colManagerExtendedActivity, colManagerRelations)

                    End If

                End If
            Else
                'Then we shouldall do evaything as normal
                If Not Me.usrViewContactList Is Nothing And HostApplication.CurrentViewName = "Act.UI.IContactListView" Then
                    Dim mylist As ContactList = usrViewContactList.GetContactListSelected(True)
                    HostApplication.UIActivityManager.ScheduleNewActivity(HostFramework.Activities.GetActivityType(1), mylist)
                Else
                    HostApplication.UIActivityManager.ScheduleNewActivity(HostFramework.Activities.GetActivityType(1))
                End If

            End If
            'Refresh me
            If Not UsrViewTaskList Is Nothing AndAlso Not UsrViewCalendar Is Nothing Then UsrViewCalendar.RefreshTaskList(True)
            ' After any path, the task list view (if it exists) is refreshed so the new activity
            ' shows. Before that, the calendar's task list is refreshed, provided both views
            ' exist.
            If Not UsrViewTaskList Is Nothing Then UsrViewTaskList.RefreshList(False)

        Catch ex As Exception
            ' Errors are logged under the method name and not rethrown, so a failed command only
            ' leaves a log entry.
            LogError.Write(ex, "mnuMeeting_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as mnuMeeting_Click for the activity type at index 0. The difference is that the
    ''' plugin editor path is chosen when both entity managers were found, not when the calendar
    ''' exists.
    ''' </summary>
    Public Sub mnuCall_Click(ByVal CommandID As String)
        Try
            Cursor.Current = Cursors.WaitCursor
            Dim colManagerExtendedActivity As CustomSubEntityManager(Of CustomSubEntityGallanex)
            colManagerExtendedActivity = CustomSubEntity.GetEntityManager(HostFramework, ACTData.GALLANEX_EXTENDED_ACTIVITY)
            Dim colManagerRelations As CustomSubEntityManager(Of CustomSubEntityGallanex)
            colManagerRelations = CustomSubEntity.GetEntityManager(HostFramework, ACTData.GALLANEX_RELATION_ENTITY_NAME)

            If Me.UsrViewCalendar Is Nothing Then
                Dim CalendarView As String = Preferences.GetValue(Preferences.CurrentDatabaseName & ".MasterSwitch." & "Act.UI.ICalendarView").ToString.ToUpper
                CalendarView = PreferencesCalendar.GetValue("MasterSwitch")
                If CalendarView = "TRUE" Then
                    CreateCustomViewCalendarView(True)
                End If

            End If


            ' The plugin calendar may still be Nothing on this branch. For that reason the license
            ' check below tests it first, and the fallback NewActivity call uses coordinator mode
            ' instead of reading the calendar's data mode.
            If Not colManagerExtendedActivity Is Nothing And Not colManagerRelations Is Nothing Then
                Dim eEditStyle As EditStyle
                Dim dsTypes As DataSet = Nothing
                dsTypes = LoadActivityTypesFromXML(HostFramework, Preferences.xmlFileNameCalendarTypesEditForm, False)
                ' Activity type index 0 is used consistently for the style lookup and for every
                ' scheduling call in this method.
                eEditStyle = GetEditStyle(dsTypes, HostFramework.Activities.GetActivityType(0).Name)
                If Not UsrViewCalendar Is Nothing Then
                    If UsrViewCalendar.EntityViewMode = EntityViewMode.CalendarPlusLicense Or UsrViewCalendar.EntityViewMode = EntityViewMode.TaskListPlusLicense Then
                        eEditStyle = EditStyle.FloatWithDocking
                    End If
                End If

                ' Boolean And of both key states. It is true only when Ctrl and Alt are held
                ' together, which gives the same override as in the other activity commands.
                If (My.Computer.Keyboard.CtrlKeyDown And My.Computer.Keyboard.AltKeyDown) = True Then
                    eEditStyle = EditStyle.Modal
                End If

                If eEditStyle = EditStyle.Modal Then
                    If Not Me.usrViewContactList Is Nothing And HostApplication.CurrentViewName = "Act.UI.IContactListView" Then
                        Dim mylist As ContactList = usrViewContactList.GetContactListSelected(True)
                        HostApplication.UIActivityManager.ScheduleNewActivity(HostFramework.Activities.GetActivityType(0), mylist)
                    Else

                        HostApplication.UIActivityManager.ScheduleNewActivity(HostFramework.Activities.GetActivityType(0))
                    End If

                Else
                    If Not usrViewContactList Is Nothing Then
                        Dim mylist As ContactList = usrViewContactList.GetContactListSelected(True)
                        NewActivity(HostApplication, HostFramework, EntityDataMode.aCoordinator, HostFramework.Activities.GetActivityType(0), eEditStyle, _
                                                   colManagerExtendedActivity, colManagerRelations, mylist)

                    Else
                        ' Ties the activity to the current contact in coordinator mode, because
                        ' UsrViewCalendar is not guaranteed to exist here.
                        NewActivity(HostApplication, HostFramework, EntityDataMode.aCoordinator, HostFramework.Activities.GetActivityType(0), _
                                                    HostApplication.ApplicationState.CurrentContact, "", eEditStyle, colManagerExtendedActivity, colManagerRelations)


                    End If
                End If
            Else
                ' Reached only when an entity manager lookup returned Nothing. Scheduling falls
                ' back entirely to the host dialog.
                If Not Me.usrViewContactList Is Nothing And HostApplication.CurrentViewName = "Act.UI.IContactListView" Then
                    Dim mylist As ContactList = usrViewContactList.GetContactListSelected(True)
                    HostApplication.UIActivityManager.ScheduleNewActivity(HostFramework.Activities.GetActivityType(0), mylist)
                Else
                    HostApplication.UIActivityManager.ScheduleNewActivity(HostFramework.Activities.GetActivityType(0))
                End If


            End If

            'Refresh me
            If Not UsrViewTaskList Is Nothing AndAlso Not UsrViewCalendar Is Nothing Then UsrViewCalendar.RefreshTaskList(True)
            ' Refreshes the task list view so the new activity appears, as the other activity
            ' commands do.
            If Not UsrViewTaskList Is Nothing Then UsrViewTaskList.RefreshList(False)
        Catch ex As Exception
            LogError.Write(ex, "mnuCall_Click")
        End Try
    End Sub


    ''' <summary>
    ''' Same flow as mnuMeeting_Click for the activity type at index 2, with the plugin editor used
    ''' only when the calendar view exists.
    ''' </summary>
    Public Sub mnuToDO_Click(ByVal CommandID As String)

        Try
            Cursor.Current = Cursors.WaitCursor
            Dim colManagerExtendedActivity As CustomSubEntityManager(Of CustomSubEntityGallanex)
            colManagerExtendedActivity = CustomSubEntity.GetEntityManager(HostFramework, ACTData.GALLANEX_EXTENDED_ACTIVITY)
            Dim colManagerRelations As CustomSubEntityManager(Of CustomSubEntityGallanex)
            colManagerRelations = CustomSubEntity.GetEntityManager(HostFramework, ACTData.GALLANEX_RELATION_ENTITY_NAME)
            ' Creates the calendar on demand from the calendar MasterSwitch preference, exactly as
            ' the meeting command does.
            If Me.UsrViewCalendar Is Nothing Then

                Dim CalendarView As String = Preferences.GetValue(Preferences.CurrentDatabaseName & ".MasterSwitch." & "Act.UI.ICalendarView").ToString.ToUpper

                CalendarView = PreferencesCalendar.GetValue("MasterSwitch")
                If CalendarView = "TRUE" Then
                    CreateCustomViewCalendarView(True)
                End If


            End If

            If Not Me.UsrViewCalendar Is Nothing Then
                Dim eEditStyle As EditStyle
                Dim dsTypes As DataSet = Nothing
                dsTypes = LoadActivityTypesFromXML(HostFramework, Preferences.xmlFileNameCalendarTypesEditForm, False)
                ' The edit style comes from the XML entry named after activity type index 2, so
                ' each activity type can have its own style.
                eEditStyle = GetEditStyle(dsTypes, HostFramework.Activities.GetActivityType(2).Name)
                If UsrViewCalendar.EntityViewMode = EntityViewMode.CalendarPlusLicense Or UsrViewCalendar.EntityViewMode = EntityViewMode.TaskListPlusLicense Then
                    eEditStyle = EditStyle.FloatWithDocking
                End If

                ' Ctrl+Alt overrides both the XML style and the license override and forces the
                ' host's modal dialog.
                If (My.Computer.Keyboard.CtrlKeyDown And My.Computer.Keyboard.AltKeyDown) = True Then
                    eEditStyle = EditStyle.Modal
                End If


                If eEditStyle = EditStyle.Modal Then
                    If Not Me.usrViewContactList Is Nothing And HostApplication.CurrentViewName = "Act.UI.IContactListView" Then
                        Dim mylist As ContactList = usrViewContactList.GetContactListSelected(True)
                        HostApplication.UIActivityManager.ScheduleNewActivity(HostFramework.Activities.GetActivityType(2), mylist)
                    Else
                        HostApplication.UIActivityManager.ScheduleNewActivity(HostFramework.Activities.GetActivityType(2))
                    End If

                Else
                    ' The plugin editor gets the selected contacts from the list view whenever
                    ' that view exists.
                    If Not usrViewContactList Is Nothing Then

                        Dim mylist As ContactList = usrViewContactList.GetContactListSelected(True)
                        NewActivity(HostApplication, HostFramework, EntityDataMode.aCoordinator, HostFramework.Activities.GetActivityType(2), eEditStyle, _
                                colManagerExtendedActivity, colManagerRelations, mylist)


                    Else
                        ' The calendar's data mode is safe to read here, because this branch runs
                        ' only when UsrViewCalendar exists.
                        NewActivity(HostApplication, HostFramework, Me.UsrViewCalendar.EntityDataMode, HostFramework.Activities.GetActivityType(2), _
                                         HostApplication.ApplicationState.CurrentContact, "", eEditStyle, colManagerExtendedActivity, colManagerRelations)

                    End If
                End If
            Else
                ' Then we should do evaything as normal
                If Not Me.usrViewContactList Is Nothing And HostApplication.CurrentViewName = "Act.UI.IContactListView" Then
                    Dim mylist As ContactList = usrViewContactList.GetContactListSelected(True)
                    HostApplication.UIActivityManager.ScheduleNewActivity(HostFramework.Activities.GetActivityType(2), mylist)
                Else
                    HostApplication.UIActivityManager.ScheduleNewActivity(HostFramework.Activities.GetActivityType(2))
                End If
            End If
            'Refresh me
            If Not UsrViewTaskList Is Nothing AndAlso Not UsrViewCalendar Is Nothing Then UsrViewCalendar.RefreshTaskList(True)
            ' Refreshes the task list view after the activity is created.
            If Not UsrViewTaskList Is Nothing Then UsrViewTaskList.RefreshList(False)
        Catch ex As Exception
            LogError.Write(ex, "mnuToDO_Click")
        End Try
    End Sub


#End Region

#Region "Contact List"

    ''' <summary>
    ''' Toolbar handlers for the contact list grid. Each one does nothing until the contact list
    ''' view has been created.
    ''' </summary>
    Public Sub tbACTContactListMoveFirst_Click(ByVal CommandBarControl As Object, ByVal e As System.EventArgs)
        If Not usrViewContactList Is Nothing Then usrViewContactList.MoveFirst()
    End Sub


    Public Sub tbACTContactListMoveFoward_Click(ByVal CommandBarControl As Object, ByVal e As System.EventArgs)
        If Not usrViewContactList Is Nothing Then usrViewContactList.MoveNext()
    End Sub


    Public Sub tbACTContactListMovePrevious_Click(ByVal CommandBarControl As Object, ByVal e As System.EventArgs)
        If Not usrViewContactList Is Nothing Then usrViewContactList.MoveBack()
    End Sub

    Public Sub tbACTContactListMoveLast_Click(ByVal CommandBarControl As Object, ByVal e As System.EventArgs)
        If Not usrViewContactList Is Nothing Then usrViewContactList.MoveLast()
    End Sub

    ''' <summary>
    ''' Opens the grid's column customization on the contact list view.
    ''' </summary>
    Public Sub ttbACTContactListCustomizeColumns_Click(ByVal CommandBarControl As Object, ByVal e As System.EventArgs)
        If Not usrViewContactList Is Nothing Then usrViewContactList.CustomizeColumns(True)
    End Sub

    ''' <summary>
    ''' Exports the contact list grid through the view's own export routine.
    ''' </summary>
    Public Sub tbACTContactListExportToExcel_Click(ByVal CommandBarControl As Object, ByVal e As System.EventArgs)
        If Not usrViewContactList Is Nothing Then usrViewContactList.ExportToExcel()
    End Sub

    ''' <summary>
    ''' Sends the contact list grid to the view's print routine.
    ''' </summary>
    Public Sub tbACTContactListQuickPrint_Click(ByVal CommandBarControl As Object, ByVal e As System.EventArgs)
        If Not usrViewContactList Is Nothing Then usrViewContactList.PrintGird()
    End Sub
#End Region

#Region "VisualStyle Manager"
    Private Sub SetVisualStyleManager()
        Try

        Catch ex As Exception
            LogError.Write(ex, "SetVisualStyleManager")
        End Try

    End Sub

#End Region

#Region " R9 Preparation"

    ''' <summary>
    ''' Opens the custom table and field definition form. It refuses in Analytics mode, because that
    ''' mode may not change custom tables.
    ''' </summary>
    Public Sub openDefineTablesandFields(ByVal Text As String)
        Try
            If ApplicationMode = ApplicationMode.Analytics Then
                MessageBox.Show("Impact Suite does not have access to modify custom tables.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
            Try
                Dim Switch As String
                ' When the general MasterSwitch is on, the schema update runs first so the form
                ' sees current tables. Its own Try ensures a failed update is logged under a
                ' separate tag and does not stop the form from opening.
                Switch = Me.Preferences.GetValue("MasterSwitch").ToString.ToUpper
                If Switch = "TRUE" Then
                    Gallanex.Common.Classes.DataSchema.UpdateSchema(HostFramework, True)
                End If
            Catch ex As Exception
                LogError.Write(ex, "openDefineTablesandFields:UpdateSchema")
            End Try

            'Remove current hook if any
            RemovehandlersToolkit()
            ' Attached only while the form is open, so a save inside it reloads preferences
            ' through PreferencesSaved. It is detached afterwards, because this is a shared event
            ' and repeated openings would otherwise stack handlers.
            AddHandler Gallanex.Common.Classes.frmEntityDefine.EntityDefineSaved, AddressOf Me.PreferencesSaved

            'Launch form
            CustomSubEntity.OpenDefineEntityGallanex(HostApplication, HostFramework, Nothing, Nothing, Nothing, Preferences)
            ' The toolkit handlers removed before the form opened are reattached after this, so
            ' they are not active while definitions are being edited.
            RemoveHandler Gallanex.Common.Classes.frmEntityDefine.EntityDefineSaved, AddressOf Me.PreferencesSaved

            'Now reconnect
            AddhandlersToolkit()
        Catch ex As Exception
            LogError.Write(ex, "openDefineTablesandFields")
        End Try
    End Sub

#End Region

    Friend Sub OpenMathByExample(ByVal sText As String)

    End Sub

    ''' <summary>
    ''' Moves focus to the lookup box on the plugin navigation bar and highlights it, so the user
    ''' can type a search straight away.
    ''' </summary>
    Friend Sub OpenFind(ByVal Text As String)

        'Return the focus to the search and select background color
        Me.NavBarGallanex.cboLookupText.Focus()
        Me.NavBarGallanex.cboLookupText.BackColor = Color.LightGreen

    End Sub

#Region "About"

    ''' <summary>
    ''' The menu entry point ignores the command text and always opens the About form on its About
    ''' tab.
    ''' </summary>
    Friend Sub OpenAbout(ByVal command As String)
        OpenAbout(frmAboutImpact.TabPageIndex.AboutImpact)
    End Sub

    ''' <summary>
    ''' Opens the About form on the requested tab and passes it every preference set, so settings
    ''' made there can be saved.
    ''' </summary>
    Friend Sub OpenAbout(ByVal SelectedTabIndex As frmAboutImpact.TabPageIndex)
        Try
            ' The navigation bar group visibility is saved first, so the form sees the current
            ' layout.
            SavePreferences()
            ' While the form is open, any preference save it raises runs PreferencesSaved and
            ' updates the live views.
            AddHandler frmAboutImpact.PreferencesSaved, AddressOf Me.PreferencesSaved
            Dim fAbout As New frmAboutImpact(HostApplication, HostFramework, AvailViewsDataTable, AssemblyInfo, ProductMode, ApplicationMode, PluginMode, String.Empty, SelectedTabIndex, _
                                             Preferences, PreferencesContactList, PreferencesGroupList, PreferencesCompanyList, PreferencesCalendar, PreferencesTaskList, PreferencesOpportunityList, PreferencesReportRuntime, PreferencesMemory)
            fAbout.ShowDialog(HostApplication)
            ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here
            ' before the handler is detached.
            fAbout.Dispose()
            RemoveHandler frmAboutImpact.PreferencesSaved, AddressOf Me.PreferencesSaved
        Catch ex As Exception
            LogError.Write(ex, "DisplayAbout")
        End Try
    End Sub

#End Region

#Region "Opening User Interfaces"

    ''' <summary>
    ''' Shows the parent-child form modally and then refreshes all custom views, so any relationship
    ''' changes made there become visible.
    ''' </summary>
    Friend Sub Openparentchild(ByVal Text As String)
        Try

            Dim fParent_Child As New frmParentChild(HostApplication, HostFramework)
            fParent_Child.ShowDialog(HostApplication)


            'We should add something so we can refresh the views 
            Me.RefreshAllViewCustom()
        Catch ex As Exception
            LogError.Write(ex, "Openparentchild")
        End Try
    End Sub

    ''' <summary>
    ''' Runs the importer modally, disposes it and then refreshes all custom views so the imported
    ''' records appear.
    ''' </summary>
    Friend Sub OpenImport(ByVal Text As String)
        Try


            Dim frm As New frmImporter(HostFramework, Preferences)
            frm.ShowDialog(HostApplication)
            frm.Dispose()
            Me.RefreshAllViewCustom()

        Catch ex As Exception
            LogError.Write(ex, "OpenImport")
        End Try

    End Sub

#End Region

#Region "OpenDialogPrint"

    ''' <summary>
    ''' Prints the host's current contact. The print dialog constructor takes one positional slot
    ''' per entity kind; here only the contact slot is filled and the other entity slots are
    ''' Nothing.
    ''' </summary>
    Private Sub OpenDialogPrintContact(ByVal sText As String)
        Try

            Dim DialogPrint As New frmDialogPrintEntity(HostApplication, HostFramework, EntityViewMode.OneAndOnly, EntityTabMode.NoTab, ACTTableName.ContactTable, String.Empty, Nothing, Nothing, _
                                                Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, HostApplication.ApplicationState.CurrentContact, Nothing, Nothing, Preferences, PreferencesContactList, 0, 1, 1)
            DialogPrint.ShowDialog()

        Catch ex As Exception
            LogError.Write(ex, "OpenDialogPrintContact")
        End Try

    End Sub

    ''' <summary>
    ''' Same dialog as the contact print, with the current company placed in the company slot and
    ''' the company list preferences.
    ''' </summary>
    Private Sub OpenDialogPrintCompany(ByVal sText As String)
        Try
            Dim DialogPrint As New frmDialogPrintEntity(HostApplication, HostFramework, EntityViewMode.OneAndOnly, EntityTabMode.NoTab, ACTTableName.CompanyTable, String.Empty, Nothing, Nothing, _
                                               Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, HostApplication.ApplicationState.CurrentCompany, Nothing, Preferences, PreferencesCompanyList, 0, 1, 1)
            DialogPrint.ShowDialog()

        Catch ex As Exception
            LogError.Write(ex, "OpenDialogPrintCompany")
        End Try

    End Sub

    ''' <summary>
    ''' Same dialog with the current group in the group slot and the group list preferences.
    ''' </summary>
    Private Sub OpenDialogPrintGroup(ByVal sText As String)
        Try

            Dim DialogPrint As New frmDialogPrintEntity(HostApplication, HostFramework, EntityViewMode.OneAndOnly, EntityTabMode.NoTab, ACTTableName.GroupTable, String.Empty, Nothing, Nothing, _
                                                 Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, HostApplication.ApplicationState.CurrentGroup, Preferences, PreferencesGroupList, 0, 1, 1)
            DialogPrint.ShowDialog()

        Catch ex As Exception
            LogError.Write(ex, "OpenDialogPrintGroup")
        End Try

    End Sub

    ''' <summary>
    ''' Prints the current opportunity through the document engine instead of the entity print
    ''' dialog.
    ''' </summary>
    Private Sub OpenDialogPrintOpportunity(ByVal sText As String)
        Try
            ' Validating the host form commits any pending edits in its controls. Update then
            ' saves the opportunity, so the printout shows what is on screen.
            CType(HostApplication, ContainerControl).Validate()
            HostApplication.ApplicationState.CurrentOpportunity.Update()
            ' The document engine's preferences are read from a folder under the user's My
            ' Documents.
            Dim AppDirectory As String = System.Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\\Gallanex Impact V5\\Gallanex.Common.DocEngine\"
            Dim PreferencesDataSet As Object = New Gallanex.Common.DocEngine.PreferencesDataSet(AppDirectory)
            Document.OpportunityPrint(HostApplication, HostFramework, HostApplication.ApplicationState.CurrentOpportunity, HostApplication.ApplicationState.CurrentOpportunity.Name, PreferencesOpportunityList, PreferencesDataSet)

        Catch ex As Exception
            LogError.Write(ex, "OpportunityListPlusLicense:OpenDialogPrint")
        End Try

    End Sub

#End Region

#Region "Preferences"
    ''' <summary>
    ''' Runs after any form saves preferences. The plugin's own preferences are reloaded first, so
    ''' the network and view preferences passed on below are the new values.
    ''' </summary>
    Private Sub PreferencesSaved()
        Try
            Me.LoadPreferences()

            'Lets reload preferences networks to reflect preferences changes
            If Not usrViewReports Is Nothing Then
            End If

            ' Each list view that exists gets the reloaded network preferences and then reapplies
            ' its own. The order matters, because LoadPreferences reads what
            ' LoadPreferencesNetwork set.
            If Not usrViewContactList Is Nothing Then
                usrViewContactList.LoadPreferencesNetwork(Me.Preferences)
                usrViewContactList.LoadPreferences()
            End If

            If Not usrViewGroupList Is Nothing Then
                usrViewGroupList.LoadPreferencesNetwork(Me.Preferences)
                usrViewGroupList.LoadPreferences()
            End If
            If Not usrViewCompanyList Is Nothing Then
                usrViewCompanyList.LoadPreferencesNetwork(Me.Preferences)
                usrViewCompanyList.LoadPreferences()
            End If
            ' The calendar reloads its settings and is redrawn so display changes apply
            ' immediately.
            If Not UsrViewCalendar Is Nothing Then
                Me.UsrViewCalendar.LoadPreferences(UsrViewCalendar)
                UsrViewCalendar.RefreshCalendar()
            End If
            If Not UsrViewTaskList Is Nothing Then
                UsrViewTaskList.LoadPreferencesNetwork(Me.Preferences)
                UsrViewTaskList.LoadPreferences()
            End If
            If Not UsrViewOpportunityList Is Nothing Then
                UsrViewOpportunityList.LoadPreferencesNetwork(Me.Preferences)
                UsrViewOpportunityList.LoadPreferences()
            End If
            If Not usrViewReports Is Nothing Then usrViewReports.LoadPreferences()

            ' Custom views are reloaded and then their UI is updated.
            Me.CustomViewsLoadPreferences()
            Me.CustomViewsUpdateUI()

            ' Calls the view-changed handler directly, with no event arguments, so the UI for the
            ' host's current view is rebuilt under the new preferences.
            HostApplication_CurrentViewChanged(HostApplication, Nothing)
            ' Forces the explorer bar to repaint, then reapplies the plugin's coloring and the
            ' navigation bar's preferences.
            If Not UltraExplorerBar Is Nothing Then UltraExplorerBar.Invalidate()
            Math_Colorize()
            If Not NavBarGallanex Is Nothing Then NavBarGallanex.SetPreferences(Preferences)

        Catch ex As Exception
            LogError.Write(ex, "PreferencesSaved")
        End Try
    End Sub

    ''' <summary>
    ''' Saves which explorer bar groups are visible, one entry per group. For example, a visible
    ''' group keyed "Contacts" in database "Sales" is stored as "Sales.NavBarSwitch.Contacts" =
    ''' "TRUE"; a hidden group gets "FALSE".
    ''' </summary>
    Private Sub SavePreferences()
        Try

            If Not UltraExplorerBar Is Nothing Then
                For Each NavBarGroup As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup In UltraExplorerBar.Groups
                    Dim NavMember As String = Preferences.CurrentDatabaseName & ".NavBarSwitch." & NavBarGroup.Key
                    Call Preferences.SetValue(NavMember, NavBarGroup.IsInView.ToString.ToUpper)
                Next
            End If


        Catch ex As Exception
            LogError.Write(ex, "SavePreferences")
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Shows or hides the host's branding panel according to BigEasyToolbarSwitch, then attaches
    ''' the plugin's event handlers. It returns at once if there is no host application.
    ''' </summary>
    Private Sub RefreshCurrentView(ByVal Sender As Object, ByVal e As System.EventArgs)

        Try

            If HostApplication Is Nothing Then Return
            If Sender Is Nothing Then Sender = HostApplication

            'Find the smart toolbar if not already located
            If Me.Preferences.GetValue("BigEasyToolbarSwitch") = "FALSE" Then
                If Not HostApplication Is Nothing Then
                    If Not FindControl("brandingTablePanel", HostApplication) Is Nothing Then FindControl("brandingTablePanel", HostApplication).Visible = False
                End If

            Else
                If Not HostApplication Is Nothing Then
                    If Not FindControl("brandingTablePanel", HostApplication) Is Nothing Then
                        If FindControl("brandingTablePanel", HostApplication).Visible = False Then
                            FindControl("brandingTablePanel", HostApplication).Visible = True
                        End If
                        ' The logo image is optional. If the file is not in the host's Plugins
                        ' folder, the panel is shown with its current picture.
                        Dim APPPath As String = System.Windows.Forms.Application.StartupPath & "\Plugins\Gallanex.Custom.BigEasyLogo.jpg"
                        If IO.File.Exists(APPPath) Then
                            ' This assumes the panel's first child is a PictureBox; a failed
                            ' cast is caught and logged. The image is copied from the file so
                            ' the file is not held open, and the previous image is released.
                            Dim LogoBox As PictureBox = CType(FindControl("brandingTablePanel", HostApplication).Controls.Item(0), PictureBox)
                            Dim OldLogo As Image = LogoBox.Image
                            Using FileLogo As New Bitmap(APPPath)
                                LogoBox.Image = New Bitmap(FileLogo)
                            End Using
                            If Not OldLogo Is Nothing Then OldLogo.Dispose()
                        End If
                    End If
                End If


            End If
        Catch ex As Exception
            LogError.Write(ex, "NavBar:RefreshCurrentView")
        End Try


        ' Runs in its own Try, so the event handlers are still attached when the branding panel
        ' code fails.
        Try
            Me.Math_AttachEvents()
        Catch ex As Exception
            LogError.Write(ex, "UIMathManager")
        End Try

    End Sub


End Class
