' Plugs custom views and tabs into the host's task, calendar, opportunity list and opportunity
' detail views as the host switches between them, and answers the host's view and split-screen
' commands. Each view-change handler checks a feature switch or an AvailViewsDataTable row keyed
' by a host view interface name. It then creates its plugin control only when the cached field is
' Nothing or disposed, and either hands it to DisplayGenericViewInACT or docks it into a named tab
' found with FindControl. Click handlers first write a split-mode value to a preference store,
' then redisplay the list and switch the host view. ViewLoaded uses one-shot per-view flags so
' detail tabs are added once, and LayoutChanging removes those tabs again. Each handler catches
' its own exceptions and logs them, so a failure stops only the rest of that handler.
Imports Act.Shared.Collections
Imports Act.Framework
Imports Act.UI

Imports Gallanex.Common.Classes
Imports Gallanex.Common.Hook
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Toolkit
Imports Gallanex.Common.Views
Imports GallanexGrid = Gallanex.Common.GridEx
Imports System.ComponentModel

Imports Janus.Windows.GridEX
Imports Janus.Windows.Schedule.Schedule
Imports Janus.Windows.Schedule

Partial Public Class ImpactforACT
    Implements Act.UI.IPlugin

#Region "Common Variable Declarations"

    ''' <summary>
    ''' Each of these four fields is overwritten in ViewLoaded with the host's CurrentView whenever
    ''' a view of the matching detail type loads, so it holds the most recently loaded instance.
    ''' </summary>
    Private oContactView As Object
    Private oGroupView As Object
    Private oCompanyView As Object
    Private oOpprotunityView As Object
    ''' <summary>
    ''' Serves both as the toolbar item key and as the registered command id for the split button,
    ''' so RemoveToolBarItem, AddToolBarItem and RegisterCommand must all get the same value.
    ''' </summary>
    Private URN_OPPORTUNITYSPLIT As String
    ''' <summary>
    ''' Cached product list control docked in the opportunity detail products tab; it is reused
    ''' until disposed and only moved in front of or behind the tab's other content.
    ''' </summary>
    Private UsrProductListOpportunityDetails As usrOpportunityProducts
    ''' <summary>
    ''' Holds what AddDetailsTabActivities returned for the opportunity detail view and is passed
    ''' back into it, so an existing undisposed control is brought forward rather than recreated.
    ''' </summary>
    Private UsrViewTaskListOpportunityDetails As usrTabControlTaskList
    Private PreferencesProductList As Preferences_View
    ''' <summary>
    ''' While True, the next opportunity detail view change sorts the current opportunities by name
    ''' and, if there are none, looks them all up; it is cleared only after both steps succeed.
    ''' </summary>
    Private FirstTimeLoadingOppViews As Boolean
    ''' <summary>
    ''' One-shot flags read by ViewLoaded: a True value makes the next load of that detail view add
    ''' the plugin tabs and then resets the flag to False.
    ''' </summary>
    Private CustomViewsAddTabsContactDetail As Boolean
    Private CustomViewsAddTabsCompanyDetails As Boolean
    Private CustomViewsAddTabsGroupDetails As Boolean
    Private CustomViewsAddTabsOpportunityDetails As Boolean
    ''' <summary>
    ''' Command id and toolbar key for the Documents item on the opportunity detail toolbar.
    ''' </summary>
    Private URN_OPPDOC_ToolBar As String
    ''' <summary>
    ''' Declared WithEvents; their SizeChanged handlers persist the panel width as the split size.
    ''' </summary>
    Friend WithEvents pnlContactDetails As Panel
    Friend WithEvents pnlOpportunityDetails As Panel

#End Region 'Common Variable Declarations

#Region "Sub: HostApplication_CurrentViewChangedToTasks"
    ''' <summary>
    ''' Runs only when TaskPlus is on. It builds the task list view on first use or after disposal,
    ''' then always passes it to DisplayGenericViewInACT with its name, caption and inner grid name.
    ''' </summary>
    Private Sub HostApplication_CurrentViewChangedToTasks()

        Try
            If TaskPlus Then
                ' A control disposed along with a previous host view cannot be shown again, so
                ' disposal is treated the same as never created.
                If UsrViewTaskList Is Nothing OrElse UsrViewTaskList.IsDisposed Then
                    CreateCustomViewTaskList()
                End If
                DisplayGenericViewInACT(UsrViewTaskList, "UsrViewTaskList", "Impact - Task List Plus", "theGrid")
            End If

        Catch ex As Exception
            LogError.Write(ex, "HostApplication_CurrentViewChangedToTasks")
        End Try

    End Sub

