' Sets up the plug-in's preference objects and its embedded custom view controls. LoadPreferences
' reads the workgroup and database from the host only when logged on, creates the shared
' Preferences object, copies each saved per-user view choice into
' "<database>.MasterSwitch.<ViewKey>" keys, builds one preference object per view, adjusts menu
' text and the banner, and then removes and updates the custom views. CreateCustomViews builds
' each view control, reusing any instance that exists and is not disposed; several of those
' builders read the preference fields, so LoadPreferences must run first. Each entry point and
' each builder returns at once in the two demo product modes, and failures are logged rather than
' rethrown.
Imports System.IO
Imports System.Data.SqlClient
Imports Act.Shared
Imports Act.Framework.Security
Imports Act.Framework.UserInterface
Imports Act.Framework
Imports Act.Framework.MutableEntities
Imports System.Threading
Imports Act.UI
Imports Gallanex.Common
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Classes


Partial Public Class ImpactforACT
  Implements IPlugin

#Region " Declarations "

  'System Constants
#If False Then ' Repeats of PluginMode and oDSMathFunctions, built once from ImpactforACT.vb (a property there).
  ''' <summary>
  ''' The #If False directive keeps these lines out of compilation, so editing them changes nothing
  ''' in the build.
  ''' </summary>
  Const PluginMode As GallanexEnumorators.PluginMode = GallanexEnumorators.PluginMode.ADXV4

  'System Variables
  Private WithEvents oDSMathFunctions As DataSet
#End If

  'UIManagers

  'Initialization object

#End Region

