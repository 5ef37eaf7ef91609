' Builds, shows and tears down the plugin's custom views inside the host application, and runs the
' plugin's logon and logoff steps. Each CreateCustomView method builds one docked user control
' into a class field only when needed, and reuses a live control until it is disposed. AfterLogon
' loads preferences, picks the session type and registration data path from the SessionName
' environment variable, and may stop early if a per-database user list excludes the current user.
' It then settles ProductMode and adds menus and handlers. ACTAPP_BeforeLogoff reverses this by
' saving preferences, removing menus, toolbar items, timers and handlers, and disposing the view
' fields.
Imports Act.Framework
Imports Act.UI
Imports Gallanex.Common.Classes

Imports Infragistics.Win.UltraWinExplorerBar
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Classes.ACTData
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.Views

Partial Public Class ImpactforACT
    Implements Act.UI.IPlugin


    ''' <summary>
    ''' Builds the reports view only when the per-database master switch for the report list view
    ''' reads TRUE in any letter case. Otherwise the field keeps its earlier value, which may be
    ''' Nothing. A disposed instance is replaced, not reused.
    ''' </summary>
    Private Sub CreateCustomViewReports(Optional ByVal ShowProgressbar As Boolean = True)
        ' This guard is shared by every CreateCustomView method. In Inactive or Expired mode no
        ' view is built and the matching field is left as it was.
        If Me.ProductMode = Gallanex.Common.Utilities.GallanexEnumorators.ProductMode.Inactive Or Me.ProductMode = Gallanex.Common.Utilities.GallanexEnumorators.ProductMode.Expired Then Exit Sub
        Try


            ' The key is the current database name with ".MasterSwitch.Act.UI.IReportListView"
            ' appended, so the switch is kept per database. For example, database "Sales" reads
            ' "Sales.MasterSwitch.Act.UI.IReportListView". Any exception here is logged and no
            ' view is created.
            If Preferences.GetValue(Preferences.CurrentDatabaseName & ".MasterSwitch.Act.UI.IReportListView").ToString.ToUpper = "TRUE" Then
                If usrViewReports Is Nothing OrElse usrViewReports.IsDisposed Then

                    ' The current ProductMode is passed in, so the control is built for the mode
                    ' in effect when it is created, not for any later change.
                    Me.usrViewReports = New Gallanex.Common.DocEngine.usrViewReports(Nothing, Me.HostFramework, Me.PreferencesReportRuntime, Me.odsSubEntities, True, Me.ProductMode)
                    Me.usrViewReports.Name = "usrViewReports"
                    ' This view docks to the bottom, while the list, calendar, task and
                    ' opportunity views fill their container.
                    Me.usrViewReports.Dock = DockStyle.Bottom
                End If
            End If

        Catch ex As Exception
            LogError.Write(ex, "CreateCustomViewReports")

        End Try
    End Sub

    ''' <summary>
    ''' Builds a generic list view over the Contacts table. The group and company methods below
    ''' follow the same steps and differ only in table, entity label and target field.
    ''' </summary>
    Private Sub CreateCustomViewContactList(Optional ByVal ShowProgressbar As Boolean = True)
        If Me.ProductMode = Gallanex.Common.Utilities.GallanexEnumorators.ProductMode.Inactive Or Me.ProductMode = Gallanex.Common.Utilities.GallanexEnumorators.ProductMode.Expired Then Exit Sub
        Try
            If Me.usrViewContactList Is Nothing OrElse Me.usrViewContactList.IsDisposed Then
                ' Shows a wait cursor while construction and the first refresh run, since both may
                ' take time.
                Cursor.Current = Cursors.WaitCursor
                Me.usrViewContactList = New Gallanex.Common.Views.usrViewGeneric(Me.HostApplication, Me.HostFramework, Gallanex.Common.Utilities.GallanexEnumorators.EntityViewMode.List, GallanexEnumorators.EntityTabMode.None, GallanexEnumorators.HostApplicationType.Impact, ACTData.ACTTableName.Contacts, "Contact", Preferences, True, String.Empty, String.Empty, String.Empty)
                Me.usrViewContactList.Name = "usrViewContactList"
                Me.usrViewContactList.Dock = DockStyle.Fill
                ' Loads the list straight after construction, so the view already has rows before
                ' it is first shown.
                Me.usrViewContactList.RefreshList(True)
            End If
        Catch ex As Exception
            LogError.Write(ex, "CreateCustomViewContactList")

        End Try
    End Sub

    ''' <summary>
    ''' Same steps as the contact list, over the Groups table with the "Group" label.
    ''' </summary>
    Private Sub CreateCustomViewGroupList(Optional ByVal ShowProgressbar As Boolean = True)
        If Me.ProductMode = Gallanex.Common.Utilities.GallanexEnumorators.ProductMode.Inactive Or Me.ProductMode = Gallanex.Common.Utilities.GallanexEnumorators.ProductMode.Expired Then Exit Sub
        Try
            If Me.usrViewGroupList Is Nothing OrElse Me.usrViewGroupList.IsDisposed Then
                Cursor.Current = Cursors.WaitCursor
                Me.usrViewGroupList = New Gallanex.Common.Views.usrViewGeneric(Me.HostApplication, Me.HostFramework, Gallanex.Common.Utilities.GallanexEnumorators.EntityViewMode.List, GallanexEnumorators.EntityTabMode.None, GallanexEnumorators.HostApplicationType.Impact, ACTData.ACTTableName.Groups, "Group", Preferences, True, String.Empty, String.Empty, String.Empty)
                Me.usrViewGroupList.Name = "usrViewGroupList"
                Me.usrViewGroupList.Dock = DockStyle.Fill
                Me.usrViewGroupList.RefreshList(True)
            End If
        Catch ex As Exception
            LogError.Write(ex, "CreateCustomViewGroupList")

        End Try
    End Sub
    ''' <summary>
    ''' Same steps as the contact list, over the Companies table with the "Company" label.
    ''' </summary>
    Private Sub CreateCustomViewCompanyList(Optional ByVal ShowProgressbar As Boolean = True)
        If Me.ProductMode = Gallanex.Common.Utilities.GallanexEnumorators.ProductMode.Inactive Or Me.ProductMode = Gallanex.Common.Utilities.GallanexEnumorators.ProductMode.Expired Then Exit Sub
        Try
            If Me.usrViewCompanyList Is Nothing OrElse Me.usrViewCompanyList.IsDisposed Then
                Cursor.Current = Cursors.WaitCursor
                Me.usrViewCompanyList = New Gallanex.Common.Views.usrViewGeneric(Me.HostApplication, Me.HostFramework, Gallanex.Common.Utilities.GallanexEnumorators.EntityViewMode.List, GallanexEnumorators.EntityTabMode.None, GallanexEnumorators.HostApplicationType.Impact, ACTData.ACTTableName.Companies, "Company", Preferences, True, String.Empty, String.Empty, String.Empty)
                Me.usrViewCompanyList.Name = "usrViewCompanyList"
                Me.usrViewCompanyList.Dock = DockStyle.Fill
                Me.usrViewCompanyList.RefreshList(True)
            End If
        Catch ex As Exception
            LogError.Write(ex, "CreateCustomViewCompanyList")

        End Try
    End Sub

    ''' <summary>
    ''' Builds the custom calendar so that it opens in the schedule mode matching the host
    ''' calendar's current view mode.
    ''' </summary>
    Private Sub CreateCustomViewCalendarView(Optional ByVal ShowProgressbar As Boolean = True)
        If Me.ProductMode = Gallanex.Common.Utilities.GallanexEnumorators.ProductMode.Inactive Or Me.ProductMode = Gallanex.Common.Utilities.GallanexEnumorators.ProductMode.Expired Then Exit Sub

        Try
            ' Removing the handler before adding it keeps exactly one PreferencesSaved
            ' subscription, however many times this method runs. This step runs on every call,
            ' even when the calendar view already exists.
            RemoveHandler usrAboutCalendar.PreferencesSaved, AddressOf Me.PreferencesSaved
            AddHandler usrAboutCalendar.PreferencesSaved, AddressOf Me.PreferencesSaved
            If Me.UsrViewCalendar Is Nothing OrElse Me.UsrViewCalendar.IsDisposed Then

                ' Daily is the fallback. Any host view mode not handled in the Select below leaves
                ' the custom calendar opening Daily.
                Dim activeView As Gallanex.Common.Views.UsrViewCalendar.ScheduleMode = Gallanex.Common.Views.UsrViewCalendar.ScheduleMode.Daily
                ' Maps host view modes to schedule modes: Day to Daily, Work_Week to
                ' NoOfWorkingDays, Week to Weekly and Month to Monthly. For example, if the host
                ' calendar shows Month, activeView becomes Monthly.
                Select Case Me.HostApplication.UIActivityManager.GetCalendarView.ViewMode
                    Case CalendarViewMode.Day
                        activeView = Gallanex.Common.Views.UsrViewCalendar.ScheduleMode.Daily
                    Case CalendarViewMode.Work_Week
                        activeView = Gallanex.Common.Views.UsrViewCalendar.ScheduleMode.NoOfWorkingDays
                    Case CalendarViewMode.Week
                        activeView = Gallanex.Common.Views.UsrViewCalendar.ScheduleMode.Weekly
                    Case CalendarViewMode.Month
                        activeView = Gallanex.Common.Views.UsrViewCalendar.ScheduleMode.Monthly
                End Select

                Me.UsrViewCalendar = New UsrViewCalendar(Me.HostApplication, Me.HostFramework, Gallanex.Common.Utilities.GallanexEnumorators.EntityViewMode.Calendar, GallanexEnumorators.EntityTabMode.None, activeView)
                ' The handler is attached only to a newly built instance. Logoff sets this field
                ' to Nothing, so the next build attaches it again to the new control.
                AddHandler Me.UsrViewCalendar.MasterSwitchChanged, AddressOf Me.MasterSwitchChanged

                Me.UsrViewCalendar.Name = "UsrViewCalendar"
                Me.UsrViewCalendar.Dock = DockStyle.Fill

            End If
        Catch ex As Exception
            LogError.Write(ex, "CreateCustomViewCalendarView")

        End Try
    End Sub

    ''' <summary>
    ''' Builds the task list view and keeps a single PreferencesSaved subscription on usrAboutTasks,
    ''' using the same remove-then-add pattern as the calendar.
    ''' </summary>
    Private Sub CreateCustomViewTaskList(Optional ByVal ShowProgressbar As Boolean = True)
        If Me.ProductMode = Gallanex.Common.Utilities.GallanexEnumorators.ProductMode.Inactive Or Me.ProductMode = Gallanex.Common.Utilities.GallanexEnumorators.ProductMode.Expired Then Exit Sub

        Try
            RemoveHandler usrAboutTasks.PreferencesSaved, AddressOf Me.PreferencesSaved
            AddHandler usrAboutTasks.PreferencesSaved, AddressOf Me.PreferencesSaved

            If Me.UsrViewTaskList Is Nothing OrElse Me.UsrViewTaskList.IsDisposed Then
                Me.UsrViewTaskList = New Gallanex.Common.Views.UsrViewTaskList(Me.HostApplication, Me.HostFramework, GallanexEnumorators.EntityViewMode.List, GallanexEnumorators.EntityTabMode.None, String.Empty)
                ' Toggling the master switch inside the task list re-runs the current-view-changed
                ' handling through MasterSwitchChanged.
                AddHandler Me.UsrViewTaskList.MasterSwitchChanged, AddressOf Me.MasterSwitchChanged
                Me.UsrViewTaskList.Name = "UsrViewTaskList"
                Me.UsrViewTaskList.Dock = DockStyle.Fill

            End If
        Catch ex As Exception
            LogError.Write(ex, "CreateCustomViewTaskList")

        End Try
    End Sub
    ''' <summary>
    ''' Builds the opportunity list view. Unlike the calendar and task list, it does not subscribe
    ''' to MasterSwitchChanged.
    ''' </summary>
    Private Sub CreateCustomViewOpportunityList(Optional ByVal ShowProgressbar As Boolean = True)
        If Me.ProductMode = Gallanex.Common.Utilities.GallanexEnumorators.ProductMode.Inactive Or Me.ProductMode = Gallanex.Common.Utilities.GallanexEnumorators.ProductMode.Expired Then Exit Sub

        Try
            ' Removing before adding keeps a single PreferencesSaved subscription on
            ' usrAboutOpportunity across repeated calls.
            RemoveHandler usrAboutOpportunity.PreferencesSaved, AddressOf Me.PreferencesSaved
            AddHandler usrAboutOpportunity.PreferencesSaved, AddressOf Me.PreferencesSaved
            If Me.UsrViewOpportunityList Is Nothing OrElse Me.UsrViewOpportunityList.IsDisposed Then


                Me.UsrViewOpportunityList = New UsrViewOpportunityList(Me.HostApplication, Me.HostFramework, Gallanex.Common.Utilities.GallanexEnumorators.EntityViewMode.List, GallanexEnumorators.EntityTabMode.None)

                Me.UsrViewOpportunityList.Name = "UsrViewOpportunityList"
                Me.UsrViewOpportunityList.Dock = DockStyle.Fill

            End If
        Catch ex As Exception
            LogError.Write(ex, "CreateCustomViewOpportunityList")
        End Try
    End Sub

    ''' <summary>
    ''' Shows a modal marquee progress form titled "Initializing module." Each setup step first
    ''' rechecks that the current thread is still Running, so a thread being aborted skips the
    ''' remaining steps. ShowDialog blocks the calling thread for as long as the form stays open.
    ''' </summary>
    Private Sub ShowContinuousProgressBar()
        Try
            If System.Threading.Thread.CurrentThread.ThreadState = Threading.ThreadState.Running Then
                Using fd As New Gallanex.Common.Utilities.frmProgressBar
                If System.Threading.Thread.CurrentThread.ThreadState = Threading.ThreadState.Running Then
                    fd.ProgressBar1.Style = ProgressBarStyle.Marquee
                End If
                If System.Threading.Thread.CurrentThread.ThreadState = Threading.ThreadState.Running Then
                    fd.Text = "Initializing module."
                End If
                If System.Threading.Thread.CurrentThread.ThreadState = Threading.ThreadState.Running Then
                    fd.ProgressBar1.MarqueeAnimationSpeed = 20
                End If
                ' Exiting inside the Using block still disposes the form.
                If System.Threading.Thread.CurrentThread.ThreadState = Threading.ThreadState.Aborted Or System.Threading.Thread.CurrentThread.ThreadState = Threading.ThreadState.AbortRequested Then
                    Exit Sub
                End If
                If System.Threading.Thread.CurrentThread.ThreadState = Threading.ThreadState.Running Then
                    fd.ShowDialog()
                End If
                End Using
            End If

        Catch ThreadAbortException As Threading.ThreadAbortException
        Catch ex As Exception
            ' Other exceptions are logged. A ThreadAbortException is caught separately above and
            ' is not logged.
            LogError.Write(ex, "ShowContinuousProgressBar")

        End Try

    End Sub

    ''Returns the folder path of the trial marker.
    Friend Function GetRegTrialMarkerNameAndPath() As String
        Try
            Dim regTrialmarkerNameAndPath As String = String.Empty
            ' The path has the form <LocalApplicationData>\Gallanex Impact V4\\<FileNamePlugin>\
            ' and always ends with a backslash.
            regTrialmarkerNameAndPath = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\" & "Gallanex Impact V4\" & "\" & AssemblyInfo.FileNamePlugin & "\"
            ' AfterLogon passes this value to the Registration object as the trial marker
            ' location. On failure the caller gets String.Empty instead.
            Return regTrialmarkerNameAndPath
        Catch ex As Exception
            LogError.Write(ex, "GetRegTrialMarkerNameAndPath")
            Return String.Empty
        End Try
    End Function

    ''' <summary>
    ''' Runs after the user logs on. Most stages have their own Try, so a failure in one stage, such
    ''' as loading preferences, creating picklists or updating the schema, is logged and the later
    ''' stages still run. The user authorization check is different: it exits the whole method.
    ''' Preferences must load before MasterSwitch is read, and ProductMode is settled here before
    ''' menus and handlers are added.
    ''' </summary>
    Friend Sub AfterLogon()
        Try
            Try
                Me.LoadPreferences()
            Catch ex As Exception
                LogError.Write(ex, "AfterLogon:LoadPreferences")
            End Try
            Dim ACTSKU As String
            Dim ACTMSGFilename As String
            Dim ACTMSG As String
            Dim ACTFriendlyName As String
            Dim ACTAboutUrl As String
            ' Product SKU, name, registration file, description and about page for the Impact
            ' plugin mode, all passed to the Registration constructor below.
            ACTSKU = Gallanex.Common.Utilities.GallanexEnumorators.GetProductSKU(GallanexEnumorators.PluginMode.Impact)
            ACTFriendlyName = Gallanex.Common.Utilities.GallanexEnumorators.GetProductName(GallanexEnumorators.PluginMode.Impact)
            ACTMSGFilename = Gallanex.Common.Utilities.GallanexEnumorators.GetProductRegistrationFile(GallanexEnumorators.PluginMode.Impact)
            ACTMSG = Gallanex.Common.Utilities.GallanexEnumorators.GetProductDescription(GallanexEnumorators.PluginMode.Impact)
            ACTAboutUrl = Gallanex.Common.Utilities.GallanexEnumorators.GetProductWebAboutPage(GallanexEnumorators.PluginMode.Impact)

            Dim RegPath As String = String.Empty
            Dim regTrialmarkerNameAndPath As String = String.Empty
            Try
                ' This is the default registration path. The session checks below may replace it.
                RegPath = Gallanex.Common.WebService.Registration.GetRegistrationDataPath(AssemblyInfo.FileNamePlugin)
                regTrialmarkerNameAndPath = GetRegTrialMarkerNameAndPath()
                Try
                    ' When SessionName is not set, the session counts as Live and the default
                    ' RegPath is kept.
                    If Not Environment.GetEnvironmentVariable("SessionName") Is Nothing Then
                        'ICA is when a sessin is opened using Metaframe 
                        'RDP is when a sessin is opened using RDP 
                        'CON is when a sessin is open on the console of the server by someone who has access to it. The same use shoudl be able to see the license time left as the server user
                        Select Case Environment.GetEnvironmentVariable("SessionName").ToUpper.Substring(0, 3)
                            ' Only the first three characters of SessionName are compared, in
                            ' upper case. For example, "RDP-Tcp#3" becomes "RDP". A name shorter
                            ' than three characters makes Substring throw, and the Catch below
                            ' then picks ScreenCast on a server OS and Live otherwise.
                            Case "ICA"
                                ' A ScreenCast session later gets a per-user roaming RegPath and
                                ' goes through the user authorization check.
                                SessionType = GallanexEnumorators.SessionType.ScreenCast
                            Case "RDP"
                                Try
                                    ' Both the server and desktop branches set Live and move
                                    ' RegPath under CommonApplicationData. If the OS check throws,
                                    ' the session falls back to ScreenCast.
                                    If Gallanex.Common.Utilities.OSInfo.GetIsOSServer Then
                                        SessionType = GallanexEnumorators.SessionType.Live
                                        RegPath = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\" & "Gallanex Impact V4\" & "\" & AssemblyInfo.FileNamePlugin & "\"

                                    Else
                                        'Desktop mode


                                        SessionType = GallanexEnumorators.SessionType.Live
                                        RegPath = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\" & "Gallanex Impact V4\" & "\" & AssemblyInfo.FileNamePlugin & "\"
                                        'The ApplicationData folder of Windows 7 has a folder hierarchy issue so that the user can not copy keys in to the folder
                                    End If
                                Catch ex As Exception
                                    SessionType = GallanexEnumorators.SessionType.ScreenCast
                                End Try

                            Case "CON"

                                ' Console sessions, and any name not matched above, count as Live
                                ' and keep the default RegPath.
                                SessionType = GallanexEnumorators.SessionType.Live
                            Case Else
                                SessionType = GallanexEnumorators.SessionType.Live
                        End Select
                    Else
                        SessionType = GallanexEnumorators.SessionType.Live
                    End If
                Catch ex As Exception
                    ' When SessionName cannot be read, a server OS is treated as a screen-cast
                    ' session and a desktop OS as live.
                    If Gallanex.Common.Utilities.OSInfo.GetIsOSServer Then
                        SessionType = GallanexEnumorators.SessionType.ScreenCast
                    Else
                        SessionType = GallanexEnumorators.SessionType.Live
                    End If
                    LogError.Write(ex, "GetEnvironmentVariable:SessionName")
                End Try

                ' Only non-Live sessions reach this block. It switches RegPath to the user's
                ' roaming ApplicationData folder and checks whether the current user may run the
                ' product.
                If SessionType <> GallanexEnumorators.SessionType.Live Then
                    RegPath = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\" & "Gallanex Impact V4\" & "\" & AssemblyInfo.FileNamePlugin & "\"

                    'New check to see if current user is authorised to run the product
                    Try
                        Dim ds As New Gallanex.Common.GridEx.Rules
                        ' The list file is named <SKU>.<database>.Users in the server config
                        ' folder under the application startup path. If the file is absent there
                        ' is no restriction and logon continues.
                        Dim strPath As String = Application.StartupPath & "\Plugins\Gallanex Computing\" & "\Gallanex.Common.ServerConfig\" & ACTSKU & "." & Me.HostFramework.CurrentDatabase & ".Users"
                        If IO.File.Exists(strPath) Then
                            'check if user marked as enabled
                            ds = Gallanex.Common.Classes.Activities.LoadCalendarAvailUsersFromXML(HostFramework, strPath)
                            Dim blnValidUser As Boolean = False
                            ' Scans the first table for a row whose Key equals the current user's
                            ' contact record ID as a string, with isEnabled set to True. The first
                            ' such row accepts the user.
                            For Each rowData As DataRow In ds.Tables(0).Rows
                                If rowData.Item("Key") = Me.HostFramework.Contacts.GetMyRecord.ID.ToString AndAlso rowData.Item("isEnabled") = True Then
                                    blnValidUser = True
                                    Exit For
                                End If
                            Next
                            ' An excluded or disabled user leaves AfterLogon here. This skips the
                            ' detail-tab flags, picklists, schema update, registration, menus and
                            ' visual style, and leaves ProductMode unchanged. An exception during
                            ' the check exits in the same way.
                            If blnValidUser = False Then
                                Exit Sub
                            End If

                        End If
                    Catch ex As Exception
                        LogError.Write(ex)
                        Exit Sub
                    End Try

                End If
            Catch ex As Exception
                LogError.Write(ex, "AfterLogon:GetEnvironmentVariable")
            End Try

            Me.CustomViewsAddTabsContactDetail = True
            Me.CustomViewsAddTabsCompanyDetails = True
            Me.CustomViewsAddTabsGroupDetails = True
            Me.CustomViewsAddTabsOppotyunityDetails = True

            'Makes sure the picklists exists in all databases
            Try
                ' Creates the default picklists for the currently open database. A failure is
                ' logged and does not stop the later steps.
                Gallanex.Common.Classes.CustomSubEntity.CreateDefaultPickLists(Me.HostFramework)
            Catch ex As Exception
                LogError.Write(ex, "AfterLogon:CreateDefaultPickLists")

            End Try
            'Make sure the reporting engine updated with the latest schema
            Try
                ' The reporting schema is updated only when MasterSwitch reads TRUE. That value
                ' comes from the preferences loaded at the start of this method.
                If Me.Preferences.GetValue("MasterSwitch").ToString.ToUpper = "TRUE" Then
                    Gallanex.Common.Classes.DataSchema.UpdateSchema(Me.HostFramework, True)
                End If
            Catch ex As Exception
                LogError.Write(ex, "AfterLogon:UpdateSchema")
            End Try

            Try
                ' Developer mode forces MasterSwitch to TRUE. Because this happens after the
                ' schema step, it affects later reads of MasterSwitch but not the UpdateSchema
                ' decision on this logon.
                If Me.ApplicationMode = GallanexEnumorators.ApplicationMode.Developer Then
                    Preferences.SetValue("MasterSwitch", "TRUE")
                End If
                ' The registration object receives the RegPath chosen by the session logic above
                ' and the trial marker path from GetRegTrialMarkerNameAndPath.
                Dim objReg As New Gallanex.Common.WebService.Registration(Me.HostFramework.Contacts.GetMyRecord, Gallanex.Common.Utilities.Images.GetEmbeddedBitmap("Gallanex.UI.Impact.bmp"), Gallanex.Common.Utilities.GallanexEnumorators.PluginMode.Impact, ACTSKU, AssemblyInfo.FileVersion, ACTFriendlyName, AssemblyInfo.FileNamePlugin, ACTMSGFilename, ACTMSG, ACTAboutUrl, AssemblyInfo.BetaRelease, AssemblyInfo.NetworkVersion, RegPath, regTrialmarkerNameAndPath)
                Dim lixFile As String = Application.StartupPath & "\Plugins\Gallanex Computing\" & "\" & ACTSKU & ".licx"
                Dim licenseText As String
                ' If a <SKU>.licx file exists in the plugin folder, its decrypted text is compared
                ' with a fixed value. A match sets ProductMode to Custom.
                If IO.File.Exists(lixFile) Then
                    licenseText = Gallanex.Common.Utilities.Security.Decrypt(Gallanex.Common.Utilities.Computer.GetTextFromFile(lixFile))
                    If licenseText = "esasolutions" Then
                        Me.ProductMode = Gallanex.Common.Utilities.GallanexEnumorators.ProductMode.Custom
                    End If
                End If


                ' Custom mode skips the registration check. Every other mode is replaced by the
                ' result of GetRegistrationMode.
                If Not Me.ProductMode = Gallanex.Common.Utilities.GallanexEnumorators.ProductMode.Custom Then Me.ProductMode = objReg.GetRegistrationMode(Me.HostApplication, True)
                ' Expired is turned into Demo, so after this line ProductMode is never Expired.
                ' The Expired guards in the CreateCustomView methods therefore never stop a mode
                ' set here.
                If Me.ProductMode = GallanexEnumorators.ProductMode.Expired Then Me.ProductMode = GallanexEnumorators.ProductMode.Demo

                Try
                    Me.AddMenus()
                    ' Menus are added in every mode, but toolkit handlers and the menu-text change
                    ' run only for Demo or Licensed, not for Custom.
                    If Me.ProductMode = GallanexEnumorators.ProductMode.Demo Or Me.ProductMode = GallanexEnumorators.ProductMode.Licensed Then
                        Me.AddhandlersToolkit()
                        Me.ContactUIManager.ChangeMenuText(Me.HostApplication, Me.HostFramework, "ALL", False)
                    End If
                Catch ex As Exception
                    'Don't need to show this error. Must have already been shown
                    LogError.Write(ex, "ACTAPP_AfterLogon:Menus")
                End Try

            Catch ex As Exception
                LogError.Write(ex, "ACTAPP_AfterLogon:Register")
            End Try
            ' Runs even when registration or menus failed, because those errors are caught above.
            ' It does not run when the user check has exited the method.
            Me.SetVisualStyleManager()


        Catch ex As Exception
            LogError.Write(ex, "AfterLogon")
        End Try
    End Sub

    ''' <summary>
    ''' Treats a master switch change like a change of the current view, so the shown view is
    ''' re-evaluated with the new switch value.
    ''' </summary>
    Private Sub MasterSwitchChanged()
        Me.HostApplication_CurrentViewChanged(Me.HostApplication, Nothing)
    End Sub


    Friend Sub ACTAPP_UIClosing(ByVal Sender As Object, ByVal e As EventArgs)
        Try
            ' Passing True here matches the call made when RenameViewsSwitch is off. Any error
            ' ends the method without being logged.
            Me.ContactUIManager.ChangeMenuText(Me.HostApplication, Me.HostFramework, "ALL", True)
        Catch ex As Exception
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Preferences are saved first. If any step in this inner block throws, the remaining removals
    ''' in the block are skipped, but menu removal and view disposal below still run.
    ''' </summary>
    Friend Sub ACTAPP_BeforeLogoff(ByVal Sender As Object, ByVal e As EventArgs)

        Try
            Try
                Me.SavePreferences()
                ACTAPPFunctions.RemoveMenuItem(Me.AMM_urn_Menu, Me.HostApplication)
                ACTAPPFunctions.RemoveToolBarItem(Me.AMM_urn_ToolBar, Me.HostApplication)
                Me.tmrRefreshMemory.Enabled = False
                Me.tmrRefreshToolBar.Enabled = False


                Me.RemovehandlersToolkit()
                Me.RemovehandlersCalendar()
                Me.RemovehandlersOpportunities()
                Me.RemovehandlersTasks()
                Me.RemovehandlersContacts()
                Me.RemovehandlersCompanies()
                Me.RemovehandlersGroups()
            Catch ex As Exception
                LogError.Write(ex, "ACTAPP_BeforeLogoff:RemovehandlersToolkit")
            End Try

            Me.RemoveMenus()
            Me.CustomViewsRemoveUI()

            ' Only the calendar and task list fields are reset to Nothing. The other fields keep
            ' pointing at disposed controls, which the CreateCustomView methods detect through
            ' IsDisposed and rebuild.
            If Me.usrViewReports IsNot Nothing Then Me.usrViewReports.Dispose()
            If Me.usrViewContactList IsNot Nothing Then Me.usrViewContactList.Dispose()
            If Me.usrViewGroupList IsNot Nothing Then Me.usrViewGroupList.Dispose()
            If Me.usrViewCompanyList IsNot Nothing Then Me.usrViewCompanyList.Dispose()
            If Me.UsrViewCalendar IsNot Nothing Then
                Me.UsrViewCalendar.Dispose()
                Me.UsrViewCalendar = Nothing
            End If
            If Me.UsrViewTaskList IsNot Nothing Then
                Me.UsrViewTaskList.Dispose()
                Me.UsrViewTaskList = Nothing
            End If
            If Me.UsrViewOpportunityList IsNot Nothing Then Me.UsrViewOpportunityList.Dispose()
            If usrTaskListTabControl IsNot Nothing Then usrTaskListTabControl.Dispose()
            If Me.UsrViewTaskListCompanyDetails IsNot Nothing Then Me.UsrViewTaskListCompanyDetails.Dispose()
            If Me.UsrViewTaskListGroupDetails IsNot Nothing Then Me.UsrViewTaskListGroupDetails.Dispose()
            If Me.UsrViewTaskListOpportunityDetails IsNot Nothing Then Me.UsrViewTaskListOpportunityDetails.Dispose()

            If usrViewOpportunityTabControl IsNot Nothing Then usrViewOpportunityTabControl.Dispose()
            If Me.UsrViewOpportunityListCompanyDetails IsNot Nothing Then Me.UsrViewOpportunityListCompanyDetails.Dispose()
            If Me.UsrViewOpportunityListGroupDetails IsNot Nothing Then Me.UsrViewOpportunityListGroupDetails.Dispose()


            Me.DisposeAllViewCustom()
            ' Starts a new empty list after DisposeAllViewCustom, so the disposed custom views are
            ' no longer held.
            Me.CustomViewArray = New System.Collections.ArrayList

        Catch ex As Exception
            LogError.Write(ex, "ACTAPP_BeforeLogoff")
        End Try
    End Sub


    Private Sub ImpactforACT_UltraExplorerBar_GroupClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinExplorerBar.GroupEventArgs)
        Try
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Detaches itself on the first paint, so CustomViewsUpdateUI runs once for each time this
    ''' handler is attached.
    ''' </summary>
    Private Sub UltraExplorerBar_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)
        If Me.UltraExplorerBar IsNot Nothing Then
            RemoveHandler Me.UltraExplorerBar.Paint, AddressOf UltraExplorerBar_Paint
        End If
        Me.CustomViewsUpdateUI()
    End Sub

    ''' <summary>
    ''' Detaches itself like the Paint handler, then applies the menu text from RenameViewsSwitch.
    ''' TRUE passes False, the same value AfterLogon uses, and any other value passes True, the same
    ''' value used on UI closing.
    ''' </summary>
    Private Sub UltraExplorerBar_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        RemoveHandler Me.UltraExplorerBar.VisibleChanged, AddressOf Me.UltraExplorerBar_VisibleChanged
        Me.CustomViewsUpdateUI()
        If Me.Preferences.GetValue("RenameViewsSwitch").ToString.ToUpper = "TRUE" Then
            Me.ContactUIManager.ChangeMenuText(Me.HostApplication, Me.HostFramework, "ALL", False)
        Else
            Me.ContactUIManager.ChangeMenuText(Me.HostApplication, Me.HostFramework, "ALL", True)

        End If
    End Sub

End Class