#End Region

#Region "Sub: HostApplication_CurrentViewChangedToCalendar"
    ''' <summary>
    ''' Unlike the task view, no feature switch is checked here. The calendar view is built if
    ''' needed, switched to the schedule mode matching the host calendar's mode, and displayed.
    ''' </summary>
    Private Sub HostApplication_CurrentViewChangedToCalendar()
        Try
            If UsrViewCalendar Is Nothing OrElse UsrViewCalendar.IsDisposed Then
                CreateCustomViewCalendarView(True)
            End If
            ' Host mode to plugin mode: Day→oneDayView, Week→fiveDayView, Month→monthView,
            ' Year→yearView, each with False as the second argument. There is no Case Else, so any
            ' other mode leaves the schedule mode unchanged.
            Select Case HostApplication.UIActivityManager.GetCalendarView.ViewMode

                Case CalendarViewMode.Day
                    UsrViewCalendar.setScheduleMode(Gallanex.Common.Views.UsrViewCalendar.ScheduleMode.oneDayView, False)
                Case CalendarViewMode.Week
                    UsrViewCalendar.setScheduleMode(Gallanex.Common.Views.UsrViewCalendar.ScheduleMode.fiveDayView, False) 'sevenDayView
                Case CalendarViewMode.Month
                    UsrViewCalendar.setScheduleMode(Gallanex.Common.Views.UsrViewCalendar.ScheduleMode.monthView, False)
                Case CalendarViewMode.Year
                    UsrViewCalendar.setScheduleMode(Gallanex.Common.Views.UsrViewCalendar.ScheduleMode.yearView, False)

            End Select

            DisplayGenericViewInACT(UsrViewCalendar, "UsrViewCalendar", "Impact - Calendar View Plus", "calUI")

        Catch ex As Exception
            LogError.Write(ex, "HostApplication_CurrentViewChangedToCalendar")
        End Try
    End Sub
#End Region

