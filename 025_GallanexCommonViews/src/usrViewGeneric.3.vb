' Decides whether the entity list grid runs in virtual mode, exposes the grid's current row,
' selection and count, and keeps a dataset of sub-item tables that can be loaded from XML or
' extended table by table. Sorting moves in one direction: GetSortCriteriaFromGridEx turns the
' grid's sort keys into SortCriteria arrays, and SetSortCriteriaForACT either sorts the host's
' live lists or stores the array in a per-table field. SaveSortCriteriaToPreference later writes
' EntitySortCriteria into four preference slots. FilterCriteriaACT builds custom-entity filter
' criteria from the date-range grid and the "Show.Completed" preference. Most members catch
' exceptions, log them through LogError and return Nothing or False.
Imports Act.Framework
Imports Act.Shared
Imports Act.Framework.ActFramework
Imports Act.Framework.Contacts
Imports Act.Framework.Companies
Imports Act.Framework.Groups
Imports Act.Framework.Opportunities
Imports Act.Framework.ActivityManagement
Imports Act.Framework.EventManagement
Imports Act.Framework.Notes
Imports Act.Framework.TeamManagement
Imports Janus.Windows.GridEX
Imports Act.Framework.Views

Imports DevExpress
Imports DevExpress.XtraGauges.Core.Model
Imports DevExpress.XtraGauges.Win
Imports DevExpress.XtraGauges.Win.Base

Imports Microsoft.Win32
Imports Microsoft.Win32.TaskScheduler

Imports Act.Shared.Collections

Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities


