' Partial class members that build Act! filter criteria from the enabled rows of the "Rules"
' table, log on to the host framework, and subscribe the control to host and grid events so that
' its grid, pivot and chart follow the host's current view, list or record. The Add/Remove handler
' pair is keyed on the same HostApplicationType, EntityViewMode, HostTableName and EntityTabMode
' values, so those values have to be unchanged between an add and its matching remove. Most
' refresh paths detach the host handlers, call RefreshList, then attach them again. BeforeDispose
' releases bindings and data sources before the control goes away.
Imports Act.Common
Imports Act.Framework
Imports Act.Framework.Contacts
Imports Act.Framework.Companies
Imports Act.Framework.Groups
Imports Act.Framework.Opportunities
Imports Act.Framework.Activities
Imports Act.Framework.CustomEntities
Imports Act.Framework.Securables
Imports Act.Shared.Collections

Imports System.Windows.Forms
Imports Janus.Windows
Imports Janus.Windows.GridEX
Imports System.Drawing
Imports DevExpress.XtraCharts
Imports DevExpress.XtraPivotGrid
Imports System.Text.RegularExpressions

Imports Gallanex.Common.Classes
Imports Gallanex.Common.Classes.ACTData
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.GridEx

Imports Gallanex.Common.Toolkit
Imports System.EventArgs
Imports Act.UI
Imports System.Data
Imports System.ComponentModel

Imports Janus.Data

Partial Public Class usrViewGeneric
  Inherits System.Windows.Forms.UserControl

