' Responds to the host Act! application's view-change event. On the first view change it starts a
' memory-refresh timer and can load a saved startup lookup; on later changes it refreshes memory
' and updates a toolbar item. Every change then makes the current view's command bars visible,
' updates the navigation bar, and dispatches by view name to per-view handlers, which can add
' toolbar buttons, command registrations, detail tabs and custom list views. Finally a
' remember-view preference is applied: once, on the first change, the saved startup view is
' opened; afterwards, in "Last" mode, each change records the current view's name per database.
Imports System.IO
Imports Act.Framework
Imports DevExpress.XtraEditors
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Views

Partial Public Class ImpactforACT
    Implements Act.UI.IPlugin

    ''' <summary>
    ''' Used as both the toolbar item key and the command URN of the Split button on the contact
    ''' detail and contact list toolbars, so one registration serves both toolbars.
    ''' </summary>
    Private URN_CONTACTSPLIT As String
    ''' <summary>
    ''' Passed as both image arguments when the Split toolbar item is added.
    ''' </summary>
    Private ACTSplitIconImage As Image
    'Custom Views
    'Contact List Plus - Add append list
    Public IsCustomViewOnTop As Boolean
    ''' <summary>
    ''' The detail-tab controls below are cached per entity: each AddDetailsTab call receives the
    ''' previous instance and returns the one to keep, so the field must be reassigned from the
    ''' call's result.
    ''' </summary>
    Private UsrViewTaskListContactDetails As usrTabControlTaskList
    Private UsrViewTaskListCompanyDetails As usrTabControlTaskList
    Private UsrViewTaskListGroupDetails As usrTabControlTaskList
    Private UsrViewOpportunityContactDetails As usrTabControlOpportunity
    Private UsrViewOpportunityCompanyDetails As usrTabControlOpportunity
    Private UsrViewOpportunityGroupDetails As usrTabControlOpportunity
    ''' <summary>
    ''' Read by the contact detail handler to decide whether extra buttons are added to the contact
    ''' detail view.
    ''' </summary>
    Private FirstTimeLoadRenameViews As Boolean
    ''' <summary>
    ''' While True, the next view change opens the saved startup view and then clears the flag; once
    ''' it is False, view changes are recorded to preferences instead.
    ''' </summary>
    Private SwitchStartupRememberViewFirstTime As Boolean
    ''' <summary>
    ''' Prefix for custom view URNs; the Case Else restore path appends the last dotted segment of
    ''' the saved name, e.g. "A.B.Sales" gives this prefix followed by "Sales".
    ''' </summary>
    Public Const GALLANEX_URN_VIEW As String = "act-ui://com.act/application/menu/view/"


    'Code timer - FreeMemory
    Private ACTViewLoadedOnStartup As Boolean

    ''' <summary>
    ''' Command URNs for the Documents button on the contact, group and company detail toolbars,
    ''' each registered to its own print dialog handler.
    ''' </summary>
    Private URN_CLPDOC_ToolBar As String
    Private URN_GLPDOC_ToolBar As String
    Private URN_CoLPDOC_ToolBar As String


    ''' <summary>
    ''' Event handler for the host's current-view change. The order matters: license and null-view
    ''' checks first, then startup or refresh work, command bar visibility, per-view dispatch, and
    ''' last the remember-view logic, each in its own Try so a failure in one stage does not stop
    ''' the later ones.
    ''' </summary>
    Private Sub HostApplication_CurrentViewChanged(ByVal Sender As Object, ByVal e As System.EventArgs)

        Dim viewPath As String
        Dim contacts As Act.Framework.Contacts.ContactList

        ' Reset on every change so a custom view is not reported as on top after the host switches
        ' views.
        IsCustomViewOnTop = False

        'Don't do anything if it is an expired or unlicensed version
        If ProductMode = GallanexEnumorators.ProductMode.Unlicensed Or ProductMode = GallanexEnumorators.ProductMode.Expired Then Return

        ' With no current view there is nothing to dispatch on, and the later blocks read
        ' CurrentViewName.
        If HostApplication.CurrentView Is Nothing Then Return

        Try

            'Code to load startup ASxx query on first push
            'Needed for code timer - FreeMemory to work
            If ACTViewLoadedOnStartup = False Then
                'Code to run at startup
                ACTViewLoadedOnStartup = True
                ' 5000 ms, so the memory refresh timer ticks every 5 seconds once the first view
                ' has been shown.
                tmrRefreshMemory.Interval = 5000
                tmrRefreshMemory.Enabled = True

                'Code to run at startup
                viewPath = HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Queries\" + "Startup.QRY"

                ' The startup query is optional; without the file the host keeps its own initial
                ' contact list.
                If File.Exists(viewPath) Then
                    Using fs As New FileStream(viewPath, FileMode.Open, FileAccess.Read)
                        contacts = Nothing
                        ' The saved lookup criteria are read from the stream and run as a
                        ' replacing lookup, and the resulting contacts become the current list
                        ' below.
                        contacts = HostFramework.Lookups.LookupContactsReplace(HostFramework.Lookups.LoadLookupCriteria(fs), True, True).GetContacts(Nothing)
                        ' Sets the host's current contact list together with a lookup built from
                        ' those same contacts, so the list and its lookup agree.
                        HostApplication.ApplicationState.SetCurrentContactList(contacts, HostFramework.Lookups.LookupContacts(contacts))
                    End Using
                End If

                'Code to run at every push (view switch) thereafter
            Else

                'Code to run on view switch ONLY
                RefreshMemory()

                'Code additions check
                UpdateToolBarItem(URN_AMM_ToolBar)

            End If

        Catch ex As Exception
            ' Logged and swallowed so the command bar and view dispatch below still run after a
            ' startup or refresh failure.
            LogError.Write(ex, "MemoryManagment")
        End Try

        Dim Bar As Act.UI.Core.CommandBar

        ' Makes each command bar that belongs to the new view visible, looked up by name in the
        ' explorer's collection.
        If HostApplication.CurrentViewCommandBars IsNot Nothing Then
            For Each Bar In HostApplication.CurrentViewCommandBars
                HostApplication.Explorer.CommandBarCollection.Item(Bar.Name).IsVisible = True
            Next
        End If

        ' Runs for every licensed view change before the view-specific handlers.
        ImpactNavBarUpdate()

        'Code to Select Group Action menu based on the Current View - Start
        Try
            ' Dispatch on the host's view interface name; each detail view attaches events before
            ' its handler runs and then refreshes its detail view state with the same view name.
            Select Case HostApplication.CurrentViewName
                Case "Act.UI.IResourceView"
                    HostApplication_CurrentViewChangedToWelcome()

                Case "Act.UI.IContactListView"
                    HostApplication_CurrentViewChangedToContactList()

                Case "Act.UI.IContactDetailView"
                    'SWAP Start
                    Math_AttachEvents()
                    'SWAP End
                    HostApplication_CurrentViewChangedToContactDetails()
                    ImpactDetailsViewUpdate(HostApplication.CurrentViewName)

                Case "Act.UI.ICompanyListView"
                    HostApplication_CurrentViewChangedToCompanyList()

                Case "Act.UI.ICompanyDetailView"
                    'SWAP Start
                    Math_AttachEvents()
                    'SWAP End
                    HostApplication_CurrentViewChangedToCompanyDetails()
                    ImpactDetailsViewUpdate(HostApplication.CurrentViewName)

                Case "Act.UI.IGroupListView"
                    HostApplication_CurrentViewChangedToGroupList()

                Case "Act.UI.IGroupDetailView"
                    'SWAP Start
                    Math_AttachEvents()
                    'SWAP End
                    HostApplication_CurrentViewChangedToGroupDetails()
                    ImpactDetailsViewUpdate(HostApplication.CurrentViewName)

                Case "Act.UI.IOpportunityView"
                    HostApplication_CurrentViewChangedToOpportunityList()

                Case "Act.UI.IOpportunityDetailView", "Act.UI.IOpportunityView"
                    'SWAP Start
                    Math_AttachEvents()
                    'SWAP End
                    HostApplication_CurrentViewChangedToOpportunityDetail()
                    ImpactDetailsViewUpdate(HostApplication.CurrentViewName)

                Case "Act.UI.ICalendarView"
                    HostApplication_CurrentViewChangedToCalendar()

                Case "Act.UI.ITaskView"
                    HostApplication_CurrentViewChangedToTasks()

                Case "Act.UI.IReportListView"
                    HostApplication_CurrentViewChangedToReports()

                Case "Act.UI.IDashboardView"
                    Dim GridExLayout As New Janus.Windows.GridEX.GridEXLayout
                    Dim GridEx As New Janus.Windows.GridEX.GridEX
                    Dim filEditor As New Janus.Windows.FilterEditor.FilterEditor


                    Dim UiCommandManager As New Janus.Windows.UI.CommandBars.UICommandManager
                    Dim UiContextMenu As New Janus.Windows.UI.CommandBars.UIContextMenu
                    Dim UiCommand As New Janus.Windows.UI.CommandBars.UICommand("mnuSelectNone")
                    Dim Rebar1 As New Janus.Windows.UI.CommandBars.UIRebar

                Case "Act.UI.IContactDetailView", "Act.UI.ICompanyDetailView", "Act.UI.IGroupDetailView", "Act.UI.IOpportunityDetailView"
                    ImpactDetailsViewUpdate(HostApplication.CurrentViewName)

            End Select
        Catch ex As Exception
            ' Any failure in a view handler is logged here so the remember-view logic below still
            ' runs.
            LogError.Write(ex, "ACTAPP_CurrentViewChanged:AddToolbar")
        End Try


        Dim CurrentViewCalendar As Act.UI.CalendarViewMode

        Try

        Catch ex As Exception
            LogError.Write(ex, "ACTAPP_CurrentViewChanged")
        End Try

        Try


            ' First-time restore: the flag is cleared before navigating, so the view change caused
            ' by the navigation below records the view instead of restoring again.
            If (SwitchStartupRememberViewFirstTime = True) And (HostApplication.CurrentView IsNot Nothing) Then
                SwitchStartupRememberViewFirstTime = False
                ' Restoring only happens in "Last" or "Selected" mode; other values leave the view
                ' the host opened.
                If (Preferences.GetValue("StartupRememberView") = "Last") Or (Preferences.GetValue("StartupRememberView") = "Selected") Then
                    ' The saved view name is stored per database, e.g. database "Sales" uses the
                    ' key StartupRememberViewName.Sales.
                    Dim Startupview As String = Preferences.GetValue("StartupRememberViewName." & HostFramework.CurrentDatabase).ToString
                    Select Case Startupview
                        Case "Home"
                            HostApplication.UIResourceManager.ShowHomePage()
                        Case "Dashboard"
                            HostApplication.UIDashboardManager.ShowDashboardView()
                        Case "Reports"
                            ' The report manager is reached late-bound through CallByName,
                            ' fetching the UIReportManager property and invoking its ShowView
                            ' method by name.
                            Dim UIReportManager As Object = CallByName(HostApplication, "UIReportManager", CallType.Get)
                            CallByName(UIReportManager, "ShowView", CallType.Method)
                        Case "Calendar.Daily"
                            HostApplication.UIActivityManager.ShowCalendarDay("")
                        Case "Calendar.Monthly"
                            HostApplication.UIActivityManager.ShowCalendarMonth("")
                        Case "Calendar.Weekly"
                            HostApplication.UIActivityManager.ShowCalendarWeek("")
                        Case "Calendar.WorkWeek"
                            HostApplication.UIActivityManager.ShowCalendarWorkWeek("")
                        Case "Company.Detail"
                            HostApplication.UICompanyManager.ShowDetailView()
                        Case "Company.List"
                            HostApplication.UICompanyManager.ShowListView()
                        Case "Contact.Detail (Default)"
                            ' Avoids reopening the contact detail view when the host is already
                            ' showing it.
                            If HostApplication.CurrentViewName <> "Act.UI.IContactDetailView" Then
                                HostApplication.UIContactManager.ShowDetailView()
                            End If
                            Try
                                Dim ActiveTabPage As New Integer
                                ' Saved tab index; a negative value means no tab is restored, and
                                ' a missing or non-numeric value throws and is ignored by the
                                ' empty Catch.
                                ActiveTabPage = Integer.Parse(Preferences.GetValue("StartupRememberActiveTab"))
                                If ActiveTabPage > -1 Then
                                    ' The tab control is found by its control name "Tabs" within
                                    ' the host application.
                                    CType(ACTAPPFunctions.FindControl("Tabs", HostApplication), TabControl).SelectedIndex = ActiveTabPage
                                End If
                            Catch ex As Exception

                            End Try


                            ' The handler is attached only after the restored tab is selected, so
                            ' restoring the saved index does not itself call SaveActiveTabPage.
                            Dim t1 As TabControl = Nothing
                            t1 = CType(Gallanex.Common.Classes.ACTAPPFunctions.FindControl("Tabs", HostApplication), TabControl)

                            If Not t1 Is Nothing Then
                                AddHandler t1.SelectedIndexChanged, New System.EventHandler(AddressOf SaveActiveTabPage)
                            End If


                        Case "Contact.List"
                            HostApplication.UIContactManager.ShowListView()
                        Case "Group.Detail"
                            HostApplication.UIGroupManager.ShowDetailView()
                        Case "Group.List"
                            HostApplication.UIGroupManager.ShowListView()
                        Case "Opportunity"
                            HostApplication.UIOpportunityManager.ShowOpportunityDetailView("")
                        Case "Opportunity.List"
                            HostApplication.UIOpportunityManager.ShowOpportunityView("")
                        Case "Task.List"
                            HostApplication.UIActivityManager.DefaultView()
                        ' Any other saved name is treated as a custom view and opened through its
                        ' URN.
                        Case Else
                            Try
                                Dim StartView As String
                                Dim ViewName As String
                                Dim urn As String
                                StartView = Preferences.GetValue("StartupRememberViewName." & HostFramework.CurrentDatabase).ToString

                                If StartView <> String.Empty Then
                                    ' Takes the text after the last dot; with no dot, LastIndexOf
                                    ' returns -1, so the start index is 0 and the whole name is
                                    ' used, e.g. "Pipeline" stays "Pipeline".
                                    ViewName = StartView.Substring(StartView.LastIndexOf(".") + 1)

                                    urn = GALLANEX_URN_VIEW & ViewName

                                    ' Custom view open failures are ignored, leaving whatever view
                                    ' the host already shows.
                                    Me.ShowViewCustom(urn, ViewName)
                                End If
                            Catch ex As Exception
                                'Ignore
                            End Try
                    End Select

                End If
            Else
                ' Recording path: after the first change, the current view is written as the
                ' startup view name for this database.
                If Not HostApplication.CurrentView Is Nothing Then
                    ' Only "Last" mode records; in "Selected" mode the chosen startup view stays
                    ' fixed.
                    If Preferences.GetValue("StartupRememberView") = "Last" Then
                        Dim PreferenceText As String = "StartupRememberViewName." & HostFramework.CurrentDatabase
                        ' These stored names are the same strings the restore Select Case above
                        ' matches; view names not listed here leave the previous preference value
                        ' unchanged.
                        Select Case HostApplication.CurrentViewName
                            Case "Act.UI.ICalendarView"
                                ' The calendar stores its display mode, so restoring reopens the
                                ' same day, week, work week or month layout.
                                Select Case HostApplication.UIActivityManager.GetCalendarView().ViewMode
                                    Case Act.UI.CalendarViewMode.Daily
                                        Preferences.SetValue(PreferenceText, "Calendar.Daily")
                                    Case Act.UI.CalendarViewMode.Monthly
                                        Preferences.SetValue(PreferenceText, "Calendar.Monthly")
                                    Case Act.UI.CalendarViewMode.Weekly
                                        Preferences.SetValue(PreferenceText, "Calendar.Weekly")
                                    Case Act.UI.CalendarViewMode.WorkWeek
                                        Preferences.SetValue(PreferenceText, "Calendar.WorkWeek")
                                End Select
                            Case "Act.UI.ICompanyDetailView"
                                Preferences.SetValue(PreferenceText, "Company.Detail")
                            Case "Act.UI.ICompanyListView"
                                Preferences.SetValue(PreferenceText, "Company.List")
                            Case "Act.UI.IContactDetailView"
                                Preferences.SetValue(PreferenceText, "Contact.Detail (Default)")
                            Case "Act.UI.IContactListView"
                                Preferences.SetValue(PreferenceText, "Contact.List")
                            Case "Act.UI.IGroupDetailView"
                                Preferences.SetValue(PreferenceText, "Group.Detail")
                            Case "Act.UI.IGroupListView"
                                Preferences.SetValue(PreferenceText, "Group.List")
                            Case "Act.UI.IOpportunityDetailView"
                                Preferences.SetValue(PreferenceText, "Opportunity")
                            Case "Act.UI.IOpportunityView"
                                Preferences.SetValue(PreferenceText, "Opportunity.List")
                            Case "Act.UI.ITaskView" 'Possibly needs ResourceView
                                Preferences.SetValue(PreferenceText, "Task.List")
                        End Select
                    End If
                End If
            End If
        Catch ex As Exception
            ' Failures in restoring or recording the startup view are logged without affecting the
            ' view switch.
            LogError.Write(ex, "StartupRememberViewFirstTime")
        End Try


    End Sub