Partial Public Class usrViewGeneric
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' The checks run in a fixed order and the first one that matches decides the result, so moving
    ''' a check changes the outcome. Most branches copy the result into _VirtualMode. The logged-off
    ''' branch and the DashboardView branch return False without updating the field, so there it
    ''' keeps its earlier value.
    ''' </summary>
    Public ReadOnly Property VirtualMode As Boolean
        Get
            If HostFramework.IsLoggedOn = False Then
                Return False
            End If
            ' ForceON and ForceOFF skip every check below. UseCalculation has an empty case and
            ' falls through to them, and any other value also falls through.
            Select Case VirtualModePreferenceSwitch
                Case GallanexEnumorators.VirtualMode.UseCalculation
                    'Continue 
                Case GallanexEnumorators.VirtualMode.ForceON
                    _VirtualMode = True
                    Return True
                Case GallanexEnumorators.VirtualMode.ForceOFF
                    _VirtualMode = False
                    Return False
            End Select
            ' Only ListView_Live and Review_Rules can be virtual. Because this uses And rather
            ' than AndAlso, EntityViewMode() is evaluated twice.
            If EntityViewMode() <> GallanexEnumorators.EntityViewMode.ListView_Live And EntityViewMode() <> GallanexEnumorators.EntityViewMode.Review_Rules Then
                _VirtualMode = False
                Return False
            End If
            If Me.VirtualModeOverRide = True Then
                _VirtualMode = False
                Return False
            End If

            If Not Me.ParentForm Is Nothing Then
                If Me.ParentForm.Name.ToUpper = "DashboardView".ToUpper Then
                    Return False
                End If
            End If
            ' A contact list that is scoped to a company, group or opportunity is forced virtual
            ' at this point, ahead of the filter, group-by, chart and pivot checks, so those UI
            ' states never turn it off.
            If HostTableName = ACTData.ACTTableName.Contact AndAlso _
                ( _
                    TypeOf HostApplication.ApplicationState.CurrentContactQuery Is Company Or _
                    TypeOf HostApplication.ApplicationState.CurrentContactQuery Is Group Or _
                    TypeOf HostApplication.ApplicationState.CurrentContactQuery Is Opportunity _
                ) Then
                _VirtualMode = True
                Return True
            End If

            ' Any client-side filtering or grouping in the grid (the filter panel, an applied root
            ' filter, manual filter mode or the group-by box) disables virtual mode.
            If Me.uiPanelFilter.Visible = True Then
                _VirtualMode = False
                Return False
            End If
            If Me.usrGridExGeneric.GridEX.RootTable.FilterApplied Is Nothing = False Then
                _VirtualMode = False
                Return False
            End If
            If Me.usrGridExGeneric.GridEX.FilterMode = Janus.Windows.GridEX.FilterMode.Manual Then
                _VirtualMode = False
                Return False
            End If
            If Me.usrGridExGeneric.GridEX.GroupByBoxVisible = True Then
                _VirtualMode = False
                Return False
            End If

            ' The key is built from the view and tab modes, for example
            ' "ListView_Live.<tab>.Chart.Visible", and it must equal upper-case "TRUE" exactly.
            If Me.PreferencesEntity.GetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & ".Chart.Visible") = "TRUE" Then
                _VirtualMode = False
                Return False
            End If
            ' An open pivot or chart panel needs the full data, so virtual mode is turned off
            ' whenever either panel exists and is not closed.
            If Not usrPivotGeneric Is Nothing Then
                If Not uiPanelPivot.Closed Then
                    _VirtualMode = False
                    Return False
                End If
            End If
            If Not usrChartGeneric Is Nothing Then
                If Not uiPanelChart.Closed Then
                    _VirtualMode = False
                    Return False
                End If
            End If
            ' For activities in live list view, virtual mode is forced when the preferred date
            ' field is anything other than START_DATE_TIME, compared without regard to case.
            ' Otherwise a stored activity sort is required.
            If HostTableName = ACTData.ACTTableName.Activities Then
                If EntityViewMode() = GallanexEnumorators.EntityViewMode.ListView_Live Then
                    If PreferencesEntity.GetValue(EntityName & ".Filter.CurrentDateField").ToUpper <> "START_DATE_TIME" Then
                        _VirtualMode = True
                        Return True
                    End If
                End If
                If CurrentActivitySort Is Nothing Then
                    _VirtualMode = False
                    Return False
                End If
            Else
                ' For tables other than activities, virtual mode needs the first date-range row
                ' selected, every available user selected (the selected count equals the row count
                ' of the "Rules" table) and every row selected in both custom grids.
                If Me.GridEX_DateRange.Row <> 0 Then
                    _VirtualMode = False
                    Return False
                End If
                Select Case GridEX_AvailUsersSelectedCount()
                    Case dsAvailableUsers.Tables("Rules").Rows.Count
                        'OK
                    Case Else
                        _VirtualMode = False
                        Return False
                End Select
                If GridEX_Custom1.RowCount <> GridEX_Custom1SelectedCount() Then
                    _VirtualMode = False
                    Return False
                End If
                If GridEX_Custom2.RowCount <> GridEX_Custom2SelectedCount() Then
                    _VirtualMode = False
                    Return False
                End If
            End If
            ' A company list that shows the child tree cannot be virtual.
            If HostTableName = ACTData.ACTTableName.Company AndAlso _
                 PreferencesEntity.GetValue(Me.EntityViewMode.ToString & "." & Me.EntityTabMode.ToString & ".Show.ChildTree") = "TRUE" Then
                _VirtualMode = False
                Return False
            End If
            ' Custom entities are virtual in read-only list view. In any other mode they need
            ' EntitySortCriteria to have been set, which SetSortCriteriaForACT does.
            If HostTableName = ACTData.ACTTableName.CustomEntity Then
                If Me.EntityViewMode = GallanexEnumorators.EntityViewMode.ListView_ReadOnly Then
                    'allow virtual
                Else
                    If EntitySortCriteria Is Nothing Then
                        _VirtualMode = False
                        Return False
                    End If
                End If
            End If
            ' Reached only when no check above disabled virtual mode.
            _VirtualMode = True
            Return _VirtualMode
        End Get
    End Property


    Private Property VirtualEntityList() As List(Of Integer)
        Get
            ' Returns the backing field cast to List(Of Integer). The setter stores the list as
            ' given.
            Return CType(_VirtualEntityList, List(Of Integer))
        End Get
        Set(ByVal value As List(Of Integer))
            _VirtualEntityList = value
        End Set
    End Property




    Public ReadOnly Property RowCurrent() As Janus.Windows.GridEX.GridEXRow
        Get
            ' Looks up the GridEXRow at the grid's current row position.
            Return Me.usrGridExGeneric.GridEX.GetRow(Me.usrGridExGeneric.GridEX.Row)
        End Get
    End Property

    Public ReadOnly Property RowsSelected() As Janus.Windows.GridEX.GridEXSelectedItemCollection
        Get
            Return Me.usrGridExGeneric.GridEX.SelectedItems
        End Get
    End Property

    Public ReadOnly Property RowPosition() As Integer
        Get
            Return Me.usrGridExGeneric.GridEX.Row
        End Get
    End Property

    Public ReadOnly Property Count() As Integer
        Get
            ' Counts items in EntityBindingSource, not rows drawn in the grid.
            Return EntityBindingSource.Count
        End Get
    End Property

    Public ReadOnly Property FilterText() As String
        Get
            ' Turns the where-string from the filter panels into display text. Default clauses are
            ' dropped, an explicit Private = 'YES' becomes a "PRIVATE " prefix, and Completed =
            ' '1' becomes "COMPLETED  ". Forms that carry " AND" are replaced before the bare
            ' forms so that no dangling AND is left. Example with entity "Task":
            ' "([TASK].[Private] != 'YES') AND ([Task].[Name] = 'x')" becomes "([Task].[Name] =
            ' 'x')" and then "([Name] = 'x')".
            Dim sFilter As String = GetWhereStringfromFilterPanels()
            sFilter = sFilter.Replace("([" & EntityName.ToUpper & "].[Private] != 'YES') AND ", "")
            sFilter = sFilter.Replace("([" & EntityName.ToUpper & "].[Private] != 'YES')", "")
            sFilter = sFilter.Replace("([" & EntityName.ToUpper & "].[Private] = 'YES') AND ", "PRIVATE ")
            sFilter = sFilter.Replace("([" & EntityName.ToUpper & "].[Completed] != '1') AND ", "")
            sFilter = sFilter.Replace(" AND ([" & EntityName.ToUpper & "].[Completed] != '1')", "")
            sFilter = sFilter.Replace("([" & EntityName.ToUpper & "].[Completed] != '1')", "")
            sFilter = sFilter.Replace("([" & EntityName.ToUpper & "].[Completed] = '1')", "COMPLETED  ")
            ' The private and completed patterns use the upper-cased entity name, while this
            ' prefix strip uses the name exactly as cased.
            sFilter = sFilter.Replace("[" & EntityName & "].", "")
            Return sFilter
        End Get
    End Property


    Public Function GetDataSet() As System.Data.DataSet
        Try
            ' Returns the shared sub-items dataset itself, which is Nothing until SetDataSet or
            ' other code creates it.
            Return oDSEntitySubItems

        Catch ex As Exception
            LogError.Write(ex, "GetDataSet")
        End Try
        Return Nothing
    End Function
    Public Function AddDataTable(ByVal dt As System.Data.DataTable) As Boolean
        Try
            If dt Is Nothing Then Return False
            ' A table with the same name is removed first, so the new table replaces it instead of
            ' raising a duplicate-name error. A null dataset, or a table that already belongs to
            ' another DataSet, throws here or at Add; the error is logged and the method returns
            ' False.
            If oDSEntitySubItems.Tables(dt.TableName) Is Nothing = False Then
                Me.oDSEntitySubItems.Tables.Remove(dt.TableName)
            End If
            Me.oDSEntitySubItems.Tables.Add(dt)
            Return True

        Catch ex As Exception
            LogError.Write(ex, "AddDataTable")
        End Try
        Return False
    End Function


    Public Function SetDataSet(ByVal FileNameandPath As String) As System.Data.DataSet
        Try
            ' A missing file leaves the dataset untouched. ReadXml loads into the existing
            ' dataset, which is created only if none exists yet.
            If IO.File.Exists(FileNameandPath) Then
                If Me.oDSEntitySubItems Is Nothing Then Me.oDSEntitySubItems = New DataSet
                Me.oDSEntitySubItems.ReadXml(FileNameandPath)
            End If
            ' Also reached when the file does not exist, so the result can be Nothing or a dataset
            ' that was loaded earlier.
            Return Me.oDSEntitySubItems
        Catch ex As Exception
            LogError.Write(ex, "SetDataSet")
        End Try
        Return Nothing
    End Function

    Public ReadOnly Property GetGridExControl() As Janus.Windows.GridEX.GridEX
        Get
            Return Me.usrGridExGeneric.GridEX
        End Get
    End Property

    Private Property CurrentGridEXColumn() As Janus.Windows.GridEX.GridEXColumn
        Get
            Return _CurrentGridEXColumn
        End Get
        Set(ByVal Value As Janus.Windows.GridEX.GridEXColumn)
            ' The setter also makes Value the grid's SearchColumn, which keeps the two in step.
            _CurrentGridEXColumn = Value
            Me.usrGridExGeneric.GridEX.SearchColumn = Value

        End Set
    End Property


    Public ReadOnly Property GetPreferencesEntity() As Preferences_View
        Get
            Return PreferencesEntity
        End Get
    End Property
    Public ReadOnly Property GetPreferences() As Preferences_Impact
        Get
            Return Preferences
        End Get
    End Property


    'This function gets the Sort from Gridex
    Private Function GetSortCriteriaFromGridEx(ByVal SortKey As Janus.Windows.GridEX.GridEXSortKey) As SortCriteria()
        ' Single-key overload. It yields a one-element array only when the column's DataMember
        ' starts with the entity name plus a space and the column Tag holds a PropertyDescriptor.
        ' For example, with entity "Contact", "CONTACT NAME" qualifies and "Company Name" does
        ' not. In every other case it returns Nothing.
        Try
            Dim oSortCriteria As SortCriteria
            Dim osortcriterias(0) As SortCriteria
            Dim iCount As Integer = 0
            If SortKey.Column.DataMember.ToUpper.StartsWith(Me.EntityName.ToUpper & " ") AndAlso SortKey.Column.Tag Is Nothing = False Then
                If SortKey.SortOrder = Janus.Windows.GridEX.SortOrder.Ascending Then
                    oSortCriteria = New SortCriteria(CType(SortKey.Column.Tag, System.ComponentModel.PropertyDescriptor), System.ComponentModel.ListSortDirection.Ascending)
                Else
                    oSortCriteria = New SortCriteria(CType(SortKey.Column.Tag, System.ComponentModel.PropertyDescriptor), System.ComponentModel.ListSortDirection.Descending)
                End If
                osortcriterias(iCount) = oSortCriteria
                iCount += 1
            End If
            If osortcriterias Is Nothing = False AndAlso osortcriterias(0) Is Nothing Then osortcriterias = Nothing
            Return osortcriterias

        Catch ex As Exception
            Dim currPos As String = ""
            LogError.Write(ex, "SortCriteriaACT")
        End Try
        Return Nothing
    End Function

    'This function gets the Sort from Gridex
    Private Function GetSortCriteriaFromGridEx() As SortCriteria()
        ' All-keys overload. The first pass counts the keys whose DataMember has the entity prefix
        ' and sizes the array from that count. The second pass fills slots in order, but only for
        ' keys whose column also has a Tag.
        Try
            Dim oSortCriteria As SortCriteria
            Dim osortcriterias() As SortCriteria
            Dim iCount As Integer = 0
            If Me.usrGridExGeneric.GridEX.RootTable.SortKeys Is Nothing = False Then
                For Each oGridEXSortKey As Janus.Windows.GridEX.GridEXSortKey In Me.usrGridExGeneric.GridEX.RootTable.SortKeys
                    If oGridEXSortKey.Column.DataMember.ToUpper.StartsWith(Me.EntityName.ToUpper & " ") Then
                        iCount += 1
                    End If
                Next
                ' Returns Nothing when no sort key belongs to this entity, so callers never
                ' receive an empty array.
                If iCount = 0 Then Return Nothing  'nothing to setsort on
                ReDim osortcriterias(iCount - 1)
                If Me.usrGridExGeneric.GridEX.RootTable.SortKeys.Count = 0 Then Return Nothing
                iCount = 0
                For Each oGridEXSortKey As Janus.Windows.GridEX.GridEXSortKey In Me.usrGridExGeneric.GridEX.RootTable.SortKeys
                    If oGridEXSortKey.Column.DataMember.ToUpper.StartsWith(Me.EntityName.ToUpper & " ") AndAlso oGridEXSortKey.Column.Tag Is Nothing = False Then
                        If oGridEXSortKey.SortOrder = Janus.Windows.GridEX.SortOrder.Ascending Then
                            oSortCriteria = New SortCriteria(CType(oGridEXSortKey.Column.Tag, System.ComponentModel.PropertyDescriptor), System.ComponentModel.ListSortDirection.Ascending)
                        Else
                            oSortCriteria = New SortCriteria(CType(oGridEXSortKey.Column.Tag, System.ComponentModel.PropertyDescriptor), System.ComponentModel.ListSortDirection.Descending)
                        End If
                        osortcriterias(iCount) = oSortCriteria
                        iCount += 1
                    End If
                Next
                ' If the first slot was never filled, the method returns Nothing instead of an
                ' array that holds only nulls.
                If osortcriterias Is Nothing = False AndAlso osortcriterias(0) Is Nothing Then osortcriterias = Nothing
                Return osortcriterias
            Else
                Return Nothing
            End If
        Catch ex As Exception
            Dim currPos As String = ""
            LogError.Write(ex, "SortCriteriaACT")
        End Try
        Return Nothing
    End Function

    'These Functions get the sort from the UI Gridex and then Inject this to the main Forms
    Private Function SetSortCriteriaForACT(ByVal value As SortCriteria()) As Boolean
        ''I will assume that act is loaded
        If Me.HostFramework.IsLoggedOn = False Then Return False
        ' The host handlers are detached so that re-sorting the host's current lists does not fire
        ' this control's own handlers during the sort. They are re-attached after the Try block,
        ' and this runs even when the sort throws.
        RemoveHostAppplicationHandlers()
        Try
            ' Contact, company, group and opportunity sorts are applied straight to the host's
            ' current lists. Activities, custom entities, histories and notes only store the array
            ' in a field for later queries. Any other table does nothing.
            Select Case Me.HostTableName
                Case ACTData.ACTTableName.Contact
                    If Not Me.HostApplication.ApplicationState.CurrentContactList Is Nothing Then
                        Me.HostApplication.ApplicationState.CurrentContactList.Sort(value)
                    End If
                Case ACTData.ACTTableName.Company
                    If Not Me.HostApplication.ApplicationState.CurrentCompanyList Is Nothing Then
                        Me.HostApplication.ApplicationState.CurrentCompanyList.Sort(value)
                    End If
                Case ACTData.ACTTableName.Group
                    If Not Me.HostApplication.ApplicationState.CurrentGroupList Is Nothing Then
                        Me.HostApplication.ApplicationState.CurrentGroupList.Sort(value)
                    End If
                Case ACTData.ACTTableName.Opportunity
                    If Not Me.HostApplication.ApplicationState.CurrentOpportunities Is Nothing Then
                        Me.HostApplication.ApplicationState.CurrentOpportunities.Sort(value)
                    End If
                Case ACTData.ACTTableName.Activities
                    Me.CurrentActivitySort = value
                Case ACTData.ACTTableName.CustomEntity
                    Me.EntitySortCriteria = value
                Case ACTData.ACTTableName.Histories
                    Me.CurrentHistorySort = value
                Case ACTData.ACTTableName.Notes
                    Me.CurrentNoteSort = value
            End Select

        Catch ex As Exception
            LogError.Write(ex, "SetSortCriteriaForACT")
        End Try
        AddHostAppplicationHandlers()
        ' Returns True whenever the user is logged on, even if the sort raised an error.
        Return True
    End Function

    Private ReadOnly Property FilterCriteriaACT() As IFilterCriteria()
        Get
            Try
                ' The selected date-range row's "key" column is compared to "All Dates" without
                ' regard to case. Any exception, such as when no row is selected, makes the
                ' property return Nothing.
                If Me.GridEX_DateRange.SelectedItems(0).GetRow.DataRow.Item("key").ToString.ToUpper = "All Dates".ToUpper Then
                    ' A one-element array. Its only slot stays Nothing when completed items are
                    ' shown, so callers can receive an array that holds only a null.
                    Dim FilterCriteriaAllDates(0) As IFilterCriteria
                    If Me.PreferencesEntity.GetValue(Me.EntityViewMode.ToString & "." & Me.EntityTabMode.ToString & ".Show.Completed") <> "TRUE" Then
                        Dim CustomEntityFieldDescriptor As CustomEntities.CustomEntityFieldDescriptor = _
                        CustomSubEntity.GetFieldDescriptorByAlias("Completed", Me.EntityManager)
                        FilterCriteriaAllDates(0) = New ComparisonFilterCriteria(CustomEntityFieldDescriptor, ComparisonFilterCriteria.Operation.Equal, False)
                    End If
                    Return FilterCriteriaAllDates
                Else
                    ' A two-element array. Slot 0 is the date-range criterion and slot 1 is the
                    ' "Completed = False" criterion, which is left Nothing when completed items
                    ' are shown.
                    Dim FilterCriteria(1) As IFilterCriteria
                    ' GetDateFromUI(1) gives the start and GetDateFromUI(2) gives the end. Both go
                    ' through ToString and then CDate below, so they must format in a way that
                    ' parses back as dates.
                    Dim DateFrom As String = Me.GetDateFromUI(1).ToString
                    Dim DateTo As String = Me.GetDateFromUI(2).ToString
                    Dim DateField As String = Me.PreferencesEntity.GetValue(Me.EntityName & ".Filter.CurrentDateField")
                    ' With no stored date field, CREATE_DATE is used and saved back to
                    ' preferences.
                    If DateField = String.Empty Then
                        DateField = "CREATE_DATE"
                        Me.PreferencesEntity.SetValue(Me.EntityName & ".Filter.CurrentDateField", "CREATE_DATE")
                    End If
                    Dim CustomEntityFieldDescriptor As CustomEntities.CustomEntityFieldDescriptor = _
                    CustomSubEntity.GetFieldDescriptorByANYString(DateField, Me.EntityManager)
                    ' A stored field name that no longer resolves also falls back to CREATE_DATE
                    ' and overwrites the preference, so later calls do not look it up again.
                    If CustomEntityFieldDescriptor Is Nothing Then
                        CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByANYString("CREATE_DATE", Me.EntityManager)
                        Me.PreferencesEntity.SetValue(Me.EntityName & ".Filter.CurrentDateField", "CREATE_DATE")
                    End If
                    FilterCriteria(0) = CriteriaDate(CustomEntityFieldDescriptor, CDate(DateFrom), CDate(DateTo))
                    If Me.PreferencesEntity.GetValue(Me.EntityViewMode.ToString & "." & Me.EntityTabMode.ToString & ".Show.Completed") <> "TRUE" Then
                        CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias("Completed", Me.EntityManager)
                        FilterCriteria(1) = New ComparisonFilterCriteria(CustomEntityFieldDescriptor, ComparisonFilterCriteria.Operation.Equal, False)
                    End If
                    Return FilterCriteria
                End If
            Catch ex As Exception
                Return Nothing
            End Try
            Return Nothing
        End Get
    End Property


    'This function will set the Sort from the UI to the Preference File for COL ORDER
    Private Function SaveSortCriteriaToPreference() As Boolean
        Try

            ' All four slots, keyed by the current list-view layout file name, are cleared first
            ' so that a shorter sort does not leave stale entries behind.
            Me.PreferencesEntity.SetValue(Me.CurrentGridExLayoutFileNameListView & ".Sort1.Column", String.Empty)
            Me.PreferencesEntity.SetValue(Me.CurrentGridExLayoutFileNameListView & ".Sort1.Order", String.Empty)
            Me.PreferencesEntity.SetValue(Me.CurrentGridExLayoutFileNameListView & ".Sort2.Column", String.Empty)
            Me.PreferencesEntity.SetValue(Me.CurrentGridExLayoutFileNameListView & ".Sort2.Order", String.Empty)
            Me.PreferencesEntity.SetValue(Me.CurrentGridExLayoutFileNameListView & ".Sort3.Column", String.Empty)
            Me.PreferencesEntity.SetValue(Me.CurrentGridExLayoutFileNameListView & ".Sort3.Order", String.Empty)
            Me.PreferencesEntity.SetValue(Me.CurrentGridExLayoutFileNameListView & ".Sort4.Column", String.Empty)
            Me.PreferencesEntity.SetValue(Me.CurrentGridExLayoutFileNameListView & ".Sort4.Order", String.Empty)

            ' Only the first four criteria are saved; any more are ignored, and a null entry
            ' leaves its slot blank. For example, two criteria fill Sort1 and Sort2 with
            ' DisplayName and order and leave Sort3 and Sort4 empty.
            If Not Me.EntitySortCriteria Is Nothing Then
                If Me.EntitySortCriteria.length >= 1 Then
                    If Me.EntitySortCriteria(0) Is Nothing = False Then
                        Me.PreferencesEntity.SetValue(Me.CurrentGridExLayoutFileNameListView & ".Sort1.Column", Me.EntitySortCriteria(0).Property.DisplayName)
                        Me.PreferencesEntity.SetValue(Me.CurrentGridExLayoutFileNameListView & ".Sort1.Order", Me.EntitySortCriteria(0).order)
                    End If
                End If
                If Me.EntitySortCriteria.length >= 2 Then
                    If Me.EntitySortCriteria(1) Is Nothing = False Then
                        Me.PreferencesEntity.SetValue(Me.CurrentGridExLayoutFileNameListView & ".Sort2.Column", Me.EntitySortCriteria(1).Property.DisplayName)
                        Me.PreferencesEntity.SetValue(Me.CurrentGridExLayoutFileNameListView & ".Sort2.Order", Me.EntitySortCriteria(1).order)
                    End If
                End If
                If Me.EntitySortCriteria.length >= 3 Then
                    If Me.EntitySortCriteria(2) Is Nothing = False Then
                        Me.PreferencesEntity.SetValue(Me.CurrentGridExLayoutFileNameListView & ".Sort3.Column", Me.EntitySortCriteria(2).Property.DisplayName)
                        Me.PreferencesEntity.SetValue(Me.CurrentGridExLayoutFileNameListView & ".Sort3.Order", Me.EntitySortCriteria(2).order)
                    End If
                End If
                If Me.EntitySortCriteria.length >= 4 Then
                    If Me.EntitySortCriteria(3) Is Nothing = False Then
                        Me.PreferencesEntity.SetValue(Me.CurrentGridExLayoutFileNameListView & ".Sort4.Column", Me.EntitySortCriteria(3).Property.DisplayName)
                        Me.PreferencesEntity.SetValue(Me.CurrentGridExLayoutFileNameListView & ".Sort4.Order", Me.EntitySortCriteria(3).order)
                    End If
                End If
            End If
            ' Returns True even when EntitySortCriteria is Nothing, in which case only the cleared
            ' slots are written.
            Return True
        Catch ex As Exception
            LogError.Write(ex, "SetSortCriteriaToPreference")
        End Try
        Return False
    End Function


End Class
