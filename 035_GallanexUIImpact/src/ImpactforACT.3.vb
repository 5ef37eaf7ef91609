' Builds the plugin's full-form list views for activities and opportunities, runs the startup
' sequence after logon, tears the plugin's UI down before logoff, and swaps some host menu
' commands for its own handlers. AfterLogon loads preferences first, works out the session type
' and the trial data folder, and may stop early when the current user is not enabled in a
' per-database users file. It then updates the schema, resolves the product mode from
' registration, and adds menus and handlers according to that mode. ACTAPP_BeforeLogoff undoes
' this work: it saves preferences, removes toolbar items, timers, handlers and menus, and disposes
' the views. ProductMode is read and written across these methods; view creation is skipped in the
' Evaluation and Expired modes.
Imports System.Data.OleDb
Imports System.Threading
Imports System.Media

Imports Act.Framework.Events
Imports Act.Framework.Forms
Imports Act.Framework.MutableEntities
Imports Act.Framework.RecurringActivities
Imports Act.Framework.Collections
Imports Act.Framework.WhereFilter
Imports Act.Shared
Imports Act.Shared.Collections
Imports Act.UI
Imports Act.UI.Core
Imports Act.Framework
Imports Act.Framework.Utilities


'Common Files
Imports Gallanex.Common.DocEngine
Imports Gallanex.Common.ImportEngine.Targets
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Hook
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.Menus
Imports Gallanex.Common.Toolkit
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Views
Imports Gallanex.Common.WebService

'DevExpress References
Imports DevExpress.XtraEditors
Imports DevExpress.XtraBars
Imports DevExpress.Utils.Menu

' Calendar References
Imports Janus.Windows.GridEX
Imports Janus.Windows.GridEX.EditControls
Imports Janus.Windows.UI
Imports Janus.Windows.CalendarCombo
Imports Infragistics.Win.UltraWinExplorerBar

Partial Public Class ImpactforACT
    Implements IPlugin



#Region "Create Views"

    ''' <summary>
    ''' Builds the activity list view only when the field is empty or holds a disposed control, so
    ''' repeat calls reuse the live instance. The view is kept in UsrViewTaskList, which callers
    ''' read; the function returns Nothing on every path.
    ''' </summary>
    Private Function CreateCustomViewTaskList() As usrViewGeneric

        'EVALUATION MODE
        If ProductMode = GallanexEnumorators.ProductMode.Evaluation Or ProductMode = GallanexEnumorators.ProductMode.Expired Then

            ' In the Evaluation or Expired product mode no view is built and UsrViewTaskList is
            ' left as it was.
            Return Nothing

        End If

        Try
            ' The IsDisposed test matters because ACTAPP_BeforeLogoff disposes this view; a
            ' disposed control cannot be shown again and must be rebuilt.
            If UsrViewTaskList Is Nothing OrElse UsrViewTaskList.IsDisposed Then

                ' change mouse cursor to hour glass
                Cursor.Current = Cursors.WaitCursor


                ' Opens the Activity table in FullForm mode with no tabs, the default style and
                ' the plugin host type; the shared Preferences object is passed in.
                UsrViewTaskList = New usrViewGeneric(HostApplication, HostFramework, Me, GallanexEnumorators.EntityViewMode.FullForm, GallanexEnumorators.EntityTabMode.None, GallanexEnumorators.ComponentStyle.Default, ACTData.ACTTableName.Activity, "Activity", Preferences, True, String.Empty, String.Empty, String.Empty, GallanexEnumorators.HostApplicationType.Plugin)

                UsrViewTaskList.Name = "UsrViewTaskList"

                ' Fill docking makes the view take the whole area of the container it is added to.
                UsrViewTaskList.Dock = DockStyle.Fill

            End If
        Catch exError As Exception
            ' Errors are logged and not rethrown, so the field can still be Nothing or disposed
            ' afterwards.
            LogError.Write(exError, "CreateCustomViewTaskList")
        End Try


        Return Nothing

    End Function

    ''' <summary>
    ''' Uses the same lazy pattern as the task list, for opportunities. At logoff this field is
    ''' disposed but not set to Nothing, so the IsDisposed test is what triggers a rebuild after a
    ''' later logon.
    ''' </summary>
    Private Sub CreateCustomViewOpportunityList()


        'EVALUATION MODE
        If ProductMode = GallanexEnumorators.ProductMode.Evaluation Or ProductMode = GallanexEnumorators.ProductMode.Expired Then

            Exit Sub
        End If

        Try
            If UsrViewOpportunityList Is Nothing OrElse UsrViewOpportunityList.IsDisposed Then
                ' Takes the same arguments as the task list view, except that it uses the
                ' Opportunity table and entity name.
                UsrViewOpportunityList = New usrViewGeneric(HostApplication, Me.HostFramework, Me, GallanexEnumorators.EntityViewMode.FullForm, GallanexEnumorators.EntityTabMode.None, GallanexEnumorators.ComponentStyle.Default, ACTData.ACTTableName.Opportunity, "Opportunity", Me.Preferences, True, String.Empty, String.Empty, String.Empty, GallanexEnumorators.HostApplicationType.Plugin)

                UsrViewOpportunityList.Name = "UsrViewOpportunityList"

                UsrViewOpportunityList.Dock = DockStyle.Fill

            End If
        Catch exError As Exception
            ' Failures are logged only; the caller gets no signal.
            LogError.Write(exError, "CreateCustomViewOpportunityList")
        End Try


    End Sub

