' Plugs the add-in into the host CRM application and sets it up for each login. OnLoad keeps the
' host application and framework, subscribes to the logon, logoff and UI-closing events, and
' builds the preference objects. After each logon, ACTAPP_AfterLogon works through the database
' list, the diagnostics prompt and the per-user mode list, any of which can stop the add-in by
' calling ACTAPP_BeforeLogoff, before it calls AfterLogon and builds a ContactUIManager.
' Preferences, ACTHooks and UltraExplorerBar are Shared, so every instance sees whichever object
' was assigned last. OnUnLoad closes the container forms and disposes the views it finds.
Imports Act.UI.Core
Imports System.IO

Imports Gallanex.UI.Toolkit
Imports Act.UI
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Classes
Imports Gallanex.Common.TaskList
Imports Gallanex.Common.Views
Imports System.Collections
Imports Act.Shared
Imports Act.Framework.MutableEntities
Imports Act.Framework
Imports Act.Framework.Shared

Imports Gallanex.Common.GridEx
Imports Gallanex.Common.DocEngine

Imports System.Runtime.InteropServices
Imports Gallanex.Common.Hook
Imports System.Windows.Forms
Imports System.Reflection
Imports Infragistics.Win.UltraWinExplorerBar

Imports System.Timers
Imports System.ComponentModel

Imports ActAppObjects = Gallanex.Common.Classes.ACTAPPFunctions

Partial Public Class ImpactforACT
    Implements IPlugin

    Private Version5_StartupQuery As Boolean = False
    Private SessionType As GallanexEnumorators.SessionType = 0
    ''' <summary>
    ''' Read by CreateCustomViews and CreateCustomViewResources, which do nothing when it holds
    ''' either of the two expired modes.
    ''' </summary>
    Private ProductMode As GallanexEnumorators.ProductMode
    ''' <summary>
    ''' Starts as RunTime. ACTAPP_AfterLogon writes the raw values 0, 1 or 2 here, matching its
    ''' DesignTime, Configuration and RunTime branches, and an admin always gets 2.
    ''' </summary>
    Public ApplicationMode As GallanexEnumorators.ApplicationMode = GallanexEnumorators.ApplicationMode.RunTime
    Private HostApplication As ActApplication
    Private HostFramework As ActFramework
    ''' <summary>
    ''' Filled by LoadPreferences only when logged on, then passed to GetSubEntitiesDataTableOptions
    ''' to build a missing per-user views file.
    ''' </summary>
    Private odsSubEntities As New DataSet
    Friend Shared WelcomeWizard As WelcomeWizard
    Private usrViewReports As usrViewReports
    Private usrViewContactList As usrViewGeneric
    Private usrViewGroupList As usrViewGeneric
    Private usrViewCompanyList As usrViewGeneric
    Private UsrViewCalendar As UsrViewCalendar
    Private UsrViewTaskList As UsrViewTaskList
    Private UsrViewOpportunityList As UsrViewOpportunityList
    Private CustomViewArray As New ArrayList
    Private CurrentfrmViewGeneric As frmViewGeneric = Nothing

    Private usrTaskListTabControl As usrTabControlTaskList
    Private UsrViewTaskListCompanyDetails As UsrViewTaskList
    Private UsrViewTaskListGroupDetails As UsrViewTaskList
    Private UsrViewTaskListOpportunityDetails As UsrViewTaskList

    Private usrViewOpportunityTabControl As usrTabControlOpportunity
    Private UsrViewOpportunityListCompanyDetails As UsrViewOpportunityList
    Private UsrViewOpportunityListGroupDetails As UsrViewOpportunityList

    ''' <summary>
    ''' Shared and replaced on every LoadPreferences call. AllowCustonContactForm, the
    ''' oDSMathFunctions getter and each ContactUIManager read whichever instance is current.
    ''' </summary>
    Friend Shared Preferences As Gallanex.Common.Classes.Preferences_Impact
    Private PreferencesCalendar As Gallanex.Common.Classes.Preferences_Calendar
    Private PreferencesTaskList As Gallanex.Common.Classes.Preferences_TaskList
    Private PreferencesOpportunityList As Gallanex.Common.Classes.Preferences_OpportunityList
    Private PreferencesContactList As Gallanex.Common.Classes.Preferences_View
    Private PreferencesGroupList As Gallanex.Common.Classes.Preferences_View
    Private PreferencesCompanyList As Gallanex.Common.Classes.Preferences_View
    Private PreferencesResources As Gallanex.Common.Classes.Preferences_View
    Private PreferencesMemory As Gallanex.Common.Classes.Preferences_Memory
    Private PreferencesReportRuntime As Gallanex.Common.Classes.Preferences_View
    Private PreferencesNoteList As Gallanex.Common.Classes.Preferences_View
    Private PreferencesHistoryList As Gallanex.Common.Classes.Preferences_View

    Private loFormFloat As Boolean = False
    Private oFormContainerContactList As frmContainer

    Private oFormContainerGroupList As frmContainer
    Private oFormContainerCompanyList As frmContainer
    Private oFormContainerCalendar As frmContainer
    ''' <summary>
    ''' Created once when the type is initialised and shared by every instance of the class.
    ''' </summary>
    Friend Shared ACTHooks As New Gallanex.UI.Toolkit.HookForms.LocalACTHook
    Private oFormContainerTaskList As frmContainer
    Private oFormContainerOpportunityList As frmContainer
    ''' <summary>
    ''' ACTAPP_AfterLogon switches this timer off once AfterLogon has run.
    ''' </summary>
    Private tmrRefreshNavBar As New Windows.Forms.Timer
    Private CurrentViewName As String = String.Empty
    Private ToolBarContact As Boolean = False
    Private ToolBarCompany As Boolean = False
    Private ToolBarGroup As Boolean = False
    Private ToolBarOpportunity As Boolean = False
    Private tbACTCalendarMoveFoward As CommandBarControl
    Private tbACTCalendarMovePrevious As CommandBarControl
    Private tbACTCalendarCalendarToday As CommandBarControl
    Private tbACTCalendarPrint As CommandBarControl
    Private tbACTCalendarQuickPrint As CommandBarControl
    Private tbACTContactListMoveFirst As CommandBarControl
    Private tbACTContactListMoveFoward As CommandBarControl
    Private tbACTContactListMovePrevious As CommandBarControl
    Private tbACTContactListMoveLast As CommandBarControl
    Private tbACTContactListCustomizeColumns As CommandBarControl
    Private tbACTContactListExportToExcel As CommandBarControl
    Private tbACTContactListPrint As CommandBarControl
    Private tbACTContactListQuickPrint As CommandBarControl

