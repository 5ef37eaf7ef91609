' Loads the plugin's per-user, per-database preferences and builds the custom view controls on
' demand. LoadPreferences works out the workgroup path and database name from the host (or falls
' back when not logged on), builds the main Preferences object and fills its defaults, then loads
' the available-views table from a per-contact XML file or from the preferences store. It then
' creates one preferences object per view type under the user's Documents folder, refreshes host
' UI elements and sets up geocoding state. Each view-building CreateCustomView method stops at
' once in LimitedAccess or NoAccess mode and when its control already exists and is not disposed,
' so repeated calls keep at most one live instance. Exceptions are logged and not rethrown.
Imports System
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Data
Imports Act.Framework.Contracts
Imports Act.Framework
Imports Act.Framework.DataInteractionContexts
Imports Act.Framework.MutableEntities
Imports Act.Shared
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Views
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.DocumentEngine
Imports System.Threading.Thread
Imports System.Xml
Imports Impact = Gallanex.UI.Impact
Imports Act.UI
Imports Gallanex.Common.Classes.ACTData
Imports Gallanex.Common.DocEngine
Imports Gallanex.Common.ImportEngine


Partial Public Class ImpactforACT : Implements IPlugin

#Region " Preferences "

    ''' <summary>
    ''' Rebuilds all preference objects and the UI state that depends on them; the order matters
    ''' because SetDefaultPreferences, the views table and the UI refresh all read the Preferences
    ''' object created first.
    ''' </summary>
    Private Sub LoadPreferences()

        ' Any exception skips every remaining step, so a failure early on leaves the view
        ' preferences and UI refresh from the previous load in place.
        Try
            Dim CurrentUserID As String = String.Empty
            ' Before logon the name "_Startup" is used, so settings read or written then are kept
            ' apart from those of any real database.
            Dim CurrentDatabaseName As String = "_Startup"

            If (HostFramework.IsLoggedOn) Then
                ' The value stored as the user ID is the workgroup folder path, and every
                ' preference object below is keyed with it.
                CurrentUserID = HostFramework.SupplementalFileManager.Workgroup.Path.ToString
                CurrentDatabaseName = HostFramework.CurrentDatabase
            End If

            ' The main preferences live in a Gallanex.UI.Toolkit folder under My Documents, scoped
            ' by the workgroup path and database name.
            Preferences = New Preferences_Impact(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\\" & "Gallanex Impact V5\Gallanex.UI.Toolkit\", _
                                                                                                                   CurrentUserID, _
                                                                                                                   CurrentDatabaseName)

            ' The database name is set again on the property because the MasterSwitch keys written
            ' below are prefixed with it.
            Preferences.CurrentDatabaseName = CurrentDatabaseName

            ' Runs only after Preferences exists; it writes only keys that are still empty, so
            ' values already saved are kept.
            SetDefaultPreferences()

            If (HostFramework.IsLoggedOn) Then

                ' Check to see if we can load the xml file AvailViewsDataTable
                Dim strPath As String = HostFramework.SupplementalFileManager.Workgroup.Path & "\Gallanex\Impact\Users\"
                ' The views file is named after the current user's own contact record ID, so each
                ' user in the workgroup keeps a separate layout.
                Dim filename As String = strPath & HostFramework.Contacts.GetMyRecord().ID.ToString & ".xml"

                If (Not System.IO.File.Exists(filename)) Then
                    ' With no saved file the table object is replaced by the one built from the
                    ' preferences store, and no MasterSwitch keys are written on this path.
                    AvailViewsDataTable = Preferences.LoadModulesDataSet(HostFramework)
                Else

                    ' ReadXml adds rows to whatever the table already holds, so the rows are
                    ' cleared first to avoid duplicates; the table must already exist with its
                    ' schema for this to work.
                    AvailViewsDataTable.Rows.Clear()
                    AvailViewsDataTable.ReadXml(filename)

                    ' Files written before some columns existed load them as DBNull, so each row
                    ' gets defaults: display name falls back to the table name, the calendar text
                    ' fields become empty, MultiMonitor and CalendarSwitch become False, and
                    ' ListView becomes True.
                    For Each row As System.Data.DataRow In AvailViewsDataTable
                        If (row("ViewCustomTableDisplayName") Is System.DBNull.Value) Then
                            row("ViewCustomTableDisplayName") = row("ViewCustomTableName")
                        End If
                        If row("MultiMonitor") Is System.DBNull.Value Then
                            row("MultiMonitor") = False
                        End If
                        If row("CalendarSwitch") Is System.DBNull.Value Then
                            row("CalendarSwitch") = False
                        End If
                        If row("CalendarDataEntryForm") Is System.DBNull.Value Then
                            row("CalendarDataEntryForm") = String.Empty
                        End If
                        If row("CalendarStartDate") Is System.DBNull.Value Then
                            row("CalendarStartDate") = String.Empty
                        End If
                        If row("CalendarEndDate") Is System.DBNull.Value Then
                            row("CalendarEndDate") = String.Empty
                        End If
                        If row("CalendarDescription") Is System.DBNull.Value Then
                            row("CalendarDescription") = String.Empty
                        End If
                        If row("ListView") Is System.DBNull.Value Then
                            row("ListView") = True
                        End If
                    Next

                    ' Copies each row's ListView flag into a string preference; for example, with
                    ' database "Sales", ViewKey "Tasks" and ListView True, the key
                    ' "Sales.MasterSwitch.Tasks" is set to "TRUE".
                    For Each rbcAvailViews As ModuleOptions.AvailViewsRow In AvailViewsDataTable.Rows
                        Preferences.SetValue(Preferences.CurrentDatabaseName & ".MasterSwitch." & rbcAvailViews.ViewKey, IIf(rbcAvailViews.ListView = True, "TRUE", "FALSE"))
                    Next
                End If
            End If

            ' The nav bar may not exist yet; when it does, it is handed the new Preferences object
            ' so it stops using the one from an earlier load.
            If Not NavBarGallanex Is Nothing Then
                NavBarGallanex.SetPreferences(Preferences)
            End If

            ' Each list view gets its own Preferences_View in a separate folder, with an entity
            ' name and the same workgroup path and database name.
            PreferencesContactList = New Preferences_View(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\\" & "Gallanex Impact V5\Gallanex.Views.ContactList\", _
                                                                                                                             CurrentUserID, _
                                                                                                                             CurrentDatabaseName, _
                                                                                                                             "Contact", _
                                                                                                                             False, String.Empty)


            PreferencesGroupList = New Preferences_View(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\\" & "Gallanex Impact V5\Gallanex.Views.GroupList\", _
                                                                                                                           CurrentUserID, _
                                                                                                                           CurrentDatabaseName, _
                                                                                                                           "Group", _
                                                                                                                           False, String.Empty)


            PreferencesNoteList = New Preferences_View(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\\" & "Gallanex Impact V5\Gallanex.Views.NoteList\", _
                                                                                                                          CurrentUserID, _
                                                                                                                          CurrentDatabaseName, _
                                                                                                                          "Note", _
                                                                                                                          False, String.Empty)


            PreferencesHistoryList = New Preferences_View(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\\" & "Gallanex Impact V5\Gallanex.Views.HistoryList\", _
                                                                                                                          CurrentUserID, _
                                                                                                                          CurrentDatabaseName, _
                                                                                                                          "History", _
                                                                                                                          False, String.Empty)

            PreferencesCompanyList = New Preferences_View(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\\" & "Gallanex Impact V5\Gallanex.Views.CompanyList\", _
                                                                                                                            CurrentUserID, _
                                                                                                                            CurrentDatabaseName, _
                                                                                                                            "Company", _
                                                                                                                            False, String.Empty)


            ' The calendar preferences constructor takes no database name, so it is set on the
            ' property right after.
            PreferencesCalendar = New Preferences_Calendar(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\\" & "Gallanex Impact V5\Gallanex.Views.Calendar\", _
                                                                                                                             CurrentUserID)
            PreferencesCalendar.CurrentDatabaseName = CurrentDatabaseName


            ' The task list preferences get the database name both in the constructor and on the
            ' property.
            PreferencesTaskList = New Preferences_TaskList(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\\" & "Gallanex Impact V5\Gallanex.Views.TaskList\", _
                                                                                                                         CurrentUserID, _
                                                                                                                         CurrentDatabaseName, _
                                                                                                                         String.Empty)
            PreferencesTaskList.CurrentDatabaseName = CurrentDatabaseName

            PreferencesOpportunityList = New Preferences_View(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\\" & "Gallanex Impact V5\Gallanex.Views.OpportunityList\", _
                                                                                                                        CurrentUserID, _
                                                                                                                        CurrentDatabaseName, _
                                                                                                                        "Opportunity", _
                                                                                                                        False, String.Empty)

            PreferencesOpportunityList.CurrentDatabaseName = CurrentDatabaseName

            PreferencesProductList = New Preferences_View(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\\" & "Gallanex Impact V5\Gallanex.Views.Product_ServiceList\", _
                                                                                                                        CurrentUserID, _
                                                                                                                        CurrentDatabaseName, _
                                                                                                                        "Product_Service", _
                                                                                                                        False, String.Empty)

            PreferencesProductList.CurrentDatabaseName = CurrentDatabaseName

            PreferencesResources = New Preferences_View(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\\" & "Gallanex Impact V5\Gallanex.Views.Resources\", _
                                                                                                                        CurrentUserID, _
                                                                                                                        CurrentDatabaseName, _
                                                                                                                        "Resources", _
                                                                                                                        False, String.Empty)

            ' The memory preferences use the same Resources folder as PreferencesResources.
            PreferencesMemory = New Preferences_Memory(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\\" & "Gallanex Impact V5\Gallanex.Views.Resources\", _
                                                                                                       CurrentUserID, _
                                                                                                       CurrentDatabaseName)

            ' CreateCustomViewReports passes this object to the reports control, so
            ' LoadPreferences has to run before that method.
            PreferencesReportRuntime = New Preferences_View(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\\" & "Gallanex Impact V5\Gallanex.Views.ReportRuntime\", _
                                                                        CurrentUserID, _
                                                                        CurrentDatabaseName, _
                                                                        "RuntimeReports", _
                                                                        False, String.Empty)


            ' A new ContactUIManager is built on each load so it works with the current
            ' Preferences object.
            ContactUIManager = New ContactUIManager(HostApplication, HostFramework, Preferences)

            ' The flag passed to ChangeMenuText is the inverse of RenameViewsSwitch: "TRUE"
            ' (compared case-insensitively) passes False, and anything else passes True.
            If Preferences.GetValue("RenameViewsSwitch").ToString.ToUpper = "TRUE" Then
                ContactUIManager.ChangeMenuText(HostApplication, HostFramework, UltraExplorerBar, "ALL", False)
            Else
                ContactUIManager.ChangeMenuText(HostApplication, HostFramework, UltraExplorerBar, "ALL", True)
            End If

            ' This comparison is exact, so only the upper-case "TRUE" hides the host's branding
            ' panel; in any other case the panel is shown again, but only if it is currently
            ' hidden.
            If Preferences.GetValue("BigEasyToolbarSwitch") = "TRUE" Then
                If Not HostApplication Is Nothing AndAlso Not ACTAPPFunctions.FindControl("brandingTablePanel", HostApplication) Is Nothing Then
                    ACTAPPFunctions.FindControl("brandingTablePanel", HostApplication).Visible = False
                End If
            Else
                If Not HostApplication Is Nothing AndAlso Not ACTAPPFunctions.FindControl("brandingTablePanel", HostApplication) Is Nothing AndAlso ACTAPPFunctions.FindControl("brandingTablePanel", HostApplication).Visible = False Then
                    ACTAPPFunctions.FindControl("brandingTablePanel", HostApplication).Visible = True
                End If
            End If


            ' The nav bar and details tabs are refreshed only after the preferences they read have
            ' been loaded.
            ImpactNavBarUpdate()
            ImpactTabsEnhancedUpdate()

            ' The explorer bar is looked up in the host by control name and stored for later use.
            UltraExplorerBar = ACTAPPFunctions.FindControl("ultraExplorerBar1", HostApplication)

            ' The existing custom view entries are removed before they are added again, so a
            ' reload does not add them twice.
            CustomViewsRemoveUI()
            CustomViewsUpdateUI()


            ' The flag is set to "TRUE" before RegisterDLL is called, so registration is tried
            ' once per preferences store even if the call fails; the default "FALSE" from
            ' SetDefaultPreferences makes the first load try it.
            If Preferences.GetValue("IsRegistered:adxLoader.dll") = "FALSE" Then
                Preferences.SetValue("IsRegistered:adxLoader.dll", "TRUE")
                Gallanex.Common.Utilities.Computer.RegisterDLL(Application.StartupPath & "\Plugins\adxLoader.dll", True)
            End If


            ' Geocoding is set up only when logged on and the geocoding fields exist; the four
            ' field descriptors are found by name and the postcode table is read from the file
            ' named in the PostaCodeFileName preference.
            If (HostFramework.IsLoggedOn) Then

                IsGeocodingFieldsInstalled = ACTData.IsGeocodingFieldsInstalled(HostFramework, False)
                If IsGeocodingFieldsInstalled Then
                    geolongField = Contacts.GetContactFieldDescriptorByANY("Longitude", HostFramework)
                    geolatiField = Contacts.GetContactFieldDescriptorByANY("Latitude", HostFramework)
                    geoutcField = Contacts.GetContactFieldDescriptorByANY("UniversalTimeCoordinate", HostFramework)
                    geoPostCodeField = Contacts.GetContactFieldDescriptorByANY("BUSINESS_POSTALCODE", HostFramework)

                    geotblPostcodes = GeoCode.ReadGeoCodesIntoTable(Preferences.GetValue("PostaCodeFileName"))
                End If

            Else
                ' When logged off, all geocoding state is cleared so descriptors or postcodes from
                ' an earlier database are not used.
                IsGeocodingFieldsInstalled = False
                geolongField = Nothing
                geolatiField = Nothing
                geoutcField = Nothing
                geoPostCodeField = Nothing
                geotblPostcodes = Nothing

            End If

            ' The math-function datasets for the four entity types are dropped, so nothing cached
            ' from an earlier load is kept.
            oDSMathFunctionsContacts = Nothing
            oDSMathFunctionsGroups = Nothing
            oDSMathFunctionsCompanies = Nothing
            oDSMathFunctionsOpportunities = Nothing

        Catch ex As Exception
            ' Errors from this method are logged under the tag "CreatePreferences", not under the
            ' method's own name.
            LogError.Write(ex, "CreatePreferences")
        End Try

    End Sub

    ''' <summary>
    ''' Each key is written only when GetValue returns an empty string, so a value the user has
    ''' saved is never overwritten; all flags are stored as the strings "TRUE" or "FALSE".
    ''' </summary>
    Private Sub SetDefaultPreferences()

        If Preferences.GetValue("NavBar.Enhanced") = String.Empty Then
            Preferences.SetValue("NavBar.Enhanced", "TRUE")
        End If

        If Preferences.GetValue("DetailsTabs.Enhanced") = String.Empty Then
            Preferences.SetValue("DetailsTabs.Enhanced", "FALSE")
        End If

        If Preferences.GetValue("Calendar.AlwaysStartupOnTodaysDate") = String.Empty Then
            Preferences.SetValue("Calendar.AlwaysStartupOnTodaysDate", "FALSE")
        End If

        If Preferences.GetValue("IsRegistered:adxLoader.dll") = String.Empty Then
            Preferences.SetValue("IsRegistered:adxLoader.dll", "FALSE")
        End If

        If Preferences.GetValue("Spelling.AutoCorrect") = String.Empty Then
            Preferences.SetValue("Spelling.AutoCorrect", "FALSE")
        End If

        'Adapter ACT Text
        If Preferences.GetValue("ACT.Entity.Contact.Text") = String.Empty Then
            ' These entity labels are the default texts used for the host's entity names.
            Preferences.SetValue("ACT.Entity.Contact.Text", "Contact")
        End If

        If Preferences.GetValue("ACT.Entity.Group.Text") = String.Empty Then
            Preferences.SetValue("ACT.Entity.Group.Text", "Group")
        End If

        If Preferences.GetValue("ACT.Entity.Company.Text") = String.Empty Then
            Preferences.SetValue("ACT.Entity.Company.Text", "Company")
        End If

        If Preferences.GetValue("ACT.Entity.Opportunity.Text") = String.Empty Then
            Preferences.SetValue("ACT.Entity.Opportunity.Text", "Opportunity")
        End If

        If Preferences.GetValue("ACT.Entity.Task.Text") = String.Empty Then
            ' The Task entity defaults to the label "Activity", not "Task".
            Preferences.SetValue("ACT.Entity.Task.Text", "Activity")
        End If

        If Preferences.GetValue("ACT.Entity.Calendar.Text") = String.Empty Then
            Preferences.SetValue("ACT.Entity.Calendar.Text", "Calendar")
        End If

        If Preferences.GetValue("ACT.Entity.Dashboard.Text") = String.Empty Then
            Preferences.SetValue("ACT.Entity.Dashboard.Text", "Dashboard")
        End If

        If Preferences.GetValue("ACT.Entity.Report.Text") = String.Empty Then
            Preferences.SetValue("ACT.Entity.Report.Text", "Reports")
        End If

        If Preferences.GetValue("ACT.Entity.Search.Text") = String.Empty Then
            Preferences.SetValue("ACT.Entity.Search.Text", "Search")
        End If

        ' Keyboard rescheduling is off by default; CTRL1 through CTRL0 below map each digit key to
        ' an interval string, ranging from "1 DAY" to "1 YEAR".
        If Preferences.GetValue("TaskList.RescheduleActivitiesWithKeys") = String.Empty Then
            Preferences.SetValue("TaskList.RescheduleActivitiesWithKeys", "FALSE")
        End If
        If Preferences.GetValue("TaskList.RescheduleActivitiesWithKeysCTRL1") = String.Empty Then
            Preferences.SetValue("TaskList.RescheduleActivitiesWithKeysCTRL1", "1 DAY")
        End If
        If Preferences.GetValue("TaskList.RescheduleActivitiesWithKeysCTRL2") = String.Empty Then
            Preferences.SetValue("TaskList.RescheduleActivitiesWithKeysCTRL2", "2 DAYS")
        End If
        If Preferences.GetValue("TaskList.RescheduleActivitiesWithKeysCTRL3") = String.Empty Then
            Preferences.SetValue("TaskList.RescheduleActivitiesWithKeysCTRL3", "3 DAYS")
        End If
        If Preferences.GetValue("TaskList.RescheduleActivitiesWithKeysCTRL4") = String.Empty Then
            Preferences.SetValue("TaskList.RescheduleActivitiesWithKeysCTRL4", "1 WEEK")
        End If
        If Preferences.GetValue("TaskList.RescheduleActivitiesWithKeysCTRL5") = String.Empty Then
            Preferences.SetValue("TaskList.RescheduleActivitiesWithKeysCTRL5", "2 WEEKS")
        End If
        If Preferences.GetValue("TaskList.RescheduleActivitiesWithKeysCTRL6") = String.Empty Then
            Preferences.SetValue("TaskList.RescheduleActivitiesWithKeysCTRL6", "3 WEEKS")
        End If
        If Preferences.GetValue("TaskList.RescheduleActivitiesWithKeysCTRL7") = String.Empty Then
            Preferences.SetValue("TaskList.RescheduleActivitiesWithKeysCTRL7", "1 MONTH")
        End If
        If Preferences.GetValue("TaskList.RescheduleActivitiesWithKeysCTRL8") = String.Empty Then
            Preferences.SetValue("TaskList.RescheduleActivitiesWithKeysCTRL8", "2 MONTHS")
        End If
        If Preferences.GetValue("TaskList.RescheduleActivitiesWithKeysCTRL9") = String.Empty Then
            Preferences.SetValue("TaskList.RescheduleActivitiesWithKeysCTRL9", "3 MONTHS")
        End If
        If Preferences.GetValue("TaskList.RescheduleActivitiesWithKeysCTRL0") = String.Empty Then
            Preferences.SetValue("TaskList.RescheduleActivitiesWithKeysCTRL0", "1 YEAR")
        End If

        ' By default the reschedule intervals count business days.
        If Preferences.GetValue("TaskList.RescheduleActivitiesWithKeysBusinessDays") = String.Empty Then
            Preferences.SetValue("TaskList.RescheduleActivitiesWithKeysBusinessDays", "TRUE")
        End If

        If Preferences.GetValue("PostaCodeFileName") = String.Empty Then

        End If

        ' The enhanced products view is on by default, with the label "Products/Services".
        If Preferences.GetValue("Products.Enhanced") = String.Empty Then
            Preferences.SetValue("Products.Enhanced", "TRUE")
        End If

        If Preferences.GetValue("Products.Enhanced.Label") = String.Empty Then
            Preferences.SetValue("Products.Enhanced.Label", "Products/Services")
        End If

    End Sub

#End Region

    Private Sub CreateCustomViews()

    End Sub

#Region "Custom Views Setup"

    Private Sub CreateCustomViewResources(ByVal ShowProgressbar As Boolean)

        If ProductMode = ImpactEdition.LimitedAccess Or ProductMode = ImpactEdition.NoAccess Then
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Builds the reports control docked at the bottom; it relies on PreferencesReportRuntime,
    ''' AvailViewsDataTable and ProductMode already being set.
    ''' </summary>
    Private Sub CreateCustomViewReports(ByVal ShowProgressbar As Boolean)

        Try

            If ProductMode = ImpactEdition.LimitedAccess Or ProductMode = ImpactEdition.NoAccess Then
                Exit Sub
            End If

            ' A live control is reused; a new one is built only when none exists or the old one
            ' has been disposed.
            If (Not usrViewReports Is Nothing) AndAlso (Not usrViewReports.IsDisposed) Then Exit Sub

            ' The first constructor argument is passed as Nothing, and ProductMode is passed
            ' through to the control.
            usrViewReports = New Gallanex.Common.DocEngine.usrViewReports(Nothing, HostFramework, PreferencesReportRuntime, AvailViewsDataTable, True, ProductMode)

            usrViewReports.Name = "usrViewReports"
            usrViewReports.Dock = DockStyle.Bottom

        Catch ex As Exception
            LogError.Write(ex, "CreateCustomViewReports")
        End Try

    End Sub

    ''' <summary>
    ''' Builds the contact list as a generic view over the Contact table.
    ''' </summary>
    Private Sub CreateCustomViewContactList()

        Try

            If ProductMode = ImpactEdition.LimitedAccess Or ProductMode = ImpactEdition.NoAccess Then
                Exit Sub
            End If

            ' A new view is built only when none exists or the previous one has been disposed, so
            ' calling this again does not replace a live view.
            If Not (usrViewContactList Is Nothing) AndAlso (Not usrViewContactList.IsDisposed) Then Exit Sub

            ' Sets a wait cursor while the view is being built.
            Windows.Forms.Cursor.Current = Cursors.WaitCursor

            ' The plugin passes itself as the owner and uses PhantomViews mode in a single tab; it
            ' gets the main Preferences object, not PreferencesContactList.
            usrViewContactList = New usrViewGeneric(HostApplication, HostFramework, Me, GallanexEnumorators.EntityViewMode.PhantomViews, GallanexEnumorators.EntityTabMode.SingleView, GallanexEnumorators.ComponentStyle.Unspecified, _
                                                                                         ACTTableName.Contact, "Contact", Preferences, True, String.Empty, String.Empty, String.Empty, GallanexEnumorators.HostApplicationType.ActApplication)

            usrViewContactList.Name = "usrViewContactList"
            usrViewContactList.Dock = DockStyle.Fill

        Catch ex As Exception
            LogError.Write(ex, "CreateCustomViewContactList")
        End Try

    End Sub

    ''' <summary>
    ''' Builds the group list the same way as the contact list, but over the Group table.
    ''' </summary>
    Private Sub CreateCustomViewGroupList()

        Try

            If ProductMode = ImpactEdition.LimitedAccess Or ProductMode = ImpactEdition.NoAccess Then
                Exit Sub
            End If

            ' Reuses a live group view and builds a new one only when none exists or the old one
            ' has been disposed.
            If (Not usrViewGroupList Is Nothing) AndAlso (Not usrViewGroupList.IsDisposed) Then Exit Sub

            Windows.Forms.Cursor.Current = Cursors.WaitCursor

            usrViewGroupList = New usrViewGeneric(HostApplication, HostFramework, Me, GallanexEnumorators.EntityViewMode.PhantomViews, GallanexEnumorators.EntityTabMode.SingleView, GallanexEnumorators.ComponentStyle.Unspecified, _
                                                                                         ACTTableName.Group, "Group", Preferences, True, String.Empty, String.Empty, String.Empty, GallanexEnumorators.HostApplicationType.ActApplication)

            usrViewGroupList.Name = "usrViewGroupList"
            usrViewGroupList.Dock = DockStyle.Fill


        Catch ex As Exception
            LogError.Write(ex, "CreateCustomViewGroupList")
        End Try

    End Sub

    ''' <summary>
    ''' Builds the company list the same way, over the Company table.
    ''' </summary>
    Private Sub CreateCustomViewCompanyList()

        Try

            If ProductMode = ImpactEdition.LimitedAccess Or ProductMode = ImpactEdition.NoAccess Then
                Exit Sub
            End If

            ' Reuses a live company view and builds a new one only when none exists or the old one
            ' has been disposed.
            If Not (usrViewCompanyList Is Nothing) AndAlso (Not usrViewCompanyList.IsDisposed) Then Exit Sub

            Windows.Forms.Cursor.Current = Cursors.WaitCursor

            usrViewCompanyList = New usrViewGeneric(HostApplication, HostFramework, Me, GallanexEnumorators.EntityViewMode.PhantomViews, GallanexEnumorators.EntityTabMode.SingleView, GallanexEnumorators.ComponentStyle.Unspecified, _
                                                                                        ACTTableName.Company, "Company", Preferences, True, String.Empty, String.Empty, String.Empty, GallanexEnumorators.HostApplicationType.ActApplication)

            usrViewCompanyList.Name = "usrViewCompanyList"
            usrViewCompanyList.Dock = DockStyle.Fill


        Catch ex As Exception
            LogError.Write(ex, "CreateCustomViewCompanyList")
        End Try

    End Sub


    ''' <summary>
    ''' The edition check here sits outside the Try block, unlike in the other view-building
    ''' methods.
    ''' </summary>
    Private Sub CreateCustomViewCalendarView(ByVal ShowProgressbar As Boolean)

        If ProductMode = ImpactEdition.LimitedAccess Or ProductMode = ImpactEdition.NoAccess Then
            Exit Sub
        End If

        Try

            ' Reuses the calendar when one is alive, which also means the handler below is
            ' attached only once per instance.
            If Not (UsrViewCalendar Is Nothing) AndAlso (Not UsrViewCalendar.IsDisposed) Then Exit Sub

            ' Opens the custom calendar in the same layout as the host's calendar; Day, Week,
            ' WorkWeek and Month are mapped, and any other host mode falls back to DayView.
            Dim viewMode As Gallanex.Common.Views.UsrViewCalendar.ScheduleMode = Gallanex.Common.Views.UsrViewCalendar.ScheduleMode.DayView
            Select Case HostApplication.UIActivityManager.GetCalendarView().ViewMode
                Case CalendarViewMode.Day : viewMode = Gallanex.Common.Views.UsrViewCalendar.ScheduleMode.DayView
                Case CalendarViewMode.Month : viewMode = Gallanex.Common.Views.UsrViewCalendar.ScheduleMode.MonthView
                Case CalendarViewMode.Week : viewMode = Gallanex.Common.Views.UsrViewCalendar.ScheduleMode.WeekView
                Case CalendarViewMode.WorkWeek : viewMode = Gallanex.Common.Views.UsrViewCalendar.ScheduleMode.WorkWeekView
            End Select

            UsrViewCalendar = New Gallanex.Common.Views.UsrViewCalendar(HostApplication, HostFramework, GallanexEnumorators.EntityViewMode.CustomViews, GallanexEnumorators.EntityTabMode.SingleView, viewMode)
            ' Runs the calendar's after-logon setup at once, because the control is created while
            ' the host is already running.
            UsrViewCalendar.HostApplicationAfterLogon()

            ' When the calendar's master switch is toggled, CustomViewsUpdateUI runs so the custom
            ' view entries match the new setting.
            AddHandler UsrViewCalendar.MasterSwitchChanged, AddressOf CustomViewsUpdateUI
            UsrViewCalendar.Name = "UsrViewCalendar"
            UsrViewCalendar.Dock = DockStyle.Fill

        Catch ex As Exception
            LogError.Write(ex, "CreateCustomViewCalendarView")
        End Try

    End Sub

#End Region

End Class
