' Keeps a generic view user control in step with its host application by attaching and detaching
' refresh handlers and by tearing down its data bindings before disposal.
' AddHostAppplicationHandlers first runs RemoveHostAppplicationHandlers and then subscribes to
' logoff, view, tab, menu, list, current-record, history and activity events, chosen by
' HostApplicationType, EntityViewMode, EntityTabMode and HostTableName.
' RemoveHostAppplicationHandlers mirrors those choices with the same handler instances, so a later
' AddHandler never stacks a second copy. RefreshListinActView detaches the handlers, calls
' RefreshList only when the host's current view matches this control's table and the control is
' visible, then reattaches them. RemoveAllHandlers and BeforeDispose form the teardown path: host
' and grid handlers come off first, then child bindings are cleared and the grid, binding, pivot
' and chart data sources are emptied.
Imports System.ComponentModel
Imports Act.UI.Core
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Toolkit
Imports Gallanex.UI.Designer
Imports DevExpress.XtraEditors
Imports DevExpress.XtraBars
Imports DevExpress.Utils


Partial Public Class usrViewGeneric
    Inherits System.Windows.Forms.UserControl

#Region " Windows Form Designer generated code "

#End Region

#Region "Construction"

#End Region

    ' Refresh Grid Data


#Region " Handlers "

    ' One delegate of each kind, so that RemoveHandler detaches the refresh that AddHandler attached.
    Private ActivityChangeRefresh As Act.Framework.Activities.ActivityManager.ActivityChangeDelegate = Sub() RefreshList()
    ''' <summary>
    ''' ActivityCleared and ActivityUncleared share this one instance, and CreateActivityComplete
    ''' and UpdateActivityComplete share ActivityChangeRefresh, so six fields cover eight activity
    ''' subscriptions; each lambda ignores the event arguments and only calls RefreshList.
    ''' </summary>
    Private ActivityClearRefresh As Act.Framework.Activities.ActivityManager.ClearActivityDelegate = Sub() RefreshList()
    Private ActivityDeleteRefresh As Act.Framework.Activities.ActivityManager.ActivityDeleteDelegate = Sub() RefreshList()
    Private BatchInsertRefresh As Act.Framework.Activities.ActivityManager.BatchActivityInsertDelegate = Sub() RefreshList()
    Private BatchDeleteRefresh As Act.Framework.Activities.ActivityManager.BatchActivityDeleteDelegate = Sub() RefreshList()
    ''' <summary>
    ''' Because these fields are created once per control, the matching RemoveHandler calls in
    ''' RemoveHostAppplicationHandlers detach exactly what AddHandler attached; a fresh lambda
    ''' written inline at the RemoveHandler site would be a different delegate and would leave the
    ''' subscription in place.
    ''' </summary>
    Private BatchRescheduleRefresh As Act.Framework.Activities.ActivityManager.BatchActivityRescheduleDelegate = Sub() RefreshList()

    ''' <summary>
    ''' Wires every host event that should trigger a refresh for the current configuration; it is
    ''' called again by RefreshListinActView after each refresh, so it starts by detaching
    ''' everything to keep one subscription per event instead of one more per call.
    ''' </summary>
    Private Sub AddHostAppplicationHandlers()
        Try
            ' Only the I_ActApplications host type gets any wiring; for every other host type the
            ' method returns without subscribing to anything.
            Select Case HostApplicationType
                Case Gallanex.Common.Utilities.GallanexEnumorators.HostApplicationType.I_ActApplications
                    '-----------------------------------------------------------------------------------------------------------------------
                    ' Change that iintended to result in refresh only be handled once.

                    RemoveHostAppplicationHandlers()

                    '-----------------------------------------------------------------------------------------------------------------------
                    ' Host application change to manage editing of new item.

                    AddHandler HostApplication.BeforeLogoff, AddressOf HostApplicationBeforeLogoff
                    ' AfterLogoff is routed to the same HostApplicationBeforeLogoff handler, so
                    ' that handler runs once for each of the two logoff events and must cope with
                    ' being called twice in a row.
                    AddHandler HostApplication.AfterLogoff, AddressOf HostApplicationBeforeLogoff
                    AddHandler HostApplication.UIClosing, AddressOf HostApplicationUIClosing

                    ' CurrentViewChanged is subscribed regardless of view or tab mode, so a view
                    ' switch in the host reaches this control in every configuration of an
                    ' I_ActApplications host.
                    AddHandler HostApplication.CurrentViewChanged, AddressOf HostApplicationCurrentViewChanged

                    '-----------------------------------------------------------------------------------------------------------
                    ' Add Handlers only if required

                    If HostApplication.CurrentView IsNot Nothing Then

                        ' The four tab-mode checks are exclusive because EntityTabMode holds one
                        ' value, so at most one handler is hooked to the SelectedIndexChanged
                        ' event of the control named "Tabs" under the current view. If no view is
                        ' current or no "Tabs" control is found, no tab handler is attached and
                        ' the tab refresh simply never fires.
                        If Me.EntityTabMode = Gallanex.Common.Utilities.GallanexEnumorators.EntityTabMode.I_Contacts Then
                            Dim tabs As TabControl = Gallanex.Common.Classes.ACTAPPFunctions.FindControl("Tabs", CType(HostApplication.CurrentView, Control))

                            If tabs IsNot Nothing Then
                                ' No RemoveHandler precedes this AddHandler because the
                                ' RemoveHostAppplicationHandlers call at the top already detached
                                ' this handler from the same "Tabs" control, provided the current
                                ' view has not changed in between.
                                AddHandler tabs.SelectedIndexChanged, RefreshContactTabControl
                            End If

                        End If

                        If Me.EntityTabMode = Gallanex.Common.Utilities.GallanexEnumorators.EntityTabMode.I_Companies Then
                            Dim tabs As TabControl = Gallanex.Common.Classes.ACTAPPFunctions.FindControl("Tabs", CType(HostApplication.CurrentView, Control))

                            If tabs IsNot Nothing Then
                                AddHandler tabs.SelectedIndexChanged, RefreshCompanyTabControl
                            End If

                        End If

                        If Me.EntityTabMode = Gallanex.Common.Utilities.GallanexEnumorators.EntityTabMode.I_Groups Then
                            Dim tabs As TabControl = Gallanex.Common.Classes.ACTAPPFunctions.FindControl("Tabs", CType(HostApplication.CurrentView, Control))

                            If tabs IsNot Nothing Then
                                AddHandler tabs.SelectedIndexChanged, RefreshGroupTabControl
                            End If

                        End If

                        If Me.EntityTabMode = Gallanex.Common.Utilities.GallanexEnumorators.EntityTabMode.I_Opportunities Then
                            Dim tabs As TabControl = Gallanex.Common.Classes.ACTAPPFunctions.FindControl("Tabs", CType(HostApplication.CurrentView, Control))

                            If tabs IsNot Nothing Then
                                AddHandler tabs.SelectedIndexChanged, RefreshOpportunityTabControl
                            End If

                        End If


                    End If

                    '*****************************************************************************************************************
                    '*****************************************************************************************************************
                    'Additional IF ACT edit mode focus on the subentity item and freeze the refresh button in the listview.

                    If EntityBindingSource IsNot Nothing Then
                        ' SubItemSave runs whenever the binding source moves to another current
                        ' item, so navigating rows in the list passes through it; it is hooked
                        ' only when a binding source exists.
                        AddHandler EntityBindingSource.CurrentChanged, AddressOf SubItemSave
                    End If
                    '******************************************************************************************************************

                    ACTMenuRefreshCommandBar = Me.HostApplication.Explorer.CommandBarCollection("Connected Menus").ControlCollection("act-ui://com.act/application/menu/view/refresh")

                    ' The refresh menu item is looked up fresh on every call, and removing before
                    ' adding leaves exactly one click handler even if this command bar object
                    ' already carried one from an earlier pass; RemoveHandler of a delegate that
                    ' is not attached does nothing.
                    RemoveHandler ACTMenuRefreshCommandBar.Click, RefreshF5EventHandler
                    AddHandler ACTMenuRefreshCommandBar.Click, RefreshF5EventHandler

                    ' EntityViewMode selects the refresh source: I_ListOnly follows the host's
                    ' list-change events and the sort menu, I_ListDetails follows the host's
                    ' current-record change, I_ListDetailsImpactsOnly does the same and may add
                    ' history or activity events, and I_WorkBench subscribes to nothing further.
                    Select Case EntityViewMode
                        Case Gallanex.Common.Utilities.GallanexEnumorators.EntityViewMode.I_ListOnly
                            ACTMenuSortCommandBar = Me.HostApplication.Explorer.CommandBarCollection("Connected Menus").ControlCollection("act-ui://com.act/application/menu/edit/sort")

                            ' The sort click is added without a preceding RemoveHandler here; the
                            ' I_ListOnly branch of RemoveHostAppplicationHandlers, run at the top
                            ' of this method, detaches it from the looked-up sort item first.
                            AddHandler ACTMenuSortCommandBar.Click, RefreshSortChange

                            ' HostTableName picks which host list event is followed, so a
                            ' list-only control tracks changes to its own entity's list only; for
                            ' example I_Companies hooks CurrentCompanyListChanged and ignores
                            ' contact list changes.
                            Select Case HostTableName
                                Case Gallanex.Common.Classes.ACTData.ACTTableName.I_Contacts
                                    AddHandler HostApplication.CurrentContactListChanged, RefreshContactListEventHandler

                                Case Gallanex.Common.Classes.ACTData.ACTTableName.I_Companies
                                    AddHandler HostApplication.CurrentCompanyListChanged, RefreshCompanyListEventHandler

                                Case Gallanex.Common.Classes.ACTData.ACTTableName.I_Groups
                                    AddHandler HostApplication.CurrentGroupListChanged, RefreshGroupListEventHandler

                                Case Gallanex.Common.Classes.ACTData.ACTTableName.I_Opportunities
                                    AddHandler HostApplication.CurrentOpportunityPresentationChanged, RefreshOpportunityLisEventHandler

                                ' Histories and documents get no list handler in this method, so a
                                ' list-only control on those tables is not refreshed by host list
                                ' changes through this wiring.
                                Case Gallanex.Common.Classes.ACTData.ACTTableName.I_Histories
                                    ' To be handled by framework

                                Case Gallanex.Common.Classes.ACTData.ACTTableName.I_Documents
                                    ' To be handled by framework

                                Case Gallanex.Common.Classes.ACTData.ACTTableName.I_Activites
                                    ' Activities subscribe to EventAfterDelete on
                                    ' Gallanex.Common.Classes.Activities rather than to a host
                                    ' list event, so only deletions reported through that class
                                    ' reach Activities_EventAfterDelete.
                                    AddHandler Gallanex.Common.Classes.Activities.EventAfterDelete, AddressOf Activities_EventAfterDelete

                                Case Gallanex.Common.Classes.ACTData.ACTTableName.I_CustomList
                                    ' A custom list follows the contact list change with its own
                                    ' handler, RefreshContactCustomListEventHandler, so it is
                                    ' detached independently of the I_Contacts handler in
                                    ' RemoveHostAppplicationHandlers.
                                    AddHandler HostApplication.CurrentContactListChanged, RefreshContactCustomListEventHandler

                                Case Else

                            End Select

                        Case Gallanex.Common.Utilities.GallanexEnumorators.EntityViewMode.I_ListDetails
                            Select Case Me.EntityTabMode
                                Case Gallanex.Common.Utilities.GallanexEnumorators.EntityTabMode.I_Contacts
                                    ' Each RemoveHandler detaches at most one earlier copy of the
                                    ' delegate, so the two calls clear up to two stacked
                                    ' subscriptions before exactly one is added back.
                                    RemoveHandler HostApplication.CurrentContactChanged, RefreshListDetailsEventHandler
                                    RemoveHandler HostApplication.CurrentContactChanged, RefreshListDetailsEventHandler
                                    AddHandler HostApplication.CurrentContactChanged, RefreshListDetailsEventHandler

                                ' The histories tab mode subscribes to no current-record event
                                ' here; its refresh comes from the history impacts wiring further
                                ' down in I_ListDetailsImpactsOnly.
                                Case Gallanex.Common.Utilities.GallanexEnumorators.EntityTabMode.I_Histories

                                Case Gallanex.Common.Utilities.GallanexEnumorators.EntityTabMode.I_Companies
                                    ' Remove-then-add keeps a single CurrentCompanyChanged
                                    ' subscription even if this method runs repeatedly; the same
                                    ' pattern holds for groups and opportunities below.
                                    RemoveHandler HostApplication.CurrentCompanyChanged, RefreshListDetailsEventHandler
                                    AddHandler HostApplication.CurrentCompanyChanged, RefreshListDetailsEventHandler

                                Case Gallanex.Common.Utilities.GallanexEnumorators.EntityTabMode.I_Groups
                                    RemoveHandler HostApplication.CurrentGroupChanged, RefreshListDetailsEventHandler
                                    AddHandler HostApplication.CurrentGroupChanged, RefreshListDetailsEventHandler

                                Case Gallanex.Common.Utilities.GallanexEnumorators.EntityTabMode.I_Opportunities
                                    RemoveHandler HostApplication.CurrentOpportunityChanged, RefreshListDetailsEventHandler
                                    AddHandler HostApplication.CurrentOpportunityChanged, RefreshListDetailsEventHandler

                                Case Else

                            End Select

                        Case Gallanex.Common.Utilities.GallanexEnumorators.EntityViewMode.I_ListDetailsImpactsOnly
                            ' A particular feture of hsitorys

                            Select Case Me.EntityTabMode
                                ' The tab-mode wiring in this mode matches I_ListDetails case by
                                ' case, so both modes follow the host's current contact, company,
                                ' group or opportunity the same way.
                                Case Gallanex.Common.Utilities.GallanexEnumorators.EntityTabMode.I_Contacts
                                    RemoveHandler HostApplication.CurrentContactChanged, RefreshListDetailsEventHandler
                                    RemoveHandler HostApplication.CurrentContactChanged, RefreshListDetailsEventHandler
                                    AddHandler HostApplication.CurrentContactChanged, RefreshListDetailsEventHandler

                                Case Gallanex.Common.Utilities.GallanexEnumorators.EntityTabMode.I_Histories

                                Case Gallanex.Common.Utilities.GallanexEnumorators.EntityTabMode.I_Companies
                                    RemoveHandler HostApplication.CurrentCompanyChanged, RefreshListDetailsEventHandler
                                    AddHandler HostApplication.CurrentCompanyChanged, RefreshListDetailsEventHandler

                                Case Gallanex.Common.Utilities.GallanexEnumorators.EntityTabMode.I_Groups
                                    RemoveHandler HostApplication.CurrentGroupChanged, RefreshListDetailsEventHandler
                                    AddHandler HostApplication.CurrentGroupChanged, RefreshListDetailsEventHandler

                                Case Gallanex.Common.Utilities.GallanexEnumorators.EntityTabMode.I_Opportunities
                                    RemoveHandler HostApplication.CurrentOpportunityChanged, RefreshListDetailsEventHandler
                                    AddHandler HostApplication.CurrentOpportunityChanged, RefreshListDetailsEventHandler

                                Case Else

                            End Select

                            ' Only the I_HistoryImpacts table also listens to the framework's
                            ' CreateHistoryComplete, so a newly created history refreshes the
                            ' impacts list; remove-then-add keeps that to one subscription.
                            If HostTableName = Gallanex.Common.Classes.ACTData.ACTTableName.I_HistoryImpacts Then
                                RemoveHandler HostFramework.Histories.CreateHistoryComplete, AddressOf CreateHistoryComplete
                                AddHandler HostFramework.Histories.CreateHistoryComplete, AddressOf CreateHistoryComplete

                            End If

                            ' For activities the eight framework events map onto six delegate
                            ' fields, and unlike the history hook above there is no RemoveHandler
                            ' before each AddHandler here; the RemoveHostAppplicationHandlers call
                            ' at the top of this method detaches the same instances first.
                            If HostTableName = Gallanex.Common.Classes.ACTData.ACTTableName.I_Activites Then
                                AddHandler HostFramework.Activities.CreateActivityComplete, ActivityChangeRefresh
                                AddHandler HostFramework.Activities.UpdateActivityComplete, ActivityChangeRefresh
                                AddHandler HostFramework.Activities.DeleteActivityComplete, ActivityDeleteRefresh
                                AddHandler HostFramework.Activities.ActivityCleared, ActivityClearRefresh
                                AddHandler HostFramework.Activities.ActivityUncleared, ActivityClearRefresh
                                AddHandler HostFramework.Activities.BatchActivityInsertComplete, BatchInsertRefresh
                                AddHandler HostFramework.Activities.BatchActivityDeleteComplete, BatchDeleteRefresh
                                AddHandler HostFramework.Activities.BatchRescheduleComplete, BatchRescheduleRefresh


                            End If

                        ' The workbench mode attaches nothing beyond the common handlers above.
                        Case Gallanex.Common.Utilities.GallanexEnumorators.EntityViewMode.I_WorkBench

                        Case Else

                    End Select

                Case Else

            End Select

        Catch ex As Exception
            ' Any exception, such as a failed command bar lookup, stops the remaining
            ' subscriptions and is only logged, so the control can be left partly wired without
            ' the caller knowing.
            Gallanex.Common.Utilities.LogError.Write(ex, "usrEntityGridExControlAddhandlers")
        End Try
    End Sub

    ''' <summary>
    ''' Refreshes the list after the framework reports a new history; the history argument is not
    ''' used.
    ''' </summary>
    Private Sub CreateHistoryComplete(ByVal history As Act.Framework.Histories.History)

        Try

            ' HostTableName is rechecked when the event fires, so if the table changed after
            ' subscription the event is ignored rather than causing a refresh.
            If HostTableName = Gallanex.Common.Classes.ACTData.ACTTableName.I_HistoryImpacts Then

                RefreshList()

            End If

        Catch ex As Exception
            ' An exception from RefreshList is logged and swallowed here, so it does not propagate
            ' back into the framework's CreateHistoryComplete event.
            Gallanex.Common.Utilities.LogError.Write(ex, "CreateHistoryComplete")
        End Try

    End Sub

    ''' <summary>
    ''' Keeps CurrentDetailsLayoutFileName in step with the layout file chosen in the sub-entity
    ''' edit form.
    ''' </summary>
    Private Sub FrmSubEntityItemEditGallanex_CurrentLayoutFileNameChanged(sender As Object, e As EventArgs)

        ' The sender must be a frmSubEntityItemEditGallanex. Any other type throws
        ' InvalidCastException here, and this method has no Catch.
        Dim layoutfile As String = CType(sender, Classes.frmSubEntityItemEditGallanex).CurrentLayoutFileName

        ' The stored value is whatever Computer.JustFileName returns for the form's layout file
        ' name, not the raw value read from the form.
        layoutfile = Gallanex.Common.Utilities.Computer.JustFileName(layoutfile)

        CurrentDetailsLayoutFileName = layoutfile

    End Sub

    ''' <summary>
    ''' This sub routine removes the host application and grid event handlers.
    ''' </summary>
    ''' <remarks>A sub routine to remove all event handlers from the UI and host application.</remarks>
    Public Sub RemoveAllHandlers()

        ' Host handlers come off before grid handlers; both calls are made unconditionally, so
        ' calling this method on an unwired control is expected to do nothing harmful.
        RemoveHostAppplicationHandlers()

        RemoveGridEXHandlers()

    End Sub

    ''' <summary>
    ''' Releases data ties before disposal: bindings are cleared on every nested control first, so
    ''' no binding still points at the data when the grid, binding source, pivot and chart data
    ''' sources are set to Nothing.
    ''' </summary>
    Private Sub BeforeDispose()

        ClearDataBinding(Me.Controls)
        ' Each data holder is checked for Nothing separately, so a control built without a grid,
        ' pivot or chart still clears the ones it has.
        If usrGridExGeneric IsNot Nothing Then
            usrGridExGeneric.GridEX.DataSource = Nothing
        End If
        If EntityBindingSource IsNot Nothing Then
            EntityBindingSource.DataSource = Nothing
        End If
        If usrPivotGeneric IsNot Nothing Then
            usrPivotGeneric.DataSource = Nothing
        End If
        If usrChartGeneric IsNot Nothing Then
            usrChartGeneric.DataSource = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Clears bindings depth-first: each control's DataBindings is emptied before its children are
    ''' visited, and the recursion goes as deep as the control nesting; an empty collection returns
    ''' at once.
    ''' </summary>
    Private Sub ClearDataBinding(Controls As Control.ControlCollection)

        Dim xControl As Control
        ' The parameter named Controls hides the form's own Controls property inside this method,
        ' so the loop walks only the collection passed in.
        For Each xControl In Controls
            xControl.DataBindings.Clear()
            If xControl.HasChildren = True Then
                Call ClearDataBinding(xControl.Controls)
            End If
        Next

    End Sub

    ''' <summary>
    ''' Mirrors AddHostAppplicationHandlers branch by branch with the same handler instances;
    ''' removing a delegate that was never attached does nothing, which is what lets the adder call
    ''' this method first on every pass.
    ''' </summary>
    Private Sub RemoveHostAppplicationHandlers()
        Try

            Select Case HostApplicationType
                ' The I_WinForms host type has nothing to detach, and like every type other than
                ' I_ActApplications leaves the method without touching the host.
                Case Gallanex.Common.Utilities.GallanexEnumorators.HostApplicationType.I_WinForms

                Case Gallanex.Common.Utilities.GallanexEnumorators.HostApplicationType.I_ActApplications

                    '-----------------------------------------------------------------------------------------------------------------------
                    ' Host application change to manage editing of new item.

                    RemoveHandler HostApplication.BeforeLogoff, AddressOf HostApplicationBeforeLogoff
                    ' AfterLogoff is detached from the same HostApplicationBeforeLogoff handler it
                    ' was attached to, keeping the pair symmetric.
                    RemoveHandler HostApplication.AfterLogoff, AddressOf HostApplicationBeforeLogoff
                    RemoveHandler HostApplication.UIClosing, AddressOf HostApplicationUIClosing

                    RemoveHandler HostApplication.CurrentViewChanged, AddressOf HostApplicationCurrentViewChanged

                    '------------------------------------------------------------------------------------------------------------------
                    ' Remove Handlers only if required

                    If HostApplication.CurrentView IsNot Nothing Then
                        ' The "Tabs" control is looked up again under the view that is current
                        ' now; if the view changed since the handler was added, the control found
                        ' here may differ and the original subscription is not reached.
                        If EntityTabMode = Gallanex.Common.Utilities.GallanexEnumorators.EntityTabMode.I_Contacts Then

                            Dim tabs As TabControl = Gallanex.Common.Classes.ACTAPPFunctions.FindControl("Tabs", CType(HostApplication.CurrentView, Control))

                            If tabs IsNot Nothing Then
                                RemoveHandler tabs.SelectedIndexChanged, RefreshContactTabControl
                            End If

                        End If

                        If EntityTabMode = Gallanex.Common.Utilities.GallanexEnumorators.EntityTabMode.I_Companies Then

                            Dim tabs As TabControl = Gallanex.Common.Classes.ACTAPPFunctions.FindControl("Tabs", CType(HostApplication.CurrentView, Control))

                            If tabs IsNot Nothing Then
                                RemoveHandler tabs.SelectedIndexChanged, RefreshCompanyTabControl
                            End If

                        End If

                        If EntityTabMode = Gallanex.Common.Utilities.GallanexEnumorators.EntityTabMode.I_Groups Then

                            Dim tabs As TabControl = Gallanex.Common.Classes.ACTAPPFunctions.FindControl("Tabs", CType(HostApplication.CurrentView, Control))

                            If tabs IsNot Nothing Then
                                RemoveHandler tabs.SelectedIndexChanged, RefreshGroupTabControl
                            End If

                        End If

                        If EntityTabMode = Gallanex.Common.Utilities.GallanexEnumorators.EntityTabMode.I_Opportunities Then

                            Dim tabs As TabControl = Gallanex.Common.Classes.ACTAPPFunctions.FindControl("Tabs", CType(HostApplication.CurrentView, Control))

                            If tabs IsNot Nothing Then
                                RemoveHandler tabs.SelectedIndexChanged, RefreshOpportunityTabControl
                            End If

                        End If

                    End If

                    ' The refresh click is detached only when a command bar has been stored by an
                    ' earlier call; on a first call the field may still be Nothing.
                    If ACTMenuRefreshCommandBar IsNot Nothing Then
                        RemoveHandler ACTMenuRefreshCommandBar.Click, RefreshF5EventHandler
                    End If

                    ' Additional IF ACT edit mode focus on the subentity item and freeze the refresh button in the listview.

                    If EntityBindingSource IsNot Nothing Then
                        ' Detaching SubItemSave stops row navigation from reaching it while
                        ' handlers are off, for example during the refresh in
                        ' RefreshListinActView.
                        RemoveHandler EntityBindingSource.CurrentChanged, AddressOf SubItemSave
                    End If

                    '*****************************************************************************************************

                    Select Case EntityViewMode
                        ' In list-only mode both menu items are looked up again and their clicks
                        ' detached, so the refresh click handler gets a second removal when the
                        ' stored and fresh items are the same object, clearing a possible stacked
                        ' copy.
                        Case Gallanex.Common.Utilities.GallanexEnumorators.EntityViewMode.I_ListOnly

                            ACTMenuRefreshCommandBar = Me.HostApplication.Explorer.CommandBarCollection("Connected Menus").ControlCollection("act-ui://com.act/application/menu/view/refresh")
                            RemoveHandler ACTMenuRefreshCommandBar.Click, RefreshF5EventHandler

                            ACTMenuSortCommandBar = Me.HostApplication.Explorer.CommandBarCollection("Connected Menus").ControlCollection("act-ui://com.act/application/menu/edit/sort")
                            RemoveHandler ACTMenuSortCommandBar.Click, RefreshSortChange

                            ' Only the list event of the current HostTableName is detached, so
                            ' HostTableName must still hold the value it had when the handler was
                            ' added or the earlier subscription stays attached.
                            Select Case HostTableName

                                Case Gallanex.Common.Classes.ACTData.ACTTableName.I_Contacts
                                    RemoveHandler HostApplication.CurrentContactListChanged, RefreshContactListEventHandler

                                Case Gallanex.Common.Classes.ACTData.ACTTableName.I_Companies
                                    RemoveHandler HostApplication.CurrentCompanyListChanged, RefreshCompanyListEventHandler

                                Case Gallanex.Common.Classes.ACTData.ACTTableName.I_Groups
                                    RemoveHandler HostApplication.CurrentGroupListChanged, RefreshGroupListEventHandler

                                Case Gallanex.Common.Classes.ACTData.ACTTableName.I_Opportunities
                                    RemoveHandler HostApplication.CurrentOpportunityPresentationChanged, RefreshOpportunityLisEventHandler

                                ' Histories and documents had no list handler attached, so nothing
                                ' is removed for them.
                                Case Gallanex.Common.Classes.ACTData.ACTTableName.I_Histories
                                    ' To be handles by framework

                                Case Gallanex.Common.Classes.ACTData.ACTTableName.I_Documents
                                    ' To be handles by framework

                                Case Gallanex.Common.Classes.ACTData.ACTTableName.I_Activites
                                    RemoveHandler Gallanex.Common.Classes.Activities.EventAfterDelete, AddressOf Activities_EventAfterDelete

                                Case Gallanex.Common.Classes.ACTData.ACTTableName.I_CustomList
                                    RemoveHandler HostApplication.CurrentContactListChanged, RefreshContactCustomListEventHandler

                                Case Else
                            End Select

                        ' One removal per current-record event suffices here because the adder
                        ' keeps at most one subscription per event by removing before it adds.
                        Case Gallanex.Common.Utilities.GallanexEnumorators.EntityViewMode.I_ListDetails

                            Select Case EntityTabMode
                                Case Gallanex.Common.Utilities.GallanexEnumorators.EntityTabMode.I_Contacts
                                    RemoveHandler HostApplication.CurrentContactChanged, RefreshListDetailsEventHandler


                                Case Gallanex.Common.Utilities.GallanexEnumorators.EntityTabMode.I_Companies
                                    RemoveHandler HostApplication.CurrentCompanyChanged, RefreshListDetailsEventHandler

                                Case Gallanex.Common.Utilities.GallanexEnumorators.EntityTabMode.I_Groups
                                    RemoveHandler HostApplication.CurrentGroupChanged, RefreshListDetailsEventHandler

                                Case Gallanex.Common.Utilities.GallanexEnumorators.EntityTabMode.I_Opportunities
                                    RemoveHandler HostApplication.CurrentOpportunityChanged, RefreshListDetailsEventHandler

                                Case Gallanex.Common.Utilities.GallanexEnumorators.EntityTabMode.I_Histories
                                    ' Not handles - work with impacts 

                                Case Else
                            End Select

                        Case Gallanex.Common.Utilities.GallanexEnumorators.EntityViewMode.I_ListDetailsImpactsOnly

                            Select Case EntityTabMode
                                Case Gallanex.Common.Utilities.GallanexEnumorators.EntityTabMode.I_Contacts
                                    RemoveHandler HostApplication.CurrentContactChanged, RefreshListDetailsEventHandler

                                    ' The second removal of the contact handler clears a second
                                    ' copy, if one exists, matching the double removal on the add
                                    ' side.
                                    RemoveHandler HostApplication.CurrentContactChanged, RefreshListDetailsEventHandler

                                Case Gallanex.Common.Utilities.GallanexEnumorators.EntityTabMode.I_Companies
                                    RemoveHandler HostApplication.CurrentCompanyChanged, RefreshListDetailsEventHandler

                                Case Gallanex.Common.Utilities.GallanexEnumorators.EntityTabMode.I_Groups
                                    RemoveHandler HostApplication.CurrentGroupChanged, RefreshListDetailsEventHandler

                                Case Gallanex.Common.Utilities.GallanexEnumorators.EntityTabMode.I_Opportunities
                                    RemoveHandler HostApplication.CurrentOpportunityChanged, RefreshListDetailsEventHandler

                                ' The histories tab mode had no current-record handler attached,
                                ' so there is nothing to remove.
                                Case Gallanex.Common.Utilities.GallanexEnumorators.EntityTabMode.I_Histories
                                    ' Not handles - work with impacts 

                                Case Else
                            End Select

                            ' Detaching CreateHistoryComplete keeps a disposed or hidden impacts
                            ' list from being refreshed when the framework creates a history.
                            If HostTableName = Gallanex.Common.Classes.ACTData.ACTTableName.I_HistoryImpacts Then
                                RemoveHandler HostFramework.Histories.CreateHistoryComplete, AddressOf CreateHistoryComplete
                            End If

                            ' All eight activity subscriptions are removed with the same six
                            ' delegate instances that were added; fresh lambdas here would not
                            ' match and the refreshes would keep firing.
                            If HostTableName = Gallanex.Common.Classes.ACTData.ACTTableName.I_Activites Then
                                RemoveHandler HostFramework.Activities.CreateActivityComplete, ActivityChangeRefresh
                                RemoveHandler HostFramework.Activities.UpdateActivityComplete, ActivityChangeRefresh
                                RemoveHandler HostFramework.Activities.DeleteActivityComplete, ActivityDeleteRefresh
                                RemoveHandler HostFramework.Activities.ActivityCleared, ActivityClearRefresh
                                RemoveHandler HostFramework.Activities.ActivityUncleared, ActivityClearRefresh
                                RemoveHandler HostFramework.Activities.BatchActivityInsertComplete, BatchInsertRefresh
                                RemoveHandler HostFramework.Activities.BatchActivityDeleteComplete, BatchDeleteRefresh
                                RemoveHandler HostFramework.Activities.BatchRescheduleComplete, BatchRescheduleRefresh
                            End If

                        ' Workbench mode attached nothing mode-specific, so there is nothing more
                        ' to detach.
                        Case Gallanex.Common.Utilities.GallanexEnumorators.EntityViewMode.I_WorkBench


                        Case Else
                    End Select
                Case Else
            End Select
        Catch ex As Exception
            ' A failure is logged with an empty context string and the removals after it are
            ' skipped, so some handlers can stay attached.
            Gallanex.Common.Utilities.LogError.Write(ex, "")
        End Try
    End Sub


#Region " Refresh During Insert "

    ''' <summary>
    ''' Refreshes the grid after the host reports a change, but only when the host's current view
    ''' belongs to this control's table and the control is visible; handlers are detached around
    ''' RefreshList so events raised during the refresh reach none of them.
    ''' </summary>
    Private Sub RefreshListinActView()

        Try

            ' The match is on the view's type name string; for example with CurrentViewName
            ' "Act.UI.ICompanyListView" and HostTableName I_Contacts, the company check fails and
            ' the method exits without refreshing.
            Select Case HostApplication.CurrentViewName
                Case "Act.UI.IContactListView"

                    If HostTableName = Gallanex.Common.Classes.ACTData.ACTTableName.I_Contacts Then
                        If Me.Visible = True Then

                            '******************************************************************************************************
                            ' Change that is intended to result in refresh only be handled once.

                            Me.RemoveHostAppplicationHandlers()

                            '***************************************************************************************************
                            ' Special work for custom master-slave forms, therefore Impact is used here

                            If ImpactforACT Is Nothing Then
                                ' With no ImpactforACT the refresh always runs; with one, it runs
                                ' only while IsCustomViewOnTop is False, so a custom view shown on
                                ' top of the list suppresses the refresh.
                                RefreshList()
                            Else
                                If Not ImpactforACT.IsCustomViewOnTop Then
                                    RefreshList()
                                End If
                            End If

                            ' Reattaching goes through AddHostAppplicationHandlers, which removes
                            ' everything first, so this call restores exactly one subscription per
                            ' event even though handlers were already detached above.
                            Me.AddHostAppplicationHandlers()


                        End If
                    End If

                    ' Leaving here skips nothing further, since no code follows the Select Case;
                    ' the same applies to the other Exit Sub lines in this method.
                    Exit Sub

                Case "Act.UI.ICompanyListView"

                    If HostTableName = Gallanex.Common.Classes.ACTData.ACTTableName.I_Companies Then
                        If Me.Visible = True Then

                            '******************************************************************************************************
                            ' Change that is intended to result in refresh only be handled once.

                            Me.RemoveHostAppplicationHandlers()

                            '***************************************************************************************************
                            ' Special work for custom master-slave forms, therefore Impact is used here

                            If ImpactforACT Is Nothing Then
                                RefreshList()
                            Else
                                If Not ImpactforACT.IsCustomViewOnTop Then
                                    RefreshList()
                                End If
                            End If

                            Me.AddHostAppplicationHandlers()


                        End If
                    End If

                    Exit Sub

                Case "Act.UI.IGroupListView"

                    If HostTableName = Gallanex.Common.Classes.ACTData.ACTTableName.I_Groups Then

                        If Me.Visible = True Then

                            '******************************************************************************************************
                            ' Change that is intended to result in refresh only be handled once.

                            Me.RemoveHostAppplicationHandlers()

                            '***************************************************************************************************
                            ' Special work for custom master-slave forms, therefore Impact is used here

                            If ImpactforACT Is Nothing Then
                                RefreshList()
                            Else
                                If Not ImpactforACT.IsCustomViewOnTop Then
                                    RefreshList()
                                End If
                            End If

                            Me.AddHostAppplicationHandlers()

                        End If
                    End If

                    Exit Sub

                Case "Act.UI.IOpportunityView"
                    If HostTableName = Gallanex.Common.Classes.ACTData.ACTTableName.I_Opportunities Then
                        If Me.Visible = True Then
                            '******************************************************************************************************
                            ' Change that is intended to result in refresh only be handled once.

                            Me.RemoveHostAppplicationHandlers()

                            '***************************************************************************************************
                            ' Special work for custom master-slave forms, therefore Impact is used here

                            If ImpactforACT Is Nothing Then
                                RefreshList()
                            Else
                                If Not ImpactforACT.IsCustomViewOnTop Then
                                    RefreshList()
                                End If
                            End If

                            Me.AddHostAppplicationHandlers()

                        End If
                    End If

                    Exit Sub

                ' The task view refreshes for the I_Activites table without the ImpactforACT check
                ' the list views use, so a custom view on top does not suppress it.
                Case "Act.UI.ITaskView"
                    If HostTableName = Gallanex.Common.Classes.ACTData.ACTTableName.I_Activites Then
                        If Me.Visible = True Then
                            '******************************************************************************************************
                            ' Change that is intended to result in refresh only be handled once.

                            Me.RemoveHostAppplicationHandlers()

                            RefreshList()



                            Me.AddHostAppplicationHandlers()

                        End If
                    End If


                ' For any other view name the control may sit on a custom form inside a host view;
                ' only the list-details modes are considered, and other modes fall through without
                ' refreshing.
                Case Else
                    ' Not an ACT View - but can be a custom view inside an ACT view

                    If Me.ParentForm IsNot Nothing Then
                        If Me.EntityViewMode = Gallanex.Common.Utilities.GallanexEnumorators.EntityViewMode.I_ListDetails Or Me.EntityViewMode = Gallanex.Common.Utilities.GallanexEnumorators.EntityViewMode.I_ListDetailsImpactsOnly Then

                            If Me.ParentForm.Tag IsNot Nothing Then

                                ' The parent form's Tag must hold the name of the view the host is
                                ' showing; for example a form tagged "X" refreshes only while
                                ' CurrentViewName is also "X".
                                If Me.ParentForm.Tag.ToString() = HostApplication.CurrentViewName Then
                                    ' Forms whose type is Act.UI.Designer.Controls.Form are
                                    ' excluded, so a control placed on that form type never
                                    ' refreshes through this path even when visible.
                                    If Me.Visible = True And Me.ParentForm.GetType.FullName <> "Act.UI.Designer.Controls.Form" Then

                                        '******************************************************************************************************
                                        ' Change that is intended to result in refresh only be handled once.

                                        Me.RemoveHostAppplicationHandlers()

                                        RefreshList()


                                        Me.AddHostAppplicationHandlers()

                                    End If
                                Else
                                    ' Not seleced
                                End If
                            End If

                            ' Once the mode matches, the method exits whether or not a refresh
                            ' ran.
                            Exit Sub
                        End If
                    End If


            End Select

        Catch ex As Exception
            ' Any exception from the lookups, the handler rewiring or RefreshList ends the method
            ' here; if it occurs after handlers were detached, the reattach step is skipped.
            Gallanex.Common.Utilities.LogError.Write(ex, "")
        End Try

    End Sub

#End Region

#End Region



End Class