#Region " Rename Views "
    ''' <summary>
    ''' Shared lists for the rename-views feature, so every instance reads and writes the same
    ''' entries.
    ''' </summary>
    Public Shared aNuPicklistControlRenameViews As New ArrayList
    Public Shared aContactCheckBoxRenameViews As New ArrayList
    Private FirstTimeLoadRenameViews As Boolean = True
#End Region

    Private ContactUIManager As ContactUIManager
    Private SwitchStartupRememberViewFirstTime As Boolean = True
    Private SwitchStartupRememberCustomViewFirstTime As Boolean = True
    Private VisualStyleManager As Gallanex.Common.Views.usrVisualStyleManager = Nothing

#Region " Properties "

#Region " Friend(s) "
    ''' <summary>
    ''' Shared WithEvents field. ACTAPP_AfterLogon attaches a VisibleChanged handler only when it is
    ''' already set at logon.
    ''' </summary>
    Friend Shared WithEvents UltraExplorerBar As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBar
    Friend WithEvents ACTForm As System.Windows.Forms.Form
    Friend WithEvents ACTToolkitButton As System.Windows.Forms.Button

#End Region

    ''' <summary>
    ''' Loads lazily: the first read with an empty backing field fetches the dataset from
    ''' Preferences. LoadPreferences assigns it through the setter, so later reads return that
    ''' dataset instead of fetching again.
    ''' </summary>
    Private Property oDSMathFunctions As DataSet
        Get
            If _oDSMathFunctions Is Nothing Then
                _oDSMathFunctions = Preferences.GetMathFunctionsDataSet
            End If
            Return _oDSMathFunctions
        End Get
        Set(value As DataSet)
            _oDSMathFunctions = value
        End Set
    End Property

    ''' <summary>
    ''' The comparison is exact and case-sensitive. Only the stored text "TRUE" returns True, so
    ''' "true" or a missing value gives False.
    ''' </summary>
    Private ReadOnly Property AllowCustonContactForm As Boolean
        Get
            If Preferences.GetValue("AllowCustonContactForm") = "TRUE" Then
                Return True
            End If
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Reads the host's StartUp/IsMDI user preference, so HostApplication must already be set by
    ''' OnLoad. Uppercasing first makes "true" and "True" count as well.
    ''' </summary>
    Private ReadOnly Property HostApplicationIsMDI As Boolean
        Get
            Dim strIsMDI As String = String.Empty
            strIsMDI = HostApplication.ActFramework.Preferences.UserPreferences.GetStringValue("StartUp/IsMDI")
            If strIsMDI.ToUpper = "TRUE" Then
                Return True
            End If
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Returns True unconditionally, so any caller that checks it always takes the math-function
    ''' path.
    ''' </summary>
    Private ReadOnly Property MathFunctionSwitch As Boolean
        Get
            Return True
        End Get
    End Property

#End Region

#Region " Local Variables "
    Private FirstTimeLoadNavBar As Boolean = True
    Private FirstTimeLoadNavBarOutLook As Boolean = True
    ''' <summary>
    ''' Prefix for the host's view-menu URNs. GALLANEX_URN_VIEW_NEW is this prefix with
    ''' CreateNewView appended.
    ''' </summary>
    Public Const GALLANEX_URN_VIEW As String = "act-ui://com.act/application/menu/view/"
    Public Const GALLANEX_URN_VIEW_NEW As String = "act-ui://com.act/application/menu/view/CreateNewView"
    Private CustomViewsAddTabsContactDetail As Boolean = True
    Private CustomViewsAddTabsCompanyDetails As Boolean = True
    Private CustomViewsAddTabsGroupDetails As Boolean = True
    Private CustomViewsAddTabsOppotyunityDetails As Boolean = True
    Private tmrRefreshToolBar As New Windows.Forms.Timer
    Private tmrRefreshMemory As New Windows.Forms.Timer
    ''' <summary>
    ''' Memory figures shown by the memory feature. The text form reads "NA" until a measurement
    ''' replaces it.
    ''' </summary>
    Private BaseLineMemoryUsage As Integer = 0
    Private CurrentMemoryUsage As Integer = 0
    Private CurrentMemoryUsageString As String = "NA"
    Private ACTViewLoadedOnStartup As Boolean = False
    ''' <summary>
    ''' URNs for the memory-reset command, one for the Tools menu and one for the toolbar.
    ''' </summary>
    Private AMM_urn_Menu As String = "act-ui://com.act/application/menu/tools/MemResetMenu"
    Private AMM_urn_ToolBar As String = "act-ui://com.act/application/menu/tools/MemResetToolBar"
    ''' <summary>
    ''' Keeps the text of the entry assembly's full name up to the first comma, which is its simple
    ''' name. For "HostApp, Version=…, Culture=neutral" it yields "HostApp".
    ''' </summary>
    Private ACTProcessName As Object = Assembly.GetEntryAssembly().ToString().Substring(0, Assembly.GetEntryAssembly().ToString().IndexOf(","))

    ''' <summary>
    ''' Win32 import that sets the minimum and maximum working-set size for a process handle.
    ''' Passing -1 for both sizes is the well-known way to ask Windows to trim the process's working
    ''' set.
    ''' </summary>
    Private Declare Function SetProcessWorkingSetSize Lib "kernel32.dll" (ByVal process As IntPtr, ByVal minimumWorkingSetSize As Integer, ByVal maximumWorkingSetSize As Integer) As Integer

    Public Shared oDSEmailTemplates As New DataSet
    Friend Shared AssemblyInfo As New AssemblyInfoEx
#End Region

#Region " Local Events "
    ''' <summary>
    ''' One flag per entity type, recording whether the math-function event hookup has been done for
    ''' contacts, companies, groups and opportunities.
    ''' </summary>
    Private UIMathEventLoadedContacts As Boolean = False
    Private UIMathEventLoadedCompanies As Boolean = False
    Private UIMathEventLoadedGroups As Boolean = False
    Private UIMathEventLoadedOpportunities As Boolean = False
#End Region


#Region " Interface Properties/Methods "

    ''' <summary>
    ''' Runs once when the host loads the plugin. The first Try stores the host objects and attaches
    ''' the lifecycle handlers. The second Try builds preferences, so a failure while attaching
    ''' handlers is logged and does not stop LoadPreferences.
    ''' </summary>
    Private Sub OnLoad(ByVal ActApplication As ActApplication) Implements IPlugin.OnLoad
        Try
            ' The path is relative, so it is resolved against the process's current directory.
            ' Exit Sub leaves the whole method, so when the file is found no handlers are attached
            ' and LoadPreferences is skipped.
            If File.Exists("Gallanex.UI.Impact.v4.dll") Then
                Exit Sub
            End If

            HostApplication = ActApplication
            HostFramework = HostApplication.ActFramework

            AddHandler HostApplication.BeforeLogoff, AddressOf ACTAPP_BeforeLogoff
            AddHandler HostApplication.UIClosing, AddressOf ACTAPP_UIClosing
            AddHandler HostApplication.AfterLogon, AddressOf ACTAPP_AfterLogon

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "HostApplication")
        End Try

        Try
            LoadPreferences()
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "LoadPreferences")
        End Try
    End Sub

    ''' <summary>
    ''' Each container has AskToClose cleared before Close so it closes without asking, and its view
    ''' is disposed after it. Any exception is swallowed, and the remaining steps are then skipped.
    ''' </summary>
    Private Sub OnUnLoad() Implements IPlugin.OnUnLoad
        Try
            If oFormContainerContactList IsNot Nothing Then
                oFormContainerContactList.AskToClose = False
                oFormContainerContactList.Close()
            End If
            If usrViewContactList IsNot Nothing Then
                usrViewContactList.Dispose()
            End If

            If oFormContainerCalendar IsNot Nothing Then
                oFormContainerCalendar.AskToClose = False
                oFormContainerCalendar.Close()
            End If
            If UsrViewCalendar IsNot Nothing Then
                UsrViewCalendar.Dispose()
            End If

            If oFormContainerTaskList IsNot Nothing Then
                oFormContainerTaskList.AskToClose = False
                oFormContainerTaskList.Close()
            End If
            If UsrViewTaskList IsNot Nothing Then
                UsrViewTaskList.Dispose()
            End If

            If oFormContainerOpportunityList IsNot Nothing Then
                oFormContainerOpportunityList.AskToClose = False
                oFormContainerOpportunityList.Close()
            End If
            If UsrViewOpportunityList IsNot Nothing Then
                UsrViewOpportunityList.Dispose()
            End If

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Runs after every logon as a series of independent Try blocks. The database and user-mode
    ''' checks can end the method early through ACTAPP_BeforeLogoff, and then AfterLogon and the
    ''' ContactUIManager setup never run for that session.
    ''' </summary>
    Friend Sub ACTAPP_AfterLogon(Sender As Object, e As EventArgs)
        Try
            Dim oSessionStartup As String = System.Windows.Forms.Application.StartupPath + "\Plugins\Gallanex Computing\"

            Dim strImpactDatabases As Object

            ' The database list sits in the plugin folder under the host's startup path, not in
            ' the workgroup.
            strImpactDatabases = oSessionStartup & "ImpactV4Databases.Admin.XML"


            If File.Exists(strImpactDatabases) Then


                ' The DatabaseName column is added before ReadXml, so the XML rows load into that
                ' column of a table whose name matches the file's element name.
                Dim dtImpactv4Databases As New DataTable("ImpactV4Databases")
                dtImpactv4Databases.Columns.Add(New DataColumn("DatabaseName"))
                dtImpactv4Databases.ReadXml(strImpactDatabases)

                Dim DatabaseAvailable As Boolean = False
                For Each oRow As DataRow In dtImpactv4Databases.Rows
                    ' The comparison ignores case because both sides are uppercased, so "sales" in
                    ' the file matches a current database named "Sales".
                    If oRow("DatabaseName").ToString.ToUpper = HostFramework.CurrentDatabase.ToUpper Then
                        DatabaseAvailable = True
                        Exit For
                    End If
                Next oRow
                dtImpactv4Databases = Nothing

                ' Applies only when the list file exists; with no file, every database is allowed.
                ' An unlisted database sets mode 0 and runs the logoff teardown.
                If DatabaseAvailable = False Then
                    ApplicationMode = 0
                    ACTAPP_BeforeLogoff(HostApplication, Nothing)
                    Exit Sub
                End If
            End If


        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "DatabaseBypass:ACTAPP_AfterLogon")

        End Try


        'Check for Diagnostic File
        Try


            ' The prompt is suppressed whenever C:\GallanexDebug.txt exists. Answering Yes deletes
            ' the errors file, so diagnostics stay off in later sessions too.
            If File.Exists(Gallanex.Common.Utilities.LogError.DisplayErrorsFileName) Then
                If Not File.Exists("C:\GallanexDebug.txt") Then
                    If MessageBox.Show("Impact diagnostics is currently ON. This may cause a slower performance." & Chr(13) & Chr(13) & "Do you want to turn OFF diagnostics?", "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                        File.Delete(Gallanex.Common.Utilities.LogError.DisplayErrorsFileName)
                    End If
                End If
            End If

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "Diagnostics:Startup")
        End Try

        Try
            ' Administrators skip the user file entirely and always get mode 2.
            If Not (HostFramework.Users.GetUser(HostFramework.Contacts.GetMyRecord.ID).Role = HostFramework.Roles.Role_Administrator) Then
                ' The per-user files live in the workgroup's supplemental-files path, so all users
                ' of the workgroup share them.
                Dim UserDirectory As String = HostFramework.SupplementalFileManager.Workgroup.Path + "\Gallanex\Impact\Users\"

                Dim FileAvailUsers As Object = UserDirectory & "Users.Admin.XML"
                If File.Exists(FileAvailUsers) Then

                    Dim dtUserList As New DataTable("AvailUsers")
                    dtUserList.ReadXml(FileAvailUsers)

                    For Each oRow As DataRow In dtUserList.Rows

                        ' Rows are matched on the current user's contact ID as text, and only the
                        ' first matching row is used.
                        If oRow("UserID") = HostFramework.Contacts.GetMyRecord.ID.ToString Then
                            ' An AppMode value that matches no Case leaves ApplicationMode as it
                            ' was, and the Exit For below still ends the loop. A user with no row
                            ' also keeps the current value.
                            Select Case oRow("AppMode")
                                Case GallanexEnumorators.ApplicationMode.DesignTime
                                    ApplicationMode = 0
                                    ' DesignTime users are torn down the same way as an unlisted
                                    ' database, so AfterLogon is never reached.
                                    ACTAPP_BeforeLogoff(HostApplication, Nothing)
                                    Exit Sub
                                Case GallanexEnumorators.ApplicationMode.Configuration
                                    ApplicationMode = 1
                                    Exit For
                                Case GallanexEnumorators.ApplicationMode.RunTime
                                    ApplicationMode = 2
                                    Exit For
                            End Select
                            Exit For
                        End If
                    Next oRow

                    dtUserList = Nothing
                End If
            Else
                ApplicationMode = 2
            End If


        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "AfterLogon:isNot Role_Administrator: " & HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Layouts\Gallanex.UI.Impact.v4.zip")
        End Try


        Try
            ' Reached only when neither check above exited. A throw here skips the timer and
            ' ContactUIManager steps that follow.
            Call AfterLogon()

            Me.tmrRefreshNavBar.Enabled = False

            ' Replaces the ContactUIManager that LoadPreferences built, using the Shared
            ' Preferences as they are at this logon.
            ContactUIManager = New ContactUIManager(HostApplication, HostFramework, Preferences)
            If Not UltraExplorerBar Is Nothing Then
                AddHandler UltraExplorerBar.VisibleChanged, AddressOf UltraExplorerBar_VisibleChanged
            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "ACTAPP_AfterLogon")
        End Try

    End Sub

    Private Sub bw_DoWork(sender As Object, e As DoWorkEventArgs)
        Try
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "bw_DoWork")
        End Try
    End Sub

    Private Sub bw_ProgressChanged(sender As Object, e As ProgressChangedEventArgs)
        Try

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "bw_ProgressChanged")

        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds every preference object. Workgroup path and database name come from the framework
    ''' only when logged on; otherwise both are left at String.Empty and passed on as such. The
    ''' whole body shares one Try, so an exception skips every later step, including the custom-view
    ''' UI refresh.
    ''' </summary>
    Private Sub LoadPreferences()
        Try

            Dim strWorkgroupPath As String = String.Empty
            Dim strCurrentDatabaseName As String = String.Empty

            If HostFramework.IsLoggedOn Then
                strWorkgroupPath = HostFramework.SupplementalFileManager.Workgroup.Path.ToString
                strCurrentDatabaseName = HostFramework.CurrentDatabase
            End If
            Preferences = New Gallanex.Common.Classes.Preferences_Impact _
            (Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) + "\Gallanex Impact V4\" + "\Gallanex.UI.Toolkit\" _
            , strWorkgroupPath)

            ' Set right after construction because the keys written below and other callers build
            ' on this name.
            Preferences.CurrentDatabaseName = strCurrentDatabaseName

            ' For Custom View Objects 
            If HostFramework.IsLoggedOn Then

                odsSubEntities = Preferences.GetSubEntitiesDataSet(HostFramework)

                Dim UserDirectory As String = HostFramework.SupplementalFileManager.Workgroup.Path + "\Gallanex\Impact\Users\"
                ' Each user has a views file named by their contact ID, under the workgroup Users
                ' folder.
                Dim FileAvailViews As String = UserDirectory & Me.HostFramework.Contacts.GetMyRecord.ID.ToString & ".xml"

                ' Builds the file only when it is missing. The following check is a separate If
                ' rather than an Else, so a file just created here is read in the same call.
                If Not File.Exists(FileAvailViews) Then
                    Preferences.GetSubEntitiesDataTableOptions(HostFramework, Gallanex.Common.Utilities.GallanexEnumorators.PluginMode.Impact, odsSubEntities, FileAvailViews)
                End If

                If File.Exists(FileAvailViews) Then
                    Dim dtUserSpecificViews As New DataTable("AvailViews")
                    dtUserSpecificViews.ReadXml(FileAvailViews)

                    'Default Views
                    For Each oRow As DataRow In dtUserSpecificViews.Rows
                        ' Key format is database, ".MasterSwitch.", then ViewKey. A database
                        ' "Sales" and ViewKey "Contacts" store ListView under
                        ' "Sales.MasterSwitch.Contacts".
                        Preferences.SetValue(Preferences.CurrentDatabaseName + ".MasterSwitch." + oRow("ViewKey"), oRow("ListView"))
                    Next oRow
                End If

            End If

            'Preferences
            PreferencesContactList = New Gallanex.Common.Classes.Preferences_View(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) + "\Gallanex Impact V4\" + "\Gallanex.Views.ContactList\", strWorkgroupPath, strCurrentDatabaseName, GallanexEnumorators.GallanexNavBarType.Contact, False, String.Empty)
            ' Each list view gets its own folder under the user's Documents plus the shared
            ' workgroup path, and these are built even when logged off.
            PreferencesGroupList = New Gallanex.Common.Classes.Preferences_View(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) + "\Gallanex Impact V4\" + "\Gallanex.Views.GroupList\", strWorkgroupPath, strCurrentDatabaseName, GallanexEnumorators.GallanexNavBarType.Group, False, String.Empty)
            PreferencesNoteList = New Gallanex.Common.Classes.Preferences_View(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) + "\Gallanex Impact V4\" + "\Gallanex.Views.NoteList\", strWorkgroupPath, strCurrentDatabaseName, GallanexEnumorators.GallanexNavBarType.Note, False, String.Empty)
            PreferencesHistoryList = New Gallanex.Common.Classes.Preferences_View(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) + "\Gallanex Impact V4\" + "\Gallanex.Views.HistoryList\", strWorkgroupPath, strCurrentDatabaseName, GallanexEnumorators.GallanexNavBarType.History, False, String.Empty)
            PreferencesCompanyList = New Gallanex.Common.Classes.Preferences_View(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) + "\Gallanex Impact V4\" + "\Gallanex.Views.CompanyList\", strWorkgroupPath, strCurrentDatabaseName, GallanexEnumorators.GallanexNavBarType.Company, False, String.Empty)
            ' The Calendar and OpportunityList constructors take no database name, so it is
            ' assigned right after. TaskList receives it in its constructor and is assigned again.
            PreferencesCalendar = New Preferences_Calendar(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) + "\Gallanex Impact V4\" + "\Gallanex.Views.Calendar\", strWorkgroupPath)
            PreferencesCalendar.CurrentDatabaseName = strCurrentDatabaseName
            PreferencesTaskList = New Preferences_TaskList(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) + "\Gallanex Impact V4\" + "\Gallanex.Views.TaskList\", strWorkgroupPath, strCurrentDatabaseName, String.Empty)
            PreferencesTaskList.CurrentDatabaseName = strCurrentDatabaseName

            PreferencesOpportunityList = New Preferences_OpportunityList(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) + "\Gallanex Impact V4\" + "\Gallanex.Views.OpportunityList\", strWorkgroupPath)
            PreferencesOpportunityList.CurrentDatabaseName = strCurrentDatabaseName
            PreferencesResources = New Preferences_View(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) + "\Gallanex Impact V4\" + "\Gallanex.Views.Resources\", strWorkgroupPath, strCurrentDatabaseName, "Resources", False, String.Empty)
            ' Memory preferences use the same Documents folder as the Resources preferences.
            PreferencesMemory = New Preferences_Memory(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) + "\Gallanex Impact V4\" + "\Gallanex.Views.Resources\", strWorkgroupPath, strCurrentDatabaseName)
            PreferencesReportRuntime = New Preferences_View(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) + "\Gallanex Impact V4\" + "\Gallanex.Views.ReportRuntime\", strWorkgroupPath, strCurrentDatabaseName, "RuntimeReports", False, String.Empty)
            ' Rename Views
            If HostFramework.IsLoggedOn Then
                ContactUIManager = New Toolkit.ContactUIManager(HostApplication, HostFramework, Preferences)

                ' Uppercased first, so any casing of "true" counts. When the switch is on, False
                ' is passed to ChangeMenuText, and True otherwise.
                If Preferences.GetValue("RenameViewsSwitch").ToString.ToUpper = "TRUE" Then
                    ContactUIManager.ChangeMenuText(HostApplication, HostFramework, "ALL", False)
                Else
                    ContactUIManager.ChangeMenuText(HostApplication, HostFramework, "ALL", True)
                End If
            End If


            ' Big Easy Toolbar
            If Preferences.GetValue("BigEasyToolbarSwitch") = "TRUE" Then
                ' With the switch on, the host's brandingTablePanel is hidden. With it off, the
                ' panel is made visible again only if it is currently hidden. Each step looks the
                ' control up afresh through FindControl.
                If HostApplication IsNot Nothing Then
                    If ACTAPPFunctions.FindControl("brandingTablePanel", HostApplication) IsNot Nothing Then
                        ACTAPPFunctions.FindControl("brandingTablePanel", HostApplication).Visible = False

                    End If
                End If
            Else
                If HostApplication IsNot Nothing Then
                    If ACTAPPFunctions.FindControl("brandingTablePanel", HostApplication) IsNot Nothing Then
                        If ACTAPPFunctions.FindControl("brandingTablePanel", HostApplication).Visible = False Then
                            ACTAPPFunctions.FindControl("brandingTablePanel", HostApplication).Visible = True

                        End If
                    End If
                End If
            End If


            ' Fetched from the newly built Preferences and stored through the setter, so the lazy
            ' getter returns this dataset from now on.
            oDSMathFunctions = Preferences.GetMathFunctionsDataSet


            ' Called in this order, removing first and then updating, after every preference
            ' object above exists.
            CustomViewsRemoveUI()
            CustomViewsUpdateUI()

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "CreatePreferences")
        End Try

    End Sub


#End Region

#Region " Local Methods "

    ''' <summary>
    ''' Returns at once for either expired product mode. Otherwise it calls each per-view creator in
    ''' this fixed order, passing False to ShowProgressbar every time.
    ''' </summary>
    Private Sub CreateCustomViews()

        If ProductMode = GallanexEnumorators.ProductMode.Expired_Demo_Expired Or ProductMode = GallanexEnumorators.ProductMode.Expired_Timed_Expired Then
            Exit Sub
        End If

        Me.CreateCustomViewResources(False)
        Me.CreateCustomViewReports(False)
        Me.CreateCustomViewContactList(False)
        Me.CreateCustomViewGroupList(False)
        Me.CreateCustomViewCompanyList(False)
        Me.CreateCustomViewCalendarView(False)
        Me.CreateCustomViewTaskList(False)
        Me.CreateCustomViewOpportunityList(False)

    End Sub


    ''' <summary>
    ''' Runs the same expired-mode check as CreateCustomViews before anything else.
    ''' </summary>
    Private Sub CreateCustomViewResources(ShowProgressbar As Boolean)

        If ProductMode = GallanexEnumorators.ProductMode.Expired_Demo_Expired Or ProductMode = GallanexEnumorators.ProductMode.Expired_Timed_Expired Then
            Exit Sub
        End If

    End Sub

#End Region

End Class