#Region "Sub: HostApplication_CurrentViewChangedToOpportunityDetail"
    ''' <summary>
    ''' Runs several independent steps: split button and menu command rerouting, the Documents
    ''' toolbar item, the activities tab, extra buttons on the library tab strip, the enhanced
    ''' product list, a first-time sort, and a second Documents registration. An exception in any
    ''' step is logged and skips every later step.
    ''' </summary>
    Private Sub HostApplication_CurrentViewChangedToOpportunityDetail()
        Try
            If OpportunityDetailPlus Then

                'For OpportunityDetail
                Dim myOppTab As ModuleOptions.AvailViewsRow = AvailViewsDataTable.Rows.Find("Act.UI.IOpportunityView")
                ' A False ListView option removes the split button; True adds it at the given
                ' positions and, once only, registers the split command.
                Select Case myOppTab.ListView
                    Case False
                        RemoveToolBarItem(URN_OPPORTUNITYSPLIT, HostApplication)
                    Case True
                        AddToolBarItem("Opportunity Detail Toolbar", URN_OPPORTUNITYSPLIT, "Split", "Split screen mode", ACTSplitIconImage, ACTSplitIconImage, HostApplication, False, 2, 2)
                        ' The IsCommandRegistered check makes the registrations happen once per
                        ' host session. Each host menu command is revoked before being registered
                        ' again, so the View menu's detail and list entries go to this plugin's
                        ' split-aware handlers.
                        If Not HostApplication.IsCommandRegistered(URN_OPPORTUNITYSPLIT) Then
                            ' This entire sub-class may be, or may have already been, called... if the plugin has already been loaded
                            HostApplication.RegisterCommand(URN_OPPORTUNITYSPLIT, AddressOf OpportunitySplitScreen_Click, RegisterType.Exclusive)
                            HostApplication.RevokeCommand("act-ui://com.act/application/menu/view/opportunitydetail")
                            HostApplication.RegisterCommand("act-ui://com.act/application/menu/view/opportunitydetail", AddressOf OpportunityDetailsScreen_Click, RegisterType.Exclusive)
                            HostApplication.RevokeCommand("act-ui://com.act/application/menu/view/opportunitylist") 'clean up a previous registration from a previous load
                            HostApplication.RegisterCommand("act-ui://com.act/application/menu/view/opportunitylist", AddressOf OpportunityListScreen_Click, RegisterType.Exclusive)
                        End If
                End Select

                'START: fix for the ACT toolbar icon being assigned to clear a font or style etc.
                Dim OpenDialogBlankImage As Image = Nothing
                ' Unlike the split command, this item is added, registered and enabled on every
                ' visit with no registration check. Invalidate makes the host repaint so the icon
                ' shows.
                OpenDialogBlankImage = GetEmbeddedBitmapTransparent("ACT_Document.bmp")
                AddToolBarItem("Opportunity Detail Toolbar", URN_OPPDOC_ToolBar, "Documents", "Create a document...", OpenDialogBlankImage, OpenDialogBlankImage, HostApplication, True, 2)
                HostApplication.RegisterCommand(URN_OPPDOC_ToolBar, AddressOf OpenDialogPrintOpportunity, RegisterType.Exclusive)
                HostApplication.Explorer.SetActButtonItemEnabled(URN_OPPDOC_ToolBar, True)
                HostApplication.Invalidate()
                'STOP: fix for the ACT toolbar icon being assigned to clear a font or style etc.

                UsrViewTaskListOpportunityDetails = AddDetailsTabActivities("Act.UI.IOpportunityDetailView", UsrViewTaskListOpportunityDetails)
                ' FindControl searches inside the current host view for a child with this name. If
                ' the library tab or its tool strip is not found, no buttons are added and nothing
                ' is reported.
                Dim tmpLib As Control = FindControl("libraryTab", HostApplication.CurrentView)
                If tmpLib IsNot Nothing Then
                    Dim tmpLibStrip = FindControl("libraryToolStrip", tmpLib)
                    If tmpLibStrip IsNot Nothing Then

                        ' Scans the strip by item name so repeated view changes do not append
                        ' duplicate buttons. The Name assigned below is what the scan looks for,
                        ' so the two strings must stay identical.
                        Dim addCnvButton As Object = False
                        For Each itm As ToolStripItem In DirectCast(tmpLibStrip, ToolStrip).Items
                            If itm.Name = "btnUIConvertToPDF" Then
                                addCnvButton = True
                                Exit For
                            End If
                        Next
                        If Not addCnvButton = True Then
                            'add convert to PDF
                            Dim convertBtn As New ToolStripButton
                            convertBtn.Text = "Convert to PDF"
                            convertBtn.Image = GetEmbeddedBitmapTransparent("PDF.bmp")
                            convertBtn.TextImageRelation = TextImageRelation.ImageBeforeText
                            convertBtn.ToolTipText = "Convert to PDF"
                            convertBtn.Name = "btnUIConvertToPDF"
                            AddHandler convertBtn.Click, AddressOf btnUIConvertToPDF_OLP_Click
                            ' A separator is appended before the button, so each added button ends
                            ' up separated from the strip's existing items at its end.
                            DirectCast(tmpLibStrip, ToolStrip).Items.Add(New ToolStripSeparator)
                            DirectCast(tmpLibStrip, ToolStrip).Items.Add(convertBtn)

                        End If

                        ' Same duplicate check for the Documents button, keyed on its own Name.
                        Dim addPrtButton As Object = False
                        For Each itm As ToolStripItem In DirectCast(tmpLibStrip, ToolStrip).Items
                            If itm.Name = "btnOpenDialogPrint" Then
                                addPrtButton = True
                                Exit For
                            End If
                        Next
                        If Not addPrtButton = True Then
                            'add Document documents
                            Dim docBtn As New ToolStripButton
                            docBtn.Text = "Documents"
                            docBtn.Image = GetEmbeddedBitmapTransparent("ACT_Document.bmp")
                            docBtn.TextImageRelation = TextImageRelation.ImageBeforeText
                            docBtn.ToolTipText = "Documents"
                            docBtn.Name = "btnOpenDialogPrint"
                            AddHandler docBtn.Click, AddressOf btnOpenDialogPrint_OLP_Click
                            DirectCast(tmpLibStrip, ToolStrip).Items.Add(New ToolStripSeparator)
                            DirectCast(tmpLibStrip, ToolStrip).Items.Add(docBtn)
                        End If
                    End If

                End If

            End If

            ' The enhanced product list is used only when the stored preference equals "TRUE". Any
            ' other value, including an empty one, takes the Else branch that hides an existing
            ' list.
            If Preferences.GetValue("Products.Enhanced") = "TRUE" Then
                ' With no usable cached control, the products tab is first searched by control
                ' name, and a new list is created only if none is found there. If a control with
                ' that name already exists, the field stays Nothing.
                If UsrProductListOpportunityDetails Is Nothing OrElse UsrProductListOpportunityDetails.IsDisposed Then
                    Dim tabOppProductList As Control = FindControl("productsTab", HostApplication.CurrentView)
                    If tabOppProductList IsNot Nothing Then
                        Dim tmpProductListDetails As Control = FindControl("UsrProductListOpportunityDetails", tabOppProductList)
                        If tmpProductListDetails Is Nothing OrElse tmpProductListDetails.IsDisposed Then
                            UsrProductListOpportunityDetails = New usrOpportunityProducts(HostApplication, HostFramework, PreferencesProductList, GallanexEnumorators.HostApplicationType.MasterView)
                            UsrProductListOpportunityDetails.Name = "UsrProductListOpportunityDetails"
                            UsrProductListOpportunityDetails.Dock = DockStyle.Fill
                            ' The list is filled before being added to the tab, so it is populated
                            ' when first shown.
                            UsrProductListOpportunityDetails.RefreshProductList()
                            tabOppProductList.Controls.Add(UsrProductListOpportunityDetails)
                            UsrProductListOpportunityDetails.BringToFront()
                            ' The tab caption is replaced only when the label preference is
                            ' non-empty; otherwise the host's caption stays.
                            If Preferences.GetValue("Products.Enhanced.Label") <> String.Empty Then tabOppProductList.Text = Preferences.GetValue("Products.Enhanced.Label")
                        End If
                    End If
                Else
                    UsrProductListOpportunityDetails.BringToFront()
                    ' On reuse, the label goes to the control's Parent, which is the products tab
                    ' it was added to above.
                    If Preferences.GetValue("Products.Enhanced.Label") <> String.Empty Then UsrProductListOpportunityDetails.Parent.Text = Preferences.GetValue("Products.Enhanced.Label")
                End If
            Else
                ' Disabling only sends the control behind the tab's host content; it stays in the
                ' tab so a later enable brings the same instance forward.
                If UsrProductListOpportunityDetails IsNot Nothing Then
                    UsrProductListOpportunityDetails.SendToBack()
                End If
            End If

            ' DescList(0) declares a one-element array, so the sort uses the single criterion of
            ' opportunity name ascending.
            If FirstTimeLoadingOppViews = True Then
                Dim DescList(0) As SortCriteria
                Dim Descriptor As New SortCriteria(GetOpportunityFieldDescriptorByANYMutable(HostFramework, "Opportunity name"), System.ComponentModel.ListSortDirection.Ascending)
                DescList(0) = Descriptor
                HostApplication.ApplicationState.CurrentOpportunities.Sort(DescList)

                ' An empty current set after sorting triggers a lookup of all opportunities, so
                ' the first opportunity view is not blank.
                If HostApplication.ApplicationState.CurrentOpportunities.Count = 0 Then HostApplication.UILookupManager.LookupAllOpportunities()
                FirstTimeLoadingOppViews = False
            End If

            ' Repeats the Documents toolbar registration under its own option, so the item also
            ' appears when OpportunityDetailPlus is off.
            If TabControlOptionsForOpportunityDetails Then
                'START: fix for the ACT toolbar icon being assigned to clear a font or style etc.
                Dim OpenDialogBlankImage As Image = Nothing
                OpenDialogBlankImage = GetEmbeddedBitmapTransparent("ACT_Document.bmp")
                AddToolBarItem("Opportunity Detail Toolbar", URN_OPPDOC_ToolBar, "Documents", "Create a document...", OpenDialogBlankImage, OpenDialogBlankImage, HostApplication, True, 2)
                HostApplication.RegisterCommand(URN_OPPDOC_ToolBar, AddressOf OpenDialogPrintOpportunity, RegisterType.Exclusive)
                HostApplication.Explorer.SetActButtonItemEnabled(URN_OPPDOC_ToolBar, True)
                HostApplication.Invalidate()
                'STOP: fix for the ACT toolbar icon being assigned to clear a font or style etc.
            End If

        Catch ex As Exception
            LogError.Write(ex, "HostApplication_CurrentViewChangedToOpportunityDetail")
        End Try
    End Sub
