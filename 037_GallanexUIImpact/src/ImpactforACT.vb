' Connects this add-in to the ACT! host and sets up its session at logon. OnLoad keeps the
' dashboards assembly in the Tools folder up to date, stores the host application and framework,
' hooks BeforeLogoff, UIClosing and AfterLogon, and then loads preferences. ACTAPP_AfterLogon
' checks whether the current database and user may run the add-in and sets ApplicationMode. In
' Session mode it calls ACTAPP_BeforeLogoff and returns early. Otherwise it starts the memory and
' navigation timers, adds the Memory toolbar item, restores or backs up workgroup settings, and
' finally runs AfterLogon and creates the ContactUIManager. OnUnLoad closes the container forms
' without prompting and disposes their views.
Option Explicit On

Imports Act.UI
Imports System.IO
Imports System.Xml
Imports System.Windows.Forms
Imports Infragistics.Win.UltraWinExplorerBar
Imports Act.UI.Core
Imports Gallanex.Common.Utilities.ACTImpactToolkit
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Classes.ACTAPPFunctions
Imports Gallanex.Common.Classes.ACTDataDefinitions
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Views
Imports Gallanex.UI.Toolkit.HookForms

Partial Public Class ImpactforACT
    Implements IPlugin

#Region "private constants and variables"

    Private Version5_StartupQuery As Boolean = False
    Private Const PluginMode As PluginMode = PluginMode.Professional
    Private SessionType As SessionType = SessionType.TrialUser
    Private ProductMode As ProductMode
    ''' <summary>
    ''' Starts as MiniBar. ACTAPP_AfterLogon changes it to Session when the database is not listed
    ''' in the admin XML. For non-administrators it takes the AppMode from the users XML.
    ''' Administrators are always set to MiniBar.
    ''' </summary>
    Public ApplicationMode As ApplicationMode = ApplicationMode.MiniBar
    Private HostApplication As ActApplication
    Private HostFramework As Act.Framework.ActFramework
    Private odsSubEntities As New DataSet
    Friend Shared WelcomeWizard As WelcomeWizard
    Private usrViewReports As Gallanex.Common.DocEngine.usrViewReports
    Private usrViewContactList As Gallanex.Common.Views.usrViewGeneric
    Private usrViewGroupList As Gallanex.Common.Views.usrViewGeneric
    Private usrViewCompanyList As Gallanex.Common.Views.usrViewGeneric

    'Custom view declarations
    Private UsrViewCalendar As Gallanex.Common.Views.UsrViewCalendar
    Private UsrViewTaskList As Gallanex.Common.Views.UsrViewTaskList
    Private UsrViewOpportunityList As Gallanex.Common.Views.UsrViewOpportunityList
    Private CustomViewArray As New ArrayList
    Private CurrentfrmViewGeneric As frmViewGeneric = Nothing
    'UsrView for TabControls
    Private usrTaskListTabControl As usrTabControlTaskList 'Should Better be called usrTaskListCompanyDetails as, it is the common TabControl
    Private UsrViewTaskListCompanyDetails As Gallanex.Common.Views.UsrViewTaskList
    Private UsrViewTaskListGroupDetails As Gallanex.Common.Views.UsrViewTaskList
    Private UsrViewTaskListOpportunityDetails As Gallanex.Common.Views.UsrViewTaskList
    Private usrViewOpportunityTabControl As usrTabControlOpportunity
    Private UsrViewOpportunityListCompanyDetails As Gallanex.Common.Views.UsrViewOpportunityList
    Private UsrViewOpportunityListGroupDetails As Gallanex.Common.Views.UsrViewOpportunityList


    'Preferences Objects
    Friend Shared Preferences As Preferences_Impact
    Private PreferencesCalendar As Preferences_Calendar
    Private PreferencesTaskList As Preferences_TaskList
    Private PreferencesOpportunityList As Preferences_OpportunityList
    Private PreferencesContactList As Preferences_View
    Private PreferencesGroupList As Preferences_View
    Private PreferencesCompanyList As Preferences_View
    Private PreferencesResources As Preferences_View
    Private PreferencesMemory As Preferences_Memory
    Private PreferencesReportRuntime As Preferences_View
    Private PreferencesNoteList As Preferences_View
    Private PreferencesHistoryList As Preferences_View

    Private loFormFloat As Boolean = False
    ' Debug mode: each view's own MasterSwitch preference replaces the database switch (off).
    Private oDebugMode As Boolean = False
    Private oFormContainerContactList As frmContainer
    Private oFormContainerGroupList As frmContainer
    Private oFormContainerCompanyList As frmContainer
    Private oFormContainerCalendar As frmContainer
    Private oFormContainerTaskList As frmContainer
    Private oFormContainerOpportunityList As frmContainer


    ''' <summary>
    ''' A Windows Forms timer, so its Tick runs on the UI thread. ACTAPP_AfterLogon starts it with a
    ''' 1000 ms interval once AfterLogon has finished.
    ''' </summary>
    Private tmrRefreshNavBar As New Timer
    Private CurrentViewName As String = String.Empty

    Private ToolBarContact As Boolean = False
    Private ToolBarCompany As Boolean = False
    Private ToolBarGroup As Boolean = False
    Private ToolBarOpportunity As Boolean = False

    'Command Bar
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

    Private FirstTimeLoadRenameViews As Boolean = True
    Private ContactUIManager As ContactUIManager
    Public Shared aNuPicklistControlRenameViews As New ArrayList

    'Add Contact Fields as Columns On ListView when in Compact Mode
    Public Shared aContactCheckBoxRenameViews As New ArrayList
    Public Shared oDSEmailTemplates As New DataSet

    Private SwitchStartupRememberViewFirstTime As Boolean = True
    Private SwitchStartupRememberCustomViewFirstTime As Boolean = True

    Private VisualStyleManager As usrVisualStyleManager = Nothing
    Private UIMathEventLoadedContacts As Boolean = False
    Private UIMathEventLoadedCompanies As Boolean = False
    Private UIMathEventLoadedGroups As Boolean = False
    Private UIMathEventLoadedOpportunities As Boolean = False

    ''' <summary>
    ''' ACTAPP_AfterLogon sets this to Nothing before the timers start. VisibleChanged is attached
    ''' only if something has assigned it again by the end of that handler.
    ''' </summary>
    Friend Shared WithEvents UltraExplorerBar As UltraExplorerBar
    Private FirstTimeLoadNavBar As Boolean = True
    Private FirstTimeLoadNavBarOutLook As Boolean = True

    Public Const GALLANEX_URN_VIEW As String = "act-ui://com.act/application/menu/view/"
    Public Const GALLANEX_URN_VIEW_NEW As String = GALLANEX_URN_VIEW + "CreateNewView"

    'CustomView Reset, when OnLoadNavBarEHCalendar renames Views
    Private CustomViewsAddTabsContactDetail As Boolean = True
    Private CustomViewsAddTabsCompanyDetails As Boolean = True
    Private CustomViewsAddTabsGroupDetails As Boolean = True
    Private CustomViewsAddTabsOppotyunityDetails As Boolean = True

    ' Forms Docking in FFForm
    Friend WithEvents ACTForm As Form
    Friend WithEvents ACTToolkitButton As Button

#Region "Memory Management"
    'Memory Management
    Private tmrRefreshToolBar As New Timer
    ''' <summary>
    ''' Ticks every 5000 ms once ACTAPP_AfterLogon enables it. tmrRefreshToolBar gets its handler at
    ''' the same point, but that handler does not enable it.
    ''' </summary>
    Private tmrRefreshMemory As New Timer
    Private BaseLineMemoryUsage As Integer = 0
    Private CurrentMemoryUsage As Integer = 0
    Private CurrentMemoryUsageString As String = "NA"
    Private ACTViewLoadedOnStartup As Boolean = False
    ''' <summary>
    ''' AMM_urn_ToolBar is the URN under which ACTAPP_AfterLogon adds the "Memory" toolbar item.
    ''' </summary>
    Dim AMM_urn_Menu As String = "act-ui://com.act/application/menu/tools/MemResetMenu"
    Dim AMM_urn_ToolBar As String = "act-ui://com.act/application/menu/tools/MemResetToolBar"

    Private ACTProcessName = System.Reflection.Assembly.GetEntryAssembly.ToString.Substring(0, System.Reflection.Assembly.GetEntryAssembly.ToString.IndexOf(","))
    ''' <summary>
    ''' Win32 declaration used to set a process's minimum and maximum working-set sizes.
    ''' </summary>
    Private Declare Function SetProcessWorkingSetSize Lib "kernel32.dll" (ByVal process As IntPtr, ByVal minimumWorkingSetSize As Integer, ByVal maximumWorkingSetSize As Integer) As Integer

#End Region

#End Region


#Region "ACT Interfaces"

    ' The OnLoad method is called during ACT! application startup.  The ActApplication is 
    ' then made available for reference within the class module.
    Private Sub IPlugIn_OnLoad(ByVal ActApplication As ActApplication) Implements IPlugin.OnLoad

        Try
            Dim managedGallanexDashboardLocation As FileInfo
            Dim acitveGallanexDashboardLocation As FileInfo
            ' debugobj starts False, so the Else branch runs. Inside that branch the same variable
            ' is reused to hold whether the Plugins copy of the dashboards DLL exists.
            Dim debugobj As Boolean = False
            If debugobj = True Then
                If File.Exists("Gallanex.UI.Impact.v4.dll") Then Exit Sub 'This code for Testing the Exe as a Plugin
            Else
                Try
                    ' When Tools has no dashboards DLL, it is copied from Plugins without
                    ' overwrite. The .pdb is copied whenever Plugins has one, even if the DLL was
                    ' not found. A copy that fails, for example because the target already exists,
                    ' is caught and logged under "CopyDashboard".
                    If Not File.Exists(Application.StartupPath & "\Tools\" & "Gallanex.Common.Dashboards.v4.dll") Then
                        debugobj = File.Exists(Application.StartupPath & "\Plugins\" & "Gallanex.Common.Dashboards.v4.dll")
                        If debugobj Then File.Copy(Application.StartupPath & "\Plugins\" & "Gallanex.Common.Dashboards.v4.dll", Application.StartupPath & "\Tools\" & "Gallanex.Common.Dashboards.v4.dll")
                        If File.Exists(Application.StartupPath & "\Plugins\" & "Gallanex.Common.Dashboards.v4.pdb") Then File.Copy(Application.StartupPath & "\Plugins\" & "Gallanex.Common.Dashboards.v4.pdb", Application.StartupPath & "\Tools\" & "Gallanex.Common.Dashboards.v4.pdb")
                    Else
                        ' When both copies exist, the Tools copy is overwritten only if the
                        ' Plugins copy has a later LastWriteTime. Equal or newer Tools files are
                        ' left alone. If the Plugins file is missing, FileInfo reports a very
                        ' early placeholder time, so the comparison is false and nothing is
                        ' copied.
                        managedGallanexDashboardLocation = New FileInfo(Application.StartupPath & "\Tools\" & "Gallanex.Common.Dashboards.v4.dll")
                        acitveGallanexDashboardLocation = New FileInfo(Application.StartupPath & "\Plugins\" & "Gallanex.Common.Dashboards.v4.dll")
                        If managedGallanexDashboardLocation.LastWriteTime < acitveGallanexDashboardLocation.LastWriteTime Then File.Copy(Application.StartupPath & "\Plugins\" & "Gallanex.Common.Dashboards.v4.dll", Application.StartupPath & "\Tools\" & "Gallanex.Common.Dashboards.v4.dll", True)
                    End If
                Catch ex As Exception
                    LogError.Write(ex, "CopyDashboard")
                End Try
            End If

            ' HostFramework is taken from the host here. ACTAPP_AfterLogon uses it throughout, so
            ' this assignment must run before the AfterLogon handler can fire.
            HostApplication = ActApplication
            HostFramework = HostApplication.ActFramework

            ' Add event handlers for the ACT! events.

            AddHandler HostApplication.BeforeLogoff, AddressOf ACTAPP_BeforeLogoff
            AddHandler HostApplication.UIClosing, AddressOf ACTAPP_UIClosing
            AddHandler HostApplication.AfterLogon, AddressOf ACTAPP_AfterLogon

        Catch ex As Exception
            LogError.Write(ex, "HostApplication")
        End Try

        ' Kept in its own Try, so preferences still load even if the dashboard copy or the handler
        ' hookup above threw.
        Try
            LoadPreferences()
        Catch ex As Exception
            LogError.Write(ex, "LoadPreferences")
        End Try


    End Sub
    ' The OnUnload method is called during ACT! application shutdown.  Any application clean-up operations 
    ' such as resource release are performed here.
    Private Sub IPlugIn_OnUnLoad() Implements IPlugin.OnUnLoad

        ' Each of the four containers has AskToClose cleared before Close, so host shutdown is not
        ' held up by a prompt; the matching view is then disposed. The order is contact list,
        ' calendar, task list, opportunity list. Any exception ends the cleanup at that point
        ' without logging, leaving later containers as they are.
        Try
            ' Contact List
            If Not oFormContainerContactList Is Nothing Then
                oFormContainerContactList.AskToClose = False
                oFormContainerContactList.Close()
            End If
            If Not usrViewContactList Is Nothing Then usrViewContactList.Dispose()

            ' Calendar
            If Not oFormContainerCalendar Is Nothing Then
                oFormContainerCalendar.AskToClose = False
                oFormContainerCalendar.Close()
            End If
            If Not UsrViewCalendar Is Nothing Then UsrViewCalendar.Dispose()
            ' Task List
            If Not oFormContainerTaskList Is Nothing Then
                oFormContainerTaskList.AskToClose = False
                oFormContainerTaskList.Close()
            End If
            If Not UsrViewTaskList Is Nothing Then UsrViewTaskList.Dispose()

            ' Opportunity
            If Not oFormContainerOpportunityList Is Nothing Then
                oFormContainerOpportunityList.AskToClose = False
                oFormContainerOpportunityList.Close()
            End If
            If Not UsrViewOpportunityList Is Nothing Then UsrViewOpportunityList.Dispose()
        Catch ex As Exception
        End Try

    End Sub

#End Region

#Region "ACT Events"
    ''' <summary>
    ''' Runs each step in its own Try so one failure does not stop the rest. The order is: database
    ''' check, diagnostics prompt, memory timers and toolbar, settings restore or backup, subscriber
    ''' layouts, user mode, then AfterLogon and the ContactUIManager. Each step that selects Session
    ''' mode calls ACTAPP_BeforeLogoff and returns before any later step runs.
    ''' </summary>
    Friend Sub ACTAPP_AfterLogon(ByVal Sender As Object, ByVal e As System.EventArgs)

        Try
            Dim DatabaseName As String
            ' Despite its name, this holds the add-in's folder under Plugins, not a database name.
            DatabaseName = Application.StartupPath + "\Plugins\Gallanex Computing\"
            Dim DatabaseLocationXML As Object = DatabaseName + "ImpactV4Databases.Admin.XML"
            ' If the admin XML exists, the current database must appear in it, or the add-in
            ' switches to Session mode and stops. The match ignores case, so a row "Sales" accepts
            ' the database "SALES". With no file, every database is allowed.
            If File.Exists(DatabaseLocationXML) Then
                Dim oDataTable As New DataTable("ImpactV4Databases")
                ' Defining the column gives ReadXml a schema to load into, since a DataTable does
                ' not infer one from plain XML.
                oDataTable.Columns.Add(New DataColumn("DatabaseName"))
                oDataTable.ReadXml(DatabaseLocationXML)
                Dim found As Boolean = False
                For Each orow As DataRow In oDataTable.Rows
                    If orow("DatabaseName").ToString.ToUpper = HostFramework.CurrentDatabase.ToUpper Then found = True : Exit For
                Next
                oDataTable = Nothing
                If found = False Then
                    ApplicationMode = ApplicationMode.Session
                    ACTAPP_BeforeLogoff(HostApplication, Nothing)
                    Exit Sub
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "DatabaseBypass:ACTAPP_AfterLogon")
        End Try

        Try
            ' The prompt is skipped while C:\GallanexDebug.txt exists, so diagnostics can stay on
            ' without asking.
            If System.IO.File.Exists(LogError.DisplayErrorsFileName) AndAlso Not File.Exists("C:\GallanexDebug.txt") Then
                ' Answering Yes deletes the display-errors file, which turns diagnostics off for
                ' later logons as well. Answering No leaves it in place, so the question returns
                ' next time.
                If MessageBox.Show("Impact diagnostics is currently ON. This may cause a slower performance." & vbCr & vbCr & _
                                "Do you want to turn OFF diagnostics?", _
                                "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) _
                                = Windows.Forms.DialogResult.Yes Then
                    File.Delete(LogError.DisplayErrorsFileName)
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "Diagnostics:Startup")
        End Try

        If True Then
            Try
                ' Memory Management
                AddHandler tmrRefreshToolBar.Tick, AddressOf tmrRefreshToolBar_Tick
                AddHandler tmrRefreshMemory.Tick, AddressOf tmrRefreshMemory_Tick
                UltraExplorerBar = Nothing
                ' The memory timer runs every 5 seconds from here on.
                tmrRefreshMemory.Enabled = True
                tmrRefreshMemory.Interval = 5000
                Dim iconMemory As System.Drawing.Image = Nothing
                ' Strings compare case-sensitively here, and UCase("About") is "ABOUT". So only a
                ' stored value of exactly "ABOUT" makes the Memory button open About; any other
                ' value, including "About", makes it reset memory.
                If Preferences.GetValue("ToolbarClickEvent") = UCase("About") Then
                    Gallanex.Common.Classes.ACTAPPFunctions.AddToolBarItem(AMM_urn_ToolBar, "URN", "Memory", AddressOf OpenAbout, iconMemory, iconMemory, 0, False, HostApplication)
                Else
                    Gallanex.Common.Classes.ACTAPPFunctions.AddToolBarItem(AMM_urn_ToolBar, "URN", "Memory", AddressOf ResetMemory_click, iconMemory, iconMemory, 0, False, HostApplication)
                End If
            Catch ex As Exception
                LogError.Write(ex, "ACTAPP_AfterLogon:MemoryManagement")
            End Try


            'Next segment of code relies upon the the Act Framework created first.
            Try
                ' When the workgroup has no Gallanex folder, settings are restored from the Backup
                ' zip if it exists. If neither the folder nor the zip is there, nothing is
                ' restored.
                If Not System.IO.Directory.Exists(HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Gallanex\") Then
                    Dim additionalText As String = HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Backup\Gallanex.UI.Impact.v4.zip"
                    If System.IO.File.Exists(additionalText) Then
                        Gallanex.Common.Toolkit.Backup.RestoreImpactSettings(HostFramework, additionalText)
                    End If
                Else
                    ' When the workgroup folder exists, a backup is taken only if
                    ' CanUserModifyDatabase returns False; otherwise this step does nothing.
                    If Not ACTData.CanUserModifyDatabase(HostFramework) Then Gallanex.Common.Toolkit.Backup.BackupImpactSettings(HostFramework)

                End If
            Catch ex As Exception
                LogError.Write(ex, "BackupImpactSettings")
            End Try


            Try
                ' On subscriber databases, the Layouts zip is unpacked into the workgroup folder
                ' only when its LastWriteTime, as a string, differs from the stored
                ' lastremoteZipDate. The new time is then saved. An unchanged zip is skipped, and
                ' a replaced zip is unpacked once.
                If HostFramework.ActDatabase.IsSubscriber Then
                    Dim additionalText As String = HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Layouts\Gallanex.UI.Impact.v4.zip"
                    If System.IO.File.Exists(additionalText) Then

                        If Not Preferences.GetValue("lastremoteZipDate") = New FileInfo(additionalText).LastWriteTime.ToString() Then
                            Gallanex.Common.Utilities.Zip.ZipUtil.UnZipFiles(additionalText, HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Gallanex\", "", False)
                            Preferences.SetValue("lastremoteZipDate", New FileInfo(additionalText).LastWriteTime.ToString())
                        End If
                    End If
                End If
            Catch ex As Exception
                LogError.Write(ex, "AfterLogon:IsSubscriber: " & HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Layouts\Gallanex.UI.Impact.v4.zip")
            End Try

        End If

        Try
            ' Role is compared by reference with Role_Administrator. Administrators always get
            ' MiniBar. Other users take their AppMode from the first row of Users.Admin.XML whose
            ' UserID equals their My Record ID. If the file is missing or has no matching row, the
            ' mode set earlier stays.
            If HostFramework.Users.GetUser(HostFramework.Contacts.GetMyRecord.ID).Role IsNot HostFramework.Roles.Role_Administrator Then
                Dim Workgrouppath As String = HostFramework.SupplementalFileManager.Workgroup.Path
                Dim UsersDirectoryName As String = Workgrouppath & "\Gallanex\Impact" & "\Users\"
                Dim UsersDatabaseLocationXML As Object = UsersDirectoryName & "Users.Admin.XML"
                If File.Exists(UsersDatabaseLocationXML) Then
                    Dim oDataTable As New DataTable("AvailUsers")
                    oDataTable.ReadXml(UsersDatabaseLocationXML)
                    For Each orow As DataRow In oDataTable.Rows
                        If orow("UserID") = HostFramework.Contacts.GetMyRecord.ID.ToString Then
                            ' The cell value is compared against each enum case. A Session row
                            ' puts the user in Session mode, calls the logoff handler and ends the
                            ' method, so nothing after this point runs for that user.
                            Select Case orow("AppMode")
                                Case ApplicationMode.Session
                                    ApplicationMode = ApplicationMode.Session
                                    ACTAPP_BeforeLogoff(HostApplication, Nothing)
                                    Exit Sub
                                Case ApplicationMode.Professional
                                    ApplicationMode = ApplicationMode.Professional
                                Case ApplicationMode.MiniBar
                                    ApplicationMode = ApplicationMode.MiniBar
                            End Select
                            ' Stops at the first matching row, so any later rows for the same user
                            ' are ignored.
                            Exit For
                        End If
                    Next
                    oDataTable = Nothing
                End If
            Else
                ApplicationMode = ApplicationMode.MiniBar
            End If
        Catch ex As Exception
            LogError.Write(ex, "AfterLogon:isNot Role_Administrator: " & HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Layouts\Gallanex.UI.Impact.v4.zip")
        End Try


        Try
            AfterLogon()

            If True Then
                ' Lets pending UI messages be processed after AfterLogon, before the navigation
                ' timer starts ticking every second.
                System.Windows.Forms.Application.DoEvents()
                AddHandler tmrRefreshNavBar.Tick, AddressOf tmrRefreshNavBar_tick
                tmrRefreshNavBar.Enabled = True
                tmrRefreshNavBar.Interval = 1000
            Else
                tmrRefreshNavBar.Enabled = False
            End If

            ' Created only after AfterLogon has run, and given the same shared Preferences
            ' instance the rest of the class reads.
            Me.ContactUIManager = New ContactUIManager(HostApplication, HostFramework, Preferences)

            If Not UltraExplorerBar Is Nothing Then
                AddHandler UltraExplorerBar.VisibleChanged, AddressOf UltraExplorerBar_VisibleChanged
            End If

        Catch ex As Exception
            LogError.Write(ex, "ACTAPP_AfterLogon")
        End Try
    End Sub

#End Region


#Region "Properties and functions"
    Private _oDSMathFunctions As DataSet
    Private Property oDSMathFunctions() As DataSet
        Get
            ' Loaded lazily on the first Get. Setting the property to Nothing makes the next Get
            ' reload the data from Preferences.
            If _oDSMathFunctions Is Nothing Then _oDSMathFunctions = Preferences.GetMathFunctionsDataSet()
            Return _oDSMathFunctions
        End Get
        Set(ByVal value As DataSet)
            _oDSMathFunctions = value
        End Set
    End Property

    Private ReadOnly Property AllowCustonContactForm() As Boolean
        Get
            ' The match is case-sensitive, so only "TRUE" enables the option; "True" or "true"
            ' returns False.
            If Preferences.GetValue("AllowCustonContactForm") = "TRUE" Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    Private ReadOnly Property HostApplicationIsMDI() As Boolean
        Get
            Dim IsMDI As String = String.Empty
            ' Reads the host's own user preference StartUp/IsMDI. Unlike the properties above, it
            ' is compared after ToUpper, so "true" and "True" both count as MDI.
            IsMDI = HostApplication.ActFramework.Preferences.UserPreferences.GetStringValue("StartUp/IsMDI")
            If IsMDI.ToUpper = "TRUE" Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    Private ReadOnly Property MathFunctionSwitch() As Boolean
        Get
            Return True
        End Get
    End Property
#End Region

#Region "BackgroundWorker for UserDefined field description"

    Private Sub bw_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs)

        Try

        Catch ex As Exception
            LogError.Write(ex, "bw_DoWork")
        End Try
    End Sub

    Private Sub bw_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs)

        Try



        Catch ex As Exception
            LogError.Write(ex, "bw_ProgressChanged")
        End Try

    End Sub

    ''' <summary>
    ''' Shared field initializers run once, when the class is first used, so every instance sees the
    ''' same AssemblyInfoEx and LocalACTHook objects.
    ''' </summary>
    Friend Shared AssemblyInfo As New AssemblyInfoEx()
#End Region

#Region "Public Methods"

    Friend Shared ACTHooks As New LocalACTHook


#End Region

End Class