#End Region

    ''' <summary>
    ''' Shows a modal marquee progress dialog on the calling thread. The thread state is checked
    ''' before each step, so a thread being aborted never opens the dialog. A ThreadAbortException
    ''' raised while the dialog is open is swallowed, and the Using block still disposes the form.
    ''' </summary>
    Private Sub ShowContinuousProgressBar()

        Try
            'http://www.codeproject.com/KB/progress/multiprogressbars.aspx

            If Thread.CurrentThread.ThreadState = ThreadState.Running Then

                ' The Using block disposes the form when ShowDialog returns, when Exit Sub leaves
                ' early, or when an exception passes through.
                Using oInstance As New Gallanex.Common.Utilities.frmProgressBar

                If Thread.CurrentThread.ThreadState = ThreadState.Running Then
                    oInstance.ProgressBar1.Style = ProgressBarStyle.Marquee
                End If

                If Thread.CurrentThread.ThreadState = ThreadState.Running Then
                    oInstance.Text = "Initializing module."
                End If


                If Thread.CurrentThread.ThreadState = ThreadState.Running Then
                    oInstance.ProgressBar1.MarqueeAnimationSpeed = 20
                End If

                ' Leaving here inside the Using block still disposes the form that was created but
                ' never shown.
                If Thread.CurrentThread.ThreadState = ThreadState.Aborted Or Thread.CurrentThread.ThreadState = ThreadState.AbortRequested Then
                    Exit Sub
                End If

                If Thread.CurrentThread.ThreadState = ThreadState.Running Then
                    ' ShowDialog blocks this thread until the form is closed.
                    oInstance.ShowDialog()
                End If
                End Using


            End If

        Catch ex1 As System.Threading.ThreadAbortException
        Catch exError As Exception
            ' Any other error is logged; the abort case is handled silently above.
            LogError.Write(exError, "ShowContinuousProgressBar")
        End Try

    End Sub



    ''' <summary>
    ''' Returns the per-user local application data folder with the plugin's file name appended and
    ''' a trailing backslash. AfterLogon passes this to Registration as the trial marker location.
    ''' VB strings have no escape sequences, so "\\" puts two backslash characters into the path.
    ''' </summary>
    Friend Function GetRegTrialMarkerNameAndPath() As String

        Dim tmpTrialLocationString As String

        Try

            tmpTrialLocationString = String.Empty

            tmpTrialLocationString = System.Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\\Gallanex Impact V5\" & AssemblyInfo.FileNamePlugin & "\"

            Return tmpTrialLocationString

        Catch exError As Exception
            LogError.Write(exError, "GetRegTrialMarkerNameAndPath")
        End Try


        ' Reached only when building the path threw; the caller then gets an empty string.
        Return String.Empty

    End Function




    ''' <summary>
    ''' Runs the plugin's startup after the user logs on. It loads preferences, picks the session
    ''' type and the trial data path, and applies the per-user network gate. It then creates pick
    ''' lists, updates the schema, resolves the registration mode, and adds menus and command
    ''' overrides. Each stage has its own Try, so a failure is logged and later stages still run.
    ''' The exception is the network gate: when it does not pass, the method returns before any UI
    ''' is added.
    ''' </summary>
    Friend Sub AfterLogon()

        Try

            'Load pref before anything
            Try
                ' Preferences must load first, because the MasterSwitch check and the views built
                ' later read them.
                LoadPreferences()
            Catch exError As Exception
                LogError.Write(exError, "AfterLogon:LoadPreferences")
            End Try

            ' These product values for the Impact plugin mode are only used to build the
            ' Registration object further down.
            Dim tmpPluginSKU As String = GallanexEnumorators.GetProductSKU(GallanexEnumorators.PluginMode.Impact)
            Dim tmpPluginName As String = GallanexEnumorators.GetProductName(GallanexEnumorators.PluginMode.Impact)
            Dim tmpPluginRegistrationFile As String = GallanexEnumorators.GetProductRegistrationFile(GallanexEnumorators.PluginMode.Impact)
            Dim tmpPluginDesceription As String = GallanexEnumorators.GetProductDescription(GallanexEnumorators.PluginMode.Impact)
            Dim tmpPluginURLAboutPage As String = GallanexEnumorators.GetProductWebAboutPage(GallanexEnumorators.PluginMode.Impact)

            'CREATE TRIAL PLACE HOLDER
            Dim tmpLocalPathTiral As String = String.Empty
            Dim tmpLocalPathTiralMarkerName As String = String.Empty

            Try

                'Retreive the leave name and localpath
                tmpLocalPathTiral = Registration.GetRegistrationDataPath(AssemblyInfo.FileNamePlugin)
                ' These are the default trial path and marker path; the session checks below may
                ' replace the path, but not the marker.
                tmpLocalPathTiralMarkerName = GetRegTrialMarkerNameAndPath()

                Try
                    'CHECK FOR AND SET SESSION TYPE
                    If Not System.Environment.GetEnvironmentVariable("SessionName") Is Nothing Then

                        ' Takes the first three letters of SessionName in upper case, so
                        ' "RDP-Tcp#1" gives "RDP" and "Console" gives "CON". A value shorter than
                        ' three characters makes Substring throw, and the Catch below then picks
                        ' the type from the OS.
                        Dim tmpSessionName As String = System.Environment.GetEnvironmentVariable("SessionName").ToUpper.Substring(0, 3)

                        If tmpSessionName = "ICA" Then
                            Me.SessionType = GallanexEnumorators.SessionType.ICA
                        ElseIf tmpSessionName = "RDP" Then

                            Try
                                ' In an RDP session, a server OS counts as a Server session and
                                ' uses roaming app data. Any other OS counts as Console and uses
                                ' the machine-wide common app data folder.
                                If OSInfo.GetIsOSServer Then

                                    'Server OS
                                    Me.SessionType = GallanexEnumorators.SessionType.Server
                                    tmpLocalPathTiral = System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\\Gallanex Impact V5\" & AssemblyInfo.FileNamePlugin & "\"

                                Else
                                    Me.SessionType = GallanexEnumorators.SessionType.Console
                                    tmpLocalPathTiral = System.Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\\Gallanex Impact V5\" & AssemblyInfo.FileNamePlugin & "\"
                                End If

                            Catch exError As Exception
                                ' If the OS check fails, the session is treated as Server and the
                                ' trial path is left unchanged.
                                Me.SessionType = GallanexEnumorators.SessionType.Server
                            End Try

                        ElseIf tmpSessionName = "CON" Then
                            Me.SessionType = GallanexEnumorators.SessionType.Console

                        Else
                            ' Any other session prefix is treated as a console session.
                            Me.SessionType = GallanexEnumorators.SessionType.Console
                        End If
                    Else

                        ' If System.Environment.GetEnvironmentVariable("SessionName") Is Nothing Then..
                        Me.SessionType = GallanexEnumorators.SessionType.Console
                    End If

                Catch exError As Exception
                    ' This is the fallback when reading the variable fails; the session type then
                    ' follows the OS kind alone.
                    If OSInfo.GetIsOSServer Then
                        Me.SessionType = GallanexEnumorators.SessionType.Server
                    Else
                        Me.SessionType = GallanexEnumorators.SessionType.Console
                    End If

                    LogError.Write(exError, "GetEnvironmentVariable:SessionName")
                End Try


                'NETWORK VERSION CHECK
                If Me.SessionType <> GallanexEnumorators.SessionType.Console Then

                    ' Every non-console session (ICA or Server) stores trial data in roaming app
                    ' data. A Console session set by the RDP branch keeps the common folder chosen
                    ' there.
                    tmpLocalPathTiral = System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\\Gallanex Impact V5\" & AssemblyInfo.FileNamePlugin & "\"


                    'Availibity check
                    Try

                        Dim oCalAvailUsers As New Gallanex.Common.GridEx.Rules
                        ' Example: with SKU "S" and database "DB", this gives
                        ' StartupPath\\Plugins\Gallanex
                        ' Computing\Gallanex.Common.ServerConfig\S.DB.Users. When the file does
                        ' not exist, the gate is skipped and startup goes on.
                        Dim tmpFilePathCalAvailSettings As String = System.Windows.Forms.Application.StartupPath & "\\Plugins\Gallanex Computing\" & "Gallanex.Common.ServerConfig\" & tmpPluginSKU & "." & Me.HostFramework.CurrentDatabase & ".Users"

                        If System.IO.File.Exists(tmpFilePathCalAvailSettings) Then

                            oCalAvailUsers = Gallanex.Common.Classes.Activities.LoadCalendarAvailUsersFromXML(Me.HostFramework, tmpFilePathCalAvailSettings)

                            Dim CurrentUsersFound As Boolean = False

                            For Each tmDatarow As System.Data.DataRow In oCalAvailUsers.Tables(0).Rows
                                ' A row matches only when its Key equals the current user's
                                ' contact ID as a string and isEnabled is True; the first match
                                ' ends the search.
                                If tmDatarow("Key") = Me.HostFramework.Contacts.GetMyRecord.ID.ToString And tmDatarow("isEnabled") = True Then
                                    CurrentUsersFound = True
                                    Exit For
                                End If
                            Next

                            ' A user who is not listed or not enabled leaves AfterLogon here.
                            ' Preferences stay loaded, but no registration, menus or handlers are
                            ' set up.
                            If CurrentUsersFound = False Then
                                'Dont Run Plugin
                                Exit Sub
                            End If
                        End If

                    Catch exError As Exception
                        LogError.Write(exError, "")
                        ' Any error while reading the users file also stops the startup.
                        Exit Sub
                    End Try

                End If

            Catch exError As Exception
                ' Startup goes on with whatever SessionType and trial path had been set before the
                ' error.
                LogError.Write(exError, "AfterLogon:GetEnvironmentVariable")
            End Try

            'Save the Default Custom Views
            '1: Maintine the same form layout for this table on all nodes
            '2: Data is not tied to the actual UI so we dont want to have more then one in memory at a time
            CustomViewsAddTabsContactDetail = True
            CustomViewsAddTabsCompanyDetails = True
            CustomViewsAddTabsGroupDetails = True
            CustomViewsAddTabsOpportunityDetails = True

            Try
                ' Default pick lists are created on each logon; a failure here does not block the
                ' schema or menu steps.
                CustomSubEntity.CreateDefaultPickLists(Me.HostFramework)
            Catch exError As Exception
                LogError.Write(exError, "AfterLogon:CreateDefaultPickLists")
            End Try

            Try
                'Make sure the schema is up to date (case/attachment)
                If Preferences.GetValue("MasterSwitch").ToString.ToUpper = "TRUE" Then
                    ' The schema is updated only when MasterSwitch reads "TRUE" in any letter
                    ' case. The Subscriber_Sync assignment further down runs after this check, so
                    ' it does not affect it during the same logon.
                    DataSchema.UpdateSchema(HostFramework, True)
                End If
            Catch exError As Exception
                LogError.Write(exError, "AfterLogon:UpdateSchema")
            End Try


            'ADD UI ITEMS
            '------------------------------------------------------------------------------------------------------------
            Try

                'CHECK FOR SYNC AND SET MASTER SWITCH
                If Me.ApplicationMode = GallanexEnumorators.ApplicationMode.Subscriber_Sync Then
                    ' Sync subscribers always have MasterSwitch turned on.
                    Preferences.SetValue("MasterSwitch", "TRUE")
                End If


                'SET REGISTRATION VALUES
                Dim CurrentGallanexReg As New Registration(HostFramework.Contacts.GetMyRecord, _
                                                         Gallanex.Common.Utilities.Images.GetEmbeddedBitmap("Gallanex.UI.Impact.bmp"), _
                                                         GallanexEnumorators.PluginMode.Impact, _
                                                         tmpPluginSKU, _
                                                         AssemblyInfo.FileVersion, _
                                                         tmpPluginName, _
                                                         AssemblyInfo.FileNamePlugin, _
                                                         tmpPluginRegistrationFile, _
                                                         tmpPluginDesceription, _
                                                         tmpPluginURLAboutPage, _
                                                         AssemblyInfo.BetaRelease, _
                                                         CBool(AssemblyInfo.NetworkVersion), _
                                                         tmpLocalPathTiral, _
                                                         tmpLocalPathTiralMarkerName)


                Dim pathLicFilePathCustomView As String = System.Windows.Forms.Application.StartupPath & "\\Plugins\Gallanex Computing\" & tmpPluginSKU & ".licx"

                If System.IO.File.Exists(pathLicFilePathCustomView) Then

                    'VERSION CHECK
                    If Gallanex.Common.Utilities.Security.Decrypt(Gallanex.Common.Utilities.Computer.GetTextFromFile(pathLicFilePathCustomView)) = "calrinix" Then

                    End If

                End If


                'Load data from registration

                If Not ProductMode = GallanexEnumorators.ProductMode.Custom_View Then
                    ' Custom_View mode is kept as it is; any other mode is replaced by what the
                    ' registration reports.
                    ProductMode = CurrentGallanexReg.GetRegistrationMode(HostApplication, True)
                End If

                If ProductMode = GallanexEnumorators.ProductMode.Expired Then
                    ' Expired is turned into Not_Set, so the handler and command setup below runs
                    ' for it as well.
                    ProductMode = GallanexEnumorators.ProductMode.Not_Set
                End If

                'Always create the calendar/menu item 1st
                Try
                    ' Menus are added in every product mode; the handlers and command overrides
                    ' that follow are added only for Not_Set or Custom_View.
                    AddMenus()

                    If ProductMode = GallanexEnumorators.ProductMode.Not_Set Or ProductMode = GallanexEnumorators.ProductMode.Custom_View Then
                        ' AddhandlersToolkit removes handlers before adding them, so reaching this
                        ' more than once does not double the subscriptions.
                        AddhandlersToolkit()

                        'Unregister Folder/Other handlers
                        Me.HostApplication.RevokeCommand("act-ui://com.act/application/menu/schedule/call")
                        ' Each schedule command is revoked before the plugin's own click handler
                        ' is registered under the same URN.
                        Me.HostApplication.RevokeCommand("act-ui://com.act/application/menu/schedule/meeting")
                        Me.HostApplication.RevokeCommand("act-ui://com.act/application/menu/schedule/todo")

                        'Register the phone affect
                        Me.HostApplication.RegisterCommand("act-ui://com.act/application/menu/schedule/call", New CommandHandler(AddressOf mnuCall_Click))
                        Me.HostApplication.RegisterCommand("act-ui://com.act/application/menu/schedule/meeting", New CommandHandler(AddressOf mnuMeeting_Click))
                        Me.HostApplication.RegisterCommand("act-ui://com.act/application/menu/schedule/todo", New CommandHandler(AddressOf mnuToDO_Click))

                        ' This passes False; ACTAPP_UIClosing makes the same call with True.
                        Me.ContactUIManager.ChangeMenuText(HostApplication, HostFramework, UltraExplorerBar, "ALL", False)
                    End If
                Catch exError As Exception
                    LogError.Write(exError, "ACTAPP_AfterLogon:Menus")
                End Try

            Catch exError As Exception
                LogError.Write(exError, "ACTAPP_AfterLogon:Register")
            End Try

            ' The nav bar update and visual style run even when the registration or menu stage
            ' failed.
            Me.ImpactNavBarUpdate()

            SetVisualStyleManager()


        Catch exError As Exception
            LogError.Write(exError, "AfterLogon")
        End Try

    End Sub

    Private Sub MasterSwitchChanged()

        ' Runs the view-change handler again for the current view, with no event arguments, so the
        ' MasterSwitch state is applied again.
        HostApplication_CurrentViewChanged(HostApplication, Nothing)

    End Sub

    Friend Sub ACTAPP_UIClosing(ByVal Sender As Object, ByVal e As System.EventArgs)

        Try


            ' This is the counterpart of the False call in AfterLogon. Any error is swallowed
            ' without logging.
            Me.ContactUIManager.ChangeMenuText(HostApplication, HostFramework, UltraExplorerBar, "ALL", True)


        Catch exError As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Saves preferences, then removes toolbar items, timers and handlers, then menus and views,
    ''' and finally replaces the custom view list.
    ''' </summary>
    Friend Sub ACTAPP_BeforeLogoff(ByVal Sender As Object, ByVal e As System.EventArgs)

        Try

            Try
                'Save preferences
                SavePreferences()

                'Remove the Attachment Menu item
                ACTAPPFunctions.RemoveMenuItem(URN_AMM_Menu, HostApplication)
                ACTAPPFunctions.RemoveToolBarItem(URN_AMM_ToolBar, HostApplication)

                'Remove the Document toolbar button
                ACTAPPFunctions.RemoveToolBarItem(URN_OPPDOC_ToolBar, HostApplication)
                ACTAPPFunctions.RemoveToolBarItem(URN_GLPDOC_ToolBar, HostApplication)
                ACTAPPFunctions.RemoveToolBarItem(URN_CoLPDOC_ToolBar, HostApplication)
                ACTAPPFunctions.RemoveToolBarItem(URN_CLPDOC_ToolBar, HostApplication)

                'Remove the Track Button from the toolbar
                ACTAPPFunctions.RemoveToolBarItem(URN_CONTACTSPLIT, HostApplication)
                ACTAPPFunctions.RemoveToolBarItem(URN_OPPORTUNITYSPLIT, HostApplication)
                ACTAPPFunctions.RemoveToolBarItem(URN_CONTACTSPLIT, HostApplication)


                'Remove the Toolbar update timer
                tmrRefreshMemory.Enabled = False
                ' The timers are turned off so their ticks do not reach the UI after logoff.
                tmrRefreshToolBar.Enabled = False


                'REMOVE TOOLKIT HANDLERS
                RemovehandlersToolkit()

                'REMOVE CALENDAR HANLDERS
                RemovehandlersCalendar()
                RemovehandlersOpportunities()
                RemovehandlersTasks()


                'REMOVE TEMPLATE VIEW HANLDERS
                RemovehandlersContacts()
                RemovehandlersCompanies()
                RemovehandlersGroups()

            Catch exError As Exception
                ' One failure skips the rest of this group, but the menus and views below are
                ' still removed.
                LogError.Write(exError, "ACTAPP_BeforeLogoff:RemovehandlersToolkit")
            End Try


            RemoveMenus()

            'Removing Custom Views
            CustomViewsRemoveUI()


            'Calendar views

            If Not Me.usrViewReports Is Nothing Then
                ' Only UsrViewCalendar and UsrViewTaskList are also set to Nothing below; the
                ' other fields keep references to disposed controls, so rebuild code must test
                ' IsDisposed.
                Me.usrViewReports.Dispose()
            End If

            If Not Me.usrViewContactList Is Nothing Then
                Me.usrViewContactList.Dispose()
            End If

            If Not Me.usrViewGroupList Is Nothing Then
                Me.usrViewGroupList.Dispose()
            End If

            If Not Me.usrViewCompanyList Is Nothing Then
                Me.usrViewCompanyList.Dispose()
            End If

            'CALENDAR/TASK OPPORTUNITY
            If Not Me.UsrViewCalendar Is Nothing Then
                Me.UsrViewCalendar.Dispose()
                Me.UsrViewCalendar = Nothing
            End If

            If Not Me.UsrViewTaskList Is Nothing Then
                Me.UsrViewTaskList.Dispose()
                Me.UsrViewTaskList = Nothing
            End If

            If Not Me.UsrViewOpportunityList Is Nothing Then
                Me.UsrViewOpportunityList.Dispose()
            End If


            'TASK LIST VIEWS
            If Not Me.UsrViewTaskListContactDetails Is Nothing Then
                Me.UsrViewTaskListContactDetails.Dispose()
            End If

            If Not Me.UsrViewTaskListGroupDetails Is Nothing Then
                Me.UsrViewTaskListGroupDetails.Dispose()
            End If

            If Not Me.UsrViewTaskListOpportunityDetails Is Nothing Then
                Me.UsrViewTaskListOpportunityDetails.Dispose()
            End If

            'OPPORTUNITY LIST VIEWS
            If Not Me.UsrViewOpportunityContactDetails Is Nothing Then
                Me.UsrViewOpportunityContactDetails.Dispose()
            End If

            If Not Me.UsrViewOpportunityCompanyDetails Is Nothing Then
                Me.UsrViewOpportunityCompanyDetails.Dispose()
            End If

            If Not Me.UsrViewOpportunityGroupDetails Is Nothing Then
                Me.UsrViewOpportunityGroupDetails.Dispose()
            End If


            'Empty the View collection
            DisposeAllViewCustom()

            'Dispose/Nothing the view collection
            Me.CustomViewArray = New System.Collections.ArrayList


        Catch exError As Exception
            LogError.Write(exError, "ACTAPP_BeforeLogoff")
        End Try

    End Sub


    ''' <summary>
    ''' Starts a database sync, waits for it to finish, then launches the restart helper and closes
    ''' the host so the plugin's changes take effect.
    ''' </summary>
    Public Sub SynchronizeNow_gallanex(ByVal CommandID As String)

        Try

            Me.HostApplication.ExecuteCommand("act-ui://com.act/application/menu/file/synchronizenow")


            If (System.Windows.Forms.MessageBox.Show("ACT! needs to be restarted when synchronization is completed for Impact changes to be applied." & vbCr & vbCr & "Click [OK] to restart when sync is complete.", "Gallanex.UI.Impact", MessageBoxButtons.OK, MessageBoxIcon.Information) = DialogResult.OK) Then

                ' The message box has only an OK button, so each press checks the sync flag again,
                ' and the loop ends only when the sync is no longer active.
                Do While Me.HostApplication.ApplicationState.DatabaseSyncIsActive

                    System.Windows.Forms.MessageBox.Show("ACT! is still syncing!" & vbCr & vbCr & "ACT! needs to be restarted when synchronization is completed for Impact changes to be applied." & vbCr & vbCr & "Click [OK] to restart when sync is complete.", "Gallanex.UI.Impact", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                Loop


                'RESTART ACT!
                Dim tmpPath As String = System.Windows.Forms.Application.StartupPath & "\Plugins\Gallanex.Common.RestartACT.v5.exe"

                ' The restart helper is launched only if the file exists; the host exits either
                ' way.
                If System.IO.File.Exists(tmpPath) Then
                    System.Diagnostics.Process.Start(tmpPath)
                End If

                ' Closes the host through its own exit command.
                Me.HostApplication.ExecuteCommand("act-ui://com.act/application/menu/file/exit")

            End If


        Catch exError As Exception
            LogError.Write(exError, "SynchronizeNow_gallanex")
        End Try

    End Sub


    ''' <summary>
    ''' Removes the plugin's detail-view tabs first, for any CommandID. It then maps each plugin
    ''' designer URN to the host's matching designer command.
    ''' </summary>
    Public Sub OpenACTDesigner(ByVal CommandID As String)

        Try

            Me.ImpactDetailsViewRemoveTabs()

            Select Case CommandID

                Case "act-ui://com.act/application/menu/tools/designlayouts/contact_gallanex"
                    Me.HostApplication.ExecuteCommand("act-ui://com.act/application/menu/tools/designlayouts/contact")

                Case "act-ui://com.act/application/menu/tools/designlayouts/group_gallanex"
                    Me.HostApplication.ExecuteCommand("act-ui://com.act/application/menu/tools/designlayouts/group")

                Case "act-ui://com.act/application/menu/tools/designlayouts/company_gallanex"
                    Me.HostApplication.ExecuteCommand("act-ui://com.act/application/menu/tools/designlayouts/company")

                Case "act-ui://com.act/application/menu/tools/designlayouts/opportunity_gallanex"
                    Me.HostApplication.ExecuteCommand("act-ui://com.act/application/menu/tools/designlayouts/opportunity")

                ' The custom table case and any unknown ID run no host command; only the tab
                ' removal above takes effect.
                Case "act-ui://com.act/application/menu/tools/designlayouts/customtable_gallanex"


            End Select

        Catch exError As Exception
            LogError.Write(exError, "OpenACTDesigner")
        End Try

    End Sub

    Public Sub OpenEnhancedProduct(ByVal CommandID As String)

        Try
            MessageBox.Show("about")


        Catch exError As Exception
            LogError.Write(exError, "OpenEnhancedProduct")
        End Try

    End Sub


    ''' <summary>
    ''' Attaches the plugin's host and framework event handlers and puts the plugin's designer menu
    ''' entries in place of the host's own.
    ''' </summary>
    Private Sub AddhandlersToolkit()

        ' RemovehandlersToolkit is called first so that a second call does not leave the
        ' subscriptions from the first call attached.
        RemovehandlersToolkit()

        If Me.AllowCustonContactForm = True Then
            ' The window hook is installed, and window activation handled, only when the custom
            ' contact form setting is on.
            CType(Me.ACTHooks, Gallanex.UI.Toolkit.HookForms.LocalWindowsHook).Install()

            AddHandler ACTHooks.WindowActivated, AddressOf ACTWindowActivated

        End If


        AddHandler HostFramework.Activities.ActivityCleared, AddressOf ActivityCleared

        ' The view and layout events below route the host's view and layout changes into the
        ' plugin's handlers.
        AddHandler HostApplication.CurrentViewChanged, AddressOf HostApplication_CurrentViewChanged
        AddHandler HostApplication.ViewLoaded, AddressOf HostApplication_ViewLoaded

        AddHandler HostApplication.ApplicationState.LayoutChanged, AddressOf ACTAppState_LayoutChanged
        AddHandler HostApplication.ApplicationState.LayoutChanging, AddressOf ACTAppState_LayoutChanging

        AddHandler HostApplication.ApplicationState.LayoutLoaded, AddressOf ACTAppState_LayoutLoaded
        AddHandler HostApplication.ApplicationState.LayoutLoading, AddressOf ACTAppState_LayoutLoading

        ' Hide the menu items that launch the dialog that we are replacing
        ACTAPPFunctions.HideMenuItem("act-ui://com.act/application/menu/tools/designlayouts/contact", HostApplication)
        ' The host's own designer items are hidden, and each is replaced by a "_gallanex" item
        ' that OpenACTDesigner maps back to the host command.
        ACTAPPFunctions.HideMenuItem("act-ui://com.act/application/menu/tools/designlayouts/group", HostApplication)
        ACTAPPFunctions.HideMenuItem("act-ui://com.act/application/menu/tools/designlayouts/company", HostApplication)
        ACTAPPFunctions.HideMenuItem("act-ui://com.act/application/menu/tools/designlayouts/opportunity", HostApplication)

        ACTAPPFunctions.AddMenuItem("act-ui://com.act/application/menu/tools/designlayouts/contact_gallanex", "Contact", AddressOf Me.OpenACTDesigner, HostApplication, 0, False, Nothing)
        ACTAPPFunctions.AddMenuItem("act-ui://com.act/application/menu/tools/designlayouts/group_gallanex", "Groups", AddressOf Me.OpenACTDesigner, HostApplication, 0, False, Nothing)
        ACTAPPFunctions.AddMenuItem("act-ui://com.act/application/menu/tools/designlayouts/company_gallanex", "Company", AddressOf Me.OpenACTDesigner, HostApplication, 0, False, Nothing)
        ACTAPPFunctions.AddMenuItem("act-ui://com.act/application/menu/tools/designlayouts/opportunity_gallanex", "Opportunity", AddressOf Me.OpenACTDesigner, HostApplication, 0, False, Nothing)

        ' Unlike the four items above, this item is added with True in that argument, and its URN
        ' uses the gallanex-ui scheme.
        ACTAPPFunctions.AddMenuItem("gallanex-ui://com.act/application/menu/tools/designlayouts/customtable", "Custom Table", AddressOf Me.OpenACTDesigner, HostApplication, 0, True, Nothing)

        If Me.HostFramework.ActDatabase.IsSubscriber Then
            ' The sync-and-restart item is added only when the current database is a subscriber.
            ACTAPPFunctions.AddMenuItem("act-ui://com.act/application/menu/file/synchronize/synchronizenow_gallanex", "Synchronize Now and Update Impact...", AddressOf SynchronizeNow_gallanex, HostApplication, 1, False, Gallanex.Common.Utilities.Images.GetEmbeddedIcon("Gallanex.UI.Impact.ico"))
        End If

    End Sub

End Class
