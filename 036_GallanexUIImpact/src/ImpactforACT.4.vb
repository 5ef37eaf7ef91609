' Routes plugin toolbar and menu commands to the custom views and dialogs. The view fields it
' shares with the rest of the partial class (calendar, task list, contact list, opportunity list
' and others) may still be Nothing, and some commands create them on demand. The three
' new-activity handlers choose an edit style from an XML activity-type table, the calendar's view
' mode and the keyboard. They then pass the request either to the host's own scheduler or to the
' custom activity editor, and finally refresh the calendar and task list. Dialog openers subscribe
' PreferencesSaved only while the dialog is open, so a save inside the dialog reloads preferences
' in every existing view.
#Region " Imports "

Imports Act
Imports Act.Framework
Imports Act.Framework.CustomEntities
Imports Act.UI

Imports Infragistics.Win
Imports Infragistics.Win.UltraWinExplorerBar
Imports Gallanex.Common.Classes

Imports Gallanex.Common.Views
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.ImportEngine

#End Region

#Region "   Part 4 - Plugin"

Partial Public Class ImpactforACT
    Implements IPlugin


    ''' <summary>
    ''' Opens a print preview of the calendar view, creating the view first if it was never built.
    ''' </summary>
    Sub tbACTCalendarPrint_Click(ByVal CommandBarControl As Object, ByVal e As System.EventArgs)
        Try

            ' Creates the calendar view with True, the same argument the new-activity handlers
            ' pass when their preference switch is on.
            If UsrViewCalendar Is Nothing Then
                CreateCustomViewCalendarView(True)
            End If

            ' Checked again because creating the view can still leave the field Nothing. In that
            ' case the command does nothing instead of throwing.
            If Not UsrViewCalendar Is Nothing Then
                UsrViewCalendar.SchedulePrintPreview(UsrViewCalendar)
            End If

        Catch Ex As Exception
            ' Errors are logged and swallowed, so a failed preview never reaches the host's
            ' toolbar code.
            LogError.Write(Ex, "tbACTCalendarPrint_Click")
        End Try
    End Sub
    ''' <summary>
    ''' Follows the same path as tbACTCalendarPrint_Click: create the calendar view on demand, then
    ''' call SchedulePrintPreview on it.
    ''' </summary>
    Sub tbACTCalendarQuickPrint_Click(ByVal CommandBarControl As Object, ByVal e As System.EventArgs)
        Try
            If UsrViewCalendar Is Nothing Then
                CreateCustomViewCalendarView(True)
            End If

            If Not UsrViewCalendar Is Nothing Then
                UsrViewCalendar.SchedulePrintPreview(UsrViewCalendar)
            End If
        Catch Ex As Exception
            LogError.Write(Ex, "tbACTCalendarQuickPrint_Click")
        End Try
    End Sub


    ''' <summary>
    ''' Creates a new activity of the host's activity type at index 1. mnuCall_Click and
    ''' mnuToDO_Click run the same steps with indexes 0 and 2, so a change to this routing has to be
    ''' made in all three.
    ''' </summary>
    Public Sub mnuMeeting_Click(ByVal CommandID As String)
        Try
            ' Shows the wait cursor while activity types load from XML and the editor opens.
            Cursor.Current = Cursors.WaitCursor
            Dim ExtendedActivityEntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
            Dim RelationEntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
            ' Both entity managers are fetched up front but are only used on the two
            ' Activities.NewActivity paths. The host scheduler paths ignore them.
            ExtendedActivityEntityManager = CustomSubEntity.GetEntityManager(HostFramework, ACTData.GALLANEX_EXTENDED_ACTIVITY)
            RelationEntityManager = CustomSubEntity.GetEntityManager(HostFramework, ACTData.GALLANEX_RELATION_ENTITY_NAME)

            ' The custom calendar view is built here only when the per-database switch is on. If
            ' the switch is off, UsrViewCalendar stays Nothing and the Else branch below passes
            ' the request to the host.
            If UsrViewCalendar Is Nothing Then
                'Check to see if Swicth exists, if it does and it is true, 
                'we create the custom view.
                Dim strValue As String = Preferences.GetValue(Preferences.CurrentDatabaseName & ".MasterSwitch.Act.UI.ICalendarView").ToString.ToUpper
                ' ToUpper makes the comparison case-insensitive. For example, a stored "True" or
                ' "true" both become "TRUE" and create the view. If GetValue returns Nothing,
                ' ToString throws, the Catch below logs it, and no activity is created.
                If strValue = "TRUE" Then
                    CreateCustomViewCalendarView(True)
                End If
            End If

            If Not UsrViewCalendar Is Nothing Then
                Dim myEditStyle As Activities.EditStyle
                Dim myDs As DataSet = Nothing
                ' Loads the activity-type table from the calendar edit-form XML file. GetEditStyle
                ' then looks up the style configured for this activity type's name.
                myDs = Activities.LoadActivityTypesFromXML(HostFramework, PreferencesCalendar.xmlFileNameCalendarTypesEditForm, True)
                myEditStyle = Activities.GetEditStyle(myDs, HostFramework.Activities.GetActivityType(1).Name)

                ' In either task-list mode, the full style replaces whatever the XML chose. Or
                ' evaluates both comparisons, and both only read the same property.
                If UsrViewCalendar.EntityViewMode = GallanexEnumorators.EntityViewMode.TaskList Or UsrViewCalendar.EntityViewMode = GallanexEnumorators.EntityViewMode.TaskList_Memory Then
                    myEditStyle = Activities.EditStyle.OutlookFullStyle
                End If

                ' Holding Ctrl and Alt while choosing the command overrides every earlier choice,
                ' because this assignment comes last. For example, in TaskList mode the style
                ' first becomes OutlookFullStyle, then ACTBasicEnlarged, so the host scheduler is
                ' used.
                If My.Computer.Keyboard.CtrlKeyDown And My.Computer.Keyboard.AltKeyDown Then
                    myEditStyle = Activities.EditStyle.ACTBasicEnlarged
                End If

                ' The enlarged style goes to the host's own scheduling dialog instead of the
                ' custom editor.
                If myEditStyle = Activities.EditStyle.ACTBasicEnlarged Then
                    ' The current contact-list selection is passed only when the contact list view
                    ' exists and is also the host's current view. And evaluates both operands, but
                    ' neither depends on the other.
                    If Not usrViewContactList Is Nothing And HostApplication.CurrentViewName = "Act.UI.IContactListView" Then
                        Dim ctlObj As Act.Framework.Contacts.ContactList
                        ctlObj = usrViewContactList.GetContactListSelected
                        HostApplication.UIActivityManager.ScheduleNewActivity(HostFramework.Activities.GetActivityType(1), ctlObj)
                    Else
                        HostApplication.UIActivityManager.ScheduleNewActivity(HostFramework.Activities.GetActivityType(1))
                    End If
                Else
                    ' In the custom editor path, an existing contact list view is enough. Its
                    ' selection goes in SearchColectionMode, even when another host view is
                    ' showing.
                    If Not usrViewContactList Is Nothing Then
                        Dim ctlObj As Act.Framework.Contacts.ContactList
                        ctlObj = usrViewContactList.GetContactListSelected
                        Activities.NewActivity(HostApplication, HostFramework, GallanexEnumorators.EntityDataMode.SearchColectionMode, HostFramework.Activities.GetActivityType(1), myEditStyle, ExtendedActivityEntityManager, RelationEntityManager, ctlObj)
                    Else
                        ' Without a contact list view, the activity is tied to the host's current
                        ' contact and uses the calendar view's own data mode. The empty string
                        ' argument is passed as is.
                        Activities.NewActivity(HostApplication, HostFramework, UsrViewCalendar.EntityDataMode, HostFramework.Activities.GetActivityType(1), HostApplication.ApplicationState.CurrentContact, "", myEditStyle, ExtendedActivityEntityManager, RelationEntityManager)
                    End If

                End If

            Else
                ' Used when the custom calendar view is off or could not be created: the host
                ' schedules the activity as it would without the plugin.
                If Not usrViewContactList Is Nothing And HostApplication.CurrentViewName = "Act.UI.IContactListView" Then
                    Dim ctlObj As Act.Framework.Contacts.ContactList
                    ctlObj = usrViewContactList.GetContactListSelected
                    HostApplication.UIActivityManager.ScheduleNewActivity(HostFramework.Activities.GetActivityType(1), ctlObj)
                Else
                    HostApplication.UIActivityManager.ScheduleNewActivity(HostFramework.Activities.GetActivityType(1))
                End If
            End If

            ' Both views are refreshed after every path so a newly scheduled activity shows up at
            ' once. Each refresh is skipped if its view was never created.
            If Not UsrViewCalendar Is Nothing Then
                UsrViewCalendar.RefreshTaskList(True)
            End If
            If Not UsrViewTaskList Is Nothing Then
                UsrViewTaskList.RefreshTaskList()
            End If

        Catch Ex As Exception
            ' Errors are logged under this method's name. Any exception stops the remaining steps,
            ' including the refreshes.
            LogError.Write(Ex, "mnuMeeting_Click")
        End Try
    End Sub
    ''' <summary>
    ''' Same flow as mnuMeeting_Click, using the activity type at index 0 for the edit-style lookup,
    ''' the scheduler and the editor.
    ''' </summary>
    Public Sub mnuCall_Click(ByVal CommandID As String)
        Try
            Cursor.Current = Cursors.WaitCursor
            Dim ExtendedActivityEntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
            Dim RelationEntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
            ExtendedActivityEntityManager = CustomSubEntity.GetEntityManager(HostFramework, ACTData.GALLANEX_EXTENDED_ACTIVITY)
            RelationEntityManager = CustomSubEntity.GetEntityManager(HostFramework, ACTData.GALLANEX_RELATION_ENTITY_NAME)

            If UsrViewCalendar Is Nothing Then
                'Check to see if Swicth exists, if it does and it is true, 
                'we create the custom view.
                Dim strValue As String = Preferences.GetValue(Preferences.CurrentDatabaseName & ".MasterSwitch.Act.UI.ICalendarView").ToString.ToUpper
                If strValue = "TRUE" Then
                    CreateCustomViewCalendarView(True)
                End If
            End If

            If Not UsrViewCalendar Is Nothing Then
                Dim myEditStyle As Activities.EditStyle
                Dim myDs As DataSet = Nothing
                myDs = Activities.LoadActivityTypesFromXML(HostFramework, PreferencesCalendar.xmlFileNameCalendarTypesEditForm, True)
                ' The edit style is looked up by the name of activity type 0, so renaming that
                ' type in the host changes which XML row applies.
                myEditStyle = Activities.GetEditStyle(myDs, HostFramework.Activities.GetActivityType(0).Name)
                If UsrViewCalendar.EntityViewMode = GallanexEnumorators.EntityViewMode.TaskList Or UsrViewCalendar.EntityViewMode = GallanexEnumorators.EntityViewMode.TaskList_Memory Then
                    myEditStyle = Activities.EditStyle.OutlookFullStyle
                End If
                ' Ctrl+Alt forces the host's enlarged scheduler even when the XML or task-list
                ' mode chose another style.
                If My.Computer.Keyboard.CtrlKeyDown And My.Computer.Keyboard.AltKeyDown Then
                    myEditStyle = Activities.EditStyle.ACTBasicEnlarged
                End If

                If myEditStyle = Activities.EditStyle.ACTBasicEnlarged Then
                    If Not usrViewContactList Is Nothing And HostApplication.CurrentViewName = "Act.UI.IContactListView" Then
                        Dim ctlObj As Act.Framework.Contacts.ContactList
                        ctlObj = usrViewContactList.GetContactListSelected
                        HostApplication.UIActivityManager.ScheduleNewActivity(HostFramework.Activities.GetActivityType(0), ctlObj)
                    Else
                        HostApplication.UIActivityManager.ScheduleNewActivity(HostFramework.Activities.GetActivityType(0))
                    End If
                Else
                    ' As in mnuMeeting_Click, the custom editor receives the contact list
                    ' selection whenever that view exists.
                    If Not usrViewContactList Is Nothing Then
                        Dim ctlObj As Act.Framework.Contacts.ContactList
                        ctlObj = usrViewContactList.GetContactListSelected
                        Activities.NewActivity(HostApplication, HostFramework, GallanexEnumorators.EntityDataMode.SearchColectionMode, HostFramework.Activities.GetActivityType(0), myEditStyle, ExtendedActivityEntityManager, RelationEntityManager, ctlObj)
                    Else
                        Activities.NewActivity(HostApplication, HostFramework, UsrViewCalendar.EntityDataMode, HostFramework.Activities.GetActivityType(0), HostApplication.ApplicationState.CurrentContact, "", myEditStyle, ExtendedActivityEntityManager, RelationEntityManager)
                    End If
                End If
            Else
                ' Host fallback: the contact list selection is used only when that list is the
                ' current view.
                If Not usrViewContactList Is Nothing And HostApplication.CurrentViewName = "Act.UI.IContactListView" Then
                    Dim ctlObj As Act.Framework.Contacts.ContactList
                    ctlObj = usrViewContactList.GetContactListSelected
                    HostApplication.UIActivityManager.ScheduleNewActivity(HostFramework.Activities.GetActivityType(0), ctlObj)
                Else
                    HostApplication.UIActivityManager.ScheduleNewActivity(HostFramework.Activities.GetActivityType(0))
                End If
            End If

            ' Refreshes the calendar task list and the task list view so the new activity appears.
            If Not UsrViewCalendar Is Nothing Then
                UsrViewCalendar.RefreshTaskList(True)
            End If
            If Not UsrViewTaskList Is Nothing Then
                UsrViewTaskList.RefreshTaskList()
            End If

        Catch Ex As Exception
            LogError.Write(Ex, "mnuCall_Click")
        End Try
    End Sub
    ''' <summary>
    ''' Same flow as mnuMeeting_Click, using the activity type at index 2 throughout.
    ''' </summary>
    Public Sub mnuToDO_Click(ByVal CommandID As String)
        Try
            Cursor.Current = Cursors.WaitCursor
            Dim ExtendedActivityEntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
            Dim RelationEntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
            ExtendedActivityEntityManager = CustomSubEntity.GetEntityManager(HostFramework, ACTData.GALLANEX_EXTENDED_ACTIVITY)
            RelationEntityManager = CustomSubEntity.GetEntityManager(HostFramework, ACTData.GALLANEX_RELATION_ENTITY_NAME)

            If UsrViewCalendar Is Nothing Then
                'Check to see if Swicth exists, if it does and it is true, 
                'we create the custom view.
                Dim strValue As String = Preferences.GetValue(Preferences.CurrentDatabaseName & ".MasterSwitch.Act.UI.ICalendarView").ToString.ToUpper
                If strValue = "TRUE" Then
                    CreateCustomViewCalendarView(True)
                End If
            End If

            If Not UsrViewCalendar Is Nothing Then
                Dim myEditStyle As Activities.EditStyle
                Dim myDs As DataSet = Nothing
                myDs = Activities.LoadActivityTypesFromXML(HostFramework, PreferencesCalendar.xmlFileNameCalendarTypesEditForm, True)
                ' Looks up the configured edit style for activity type 2 by its name in the loaded
                ' XML table.
                myEditStyle = Activities.GetEditStyle(myDs, HostFramework.Activities.GetActivityType(2).Name)
                If UsrViewCalendar.EntityViewMode = GallanexEnumorators.EntityViewMode.TaskList Or UsrViewCalendar.EntityViewMode = GallanexEnumorators.EntityViewMode.TaskList_Memory Then
                    myEditStyle = Activities.EditStyle.OutlookFullStyle
                End If
                If My.Computer.Keyboard.CtrlKeyDown And My.Computer.Keyboard.AltKeyDown Then
                    myEditStyle = Activities.EditStyle.ACTBasicEnlarged
                End If

                ' The enlarged style, whether from the XML, Ctrl+Alt or neither, routes to the
                ' host scheduler.
                If myEditStyle = Activities.EditStyle.ACTBasicEnlarged Then
                    If Not usrViewContactList Is Nothing And HostApplication.CurrentViewName = "Act.UI.IContactListView" Then
                        Dim ctlObj As Act.Framework.Contacts.ContactList
                        ctlObj = usrViewContactList.GetContactListSelected
                        HostApplication.UIActivityManager.ScheduleNewActivity(HostFramework.Activities.GetActivityType(2), ctlObj)
                    Else
                        HostApplication.UIActivityManager.ScheduleNewActivity(HostFramework.Activities.GetActivityType(2))
                    End If
                Else
                    If Not usrViewContactList Is Nothing Then
                        Dim ctlObj As Act.Framework.Contacts.ContactList
                        ctlObj = usrViewContactList.GetContactListSelected
                        Activities.NewActivity(HostApplication, HostFramework, GallanexEnumorators.EntityDataMode.SearchColectionMode, HostFramework.Activities.GetActivityType(2), myEditStyle, ExtendedActivityEntityManager, RelationEntityManager, ctlObj)
                    Else
                        ' With no contact list view, the activity is linked to the current contact
                        ' and follows the calendar view's data mode.
                        Activities.NewActivity(HostApplication, HostFramework, UsrViewCalendar.EntityDataMode, HostFramework.Activities.GetActivityType(2), HostApplication.ApplicationState.CurrentContact, "", myEditStyle, ExtendedActivityEntityManager, RelationEntityManager)
                    End If
                End If
            Else
                ' The host fallback mirrors the other two handlers, passing the selection only
                ' from the current contact list view.
                If Not usrViewContactList Is Nothing And HostApplication.CurrentViewName = "Act.UI.IContactListView" Then
                    Dim ctlObj As Act.Framework.Contacts.ContactList
                    ctlObj = usrViewContactList.GetContactListSelected
                    HostApplication.UIActivityManager.ScheduleNewActivity(HostFramework.Activities.GetActivityType(2), ctlObj)
                Else
                    HostApplication.UIActivityManager.ScheduleNewActivity(HostFramework.Activities.GetActivityType(2))
                End If
            End If

            ' Refreshes the calendar and task list views if they exist.
            If Not UsrViewCalendar Is Nothing Then
                UsrViewCalendar.RefreshTaskList(True)
            End If
            If Not UsrViewTaskList Is Nothing Then
                UsrViewTaskList.RefreshTaskList()
            End If

        Catch Ex As Exception
            LogError.Write(Ex, "mnuToDO_Click")
        End Try
    End Sub

    ''' <summary>
    ''' The navigation handlers below each do nothing until the contact list view has been created.
    ''' They forward the command to its grid.
    ''' </summary>
    Public Sub tbACTContactListMoveFirst_Click(ByVal CommandBarControl As Object, ByVal e As System.EventArgs)
        If Not usrViewContactList Is Nothing Then
            usrViewContactList.MoveFirst()
        End If
    End Sub
    Public Sub tbACTContactListMoveFoward_Click(ByVal CommandBarControl As Object, ByVal e As System.EventArgs)
        If Not usrViewContactList Is Nothing Then
            usrViewContactList.MoveNext()
        End If
    End Sub
    Public Sub tbACTContactListMovePrevious_Click(ByVal CommandBarControl As Object, ByVal e As System.EventArgs)
        If Not usrViewContactList Is Nothing Then
            usrViewContactList.MoveBack()
        End If
    End Sub
    Public Sub tbACTContactListMoveLast_Click(ByVal CommandBarControl As Object, ByVal e As System.EventArgs)
        If Not usrViewContactList Is Nothing Then
            usrViewContactList.MoveLast()
        End If
    End Sub
    ''' <summary>
    ''' Opens the grid's column customisation for the contact list view.
    ''' </summary>
    Public Sub ttbACTContactListCustomizeColumns_Click(ByVal CommandBarControl As Object, ByVal e As System.EventArgs)
        If Not usrViewContactList Is Nothing Then
            usrViewContactList.CustomizeColumns()
        End If
    End Sub
    ''' <summary>
    ''' Exports the contact list grid. There is no Try here, so an exception from the export reaches
    ''' the caller.
    ''' </summary>
    Public Sub tbACTContactListExportToExcel_Click(ByVal CommandBarControl As Object, ByVal e As System.EventArgs)
        If Not usrViewContactList Is Nothing Then
            usrViewContactList.ExportToExcel()
        End If
    End Sub
    ''' <summary>
    ''' Prints the contact list grid through its PrintGird method.
    ''' </summary>
    Public Sub tbACTContactListQuickPrint_Click(ByVal CommandBarControl As Object, ByVal e As System.EventArgs)
        If Not usrViewContactList Is Nothing Then
            usrViewContactList.PrintGird()
        End If
    End Sub

    Private Sub SetVisualStyleManager()
        Try

        Catch Ex As Exception
            LogError.Write(Ex, "SetVisualStyleManager")
        End Try
    End Sub


    '=================================================================================================================
    '==== OPEN DEFINE TABLES AND FIELDS
    '=================================================================================================================
    Public Sub openDefineTablesandFields(ByVal Text As String)
        Try
            ' In the ActGoldLight application mode, the user is told that custom tables cannot be
            ' changed and the definition dialog is never opened.
            If ApplicationMode = GallanexEnumorators.ApplicationMode.ActGoldLight Then
                MessageBox.Show("Impact Suite does not have access to modify custom tables.", _
                            "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            ' The toolkit handlers are detached while the definition dialog runs and reattached
            ' after it returns.
            RemovehandlersToolkit()
            ' While the dialog is open, each save of entity definitions triggers PreferencesSaved,
            ' which reloads preferences in every existing view. The handler is removed afterwards
            ' so repeated openings do not stack subscriptions.
            AddHandler frmEntityDefine.EntityDefineSaved, AddressOf PreferencesSaved
            CustomSubEntity.OpenDefineEntityGallanex(HostApplication, _
                                    HostFramework, Nothing, Nothing, Nothing, Preferences)
            RemoveHandler frmEntityDefine.EntityDefineSaved, AddressOf PreferencesSaved
            AddhandlersToolkit()

        Catch Ex As Exception
            LogError.Write(Ex, "openDefineTablesandFields")
        End Try
    End Sub
    '=================================================================================================================
    '==== OPEN MATH BY EXAMPLE
    '=================================================================================================================
    Friend Sub OpenMathByExample(ByVal sText As String)

    End Sub
    '=================================================================================================================
    '==== OPEN FIND
    '=================================================================================================================
    Friend Sub OpenFind(ByVal Text As String)

    End Sub
    '=================================================================================================================
    '==== OPEN ABOUT
    '=================================================================================================================
    Friend Sub OpenAbout(ByVal sText As String)
        ' Each case follows the same pattern: subscribe PreferencesSaved, show the about dialog
        ' modally, unsubscribe. Adding the handler only around ShowDialog keeps one subscription
        ' per open dialog.
        Try
            Dim TestMode As GallanexEnumorators.PluginMode

            ' Saves navigation-bar visibility before any dialog opens, so preferences reloaded by
            ' PreferencesSaved include the current bar state.
            SavePreferences()
            TestMode = PluginMode.ViewCompanyDetailsSoftware
            ' The branch taken depends on the value read from PluginMode into TestMode. Each
            ' branch opens the about dialog or custom view that matches that mode and passes it
            ' its own preferences object.
            Select Case TestMode
                Case GallanexEnumorators.PluginMode.CompanySearch
                    AddHandler frmAboutHistoryList.PreferencesSaved, AddressOf PreferencesSaved
                    ' The form receives the host objects, the sub-entity dataset, product and
                    ' application modes, and the history list preferences it reads and saves.
                    Dim frmObj As New frmAboutHistoryList(HostApplication, HostFramework, _
                                            PluginMode.ViewCompanyDetailsSoftware, odsSubEntities, _
                                            ProductMode, ApplicationMode, _
                                            PluginMode.ViewCompanyDetailsSoftware, String.Empty, _
                                            PreferencesHistoryList)
                    frmObj.ShowDialog(HostApplication)
                    RemoveHandler frmAboutHistoryList.PreferencesSaved, AddressOf PreferencesSaved

                Case GallanexEnumorators.PluginMode.ViewNoteLists
                    AddHandler frmAboutNoteList.PreferencesSaved, AddressOf PreferencesSaved
                    Dim frmObj As New frmAboutNoteList(HostApplication, HostFramework, _
                                            PluginMode.ViewCompanyDetailsSoftware, odsSubEntities, _
                                            ProductMode, ApplicationMode, _
                                            PluginMode.ViewCompanyDetailsSoftware, String.Empty, _
                                            PreferencesNoteList)
                    frmObj.ShowDialog(HostApplication)
                    RemoveHandler frmAboutNoteList.PreferencesSaved, AddressOf PreferencesSaved

                ' This case compares against ViewReportRuntimes converted with CType to the
                ' GallanexEnumorators.PluginMode type used by the other cases.
                Case CType(PluginMode.ViewReportRuntimes, GallanexEnumorators.PluginMode)
                    AddHandler frmAboutReportRuntime.PreferencesSaved, AddressOf PreferencesSaved
                    Dim frmObj As New frmAboutReportRuntime(HostApplication, HostFramework, _
                                            PluginMode.ViewCompanyDetailsSoftware, odsSubEntities, _
                                            ProductMode, ApplicationMode, _
                                            PluginMode.ViewCompanyDetailsSoftware, String.Empty, _
                                            PreferencesReportRuntime)
                    frmObj.ShowDialog(HostApplication)
                    RemoveHandler frmAboutReportRuntime.PreferencesSaved, AddressOf PreferencesSaved

                Case GallanexEnumorators.PluginMode.GroupList
                    AddHandler frmAboutGroupList.PreferencesSaved, AddressOf PreferencesSaved

                    Dim frmObj As New frmAboutGroupList(HostApplication, HostFramework, _
                                            PluginMode.ViewCompanyDetailsSoftware, odsSubEntities, _
                                            ProductMode, ApplicationMode, _
                                            PluginMode.ViewCompanyDetailsSoftware, String.Empty, _
                                            PreferencesGroupList)
                    frmObj.ShowDialog(HostApplication)
                    RemoveHandler frmAboutGroupList.PreferencesSaved, AddressOf PreferencesSaved

                Case GallanexEnumorators.PluginMode.CompanyList
                    AddHandler frmAboutCompanyList.PreferencesSaved, AddressOf PreferencesSaved
                    Dim frmObj As New frmAboutCompanyList(HostApplication, HostFramework, _
                                            PluginMode.ViewCompanyDetailsSoftware, _
                                            odsSubEntities, ProductMode, ApplicationMode, _
                                            PluginMode.ViewCompanyDetailsSoftware, String.Empty, _
                                            PreferencesCompanyList)

                    frmObj.ShowDialog(HostApplication)
                    RemoveHandler frmAboutCompanyList.PreferencesSaved, AddressOf PreferencesSaved

                Case GallanexEnumorators.PluginMode.ContactList
                    AddHandler frmAboutContactList.PreferencesSaved, AddressOf PreferencesSaved
                    Dim frmObj As New frmAboutContactList(HostApplication, HostFramework, _
                                            PluginMode.ViewCompanyDetailsSoftware, _
                                            odsSubEntities, ProductMode, ApplicationMode, _
                                            PluginMode.ViewCompanyDetailsSoftware, String.Empty, _
                                            PreferencesContactList)
                    frmObj.ShowDialog(HostApplication)
                    RemoveHandler frmAboutContactList.PreferencesSaved, AddressOf PreferencesSaved

                ' Two modes share the main about dialog. It receives every preferences object, so
                ' a save in it can affect all views, which PreferencesSaved then reloads.
                Case GallanexEnumorators.PluginMode.ViewAppSoftware, GallanexEnumorators.PluginMode.ViewNoteDetails
                    AddHandler frmAboutImpact.PreferencesSaved, AddressOf PreferencesSaved
                    Dim frmObj As New frmAboutImpact(HostApplication, HostFramework, _
                                           odsSubEntities, AssemblyInfo, ProductMode, ApplicationMode, _
                                           PluginMode.ViewCompanyDetailsSoftware, String.Empty, String.Empty, _
                                           Preferences, PreferencesContactList, PreferencesGroupList, _
                                           PreferencesCompanyList, PreferencesCalendar, PreferencesTaskList, PreferencesOpportunityList, PreferencesReportRuntime, PreferencesMemory)

                    frmObj.ShowDialog(HostApplication)
                    ' The dialog is disposed after it closes.
                    frmObj.Dispose()
                    RemoveHandler frmAboutImpact.PreferencesSaved, AddressOf PreferencesSaved

                Case GallanexEnumorators.PluginMode.ViewCustomDataForm
                    ' The task list view is created on demand with False, then its own about
                    ' dialog is opened.
                    If UsrViewTaskList Is Nothing Then
                        CreateCustomViewTaskList(False)
                    End If

                    AddHandler usrAboutTasks.PreferencesSaved, AddressOf PreferencesSaved
                    UsrViewTaskList.OpenAbout()
                    RemoveHandler usrAboutTasks.PreferencesSaved, AddressOf PreferencesSaved
                    ' The view reloads its preferences after the dialog closes, in addition to any
                    ' reload a save triggered through PreferencesSaved.
                    UsrViewTaskList.LoadPreferences()

                Case GallanexEnumorators.PluginMode.ViewItemsCustom
                    ' Same pattern for the calendar view: create it if needed, open its about
                    ' dialog, then reload its preferences into itself.
                    If UsrViewCalendar Is Nothing Then
                        CreateCustomViewCalendarView(False)
                    End If

                    AddHandler usrAboutCalendar.PreferencesSaved, AddressOf PreferencesSaved
                    UsrViewCalendar.OpenAbout("")
                    RemoveHandler usrAboutCalendar.PreferencesSaved, AddressOf PreferencesSaved
                    UsrViewCalendar.LoadPreferences(UsrViewCalendar)

                Case GallanexEnumorators.PluginMode.OpportunityList
                    ' Same pattern for the opportunity list view.
                    If UsrViewOpportunityList Is Nothing Then
                        CreateCustomViewOpportunityList(False)
                    End If

                    AddHandler usrAboutOpportunity.PreferencesSaved, AddressOf PreferencesSaved
                    UsrViewOpportunityList.OpenAbout()
                    RemoveHandler usrAboutOpportunity.PreferencesSaved, AddressOf PreferencesSaved
                    UsrViewOpportunityList.LoadPreferences()

            End Select
        Catch Ex As Exception
            ' Errors here are logged under the name "DisplayAbout", not this method's name.
            LogError.Write(Ex, "DisplayAbout")
        End Try
    End Sub
    '=================================================================================================================
    '==== OPEN IMPORT
    '=================================================================================================================
    Friend Sub OpenImport(ByVal Text As String)
        ' Runs the importer modally, disposes it, then refreshes all custom views so imported
        ' records appear. If the dialog throws, the refresh is skipped and the error is logged.
        Try
            Dim frm As New frmImporter(HostFramework, Preferences)
            frm.ShowDialog(HostApplication)
            frm.Dispose()
            RefreshAllViewCustom()
        Catch Ex As Exception
            LogError.Write(Ex, "OpenImport")
        End Try
    End Sub


    Private Sub OpenDialogPrint(ByVal sText As String)
        Try
            ' Updates the current opportunity and refreshes the host's current view before
            ' printing, so the print dialog gets the opportunity after those two calls.
            HostApplication.ApplicationState.CurrentOpportunity.Update()
            HostApplication.RefreshView(HostApplication.CurrentViewName)
            UsrViewOpportunityList.OpenDialogPrint(HostApplication, HostFramework, _
                    HostApplication.ApplicationState.CurrentOpportunity, PreferencesOpportunityList)
        Catch Ex As Exception
            LogError.Write(Ex, "OpportunityListPlusLicense:OpenDialogPrint")
        End Try
    End Sub



    ''' <summary>
    ''' Reloads global preferences first, then each view that exists, then the custom views and
    ''' their UI. Views that were never created are skipped and read preferences when they are
    ''' built.
    ''' </summary>
    Private Sub PreferencesSaved()
        Try
            'Load Preferences
            LoadPreferences()

            If Not usrViewContactList Is Nothing Then
                usrViewContactList.LoadPreferences()
            End If


            If Not usrViewGroupList Is Nothing Then
                usrViewGroupList.LoadPreferences()
            End If

            If Not usrViewCompanyList Is Nothing Then
                usrViewCompanyList.LoadPreferences()
            End If

            If Not UsrViewCalendar Is Nothing Then
                UsrViewCalendar.LoadPreferences(UsrViewCalendar)
            End If

            If Not UsrViewTaskList Is Nothing Then
                UsrViewTaskList.LoadPreferences()
            End If

            If Not UsrViewOpportunityList Is Nothing Then
                UsrViewOpportunityList.LoadPreferences()
            End If

            If Not usrViewReports Is Nothing Then
                usrViewReports.LoadPreferences()
            End If

            CustomViewsLoadPreferences()
            CustomViewsUpdateUI()

            ' Replays the current-view-changed handler with Nothing event args so view-dependent
            ' UI is re-applied under the reloaded preferences.
            Me.HostApplication_CurrentViewChanged(Me.HostApplication, Nothing)
            If Not UltraExplorerBar Is Nothing Then
                ' Forces the explorer bar to repaint with any changed settings.
                UltraExplorerBar.Invalidate()
            End If
            Math_Colorize()
        Catch Ex As Exception
            LogError.Write(Ex, "PreferencesSaved")
        End Try
    End Sub

    ''' <summary>
    ''' Stores each explorer-bar group's visibility under a per-database key. For example, database
    ''' "Sales" with a visible group keyed "Contacts" stores "Sales.NavBarSwitch.Contacts" = "TRUE",
    ''' because Boolean.ToString gives "True" and ToUpper gives "TRUE".
    ''' </summary>
    Private Sub SavePreferences()
        Dim GroupKey As String
        Try
            ' If the explorer bar was never created, nothing is written and existing values stay
            ' as they are.
            If Not UltraExplorerBar Is Nothing Then

                For Each eb As UltraExplorerBarGroup In UltraExplorerBar.Groups
                    GroupKey = Preferences.CurrentDatabaseName & ".NavBarSwitch." & eb.Key
                    Preferences.SetValue(GroupKey, eb.IsInView.ToString.ToUpper)
                Next

            End If
        Catch Ex As Exception

            LogError.Write(Ex, "SavePreferences")
        End Try

    End Sub

End Class

#End Region
