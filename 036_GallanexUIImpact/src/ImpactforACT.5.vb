' Reacts to the host application's view changes: it adjusts plugin UI, embeds extra lists, and
' remembers or restores the startup view. HostApplication_CurrentViewChanged is the hub. On its
' first call it starts the memory-refresh timer and can apply a startup lookup query; on later
' calls it refreshes memory and the toolbar. On every call it then shows the view's command bars,
' dispatches to a per-view handler by interface name, and either restores the saved startup view
' once or records the current view as the one to restore. One-shot flags such as
' ACTViewLoadedOnStartup, SwitchStartupRememberViewFirstTime and the CustomViewsAddTabs fields
' decide which branch runs, so the order of events matters.
#Region "Imports"

Imports Act.UI
Imports Act.Shared
Imports Act.Shared.Collections
Imports Act.Framework
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports Gallanex.Common.Utilities
Imports Act.Framework.Contacts
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Views
Imports System.IO
Imports Infragistics.Win.UltraWinExplorerBar
Imports Janus.Windows.GridEX
Imports Gallanex.Common.Toolkit
Imports Janus.Windows.UI.CommandBars
Imports Act.UI.Core
Imports Gallanex.Common.Hook
Imports Act.Framework.Filters

#End Region

Partial Public Class ImpactforACT
    Implements Act.UI.IPlugin

#Region "Declarations"

    ' embedded views

    'company detail embedded views

