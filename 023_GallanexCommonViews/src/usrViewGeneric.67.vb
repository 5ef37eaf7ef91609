' Implements the filtering behaviour of the generic list view. The user can filter through the
' grid's filter row (Manual filter mode) or through a filter-editor panel bound to the same grid.
' FilterPanelUpdate binds the editor to the grid the first time it runs, or again after FilterRow
' detaches it, and it switches between the two modes. FilterClear is the shared reset step used by
' the other methods. RemoveAllFilters also resets the date range, the user rules and the two
' custom-field filters, and writes them back to preference storage.
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Data
Imports Gallanex.Common.DocEngine
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.ImportEngine
Imports Gallanex.Common.Reporting
Imports Gallanex.Common.UI.Classes
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.WebService
Imports Act.Framework.Database
Imports Janus.Windows.GridEX
Imports Act.Framework.PickLists
Imports Act.Shared.Collections
Imports Act.Framework.Opportunities
Imports DevExpress.XtraEditors
Imports Janus.Windows.Common
Imports Act.Framework
Imports Act.Framework.Common.Enums
Imports Act.Framework.CustomEntities
Imports Janus.Windows.FilterEditor
Imports DevExpress.XtraBars

Partial Public Class usrViewGeneric
    Inherits System.Windows.Forms.UserControl

#Region "Member Variables"

