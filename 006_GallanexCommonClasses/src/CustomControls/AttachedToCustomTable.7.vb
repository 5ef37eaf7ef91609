' Builds and runs the data side of a grid that lists custom-table child records attached to the
' current parent record. It composes SELECT or GROUP BY column lists from the grid's visible
' columns and a WHERE clause keyed on the parent's ID. It loads the child entity list filtered the
' same way, binds the grid to the first table of oDSsubItems, and writes column aggregates of that
' table back into fields of the parent record. The members share EntityBindingSource.Current,
' GridEX_CustomTables, oDSsubItems and ChildEntityManager, so oDSsubItems.Tables(0) must be filled
' before SetGridExDataBinding or RefreshMath runs.
Imports System
Imports Act.Framework
Imports Act.Framework.Contacts
Imports Act.Framework.Companies
Imports Act.Framework.Groups
Imports Gallanex.Common.Data.SQL
Imports Act.Framework.Sources
Imports System.Data.Common
Imports Janus.Windows.GridEX
Imports System.Data.OleDb
Imports Act.Framework.CustomEntities
Imports Act.Framework.MutableEntities
Imports Gallanex.Common.Utilities.LogError
Imports DevExpress.XtraEditors
Imports System.ComponentModel
Imports System.Windows.Forms
Imports Act.Framework.Database
Imports Act.Shared.Collections
Namespace CustomControls

#Region "AttachedToCustomTable"
    Partial Public Class AttachedToCustomTable ' usrAttachedToCustomTable
        Inherits usrAttachedToCustomTable

#Region "Properties"


