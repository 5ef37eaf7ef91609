' Builds the column list of a SQL SELECT, or the matching GROUP BY expression list, for the
' generic view control from every field that its grid, chart and pivot child controls need. One
' read-only property assembles the string in fixed stages: key columns and a date column chosen by
' the host table, then the host application's current sort fields, then chart argument, filter,
' value and summary fields, then pivot fields, then visible grid columns. Each stage turns a
' "TABLE field" style data member into a bracketed table.column expression through
' Data.SQL.ConvertDataMemberForOLEDB2. Most stages append an item only when its upper-cased text
' is not already in the string. The single isGroupby flag steers every stage, so one call yields
' either aliased select items or bare grouping expressions.
Imports Act.Framework.Base
Imports Act.Framework.Companies
Imports Act.Framework.Contacts
Imports Act.Framework.Groups
Imports Act.Framework.Lookups
Imports Act.Framework.MutableEntities
Imports Act.Framework.Opportunities
Imports Act.Shared.Collections
Imports DevExpress.XtraCharts
Imports DevExpress.XtraPivotGrid
Imports Janus.Windows.GridEX
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities

Partial Public Class usrViewGeneric
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Returns a comma-separated column list. When isGroupby is True each item is a bare expression
    ''' followed by a space, and when False each carries an AS alias equal to the data member that
    ''' the grid, chart or pivot binds to. CurrentHostTableName only decides the default
    ''' JoinTableName; the column stages switch on the HostTableName member. The string is rebuilt
    ''' from the child controls' current state on every Get, so showing, hiding or reordering
    ''' columns changes the result.
    ''' </summary>
    Private ReadOnly Property GetSelectGroupbyStringfromGridEx(CurrentHostTableName As ACTData.ACTTableName, JoinTableName As String, isGroupby As Boolean) As String
        Get
            ' Starts empty and grows by concatenation. It is also what the final Return hands back
            ' if a stage throws part way through.
            Dim strSQL As String = String.Empty

            ' An empty JoinTableName is filled with the table's own name, so the grid stage can
            ' recognise host-table columns by the prefix "TABLE ". NONE and CUSTOMTABLE assign
            ' nothing and leave it empty, so that prefix test becomes a check for a leading space
            ' and columns are matched by the EntityName prefix or expression instead.
            If JoinTableName = String.Empty Then
                Select Case CurrentHostTableName
                    Case ACTData.ACTTableName.NONE
                    Case ACTData.ACTTableName.ACTIVITY
                        JoinTableName = "ACTIVITY"
                    Case ACTData.ACTTableName.ASSOCIATIONS
                        JoinTableName = "ASSOCIATIONS"
                    Case ACTData.ACTTableName.ATTACHMENT
                        JoinTableName = "ATTACHMENT"
                    Case ACTData.ACTTableName.COMPANY
                        JoinTableName = "COMPANY"
                    Case ACTData.ACTTableName.CONTACT
                        JoinTableName = "CONTACT"
                    Case ACTData.ACTTableName.CONTACT_CONTACT
                        JoinTableName = "CONTACT_CONTACT"
                    Case ACTData.ACTTableName.CUSTOMTABLE
                    Case ACTData.ACTTableName.GROUP
                        JoinTableName = "GROUP"
                    Case ACTData.ACTTableName.HISTORY
                        JoinTableName = "HISTORY"
                    Case ACTData.ACTTableName.NOTE
                        JoinTableName = "NOTE"
                    Case ACTData.ACTTableName.OPPORTUNITY
                        JoinTableName = "OPPORTUNITY"
                    Case ACTData.ACTTableName.OPPORTUNITY_PRODUCTSERVICE
                        JoinTableName = "OPPORTUNITY_PRODUCTSERVICE"
                End Select
            End If

            ' Any exception outside the chart summary block lands in the outer Catch, which logs
            ' it and lets the property return the columns appended so far. One example is an
            ' InvalidCastException from a sort criterion whose Property is not the expected
            ' descriptor type.
            Try
                ' First stage: the key columns of the host record. Most branches derive the key
                ' from EntityName by upper-casing it and removing spaces for the column name,
                ' while the table qualifier keeps its spaces; EntityName "Sales Order" gives
                ' [SALES ORDER].[SALESORDERID]. The later stages then append after these items
                ' with a leading comma.
                Select Case HostTableName
                    Case ACTData.ACTTableName.CONTACT_CONTACT
                        If isGroupby Then
                            ' Contact-to-contact rows are keyed by CONTACTID1 whatever EntityName
                            ' holds.
                            strSQL = "SELECT [CONTACT_CONTACT].[CONTACTID1] "
                        Else
                            strSQL = "SELECT [CONTACT_CONTACT].[CONTACTID1] AS [CONTACT_CONTACT CONTACT_CONTACTID] "
                        End If
                    Case ACTData.ACTTableName.CUSTOMTABLE
                        If isGroupby Then
                            ' Custom tables also carry ParentEntityID and ParentEntityName next to
                            ' their key.
                            strSQL = "SELECT [" & EntityName.ToUpper() & "].[" & EntityName.Replace(" ", "").ToUpper() & "ID] , [" & EntityName.ToUpper() & "].[ParentEntityID], [" & EntityName.ToUpper() & "].[ParentEntityName] "
                        Else
                            ' The select alias is EntityName as given, a space, and the
                            ' upper-cased name plus ID. "Sales Order" is aliased [Sales Order
                            ' SALES ORDERID], while the column itself is [SALESORDERID].
                            strSQL = "SELECT [" & EntityName.ToUpper() & "].[" & EntityName.Replace(" ", "").ToUpper() & "ID] AS [" & EntityName & " " & EntityName.ToUpper() & "ID], [" & EntityName.ToUpper() & "].[ParentEntityID] as [" & EntityName.ToUpper() & " ParentEntityID], [" & EntityName.ToUpper() & "].[ParentEntityName] as [" & EntityName.ToUpper() & " ParentEntityName]"
                        End If
                    Case ACTData.ACTTableName.ACTIVITY
                        If isGroupby Then
                            strSQL = " [" & EntityName.ToUpper() & "].[" & EntityName.Replace(" ", "").ToUpper() & "ID] "
                        Else
                            strSQL = " [" & EntityName.ToUpper() & "].[" & EntityName.Replace(" ", "").ToUpper() & "ID] AS [" & EntityName & " " & EntityName.ToUpper() & "ID] "
                        End If
                    Case ACTData.ACTTableName.COMPANY
                        If isGroupby Then
                            ' Companies also select the parent key, built as PARENT plus the
                            ' squeezed upper-case name; EntityName "Company" gives
                            ' [COMPANY].[PARENTCOMPANYID].
                            strSQL = "SELECT [" & EntityName.ToUpper() & "].[" & EntityName.Replace(" ", "").ToUpper() & "ID], [" & EntityName.ToUpper() & "].[PARENT" & EntityName.Replace(" ", "").ToUpper() & "ID] "
                        Else
                            strSQL = "SELECT [" & EntityName.ToUpper() & "].[" & EntityName.Replace(" ", "").ToUpper() & "ID] AS [" & EntityName & " " & EntityName.ToUpper() & "ID], [" & EntityName.ToUpper() & "].[PARENT" & EntityName.Replace(" ", "").ToUpper() & "ID] AS [" & EntityName & " PARENT" & EntityName.ToUpper() & "ID]"
                        End If
                    Case ACTData.ACTTableName.OPPORTUNITY
                        If isGroupby Then
                            strSQL = "SELECT [" & EntityName.ToUpper() & "].[" & EntityName.Replace(" ", "").ToUpper() & "ID]"
                        Else
                            strSQL = "SELECT [" & EntityName.ToUpper() & "].[" & EntityName.Replace(" ", "").ToUpper() & "ID] AS [" & EntityName & " " & EntityName.ToUpper() & "ID]"
                        End If
                    Case ACTData.ACTTableName.OPPORTUNITY_PRODUCTSERVICE
                        If isGroupby Then
                            ' Product/service rows use the fixed PRODUCTSERVICEID column rather
                            ' than a key derived from EntityName.
                            strSQL = "SELECT [" & EntityName.ToUpper() & "].[PRODUCTSERVICEID]"
                        Else
                            strSQL = "SELECT [" & EntityName.ToUpper() & "].[PRODUCTSERVICEID] AS [" & EntityName & " PRODUCTSERVICEID]"
                        End If
                    Case ACTData.ACTTableName.CONTACT
                        If isGroupby Then
                            ' Contacts use fixed CONTACT qualifiers and ignore EntityName.
                            strSQL = "SELECT [CONTACT].[CONTACTID]"
                        Else
                            strSQL = "SELECT [CONTACT].[CONTACTID] AS [CONTACT CONTACTID]"
                        End If
                    Case Else
                        If isGroupby Then
                            ' Every host table not listed above, including GROUP, HISTORY and
                            ' NOTE, gets the derived key plus RECORD_MANAGER.
                            strSQL = "SELECT [" & EntityName.ToUpper() & "].[" & EntityName.Replace(" ", "").ToUpper() & "ID], [" & EntityName.ToUpper() & "].[RECORD_MANAGER] "
                        Else
                            strSQL = "SELECT [" & EntityName.ToUpper() & "].[" & EntityName.Replace(" ", "").ToUpper() & "ID] AS [" & EntityName & " " & EntityName.ToUpper() & "ID], [" & EntityName.ToUpper() & "].[RECORD_MANAGER] AS [" & EntityName & " RECORD_MANAGER] "
                        End If
                End Select

                ' Second stage: one date column per host table, appended without a duplicate
                ' check. ACTIVITY and OPPORTUNITY_PRODUCTSERVICE add none, HISTORY adds
                ' START_DATE_TIME and OPPORTUNITY adds ACTUAL_CLOSE_DATE. The rest, CUSTOMTABLE
                ' included, add CREATE_DATE. The select alias uses the upper-cased entity name,
                ' e.g. [NOTE CREATE_DATE].
                Select Case HostTableName
                    Case ACTData.ACTTableName.ACTIVITY
                    Case ACTData.ACTTableName.COMPANY
                        If isGroupby Then
                            strSQL = strSQL & ",  [" & EntityName.ToUpper() & "].[CREATE_DATE] "
                        Else
                            strSQL = strSQL & ",  [" & EntityName.ToUpper() & "].[CREATE_DATE] AS [" & EntityName.ToUpper() & " CREATE_DATE] "
                        End If
                    Case ACTData.ACTTableName.CONTACT
                        If isGroupby Then
                            strSQL = strSQL & ",  [" & EntityName.ToUpper() & "].[CREATE_DATE] "
                        Else
                            strSQL = strSQL & ",  [" & EntityName.ToUpper() & "].[CREATE_DATE] AS [" & EntityName.ToUpper() & " CREATE_DATE] "
                        End If
                    Case ACTData.ACTTableName.GROUP
                        If isGroupby Then
                            strSQL = strSQL & ",  [" & EntityName.ToUpper() & "].[CREATE_DATE] "
                        Else
                            strSQL = strSQL & ",  [" & EntityName.ToUpper() & "].[CREATE_DATE] AS [" & EntityName.ToUpper() & " CREATE_DATE] "
                        End If
                    Case ACTData.ACTTableName.HISTORY
                        If isGroupby Then
                            strSQL = strSQL & ",  [" & EntityName.ToUpper() & "].[START_DATE_TIME] "
                        Else
                            strSQL = strSQL & ",  [" & EntityName.ToUpper() & "].[START_DATE_TIME] AS [" & EntityName.ToUpper() & " START_DATE_TIME] "
                        End If
                    Case ACTData.ACTTableName.NOTE
                        If isGroupby Then
                            strSQL = strSQL & ",  [" & EntityName.ToUpper() & "].[CREATE_DATE] "
                        Else
                            strSQL = strSQL & ",  [" & EntityName.ToUpper() & "].[CREATE_DATE] AS [" & EntityName.ToUpper() & " CREATE_DATE] "
                        End If
                    Case ACTData.ACTTableName.OPPORTUNITY
                        If isGroupby Then
                            strSQL = strSQL & ",  [" & EntityName.ToUpper() & "].[ACTUAL_CLOSE_DATE] "
                        Else
                            strSQL = strSQL & ",  [" & EntityName.ToUpper() & "].[ACTUAL_CLOSE_DATE] AS [" & EntityName.ToUpper() & " ACTUAL_CLOSE_DATE] "
                        End If
                    Case ACTData.ACTTableName.OPPORTUNITY_PRODUCTSERVICE
                    Case Else
                        If isGroupby Then
                            strSQL = strSQL & ",  [" & EntityName.ToUpper() & "].[CREATE_DATE] "
                        Else
                            strSQL = strSQL & ",  [" & EntityName.ToUpper() & "].[CREATE_DATE] AS [" & EntityName.ToUpper() & " CREATE_DATE] "
                        End If
                End Select

                ' Third stage, only when hosted inside ACT: the fields that the current ACT list
                ' is sorted by are added. A missing list or missing sort criteria skips the stage.
                ' Contact criteria are used as they come, while company, group and opportunity
                ' criteria are kept only when the descriptor's TableName matches the host table,
                ' which leaves out sorts on related-table fields.
                If HostApplicationType = GallanexEnumorators.HostApplicationType.ACT Then
                    Select Case HostTableName
                        Case ACTData.ACTTableName.CONTACT
                            If HostApplication.ApplicationState.CurrentContactList Is Nothing Then
                            Else
                                If HostApplication.ApplicationState.CurrentContactList.SortCriteria IsNot Nothing Then
                                    For Each criteria As SortCriteria In HostApplication.ApplicationState.CurrentContactList.SortCriteria
                                        Dim strAlias As String = String.Empty
                                        ' The alias is the descriptor's Alias when set and its
                                        ' DisplayName otherwise. Prefixed with "CONTACT ", it
                                        ' serves both as the data member handed to the conversion
                                        ' and as the select alias.
                                        If CType(criteria.Property, ContactFieldDescriptor).Alias Is Nothing Then
                                            strAlias = CType(criteria.Property, ContactFieldDescriptor).DisplayName
                                        Else
                                            strAlias = CType(criteria.Property, ContactFieldDescriptor).Alias
                                        End If
                                        Dim strField As String = String.Empty
                                        ' Sort fields are converted against the real host table
                                        ' and their own descriptor. Chart and pivot fields below
                                        ' use CUSTOMTABLE and no descriptor instead.
                                        Dim strFieldExpr As String = Data.SQL.ConvertDataMemberForOLEDB2(HostTableName, EntityName, "CONTACT " & strAlias, CType(criteria.Property, ContactFieldDescriptor), False, EntityManager)
                                        If isGroupby Then
                                            strField = strFieldExpr & " "
                                        Else
                                            strField = strFieldExpr & " AS [CONTACT " & strAlias & "]"
                                        End If
                                        ' An empty conversion result means the field could not be
                                        ' mapped, and nothing is added. The duplicate test is a
                                        ' case-insensitive substring search over the whole string,
                                        ' alias included, so identical text already present
                                        ' anywhere suppresses the item. In group-by mode the
                                        ' trailing space is part of the searched text.
                                        If strFieldExpr <> String.Empty Then
                                            If Not strSQL.ToUpper().Contains(strField.ToUpper()) Then strSQL = strSQL & "," & strField
                                        End If
                                    Next
                                End If
                            End If
                        Case ACTData.ACTTableName.COMPANY
                            If HostApplication.ApplicationState.CurrentCompanyList Is Nothing Then
                            Else
                                If HostApplication.ApplicationState.CurrentCompanyList.SortCriteria IsNot Nothing Then
                                    For Each criteria As SortCriteria In HostApplication.ApplicationState.CurrentCompanyList.SortCriteria
                                        If CType(criteria.Property, MutableEntityFieldDescriptor).TableName.ToString() = ACTData.ACTTableName.COMPANY.ToString() Then
                                            Dim strAlias As String = String.Empty
                                            If CType(criteria.Property, CompanyFieldDescriptor).Alias Is Nothing Then
                                                strAlias = CType(criteria.Property, CompanyFieldDescriptor).DisplayName
                                            Else
                                                strAlias = CType(criteria.Property, CompanyFieldDescriptor).Alias
                                            End If
                                            Dim strField As String = String.Empty
                                            Dim strFieldExpr As String = Data.SQL.ConvertDataMemberForOLEDB2(HostTableName, EntityName, "COMPANY " & strAlias, CType(criteria.Property, CompanyFieldDescriptor), False, EntityManager)
                                            If isGroupby Then
                                                strField = strFieldExpr & " "
                                            Else
                                                strField = strFieldExpr & " AS [COMPANY " & strAlias & "]"
                                            End If
                                            If strFieldExpr <> String.Empty Then
                                                If Not strSQL.ToUpper().Contains(strField.ToUpper()) Then strSQL = strSQL & "," & strField
                                            End If
                                        End If
                                    Next
                                End If
                            End If
                        Case ACTData.ACTTableName.GROUP
                            If HostApplication.ApplicationState.CurrentGroupList Is Nothing Then
                            Else
                                If HostApplication.ApplicationState.CurrentGroupList.SortCriteria IsNot Nothing Then
                                    For Each criteria As SortCriteria In HostApplication.ApplicationState.CurrentGroupList.SortCriteria
                                        If CType(criteria.Property, MutableEntityFieldDescriptor).TableName.ToString() = ACTData.ACTTableName.GROUP.ToString() Then
                                            Dim strAlias As String = String.Empty
                                            If CType(criteria.Property, GroupFieldDescriptor).Alias Is Nothing Then
                                                strAlias = CType(criteria.Property, GroupFieldDescriptor).DisplayName
                                            Else
                                                strAlias = CType(criteria.Property, GroupFieldDescriptor).Alias
                                            End If
                                            Dim strField As String = String.Empty
                                            Dim strFieldExpr As String = Data.SQL.ConvertDataMemberForOLEDB2(HostTableName, EntityName, "GROUP " & strAlias, CType(criteria.Property, GroupFieldDescriptor), False, EntityManager)
                                            If isGroupby Then
                                                strField = strFieldExpr & " "
                                            Else
                                                strField = strFieldExpr & " AS [GROUP " & strAlias & "]"
                                            End If
                                            If strFieldExpr <> String.Empty Then
                                                If Not strSQL.ToUpper().Contains(strField.ToUpper()) Then strSQL = strSQL & "," & strField
                                            End If
                                        End If
                                    Next
                                End If
                            End If
                        ' Activities contribute no sort fields.
                        Case ACTData.ACTTableName.ACTIVITY
                        Case ACTData.ACTTableName.OPPORTUNITY
                            If HostApplication.ApplicationState.CurrentOpportunities Is Nothing Then
                            Else
                                If HostApplication.ApplicationState.CurrentOpportunities.SortCriteria IsNot Nothing Then
                                    For Each criteria As SortCriteria In HostApplication.ApplicationState.CurrentOpportunities.SortCriteria
                                        If CType(criteria.Property, MutableEntityFieldDescriptor).TableName.ToString() = ACTData.ACTTableName.OPPORTUNITY.ToString() Then
                                            Dim strAlias As String = String.Empty
                                            If CType(criteria.Property, MutableEntityFieldDescriptor).Alias Is Nothing Then
                                                strAlias = CType(criteria.Property, MutableEntityFieldDescriptor).DisplayName
                                            Else
                                                strAlias = CType(criteria.Property, MutableEntityFieldDescriptor).Alias
                                            End If
                                            Dim strField As String = String.Empty
                                            Dim strFieldExpr As String = Data.SQL.ConvertDataMemberForOLEDB2(HostTableName, EntityName, "OPPORTUNITY " & strAlias, CType(criteria.Property, MutableEntityFieldDescriptor), False, EntityManager)
                                            If isGroupby Then
                                                strField = strFieldExpr & " "
                                            Else
                                                strField = strFieldExpr & " AS [OPPORTUNITY " & strAlias & "]"
                                            End If
                                            If strFieldExpr <> String.Empty Then
                                                If Not strSQL.ToUpper().Contains(strField.ToUpper()) Then strSQL = strSQL & "," & strField
                                            End If
                                        End If
                                    Next
                                End If
                            End If
                    End Select
                End If

                ' Fourth stage: the fields bound by each chart series. Chart members are converted
                ' with CUSTOMTABLE as the host table and no descriptor, so the conversion has only
                ' the data member text to work from.
                If usrChartGeneric IsNot Nothing Then
                    For Each chartSeries As Series In usrChartGeneric.ChartControl1.Series
                        If chartSeries.ArgumentDataMember IsNot Nothing Then
                            ' The ACTIVITY Start_Date_Time member is never added from a series
                            ' argument, value or summary. It is also skipped for pivot fields and
                            ' ACTIVITY-host grid columns. Each of these comparisons ignores case.
                            If chartSeries.ArgumentDataMember.ToString().ToUpper() <> "ACTIVITY Start_Date_Time".ToUpper() Then
                                If chartSeries.ArgumentDataMember <> String.Empty Then
                                    Dim strArgumentField As String = String.Empty
                                    Dim strArgumentFieldExpr As String = Data.SQL.ConvertDataMemberForOLEDB2(ACTData.ACTTableName.CUSTOMTABLE, EntityName, chartSeries.ArgumentDataMember, Nothing, False, EntityManager)
                                    If isGroupby Then
                                        strArgumentField = strArgumentFieldExpr & " "
                                    Else
                                        ' The alias is the member text itself, so the resulting
                                        ' column name equals what the series binds to.
                                        strArgumentField = strArgumentFieldExpr & " AS [" & chartSeries.ArgumentDataMember & "]"
                                    End If
                                    If strArgumentFieldExpr <> String.Empty Then
                                        If Not strSQL.ToUpper().Contains(strArgumentField.ToUpper()) Then strSQL = strSQL & "," & strArgumentField
                                    End If
                                End If
                            End If
                        End If

                        ' Filter columns are added so the data carries the columns the series
                        ' filters on. Unlike the other series members, they are not checked
                        ' against ACTIVITY Start_Date_Time.
                        For Each filter As DataFilter In chartSeries.DataFilters
                            If filter.ColumnName <> String.Empty Then
                                Dim strFilterField As String = String.Empty
                                Dim strFilterFieldExpr As String = Data.SQL.ConvertDataMemberForOLEDB2(ACTData.ACTTableName.CUSTOMTABLE, EntityName, filter.ColumnName, Nothing, False, EntityManager)
                                If isGroupby Then
                                    strFilterField = strFilterFieldExpr & " "
                                Else
                                    strFilterField = strFilterFieldExpr & " AS [" & filter.ColumnName & "]"
                                End If
                                If strFilterFieldExpr <> String.Empty Then
                                    If Not strSQL.ToUpper().Contains(strFilterField.ToUpper()) Then strSQL = strSQL & "," & strFilterField
                                End If
                            End If
                        Next

                        ' Each non-empty value data member of the series gets its own column.
                        For Each strValueMember As String In chartSeries.ValueDataMembers
                            If strValueMember <> String.Empty Then
                                If strValueMember.ToUpper() <> "ACTIVITY Start_Date_Time".ToUpper() Then
                                    Dim strValueField As String = String.Empty
                                    Dim strValueFieldExpr As String = Data.SQL.ConvertDataMemberForOLEDB2(ACTData.ACTTableName.CUSTOMTABLE, EntityName, strValueMember, Nothing, False, EntityManager)
                                    If isGroupby Then
                                        strValueField = strValueFieldExpr & " "
                                    Else
                                        strValueField = strValueFieldExpr & " AS [" & strValueMember & "]"
                                    End If
                                    If strValueFieldExpr <> String.Empty Then
                                        If Not strSQL.ToUpper().Contains(strValueField.ToUpper()) Then strSQL = strSQL & "," & strValueField
                                    End If
                                End If
                            End If
                        Next

                        ' This block has its own Try, so a malformed summary function is logged
                        ' and the loop moves on to the next series instead of abandoning the whole
                        ' list.
                        Try
                            If chartSeries.SummaryFunction <> String.Empty Then
                                If chartSeries.SummaryFunction.IndexOf("[") > -1 Then
                                    ' Takes the text between the first [ and the first ]. For
                                    ' "SUM([OPPORTUNITY Total])" the [ is at index 4 and the ] at
                                    ' 22, so the length is 22-4-1 = 17 and the result is
                                    ' "OPPORTUNITY Total". A missing ], or a ] before the [, gives
                                    ' a negative length, so Substring throws and the inner Catch
                                    ' logs it.
                                    Dim strSummaryMember As String = chartSeries.SummaryFunction.Substring(chartSeries.SummaryFunction.IndexOf("[") + 1, chartSeries.SummaryFunction.IndexOf("]") - chartSeries.SummaryFunction.IndexOf("[") - 1)
                                    If strSummaryMember.ToUpper() <> "ACTIVITY Start_Date_Time".ToUpper() Then
                                        Dim strSummaryField As String = String.Empty
                                        Dim strSummaryFieldExpr As String = Data.SQL.ConvertDataMemberForOLEDB2(ACTData.ACTTableName.CUSTOMTABLE, EntityName, strSummaryMember, Nothing, False, EntityManager)
                                        If isGroupby Then
                                            strSummaryField = strSummaryFieldExpr & " "
                                        Else
                                            strSummaryField = strSummaryFieldExpr & " AS [" & strSummaryMember & "]"
                                        End If
                                        If strSummaryFieldExpr <> String.Empty Then
                                            If Not strSQL.ToUpper().Contains(strSummaryField.ToUpper()) Then strSQL = strSQL & "," & strSummaryField
                                        End If
                                    End If
                                End If
                            End If
                        Catch ex As Exception
                            LogError.Write(ex, "Series.SummaryFunction")
                        End Try
                    Next
                End If

                ' Fifth stage: every named pivot field, in the order of the Fields collection.
                ' These items are joined with ", " rather than ",". In group-by mode an expression
                ' that is empty after trimming adds nothing.
                If usrPivotGeneric IsNot Nothing Then
                    For Each field As PivotGridField In usrPivotGeneric.PivotGridControl1.Fields
                        If field.FieldName <> String.Empty Then
                            If field.FieldName.ToUpper() <> "ACTIVITY Start_Date_Time".ToUpper() Then
                                If isGroupby Then
                                    Dim strGroupField As String = Data.SQL.ConvertDataMemberForOLEDB2(ACTData.ACTTableName.CUSTOMTABLE, EntityName, field.FieldName, Nothing, False, EntityManager) & " "
                                    If strGroupField.Trim() <> String.Empty Then
                                        If Not strSQL.ToUpper().Contains(strGroupField.ToUpper()) Then strSQL = strSQL & ", " & strGroupField
                                    End If
                                Else
                                    Dim strPivotField As String = Data.SQL.ConvertDataMemberForOLEDB2(ACTData.ACTTableName.CUSTOMTABLE, EntityName, field.FieldName, Nothing, False, EntityManager)
                                    If strPivotField <> String.Empty Then
                                        Dim strSelectField As String = strPivotField & " AS [" & field.FieldName & "]"
                                        If strSelectField.Trim() <> String.Empty Then
                                            If Not strSQL.ToUpper().Contains(strSelectField.ToUpper()) Then strSQL = strSQL & ", " & strSelectField
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    Next
                End If

                ' Last stage: visible grid columns in position order, because GetColumnInPosition
                ' is indexed by position rather than by collection order. Hidden columns
                ' contribute nothing. Each column's Tag goes to the conversion alongside its
                ' DataMember.
                Dim column As GridEXColumn
                For i As Integer = 0 To usrGridExGeneric.GridEX.RootTable.Columns.Count - 1
                    column = usrGridExGeneric.GridEX.RootTable.Columns.GetColumnInPosition(i)
                    If column.Visible Then
                        Select Case HostTableName
                            Case ACTData.ACTTableName.ACTIVITY
                                ' Activity columns are converted against the host table, with the
                                ' column Tag as descriptor.
                                Dim strActivityField As String = Data.SQL.ConvertDataMemberForOLEDB2(HostTableName, EntityName, column.DataMember, column.Tag, False, EntityManager)
                                If strActivityField <> String.Empty Then
                                    If column.DataMember.ToString().ToUpper() <> "ACTIVITY Start_Date_Time".ToUpper() Then
                                        ' An activity column is taken only when its data member
                                        ' starts with the join table or entity name plus a space,
                                        ' or its converted expression is qualified by the entity's
                                        ' table. Grid columns from other tables are therefore left
                                        ' out.
                                        If column.DataMember.ToUpper().StartsWith(JoinTableName.ToUpper() & " ") Or column.DataMember.ToUpper().StartsWith(EntityName.ToUpper() & " ") Or strActivityField.ToUpper().StartsWith("[" & EntityName.ToUpper() & "]") Then
                                            If isGroupby Then
                                                Dim strGroupField As String = strActivityField & " "
                                                If Not strSQL.ToUpper().Contains(strGroupField.ToUpper()) Then strSQL = strSQL & ", " & strActivityField & " "
                                            Else
                                                Dim strSelectField As String = strActivityField & " AS [" & column.DataMember & "]"
                                                If Not strSQL.ToUpper().Contains(strSelectField.ToUpper()) Then strSQL = strSQL & ", " & strActivityField & " AS [" & column.DataMember & "]"
                                            End If
                                        End If
                                    End If
                                End If
                            ' Notes, histories and contact-to-contact links apply the same prefix
                            ' filter as activities but without the expression test. They call the
                            ' conversion with one extra False argument.
                            Case ACTData.ACTTableName.NOTE, ACTData.ACTTableName.HISTORY, ACTData.ACTTableName.CONTACT_CONTACT
                                Dim strColumnField As String = Data.SQL.ConvertDataMemberForOLEDB2(HostTableName, EntityName, column.DataMember, column.Tag, False, EntityManager, False)
                                ' The history attachment column is blanked here, so it is never
                                ' selected.
                                If column.DataMember.ToUpper() = "HISTORY Attachment".ToUpper() Then strColumnField = ""
                                If strColumnField <> String.Empty Then
                                    ' Every occurrence of "[CONTACT].[" becomes "[CONTACT_1].[",
                                    ' so [CONTACT].[X] turns into [CONTACT_1].[X].
                                    If HostTableName = ACTData.ACTTableName.CONTACT_CONTACT Then strColumnField = strColumnField.Replace("[CONTACT].[", "[CONTACT_1].[")
                                    If column.DataMember.ToUpper().StartsWith(JoinTableName.ToUpper() & " ") Or column.DataMember.ToUpper().StartsWith(EntityName.ToUpper() & " ") Then
                                        If isGroupby Then
                                            Dim strGroupField As String = strColumnField & " "
                                            If Not strSQL.ToUpper().Contains(strGroupField.ToUpper()) Then strSQL = strSQL & ", " & strColumnField & " "
                                        Else
                                            Dim strSelectField As String = strColumnField & " AS [" & column.DataMember & "]"
                                            If Not strSQL.ToUpper().Contains(strSelectField.ToUpper()) Then strSQL = strSQL & ", " & strColumnField & " AS [" & column.DataMember & "]"
                                        End If
                                    End If
                                End If
                            Case Else
                                ' All other host tables take any visible column that converts to a
                                ' non-empty expression, with no prefix filter.
                                Dim strField As String = Data.SQL.ConvertDataMemberForOLEDB2(HostTableName, EntityName, column.DataMember, column.Tag, False, EntityManager)
                                If strField <> String.Empty Then
                                    Dim strCheckField As String = strField & " AS [" & column.DataMember & "]"
                                    ' The three contact-list columns are checked against the plain
                                    ' [CONTACT].[CONTACT] item instead of their own aliased text,
                                    ' so they are skipped once that item is present. The text
                                    ' actually appended is still the converted expression.
                                    If column.DataMember = "CONTACT Contacts - All" Or column.DataMember = "CONTACT Contacts - No Users" Or column.DataMember = "CONTACT Contacts - User Only" Then
                                        If isGroupby Then
                                            strCheckField = "[CONTACT].[CONTACT] "
                                        Else
                                            strCheckField = "[CONTACT].[CONTACT] AS [CONTACT CONTACT]"
                                        End If
                                    End If
                                    ' In standalone mode no current query is consulted, and the
                                    ' column is appended whenever the duplicate check passes.
                                    If HostApplicationType = GallanexEnumorators.HostApplicationType.Standalone Then
                                        If Not strSQL.ToUpper().Contains(strCheckField.ToUpper()) Then
                                            If isGroupby Then
                                                strSQL = strSQL & ", " & strField & " "
                                            Else
                                                strSQL = strSQL & ", " & strField & " AS [" & column.DataMember & "]"
                                            End If
                                        End If
                                    Else
                                        ' Inside ACT, when the entity display name is CONTACT and
                                        ' the current contact query is a Company, Group,
                                        ' Opportunity or SelectedContactQuery, the empty Then
                                        ' branch skips [ACTIVITY]. columns. Every other column
                                        ' follows the same rule as standalone mode.
                                        If EntityDisplayName.ToUpper() = "CONTACT" And strField.StartsWith("[ACTIVITY].") And (TypeOf HostApplication.ApplicationState.CurrentContactQuery Is Company Or TypeOf HostApplication.ApplicationState.CurrentContactQuery Is Group Or TypeOf HostApplication.ApplicationState.CurrentContactQuery Is Opportunity Or TypeOf HostApplication.ApplicationState.CurrentContactQuery Is SelectedContactQuery) Then
                                        Else
                                            If Not strSQL.ToUpper().Contains(strCheckField.ToUpper()) Then
                                                If isGroupby Then
                                                    strSQL = strSQL & ", " & strField & " "
                                                Else
                                                    strSQL = strSQL & ", " & strField & " AS [" & column.DataMember & "]"
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                        End Select
                    End If
                Next

                ' A normal exit returns the finished list, and the Return after the Catch hands
                ' back the partial list when a stage threw.
                Return strSQL
            Catch ex As Exception
                LogError.Write(ex, "SQLSelectGroupByStringfromGridEx")
            End Try
            Return strSQL
        End Get
    End Property

End Class