#End Region

#Region "Sub: HostApplication_CurrentViewChangedToOpportunityList"
    ''' <summary>
    ''' Only when OpportunityListPlus is on: builds the plugin opportunity list if needed, sets the
    ''' split button and commands from the same IOpportunityView row as the detail handler, then
    ''' displays the list.
    ''' </summary>
    Private Sub HostApplication_CurrentViewChangedToOpportunityList()
        Try
            If OpportunityListPlus Then
                If UsrViewOpportunityList Is Nothing OrElse UsrViewOpportunityList.IsDisposed Then
                    CreateCustomViewOpportunityList()
                End If
                ' Same keyed lookup as the detail handler; a missing row raises on the ListView
                ' read and is logged.
                Dim myOppTab As ModuleOptions.AvailViewsRow = AvailViewsDataTable.Rows.Find("Act.UI.IOpportunityView")
                Select Case myOppTab.ListView
                    Case False
                        RemoveToolBarItem(URN_OPPORTUNITYSPLIT, HostApplication)
                    Case True
                        AddToolBarItem("Opportunity List Toolbar", URN_OPPORTUNITYSPLIT, "Split", "Split screen mode", ACTSplitIconImage, ACTSplitIconImage, HostApplication, False, 2, 2)
                        ' The detail and list menu commands are both re-pointed here, whichever
                        ' view takes this branch first.
                        If Not HostApplication.IsCommandRegistered(URN_OPPORTUNITYSPLIT) Then
                            ' This entire sub-class may be, or may have already been, called... if the plugin has already been loaded
                            HostApplication.RegisterCommand(URN_OPPORTUNITYSPLIT, AddressOf OpportunitySplitScreen_Click, RegisterType.Exclusive)
                            HostApplication.RevokeCommand("act-ui://com.act/application/menu/view/opportunitydetail")
                            HostApplication.RegisterCommand("act-ui://com.act/application/menu/view/opportunitydetail", AddressOf OpportunityDetailsScreen_Click, RegisterType.Exclusive)
                            HostApplication.RevokeCommand("act-ui://com.act/application/menu/view/opportunitylist") 'clean up a previous registration from a previous load
                            HostApplication.RegisterCommand("act-ui://com.act/application/menu/view/opportunitylist", AddressOf OpportunityListScreen_Click, RegisterType.Exclusive)
                        End If
                End Select

                ' The display step runs only after a successful toolbar update, since an exception
                ' above skips it.
                DisplayGenericViewInACT(UsrViewOpportunityList, "UsrViewOpportunityList", "Impact - Opportunity Plus", "oppGrid")
            End If
        Catch ex As Exception
            LogError.Write(ex, "HostApplication_CurrentViewChangedToOpportunities")
        End Try

    End Sub
#End Region

#Region "AddDetailsTabActivities"
    ''' <summary>
    ''' Chooses the ITaskView row's flag and tab mode for the given host view name and then adds,
    ''' brings forward or hides the activities tab control. For example, "Act.UI.ICompanyDetailView"
    ''' with CompanyDetails True and no control creates one named
    ''' "usrTaskListTabControl_Act.UI.ICompanyDetailView" in zactCompany mode. It returns the passed
    ''' or new control, or Nothing after an exception.
    ''' </summary>
    Private Function AddDetailsTabActivities(ByVal ACTViews As String, ByVal ActivityTabControl As usrTabControlTaskList) As usrTabControlTaskList
        Try
            Dim myTab As ModuleOptions.AvailViewsRow = AvailViewsDataTable.Rows.Find("Act.UI.ITaskView")
            Dim tabValue As Boolean = False
            Dim tabMode As GallanexEnumorators.EntityTabMode
            ' There is no Case Else, so an unlisted view name leaves tabValue False and only hides
            ' an existing control.
            Select Case ACTViews
                Case "Act.UI.IContactDetailView"
                    tabValue = myTab.ContactDetails
                    tabMode = GallanexEnumorators.EntityTabMode.zactContact
                Case "Act.UI.ICompanyDetailView"
                    tabValue = myTab.CompanyDetails
                    tabMode = GallanexEnumorators.EntityTabMode.zactCompany
                Case "Act.UI.IGroupDetailView"
                    tabValue = myTab.GroupDetails
                    tabMode = GallanexEnumorators.EntityTabMode.zactGroups
                Case "Act.UI.IOpportunityDetailView"
                    tabValue = myTab.OppDetails
                    tabMode = GallanexEnumorators.EntityTabMode.zactOpportunity
            End Select

            If tabValue Then
                If ActivityTabControl Is Nothing OrElse ActivityTabControl.IsDisposed Then
                    Dim tabTasks As Control = FindControl("activitiesTab", HostApplication.CurrentView)
                    If tabTasks IsNot Nothing Then
                        ' Putting the view name into the control name keeps each detail view's
                        ' control distinct and findable. If a control with that name is already
                        ' present, none is created and the parameter, possibly Nothing, is
                        ' returned unchanged.
                        Dim tmpTabControl As Control = FindControl("usrTaskListTabControl_" & ACTViews, tabTasks)
                        If tmpTabControl Is Nothing OrElse tmpTabControl.IsDisposed Then
                            ActivityTabControl = New usrTabControlTaskList(HostApplication, HostFramework, GallanexEnumorators.EntityViewMode.oActDetailView, tabMode, Preferences)
                            ActivityTabControl.Name = "usrTaskListTabControl_" & ACTViews
                            ActivityTabControl.Dock = DockStyle.Fill
                            tabTasks.Controls.Add(ActivityTabControl)
                            ActivityTabControl.BringToFront()
                        End If
                    End If
                Else
                    ' A live control is brought in front of the host's own activities content
                    ' instead of being added again.
                    ActivityTabControl.BringToFront()
                End If
            Else
                If ActivityTabControl IsNot Nothing Then
                    ' A disabled tab keeps its control, sent behind the host content, so turning
                    ' the option back on reuses it.
                    ActivityTabControl.SendToBack()
                End If
            End If
            Return ActivityTabControl
        Catch ex As Exception
            LogError.Write(ex, "AddDetailsTabActivities")
        End Try

        ' Reached only through the Catch, so the caller's cached field is cleared even if the
        ' control is still docked; a later call then finds it by name and does not create another.
        Return Nothing
    End Function