#End Region 'Properties

        ''' <summary>
        ''' Returns a GROUP BY list when isGroupby is True, otherwise a SELECT list. Both open with
        ''' the entity's key and date columns, then add one entry per visible grid column. For a
        ''' non-parent entity named "Line Items" the SELECT opens "SELECT [LINE ITEMS].[LINEITEMSID]
        ''' AS [Line Items LINE ITEMSID], [LINE ITEMS].[ParentEntityID] as [LINE ITEMS
        ''' ParentEntityID], ...". Spaces are stripped only from the ID column name, never from the
        ''' table name.
        ''' </summary>
        Private ReadOnly Property GetSelectGroupbyStringfromGridExUnifiedv6(isGroupby As Boolean, lParentContact As Boolean, lParentCompany As Boolean, lParentGroup As Boolean, lParentOpportunities As Boolean) As String
            Get
                Dim sSQL As String = String.Empty
                Try
                    If isGroupby Then
                        If Gallanex.Common.Data.SQL.isParentACTEntity(EntityName.ToUpper()) Then
                            ' This test is case-sensitive against EntityName as stored.
                            ' PRODUCT_SERVICE is keyed on the opportunity ID plus
                            ' PRODUCTSERVICEID, without the underscore that the generic branch
                            ' would keep.
                            If EntityName = "PRODUCT_SERVICE" Then
                                sSQL = "GROUP BY [OPPORTUNITY].[OPPORTUNITYID], [PRODUCT_SERVICE].[PRODUCTSERVICEID], [" & EntityName.ToUpper() & "].[CREATE_DATE] , [" & EntityName.ToUpper() & "].[EDIT_DATE] "
                            Else
                                sSQL = "GROUP BY [" & EntityName.ToUpper() & "].[" & EntityName.Replace(" ", "").ToUpper() & "ID], [" & EntityName.ToUpper() & "].[CREATE_DATE] , [" & EntityName.ToUpper() & "].[EDIT_DATE] "
                            End If
                        Else
                            ' Child tables that are not host entities also group on ParentEntityID
                            ' and ParentEntityName. The GROUP BY therefore lists the same columns
                            ' as the SELECT built below.
                            sSQL = "GROUP BY [" & EntityName.ToUpper() & "].[" & EntityName.Replace(" ", "").ToUpper() & "ID] , [" & EntityName.ToUpper() & "].[ParentEntityID], [" & EntityName.ToUpper() & "].[ParentEntityName], [" & EntityName.ToUpper() & "].[CREATE_DATE] , [" & EntityName.ToUpper() & "].[EDIT_DATE] "
                        End If
                    Else
                        If Gallanex.Common.Data.SQL.isParentACTEntity(EntityName.ToUpper()) Then
                            If EntityName = "PRODUCT_SERVICE" Then
                                sSQL = "SELECT [OPPORTUNITY].[OPPORTUNITYID] AS [OPPORTUNITY OPPORTUNITYID], [PRODUCT_SERVICE].[PRODUCTSERVICEID] AS [PRODUCT_SERVICE PRODUCT_SERVICEID], [" & EntityName.ToUpper() & "].[CREATE_DATE] as [" & EntityName.ToUpper() & " CREATE_DATE], [" & EntityName.ToUpper() & "].[EDIT_DATE] as [" & EntityName.ToUpper() & " EDIT_DATE] "
                            Else
                                sSQL = "SELECT [" & EntityName.ToUpper() & "].[" & EntityName.Replace(" ", "").ToUpper() & "ID] AS [" & EntityName & " " & EntityName.ToUpper() & "ID], [" & EntityName.ToUpper() & "].[CREATE_DATE] as [" & EntityName.ToUpper() & " CREATE_DATE], [" & EntityName.ToUpper() & "].[EDIT_DATE] as [" & EntityName.ToUpper() & " EDIT_DATE] "
                            End If
                        Else
                            sSQL = "SELECT [" & EntityName.ToUpper() & "].[" & EntityName.Replace(" ", "").ToUpper() & "ID] AS [" & EntityName & " " & EntityName.ToUpper() & "ID], [" & EntityName.ToUpper() & "].[ParentEntityID] as [" & EntityName.ToUpper() & " ParentEntityID], [" & EntityName.ToUpper() & "].[ParentEntityName] as [" & EntityName.ToUpper() & " ParentEntityName], [" & EntityName.ToUpper() & "].[CREATE_DATE] as [" & EntityName.ToUpper() & " CREATE_DATE], [" & EntityName.ToUpper() & "].[EDIT_DATE] as [" & EntityName.ToUpper() & " EDIT_DATE] "
                        End If
                    End If

                    ' Columns are walked by display position, so the order of the added SQL
                    ' columns follows the order the user sees in the grid.
                    Dim oColumn As GridEXColumn
                    Dim i As Integer = 0
                    For i = 0 To GridEX_CustomTables.RootTable.Columns.Count - 1
                        oColumn = GridEX_CustomTables.RootTable.Columns.GetColumnInPosition(i)
                        If oColumn.Visible Then
                            ' For activity and contact-to-contact host tables no grid columns are
                            ' added, and the result holds only the key and date columns.
                            Select Case HostTableName
                                Case ACTData.ACTTableName.TBL_ACTIVITY
                                Case ACTData.ACTTableName.TBL_CONTACT_CONTACT
                                Case Else
                                    ' With a non-contact parent, any column whose data member
                                    ' starts with "CONTACT " is dropped from both the SELECT and
                                    ' the GROUP BY. This keeps the two lists matched.
                                    If oColumn.DataMember.ToUpper().StartsWith("CONTACT ") And Not lParentContact Then
                                        ' contact columns are left out when the parent is not a contact
                                    Else
                                        ' An empty result means the data member could not be
                                        ' mapped to a field, and the column is skipped.
                                        Dim sField As String = Gallanex.Common.Data.SQL.ConvertDataMemberForOLEDB2Child(HostTableName, EntityName, oColumn.DataMember, oColumn.Tag, False, ChildEntityManager)
                                        If sField <> String.Empty Then
                                            Dim sColumnSQL As String = sField & " AS [" & oColumn.DataMember & "]"
                                            ' The three contact-list columns all map to the same
                                            ' [CONTACT].[CONTACT] expression. The duplicate check
                                            ' below then sees them as one column and adds it at
                                            ' most once.
                                            If oColumn.DataMember = "CONTACT Contacts - All" Or oColumn.DataMember = "CONTACT Contacts - No Users" Or oColumn.DataMember = "CONTACT Contacts - User Only" Then
                                                If isGroupby Then
                                                    sColumnSQL = "[CONTACT].[CONTACT] "
                                                Else
                                                    sColumnSQL = "[CONTACT].[CONTACT] AS [CONTACT CONTACT]"
                                                End If
                                            End If
                                            ' The check is case-insensitive substring matching
                                            ' against everything built so far. A column whose text
                                            ' already appears is not added again.
                                            If Not sSQL.ToUpper().Contains(sColumnSQL.ToUpper()) Then
                                                If isGroupby Then
                                                    sSQL = sSQL & ", " & sField & " "
                                                Else
                                                    sSQL = sSQL & ", " & sField & " AS [" & oColumn.DataMember & "]"
                                                End If
                                            End If
                                        End If
                                    End If
                            End Select
                        End If
                    Next
                    ' When an exception occurs, it is logged and the partially built text reached
                    ' so far is returned below.
                    Return sSQL
                Catch ex As Exception
                    Gallanex.Common.Utilities.LogError.Write(ex, "SQLSelectGroupByStringfromGridExUNified")
                End Try
                Return sSQL
            End Get
        End Property

        ''' <summary>
        ''' Joins a parent-ID filter with an optional extra condition. With current ID abc and extra
        ''' condition "x=1" the result is "WHERE &lt;entity&gt;.ParentEntityID = 'abc' AND x=1".
        ''' </summary>
        Private ReadOnly Property SQLWhereStringfromUI(WhereStringForOneRecord As String) As String
            Get
                Try
                    ' With no current parent record the result is empty, so the query carries no
                    ' WHERE clause.
                    If EntityBindingSource.Current Is Nothing Then Return ""
                    Dim sWhere As String = String.Empty
                    ' Single quotes in the ID are doubled so that the value stays one quoted
                    ' string literal.
                    sWhere = ChildEntityManager.ManagedEntity.Name & ".ParentEntityID = '" & EntityBindingSource.Current.ID.ToString().Replace("'", "''") & "'"
                    If sWhere = String.Empty And WhereStringForOneRecord = String.Empty Then Return String.Empty
                    If sWhere <> String.Empty And WhereStringForOneRecord = String.Empty Then Return "WHERE " & sWhere
                    If sWhere = String.Empty And WhereStringForOneRecord <> String.Empty Then Return "WHERE " & WhereStringForOneRecord
                    ' An extra condition that already begins with "AND " (case-insensitive, after
                    ' trimming) is appended without a second AND.
                    If sWhere <> String.Empty And WhereStringForOneRecord <> String.Empty Then Return "WHERE " + sWhere + IIf(WhereStringForOneRecord.ToUpper().Trim().StartsWith("AND "), "", " AND ") + WhereStringForOneRecord
                Catch ex As Exception
                    Gallanex.Common.Utilities.LogError.Write(ex, "SQLWhereStringfromUI")
                End Try
                Return String.Empty
            End Get
        End Property

        ''' <summary>
        ''' Loads the child entities of the current parent record, sorted as the grid is sorted. The
        ''' single filter is ParentEntityID equal to the parent's ID.
        ''' </summary>
        Public Sub GetEntityList()
            ' With no binding source or no current record the method returns early, and
            ' ChildEntityList and ChildEntityBindingSource keep whatever they held before.
            Try
                If EntityBindingSource Is Nothing Then Return
                If EntityBindingSource.Current Is Nothing Then Return
                Dim oSortCriteria As SortCriteria() = CustomSubEntity.GetSortCriteriaFromGridEx(GridEX_CustomTables, ChildEntityManager)
                Dim oFilterCriteria(0) As IFilterCriteria
                oFilterCriteria(0) = CustomSubEntity.FilterCriteria(ChildEntityManager, "ParentEntityID", ComparisonFilterCriteria.Operation.Equal, EntityBindingSource.Current.ID.ToString())
                ChildEntityList = CustomSubEntity.GetEntityList(ChildEntityManager, oSortCriteria, oFilterCriteria)
                ' A new BindingSource is created on each call, so any handlers attached to the
                ' previous one do not follow the new list.
                ChildEntityBindingSource = New BindingSource()
                ChildEntityBindingSource.DataSource = ChildEntityList
            Catch ex As Exception
                Gallanex.Common.Utilities.LogError.Write(ex, "AttachedToCustomTable:GetEntityList")
            End Try
        End Sub

        ''' <summary>
        ''' Binds the grid to oDSsubItems.Tables(0). That table must already be filled, because it
        ''' is what the grid displays and what RefreshMath aggregates.
        ''' </summary>
        Public Sub SetGridExDataBinding()
            Try
                ' Called from a non-UI thread, the method queues itself on the control's thread
                ' with BeginInvoke and returns before the binding is done.
                If GridEX_CustomTables.InvokeRequired Then
                    Me.BeginInvoke(New SetDataBindingCallback(AddressOf SetGridExDataBinding))
                Else
                    GridEX_CustomTables.BoundMode = BoundMode.Bound
                    For Each oColumn As GridEXColumn In GridEX_CustomTables.RootTable.Columns
                        oColumn.BoundMode = ColumnBoundMode.Bound
                        ' Char and string columns sort and compare by their displayed text.
                        If oColumn.DataTypeCode = TypeCode.Char Or oColumn.DataTypeCode = TypeCode.String Then oColumn.CompareTarget = ColumnCompareTarget.Text
                    Next
                    GridEX_CustomTables.SetDataBinding(oDSsubItems.Tables(0), "")
                    ' The row position is set before the refresh and refetch, and the grid is
                    ' scrolled to it afterwards.
                    GridEX_CustomTables.Row = -3
                    GridEX_CustomTables.Refresh()
                    GridEX_CustomTables.Refetch()
                    GridEX_CustomTables.EnsureVisible()
                    ' For grids with more than 100 rows, the position is moved to row 0 after
                    ' EnsureVisible.
                    If GridEX_CustomTables.RowCount > 100 Then GridEX_CustomTables.Row = 0
                End If
            Catch ex As Exception
                Gallanex.Common.Utilities.LogError.Write(ex, "SetGridExDataBinding")
            End Try
        End Sub

        ''' <summary>
        ''' Writes grid column aggregates into fields of the current parent record. A column takes
        ''' part only if its header tooltip holds a bracketed field alias, the parent form's entity
        ''' has a field with that alias, and that field is writable.
        ''' </summary>
        Private Sub RefreshMath()
            Dim bChanged As Boolean
            Try
                If ChildEntityManager Is Nothing Then Return
                If EntityManager Is Nothing Then Return
                If EntityBindingSource.Current Is Nothing Then Return
                ' The parent form supplies the entity name and the recalculation, so nothing is
                ' done before the control is placed on a form.
                If Me.ParentForm Is Nothing Then Return
                bChanged = False
                For Each oColumn As GridEXColumn In GridEX_CustomTables.RootTable.Columns
                    If oColumn.HeaderToolTip IsNot Nothing Then
                        If oColumn.HeaderToolTip <> String.Empty Then
                            Dim sAlias As String = String.Empty
                            Dim oFieldDescriptor As CustomEntityFieldDescriptor
                            Dim oManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
                            Dim sEntityName As String
                            Try
                                ' The alias is the text between the first "[" and the first "]",
                                ' so a tooltip "Sum of [Total]" gives "Total". If the tooltip has
                                ' no "]", the length is negative and Substring throws. That
                                ' exception is swallowed and the alias stays empty.
                                sAlias = oColumn.HeaderToolTip.Substring(oColumn.HeaderToolTip.IndexOf("[") + 1, oColumn.HeaderToolTip.IndexOf("]") - (oColumn.HeaderToolTip.IndexOf("[") + 1))
                            Catch exAlias As Exception
                            End Try
                            oManager = Nothing
                            sEntityName = String.Empty
                            If TypeOf Me.ParentForm Is frmSubEntityItemEditGallanex Then
                                sEntityName = CType(Me.ParentForm, frmSubEntityItemEditGallanex).EntityName
                            Else
                                ' Any other parent form is used late-bound, so it must expose an
                                ' EntityName member. If it does not, the exception ends the whole
                                ' pass through the outer handler.
                                sEntityName = CStr(CObj(Me.ParentForm).EntityName)
                            End If
                            If sEntityName <> String.Empty Then
                                oManager = CustomSubEntity.GetEntityManager(HostFramework, sEntityName)
                                oFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(sAlias, oManager)
                                If oFieldDescriptor IsNot Nothing Then
                                    If Not oFieldDescriptor.IsReadOnly Then
                                        Dim nValue As Decimal = 0
                                        ' Each aggregate runs DataTable.Compute over every row of
                                        ' the bound table with no filter. A DBNull result, as from
                                        ' an empty table, becomes 0. For rows 10, 20 and 5, Sum
                                        ' gives 35 and Average gives about 11.67. Count and
                                        ' ValueCount both use COUNT.
                                        Select Case oColumn.AggregateFunction
                                            Case AggregateFunction.Average
                                                If oDSsubItems.Tables(0).Compute("AVG([" & oColumn.DataMember & "])", "") Is DBNull.Value Then
                                                    nValue = 0
                                                Else
                                                    nValue = CDec(oDSsubItems.Tables(0).Compute("AVG([" & oColumn.DataMember & "])", ""))
                                                End If
                                            Case AggregateFunction.Count
                                                If oDSsubItems.Tables(0).Compute("COUNT([" & oColumn.DataMember & "])", "") Is DBNull.Value Then
                                                    nValue = 0
                                                Else
                                                    nValue = CDec(oDSsubItems.Tables(0).Compute("COUNT([" & oColumn.DataMember & "])", ""))
                                                End If
                                            Case AggregateFunction.Max
                                                If oDSsubItems.Tables(0).Compute("MAX([" & oColumn.DataMember & "])", "") Is DBNull.Value Then
                                                    nValue = 0
                                                Else
                                                    nValue = CDec(oDSsubItems.Tables(0).Compute("MAX([" & oColumn.DataMember & "])", ""))
                                                End If
                                            Case AggregateFunction.Min
                                                If oDSsubItems.Tables(0).Compute("MIN([" & oColumn.DataMember & "])", "") Is DBNull.Value Then
                                                    nValue = 0
                                                Else
                                                    nValue = CDec(oDSsubItems.Tables(0).Compute("MIN([" & oColumn.DataMember & "])", ""))
                                                End If
                                            Case AggregateFunction.None
                                                nValue = 0
                                            Case AggregateFunction.StdDeviation
                                                If oDSsubItems.Tables(0).Compute("StDev([" & oColumn.DataMember & "])", "") Is DBNull.Value Then
                                                    nValue = 0
                                                Else
                                                    nValue = CDec(oDSsubItems.Tables(0).Compute("StDev([" & oColumn.DataMember & "])", ""))
                                                End If
                                            Case AggregateFunction.Sum
                                                If oDSsubItems.Tables(0).Compute("Sum([" & oColumn.DataMember & "])", "") Is DBNull.Value Then
                                                    nValue = 0
                                                Else
                                                    nValue = CDec(oDSsubItems.Tables(0).Compute("Sum([" & oColumn.DataMember & "])", ""))
                                                End If
                                            Case AggregateFunction.ValueCount
                                                If oDSsubItems.Tables(0).Compute("COUNT([" & oColumn.DataMember & "])", "") Is DBNull.Value Then
                                                    nValue = 0
                                                Else
                                                    nValue = CDec(oDSsubItems.Tables(0).Compute("COUNT([" & oColumn.DataMember & "])", ""))
                                                End If
                                        End Select
                                        ' The field is written only when its current value differs
                                        ' from the new one, and bChanged records whether anything
                                        ' was written. Codes 8 and 9 store the decimal unchanged.
                                        Select Case oFieldDescriptor.ACTFieldType
                                            Case CType(8, FieldDataType)
                                                If oFieldDescriptor.GetValue(EntityBindingSource.Current) <> nValue Then
                                                    oFieldDescriptor.SetValue(EntityBindingSource.Current, nValue)
                                                    bChanged = True
                                                End If
                                            Case CType(9, FieldDataType)
                                                If oFieldDescriptor.GetValue(EntityBindingSource.Current) <> nValue Then
                                                    oFieldDescriptor.SetValue(EntityBindingSource.Current, nValue)
                                                    bChanged = True
                                                End If
                                            Case CType(7, FieldDataType)
                                                ' Convert.ToInt32 rounds half to even, so 2.5 is
                                                ' stored as 2 and 3.5 as 4.
                                                If oFieldDescriptor.GetValue(EntityBindingSource.Current) <> Convert.ToInt32(nValue) Then
                                                    oFieldDescriptor.SetValue(EntityBindingSource.Current, Convert.ToInt32(nValue))
                                                    bChanged = True
                                                End If
                                            Case Else
                                                Try
                                                    ' Other field types receive the value as text in the
                                                    ' column's FormatString. A format that throws falls
                                                    ' back to plain ToString, so 1234.5 is stored as
                                                    ' "1234.5".
                                                    If oFieldDescriptor.GetValue(EntityBindingSource.Current) <> nValue.ToString(oColumn.FormatString) Then
                                                        oFieldDescriptor.SetValue(EntityBindingSource.Current, nValue.ToString(oColumn.FormatString))
                                                        bChanged = True
                                                    End If
                                                Catch exFormat As Exception
                                                    If oFieldDescriptor.GetValue(EntityBindingSource.Current) <> nValue.ToString() Then
                                                        oFieldDescriptor.SetValue(EntityBindingSource.Current, nValue.ToString())
                                                        bChanged = True
                                                    End If
                                                End Try
                                        End Select
                                    End If
                                End If
                            End If
                        End If
                    End If
                Next
                ' The handler is removed before ResetCurrentItem, so the CurrentItemChanged raised
                ' by the reset does not reach EntityChanged.
                If bChanged Then
                    RemoveHandler EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                    EntityBindingSource.ResetCurrentItem()
                    ' Removing each handler before adding it again leaves exactly one subscription
                    ' for each, however many times this block has run.
                    RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                    RemoveHandler frmSubEntityItemEditGallanex.frmSubEntityItemEditGallanexClose, AddressOf frmSubEntityItemEditGallanexClose
                    RemoveHandler frmSubEntityItemEditGallanex.frmSubEntityItemEditGallanexOpen, AddressOf frmSubEntityItemEditGallanexOpen
                    AddHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                    AddHandler frmSubEntityItemEditGallanex.frmSubEntityItemEditGallanexClose, AddressOf frmSubEntityItemEditGallanexClose
                    AddHandler frmSubEntityItemEditGallanex.frmSubEntityItemEditGallanexOpen, AddressOf frmSubEntityItemEditGallanexOpen
                    ' After the field values change, the parent form recalculates its own math
                    ' functions from them.
                    If TypeOf Me.ParentForm Is frmSubEntityItemEditGallanex Then
                        CType(Me.ParentForm, frmSubEntityItemEditGallanex).CalculateMathFunctions(frmSubEntityItemEditGallanex.MathMode.All)
                    Else
                        CObj(Me.ParentForm).CalculateMathFunctions()
                    End If
                End If
            Catch ex As Exception
                Gallanex.Common.Utilities.LogError.Write(ex, "RefreshMath")
            End Try
        End Sub

        ''' <summary>
        ''' The descriptor for the contact full-name field is looked up once and cached. If the
        ''' lookup returns Nothing, it is retried on every Get, and setting Nothing forces a fresh
        ''' lookup.
        ''' </summary>
        Private Property vContactNameFieldDescriptor As ContactFieldDescriptor
            Get
                If _vContactNameFieldDescriptor Is Nothing Then _vContactNameFieldDescriptor = Contacts.GetContactFieldDescriptorByANY("TBL_CONTACT.FULLNAME", HostFramework)
                Return _vContactNameFieldDescriptor
            End Get
            Set(value As ContactFieldDescriptor)
                _vContactNameFieldDescriptor = value
            End Set
        End Property

        ''' <summary>
        ''' Cached descriptor for the company name field, following the same lookup-once rule as the
        ''' contact descriptor.
        ''' </summary>
        Private Property vCompanyNameFieldDescriptor As CompanyFieldDescriptor
            Get
                If _vCompanyNameFieldDescriptor Is Nothing Then _vCompanyNameFieldDescriptor = Companies.GetCompanyFieldDescriptorByANY("TBL_COMPANY.COMPANY", HostFramework)
                Return _vCompanyNameFieldDescriptor
            End Get
            Set(value As CompanyFieldDescriptor)
                _vCompanyNameFieldDescriptor = value
            End Set
        End Property

        ''' <summary>
        ''' Cached descriptor for the group name field, following the same lookup-once rule.
        ''' </summary>
        Private Property vGroupNameFieldDescriptor As GroupFieldDescriptor
            Get
                If _vGroupNameFieldDescriptor Is Nothing Then _vGroupNameFieldDescriptor = Groups.GetGroupFieldDescriptorByANY("TBL_GROUP.NAME", HostFramework)
                Return _vGroupNameFieldDescriptor
            End Get
            Set(value As GroupFieldDescriptor)
                _vGroupNameFieldDescriptor = value
            End Set
        End Property

        Private Property vOpportunityNameFieldDescriptor As MutableEntityFieldDescriptor
            Get
                ' The opportunity name field is first looked up by its table-qualified key. Only
                ' if that returns Nothing is the "OPPORTUNITY NAME" key tried.
                If _vOpportunityNameFieldDescriptor Is Nothing Then _vOpportunityNameFieldDescriptor = Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, "TBL_OPPORTUNITY.NAME")
                If _vOpportunityNameFieldDescriptor Is Nothing Then _vOpportunityNameFieldDescriptor = Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, "OPPORTUNITY NAME")
                Return _vOpportunityNameFieldDescriptor
            End Get
            Set(value As MutableEntityFieldDescriptor)
                _vOpportunityNameFieldDescriptor = value
            End Set
        End Property

    End Class ' AttachedToCustomTable

#End Region 'AttachedToCustomTable

End Namespace
