' Wires the plugin into the host at logon and unwinds it at logoff. AfterLogon loads preferences,
' works out the session type and registration folder, and may stop early if a per-database user
' list denies the current user. It then sets up schema, licence mode, menus and command bindings.
' ACTAPP_BeforeLogoff reverses this by saving preferences, removing handlers and menus, and
' disposing the view controls. A timer polls for the host's explorer bar and attaches one-shot
' handlers that refresh the custom views. AddhandlersToolkit and RemovehandlersToolkit are a
' matched pair for event subscriptions and design-layout menu swaps.
Imports Infragistics.Win.UltraWinExplorerBar
Imports Act.UI
Imports bcParser.NET
Imports Gallanex.Common
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.WebService
Imports System.IO
Imports Infragistics.Win
Imports Janus.Windows.UI.Tab
Imports Janus.Windows.GridEX
Imports System.Runtime.InteropServices
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports Gallanex.Common.GridEx

Partial Public Class ImpactforACT
    Implements IPlugin
#Region "Private Declarations"

#End Region
#Region "IPlugin Members"

#End Region
#Region "Events"
    ''' <summary>
    ''' Each stage has its own Try, so a failure in one stage is logged and the next stage still
    ''' runs. The exceptions are the user-access check and its errors, which leave the Sub early,
    ''' and the outer Try, which also skips SetVisualStyleManager.
    ''' </summary>
    Friend Sub AfterLogon()
        Try
            Try
                ' A failure here is only logged, but later steps read Preferences, so they may see
                ' defaults or missing values.
                LoadPreferences()
            Catch ex As Exception
                LogError.Write(ex, "AfterLogon:LoadPreferences")
            End Try
            Dim CurrentPluginMode As PluginMode = PluginMode.Impact
            Dim strPSKU As String
            Dim strPName As String
            Dim strRegKeyFile As String
            Dim strPDesc As String
            Dim strPWebPage As String
            ' The SKU, name, key file, description and web page all come from the same PluginMode,
            ' so they describe one product and are passed together to the Registration constructor
            ' below.
            strPSKU = CStr(GallanexEnumorators.GetProductSKU(CurrentPluginMode))
            strPName = CStr(GallanexEnumorators.GetProductName(CurrentPluginMode))
            strRegKeyFile = CStr(GallanexEnumorators.GetProductRegistrationFile(CurrentPluginMode))
            strPDesc = CStr(GallanexEnumorators.GetProductDescription(CurrentPluginMode))
            strPWebPage = CStr(GallanexEnumorators.GetProductWebAboutPage(CurrentPluginMode))
            Dim RegistrationFolder As String = String.Empty
            Dim RegistrationMarker As String = String.Empty
            Try
                ' This default folder is kept only for console sessions; the RDP branch and the
                ' non-console block below replace it.
                RegistrationFolder = Registration.GetRegistrationDataPath(AssemblyInfo.FileNamePlugin)
                RegistrationMarker = GetRegTrialMarkerNameAndPath()

                Try
                    ' The session type is taken from the SessionName environment variable. An
                    ' unset variable means Console.
                    If Not System.Environment.GetEnvironmentVariable("SessionName") Is Nothing Then
                        ' Only the first three characters are compared after uppercasing, e.g.
                        ' "RDP-Tcp#2" gives "RDP". A value shorter than three characters makes
                        ' Substring throw, and the outer Catch then decides by server OS.
                        Select Case System.Environment.GetEnvironmentVariable("SessionName").ToUpper.Substring(0, 3)
                            Case "ICA"
                                SessionType = SessionType.Citrix
                            Case "RDP"
                                Try
                                    ' Both branches set the same CommonApplicationData path; they
                                    ' differ only in the SessionType recorded.
                                    If Utilities.OSInfo.GetIsOSServer Then
                                        'Registry is ok
                                        SessionType = SessionType.CitrixTerminalAdmin
                                        RegistrationFolder = System.Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\Gallanex Impact V4\" & "\" & AssemblyInfo.FileNamePlugin & "\"
                                    Else
                                        'terminal server session
                                        SessionType = SessionType.CitrixTerminalUser
                                        RegistrationFolder = System.Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\Gallanex Impact V4\" & "\" & AssemblyInfo.FileNamePlugin & "\"

                                    End If
                                Catch ex As Exception
                                    ' If the OS check itself fails inside an RDP session, the
                                    ' session is treated as an admin terminal session.
                                    SessionType = SessionType.CitrixTerminalAdmin
                                End Try

                            Case "CON"
                                SessionType = SessionType.Console
                            Case Else
                                SessionType = SessionType.Console
                        End Select
                    Else
                        SessionType = SessionType.Console
                    End If
                Catch ex As Exception
                    ' Fallback when reading or parsing SessionName throws: a server OS is treated
                    ' as an admin terminal session, anything else as Console.
                    If Utilities.OSInfo.GetIsOSServer Then
                        SessionType = SessionType.CitrixTerminalAdmin
                    Else
                        SessionType = SessionType.Console
                    End If
                    LogError.Write(ex, "GetEnvironmentVariable:SessionName")
                End Try
                ' For every non-console session type, the folder becomes the per-user
                ' ApplicationData path, overriding the common path chosen in the RDP branch.
                If Not SessionType = SessionType.Console Then
                    RegistrationFolder = System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Gallanex Impact V4\" & "\" & AssemblyInfo.FileNamePlugin & "\"
                    Try
                        'Scheduler Username check
                        Dim UsersList As Gallanex.Common.GridEx.Rules = New Common.GridEx.Rules
                        ' The user list is per plugin mode and per current database, e.g.
                        ' "Impact.<database>.Users" under the ServerConfig folder. If the file is
                        ' absent, no access check is made.
                        Dim USerFilePath As String = Application.StartupPath & "\Plugins\Gallanex Computing\" & "\Gallanex.Common.ServerConfig\" & CurrentPluginMode.ToString & "." & HostFramework.CurrentDatabase & ".Users"
                        If System.IO.File.Exists(USerFilePath) Then
                            UsersList = Gallanex.Common.Classes.Activities.LoadCalendarAvailUsersFromXML(HostFramework, USerFilePath)
                            Dim HasAccess As Boolean
                            HasAccess = False
                            ' The current user's contact ID, as a string, is matched against each
                            ' row's Key. The match counts only if that row's isEnabled is True,
                            ' and the first hit ends the loop.
                            For Each dr As DataRow In UsersList.Tables(0).Rows
                                If dr.Item("Key") = HostFramework.Contacts.GetMyRecord.ID.ToString And dr.Item("isEnabled") = True Then
                                    HasAccess = True
                                    Exit For
                                End If
                            Next
                            ' Without a matching enabled row, the rest of AfterLogon is skipped:
                            ' no picklists, schema update, registration, menus, command bindings
                            ' or visual style.
                            If HasAccess = False Then
                                Exit Sub
                            End If
                        End If
                    Catch ex As Exception
                        LogError.Write(ex, "AfterLogon")
                        ' Any error while loading or scanning the user list also ends logon
                        ' processing, so a broken users file blocks the plugin in non-console
                        ' sessions.
                        Exit Sub
                    End Try
                End If
            Catch ex As Exception
                LogError.Write(ex, "AfterLogon:GetEnvironmentVariable")
            End Try
            'Create Schedule Default picklists 


            CustomViewsAddTabsContactDetail = True
            ' These flags are set before any menus or views are built, so the detail views get
            ' their custom tabs.
            CustomViewsAddTabsCompanyDetails = True
            CustomViewsAddTabsGroupDetails = True
            CustomViewsAddTabsOppotyunityDetails = True
            Try
                Gallanex.Common.Classes.CustomSubEntity.CreateDefaultPickLists(HostFramework)
            Catch Ex As Exception
                LogError.Write(Ex, "AfterLogon:CreateDefaultPickLists")
            End Try
            Try
                ' The schema is updated only when MasterSwitch already reads TRUE. Because the
                ' switch is set to TRUE further down, a first run in ApplicationMode 1 reaches
                ' UpdateSchema only at the next logon.
                If Preferences.GetValue("MasterSwitch").ToString.ToUpper = "TRUE" Then
                    DataSchema.UpdateSchema(HostFramework, True)
                End If
            Catch Ex As Exception
                LogError.Write(Ex, "AfterLogon:UpdateSchema")
            End Try
            Try
                'turn impact on
                If ApplicationMode = 1 Then
                    Preferences.SetValue("MasterSwitch", "TRUE")
                End If
                ' The Registration object takes the current user's record, the product data
                ' gathered above and the folder and marker chosen for this session type.
                Dim R As Registration = New Registration(HostFramework.Contacts.GetMyRecord, Gallanex.Common.Utilities.Images.GetEmbeddedBitmap("Gallanex.UI.Impact.bmp"), PluginMode.Impact, CStr(strPSKU), AssemblyInfo.FileVersion, CStr(strPName), AssemblyInfo.FileNamePlugin, CStr(strRegKeyFile), CStr(strPDesc), strPWebPage, AssemblyInfo.BetaRelease, _
                  AssemblyInfo.NetworkVersion, RegistrationFolder, RegistrationMarker)
                Dim strLicenceFilePath As String
                ' If a licence file named after the SKU exists in the plugin folder, its decrypted
                ' text is compared with a fixed key. A match sets Developer mode without asking
                ' Registration.
                strLicenceFilePath = Application.StartupPath & "\Plugins\Gallanex Computing\" & "\" & CStr(strPSKU) & ".licx"
                If System.IO.File.Exists(strLicenceFilePath) Then
                    Dim encryptedKey As String = Utilities.Security.Decrypt(Utilities.Computer.GetTextFromFile(strLicenceFilePath))
                    If encryptedKey = "DEVELOPER_LICENSE_KEY_PLACEHOLDER" Then
                        ProductMode = ProductMode.Developer
                    End If
                End If

                ' The registration lookup runs only when Developer mode was not set by the licence
                ' file. A result of -2 is then mapped to Formatter.
                If Not ProductMode = ProductMode.Developer Then ProductMode = R.GetRegistrationMode(HostApplication, True)
                If ProductMode = -2 Then
                    ProductMode = ProductMode.Formatter
                End If
                Try
                    ' Menus are added in every mode, but the toolkit event handlers and
                    ' design-layout menu swap are attached only in Developer and Demo modes.
                    AddMenus()
                    Select Case ProductMode
                        Case Gallanex.Common.Utilities.GallanexEnumorators.ProductMode.Developer, Gallanex.Common.Utilities.GallanexEnumorators.ProductMode.Demo
                            AddhandlersToolkit()

                        Case Else
                    End Select
                    ' The host's call, meeting and to-do schedule commands are revoked first and
                    ' then rebound to this class's handlers, so those host menu items open the
                    ' plugin's scheduling dialogs.
                    Select Case True
                        Case True
                            HostApplication.RevokeCommand("act-ui://com.act/application/menu/schedule/call")
                            HostApplication.RevokeCommand("act-ui://com.act/application/menu/schedule/meeting")
                            HostApplication.RevokeCommand("act-ui://com.act/application/menu/schedule/todo")

                            HostApplication.RegisterCommand("act-ui://com.act/application/menu/schedule/call", AddressOf mnuCall_Click)
                            HostApplication.RegisterCommand("act-ui://com.act/application/menu/schedule/meeting", AddressOf mnuMeeting_Click)
                            HostApplication.RegisterCommand("act-ui://com.act/application/menu/schedule/todo", AddressOf mnuToDO_Click)
                    End Select
                    ' Passing False here applies the plugin's menu text; ACTAPP_UIClosing passes
                    ' True for the same call.
                    ContactUIManager.ChangeMenuText(HostApplication, HostFramework, "ALL", False)

                Catch ex As Exception
                    LogError.Write(ex, "ACTAPP_AfterLogon:Menus")
                End Try
            Catch ex As Exception
                LogError.Write(ex, "ACTAPP_AfterLogon:Register")
            End Try
            ' Runs after all stages unless an early Exit Sub was taken.
            SetVisualStyleManager()
        Catch ex As Exception
            LogError.Write(ex, "AfterLogon")
        End Try

    End Sub
    ''' <summary>
    ''' Reuses the view-change handler with no event args, so the current view is rebuilt whenever
    ''' the master switch changes.
    ''' </summary>
    Private Sub MasterSwitchChanged()
        HostApplication_CurrentViewChanged(HostApplication, Nothing)
    End Sub
    ''' <summary>
    ''' Menu text is reset with True as the host UI closes. Errors are swallowed so closing is never
    ''' interrupted.
    ''' </summary>
    Friend Sub ACTAPP_UIClosing(ByVal Sender As Object, ByVal e As EventArgs)

        Try
            ContactUIManager.ChangeMenuText(HostApplication, HostFramework, "ALL", True)
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Preferences are saved first so they persist even if handler or menu removal then fails. The
    ''' inner Try makes sure RemoveMenus and the disposals still run after such a failure.
    ''' </summary>
    Friend Sub ACTAPP_BeforeLogoff(ByVal Sender As Object, ByVal e As EventArgs)
        Try
            Try
                SavePreferences()
                ' Menu and toolbar items are removed by the URNs stored when they were added, and
                ' both refresh timers are stopped before handlers are detached.
                ACTAPPFunctions.RemoveMenuItem(AMM_urn_Menu, HostApplication)
                ACTAPPFunctions.RemoveToolBarItem(AMM_urn_ToolBar, HostApplication)
                tmrRefreshMemory.Enabled = False
                tmrRefreshToolBar.Enabled = False
                RemovehandlersToolkit()
                RemovehandlersCalendar()

                RemovehandlersOpportunities()
                RemovehandlersTasks()
                RemovehandlersContacts()
                RemovehandlersCompanies()
                RemovehandlersGroups()

            Catch ex As Exception
                LogError.Write(ex, "ACTAPP_BeforeLogoff:RemovehandlersToolkit")
            End Try
            RemoveMenus()

            CustomViewsRemoveUI()

            If Not usrViewReports Is Nothing Then usrViewReports.Dispose()
            If Not usrViewContactList Is Nothing Then usrViewContactList.Dispose()
            If Not usrViewGroupList Is Nothing Then usrViewGroupList.Dispose()
            If Not usrViewCompanyList Is Nothing Then usrViewCompanyList.Dispose()
            ' The calendar and task list fields are also cleared, so later Is Nothing checks treat
            ' them as gone; the other controls are disposed but keep their references.
            If Not UsrViewCalendar Is Nothing Then
                UsrViewCalendar.Dispose()
                UsrViewCalendar = Nothing
            End If

            If Not UsrViewTaskList Is Nothing Then
                UsrViewTaskList.Dispose()
                UsrViewTaskList = Nothing
            End If

            If Not UsrViewOpportunityList Is Nothing Then UsrViewOpportunityList.Dispose()

            If Not usrTaskListTabControl Is Nothing Then usrTaskListTabControl.Dispose()
            If Not UsrViewTaskListCompanyDetails Is Nothing Then UsrViewTaskListCompanyDetails.Dispose()
            If Not UsrViewTaskListGroupDetails Is Nothing Then UsrViewTaskListGroupDetails.Dispose()
            If Not UsrViewTaskListOpportunityDetails Is Nothing Then UsrViewTaskListOpportunityDetails.Dispose()

            If Not usrViewOpportunityTabControl Is Nothing Then usrViewOpportunityTabControl.Dispose()
            If Not UsrViewOpportunityListCompanyDetails Is Nothing Then UsrViewOpportunityListCompanyDetails.Dispose()
            If Not UsrViewOpportunityListGroupDetails Is Nothing Then UsrViewOpportunityListGroupDetails.Dispose()

            ' After the custom views are disposed, the list is replaced with an empty ArrayList,
            ' so the next logon starts with no stale entries.
            DisposeAllViewCustom()
            CustomViewArray = New ArrayList
        Catch ex As Exception
            LogError.Write(ex, "ACTAPP_BeforeLogoff")
        End Try
    End Sub
    Private Sub ImpactforACT_UltraExplorerBar_GroupClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinExplorerBar.GroupEventArgs)
    End Sub
    ''' <summary>
    ''' A one-shot handler: it detaches itself on the first paint and then refreshes the custom
    ''' views once the bar is drawn.
    ''' </summary>
    Private Sub UltraExplorerBar_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)
        If Not UltraExplorerBar Is Nothing Then RemoveHandler UltraExplorerBar.Paint, AddressOf UltraExplorerBar_Paint

        CustomViewsUpdateUI()
    End Sub
    ''' <summary>
    ''' Also one-shot. After refreshing the custom views, it applies the menu text according to
    ''' RenameViewsSwitch: "TRUE" passes False (plugin text), anything else passes True.
    ''' </summary>
    Private Sub UltraExplorerBar_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        RemoveHandler UltraExplorerBar.VisibleChanged, AddressOf UltraExplorerBar_VisibleChanged

        CustomViewsUpdateUI()
        'update custom views navbar
        If Preferences.GetValue("RenameViewsSwitch").ToString.ToUpper = "TRUE" Then
            ContactUIManager.ChangeMenuText(HostApplication, HostFramework, "ALL", False)
        Else
            ContactUIManager.ChangeMenuText(HostApplication, HostFramework, "ALL", True)
        End If

    End Sub
    ''' <summary>
    ''' The timer is stopped on entry and restarted only on the paths that need more ticks. It finds
    ''' the host's explorer bar by control name, retrying on later ticks until the bar exists.
    ''' </summary>
    Private Sub tmrRefreshNavBar_tick(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            tmrRefreshNavBar.Enabled = False
            If UltraExplorerBar Is Nothing Then
                UltraExplorerBar = CType(ACTAPPFunctions.FindControl("ultraExplorerBar1", HostApplication), UltraExplorerBar)
                If UltraExplorerBar Is Nothing Then
                    ' The bar is not created yet, so the timer is turned back on to try again at
                    ' the next tick.
                    tmrRefreshNavBar.Enabled = True
                    Exit Sub
                End If
                AddHandler UltraExplorerBar.GroupClick, AddressOf ImpactforACT_UltraExplorerBar_GroupClick
                AddHandler UltraExplorerBar.VisibleChanged, AddressOf UltraExplorerBar_VisibleChanged
                tmrRefreshNavBar.Enabled = True
                ' Removing before adding keeps ImpactNavBar_GroupClick attached only once if this
                ' block runs again.
                RemoveHandler UltraExplorerBar.GroupClick, AddressOf ImpactNavBar_GroupClick
                AddHandler UltraExplorerBar.GroupClick, AddressOf ImpactNavBar_GroupClick
                ' PreferencesSaved is called once the bar is first found, so the navigation bar
                ' reflects the current preferences.
                PreferencesSaved()
            Else
                ' Once the bar is known, later ticks attach the Paint handler, which removes
                ' itself when it runs.
                AddHandler UltraExplorerBar.Paint, AddressOf UltraExplorerBar_Paint
            End If
        Catch ex As Exception
            LogError.Write(ex, "tmrRefreshNavBar_tick")
        End Try
    End Sub
#End Region
#Region "Menu Commands"
    ''' <summary>
    ''' Starts the host's synchronize command, then asks the user to confirm a restart. Any result
    ''' other than OK leaves without restarting.
    ''' </summary>
    Public Sub SynchronizeNow_gallanex(ByVal CommandID As String)
        Try
            HostApplication.ExecuteCommand("act-ui://com.act/application/menu/file/synchronizenow")
            If MessageBox.Show("ACT! needs to be restarted when synchronization is completed for Impact changes to be applied." & vbCr & vbCr & "Click [OK] to restart when sync is complete.", "Gallanex.UI.Impact", MessageBoxButtons.OK, MessageBoxIcon.Information) = Windows.Forms.DialogResult.OK Then
            Else
                Exit Sub
            End If
            ' While a database sync is still active, the warning is shown again after each OK, and
            ' the state is re-checked every time.
            While HostApplication.ApplicationState.DatabaseSyncIsActive
                If MessageBox.Show("ACT! is still syncing!" & vbCr & vbCr & "ACT! needs to be restarted when synchronization is completed for Impact changes to be applied." & vbCr & vbCr & "Click [OK] to restart when sync is complete.", "Gallanex.UI.Impact", MessageBoxButtons.OK, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.OK Then
                End If
            End While
            If True = True Then
                ' The restart helper is started only if its executable exists in the Plugins
                ' folder. The host exit command is sent either way.
                Dim RestartACT As String = System.Windows.Forms.Application.StartupPath & "\Plugins\Gallanex.Common.RestartACT.v4.exe"
                If (System.IO.File.Exists(RestartACT)) Then
                    System.Diagnostics.Process.Start(RestartACT)
                End If

                HostApplication.ExecuteCommand("act-ui://com.act/application/menu/file/exit")
            Else
                ACTAPP_BeforeLogoff(Nothing, Nothing)
                ACTAPP_AfterLogon(Nothing, Nothing)
            End If
        Catch ex As Exception
            LogError.Write(ex, "SynchronizeNow_gallanex")
        End Try
    End Sub
    ''' <summary>
    ''' The Impact tabs are removed from the detail views before the host designer is opened for the
    ''' matching record type, so the designer does not see them.
    ''' </summary>
    Public Sub OpenACTDesigner(ByVal CommandID As String)
        Try
            ImpactDetailsViewRemoveTabs()
            Select Case CommandID
                Case "act-ui://com.act/application/menu/tools/designlayouts/contact_gallanex"
                    HostApplication.ExecuteCommand("act-ui://com.act/application/menu/tools/designlayouts/contact")
                Case "act-ui://com.act/application/menu/tools/designlayouts/group_gallanex"
                    HostApplication.ExecuteCommand("act-ui://com.act/application/menu/tools/designlayouts/group")
                Case "act-ui://com.act/application/menu/tools/designlayouts/company_gallanex"
                    HostApplication.ExecuteCommand("act-ui://com.act/application/menu/tools/designlayouts/company")
                Case "act-ui://com.act/application/menu/tools/designlayouts/opportunity_gallanex"
                    HostApplication.ExecuteCommand("act-ui://com.act/application/menu/tools/designlayouts/opportunity")
                ' For the custom-table item, only the tabs are removed; no host command is run.
                Case "act-ui://com.act/application/menu/tools/designlayouts/customtable_gallanex"
            End Select
        Catch ex As Exception
            LogError.Write(ex, "OpenACTDesigner")
        End Try
    End Sub
#End Region
#Region "Public functions"
    ''' <summary>
    ''' Calls RemovehandlersToolkit first so that repeated calls do not attach the same handlers
    ''' twice.
    ''' </summary>
    Private Sub AddhandlersToolkit()
        RemovehandlersToolkit()

        ' The window hook is installed, and its activation handler attached, only when
        ' AllowCustonContactForm is set; RemovehandlersToolkit checks the same flag before
        ' detaching.
        If AllowCustonContactForm Then
            ACTHooks.Install()
            AddHandler ACTHooks.WindowActivated, AddressOf ACTWindowActivated
        End If
        AddHandler HostFramework.Activities.ActivityCleared, AddressOf ActivityCleared
        AddHandler HostApplication.CurrentViewChanged, AddressOf HostApplication_CurrentViewChanged

        AddHandler HostApplication.ViewLoaded, AddressOf HostApplication_ViewLoaded
        AddHandler HostApplication.ApplicationState.LayoutChanged, AddressOf ACTAppState_LayoutChanged
        AddHandler HostApplication.ApplicationState.LayoutChanging, AddressOf ACTAppState_LayoutChanging
        AddHandler HostApplication.ApplicationState.LayoutLoaded, AddressOf ACTAppState_LayoutLoaded
        AddHandler HostApplication.ApplicationState.LayoutLoading, AddressOf ACTAppState_LayoutLoading

        ' The host's design-layout items are hidden and replaced by _gallanex items.
        ' OpenACTDesigner removes the Impact tabs and then runs the host's own command.
        ACTAPPFunctions.HideMenuItem("act-ui://com.act/application/menu/tools/designlayouts/contact", HostApplication)
        ACTAPPFunctions.HideMenuItem("act-ui://com.act/application/menu/tools/designlayouts/group", HostApplication)
        ACTAPPFunctions.HideMenuItem("act-ui://com.act/application/menu/tools/designlayouts/company", HostApplication)
        ACTAPPFunctions.HideMenuItem("act-ui://com.act/application/menu/tools/designlayouts/opportunity", HostApplication)
        ACTAPPFunctions.AddMenuItem("act-ui://com.act/application/menu/tools/designlayouts/contact_gallanex", "Contact", AddressOf OpenACTDesigner, HostApplication)
        ACTAPPFunctions.AddMenuItem("act-ui://com.act/application/menu/tools/designlayouts/group_gallanex", "Groups", AddressOf OpenACTDesigner, HostApplication)
        ACTAPPFunctions.AddMenuItem("act-ui://com.act/application/menu/tools/designlayouts/company_gallanex", "Company", AddressOf OpenACTDesigner, HostApplication)
        ACTAPPFunctions.AddMenuItem("act-ui://com.act/application/menu/tools/designlayouts/opportunity_gallanex", "Opportunity", AddressOf OpenACTDesigner, HostApplication)
        ' The "Synchronize Now and Update Impact" item is added only when the database is a
        ' subscriber.
        If HostFramework.ActDatabase.IsSubscriber = True Then
                ACTAPPFunctions.AddMenuItem("act-ui://com.act/application/menu/file/synchronize/synchronizenow_gallanex", "Synchronize Now and Update Impact...", AddressOf SynchronizeNow_gallanex, HostApplication, 1, False, Gallanex.Common.Utilities.Images.GetEmbeddedIcon("Gallanex.UI.Impact.ico"))
        End If
    End Sub
    ''' <summary>
    ''' Also called at the start of AddhandlersToolkit, so each step must be harmless when nothing
    ''' is attached yet.
    ''' </summary>
    Friend Sub RemovehandlersToolkit()

        ' Activities is touched only while logged on; the other handlers are removed regardless of
        ' logon state.
        If HostFramework.IsLoggedOn = True Then
            RemoveHandler HostFramework.Activities.ActivityCleared, AddressOf ActivityCleared
        End If
        RemoveHandler HostApplication.CurrentViewChanged, AddressOf HostApplication_CurrentViewChanged

        If AllowCustonContactForm Then
            RemoveHandler ACTHooks.WindowActivated, AddressOf ACTWindowActivated
        End If

        RemoveHandler HostApplication.ViewLoaded, AddressOf HostApplication_ViewLoaded
        RemoveHandler HostApplication.ApplicationState.LayoutChanged, AddressOf ACTAppState_LayoutChanged
        RemoveHandler HostApplication.ApplicationState.LayoutChanging, AddressOf ACTAppState_LayoutChanging
        RemoveHandler HostApplication.ApplicationState.LayoutLoaded, AddressOf ACTAppState_LayoutLoaded
        RemoveHandler HostApplication.ApplicationState.LayoutLoading, AddressOf ACTAppState_LayoutLoading

        ' These steps undo the menu changes made in AddhandlersToolkit: the host items are shown
        ' again and the _gallanex items removed.
        ACTAPPFunctions.ShowMenuItem("act-ui://com.act/application/menu/tools/designlayouts/contact", HostApplication)
        ACTAPPFunctions.ShowMenuItem("act-ui://com.act/application/menu/tools/designlayouts/group", HostApplication)
        ACTAPPFunctions.ShowMenuItem("act-ui://com.act/application/menu/tools/designlayouts/company", HostApplication)
        ACTAPPFunctions.ShowMenuItem("act-ui://com.act/application/menu/tools/designlayouts/opportunity", HostApplication)
        ACTAPPFunctions.RemoveMenuItem("act-ui://com.act/application/menu/tools/designlayouts/contact_gallanex", HostApplication)
        ACTAPPFunctions.RemoveMenuItem("act-ui://com.act/application/menu/tools/designlayouts/group_gallanex", HostApplication)
        ACTAPPFunctions.RemoveMenuItem("act-ui://com.act/application/menu/tools/designlayouts/company_gallanex", HostApplication)
        ACTAPPFunctions.RemoveMenuItem("act-ui://com.act/application/menu/tools/designlayouts/opportunity_gallanex", HostApplication)
        ' The nav bar timer is also detached and stopped here, so no explorer-bar polling
        ' continues after logoff.
        RemoveHandler tmrRefreshNavBar.Tick, AddressOf tmrRefreshNavBar_tick
        tmrRefreshNavBar.Enabled = False
    End Sub
#End Region


End Class