#End Region

#Region "AddDetailsTabOpportunities"
    ''' <summary>
    ''' Follows the same steps as AddDetailsTabActivities but reads the IOpportunityView row, docks
    ''' into "opportunityTab" under the prefix "usrOpportunityTabControl_", and passes Preferences
    ''' before the view mode to the constructor.
    ''' </summary>
    Private Function AddDetailsTabOpportunities(ByVal ACTViews As String, ByVal OpportunityTabControl As usrTabControlOpportunity) As usrTabControlOpportunity
        Try
            Dim myTab As ModuleOptions.AvailViewsRow = AvailViewsDataTable.Rows.Find("Act.UI.IOpportunityView")
            Dim tabValue As Boolean = False
            Dim tabMode As GallanexEnumorators.EntityTabMode
            Select Case ACTViews
                Case "Act.UI.IContactDetailView"
                    tabValue = myTab.ContactDetails
                    tabMode = GallanexEnumorators.EntityTabMode.zactContact
                Case "Act.UI.ICompanyDetailView"
                    tabValue = myTab.CompanyDetails
                    tabMode = GallanexEnumorators.EntityTabMode.zactCompany
                Case "Act.UI.IGroupDetailView"
                    tabValue = myTab.GroupDetails
                    tabMode = GallanexEnumorators.EntityTabMode.zactGroups
                Case "Act.UI.IOpportunityDetailView"
                    tabValue = myTab.OppDetails
                    tabMode = GallanexEnumorators.EntityTabMode.zactOpportunity
            End Select

            If tabValue Then
                If OpportunityTabControl Is Nothing OrElse OpportunityTabControl.IsDisposed Then
                    Dim tabOpportunities As Control = FindControl("opportunityTab", HostApplication.CurrentView)
                    If tabOpportunities IsNot Nothing Then
                        ' A name match here means a control already exists, so creation is skipped
                        ' and the parameter is returned as passed.
                        Dim tmpTabControl As Control = FindControl("usrOpportunityTabControl_" & ACTViews, tabOpportunities)
                        If tmpTabControl Is Nothing OrElse tmpTabControl.IsDisposed Then
                            OpportunityTabControl = New usrTabControlOpportunity(HostApplication, HostFramework, Preferences, GallanexEnumorators.EntityViewMode.oActDetailView, tabMode)
                            OpportunityTabControl.Name = "usrOpportunityTabControl_" & ACTViews
                            OpportunityTabControl.Dock = DockStyle.Fill
                            tabOpportunities.Controls.Add(OpportunityTabControl)
                            OpportunityTabControl.BringToFront()
                        End If
                    End If
                Else
                    ' Reuse path: the existing control is moved in front of the host's opportunity
                    ' tab content.
                    OpportunityTabControl.BringToFront()
                End If
            Else
                If OpportunityTabControl IsNot Nothing Then
                    OpportunityTabControl.SendToBack()
                End If
            End If
            Return OpportunityTabControl
        Catch ex As Exception
            LogError.Write(ex, "AddDetailsTabOpportunities")
        End Try

        ' Returned only after a logged exception; callers must accept Nothing here.
        Return Nothing
    End Function
#End Region

#Region "ContactDetailsScreen_Click"
    ''' <summary>
    ''' Turns split mode off, redisplays the contact list layout, and then opens the current
    ''' contact's detail view only if that view is not already current.
    ''' </summary>
    Private Sub ContactDetailsScreen_Click()
        Try
            PreferencesContactList.SetValue("CurrentView.ContactDetailsView.SplitMode", "FALSE")
            DisplayContactListInACTDetails()
            If HostApplication.CurrentViewName <> "Act.UI.IContactDetailView" Then
                HostApplication.UIContactManager.ShowContact(HostApplication.ApplicationState.CurrentContact)
            End If
        Catch ex As Exception
            LogError.Write(ex, "ContactDetailsScreen_Click")
        End Try
    End Sub
#End Region
#Region "ContactListScreen_Click"
    ''' <summary>
    ''' Same as the detail handler, except it ends by switching to the contact list view when that
    ''' view is not current.
    ''' </summary>
    Private Sub ContactListScreen_Click()
        Try
            PreferencesContactList.SetValue("CurrentView.ContactDetailsView.SplitMode", "FALSE")
            DisplayContactListInACTDetails()
            If HostApplication.CurrentViewName <> "Act.UI.IContactListView" Then
                HostApplication.UIContactManager.ShowListView()
            End If
        Catch ex As Exception
            LogError.Write(ex, "ContactDetailsScreen_Click")
        End Try
    End Sub
#End Region

#Region "ContactSplitScreen_Click"
    ''' <summary>
    ''' Turns split mode on. It switches to the detail view before calling
    ''' DisplayContactListInACTDetails, so the split layout is built while the detail view is
    ''' current.
    ''' </summary>
    Private Sub ContactSplitScreen_Click()
        Try
            PreferencesContactList.SetValue("CurrentView.ContactDetailsView.SplitMode", "TRUE")
            If HostApplication.CurrentViewName <> "Act.UI.IContactDetailView" Then
                HostApplication.UIContactManager.ShowContact(HostApplication.ApplicationState.CurrentContact)
            End If
            DisplayContactListInACTDetails()
        Catch ex As Exception
            LogError.Write(ex, "ContactSplitScreen_Click")
        End Try

    End Sub