#Region "  Criteria generating procedures"
  ''' <summary>
  ''' Wraps one date-range criterion on the given opportunity field in a filter clause;
  ''' UseShortDateTime is set before the criterion goes into the clause.
  ''' </summary>
  Friend Function CriteriaDateOpportunity(ByVal DateFieldDescriptor As OpportunityFieldDescriptor, ByVal cStartDate As DateTime, ByVal cEndDate As DateTime) As Act.Framework.IFilterCriteria
    Dim FilterClause As FilterClause = Nothing

    Dim DateTimeCriteria As New DateFilterCriteria(DateFieldDescriptor, cStartDate, cEndDate)
    DateTimeCriteria.UseShortDateTime = True

    FilterClause = New FilterClause(DateTimeCriteria)
    Return FilterClause
  End Function

  ''' <summary>
  ''' Builds an OR clause with one Equal criterion on the manager ID field for each "Rules" row
  ''' whose isEnabled column is the string "TRUE". A Key value that is not a valid Guid makes the
  ''' Guid constructor throw, and nothing here catches it.
  ''' </summary>
  Friend Function CriteriaUsers(ByVal ManagerIDFieldDescriptor As CustomEntityFieldDescriptor) As Act.Framework.IFilterCriteria
    Dim FilterClause As FilterClause = Nothing

    Dim Salesman As DataRow
    Dim index As Integer

    ' The first pass counts enabled rows so the criteria array can be sized exactly before it is
    ' filled.
    Dim count As Integer
    For Each Salesman In dsAvailableUsers.Tables("Rules").Rows
      If Salesman("isEnabled") = "TRUE" Then
        count = count + 1
      End If
    Next
    ' The per-user clause is built only when some, but not all, rows are enabled. For example, 2
    ' of 5 enabled gives two Equal criteria joined by OR, while 0 of 5 or 5 of 5 goes to the Else
    ' branch.
    If count <> 0 And dsAvailableUsers.Tables("Rules").Rows.Count <> count Then
      Dim UserCriteria(count - 1) As Act.Framework.IFilterCriteria
      index = 0
      For Each Salesman In dsAvailableUsers.Tables("Rules").Rows
        If Salesman("isEnabled") = "TRUE" Then
          UserCriteria(index) = New ComparisonFilterCriteria(ManagerIDFieldDescriptor, ComparisonFilterCriteria.Operation.Equal, New System.Guid(Salesman("Key").ToString))

          index = index + 1
        End If
      Next
      FilterClause = New FilterClause(UserCriteria, FilterClause.LogicalConnector.Or)
    Else
      ' With no enabled rows, or with every row enabled, the clause holds a single criterion using
      ' Operation.None against a freshly generated Guid.
      Dim UserCriteria(0) As Act.Framework.IFilterCriteria
      UserCriteria(0) = New ComparisonFilterCriteria(ManagerIDFieldDescriptor, ComparisonFilterCriteria.Operation.None, Guid.NewGuid)
      FilterClause = New FilterClause(UserCriteria, FilterClause.LogicalConnector.Or)
    End If

    Return FilterClause
  End Function

  ''' <summary>
  ''' Follows the same steps and enabled-row rule as CriteriaUsers and gives the same clause for the
  ''' same field descriptor and table contents.
  ''' </summary>
  Friend Function CriteriaContacts(ByVal ManagerIDFieldDescriptor As CustomEntityFieldDescriptor) As Act.Framework.IFilterCriteria
    Dim FilterClause As FilterClause = Nothing

    Dim Salesman As DataRow
    Dim index As Integer
    Dim count As Integer
    For Each Salesman In dsAvailableUsers.Tables("Rules").Rows
      If Salesman("isEnabled") = "TRUE" Then
        count = count + 1
      End If
    Next
    If count <> 0 And dsAvailableUsers.Tables("Rules").Rows.Count <> count Then
      Dim ContactCriteria(count - 1) As Act.Framework.IFilterCriteria
      index = 0
      For Each Salesman In dsAvailableUsers.Tables("Rules").Rows
        If Salesman("isEnabled") = "TRUE" Then
          ContactCriteria(index) = New ComparisonFilterCriteria(ManagerIDFieldDescriptor, ComparisonFilterCriteria.Operation.Equal, New System.Guid(Salesman("Key").ToString))

          index = index + 1
        End If
      Next
      FilterClause = New FilterClause(ContactCriteria, FilterClause.LogicalConnector.Or)
    Else
      Dim ContactCriteria(0) As Act.Framework.IFilterCriteria
      ContactCriteria(0) = New ComparisonFilterCriteria(ManagerIDFieldDescriptor, ComparisonFilterCriteria.Operation.None, Guid.NewGuid)
      FilterClause = New FilterClause(ContactCriteria, FilterClause.LogicalConnector.Or)
    End If

    Return FilterClause
  End Function


#End Region

#Region "   Host Framework management to deal with the autologon"

  ''' <summary>
  ''' The stored password is decrypted just before it is passed to HostFramework.LogOn.
  ''' ImpactInitializeComponent runs only if LogOn returns without throwing; any failure in either
  ''' call is logged and not rethrown.
  ''' </summary>
  Private Sub HostFrameworkLogOn(ByVal Padfile As String, ByVal Username As String, ByVal pw As String)

    Try
      Cursor.Current = Cursors.WaitCursor
      HostFramework.LogOn(Padfile, Username, Utilities.Security.Decrypt(pw))
      ImpactInitializeComponent()

    Catch ex As Exception

      LogError.Write(ex, "HostFrameworkLogOn")
    End Try


  End Sub

#End Region