#Region " Preferences "

  ''' <summary>
  ''' Every field it sets is read later by the view builders, so this must run before
  ''' CreateCustomViews; an exception at any step skips all the steps after it, leaving those fields
  ''' as they were.
  ''' </summary>
  Private Sub LoadPreferences()
    Try
      ' Both start empty so that, when not logged on, every preference object below is still
      ' built, just with an empty workgroup and database.
      Dim Workgroup As String = String.Empty
      Dim CurrentDatabase As String = String.Empty

      If HostFramework.IsLoggedOn Then
        Workgroup = HostFramework.SupplementalFileManager.Workgroup.Path.ToString
        CurrentDatabase = HostFramework.CurrentDatabase
      End If

      Preferences = New Classes.Preferences_Impact(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\Gallanex Impact V4\" & "\Gallanex.UI.Toolkit\", Workgroup)
      ' Must be set before the loop below, because the MasterSwitch keys are prefixed with this
      ' name.
      Preferences.CurrentDatabaseName = CurrentDatabase

      If HostFramework.IsLoggedOn Then
        ' This dataset is passed on to the options file writer below and later to the report view.
        odsSubEntities = Preferences.GetSubEntitiesDataSet(HostFramework)
        Dim PathAndFileName As String = HostFramework.SupplementalFileManager.Workgroup.Path & "\Gallanex\Impact\Users\"
        ' The settings file is keyed by the logged-on user's own contact record ID, e.g.
        ' "<workgroup>\Gallanex\Impact\Users\<id>.xml", so each user on the shared workgroup
        ' keeps separate view choices.
        Dim FileName As String = PathAndFileName & HostFramework.Contacts.GetMyRecord.ID.ToString & ".xml"
        ' When the user has no settings file yet, this call is given the file name so it can
        ' supply the defaults for that user.
        If (Not File.Exists(FileName)) Then
          Preferences.GetSubEntitiesDataTableOptions(HostFramework, GallanexEnumorators.PluginMode.ADXV4, odsSubEntities, FileName)
        End If
        ' File.Exists is tested again rather than using Else, so a file produced by the call above
        ' is read in the same pass; if it is still missing, no switches are set.
        If File.Exists(FileName) Then
          Dim oDTAvailViews As New DataTable("AvailViews")
          ' The new table has no columns, so the file must carry its own schema; if it does not,
          ' ReadXml throws and the Catch below skips the rest of the method.
          oDTAvailViews.ReadXml(FileName)
          For Each oDR As DataRow In oDTAvailViews.Rows
            ' With database "Demo" and a row whose ViewKey is "Act.UI.IReportListView" and
            ' ListView "True", this stores "True" under
            ' "Demo.MasterSwitch.Act.UI.IReportListView", the exact key CreateCustomViewReports
            ' tests.
            Preferences.SetValue(Preferences.CurrentDatabaseName + ".MasterSwitch." + oDR("ViewKey"), CStr(oDR("ListView")))
          Next
        End If
      End If

      ' Each list view gets its own folder under the same per-user root, and the entity type tells
      ' the shared Preferences_View class which list the object is for.
      PreferencesContactList = New Classes.Preferences_View(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\Gallanex Impact V4\" & "\Gallanex.Views.ContactList\", Workgroup, CurrentDatabase, SubEntityType.Contact, False, String.Empty)
      PreferencesGroupList = New Classes.Preferences_View(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\Gallanex Impact V4\" & "\Gallanex.Views.GroupList\", Workgroup, CurrentDatabase, SubEntityType.Groups, False, String.Empty)
      PreferencesNoteList = New Classes.Preferences_View(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\Gallanex Impact V4\" & "\Gallanex.Views.NoteList\", Workgroup, CurrentDatabase, SubEntityType.Notes, False, String.Empty)
      PreferencesHistoryList = New Classes.Preferences_View(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\Gallanex Impact V4\" & "\Gallanex.Views.HistoryList\", Workgroup, CurrentDatabase, SubEntityType.History, False, String.Empty)
      PreferencesCompanyList = New Classes.Preferences_View(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\Gallanex Impact V4\" & "\Gallanex.Views.CompanyList\", Workgroup, CurrentDatabase, SubEntityType.Company, False, String.Empty)
      ' Calendar, task list and opportunity preferences get the database name through a property
      ' after construction rather than through the constructor.
      PreferencesCalendar = New Classes.Preferences_Calendar(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\Gallanex Impact V4\" & "\Gallanex.Views.Calendar\", Workgroup)
      PreferencesCalendar.CurrentDatabaseName = CurrentDatabase
      PreferencesTaskList = New Classes.Preferences_TaskList(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\Gallanex Impact V4\" & "\Gallanex.Views.TaskList\", Workgroup, CurrentDatabase, String.Empty)
      PreferencesTaskList.CurrentDatabaseName = CurrentDatabase
      PreferencesOpportunityList = New Classes.Preferences_OpportunityList(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\Gallanex Impact V4\" & "\Gallanex.Views.OpportunityList\", Workgroup)
      PreferencesOpportunityList.CurrentDatabaseName = CurrentDatabase
      PreferencesResources = New Classes.Preferences_View(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\Gallanex Impact V4\" & "\Gallanex.Views.Resources\", Workgroup, CurrentDatabase, "Resources", False, String.Empty)
      ' PreferencesMemory is given the same folder as PreferencesResources.
      PreferencesMemory = New Classes.Preferences_Memory(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\Gallanex Impact V4\" & "\Gallanex.Views.Resources\", Workgroup, CurrentDatabase)
      PreferencesReportRuntime = New Classes.Preferences_View(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\Gallanex Impact V4\" & "\Gallanex.Views.ReportRuntime\", Workgroup, CurrentDatabase, "RuntimeReports", False, String.Empty)

      If HostFramework.IsLoggedOn Then
        ' The contact UI manager exists only for a logged-on session; the menu text change below
        ' depends on it.
        ContactUIManager = New ContactUIManager(HostApplication, HostFramework, Preferences)
        ' The comparison ignores case, so "true" and "TRUE" both pass; a True switch passes False
        ' as the last argument and any other value passes True.
        If Preferences.GetValue("RenameViewsSwitch").ToString.ToUpper = Boolean.TrueString.ToUpper Then
          ContactUIManager.ChangeMenuText(HostApplication, HostFramework, "ALL", False)
        Else
          ContactUIManager.ChangeMenuText(HostApplication, HostFramework, "ALL", True)
        End If
      End If

      ' Unlike the rename switch, this is compared case-sensitively with "TRUE", so a stored
      ' "True" takes the Else branch and shows the banner.
      If Preferences.GetValue("BigEasyToolbarSwitch") = "TRUE" Then
        'SaveEasy: Hide ActBanner        
        If HostApplication IsNot Nothing Then
          ' If the host has no control of that name, the banner is left as it is.
          If ACTAPPFunctions.FindControl("brandingTablePanel", HostApplication) IsNot Nothing Then
            ACTAPPFunctions.FindControl("brandingTablePanel", HostApplication).Visible = False
          End If
        End If
      Else
        'Normal ACTBanner
        If HostApplication IsNot Nothing Then
          If ACTAPPFunctions.FindControl("brandingTablePanel", HostApplication) IsNot Nothing Then
            ' Visibility is only changed when the banner is hidden, so an already visible banner
            ' is not touched.
            If ACTAPPFunctions.FindControl("brandingTablePanel", HostApplication).Visible = False Then
              ACTAPPFunctions.FindControl("brandingTablePanel", HostApplication).Visible = True
            End If
          End If
        End If
      End If

      oDSMathFunctions = Preferences.GetMathFunctionsDataSet

      ' Old custom views are removed before the update, so the update works from the preferences
      ' just loaded.
      CustomViewsRemoveUI()
      CustomViewsUpdateUI()
    Catch ex As Exception
      ' Errors are logged under the tag "CreatePreferences", not the method name.
      Utilities.LogError.Write(ex, "CreatePreferences")
    End Try
  End Sub
#End Region

#Region "Creating Customviews"

  ''' <summary>
  ''' Builds the report, list, calendar, task and opportunity controls in a fixed order, each
  ''' without a progress bar; the demo-mode check is repeated inside each builder so they can also
  ''' be called on their own.
  ''' </summary>
  Private Sub CreateCustomViews()
    Select Case ProductMode
      Case GallanexEnumorators.ProductMode.DemoOpenAllViewsMode, GallanexEnumorators.ProductMode.DemoPreSetViewsMode
        Exit Sub
    End Select
    CreateCustomViewResources(False)
    CreateCustomViewReports(False)
    CreateCustomViewContactList(False)
    CreateCustomViewGroupList(False)
    CreateCustomViewCompanyList(False)
    CreateCustomViewCalendarView(False)
    CreateCustomViewTaskList(False)
    CreateCustomViewOpportunityList(False)
  End Sub

  ''' <summary>
  ''' Has no body beyond the demo-mode check, so calling it creates nothing.
  ''' </summary>
  Private Sub CreateCustomViewResources(ByVal ShowProgressbar As Boolean)
    Select Case ProductMode
      Case GallanexEnumorators.ProductMode.DemoOpenAllViewsMode, GallanexEnumorators.ProductMode.DemoPreSetViewsMode
        Exit Sub
    End Select
  End Sub

  Private Sub CreateCustomViewReports(ByVal ShowProgressbar As Boolean)
    Select Case ProductMode
      Case GallanexEnumorators.ProductMode.DemoOpenAllViewsMode, GallanexEnumorators.ProductMode.DemoPreSetViewsMode
        Exit Sub
    End Select
    Try
      ' Unlike the other views, the report view is only built when its MasterSwitch key, as filled
      ' from the user's settings file in LoadPreferences, holds "true" in any case.
      If Preferences.GetValue(Preferences.CurrentDatabaseName + ".MasterSwitch.Act.UI.IReportListView").ToString.ToUpper = Boolean.TrueString.ToUpper Then
        ' A disposed control cannot be shown again, so it is rebuilt as if it had never existed.
        If usrViewReports Is Nothing OrElse usrViewReports.IsDisposed Then
          ' Uses PreferencesReportRuntime and odsSubEntities, which LoadPreferences sets; without
          ' that call they would be passed as Nothing.
          usrViewReports = New DocEngine.usrViewReports(Nothing, HostFramework, PreferencesReportRuntime, odsSubEntities, True, ProductMode)
          usrViewReports.Name = "usrViewReports"
          ' Docked to the bottom, whereas the other views fill their container.
          usrViewReports.Dock = DockStyle.Bottom
        End If
      End If
    Catch ex As Exception
      Utilities.LogError.Write(ex, "CreateCustomViewReports")
    End Try
  End Sub

  Private Sub CreateCustomViewContactList(ByVal ShowProgressbar As Boolean)
    Select Case ProductMode
      Case GallanexEnumorators.ProductMode.DemoOpenAllViewsMode, GallanexEnumorators.ProductMode.DemoPreSetViewsMode
        Exit Sub
    End Select

    Try
      If usrViewContactList Is Nothing OrElse usrViewContactList.IsDisposed Then
        Cursor.Current = Cursors.WaitCursor
        ' The contact, group and company lists share one generic control, told apart only by the
        ' table name and entity label passed here.
        usrViewContactList = New Views.usrViewGeneric(HostApplication, HostFramework, GallanexEnumorators.EntityViewMode.ViewAndLink, GallanexEnumorators.EntityTabMode.Linked, GallanexEnumorators.HostApplicationType.PlugIn,
                                  ACTData.ACTTableName.CONTACT, "Contact", Preferences, True, String.Empty, String.Empty, String.Empty)
        usrViewContactList.Name = "usrViewContactList"
        usrViewContactList.Dock = System.Windows.Forms.DockStyle.Fill
        ' Contact, group and company lists load their data at creation. The calendar, task and
        ' opportunity views do not refresh here.
        ' as 035's plug-in, before the first refresh: the saved date range is set and the Date Range panel's choice refreshes the list
        usrViewContactList.RefreshFirstTime()
        ' Runs after RefreshFirstTime so the list is filled using the settings that call applies.
        usrViewContactList.RefreshList(True)
      End If
    Catch ex As Exception
      Utilities.LogError.Write(ex, "CreateCustomViewContactList")
    End Try
  End Sub

  Private Sub CreateCustomViewGroupList(ByVal ShowProgressbar As Boolean)
    Select Case ProductMode
      Case GallanexEnumorators.ProductMode.DemoOpenAllViewsMode, GallanexEnumorators.ProductMode.DemoPreSetViewsMode
        Exit Sub
    End Select

    Try
      If usrViewGroupList Is Nothing OrElse usrViewGroupList.IsDisposed Then
        Cursor.Current = Cursors.WaitCursor
        usrViewGroupList = New Views.usrViewGeneric(HostApplication, HostFramework, GallanexEnumorators.EntityViewMode.ViewAndLink, GallanexEnumorators.EntityTabMode.Linked, GallanexEnumorators.HostApplicationType.PlugIn,
                           ACTData.ACTTableName.GROUP, "Group", Preferences, True, String.Empty, String.Empty, String.Empty)
        usrViewGroupList.Name = "usrViewGroupList"
        usrViewGroupList.Dock = System.Windows.Forms.DockStyle.Fill
        usrViewGroupList.RefreshFirstTime()
        usrViewGroupList.RefreshList(True)
      End If
    Catch ex As Exception
      Utilities.LogError.Write(ex, "CreateCustomViewGroupList")
    End Try
  End Sub

  Private Sub CreateCustomViewCompanyList(ByVal ShowProgressbar As Boolean)
    Select Case ProductMode
      Case GallanexEnumorators.ProductMode.DemoOpenAllViewsMode, GallanexEnumorators.ProductMode.DemoPreSetViewsMode
        Exit Sub
    End Select

    Try
      If usrViewCompanyList Is Nothing OrElse usrViewCompanyList.IsDisposed Then
        Cursor.Current = Cursors.WaitCursor
        usrViewCompanyList = New Views.usrViewGeneric(HostApplication, HostFramework, GallanexEnumorators.EntityViewMode.ViewAndLink, GallanexEnumorators.EntityTabMode.Linked, GallanexEnumorators.HostApplicationType.PlugIn,
                                  ACTData.ACTTableName.COMPANY, "Company", Preferences, True, String.Empty, String.Empty, String.Empty)
        usrViewCompanyList.Name = "usrViewCompanyList"
        usrViewCompanyList.Dock = System.Windows.Forms.DockStyle.Fill
        usrViewCompanyList.RefreshFirstTime()
        usrViewCompanyList.RefreshList(True)
      End If
    Catch ex As Exception
      Utilities.LogError.Write(ex, "CreateCustomViewCompanyList")
    End Try
  End Sub

  Private Sub CreateCustomViewCalendarView(ByVal ShowProgressbar As Boolean)
    Select Case ProductMode
      Case GallanexEnumorators.ProductMode.DemoOpenAllViewsMode, GallanexEnumorators.ProductMode.DemoPreSetViewsMode
        Exit Sub
    End Select

    Try
      ' 181113: Make sure we get all the views and refreshes...
      RemoveHandler Views.usrAboutCalendar.PreferencesSaved, AddressOf PreferencesSaved
      ' The event is Shared on the type, so removing before adding leaves exactly one subscription
      ' however often this builder runs; RemoveHandler does nothing when no handler is attached.
      AddHandler Views.usrAboutCalendar.PreferencesSaved, AddressOf PreferencesSaved

      If UsrViewCalendar Is Nothing OrElse UsrViewCalendar.IsDisposed Then
        'BE24245
        Dim oScheduleMode As Views.UsrViewCalendar.ScheduleMode = Views.UsrViewCalendar.ScheduleMode.DayView
        ' Opens in the host's current calendar mode; a host mode not listed here keeps the DayView
        ' default.
        Select Case HostApplication.UIActivityManager.GetCalendarView.ViewMode
          Case CalendarViewMode.Day
            oScheduleMode = Views.UsrViewCalendar.ScheduleMode.DayView
          Case CalendarViewMode.Month
            oScheduleMode = Views.UsrViewCalendar.ScheduleMode.MonthView
          Case CalendarViewMode.Week
            oScheduleMode = Views.UsrViewCalendar.ScheduleMode.WeekView
          Case CalendarViewMode.WorkWeek
            oScheduleMode = Views.UsrViewCalendar.ScheduleMode.WorkWeek
        End Select
        UsrViewCalendar = New Views.UsrViewCalendar(HostApplication, HostFramework, GallanexEnumorators.EntityViewMode.ViewOnly, GallanexEnumorators.EntityTabMode.Linked, oScheduleMode)
        ' Called right after construction because the host is already logged on when the view is
        ' created here.
        UsrViewCalendar.HostApplicationAfterLogon()
        ' The handler is attached only to a newly created calendar, so a reused instance is not
        ' subscribed twice.
        AddHandler UsrViewCalendar.MasterSwitchChanged, AddressOf MasterSwitchChanged
        UsrViewCalendar.Name = "UsrViewCalendar"
        UsrViewCalendar.Dock = System.Windows.Forms.DockStyle.Fill
      End If
    Catch ex As Exception
      Utilities.LogError.Write(ex, "CreateCustomViewCalendarView")
    End Try
  End Sub

  Private Sub CreateCustomViewTaskList(ByVal ShowProgressbar As Boolean)
    Select Case ProductMode
      Case GallanexEnumorators.ProductMode.DemoOpenAllViewsMode, GallanexEnumorators.ProductMode.DemoPreSetViewsMode
        Exit Sub
    End Select

    Try
      ' 181113: Make sure we get all the views and refreshes...
      RemoveHandler Views.usrAboutTasks.PreferencesSaved, AddressOf PreferencesSaved
      ' Same remove-then-add pattern as the calendar, keeping a single handler on the Shared
      ' task-list event.
      AddHandler Views.usrAboutTasks.PreferencesSaved, AddressOf PreferencesSaved

      If UsrViewTaskList Is Nothing OrElse UsrViewTaskList.IsDisposed Then
        UsrViewTaskList = New Views.UsrViewTaskList(HostApplication, HostFramework, GallanexEnumorators.EntityViewMode.ViewAndLink, GallanexEnumorators.EntityTabMode.Linked, String.Empty)
        ' Task list switch changes are routed to the same MasterSwitchChanged handler as the
        ' calendar.
        AddHandler UsrViewTaskList.MasterSwitchChanged, AddressOf MasterSwitchChanged
        UsrViewTaskList.Name = "UsrViewTaskList"
        UsrViewTaskList.Dock = System.Windows.Forms.DockStyle.Fill
      End If
    Catch ex As Exception
      Utilities.LogError.Write(ex, "CreateCustomViewTaskList")
    End Try
  End Sub

  Private Sub CreateCustomViewOpportunityList(ByVal ShowProgressbar As Boolean)
    Select Case ProductMode
      Case GallanexEnumorators.ProductMode.DemoOpenAllViewsMode, GallanexEnumorators.ProductMode.DemoPreSetViewsMode
        Exit Sub
    End Select

    Try
      ' 181113: Make sure we get all the views and refreshes...
      RemoveHandler Views.usrAboutOpportunity.PreferencesSaved, AddressOf PreferencesSaved
      ' Same remove-then-add pattern, keeping a single handler on the Shared opportunity event.
      AddHandler Views.usrAboutOpportunity.PreferencesSaved, AddressOf PreferencesSaved

      If UsrViewOpportunityList Is Nothing OrElse UsrViewOpportunityList.IsDisposed Then
        UsrViewOpportunityList = New Views.UsrViewOpportunityList(HostApplication, HostFramework, GallanexEnumorators.EntityViewMode.ViewAndLink, GallanexEnumorators.EntityTabMode.Linked)
        UsrViewOpportunityList.Name = "UsrViewOpportunityList"
        UsrViewOpportunityList.Dock = System.Windows.Forms.DockStyle.Fill
      End If
    Catch ex As Exception
      Utilities.LogError.Write(ex, "CreateCustomViewOpportunityList")
    End Try
  End Sub

  ''' <summary>
  ''' Shows a modal marquee progress dialog, blocking the calling thread until the dialog is closed.
  ''' ThreadState is a set of flags, so testing equality with Running fails on a background thread,
  ''' and nothing is shown there.
  ''' </summary>
  Private Sub ShowContinuousProgressBar()
    Try
      If Thread.CurrentThread.ThreadState = ThreadState.Running Then
        Using oProgressBar As New Utilities.frmProgressBar
        If Thread.CurrentThread.ThreadState = ThreadState.Running Then oProgressBar.ProgressBar1.Style = ProgressBarStyle.Marquee
        If Thread.CurrentThread.ThreadState = ThreadState.Running Then oProgressBar.Text = "Initializing module."
        If Thread.CurrentThread.ThreadState = ThreadState.Running Then oProgressBar.ProgressBar1.MarqueeAnimationSpeed = 20
        ' Leaves before showing the dialog if the thread is being aborted; the Using block still
        ' disposes the form.
        If Thread.CurrentThread.ThreadState = ThreadState.Aborted Or Thread.CurrentThread.ThreadState = ThreadState.AbortRequested Then
          Exit Sub
        End If
        ' ShowDialog blocks here; the form is disposed by the Using block once it closes.
        If Thread.CurrentThread.ThreadState = ThreadState.Running Then oProgressBar.ShowDialog()
        End Using
      End If
    Catch ex As ThreadAbortException
    Catch ex As Exception
      Utilities.LogError.Write(ex, "ShowContinuousProgressBar")
    End Try
  End Sub
#End Region

#Region "Trialbehaviour"

  ''' <summary>
  ''' Builds a per-user local folder path from AssemblyInfo.FileNamePlugin, ending in a backslash;
  ''' on any exception it logs and returns String.Empty, so callers must handle an empty result.
  ''' </summary>
  Friend Function GetRegTrialMarkerNameAndPath() As String
    Try
      Dim MarkerName As String = String.Empty
      MarkerName = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\Gallanex Impact V4\" & "\" & AssemblyInfo.FileNamePlugin & "\"
      Return MarkerName
    Catch ex As Exception
      Utilities.LogError.Write(ex, "GetRegTrialMarkerNameAndPath")
    End Try
    Return String.Empty
  End Function

#End Region

End Class