#End Region

#Region "OpportunityDetailsScreen_Click"
    ''' <summary>
    ''' Opportunity counterpart of the contact detail handler: split off, redisplay, then show the
    ''' detail view if it is not current.
    ''' </summary>
    Private Sub OpportunityDetailsScreen_Click()
        Try
            PreferencesOpportunityList.SetValue("CurrentView.OpportunityDetailsView.SplitMode", "FALSE")
            DisplayOpportunityListInACTDetails()
            If HostApplication.CurrentViewName <> "Act.UI.IOpportunityDetailView" Then
                HostApplication.UIOpportunityManager.ShowDetailView()
            End If
        Catch ex As Exception
            LogError.Write(ex, "OpportunityDetailsScreen_Click")
        End Try
    End Sub
#End Region

#Region "OpportunityListScreen_Click"
    ''' <summary>
    ''' Switches to the host opportunity list when that view is not current. The split preference is
    ''' written under the detail view's key, as in the other two opportunity handlers.
    ''' </summary>
    Private Sub OpportunityListScreen_Click()
        Try
            PreferencesOpportunityList.SetValue("CurrentView.OpportunityDetailsView.SplitMode", "FALSE")
            DisplayOpportunityListInACTDetails()
            If HostApplication.CurrentViewName <> "Act.UI.IOpportunityView" Then
                HostApplication.UIOpportunityManager.ShowListView()
            End If
        Catch ex As Exception
            LogError.Write(ex, "OpportunityListScreen_Click")
        End Try
    End Sub