#Region " Handler behaviour "

  ''' <summary>
  ''' Anonymous hosts get no subscriptions. For Host, existing subscriptions are removed first
  ''' because AddHandler on an already subscribed delegate would make the handler run once per
  ''' subscription.
  ''' </summary>
  Private Sub AddHostAppplicationHandlers()

    Try
      Select Case HostApplicationType
        Case GallanexEnumorators.HostApplicationType.Anonymous
        Case GallanexEnumorators.HostApplicationType.Host
          '-- <added REMOVE HANDLES before ADDing
          RemoveHostAppplicationHandlers()
          '-- <end added>
          If EntityBindingSource IsNot Nothing Then
            ' SubItemSave runs whenever the binding source moves to another current item.
            AddHandler EntityBindingSource.CurrentChanged, AddressOf Me.SubItemSave
          End If
          'this is to handle the subitem save on single view mode

          Select Case EntityViewMode
            Case GallanexEnumorators.EntityViewMode.SingleView

            Case GallanexEnumorators.EntityViewMode.ListView

              ' Only the host list-changed event that matches HostTableName is subscribed. Task
              ' views listen to the activity delete event instead, and Note and History subscribe
              ' nothing.
              If HostApplicationType = GallanexEnumorators.HostApplicationType.Host Then

                Select Case HostTableName
                  Case ACTTableName.Contact

                    AddHandler HostApplication.CurrentContactListChanged, RefreshContactListEventHandler
                  Case ACTTableName.Company
                    AddHandler HostApplication.CurrentCompanyListChanged, RefreshCompanyListEventHandler
                  Case ACTTableName.Group
                    AddHandler HostApplication.CurrentGroupListChanged, RefreshGroupListEventHandler
                  Case ACTTableName.Opportunity
                    AddHandler HostApplication.CurrentOpportunityPresentationChanged, RefreshOpportunityLisEventHandler
                  Case ACTTableName.Note

                  Case ACTTableName.History

                  Case ACTTableName.Task
                    AddHandler Classes.Activities.EventAfterDelete, AddressOf Activities_EventAfterDelete
                  Case Else


                End Select
              End If


            Case GallanexEnumorators.EntityViewMode.EmbededView


              ' In embedded view a tab refreshes its details when the host's current record of
              ' that tab's type changes. The contact tab removes before adding so it never holds
              ' two subscriptions to CurrentContactChanged.
              Select Case EntityTabMode
                Case GallanexEnumorators.EntityTabMode.ContactTab
                  RemoveHandler HostApplication.CurrentContactChanged, RefreshListDetailsEventHandler
                  AddHandler HostApplication.CurrentContactChanged, RefreshListDetailsEventHandler
                Case GallanexEnumorators.EntityTabMode.CompanyTab
                  RemoveHandler HostApplication.CurrentContactChanged, RefreshListDetailsEventHandler
                  AddHandler HostApplication.CurrentCompanyChanged, RefreshListDetailsEventHandler
                Case GallanexEnumorators.EntityTabMode.GroupTab
                  RemoveHandler HostApplication.CurrentContactChanged, RefreshListDetailsEventHandler
                  AddHandler HostApplication.CurrentGroupChanged, RefreshListDetailsEventHandler
                Case GallanexEnumorators.EntityTabMode.OpportunityTab
                  RemoveHandler HostApplication.CurrentContactChanged, RefreshListDetailsEventHandler
                  AddHandler HostApplication.CurrentOpportunityChanged, RefreshListDetailsEventHandler
              End Select
          End Select

          ' Grid handlers are attached only on the Host path, after the host subscriptions.
          GridEXAddHandlers()
      End Select
    Catch ex As Exception
      LogError.Write(ex, "usrEntityGridExControlAddhandlers")

    End Try


  End Sub

  ''' <summary>
  ''' Attaches the host handlers and then the grid handlers; for a Host application the first call
  ''' already reaches GridEXAddHandlers.
  ''' </summary>
  Public Sub AddAllHandlers()
    AddHostAppplicationHandlers()
    GridEXAddHandlers()

  End Sub

  ''' <summary>
  ''' Counterpart of AddAllHandlers; both calls are needed to detach host events and grid events.
  ''' </summary>
  Public Sub RemoveAllHandlers()
    RemoveHostAppplicationHandlers()
    GridEXRemoveHandlers()


  End Sub

  ''' <summary>
  ''' Bindings are cleared across the whole control tree first, then each data-bound component that
  ''' exists drops its data source, so no binding is left pointing at the data after disposal.
  ''' </summary>
  Private Sub BeforeDispose()

    ClearDataBinding(Controls)


    If usrGridExGeneric IsNot Nothing Then usrGridExGeneric.GridEX.DataSource = Nothing
    If EntityBindingSource IsNot Nothing Then EntityBindingSource.DataSource = Nothing
    If usrPivotGeneric IsNot Nothing Then usrPivotGeneric.DataSource = Nothing
    If usrChartGeneric IsNot Nothing Then usrChartGeneric.DataSource = Nothing
  End Sub

  ''' <summary>
  ''' Depth-first recursion: each control's own bindings are cleared before its children are
  ''' visited.
  ''' </summary>
  Private Sub ClearDataBinding(ByVal Controls As Control.ControlCollection)

    For Each ctrl As Control In Controls
      ctrl.DataBindings.Clear()
      If ctrl.HasChildren Then
        ClearDataBinding(ctrl.Controls)
      End If
    Next


  End Sub

  ''' <summary>
  ''' Mirrors AddHostAppplicationHandlers using the same mode switches, so it detaches exactly what
  ''' the add path attached only while those modes are unchanged. Errors are logged with an empty
  ''' source label.
  ''' </summary>
  Private Sub RemoveHostAppplicationHandlers()

    Try
      Select Case HostApplicationType
        Case GallanexEnumorators.HostApplicationType.Anonymous
        Case GallanexEnumorators.HostApplicationType.Host
          If EntityBindingSource IsNot Nothing Then
            RemoveHandler EntityBindingSource.CurrentChanged, AddressOf Me.SubItemSave
          End If

          Select Case EntityViewMode
            Case GallanexEnumorators.EntityViewMode.SingleView
            Case GallanexEnumorators.EntityViewMode.ListView
              If HostApplicationType = GallanexEnumorators.HostApplicationType.Host Then
                Select Case HostTableName
                  Case ACTTableName.Contact

                    RemoveHandler HostApplication.CurrentContactListChanged, RefreshContactListEventHandler
                  Case ACTTableName.Company
                    RemoveHandler HostApplication.CurrentCompanyListChanged, RefreshCompanyListEventHandler
                  Case ACTTableName.Group
                    RemoveHandler HostApplication.CurrentGroupListChanged, RefreshGroupListEventHandler
                  Case ACTTableName.Opportunity
                    RemoveHandler HostApplication.CurrentOpportunityPresentationChanged, RefreshOpportunityLisEventHandler
                  Case ACTTableName.Note

                  Case ACTTableName.History

                  Case ACTTableName.Task
                    RemoveHandler Classes.Activities.EventAfterDelete, AddressOf Activities_EventAfterDelete
                  Case Else

                End Select
                ' Sorted handlers are detached from whichever current host lists exist. Each list
                ' is checked for Nothing because ApplicationState may have no list of that type.
                If HostApplication.ApplicationState.CurrentContactList IsNot Nothing Then RemoveHandler HostApplication.ApplicationState.CurrentContactList.Sorted, AddressOf Me.RefreshContactListSorted
                If HostApplication.ApplicationState.CurrentCompanyList IsNot Nothing Then RemoveHandler HostApplication.ApplicationState.CurrentCompanyList.Sorted, AddressOf Me.RefreshCompanyList
                If HostApplication.ApplicationState.CurrentGroupList IsNot Nothing Then RemoveHandler HostApplication.ApplicationState.CurrentGroupList.Sorted, AddressOf Me.RefreshGroupList
                If HostApplication.ApplicationState.CurrentOpportunities IsNot Nothing Then RemoveHandler HostApplication.ApplicationState.CurrentOpportunities.Sorted, AddressOf Me.RefreshOpportunityList

              End If

            Case GallanexEnumorators.EntityViewMode.EmbededView
              Select Case EntityTabMode
                Case GallanexEnumorators.EntityTabMode.ContactTab

                  RemoveHandler HostApplication.CurrentContactChanged, RefreshListDetailsEventHandler
                Case GallanexEnumorators.EntityTabMode.CompanyTab
                  RemoveHandler HostApplication.CurrentCompanyChanged, RefreshListDetailsEventHandler
                Case GallanexEnumorators.EntityTabMode.GroupTab
                  RemoveHandler HostApplication.CurrentGroupChanged, RefreshListDetailsEventHandler
                Case GallanexEnumorators.EntityTabMode.OpportunityTab
                  RemoveHandler HostApplication.CurrentOpportunityChanged, RefreshListDetailsEventHandler
              End Select
          End Select

      End Select
    Catch ex As Exception
      LogError.Write(ex, "")
    End Try


  End Sub

  ''' <summary>
  ''' Refreshes only an embedded view that has just become visible, and only when it sits inside a
  ''' real form. When the parent form is the host's designer form type, the refresh is skipped.
  ''' </summary>
  Private Sub usrViewGeneric_VisibleChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Me.VisibleChanged
    Try
      If ParentForm IsNot Nothing Then
        If Me.EntityViewMode = GallanexEnumorators.EntityViewMode.EmbededView Then 'needed as this event is when the window is first activated
          If Me.Visible And ParentForm.GetType.FullName <> "Act.UI.Designer.Controls.Form" Then
            RefreshList()
          End If
        End If
      End If
    Catch ex As Exception
      LogError.Write(ex, "usrViewGeneric_VisibleChanged")
    End Try
  End Sub

  ''' <summary>
  ''' Maps the host's new view name to a table and refreshes only when it matches this control's
  ''' HostTableName. Handlers are detached around RefreshList, so host events raised while the list
  ''' reloads do not reach this control.
  ''' </summary>
  Private Sub HostApplicationCurrentViewChanged(ByVal Sender As Object, ByVal e As System.EventArgs)
    Try
      Select Case HostApplication.CurrentViewName
        Case "Act.UI.IContactListView"

          If HostTableName = ACTTableName.Contact Then

            RemoveHostAppplicationHandlers()
            RefreshList()
            AddHostAppplicationHandlers()
          End If
        Case "Act.UI.ICompanyListView"

          If HostTableName = ACTTableName.Company Then

            RemoveHostAppplicationHandlers()
            RefreshList()
            AddHostAppplicationHandlers()
          End If
        Case "Act.UI.IGroupListView"

          If HostTableName = ACTTableName.Group Then

            RemoveHostAppplicationHandlers()
            RefreshList()
            AddHostAppplicationHandlers()
          End If
        Case "Act.UI.IOpportunityView"
          If HostTableName = ACTTableName.Opportunity Then
            RemoveHostAppplicationHandlers()
            RefreshList()
            AddHostAppplicationHandlers()
          End If
        Case "Act.UI.ITaskView"
          If HostTableName = ACTTableName.Task Then
            RemoveHostAppplicationHandlers()
            RefreshList()
            AddHostAppplicationHandlers()
          End If

      End Select


    Catch ex As Exception
      LogError.Write(ex, "usrViewGeneric_VisibleChanged")
    End Try
  End Sub

  ''' <summary>
  ''' Each detail view is checked independently against the matching tab mode, and a refresh happens
  ''' only while the control is visible. For example, the company detail view with CompanyTab
  ''' refreshes, but the company detail view with ContactTab does nothing.
  ''' </summary>
  Private Sub RefreshListDetails()
    If HostApplication.CurrentViewName = "Act.UI.IContactDetailView" And EntityTabMode = GallanexEnumorators.EntityTabMode.ContactTab Then
      If Me.Visible Then
        RemoveHostAppplicationHandlers()
        RefreshList()
        AddHostAppplicationHandlers()
      End If
    End If

    If HostApplication.CurrentViewName = "Act.UI.ICompanyDetailView" And EntityTabMode = GallanexEnumorators.EntityTabMode.CompanyTab Then
      If Me.Visible Then
        RemoveHostAppplicationHandlers()
        RefreshList()
        AddHostAppplicationHandlers()
      End If

    End If
    If HostApplication.CurrentViewName = "Act.UI.IGroupDetailView" And EntityTabMode = GallanexEnumorators.EntityTabMode.GroupTab Then
      If Me.Visible Then
        RemoveHostAppplicationHandlers()
        RefreshList()
        AddHostAppplicationHandlers()
      End If

    End If
    If HostApplication.CurrentViewName = "Act.UI.IOpportunityDetailView" And EntityTabMode = GallanexEnumorators.EntityTabMode.OpportunityTab Then
      If Me.Visible Then
        RemoveHostAppplicationHandlers()
        RefreshList()
        AddHostAppplicationHandlers()
      End If

    End If


  End Sub

  ''' <summary>
  ''' Negative positions and an empty grid are ignored. Otherwise the grid selects and scrolls to
  ''' the row, then repopulates it from the entity fetched for that row.
  ''' </summary>
  Public Sub RefreshRow(ByVal RowLocation As Integer)


    Try

      If RowLocation < 0 Then
        Exit Sub
      End If
      If usrGridExGeneric.GridEX.RowCount > 0 Then
        usrGridExGeneric.GridEX.Row = RowLocation
        Dim Row As GridEXRow = usrGridExGeneric.GridEX.GetRow(RowLocation)
        usrGridExGeneric.GridEX.EnsureVisible()
        ' PopulateGridExRow takes the row and then eleven entity slots; only the slot for the
        ' current table type is filled. Members reuses the contact slot, History and Note both use
        ' the eighth slot, and any other table only moves the selection.
        Select Case HostTableName
          Case ACTTableName.Company
            PopulateGridExRow(Row, Nothing, Nothing, GetCompanyList(Row), Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
          Case ACTTableName.Contact
            PopulateGridExRow(Row, Nothing, GetContactList(Row), Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
          Case ACTTableName.Members
            PopulateGridExRow(Row, Nothing, GetContactList(Row), Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
          Case ACTTableName.CustomSub
            PopulateGridExRow(Row, GetCustomSubEntity(Row), Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
          Case ACTTableName.Group
            PopulateGridExRow(Row, Nothing, Nothing, Nothing, GetGroupList(Row), Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
          Case ACTTableName.History
            PopulateGridExRow(Row, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, GetHistoryAsDataRow(Row), Nothing, Nothing)
          Case ACTTableName.Note
            PopulateGridExRow(Row, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, GetNoteasDataRow(Row), Nothing, Nothing)
          Case ACTTableName.Opportunity
            PopulateGridExRow(Row, Nothing, Nothing, Nothing, Nothing, GetOpportunityList(Row), Nothing, Nothing, Nothing, Nothing, Nothing)
          Case Else
            Exit Select
        End Select
      End If
    Catch ex As Exception
      LogError.Write(ex, "RefreshRow")

    End Try


  End Sub

  ''' <summary>
  ''' Refreshes only when the host's contact list has fewer than 5000 entries and the contact list
  ''' view is showing. For example, 4999 contacts refresh, while 5000 do not.
  ''' </summary>
  Public Sub RefreshContact(ByVal Conact As Contact)
    Try
      If HostApplication.ApplicationState.CurrentContactList.Count < 5000 Then
        If HostApplication.CurrentViewName = "Act.UI.IContactListView" Then
          RefreshList()
        End If
      End If

    Catch ex As Exception
      LogError.Write(ex, "RefreshContact")

    End Try
  End Sub
  ''' <summary>
  ''' Both the control's table and the host's active view must be contact-based before the list
  ''' reloads.
  ''' </summary>
  Public Sub RefreshContactList()
    Try
      If HostTableName = ACTTableName.Contact Then

        If HostApplication.CurrentViewName = "Act.UI.IContactListView" Then
          RefreshList()
        End If
      End If
    Catch ex As Exception
      LogError.Write(ex, "RefreshContactList")


    End Try
  End Sub


  ''' <summary>
  ''' Uses the same two checks as RefreshContactList, combined in one condition.
  ''' </summary>
  Public Sub RefreshContactListSorted()
    Try
      If HostApplication.CurrentViewName = "Act.UI.IContactListView" And HostTableName = ACTTableName.Contact Then

        RefreshList()
      End If


    Catch ex As Exception
      LogError.Write(ex, "RefreshContactList")


    End Try
  End Sub

  ''' <summary>
  ''' Before reloading, the grid selects the company's position in the host list. The position is
  ''' used directly as the grid row index, which is done only when the grid has rows and no
  ''' grouping; a company at host index 3 becomes grid row 3.
  ''' </summary>
  Public Sub RefreshCompany(ByVal Company As Company)

    Try
      If HostApplication.CurrentViewName = "Act.UI.ICompanyListView" Then

        If usrGridExGeneric.GridEX.RowCount <> 0 Then
          If usrGridExGeneric.GridEX.RootTable.Groups.Count = 0 Then
            ' IndexOf returns -1 when the company is not in the current list, and in that case the
            ' selection is left where it was.
            If HostApplication.ApplicationState.CurrentCompanyList.IndexOf(Company) > -1 Then
              usrGridExGeneric.GridEX.Row = HostApplication.ApplicationState.CurrentCompanyList.IndexOf(Company)
            End If
          End If
        End If
        RefreshList()
      End If
    Catch ex As Exception
      LogError.Write(ex, "RefreshCompany")

    End Try

  End Sub

  ''' <summary>
  ''' Reloads only when the control shows companies and the company list view is active.
  ''' </summary>
  Public Sub RefreshCompanyList()
    Try
      If HostTableName = ACTTableName.Company Then
        If HostApplication.CurrentViewName = "Act.UI.ICompanyListView" Then

          RefreshList()
        End If
      End If
    Catch ex As Exception
      LogError.Write(ex, "RefreshCompanyList")


    End Try
  End Sub

  ''' <summary>
  ''' Follows the same steps as RefreshCompany, using the host's current group list to choose the
  ''' row to select before RefreshList.
  ''' </summary>
  Public Sub RefreshGroup(ByVal Group As Act.Framework.Groups.Group)

    Try
      If HostApplication.CurrentViewName = "Act.UI.IGroupListView" Then

        If usrGridExGeneric.GridEX.RowCount <> 0 Then
          If usrGridExGeneric.GridEX.RootTable.Groups.Count = 0 Then
            If HostApplication.ApplicationState.CurrentGroupList.IndexOf(Group) > -1 Then
              usrGridExGeneric.GridEX.Row = HostApplication.ApplicationState.CurrentGroupList.IndexOf(Group)
            End If
          End If
        End If
        RefreshList()
      End If
    Catch ex As Exception
      LogError.Write(ex, "RefreshGroup")

    End Try

  End Sub

  ''' <summary>
  ''' Reloads only when the control shows groups and the group list view is active.
  ''' </summary>
  Public Sub RefreshGroupList()
    Try
      If HostTableName = ACTTableName.Group Then

        If HostApplication.CurrentViewName = "Act.UI.IGroupListView" Then

          RefreshList()
        End If
      End If
    Catch ex As Exception
      LogError.Write(ex, "RefreshGroupList")


    End Try
  End Sub


  ''' <summary>
  ''' Reloads only when the number of opportunities in the host differs from the grid's row count.
  ''' For example, 120 opportunities against 118 rows triggers a refresh, while equal counts skip it
  ''' even if the entries themselves changed.
  ''' </summary>
  Public Sub RefreshOpportunityList()
    Try
      If HostTableName = ACTTableName.Opportunity Then

        If HostApplication.CurrentViewName = "Act.UI.IOpportunityView" Then
          If HostApplication.ApplicationState.CurrentOpportunities.Count <> usrGridExGeneric.GridEX.RowCount Then
            RefreshList()
          End If


        End If

      End If

    Catch ex As Exception
      LogError.Write(ex, "RefreshOpportunityList")


    End Try
  End Sub


#End Region

End Class