#End Region

    ''' <summary>
    ''' Skipped entirely in ACTAPP mode. Otherwise it picks between a first-run wizard and the
    ''' custom entity manager, depending on whether the database already has custom sub-entities.
    ''' </summary>
    Private Sub OpenWelcomeWizard()
        Try
            If ApplicationMode = ApplicationMode.ACTAPP Then Exit Sub
            ' A zero-length sub-entity array is treated as a first run, so the wizard is offered
            ' only before any custom sub-entity exists.
            If (HostFramework.CustomEntities.GetCustomSubEntities.Length = 0) Then
                ' first time
                If WelcomeWizard IsNot Nothing Then
                    ' If the wizard object was never created, the first-run case does nothing at
                    ' all rather than falling back to the entity manager.
                    WelcomeWizard.showDialogWizard()
                End If
            Else
                ' changed code for allowing import
                CustomSubEntity.OpenCustomEntityManager(HostApplication, HostFramework, True, Preferences)
            End If
        Catch ex As Exception
            ' Errors are logged and swallowed, so the caller carries on as if the wizard had
            ' closed normally.
            LogError.Write(ex, "OpenWelcomeWizard")
        End Try
    End Sub

    ''' <summary>
    ''' Has the standard event-handler signature, so it can be wired to a menu item as well as
    ''' called directly. It uses two separate Try blocks, so a branding failure still lets
    ''' Math_AttachEvents run.
    ''' </summary>
    Private Sub RefreshCurrentView(ByVal Sender As Object, ByVal e As System.EventArgs)
        Try
            ' were called from the menu item
            If HostApplication Is Nothing Then Exit Sub
            If Sender Is Nothing Then Sender = HostApplication
            ' Only the exact value "FALSE" hides the branding panel. Any other value, including an
            ' unset preference, takes the show-and-reload-logo branch.
            If Preferences.GetValue("BigEasyToolbarSwitch") = "FALSE" Then
                If HostApplication Is Nothing Then Exit Try
                ' The control is looked up by name again on each use. If the host has no such
                ' panel, nothing is hidden.
                If ACTAPPFunctions.FindControl("brandingTablePanel", HostApplication) IsNot Nothing Then ACTAPPFunctions.FindControl("brandingTablePanel", HostApplication).Visible = False
            Else
                ' If the host has no panel by this name, neither the visibility change nor the
                ' logo reload happens.
                If (HostApplication IsNot Nothing AndAlso ACTAPPFunctions.FindControl("brandingTablePanel", HostApplication) IsNot Nothing) Then
                    If ACTAPPFunctions.FindControl("brandingTablePanel", HostApplication).Visible = False Then
                        ACTAPPFunctions.FindControl("brandingTablePanel", HostApplication).Visible = True
                    End If
                    ' The logo is read from the Plugins folder under the application's startup
                    ' directory. If the file is absent, the picture box keeps whatever image it
                    ' already shows.
                    Dim oPath As String = Application.StartupPath & "\Plugins\Gallanex.Custom.BigEasyLogo.jpg"
                    If System.IO.File.Exists(oPath) Then
                        ' Assumes the panel's first child is a PictureBox. Any other control type
                        ' makes CType throw, which is caught and logged below.
                        Dim oPicture As PictureBox = CType(ACTAPPFunctions.FindControl("brandingTablePanel", HostApplication).Controls.Item(0), PictureBox)
                        Dim oldImage As Image = oPicture.Image
                        ' Copying the file-backed bitmap into a new Bitmap and disposing the
                        ' original releases the file. A Bitmap built directly from a file keeps it
                        ' locked for as long as the image lives.
                        Using oFileImage As New Bitmap(oPath)
                            oPicture.Image = New Bitmap(oFileImage)
                        End Using
                        ' The previous image is disposed only after the new one is assigned, so
                        ' the picture box never holds a disposed image.
                        If oldImage IsNot Nothing Then oldImage.Dispose()
                    End If
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "NavBar:RefreshCurrentView")
        End Try
        ' Kept in its own Try so event wiring still happens after a branding or logo error.
        Try
            ' annontation manager edits
            Math_AttachEvents()
        Catch ex As Exception
            LogError.Write(ex, "UIMathManager")
        End Try
    End Sub

    ''' <summary>
    ''' Runs on every host view switch. The order is: startup or memory work, command bars, per-view
    ''' dispatch, then startup-view restore or record.
    ''' </summary>
    Private Sub HostApplication_CurrentViewChanged(ByVal Sender As Object, ByVal e As System.EventArgs)

        If ProductMode = -1 Or ProductMode = -2 Then Exit Sub ' memory manager broke in 3.2

        If HostApplication.CurrentView Is Nothing Then Exit Sub
        ' work around act 9.5 bug
        ' if view loading error then current view
        ' does not correspond to shell selected menu
        Try
            ' The first call after startup does one-time setup. Every later call only refreshes
            ' memory and the toolbar item.
            If Not ACTViewLoadedOnStartup Then
                ACTViewLoadedOnStartup = True
                ' set inverval for memory manager
                tmrRefreshMemory.Interval = 5000
                tmrRefreshMemory.Enabled = True
                ' add startup.qry(lookup)
                ' Version 5
                If Version5_StartupQuery Then
                    ' load up startup qry
                    Dim qryPath As String = HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Queries\Startup.QRY"
                    If File.Exists(qryPath) Then
                        ' The file is opened read-only, and the Using block closes it as soon as
                        ' the lookup criteria have been read.
                        Using qryStream As FileStream = New FileStream(qryPath, System.IO.FileMode.Open, System.IO.FileAccess.Read)
                            ' load the lookup
                            Dim lookupContacts As ContactList = Nothing
                            ' Criteria parsed from the file drive a replacing lookup, and its
                            ' contacts become the result list.
                            lookupContacts = HostFramework.Lookups.LookupContactsReplace(HostFramework.Lookups.LoadLookupCriteria(qryStream), True, True).GetContacts(Nothing)
                            ' Makes that result the application's current contact list, so the
                            ' first view opens on the startup query's contacts.
                            HostApplication.ApplicationState.SetCurrentContactList(lookupContacts, HostFramework.Lookups.LookupContacts(lookupContacts))
                        End Using
                    End If
                End If
            Else
                RefreshMemory()
                UpdateToolBarItem(AMM_urn_ToolBar)
            End If
        Catch ex As Exception
            LogError.Write(ex, "MemoryManagment")
        End Try

        ' show ribbon bars
        If HostApplication.CurrentViewCommandBars IsNot Nothing Then
            For Each cmd As Act.UI.Core.CommandBar In HostApplication.CurrentViewCommandBars
                HostApplication.Explorer.CommandBarCollection(cmd.Name).IsVisible = True
            Next
        End If

        ' notes currentviewchanged
        Try
            ' Events are re-attached on every view change, matching what RefreshCurrentView does
            ' for the menu path.
            Math_AttachEvents()
            ' Dispatch is by the host's interface-name string. Any view name not listed here gets
            ' no per-view handling.
            Select Case HostApplication.CurrentViewName
                Case "Act.UI.IResourceView"
                    HostApplication_CurrentViewChangedToWelcome()
                Case "Act.UI.IContactListView"
                    HostApplication_CurrentViewChangedToContactList()
                Case "Act.UI.IContactDetailView"
                    HostApplication_CurrentViewChangedToContactDetails()
                Case "Act.UI.ICompanyListView"
                    HostApplication_CurrentViewChangedToCompanyList()
                Case "Act.UI.ICompanyDetailView"
                    HostApplication_CurrentViewChangedToCompanyDetails()
                Case "Act.UI.IGroupListView"
                    HostApplication_CurrentViewChangedToGroupList()
                Case "Act.UI.IGroupDetailView"
                    HostApplication_CurrentViewChangedToGroupDetails()
                Case "Act.UI.IOpportunityView"
                    HostApplication_CurrentViewChangedToOpportunityList()
                Case "Act.UI.IOpportunityDetailView"
                    HostApplication_CurrentViewChangedToOpportunityDetail()
                Case "Act.UI.ICalendarView"
                    HostApplication_CurrentViewChangedToCalendar()
                Case "Act.UI.ITaskView"
                    HostApplication_CurrentViewChangedToTasks()
                Case "Act.UI.IReportListView"
                    HostApplication_CurrentViewChangedToReports()
            End Select
            ' Detail views get only a toolbar refresh here. The full update with True happens once
            ' per view type in HostApplication_ViewLoaded.
            Select Case HostApplication.CurrentViewName
                Case "Act.UI.IContactDetailView", "Act.UI.ICompanyDetailView", "Act.UI.IGroupDetailView", "Act.UI.IOpportunityDetailView"
                    ImpactDetailsViewUpdate(False) ' only update toolbar
            End Select
        Catch ex As Exception
            LogError.Write(ex, "ACTAPP_CurrentViewChanged:AddToolbar")
        End Try

        ' update startup query global
        Try

        Catch ex As Exception
            LogError.Write(ex, "ACTAPP_CurrentViewChanged")
        End Try
        ' save startup view
        Try
            ' While the flag is set, the first view change restores the saved view and clears the
            ' flag. Every later change goes to the Else branch, which records the current view.
            If SwitchStartupRememberViewFirstTime And Not HostApplication.CurrentView Is Nothing Then
                SwitchStartupRememberViewFirstTime = False
                ' Both "Last" and "Selected" restore a saved name. Only "Last" overwrites it in
                ' the Else branch below, so with "Selected" the stored name stays fixed.
                If Preferences.GetValue("StartupRememberView") = "Last" Or Preferences.GetValue("StartupRememberView") = "Selected" Then
                    ' show last view
                    Dim startViewName As String = Preferences.GetValue("StartupRememberViewName." & HostFramework.CurrentDatabase).ToString
                    If startViewName = "Home" Then
                        HostApplication.UIResourceManager.ShowHomePage()
                    ElseIf startViewName = "Dashboard" Then
                        HostApplication.UIDashboardManager.ShowDashboardView()
                    ElseIf startViewName = "Reports" Then
                        ' The report manager is reached by late-bound CallByName. A missing member
                        ' fails only at run time and is caught by the surrounding Try.
                        Dim oReports As Object = CallByName(HostApplication, "UIReportManager", CallType.Get)
                        CallByName(oReports, "ShowView", CallType.Method)
                    ElseIf startViewName = "Calendar.Daily" Then
                        HostApplication.UIActivityManager.ShowCalendarDay("")
                    ElseIf startViewName = "Calendar.Monthly" Then
                        HostApplication.UIActivityManager.ShowCalendarMonth("")
                    ElseIf startViewName = "Calendar.Weekly" Then
                        HostApplication.UIActivityManager.ShowCalendarWeek("")
                    ElseIf startViewName = "Calendar.WorkWeek" Then
                        HostApplication.UIActivityManager.ShowCalendarWorkWeek("")
                    ElseIf startViewName = "Company.Detail" Then
                        HostApplication.UICompanyManager.ShowDetailView()
                    ElseIf startViewName = "Company.List" Then
                        HostApplication.UICompanyManager.ShowListView()
                    ElseIf startViewName = "Contact.Detail (Default)" Then
                        ' The detail view is shown only when it is not already current, which
                        ' avoids reloading the view that triggered this call.
                        If HostApplication.CurrentViewName <> "Act.UI.IContactDetailView" Then
                            HostApplication.UIContactManager.ShowDetailView()
                        End If
                        Try
                            ' A missing or non-numeric tab preference throws in Integer.Parse and
                            ' is ignored. A value of -1 or less leaves the host's default tab
                            ' selected.
                            Dim tabPage As Integer = Integer.Parse(Preferences.GetValue("StartupRememberActiveTab"))
                            If tabPage > -1 Then
                                ' An index beyond the tab count makes the TabControl throw. The
                                ' empty Catch absorbs this, so the attempt silently leaves the
                                ' current tab.
                                CType(ACTAPPFunctions.FindControl("Tabs", HostApplication), TabControl).SelectedIndex = tabPage
                            End If
                        Catch ex As Exception
                            ' None
                        End Try
                        Dim oTabsControl As TabControl = CType(ACTAPPFunctions.FindControl("Tabs", HostApplication), TabControl)
                        If Not oTabsControl Is Nothing Then
                            ' Tab changes are saved only from here on. Because the restore flag is
                            ' already cleared, the handler is attached once per session and only
                            ' when contact detail is the restored view.
                            AddHandler oTabsControl.SelectedIndexChanged, AddressOf SaveActiveTabPage
                        End If

                    ElseIf startViewName = "Contact.List" Then
                        HostApplication.UIContactManager.ShowListView()
                    ElseIf startViewName = "Group.Detail" Then
                        HostApplication.UIGroupManager.ShowDetailView()
                    ElseIf startViewName = "Group.List" Then
                        HostApplication.UIGroupManager.ShowListView()
                    ElseIf startViewName = "Opportunity" Then
                        HostApplication.UIOpportunityManager.ShowOpportunityDetailView("")
                    ElseIf startViewName = "Opportunity.List" Then
                        HostApplication.UIOpportunityManager.ShowOpportunityView("")
                    ElseIf startViewName = "Task.List" Then
                        HostApplication.UIActivityManager.DefaultView()
                    Else
                        ' Any other stored name is treated as a custom view: the text after the
                        ' last dot is appended to the URN prefix. For example, "X.Projects"
                        ' becomes GALLANEX_URN_VIEW & "Projects". A name with no dot is used
                        ' whole, because LastIndexOf returns -1.
                        Try
                            Dim startViewTempName As String = Preferences.GetValue("StartupRememberViewName." & HostFramework.CurrentDatabase).ToString
                            If startViewTempName IsNot String.Empty Then
                                Dim newNamespace As String = startViewTempName.Substring(startViewTempName.LastIndexOf(".") + 1)
                                Dim urnViewImpact As String = GALLANEX_URN_VIEW & newNamespace
                                ShowViewCustom(urnViewImpact, newNamespace)
                            End If
                        Catch
                            ' none
                        End Try
                    End If

                    Exit Sub
                End If
            Else
                ' Recording happens only in "Last" mode. The value written must match one of the
                ' restore strings above to be reopened next time.
                If (Not HostApplication.CurrentView Is Nothing) AndAlso (Preferences.GetValue("StartupRememberView") = "Last") Then
                    ' This is the same per-database key the restore branch reads.
                    Dim StartupRememberViewName As String = "StartupRememberViewName." & HostFramework.CurrentDatabase
                    Select Case HostApplication.CurrentViewName
                        Case "Act.UI.ICalendarView"
                            ' Calendar modes other than the four listed write nothing, so the
                            ' previously stored name is kept.
                            Select Case HostApplication.UIActivityManager.GetCalendarView.ViewMode
                                Case CalendarViewMode.Daily
                                    Preferences.SetValue(StartupRememberViewName, "Calendar.Daily")
                                Case CalendarViewMode.MonthGrid
                                    Preferences.SetValue(StartupRememberViewName, "Calendar.Monthly")
                                Case CalendarViewMode.Weekly
                                    Preferences.SetValue(StartupRememberViewName, "Calendar.Weekly")
                                Case CalendarViewMode.WorkWeek
                                    Preferences.SetValue(StartupRememberViewName, "Calendar.WorkWeek")
                            End Select
                        Case "Act.UI.ICompanyDetailView"
                            Preferences.SetValue(StartupRememberViewName, "Company.Detail")
                        Case "Act.UI.ICompanyListView"
                            Preferences.SetValue(StartupRememberViewName, "Company.List")
                        Case "Act.UI.IContactDetailView"
                            ' Contact detail is stored under the one name whose restore path also
                            ' reselects the saved tab and hooks tab saving.
                            Preferences.SetValue(StartupRememberViewName, "Contact.Detail (Default)")
                        Case "Act.UI.IContactListView"
                            Preferences.SetValue(StartupRememberViewName, "Contact.List")
                        Case "Act.UI.IGroupDetailView"
                            Preferences.SetValue(StartupRememberViewName, "Group.Detail")
                        Case "Act.UI.IGroupListView"
                            Preferences.SetValue(StartupRememberViewName, "Group.List")
                        Case "Act.UI.IOpportunityView"
                            ' The views not listed here, such as reports or the home page, are
                            ' never recorded, so switching to them leaves the stored name
                            ' unchanged.
                            Preferences.SetValue(StartupRememberViewName, "Opportunity")
                        Case "Act.UI.IOpportunityListView"
                            Preferences.SetValue(StartupRememberViewName, "Opportunity.List")
                        Case "Act.UI.ITaskView"
                            Preferences.SetValue(StartupRememberViewName, "Task.List")
                    End Select

                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "StartupRememberViewFirstTime")
        End Try
    End Sub

    Private Sub HostApplication_CurrentViewChangedToReports()
        ' All Report views here are single view single instance
        Try

        Catch ex As Exception
            LogError.Write(ex, "HostApplication_CurrentViewChangedToReports")
        End Try
    End Sub

    Private Sub HostApplication_CurrentViewChangedToWelcome()
        Try

        Catch ex As Exception
            LogError.Write(ex, "HostApplication_CurrentViewChangedToWelcome")
        End Try
    End Sub

    Private Sub HostApplication_CurrentViewChangedToContactDetails()
        Try

        Catch ex As Exception
            LogError.Write(ex, "HostApplication_CurrentViewChangedToContacDetails")
        End Try
    End Sub

    Private Sub HostApplication_CurrentViewChangedToContactList()
        Try
            ' do nothing
        Catch ex As Exception
            LogError.Write(ex, "HostApplication_CurrentViewChangedToContactList")
        End Try
    End Sub

    ''' <summary>
    ''' Embeds the plugin's task and opportunity lists into the company detail tabs when the
    ''' matching company-list preferences are on. Each list is created once and reused across visits
    ''' through its field. When a preference is off, the list is only sent behind the host content,
    ''' not removed.
    ''' </summary>
    Private Sub HostApplication_CurrentViewChangedToCompanyDetails()

        Try
            ' check to see if we add task/opportunity
            Dim embedTaskList As Boolean = False
            ' The comparison ignores case, so "true" or "True" also enables the embedded task
            ' list.
            If PreferencesCompanyList.GetValue("CurrentView.EnhanceActitityTab").ToString.ToUpper = "TRUE" Then
                embedTaskList = True
            End If
            If embedTaskList Then
                ' show task list
                If UsrViewTaskListCompanyDetails Is Nothing OrElse UsrViewTaskListCompanyDetails.IsDisposed Then
                    ' check to see if created
                    Dim oControl As Control = ACTAPPFunctions.FindControl("activitiesTab", HostApplication.CurrentView)
                    If oControl IsNot Nothing Then
                        Dim existingView As Control = ACTAPPFunctions.FindControl("UsrViewTaskListCompanyDetails", oControl)
                        ' The name check stops a second copy being added to the tab. If a live
                        ' control with this name exists while the field is Nothing, nothing is
                        ' created and the field stays Nothing.
                        If existingView Is Nothing OrElse existingView.IsDisposed Then
                            UsrViewTaskListCompanyDetails = New UsrViewTaskList(HostApplication, HostFramework, EntityViewMode.Minimized, EntityTabMode.Embedded, String.Empty)
                            UsrViewTaskListCompanyDetails.Name = "UsrViewTaskListCompanyDetails"
                            UsrViewTaskListCompanyDetails.Dock = DockStyle.Fill
                            ' The list is filled before it is added, so it appears populated when
                            ' first shown.
                            UsrViewTaskListCompanyDetails.RefreshTaskList()
                            oControl.Controls.Add(UsrViewTaskListCompanyDetails)
                            UsrViewTaskListCompanyDetails.BringToFront()
                        End If
                    End If
                Else
                    ' On later visits the existing control is just raised above the host's own tab
                    ' content.
                    UsrViewTaskListCompanyDetails.BringToFront()
                End If
            Else
                If UsrViewTaskListCompanyDetails IsNot Nothing Then
                    ' SendToBack keeps the control alive in the tab, so turning the preference on
                    ' again reuses it through BringToFront.
                    UsrViewTaskListCompanyDetails.SendToBack()
                End If
            End If
            Dim embedOpportunityList As Boolean = False
            ' The opportunity tab follows the same create-once, bring-to-front or send-to-back
            ' pattern as the task list above.
            If PreferencesCompanyList.GetValue("CurrentView.EnhanceOpportunityTab").ToString.ToUpper = "TRUE" Then
                embedOpportunityList = True
            End If
            If embedOpportunityList Then
                If UsrViewOpportunityListCompanyDetails Is Nothing OrElse UsrViewOpportunityListCompanyDetails.IsDisposed Then
                    ' check to see if created
                    Dim oControl As Control = ACTAPPFunctions.FindControl("opportunityTab", HostApplication.CurrentView)
                    If oControl IsNot Nothing Then
                        Dim existingView As Control = ACTAPPFunctions.FindControl("UsrViewOpportunityListCompanyDetails", oControl)
                        If existingView Is Nothing OrElse existingView.IsDisposed Then
                            ' Unlike the task list, this constructor takes no trailing string
                            ' argument.
                            UsrViewOpportunityListCompanyDetails = New UsrViewOpportunityList(HostApplication, HostFramework, EntityViewMode.Minimized, EntityTabMode.Embedded)
                            UsrViewOpportunityListCompanyDetails.Name = "UsrViewOpportunityListCompanyDetails"
                            UsrViewOpportunityListCompanyDetails.Dock = DockStyle.Fill
                            UsrViewOpportunityListCompanyDetails.RefreshOpportunityListPlus()
                            oControl.Controls.Add(UsrViewOpportunityListCompanyDetails)
                            UsrViewOpportunityListCompanyDetails.BringToFront()
                        End If
                    End If
                Else
                    UsrViewOpportunityListCompanyDetails.BringToFront()
                End If
            Else
                If Not UsrViewOpportunityListCompanyDetails Is Nothing Then
                    UsrViewOpportunityListCompanyDetails.SendToBack()
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "HostApplication_CurrentViewChangedToCompanyDetails")
        End Try
    End Sub

    ''' <summary>
    ''' Company list handling is delegated entirely to DisplayCompanyListInACT.
    ''' </summary>
    Private Sub HostApplication_CurrentViewChangedToCompanyList()
        Try
            ' display code
            DisplayCompanyListInACT()
        Catch ex As Exception
            LogError.Write(ex, "HostApplication_CurrentViewChangedToCompanyList")
        End Try
    End Sub

    Private Sub HostApplication_CurrentViewChangedToGroupDetails()
        Try

        Catch ex As Exception
            LogError.Write(ex, "HostApplication_CurrentViewChangedToGroupDetails")
        End Try
    End Sub

    Private Sub HostApplication_CurrentViewChangedToGroupList()
        Try

        Catch ex As Exception
            LogError.Write(ex, "HostApplication_CurrentViewChangedToGroupList")
        End Try
    End Sub

    Private Sub HostApplication_CurrentViewChangedToTasks()
        Try

        Catch ex As Exception
            LogError.Write(ex, "HostApplication_CurrentViewChangedToTasks")
        End Try
    End Sub

    Private Sub HostApplication_CurrentViewChangedToCalendar()
        Try

        Catch ex As Exception
            LogError.Write(ex, "HostApplication_CurrentViewChangedToCalendar")
        End Try
    End Sub

    Private Sub HostApplication_CurrentViewChangedToOpportunityDetail()
        Try

        Catch ex As Exception
            LogError.Write(ex, "HostApplication_CurrentViewChangedToOpportunityDetail")
        End Try
    End Sub

    Private Sub HostApplication_CurrentViewChangedToOpportunityList()
        Try

        Catch ex As Exception
            LogError.Write(ex, "HostApplication_CurrentViewChangedToOpportunities")
        End Try
    End Sub

    ''' <summary>
    ''' Fires when the host finishes loading a view. For each detail view type, a one-shot flag
    ''' makes the full ImpactDetailsViewUpdate(True) run only on that type's first load. Later loads
    ''' rely on the toolbar-only update in CurrentViewChanged.
    ''' </summary>
    Private Sub HostApplication_ViewLoaded(ByVal sender As Object, ByVal e As Act.UI.ViewEventArgs)
        ' do wait events here
        Try
            Select Case HostApplication.CurrentViewName
                Case "Act.UI.IContactDetailView"
                    If CustomViewsAddTabsContactDetail Then
                        ' The flag is cleared before the work runs, so if adding buttons or
                        ' updating throws, the step is not retried on later loads.
                        CustomViewsAddTabsContactDetail = False
                        If MathFunctionSwitch Then
                            ' Uses the view carried by the event arguments rather than
                            ' CurrentView, and adds the buttons only when MathFunctionSwitch is
                            ' set.
                            AddButtonsContactDetailView(e.View)
                        End If
                        ImpactDetailsViewUpdate(True)
                    End If
                Case "Act.UI.ICompanyDetailView"
                    If CustomViewsAddTabsCompanyDetails Then
                        CustomViewsAddTabsCompanyDetails = False
                        ImpactDetailsViewUpdate(True)
                    End If
                Case "Act.UI.IGroupDetailView"
                    If CustomViewsAddTabsGroupDetails Then
                        CustomViewsAddTabsGroupDetails = False
                        ImpactDetailsViewUpdate(True)
                    End If
                Case "Act.UI.IOpportunityView"
                    ' The opportunity flag is matched against the same IOpportunityView name that
                    ' the recording branch stores as "Opportunity".
                    If CustomViewsAddTabsOppotyunityDetails Then
                        CustomViewsAddTabsOppotyunityDetails = False
                        ImpactDetailsViewUpdate(True)
                    End If
            End Select
        Catch ex As Exception
            LogError.Write(ex, "ACTApplication_ViewLoaded")
        End Try
    End Sub

End Class