#End Region

#Region "OpportunitySplitScreen_Click"
    ''' <summary>
    ''' Split on for opportunities. As with contacts, the detail view is made current before the
    ''' list is redisplayed.
    ''' </summary>
    Private Sub OpportunitySplitScreen_Click()
        Try
            PreferencesOpportunityList.SetValue("CurrentView.OpportunityDetailsView.SplitMode", "TRUE")
            If HostApplication.CurrentViewName <> "Act.UI.IOpportunityDetailView" Then
                HostApplication.UIOpportunityManager.ShowDetailView()
            End If
            DisplayOpportunityListInACTDetails()
        Catch ex As Exception
            LogError.Write(ex, "OpportunitySplitScreen_Click")
        End Try

    End Sub
#End Region

#Region "pnlContactDetails_SizeChanged"
    ''' <summary>
    ''' Fires on every resize, so the stored split size is always the panel's latest width in
    ''' pixels, saved as a string.
    ''' </summary>
    Private Sub pnlContactDetails_SizeChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            PreferencesContactList.SetValue("CurrentView.ContactDetailsView.SplitSize", pnlContactDetails.Width.ToString)
        Catch ex As Exception
            LogError.Write(ex, "pnlContactDetailsSplitter_SizeChanged")
        End Try
    End Sub
