' Builds the arrays of ACT filter criteria that this generic view uses to restrict its records. It
' reads the user's show/hide preferences, the user and custom-group grids, the Janus filter panel
' and the grid's filter row. The main property makes two passes over the same conditions. It first
' counts how many criteria apply and sizes the array from that count. It then fills the array slot
' by slot through the index i, so a condition added to one pass has to be added to the other in
' the same form and order. When no date range is stored, it skips all of this and returns a fixed
' two-slot array.
Imports Act.Framework.MutableEntities
Imports Act.Framework.CustomEntities
Imports Act.Framework
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports Gallanex.Common.Utilities.GallanexEnumorators.ColumnIntegratedAttribute
Imports Gallanex.Common.Utilities.LogError
Imports Gallanex.Common.Classes.ACTData
Imports System.Diagnostics
Imports Act.Framework.Contacts
Imports Act.Framework.Groups
Imports System.ComponentModel
Imports Gallanex.Common.UI
Imports Janus.Windows.GridEX
Imports System.Reflection


Partial Public Class usrViewGeneric
    Inherits System.Windows.Forms.UserControl

#Region "Filter Criterias"
    ''' <summary>
    ''' Returns a fixed two-slot array with no date, user or custom filtering: slot 0 holds
    ''' "Completed = False" and slot 1 holds "Private = False". A slot stays Nothing when its Show
    ''' preference for the current view and tab mode is anything other than the exact string
    ''' "FALSE".
    ''' </summary>
    Private ReadOnly Property iFilterCriteriaPrivateCompleted() As IFilterCriteria()
        Get
            ' Visual Basic array bounds are upper bounds, so Criteria(1) has two elements, indexes
            ' 0 and 1.
            Dim Criteria(1) As IFilterCriteria
            Dim CustomFieldDescriptor As CustomEntityFieldDescriptor

            ' The preference key joins the view mode and tab mode names, so each view/tab
            ' combination keeps its own Show.Completed setting.
            If Preferences.GetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & ".Show.Completed") = "FALSE" Then

                CustomFieldDescriptor = Gallanex.Common.Classes.CustomSubEntity.GetFieldDescriptorByAlias("Completed", EntityManager)

                ' If the entity has no field aliased "Completed", slot 0 is left empty rather than
                ' built on a missing descriptor.
                If CustomFieldDescriptor IsNot Nothing Then
                    Criteria(0) = New ComparisonFilterCriteria(CustomFieldDescriptor, ComparisonFilterCriteria.Operation.EqualTo, False)
                End If
            End If

            ' Works the same way as the Completed check, using the Private field and slot 1.
            If Preferences.GetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & ".Show.Private") = "FALSE" Then
                Dim MutableFieldDescriptor As CustomEntityFieldDescriptor = Gallanex.Common.Classes.CustomSubEntity.GetFieldDescriptorByAlias("Private", EntityManager)
                Criteria(1) = New ComparisonFilterCriteria(MutableFieldDescriptor, ComparisonFilterCriteria.Operation.EqualTo, False)
            End If

            Return Criteria
        End Get
    End Property

    ''' <summary>
    ''' Returns the full criteria array for the current entity. If no date range is stored, or the
    ''' value is "0", the Else branch returns a two-slot array of date plus completed criteria.
    ''' Otherwise the array is sized by a counting pass and then filled. Any exception is logged,
    ''' and the property then returns Nothing, because the Get ends without a Return on that path.
    ''' </summary>
    Private ReadOnly Property iFilterCriteriaACT() As IFilterCriteria()
        Get
            Try
                ' "0" is the default so that a failed preference read falls through to the simpler
                ' Else branch below.
                Dim CurrentDateFilter As String = "0"

                Try
                    ' Errors reading the entity preference are swallowed, leaving
                    ' CurrentDateFilter at "0".
                    CurrentDateFilter = PreferencesEntity.GetValue(EntityName & ".Filter.CurrentDateRange")
                Catch ex As Exception

                End Try

                If CurrentDateFilter <> "0" Then

                    ' Counting pass. Each check here must match a check in the filling pass below.
                    ' Worked example: Show.Completed "FALSE", Show.Private "TRUE", all users
                    ' selected, Custom1 partly selected, and two filter-row cells filled. That
                    ' gives 1 + 1 + 1 + 2 = 5, so Filters gets indexes 0 to 4.
                    Dim NumberOfFilters As Integer = 0
                    Dim Users As Integer
                    Dim Filters() As IFilterCriteria
                    ' This first increment reserves the date-range slot, which is always filled in
                    ' this branch.
                    NumberOfFilters = NumberOfFilters + 1
                    If Preferences.GetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & ".Show.Completed") = "FALSE" Then NumberOfFilters = NumberOfFilters + 1
                    If Preferences.GetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & ".Show.Private") = "FALSE" Then NumberOfFilters = NumberOfFilters + 1



                    ' The number that means "every user is selected" depends on the
                    ' Calendar.OnlyActiveUsers preference: either the active-user list or all rows
                    ' of the Rules table.
                    If Preferences.GetValue("Calendar.OnlyActiveUsers") = "TRUE" Then
                        Users = AryUsers.Count
                    Else
                        Users = dsAvailableUsers.Tables("Rules").Rows.Count

                    End If

                    ' A user criterion is needed only when the selection differs from the full
                    ' user count; selecting everyone adds no filter.
                    If Not GridEX_AvailUsersSelectedCount() = Users Then NumberOfFilters = NumberOfFilters + 1


                    'If filtering on task type or company Or activity definition , there is a count per group selected
                    If EntityTabMode = EntityTabMode.Companies Or EntityTabMode = EntityTabMode.Personal Or EntityTabMode = EntityTabMode.TaskTypes Or EntityTabMode = EntityTabMode.ActivityDefinition Then

                    Else
                        ' For the four tab modes listed above, the custom grids are not counted.
                        ' An empty grid adds nothing, and a grid with every row selected adds
                        ' nothing either.
                        If GridEX_Custom1.RowCount <> 0 Then
                            If Not GridEX_Custom1.RowCount = GridEX_Custom1SelectedCount() Then NumberOfFilters = NumberOfFilters + 1
                        End If
                        If GridEX_Custom2.RowCount <> 0 Then
                            If Not GridEX_Custom2.RowCount = GridEX_Custom2SelectedCount() Then NumberOfFilters = NumberOfFilters + 1
                        End If
                    End If

                    If uiPanelFilter.Visible Then
                        ' Slots for the filter panel are reserved only while the panel is visible
                        ' and actually holds a condition; FilterCountFromFilterPanel supplies how
                        ' many.
                        If Not FilterEditorJanus.FilterCondition Is Nothing Then
                            'When filtering is applied, we add the selected filters to the existing criteria
                            NumberOfFilters = NumberOfFilters + FilterCountFromFilterPanel(FilterEditorJanus.FilterCondition)
                        End If
                    End If

                    'adding criteria for search row on GridEx 

                    If usrGridExGeneric.GridEX.FilterMode = FilterMode.Automatic Then
                        ' Counts the visible filter-row cells that will each become one criterion.
                        ' This must use the same test as the filling loop further down.
                        Dim NoOfFilterCells As Integer = 0
                        ' GetValue reads from the grid's current row, so the row position is set
                        ' before the cells are read.
                        usrGridExGeneric.GridEX.Row = -2
                        For Each FilterCell As GridEXCell In usrGridExGeneric.GridEX.FilterRow.Cells
                            If FilterCell.Column.Visible = True Then
                                Dim CellValue As Object = usrGridExGeneric.GridEX.GetValue(FilterCell.Column)
                                ' DBNull becomes an empty string so the String.IsNullOrEmpty test
                                ' below treats an unset cell as empty.
                                If CellValue Is DBNull.Value Then CellValue = String.Empty
                                ' A cell counts when it has a value, or when its column compares
                                ' with IsNull, IsEmpty, NotIsNull or NotIsEmpty, since those
                                ' operators need no value.
                                If Not String.IsNullOrEmpty(CellValue) Or FilterCell.Column.FilterRowComparison = ConditionOperator.IsNull Or FilterCell.Column.FilterRowComparison = ConditionOperator.IsEmpty Or FilterCell.Column.FilterRowComparison = ConditionOperator.NotIsNull Or FilterCell.Column.FilterRowComparison = ConditionOperator.NotIsEmpty Then
                                    NoOfFilterCells = NoOfFilterCells + 1
                                End If
                            End If
                        Next
                        NumberOfFilters = NumberOfFilters + NoOfFilterCells
                    End If


                    'we add the filter for Date range 
                    Filters = New IFilterCriteria(NumberOfFilters - 1) {}
                    ' i is the next free slot in Filters; every branch that stores a criterion
                    ' advances it.
                    Dim i As Integer = 0

                    Dim strCompletedProperty As String = ""
                    If Not CurrentDateFilter = "0" Then

                        ' GetDateFromPrefs(1) and GetDateFromPrefs(2) supply the start and end of
                        ' the stored range, passed to CriteriaDate as strings.
                        Dim strStartDate As String = GetDateFromPrefs(1).ToString
                        Dim strEndDate As String = GetDateFromPrefs(2).ToString
                        Dim DateField As String = PreferencesEntity.GetValue(EntityName & ".Filter.CurrentDateField")
                        ' With no stored date field, CREATE_DATE is used and written back so later
                        ' reads agree.
                        If DateField = String.Empty Then
                            DateField = "CREATE_DATE"
                            PreferencesEntity.SetValue(EntityName & ".Filter.CurrentDateField", "CREATE_DATE")
                        End If

                        ' Each host table resolves the stored field name through its own lookup.
                        ' If the lookup fails, it falls back to CREATE_DATE on the entity and
                        ' resets the preference to match.
                        Select Case HostTableName
                            Case ACTTableName.Contacts
                                Dim FieldDescriptor As MutableEntityFieldDescriptor = Gallanex.Common.Classes.Contacts.GetContactFieldDescriptorByANY(DateField, HostFramework)
                                If FieldDescriptor Is Nothing Then
                                    FieldDescriptor = Gallanex.Common.Classes.CustomSubEntity.GetFieldDescriptorByANYString("CREATE_DATE", EntityManager)
                                    PreferencesEntity.SetValue(EntityName & ".Filter.CurrentDateField", "CREATE_DATE")
                                End If
                                Filters(i) = CriteriaDate(FieldDescriptor, strStartDate, strEndDate)
                                i += 1
                            Case ACTTableName.Opportunities
                                Dim FieldDescriptor As MutableEntityFieldDescriptor = Gallanex.Common.Classes.Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, DateField)
                                If FieldDescriptor Is Nothing Then
                                    FieldDescriptor = Gallanex.Common.Classes.CustomSubEntity.GetFieldDescriptorByANYString("CREATE_DATE", EntityManager)
                                    PreferencesEntity.SetValue(EntityName & ".Filter.CurrentDateField", "CREATE_DATE")
                                End If
                                Filters(i) = CriteriaDate(FieldDescriptor, strStartDate, strEndDate)
                                i += 1
                            Case ACTTableName.CustomEntity
                                Dim FieldDescriptor As CustomEntityFieldDescriptor = Gallanex.Common.Classes.CustomSubEntity.GetFieldDescriptorByANYString(DateField, EntityManager)
                                If FieldDescriptor Is Nothing Then
                                    FieldDescriptor = Gallanex.Common.Classes.CustomSubEntity.GetFieldDescriptorByANYString("CREATE_DATE", EntityManager)
                                    PreferencesEntity.SetValue(EntityName & ".Filter.CurrentDateField", "CREATE_DATE")
                                End If
                                Filters(i) = CriteriaDate(FieldDescriptor, strStartDate, strEndDate)
                                i += 1

                        End Select
                    End If

                    ' The Completed criterion is stored only for the Tasks host table; the
                    ' Activities case does nothing. The index advances whenever the preference
                    ' hides completed items, mirroring the counting pass.
                    Select Case HostTableName
                        Case ACTTableName.Activities
                        Case ACTTableName.Tasks

                            If Preferences.GetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & ".Show.Completed") = "FALSE" Then
                                Dim CompletedFieldDescriptor As CustomEntityFieldDescriptor = Gallanex.Common.Classes.CustomSubEntity.GetFieldDescriptorByAlias("Completed", EntityManager)
                                If CompletedFieldDescriptor IsNot Nothing Then
                                    Filters(i) = New ComparisonFilterCriteria(CompletedFieldDescriptor, ComparisonFilterCriteria.Operation.EqualTo, False)
                                End If
                                i = i + 1
                            End If
                        Case Else

                    End Select
                    ' Adds "Private = False" when the Show.Private preference is "FALSE", matching
                    ' the Private increment in the counting pass.
                    If Preferences.GetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & ".Show.Private") = "FALSE" Then
                        Dim MutableFieldDescriptor As CustomEntityFieldDescriptor = Gallanex.Common.Classes.CustomSubEntity.GetFieldDescriptorByAlias("Private", EntityManager)
                        Filters(i) = New ComparisonFilterCriteria(MutableFieldDescriptor, ComparisonFilterCriteria.Operation.EqualTo, False)
                        i += 1
                    End If

                    ' Recomputes the full user count with the same rule as the counting pass, so
                    ' both passes make the same decision.
                    If Preferences.GetValue("Calendar.OnlyActiveUsers") = "TRUE" Then
                        Users = AryUsers.Count
                    Else
                        Users = dsAvailableUsers.Tables("Rules").Rows.Count

                    End If
                    ' The user criterion is built on the record-manager field of the host table.
                    ' Contacts look it up by its table-qualified column name, while Opportunities
                    ' and custom entities look up "Record Manager" through their helpers.
                    If Not GridEX_AvailUsersSelectedCount() = Users Then
                        Select Case HostTableName
                            Case ACTTableName.Contacts
                                Dim FieldDescriptor As ContactFieldDescriptor = HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.MANAGERUSERNAME", True)
                                Filters(i) = CriteriaUsers(FieldDescriptor)
                                i += 1
                            Case ACTTableName.Opportunities
                                Dim FieldDescriptor As MutableEntityFieldDescriptor = Gallanex.Common.Classes.Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, "Record Manager")
                                Filters(i) = CriteriaUsers(FieldDescriptor)
                                i += 1
                            Case ACTTableName.CustomEntity
                                Dim FieldDescriptor As CustomEntityFieldDescriptor = Gallanex.Common.Classes.CustomSubEntity.GetFieldDescriptorByANYString("Record Manager", EntityManager)
                                Filters(i) = CriteriaUsers(FieldDescriptor)
                                i += 1
                        End Select
                    End If

                    'If filtering on task type and activity type, there is a count per group selected
                    If EntityTabMode = EntityTabMode.Companies Or EntityTabMode = EntityTabMode.Personal Or EntityTabMode = EntityTabMode.TaskTypes Or EntityTabMode = EntityTabMode.ActivityDefinition Then

                    Else
                        ' Fills the Custom1 and Custom2 criteria under the same tab-mode and
                        ' selection tests used when counting.
                        If GridEX_Custom1.RowCount <> 0 Then
                            If Not GridEX_Custom1.RowCount = GridEX_Custom1SelectedCount() Then
                                ' The field being grouped on is read from the view's Preferences,
                                ' not PreferencesEntity, under the entity name. A field name that
                                ' does not resolve adds no criterion and leaves i unchanged.
                                Dim CurrentCustom1Filter As String = Preferences.GetValue(EntityName & ".Filter.CurrentCustom1FieldName")
                                Select Case HostTableName
                                    Case ACTTableName.Contacts
                                        Dim FieldDescriptor As MutableEntityFieldDescriptor = Gallanex.Common.Classes.Contacts.GetContactFieldDescriptorByANY(CurrentCustom1Filter, HostFramework)
                                        If Not FieldDescriptor Is Nothing Then
                                            Filters(i) = InFilterCriteria(FieldDescriptor)
                                            i += 1
                                        End If
                                    Case ACTTableName.Opportunities
                                        Dim FieldDescriptor As MutableEntityFieldDescriptor = Gallanex.Common.Classes.Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, CurrentCustom1Filter)
                                        If Not FieldDescriptor Is Nothing Then
                                            Filters(i) = IFilterCriteria(FieldDescriptor)
                                            i += 1
                                        End If
                                    Case ACTTableName.CustomEntity
                                        Dim FieldDescriptor As CustomEntityFieldDescriptor = Gallanex.Common.Classes.CustomSubEntity.GetFieldDescriptorByANYString(CurrentCustom1Filter, EntityManager)
                                        If Not FieldDescriptor Is Nothing Then
                                            Filters(i) = IFilterCriteria(FieldDescriptor)
                                            i += 1
                                        End If
                                End Select
                            End If
                        End If
                        ' Custom2 follows the same pattern as Custom1, building its criteria
                        ' through CriteriaCustom2.
                        If GridEX_Custom2.RowCount <> 0 Then
                            If Not GridEX_Custom2.RowCount = GridEX_Custom2SelectedCount() Then
                                Dim CurrentCustom2Filter As String = Preferences.GetValue(EntityName & ".Filter.CurrentCustom2FieldName")
                                Select Case HostTableName
                                    Case ACTTableName.Contacts
                                        Dim FieldDescriptor As MutableEntityFieldDescriptor = Gallanex.Common.Classes.Contacts.GetContactFieldDescriptorByANY(CurrentCustom2Filter, HostFramework)
                                        If Not FieldDescriptor Is Nothing Then
                                            Filters(i) = CriteriaCustom2(FieldDescriptor)
                                            i += 1
                                        End If
                                    Case ACTTableName.Opportunities
                                        Dim FieldDescriptor As MutableEntityFieldDescriptor = Gallanex.Common.Classes.Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, CurrentCustom2Filter)
                                        If Not FieldDescriptor Is Nothing Then
                                            Filters(i) = CriteriaCustom2(FieldDescriptor)
                                            i += 1
                                        End If
                                    Case ACTTableName.CustomEntity
                                        Dim FieldDescriptor As CustomEntityFieldDescriptor = Gallanex.Common.Classes.CustomSubEntity.GetFieldDescriptorByANYString(CurrentCustom2Filter, EntityManager)
                                        If Not FieldDescriptor Is Nothing Then
                                            Filters(i) = CriteriaCustom2(FieldDescriptor)
                                            i += 1
                                        End If
                                End Select
                            End If
                        End If
                    End If
                    'If panel Visible
                    If uiPanelFilter.Visible Then
                        ' The panel's whole condition is turned into a single criterion by
                        ' CriteriaCustomFilterPanel, and only when FilterCountFromFilterPanel
                        ' reports at least one filter.
                        If Not FilterEditorJanus.FilterCondition Is Nothing Then
                            If FilterCountFromFilterPanel(FilterEditorJanus.FilterCondition) > 0 Then
                                'When filtering is applied, we add the selected filters to the existing criteria
                                If Not FilterEditorJanus.FilterCondition Is Nothing Then
                                    Filters(i) = CriteriaCustomFilterPanel(FilterEditorJanus.FilterCondition)
                                    i += 1
                                End If
                            End If
                        End If
                    End If

                    'Adding search criteria 
                    If usrGridExGeneric.GridEX.FilterMode = FilterMode.Automatic Then
                        ' Each qualifying filter-row cell is wrapped in a GridEXFilterCondition
                        ' and converted through the same CriteriaCustomFilterPanel used for the
                        ' panel, so both sources produce the same kind of criterion.
                        Dim FilterRowSelect As GridEXRow

                        FilterRowSelect = usrGridExGeneric.GridEX.FilterRow
                        ' Whether the filter row was current is captured before the row position
                        ' is changed on the next line.
                        Dim IsCurrentRow As Boolean = FilterRowSelect Is usrGridExGeneric.GridEX.CurrentRow
                        usrGridExGeneric.GridEX.Row = -2
                        For Each FilterCell As GridEXCell In usrGridExGeneric.GridEX.FilterRow.Cells

                            If FilterCell.Column.Visible = True Then
                                Dim CellValue As Object
                                ' If the filter row was already current, the value is read through
                                ' GetValue on the grid; otherwise it comes from the cell's Value
                                ' property.
                                If IsCurrentRow Then
                                    CellValue = usrGridExGeneric.GridEX.GetValue(FilterCell.Column)
                                Else
                                    CellValue = FilterCell.Value
                                End If
                                ' DBNull is converted to an empty string so the emptiness test
                                ' below treats unset cells as empty, the same as in the counting
                                ' loop.
                                If CellValue Is DBNull.Value Then CellValue = String.Empty
                                'If theres something write 
                                If Not String.IsNullOrEmpty(CellValue) Or FilterCell.Column.FilterRowComparison = ConditionOperator.IsNull Or FilterCell.Column.FilterRowComparison = ConditionOperator.IsEmpty Or FilterCell.Column.FilterRowComparison = ConditionOperator.NotIsNull Or FilterCell.Column.FilterRowComparison = ConditionOperator.NotIsEmpty Then
                                    'Follow code for the filter condition

                                    Dim FilterCondition As New GridEXFilterCondition()
                                    ' The condition takes the column's own filter-row operator, so
                                    ' IsNull or IsEmpty cells become valid conditions with an
                                    ' empty Value1.
                                    FilterCondition.Column = FilterCell.Column

                                    FilterCondition.ConditionOperator = FilterCell.Column.FilterRowComparison


                                    FilterCondition.Value1 = CellValue
                                    Filters(i) = CriteriaCustomFilterPanel(FilterCondition)

                                    i += 1
                                End If

                            End If
                        Next


                    End If

                    ' At this point i should equal NumberOfFilters when both passes made the same
                    ' decisions.
                    Return Filters
                Else
                    ' Fixed two-slot array: slot 0 holds the date criterion and slot 1 holds the
                    ' Completed criterion or stays Nothing.
                    Dim Filters(1) As IFilterCriteria
                    Dim strStartDate As String = GetDateFromPrefs(1).ToString
                    Dim strEndDate As String = GetDateFromPrefs(2).ToString
                    Dim DateField As String = PreferencesEntity.GetValue(EntityName & ".Filter.CurrentDateField")


                    ' The stored date field is kept only when EntityTabMode is 0. For other tab
                    ' modes the preference is overwritten with CREATE_DATE, but the local
                    ' DateField still holds the value read above for this lookup.
                    If EntityTabMode = 0 Then
                        If DateField = String.Empty Then
                            DateField = "CREATE_DATE"
                            PreferencesEntity.SetValue(EntityName & ".Filter.CurrentDateField", "CREATE_DATE")
                        End If
                    Else
                        PreferencesEntity.SetValue(EntityName & ".Filter.CurrentDateField", "CREATE_DATE")
                    End If

                    Dim FieldDescriptor As CustomEntityFieldDescriptor = Gallanex.Common.Classes.CustomSubEntity.GetFieldDescriptorByANYString(DateField, EntityManager)
                    ' If the chosen field does not exist on the entity, CREATE_DATE is used and
                    ' the preference is reset to match.
                    If FieldDescriptor Is Nothing Then
                        FieldDescriptor = Gallanex.Common.Classes.CustomSubEntity.GetFieldDescriptorByANYString("CREATE_DATE", EntityManager)
                        PreferencesEntity.SetValue(EntityName & ".Filter.CurrentDateField", "CREATE_DATE")
                    End If
                    Filters(0) = CriteriaDate(FieldDescriptor, strStartDate, strEndDate)
                    ' Unlike the other checks, this test hides completed items unless the
                    ' preference is exactly "TRUE", so a missing or empty setting also adds the
                    ' Completed filter.
                    If Not Preferences.GetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & ".Show.Completed") = "TRUE" Then

                        Dim CompletedFieldDescriptor As CustomEntityFieldDescriptor = Gallanex.Common.Classes.CustomSubEntity.GetFieldDescriptorByAlias("Completed", EntityManager)
                        Filters(1) = New ComparisonFilterCriteria(CompletedFieldDescriptor, ComparisonFilterCriteria.Operation.EqualTo, False)

                    End If
                    Return Filters
                End If
            Catch exc As Exception
                ' The current method's name is passed to LogError.Write along with the exception.
                LogError.Write(exc, Reflection.MethodInfo.GetCurrentMethod.Name)
            End Try
        End Get
    End Property

#End Region

End Class