#Region "report part toolbar"
    ''' <summary>
    ''' Each per-view handler below runs its additions only when its local ActivateImpactAdd
    ''' constant is True, and logs rather than throws on failure.
    ''' </summary>
    Private Sub HostApplication_CurrentViewChangedToReports()
        Const ActivateImpactAdd As Boolean = False

        Try
            If ActivateImpactAdd Then
                DisplayReportsInACT()
            End If

        Catch ex As Exception
            LogError.Write(ex, "HostApplication_CurrentViewChangedToReports")
        End Try
    End Sub



    Private Sub HostApplication_CurrentViewChangedToWelcome()
        Const ActivateImpactAdd As Boolean = False

        Try
            If ActivateImpactAdd Then
                DisplayWelcomeInACT()
            End If

        Catch ex As Exception
            LogError.Write(ex, "HostApplication_CurrentViewChangedToWelcome")
        End Try
    End Sub


    ''' <summary>
    ''' Contact detail handler: sets up the Split and Documents toolbar buttons, the activities
    ''' detail tab, and a Record History button in the history tab's tool strip; when the gate
    ''' constant is False it only sends the cached task list tab to the back.
    ''' </summary>
    Private Sub HostApplication_CurrentViewChangedToContactDetails()
        Const ActivateImpactAdd As Boolean = False
        Const ActivateOpportunities As Boolean = False

        Try
            If ActivateImpactAdd Then

                Dim roModuleOptions As ModuleOptions.AvailViewsRow
                Dim IconImage As Image = Nothing

                'Code to add Detail Split in Contact Detail Screen
                roModuleOptions = AvailViewsDataTable.Rows.Find("Act.UI.IContactListView")

                ' ListView True shows the Split button wired to ResetCurrentView; False removes it
                ' and leaves the command unregistered, so the check after this Select registers
                ' the unsplit handlers instead.
                Select Case roModuleOptions.ListView
                    Case True
                        ACTAPPFunctions.AddToolBarItem("Contact Detail Toolbar", URN_CONTACTSPLIT, "Split", "Split screen mode", ACTSplitIconImage, ACTSplitIconImage, HostApplication, False, 2, 2)
                        If Me.HostApplication.IsCommandRegistered(URN_CONTACTSPLIT) = False Then
                            Me.HostApplication.RegisterCommand(URN_CONTACTSPLIT, New Act.UI.CommandHandler(AddressOf ResetCurrentView), Act.UI.RegisterType.Replace)

                            'Changes for 'Repeat mode leaks user back to contact detail'
                            Me.HostApplication.RevokeCommand("act-ui://com.act/application/menu/view/contactdetail")
                            Me.HostApplication.RegisterCommand("act-ui://com.act/application/menu/view/contactdetail", New Act.UI.CommandHandler(AddressOf ResetCurrentView), Act.UI.RegisterType.Replace)
                            'End Changes

                        End If
                    Case False
                        ACTAPPFunctions.RemoveToolBarItem(URN_CONTACTSPLIT, HostApplication)
                End Select
                ' Reached with the command still unregistered in the ListView False case, so the
                ' Split URN and the contact detail menu go to UnSplit and the contact list menu to
                ' UnSplitContactList.
                If Me.HostApplication.IsCommandRegistered(URN_CONTACTSPLIT) = False Then
                    Me.HostApplication.RegisterCommand(URN_CONTACTSPLIT, New Act.UI.CommandHandler(AddressOf UnSplit), Act.UI.RegisterType.Replace)
                    'Changes for 'Repeat mode leaks user back to Contact detail'
                    Me.HostApplication.RevokeCommand("act-ui://com.act/application/menu/view/contactdetail")
                    Me.HostApplication.RegisterCommand("act-ui://com.act/application/menu/view/contactdetail", New Act.UI.CommandHandler(AddressOf UnSplit), Act.UI.RegisterType.Replace)
                    'End changes
                    Me.HostApplication.RevokeCommand("act-ui://com.act/application/menu/view/contactlist")
                    Me.HostApplication.RegisterCommand("act-ui://com.act/application/menu/view/contactlist", New Act.UI.CommandHandler(AddressOf UnSplitContactList), Act.UI.RegisterType.Replace)
                End If

                IconImage = Images.GetEmbeddedBitmapTransparent("ACT_Document.bmp")

                Gallanex.Common.Classes.ACTAPPFunctions.AddToolBarItem("Contact Detail Toolbar", URN_CLPDOC_ToolBar, "Documents", "Create a document...", IconImage, IconImage, Me.HostApplication, True, 2)
                Me.HostApplication.RegisterCommand(URN_CLPDOC_ToolBar, New Act.UI.CommandHandler(AddressOf OpenDialogPrintContact), Act.UI.RegisterType.Replace)

                ' The Documents button is enabled explicitly and the application invalidated so
                ' the new toolbar state is redrawn.
                Me.HostApplication.Explorer.SetActButtonItemEnabled(URN_CLPDOC_ToolBar, True)
                Me.HostApplication.Invalidate()
                UsrViewTaskListContactDetails = AddDetailsTabActivities("Act.UI.IContactDetailView", UsrViewTaskListContactDetails)

                ' The history tab's tool strip is found by control name inside the current view;
                ' if either control is missing, no button is added.
                Dim cc1 As Control = Gallanex.Common.Classes.ACTAPPFunctions.FindControl("historyTab", CType(HostApplication.CurrentView, Control))
                If cc1 IsNot Nothing Then
                    Dim ts1 As Control = Gallanex.Common.Classes.ACTAPPFunctions.FindControl("toolStrip1", cc1)
                    If ts1 IsNot Nothing Then
                        Dim bbli As Object = False
                        ' Scans for an existing button by name so repeated visits to contact
                        ' details do not add duplicate separators and buttons.
                        For Each bbl1 As ToolStripItem In CType(ts1, ToolStrip).Items

                            If bbl1.Name = "btnUIRecordHistory" Then
                                bbli = True
                                Exit For
                            End If

                        Next
                        If Not (bbli = True) Then
                            Dim bbl As New ToolStripButton
                            bbl.Text = "Record History with timer"
                            bbl.Image = Images.GetEmbeddedBitmapTransparent("time_add.png")
                            bbl.TextImageRelation = TextImageRelation.ImageBeforeText
                            bbl.ToolTipText = "Record History with Timer"
                            bbl.Name = "btnUIRecordHistory"
                            AddHandler bbl.Click, AddressOf btnUIRecordHistory_Click
                            CType(ts1, ToolStrip).Items.Add(New ToolStripSeparator())
                            CType(ts1, ToolStrip).Items.Add(bbl)

                        End If


                    End If
                End If
            Else
                ' With the additions off, the cached task list tab (if one was created earlier) is
                ' pushed behind the other controls.
                If Not UsrViewTaskListContactDetails Is Nothing Then
                    UsrViewTaskListContactDetails.SendToBack()
                End If
            End If

            ' Opportunity tab setup has its own gate constant, independent of ActivateImpactAdd.
            If ActivateOpportunities Then
                UsrViewOpportunityContactDetails = AddDetailsTabOpportunities("Act.UI.IContactDetailView", UsrViewOpportunityContactDetails)
                Try
                    ' Buttons are added to the contact detail view only while this flag is True,
                    ' and a failure there is ignored so the rest of the handler continues.
                    If FirstTimeLoadRenameViews = True Then
                        Dim _parentControl As Control = Nothing
                        _parentControl = Gallanex.Common.Classes.ACTAPPFunctions.FindControlByName("ContactDetailView", HostApplication)
                        If _parentControl IsNot Nothing Then
                            AddButtonsContactDetailView(_parentControl)
                        End If
                    End If
                Catch ex As Exception

                End Try
            End If

            If ActivateImpactAdd Then
                Dim IconImage1 As Image = Nothing
                IconImage1 = Images.GetEmbeddedBitmapTransparent("ACT_Document.bmp")
                Gallanex.Common.Classes.ACTAPPFunctions.AddToolBarItem("Contact Detail Toolbar", URN_CLPDOC_ToolBar, "Documents", "Create a document...", IconImage1, IconImage1, Me.HostApplication, True, 2)
                Me.HostApplication.RegisterCommand(URN_CLPDOC_ToolBar, New Act.UI.CommandHandler(AddressOf OpenDialogPrintContact), Act.UI.RegisterType.Replace)
                Me.HostApplication.Explorer.SetActButtonItemEnabled(URN_CLPDOC_ToolBar, True)
            End If

        Catch ex As Exception
            LogError.Write(ex, "HostApplication_CurrentViewChangedToContacDetails")
        End Try

    End Sub

    ''' <summary>
    ''' Contact list handler: sets the Split button by the same ListView option as the detail
    ''' handler, wired to UnSplitContactList, then shows the custom contact list view.
    ''' </summary>
    Private Sub HostApplication_CurrentViewChangedToContactList()
        Const ActivateImpactAdd As Boolean = False
        Try
            If ActivateImpactAdd Then

                Dim roModuleOptions As ModuleOptions.AvailViewsRow

                roModuleOptions = AvailViewsDataTable.Rows.Find("Act.UI.IContactListView")
                Select Case roModuleOptions.ListView
                    Case True
                        ACTAPPFunctions.AddToolBarItem("Contact List Toolbar", URN_CONTACTSPLIT, "Split", "Split screen mode", ACTSplitIconImage, ACTSplitIconImage, HostApplication, False, 2, 2)
                        ' Registered only once; the contact detail menu command is also pointed at
                        ' UnSplit from the list view.
                        If Me.HostApplication.IsCommandRegistered(URN_CONTACTSPLIT) = False Then
                            Me.HostApplication.RegisterCommand(URN_CONTACTSPLIT, New Act.UI.CommandHandler(AddressOf UnSplitContactList), Act.UI.RegisterType.Replace)
                            'Changes for 'Repeat mode leaks user back to Contact detail'
                            Me.HostApplication.RevokeCommand("act-ui://com.act/application/menu/view/contactdetail")
                            Me.HostApplication.RegisterCommand("act-ui://com.act/application/menu/view/contactdetail", New Act.UI.CommandHandler(AddressOf UnSplit), Act.UI.RegisterType.Replace)
                            'End changes
                        End If
                    Case False
                        ACTAPPFunctions.RemoveToolBarItem(URN_CONTACTSPLIT, HostApplication)
                End Select


                ' The custom view is rebuilt when it was never created or has been disposed, since
                ' a disposed control cannot be shown again.
                If usrViewContactList Is Nothing OrElse usrViewContactList.IsDisposed Then CreateCustomViewContactList()
                DisplayGenericViewInACT(usrViewContactList, "usrViewContactList", "Impact - Contact List Plus", "Grid")

            End If

        Catch ex As Exception
            LogError.Write(ex, "HostApplication_CurrentViewChangedToContactList")
        End Try
    End Sub

    ''' <summary>
    ''' Company detail handler: adds the activities and opportunities tabs for company details and a
    ''' Documents button wired to the company print dialog.
    ''' </summary>
    Private Sub HostApplication_CurrentViewChangedToCompanyDetails()
        Const ActivateImpactAdd As Boolean = False
        Try
            If ActivateImpactAdd Then

                UsrViewTaskListCompanyDetails = AddDetailsTabActivities("Act.UI.ICompanyDetailView", UsrViewTaskListCompanyDetails)

                UsrViewOpportunityCompanyDetails = AddDetailsTabOpportunities("Act.UI.ICompanyDetailView", UsrViewOpportunityCompanyDetails)

                Dim IconImage As Image = Nothing
                IconImage = Images.GetEmbeddedBitmapTransparent("ACT_Document.bmp")
                Gallanex.Common.Classes.ACTAPPFunctions.AddToolBarItem("Company Detail Toolbar", URN_CoLPDOC_ToolBar, "Documents", "Create a document...", IconImage, IconImage, Me.HostApplication, True, 2)
                Me.HostApplication.RegisterCommand(URN_CoLPDOC_ToolBar, New Act.UI.CommandHandler(AddressOf OpenDialogPrintCompany), Act.UI.RegisterType.Replace)
                Me.HostApplication.Explorer.SetActButtonItemEnabled(URN_CoLPDOC_ToolBar, True)
                Me.HostApplication.Invalidate()
            End If

        Catch ex As Exception
            LogError.Write(ex, "HostApplication_CurrentViewChangedToCompanyDetails")
        End Try

    End Sub

    ''' <summary>
    ''' Company list handler: recreates the custom company list view if missing or disposed and
    ''' shows it as a grid.
    ''' </summary>
    Private Sub HostApplication_CurrentViewChangedToCompanyList()
        Const ActivateImpactAdd As Boolean = False

        Try
            If ActivateImpactAdd Then

                If usrViewCompanyList Is Nothing OrElse usrViewCompanyList.IsDisposed Then CreateCustomViewCompanyList()
                DisplayGenericViewInACT(usrViewCompanyList, "usrViewCompanyList", "Impact - Company List Plus", "Grid")
            End If

        Catch ex As Exception
            LogError.Write(ex, "HostApplication_CurrentViewChangedToCompanyList")
        End Try

    End Sub

    ''' <summary>
    ''' Group detail handler: same pattern as company details, using the group tab fields, the group
    ''' toolbar and the group print dialog.
    ''' </summary>
    Private Sub HostApplication_CurrentViewChangedToGroupDetails()
        Const ActivateImpactAdd As Boolean = False
        Try
            If ActivateImpactAdd Then

                UsrViewTaskListGroupDetails = AddDetailsTabActivities("Act.UI.IGroupDetailView", UsrViewTaskListGroupDetails)

                UsrViewOpportunityGroupDetails = AddDetailsTabOpportunities("Act.UI.IGroupDetailView", UsrViewOpportunityGroupDetails)

                Dim IconImage As Image = Nothing
                IconImage = Images.GetEmbeddedBitmapTransparent("ACT_Document.bmp")
                Gallanex.Common.Classes.ACTAPPFunctions.AddToolBarItem("Group Detail Toolbar", URN_GLPDOC_ToolBar, "Documents", "Create a document...", IconImage, IconImage, Me.HostApplication, True, 2)
                Me.HostApplication.RegisterCommand(URN_GLPDOC_ToolBar, New Act.UI.CommandHandler(AddressOf OpenDialogPrintGroup), Act.UI.RegisterType.Replace)
                Me.HostApplication.Explorer.SetActButtonItemEnabled(URN_GLPDOC_ToolBar, True)
                Me.HostApplication.Invalidate()
            End If

        Catch ex As Exception
            LogError.Write(ex, "HostApplication_CurrentViewChangedToGroupDetails")
        End Try

    End Sub
    ''' <summary>
    ''' Group list handler: recreates the custom group list view if missing or disposed and shows it
    ''' as a grid.
    ''' </summary>
    Private Sub HostApplication_CurrentViewChangedToGroupList()
        Const ActivateImpactAdd As Boolean = False
        Try
            If ActivateImpactAdd Then

                If usrViewGroupList Is Nothing OrElse usrViewGroupList.IsDisposed Then CreateCustomViewGroupList()
                DisplayGenericViewInACT(usrViewGroupList, "usrViewGroupList", "Impact - Group List Plus", "Grid")

            End If

        Catch ex As Exception
            LogError.Write(ex, "HostApplication_CurrentViewChangedToGroupList")
        End Try

    End Sub
#End Region

End Class