#End Region
#Region "pnlOpportunityDetails_SizeChanged"
    ''' <summary>
    ''' Writes the opportunity split width into the PreferencesContactList store under the
    ''' OpportunityDetailsView key.
    ''' </summary>
    Private Sub pnlOpportunityDetails_SizeChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            PreferencesContactList.SetValue("CurrentView.OpportunityDetailsView.SplitSize", pnlOpportunityDetails.Width.ToString)
        Catch ex As Exception
            LogError.Write(ex, "pnlOpportunityDetails_SizeChanged")
        End Try
    End Sub
#End Region

#Region "Sub: HostApplication_ViewLoaded"
    ''' <summary>
    ''' On each load it refreshes the enhanced tabs, records the loaded view in the matching field
    ''' and, if that view's one-shot flag is set, adds the plugin's tabs. The flag is cleared before
    ''' the work, so an exception while adding tabs is not retried on later loads.
    ''' </summary>
    Private Sub HostApplication_ViewLoaded(ByVal sender As Object, ByVal e As ViewEventArgs)
        Try
            ImpactTabsEnhancedUpdate() 'update enhanced tabs
            Select Case HostApplication.CurrentViewName
                Case "Act.UI.IContactDetailView"
                    oContactView = HostApplication.CurrentView
                    If CustomViewsAddTabsContactDetail = True Then
                        CustomViewsAddTabsContactDetail = False
                        If MathFunctionSwitch Then

                        End If
                        'MathOptions setup
                        AddButtonsContactDetailView(e.View)
                        ' The current view name selects which detail view's tabs
                        ' ImpactDetailsViewUpdate adds.
                        ImpactDetailsViewUpdate(HostApplication.CurrentViewName)
                    End If
                Case "Act.UI.ICompanyDetailView"
                    oCompanyView = HostApplication.CurrentView
                    If CustomViewsAddTabsCompanyDetails = True Then
                        CustomViewsAddTabsCompanyDetails = False
                        ImpactDetailsViewUpdate(HostApplication.CurrentViewName)
                    End If
                Case "Act.UI.IGroupDetailView"
                    oGroupView = HostApplication.CurrentView
                    If CustomViewsAddTabsGroupDetails = True Then
                        CustomViewsAddTabsGroupDetails = False
                        ImpactDetailsViewUpdate(HostApplication.CurrentViewName)
                    End If
                Case "Act.UI.IOpportunityDetailView"
                    oOpprotunityView = HostApplication.CurrentView
                    If CustomViewsAddTabsOpportunityDetails = True Then
                        CustomViewsAddTabsOpportunityDetails = False
                        ImpactDetailsViewUpdate(HostApplication.CurrentViewName)
                    End If
            End Select
        Catch ex As Exception
            LogError.Write(ex, "ACTApplication_ViewLoaded")
        End Try
    End Sub
#End Region
#Region "ACTAppState_LayoutChanging"
    ''' <summary>
    ''' Resets the rename flag and removes the added tabs before a layout change. Exceptions are
    ''' logged so the layout change is not blocked.
    ''' </summary>
    Private Sub ACTAppState_LayoutChanging(ByVal layoutFileInfo As Act.UI.LayoutDesigner.LayoutFileInfo, ByVal cea As System.ComponentModel.CancelEventArgs)
        Try
            FirstTimeLoadRenameViews = False
            ImpactDetailsViewRemoveTabs()
        Catch ex As Exception
            LogError.Write(ex, "ACTAppState_LayoutChanging")
        End Try
    End Sub
#End Region

End Class