#End Region

    ''' <summary>
    ''' Keeps at most one stored filter on the root table. A null editor condition removes all
    ''' stored filters. Otherwise the existing filters are replaced by one entry tagged "Default",
    ''' with a new GUID key and the condition's text as its description. Errors are logged under the
    ''' menu handler's name, not this method's.
    ''' </summary>
    Private Sub FilterSave()
        Try
            If FilterEditorJanus.FilterCondition Is Nothing Then
                Me.usrGridExGeneric.GridEX.RootTable.StoredFilters.Clear()
            Else
                Dim mySaveFilter As New GridEXStoredFilter
                mySaveFilter.Description = FilterEditorJanus.FilterCondition.ToString
                mySaveFilter.Tag = "Default"
                mySaveFilter.Key = (System.Guid.NewGuid.ToString())
                mySaveFilter.FilterCondition = FilterEditorJanus.FilterCondition
                Me.usrGridExGeneric.GridEX.RootTable.StoredFilters.Clear()
                Me.usrGridExGeneric.GridEX.RootTable.StoredFilters.Add(mySaveFilter)
            End If
        Catch ex As Exception
            LogError.Write(ex, "mnuFilterSave_Click")
        End Try
    End Sub

    ''' <summary>
    ''' The command identifier is ignored, so this overload lets the method be wired to a command
    ''' without affecting the reset.
    ''' </summary>
    Public Sub RemoveAllFilters(ByVal commandID As Object)
        RemoveAllFilters()
    End Sub

    ''' <summary>
    ''' Resets every filter source the view owns: the grid and editor conditions (through
    ''' FilterClear), the date range, the user rules file and the two custom-field filters.
    ''' </summary>
    Private Sub RemoveAllFilters()
        Dim row As DataRow
        Dim folder As String
        Try
            FilterClear()

            ' Index 0 is taken as the default range, and it is stored as the string "0" under the
            ' entity's CurrentDateRange key.
            GridEX_DateRange.SelectedIndex = 0
            PreferencesEntity.SetValue(Me.EntityName & ".Filter.CurrentDateRange", CType(GridEX_DateRange.SelectedIndex, String))


            ' Re-enables every rule row, so after a reset no user is excluded.
            For Each row In dsAvailableUsers.Tables("Rules").Rows
                row.Item("isEnabled") = "TRUE"
            Next

            folder = String.Empty
            ' Dashboard hosts keep a separate rules file. For example, EntityName "Contact" on a
            ' form named "dashboardview" (the match ignores case) writes under "Contact.Dashboard"
            ' instead of "Contact".
            If Not Me.ParentForm Is Nothing Then
                If Me.ParentForm.Name.ToUpper = "DashboardView".ToUpper Or Me.ParentForm.Name.ToUpper = "DASHBOARDDESIGNERFORM" Then
                    folder = ".Dashboard"
                End If
            End If

            ' The schema is written together with the data so the file can be read back into a
            ' DataSet with the same table layout.
            dsAvailableUsers.WriteXml(Preferences.AvailUsersFileName(Me.EntityName & folder, Me.EntityTabMode), XmlWriteMode.WriteSchema)

            'Remove all custom filters!!!
            Preferences.SetValue(EntityName & ".Filter1." & Preferences.GetValue(Me.EntityName & ".Filter.CurrentCustom1FieldName") & ".Selected", "<<ALL>>")
            ' This and the line above build each key from the field name currently chosen for that
            ' custom filter, then set its selection to "<<ALL>>". A different field chosen later
            ' keeps its own saved selection.
            Preferences.SetValue(EntityName & ".Filter2." & Preferences.GetValue(Me.EntityName & ".Filter.CurrentCustom2FieldName") & ".Selected", "<<ALL>>")

        Catch ex As Exception
            LogError.Write(ex, "RemoveAllFilters")
        End Try
    End Sub

    ''' <summary>
    ''' Removes conditions from both the grid and the editor. In Manual mode it also blanks every
    ''' filter-row cell and restores each column's default comparison operator before the
    ''' preferences are saved.
    ''' </summary>
    Private Sub FilterClear()
        Try

            Me.usrGridExGeneric.GridEX.RootTable.FilterCondition = Nothing
            FilterEditorJanus.FilterCondition = Nothing


            If Me.usrGridExGeneric.GridEX.FilterMode = Janus.Windows.GridEX.FilterMode.Manual Then

                ' SetValue writes to the grid's current row, so the current row is moved to -2
                ' before the filter-row columns are nulled one by one.
                Me.usrGridExGeneric.GridEX.Row = -2
                For Each oCells As GridEXCell In Me.usrgridexGeneric.GridEX.FilterRow.Cells
                    Me.usrGridExGeneric.GridEX.SetValue(oCells.Column, Nothing)
                    If Not oCells.Column.Tag Is Nothing Then
                        ' Columns tagged with a FieldDescriptor keep their operator, and so do
                        ' untagged columns. For other tags, ACTFieldType is read late-bound, and a
                        ' tag without that member throws and is logged. When that happens, the
                        ' remaining cells and SavePreferences are skipped.
                        If TypeOf oCells.Column.Tag Is FieldDescriptor Then
                        Else
                            ' Every listed type, including text, picklist, phone and email, is
                            ' reset to Equal. Any other type is reset to Contains.
                            Select Case oCells.Column.Tag.ACTFieldType
                                Case FieldDataType.String, FieldDataType.Text, FieldDataType.PickList, FieldDataType.Phone, FieldDataType.Email
                                    oCells.Column.FilterRowComparison = Janus.Windows.GridEX.ConditionOperator.Equal
                                Case FieldDataType.Currency, FieldDataType.DateTime, FieldDataType.WholeNumber, FieldDataType.Bit
                                    oCells.Column.FilterRowComparison = Janus.Windows.GridEX.ConditionOperator.Equal
                                Case FieldDataType.Timestamp
                                    oCells.Column.FilterRowComparison = Janus.Windows.GridEX.ConditionOperator.Equal
                                Case Else
                                    oCells.Column.FilterRowComparison = Janus.Windows.GridEX.ConditionOperator.Contains
                            End Select
                        End If
                    End If
                Next
            End If

            SavePreferences()
        Catch ex As Exception
            LogError.Write(ex, "FilterClear")
        End Try
    End Sub

    ''' <summary>
    ''' Toggles the filter row. None switches to Manual, while Manual and Automatic both switch to
    ''' None. Automatic is converted to Manual first, so f holds Manual in that case.
    ''' </summary>
    Private Sub FilterRow()
        Try
            If Me.usrGridExGeneric.GridEX.FilterMode = Janus.Windows.GridEX.FilterMode.Automatic Then
                Me.usrGridExGeneric.GridEX.FilterMode = Janus.Windows.GridEX.FilterMode.Manual
            End If

            Dim f As Janus.Windows.GridEX.FilterMode = Me.usrGridExGeneric.GridEX.FilterMode
            If Me.usrGridExGeneric.GridEX.FilterMode = Janus.Windows.GridEX.FilterMode.Manual Then
                ' Turning the row off also hides the editor panel. Setting SourceControl to
                ' Nothing makes the next FilterPanelUpdate reload layouts and rebind the editor.
                FilterPanelUpdate(False)
                FilterEditorJanus.SourceControl = Nothing
            End If
            If f = Janus.Windows.GridEX.FilterMode.Manual Then
                FilterRowUpdateUI(Janus.Windows.GridEX.FilterMode.None)
            Else
                FilterRowUpdateUI(Janus.Windows.GridEX.FilterMode.Manual)
            End If
            SavePreferences()
        Catch ex As Exception
            LogError.Write(ex, "FilterRow")
        End Try
    End Sub


    ''' <summary>
    ''' Supplies the drop-down values the filter editor shows for a field. It tries three sources in
    ''' turn: a picklist, then a distinct-value query for the three user columns, and finally the
    ''' product catalogue.
    ''' </summary>
    Private Sub FilterEditor1_FetchFieldValues(ByVal sender As Object, ByVal e As Janus.Windows.FilterEditor.FetchFieldValuesEventArgs) Handles FilterEditorJanus.FetchFieldValues
        Try
            ' The entity's own ID column gets no value list. For EntityName "Contact", that
            ' column's DataMember is "Contact ContactID".
            If CType(e.FilterCondition.Field, Janus.Windows.GridEX.GridEXColumn).DataMember = Me.EntityName & " " & Me.EntityName & "ID" Then
                Exit Sub
            End If

            If Not CType(e.FilterCondition.Field, Janus.Windows.GridEX.GridEXColumn).Tag Is Nothing Then
                Cursor.Current = Cursors.WaitCursor
                'lets populate pickLists!
                Dim values As New Janus.Windows.GridEX.GridEXValueListItemCollection

                ' The column Tag is used directly as the key into the framework's picklist
                ' collection.
                Dim pl As PickList = HostFramework.PickLists.GetPickLists().Item(CType(e.FilterCondition.Field, Janus.Windows.GridEX.GridEXColumn).Tag)
                If Not pl Is Nothing Then
                    For Each item As PickListItem In pl.Items
                        values.Add(New Janus.Windows.GridEX.GridEXValueListItem(item.Value.ToString, item.Value.ToString))
                    Next
                Else
                    ' Prefixes are removed in this order. For example, "CUST_TBL_ORDERS" first
                    ' becomes "TBL_ORDERS" and then "ORDERS".
                    Dim tablename As String = CType(e.FilterCondition.Field, Janus.Windows.GridEX.GridEXColumn).Tag.Tablename
                    If tablename.StartsWith("CUST_") Then
                        tablename = tablename.Substring(5)
                    End If
                    If tablename.StartsWith("TBL_") Then
                        tablename = tablename.Substring(4)
                    End If
                    If tablename.StartsWith("dbo.TBL_") Then
                        tablename = tablename.Substring(8)
                    End If
                    Dim columname As String = String.Empty
                    columname = CType(e.FilterCondition.Field, Janus.Windows.GridEX.GridEXColumn).Tag.ColumnName
                    Try
                        ' When the tag has an alias, it replaces the column name. An exception
                        ' while reading Alias is swallowed, so the column name is used instead.
                        If CType(e.FilterCondition.Field, Janus.Windows.GridEX.GridEXColumn).Tag.Alias Is Nothing = False Then
                            columname = CType(e.FilterCondition.Field, Janus.Windows.GridEX.GridEXColumn).Tag.Alias
                        End If
                    Catch ex As Exception

                    End Try
                    Dim searchAllUsers As Boolean = False

                    ' Only these three user columns are queried from the database. They are
                    ' renamed to the stored user columns, so EDITUSERNAME becomes LAST_EDITED_BY.
                    Select Case columname.ToUpper
                        Case "MANAGERUSERNAME".ToUpper
                            columname = "Record_Manager"
                            searchAllUsers = True
                        Case "EDITUSERNAME".ToUpper
                            columname = "LAST_EDITED_BY"
                            searchAllUsers = True
                        Case "CREATEUSERNAME".ToUpper
                            columname = "RECORD_CREATOR"
                            searchAllUsers = True
                    End Select
                    ' The comparison here is case-sensitive, so a name matches only if its casing
                    ' is exact.
                    Select Case tablename
                        Case "VWT_OPPORTUNITY_STAGE_PROCESS"
                            tablename = "Stage"
                        Case "VWT_OPPORTUNITY_ASSOCIATED_DATA"
                            tablename = "Opportunity"
                        Case "DBO.TBL_ACCESSOR"
                            tablename = "ACCESSOR"
                    End Select

                    If searchAllUsers Then
                        If Not columname Is Nothing Then
                            Dim sqlX As String = String.Empty
                            ' Any closing bracket in a name is doubled, so the name stays inside
                            ' its [ ] quoting when concatenated into the SQL.
                            Dim safeColumn As String = columname.Replace("]", "]]")
                            Dim safeTable As String = tablename.Replace("]", "]]")

                            ' The inner query returns up to 100 distinct non-null values in sorted
                            ' order. The outer query orders them again. For the table CONTACT and
                            ' the column LAST_EDITED_BY, the list holds at most 100 editor names,
                            ' sorted.
                            sqlX = "SELECT TOP 100 [" & safeColumn & "] FROM (SELECT DISTINCT TOP 100 [" & safeColumn & "] FROM [" & safeTable & "] WHERE ([" & safeColumn & "] IS NOT NULL )" & " ORDER BY [" & safeColumn & "]) derivedtbl_1 " & " ORDER BY [" & safeColumn & "]"
                            Dim dataSetx As DataSet = Gallanex.Common.Data.SQL.getSQLDataSet(Me.HostFramework, Me.EntityDataMode, sqlX)
                            For Each row As DataRow In dataSetx.Tables(0).Rows
                                ' Values that render as an empty string are skipped, so the list
                                ' has no blank entries.
                                If Not row.Item(0).ToString = String.Empty Then
                                    values.Add(New Janus.Windows.GridEX.GridEXValueListItem(row.Item(0), row.Item(0).ToString))
                                End If
                            Next

                        End If
                    End If

                    ' For the product field, all values gathered above are discarded and replaced
                    ' by the name of each product from the framework.
                    If CType(e.FilterCondition.Field, Janus.Windows.GridEX.GridEXColumn).Tag.Name = "VWT_OPPORTUNITY_ASSOCIATED_DATA.PRODUCT" Then
                        values.Clear()
                        Dim xproducts As DataList = Me.HostFramework.Products.GetProducts(Nothing)
                        For Each xproduct As Product In xproducts
                            values.Add(New Janus.Windows.GridEX.GridEXValueListItem(xproduct.Name, xproduct.Name))
                        Next
                    End If
                End If
                ' Every tagged column is given a value list, even when it is empty. This happens
                ' when no picklist matched and no query or product rule applied.
                e.HasValueList = Janus.Windows.FilterEditor.TriState.True
                e.ValueList = values
                Cursor.Current = Cursors.Default
            Else

            End If
        Catch ex As Exception
            LogError.Write(ex, "FilterEditor1_FetchFieldValues")
        End Try
    End Sub


    ''' <summary>
    ''' Opens the filter panel on a search for one field and value, and it runs the grid's FindNow
    ''' before the panel is shown.
    ''' </summary>
    Public Sub FilterPanelOpenAndSet(ByVal FieldName As String, ByVal val As String)
        Try
            ' Both conditions and the filter-row cells are cleared before FindNow, so the search
            ' starts from an unfiltered grid. Exceptions here are logged.
            Me.usrGridExGeneric.GridEX.RootTable.FilterCondition = Nothing

            If FilterEditorJanus.FilterCondition IsNot Nothing Then
                FilterEditorJanus.FilterCondition.Clear()
            End If
            FilterClear()
            Me.usrGridExGeneric.FindNow(FieldName, val)

            FilterPanelUpdate(True)

        Catch ex As Exception
            LogError.Write(ex, "FilterPanelOpenAndSet")
        End Try
    End Sub

    ''' <summary>
    ''' Shows or hides the editor panel and decides which filter UI is active. The panel appears
    ''' only for groups, opportunities, contacts and companies. For every other table, both the
    ''' editor and the panel are hidden and nothing else runs.
    ''' </summary>
    Friend Sub FilterPanelUpdate(ByVal isVisible As Boolean)
        Try
            Select Case HostTableName
                Case ACTData.ACTTableName.Groups, _
                    ACTData.ACTTableName.Opportunities, _
                    ACTData.ACTTableName.Contacts, _
                    ACTData.ACTTableName.Companies
                Case Else
                    FilterEditorJanus.Visible = False
                    uiPanelFilter.Visible = False
                    Exit Sub
            End Select

            FilterEditorJanus.AllowNegateRootCondition = False

            ' A null SourceControl means the editor is not yet bound, either on first use or after
            ' FilterRow detached it. Only then are layouts loaded and the editor rebound.
            If FilterEditorJanus.SourceControl Is Nothing Then

                Dim userOR As String = String.Empty
                Dim userSR As String = String.Empty

                ' The layout file comes from the shared folder when preferences are shared,
                ' choosing the both-view or list-view file by splitter mode. Otherwise it comes
                ' from the entity's local folder and always uses the list-view file. userSR stays
                ' empty.
                If Me.Preferences.SharedPreferences Then
                    If SplitContainerGetViewMode() = Utilities.GallanexEnumorators.SplitterMode.BothListAndForm Then
                        userOR = Me.PreferencesEntity.PreferenceFolderShared & Me.CurrentGridExLayoutFileNameBothView
                    Else
                        userOR = Me.PreferencesEntity.PreferenceFolderShared & Me.CurrentGridExLayoutFileNameListView
                    End If
                Else
                    userOR = Me.Preferences.PreferenceFolderLocal(Me.EntityName) & Me.CurrentGridExLayoutFileNameListView

                End If


                Dim CustomFields As Boolean = False
                ' Custom fields are requested only on a mobile computer, and only when one of
                ' these four list views is the current view.
                If Gallanex.Common.Utilities.Computer.isMobile Then
                    Select Case Me.HostApplication.CurrentViewName
                        Case "Act.UI.IContactListView"
                            CustomFields = True
                        Case "Act.UI.ICompanyListView"
                            CustomFields = True
                        Case "Act.UI.IGroupListView"
                            CustomFields = True
                        Case "Act.UI.IOpportunityView"
                            CustomFields = True

                        Case Else
                            CustomFields = False
                    End Select
                End If

                GridExFunctions.GridExLoadLayouts(userOR, userSR, Me.usrGridExGeneric.GridEX, HostFramework, GetDataMembersColorRule(dsColorsRule), HostTableName, EntityManager, False, CustomFields)

                GridExFunctions.SetDefaultFilterEditor(FilterEditorJanus)

                FilterEditorJanus.SourceControl = Me.usrgridexGeneric.GridEX

                SetTheme()

                Dim bkpFilterCondition As New Janus.Windows.GridEX.GridEXFilterCondition()

                ' Before the mode is forced and the cells are cleared, each non-empty filter-row
                ' cell is copied into an And-joined condition that uses the column's current
                ' comparison.
                If Not Me.usrGridExGeneric.GridEX.FilterRow Is Nothing Then
                    For Each cell As GridEXCell In Me.usrGridExGeneric.GridEX.FilterRow.Cells
                        If Not cell.Value Is Nothing Then
                            bkpFilterCondition.AddCondition(Janus.Windows.GridEX.LogicalOperator.And, New Janus.Windows.GridEX.GridEXFilterCondition(cell.Column, cell.Column.FilterRowComparison, cell.Value))
                        End If
                    Next
                End If

                Try
                    Dim isFilterMode As Boolean = Me.usrGridExGeneric.GridEX.FilterMode <> Janus.Windows.GridEX.FilterMode.None
                    Dim isFilterVisible As Boolean = uiPanelFilter.Visible

                    ' When a filter mode is active, it is forced to Manual, and the row is cleared
                    ' and refilled from the copy. A value is put back only if its column still
                    ' exists in the loaded layout and is visible. Only the first value of each
                    ' condition is restored.
                    If isFilterMode Then
                        'Lets fix it!
                        Me.usrGridExGeneric.GridEX.FilterMode = Janus.Windows.GridEX.FilterMode.Manual

                        FilterClear()

                        'Lets put it back!
                        For Each oCondition As GridEXFilterCondition In bkpFilterCondition.Conditions
                            If Me.usrGridExGeneric.GridEX.RootTable.Columns.Contains(oCondition.Column.DataMember) Then
                                Me.usrGridExGeneric.GridEX.Row = -2
                                For Each oCells As GridEXCell In Me.usrGridExGeneric.GridEX.FilterRow.Cells
                                    If oCells.Column.DataMember = oCondition.Column.DataMember And oCells.Column.Visible = True Then
                                        Me.usrGridExGeneric.GridEX.SetValue(oCells.Column, oCondition.Value1)
                                    End If
                                Next
                            End If
                        Next
                        ' UpdateData pushes the restored cell values to the grid so that they take
                        ' effect.
                        Me.usrGridExGeneric.GridEX.UpdateData()
                    Else
                        If isFilterVisible Then
                            '1st time and we need to open it!
                            FilterOpenAndApply(userOR)
                        Else
                            If uiPanelFilter.Visible Then
                                Me.usrGridExGeneric.GridEX.FilterMode = Janus.Windows.GridEX.FilterMode.None
                            Else
                                Me.usrGridExGeneric.GridEX.FilterMode = Janus.Windows.GridEX.FilterMode.Manual
                            End If

                        End If
                    End If
                Catch ex As Exception

                End Try

            End If

            ' With this update mode, the filter row applies as soon as a cell value changes.
            Me.usrGridExGeneric.GridEX.FilterRowUpdateMode = Janus.Windows.GridEX.FilterRowUpdateMode.WhenValueChanges


            If Not isVisible Then
                FilterEditorJanus.Reload()
            End If

            ' The editor offers equality, ordering, begins-with, ends-with and contains operators,
            ' along with their negations. No other operators are offered.
            FilterEditorJanus.AvailableConditionOperators = AvailableConditionOperators.Equal + AvailableConditionOperators.NotEqual + AvailableConditionOperators.LessThan + AvailableConditionOperators.LessThanOrEqual + AvailableConditionOperators.GreaterThan + AvailableConditionOperators.GreaterThanOrEqual + AvailableConditionOperators.BeginsWith + AvailableConditionOperators.NotBeginsWith + AvailableConditionOperators.EndsWith + AvailableConditionOperators.NotEndsWith + AvailableConditionOperators.Contains + AvailableConditionOperators.NotContains

            If FilterEditorJanus.FilterCondition Is Nothing Then
                uiPanelFilter.Visible = isVisible 'filterEditorJanus filter is not set
            Else
                ' Hiding a panel that holds a condition clears it, except in the entity picker
                ' when the RememberLastFilter preference is "TRUE". Outside the picker, the list
                ' is also refreshed. With no parent form, nothing is cleared.
                If Not isVisible Then
                    If Not Me.ParentForm Is Nothing Then
                        If TypeOf Me.ParentForm Is frmEntityPicker Then
                            If Me.Preferences.GetValue("frmEntityPicker.RememberLastFilter") = "TRUE" Then
                            Else
                                Me.usrGridExGeneric.GridEX.RootTable.FilterCondition = Nothing
                                FilterEditorJanus.FilterCondition.Clear()
                                FilterClear()
                            End If
                        Else
                            FilterClear()
                            RefreshList()
                        End If
                    End If
                Else
                    isVisible = True
                End If
                uiPanelFilter.Visible = isVisible
            End If

            ' The panel and the filter row are kept exclusive. A visible panel sets the grid's
            ' mode to None, and otherwise the filter row is turned on.
            If isVisible Then
                If uiPanelFilter.Visible Then
                    Me.usrGridExGeneric.GridEX.FilterMode = Janus.Windows.GridEX.FilterMode.None
                Else
                    Me.usrGridExGeneric.GridEX.FilterMode = Janus.Windows.GridEX.FilterMode.Manual
                End If
            End If

            ' Edit types are set on the bound grid after every mode change above.
            SetGridExEditTypes(FilterEditorJanus.SourceControl)

        Catch ex As Exception
            LogError.Write(ex, "UpdateFilterPanelUI")
        End Try
    End Sub

    ''' <summary>
    ''' Lets callers outside the class set the filter-row mode, using the same path as the internal
    ''' toggle.
    ''' </summary>
    Public Sub ShowFilterRow(ByVal FilterMode As Janus.Windows.GridEX.FilterMode)
        FilterRowUpdateUI(FilterMode)
    End Sub

End Class
