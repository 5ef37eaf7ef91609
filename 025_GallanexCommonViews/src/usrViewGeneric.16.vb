' Builds and runs the query that fills a generic entity view, combining fixed entity columns with
' columns taken from the control's chart series, pivot grid fields and visible grid columns.
' GetCustomDataSetUnified is the entry point. It calls GetSelectGroupbyStringfromGridExUnified
' twice, once for the SELECT list and once for a matching GROUP BY list, builds a FROM clause of
' full joins, stores each clause in the shared SQLCurrent fields, and passes them to
' SQL.getSQLDataSet. When SQLSelectDistinct is set, rows sharing an entity ID are merged on the
' client and the first column becomes the primary key. Errors are logged with the current clauses
' rather than thrown.
#Region "Imports"
Imports System.Windows.Forms
Imports System.ComponentModel

Imports Gallanex.Common.Classes.ACTData
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Data
Imports Gallanex.Common.WebService
Imports Act.Framework
Imports DevExpress.XtraCharts
Imports DevExpress.XtraPivotGrid
Imports Janus.Windows.GridEX
#End Region

Partial Public Class usrViewGeneric
    Inherits UserControl

#Region "Data Declared Startup Connection String etc"

    '

#End Region

#Region "Unified Data Method"
    ''' <summary>
    ''' Returns the query result for the current UI state, narrowed by WhereStringForOneRecord
    ''' through SQLWhereStringfromUI. The SQLCurrent fields are written before the query runs, so
    ''' the query and the error log both see the same clauses. After any caught exception the caller
    ''' receives a new empty DataSet.
    ''' </summary>
    Private Function GetCustomDataSetUnified(ByVal WhereStringForOneRecord As String) As DataSet
        Try
            '
            Dim strEntityID As String = ""
            ' The entity's table names are the entity name without spaces, so "Fleet Car" gives
            ' FleetCar for the entity table and FleetCar-suffixed CONTACT_, COMPANY_, GROUP_ and
            ' OPPORTUNITY_ link tables.
            Dim strEntityNoSpaces As String = Me.EntityName.Replace(" ", "")

            'set global vars
            SQLCurrentOrder = GetSortStringFromGridEx()
            ' False asks for the SELECT list with column aliases; the same property is called with
            ' True below for the GROUP BY, so both lists come from the same controls in the same
            ' order.
            SQLCurrentSelect = Me.GetSelectGroupbyStringfromGridExUnified(False)

            ' Full joins keep entity rows with no linked contact, company, group or opportunity,
            ' and also link rows with no entity; an entity with several links comes back on
            ' several rows, one per link combination, which the distinct step below collapses.
            SQLCurrentFrom = " " & _
                                   strEntityNoSpaces & _
                           "   FULL JOIN CONTACT_" & strEntityNoSpaces & " ON " & strEntityNoSpaces & "." & strEntityNoSpaces & "ID = CONTACT_" & strEntityNoSpaces & "." & strEntityNoSpaces & "ID " & _
                           "   FULL JOIN COMPANY_" & strEntityNoSpaces & " ON COMPANY_" & strEntityNoSpaces & "." & strEntityNoSpaces & "ID = " & strEntityNoSpaces & "." & strEntityNoSpaces & "ID " & _
                           "  FULL JOIN COMPANY ON COMPANY_" & strEntityNoSpaces & ".COMPANYID = COMPANY.Companyid " & _
                           "  FULL JOIN CONTACT ON CONTACT_" & strEntityNoSpaces & ".CONTACTID = CONTACT.Contactid " & _
                           "  FULL JOIN GROUP_" & strEntityNoSpaces & " ON GROUP_" & strEntityNoSpaces & "." & strEntityNoSpaces & "ID = " & strEntityNoSpaces & "." & strEntityNoSpaces & "ID " & _
                           "  FULL JOIN [GROUP] ON [GROUP].GROUPID = GROUP_" & strEntityNoSpaces & ".GROUPID " & _
                           "  FULL JOIN OPPORTUNITY_" & strEntityNoSpaces & " ON OPPORTUNITY_" & strEntityNoSpaces & "." & strEntityNoSpaces & "ID = " & strEntityNoSpaces & "." & strEntityNoSpaces & "ID " & _
                           "  FULL JOIN OPPORTUNITY ON OPPORTUNITY.Opportunityid = OPPORTUNITY_" & strEntityNoSpaces & ".OPPORTUNITYID "
            '

            Me.SQLCurrentWhere = Me.SQLWhereStringfromUI(WhereStringForOneRecord)
            ' The GROUP BY clause rides at the end of the WHERE text, since only select, from,
            ' where and order are passed to getSQLDataSet; it repeats the SELECT expressions
            ' without their AS aliases, which the database needs for every non-aggregated selected
            ' column.
            Me.SQLCurrentWhere = Me.SQLCurrentWhere + " " + Me.GetSelectGroupbyStringfromGridExUnified(True)

            #Region "Unified Clase"
            Try

                ' An empty StartUpConnectString sends the query through the host framework;
                ' otherwise the stored connection string is used, with identical clauses in both
                ' cases.
                If StartUpConnectString = String.Empty Then

                    GetCustomDataSetUnified = SQL.getSQLDataSet(HostFramework, _
                                                                  EntityDataMode, _
                                                                  SQLCurrentSelect, _
                                                                  SQLCurrentFrom, _
                                                                  SQLCurrentWhere, _
                                                                  SQLCurrentOrder)
                Else

                    GetCustomDataSetUnified = SQL.getSQLDataSet(StartUpConnectString, _
                                                                  EntityDataMode, _
                                                                  SQLCurrentSelect, _
                                                                  SQLCurrentFrom, _
                                                                  SQLCurrentWhere, _
                                                                  SQLCurrentOrder)
                End If
                '
                If SQLSelectDistinct Then
                    '
                    ' Distinct the data set manually.
                    Dim strDistinctColumnName As String = String.Concat(EntityName, " ", EntityName, "ID")
                    ' dist records each entity ID the first time it is seen; later rows with the
                    ' same ID are merged into the first one and queued in merges. For example IDs
                    ' A, B, A give dist {A, B}, the third row is merged into the first and
                    ' removed, leaving two rows.
                    Dim dist As New Dictionary(Of String, String)
                    Dim rowCol As DataRow
                    Dim merges As New ArrayList
                    For Each rowCol In GetCustomDataSetUnified.Tables(0).Rows
                        ' A null ID reads as an empty string, so all rows without an entity ID
                        ' share one key.
                        Dim columnValue As String = rowCol(strDistinctColumnName).ToString
                        If dist.ContainsKey(columnValue) Then
                            ' MERGE DATA FROM ROW HERE
                            Dim rows() As DataRow
                            rows = Nothing
                            ' Finds the rows carrying this ID by converting the text back to a
                            ' Guid in the filter; the first match is the row kept, and the
                            ' duplicate row's data is merged into it through MergeRows with
                            ' "CONTACT".
                            rows = GetCustomDataSetUnified.Tables(0).Select("(  [" & EntityName & " " & EntityName & "ID] = CONVERT('" & columnValue.ToString & "',System.Guid) )")
                            If rows.Length > 0 Then
                                MergeRows("CONTACT", rows(0), rowCol)
                            End If
                            merges.Add(rowCol)
                        Else
                            dist.Add(columnValue, columnValue)
                        End If
                    Next

                    ' Remove merge rows
                    Dim deleteRow As DataRow
                    ' Duplicates are removed only after the loop, because changing a
                    ' DataRowCollection while For Each is enumerating it throws.
                    For Each deleteRow In merges
                        GetCustomDataSetUnified.Tables(0).Rows.Remove(deleteRow)
                    Next

                End If
                '
                If SQLSelectDistinct Then
                    Try
                        ' Column 0 is the entity ID, the first entry of the SELECT list, so after
                        ' deduplication it can act as the key; if setting it fails, for example
                        ' because duplicate or null values remain, the error is swallowed and the
                        ' table stays keyless.
                        GetCustomDataSetUnified.Tables(0).PrimaryKey = New DataColumn() {GetCustomDataSetUnified.Tables(0).Columns(0)}
                    Catch ex As Exception
                        Dim errM As String = ""
                    End Try
                End If

                Return GetCustomDataSetUnified

            Catch ex As Exception
                ' The failure is logged with the clauses as they stood, then control falls through
                ' to the empty DataSet returned at the end of the function.
                LogErrorRefreshData(ex, _
                                   Me.EntityDataMode, SQLCurrentSelect, SQLCurrentFrom, SQLCurrentWhere, SQLCurrentOrder)

            End Try
            #End Region

        Catch ex As Exception
            LogErrorRefreshData(ex, Me.EntityDataMode, SQLCurrentSelect, SQLCurrentFrom, SQLCurrentWhere, SQLCurrentOrder)
        End Try

        ' Reached only after a caught exception, since the success path returns inside the inner
        ' Try.
        Return New DataSet

    End Function

    '
    Private ReadOnly Property GetSelectGroupbyStringfromGridExUnified(ByVal isGroupby As Boolean) As String
        Get
            ' Builds either a SELECT list with AS aliases (isGroupby False) or a GROUP BY list of
            ' the bare expressions (True), in the same order: entity base columns, chart series
            ' fields, pivot fields, then visible grid columns. On an exception the text built so
            ' far is returned.
            Dim strSelect As String = String.Empty
            Try

                '
                Dim strEntityTable As String = Me.EntityName.Replace(" ", "").ToUpper
                ' For EntityName "Fleet Car" the table is FLEETCAR and this gives "GROUP BY
                ' [FLEETCAR].[FLEETCARID] , [FLEETCAR].[ParentEntityID],
                ' [FLEETCAR].[ParentEntityName] ".
                If isGroupby Then
                    strSelect = "GROUP BY " & _
                                "[" & strEntityTable & "].[" & strEntityTable & "ID] , " & _
                                "[" & strEntityTable & "].[ParentEntityID], " & _
                                "[" & strEntityTable & "].[ParentEntityName] "
                Else
                    ' For "Fleet Car" the ID is aliased [Fleet Car FLEET CARID], the entity name
                    ' in its own case then upper case, and the parent columns become [FLEET CAR
                    ' ParentEntityID] and [FLEET CAR ParentEntityName].
                    strSelect = "SELECT " & _
                                "[" & strEntityTable & "].[" & strEntityTable & "ID]" & " AS [" & Me.EntityName & " " & Me.EntityName.ToUpper & "ID], " & _
                                "[" & strEntityTable & "].[ParentEntityID]" & " as [" & Me.EntityName.ToUpper & " " & "ParentEntityID], " & _
                                "[" & strEntityTable & "].[ParentEntityName]" & " as [" & Me.EntityName.ToUpper & " " & "ParentEntityName]"
                End If
                '
                ' Gather series from chart control
                ' Do not add ACTIVITY Start_Date_Time BECAUSE it will be added from the GridEX
                If Me.usrChartGeneric IsNot Nothing Then
                    '
                    For Each s As Series In Me.usrChartGeneric.ChartControl1.Series
                        ' Series field names are mapped to SQL expressions by
                        ' ConvertDataMemberForOLEDB2 against the ACTIVITY table; empty names are
                        ' skipped, and an empty mapping result adds nothing.
                        If s.ArgumentDataMember IsNot Nothing AndAlso _
                           s.ArgumentDataMember.ToString.ToUpper <> "ACTIVITY Start_Date_Time".ToUpper AndAlso _
                           s.ArgumentDataMember <> String.Empty Then
                            '
                            Dim strTempChartFieldName As String = String.Empty
                            '
                            strTempChartFieldName = SQL.ConvertDataMemberForOLEDB2(ACTTableName.ACTIVITY, _
                                                                                   Me.EntityName, _
                                                                                   s.ArgumentDataMember,
                                                                                   Nothing,
                                                                                   False,
                                                                                   EntityManager)
                            '
                            If strTempChartFieldName <> String.Empty Then
                                If Not isGroupby Then strTempChartFieldName &= " AS [" & s.ArgumentDataMember & "]"
                                ' A fragment is added only if the list does not already contain
                                ' it, compared case-insensitively, so a field shared by several
                                ' series or controls appears once; in SELECT mode the test
                                ' includes the alias, so the same expression under a different
                                ' alias is still added.
                                If Not strSelect.ToUpper.Contains(strTempChartFieldName.ToUpper) Then strSelect = strSelect & "," & strTempChartFieldName
                            End If


                        End If
                        '
                        For Each dm As String In s.ValueDataMembers
                            If dm <> String.Empty AndAlso dm.ToUpper <> "ACTIVITY Start_Date_Time".ToUpper Then
                                Dim strTempChartFieldName As String = String.Empty
                                '
                                strTempChartFieldName = SQL.ConvertDataMemberForOLEDB2(ACTTableName.ACTIVITY, _
                                                                                       Me.EntityName, _
                                                                                       dm,
                                                                                       Nothing,
                                                                                       False,
                                                                                       EntityManager)
                                '
                                If strTempChartFieldName <> String.Empty Then
                                    If Not isGroupby Then strTempChartFieldName &= " AS [" & dm & "]"
                                    If Not strSelect.ToUpper.Contains(strTempChartFieldName.ToUpper) Then strSelect = strSelect & "," & strTempChartFieldName
                                End If

                            End If
                        Next

                        '
                        ' Some series have summary functions.
                        ' This is distinct to the value datamembers of a series
                        Try
                            ' A summary function names its field in square brackets, and only the
                            ' text inside the first bracket pair is used.
                            If s.SummaryFunction <> String.Empty AndAlso _
                                s.SummaryFunction.IndexOf("[") > -1 Then

                                ' For "SUM([Amount])", "[" is at 4 and "]" at 11, so Substring(5,
                                ' 6) yields "Amount". A function with "[" but no "]" gives a
                                ' negative length, which throws and is logged below.
                                Dim strTempSummaryField As String = s.SummaryFunction.Substring(s.SummaryFunction.IndexOf("[") + 1, _
                                                                                                     s.SummaryFunction.IndexOf("]") - s.SummaryFunction.IndexOf("[") - 1)
                                '
                                If strTempSummaryField.ToUpper <> "ACTIVITY Start_Date_Time".ToUpper Then
                                    '
                                    Dim strTempChartFieldName As String = String.Empty
                                    '
                                    strTempChartFieldName = SQL.ConvertDataMemberForOLEDB2(ACTTableName.ACTIVITY, _
                                                                               Me.EntityName, _
                                                                               strTempSummaryField, _
                                                                               Nothing, _
                                                                               False, _
                                                                               EntityManager)
                                    '
                                    If strTempChartFieldName <> String.Empty Then
                                        If Not isGroupby Then strTempChartFieldName &= " AS [" & strTempSummaryField & "]"
                                        If Not strSelect.ToUpper.Contains(strTempChartFieldName.ToUpper) Then strSelect = strSelect & "," & strTempChartFieldName
                                    End If

                                End If

                            End If
                        Catch ex As Exception
                            ' The Try wraps each series separately, so a bad summary function
                            ' drops only that series' summary field and the loop continues.
                            LogError.Write(ex, "Series.SummaryFunction")
                        End Try
                    Next
                End If
                '
                ' Gather fields from PivotGrid
                If Me.usrPivotGeneric IsNot Nothing Then
                    ' Pivot fields are mapped the same way as series fields, but are joined with
                    ' ", " instead of ",".
                    For Each f As PivotGridField In Me.usrPivotGeneric.PivotGridControl1.Fields
                        If f.FieldName <> String.Empty AndAlso f.FieldName.ToUpper <> "ACTIVITY Start_Date_Time".ToUpper Then
                            '
                            Dim strTempPivotFieldSelect As String = SQL.ConvertDataMemberForOLEDB2(ACTTableName.ACTIVITY, _
                                                                                                    Me.EntityName, _
                                                                                                    f.FieldName,
                                                                                                    Nothing,
                                                                                                    False,
                                                                                                    EntityManager)
                            '
                            If strTempPivotFieldSelect <> String.Empty Then
                                '
                                Dim strTempPivotSelect As String = String.Empty
                                '
                                If isGroupby Then
                                    ' GROUP BY takes the expression alone; SELECT aliases it with
                                    ' the pivot field name, so the returned column carries that
                                    ' name.
                                    strTempPivotSelect = strTempPivotFieldSelect
                                Else
                                    strTempPivotSelect = strTempPivotFieldSelect & " AS [" & f.FieldName & "]"
                                End If
                                '
                                If strTempPivotSelect.Trim <> String.Empty Then
                                    If Not strSelect.ToUpper.Contains(strTempPivotSelect.ToUpper) Then strSelect = strSelect & ", " & strTempPivotSelect
                                End If

                            End If
                        End If
                    Next
                End If
                '
                ' Add extra columns from GridEX
                Dim dgC As GridEXColumn
                ' Columns are read by display position rather than collection index, so the added
                ' columns follow the order shown in the grid; hidden columns are left out.
                For iC As Integer = 0 To Me.usrGridExGeneric.GridEX.RootTable.Columns.Count - 1
                    dgC = Me.usrGridExGeneric.GridEX.RootTable.Columns.GetColumnInPosition(iC)
                    Dim strTempGridExSelect As String
                    If dgC.Visible Then
                        ' Grid columns add SQL only for host tables other than CONTACT, CONTRACT,
                        ' PROJECT and OPPORTUNITY; both Continue For and the empty branch leave
                        ' strSelect unchanged.
                        Select Case HostTableName
                            Case ACTTableName.CONTACT
                                '
                                ' DO NOTHING - The following single entry GridEXColumns are read directly from the DB view that the
                                ' GridEX is based on.
                                Continue For
                            Case ACTTableName.CONTRACT, ACTTableName.PROJECT, ACTTableName.OPPORTUNITY
                                ' DO NOTHING
                            Case Else
                                ' Unlike chart and pivot fields, grid columns are mapped against
                                ' the host table and pass the column's Tag to the conversion.
                                strTempGridExSelect = SQL.ConvertDataMemberForOLEDB2(Me.HostTableName, _
                                                                                     Me.EntityName, _
                                                                                     dgC.DataMember, _
                                                                                     dgC.Tag,
                                                                                     False,
                                                                                     EntityManager)

                                If strTempGridExSelect <> String.Empty Then
                                    '
                                    Dim strTempGridExSelectString As String = strTempGridExSelect & " AS [" & dgC.DataMember & "]"
                                    ' For the three contact-list data members the duplicate test
                                    ' looks for [CONTACT].[CONTACT] rather than the converted
                                    ' expression, while the text appended below is still the
                                    ' converted expression with the data member as alias.
                                    If dgC.DataMember = "CONTACT Contacts - All" Or dgC.DataMember = "CONTACT Contacts - No Users" Or dgC.DataMember = "CONTACT Contacts - User Only" Then
                                        If isGroupby Then
                                            strTempGridExSelectString = "[CONTACT].[CONTACT] "
                                        Else
                                            strTempGridExSelectString = "[CONTACT].[CONTACT] AS [CONTACT CONTACT]"
                                        End If
                                    End If
                                    '
                                    If Not strSelect.ToUpper.Contains(strTempGridExSelectString.ToUpper) Then

                                        ' In GROUP BY mode the expression is added bare with a
                                        ' trailing space, matching the SELECT entry minus its
                                        ' alias.
                                        If isGroupby Then
                                            strSelect = strSelect & ", " & strTempGridExSelect & " "
                                        Else
                                            strSelect = strSelect & ", " & strTempGridExSelect & " AS [" & dgC.DataMember & "]"
                                        End If


                                    End If

                                End If

                        End Select
                    End If
                Next
                '
                Return strSelect
                '
            Catch ex As Exception
                ' The partial list is still returned, so the query may run with fewer columns than
                ' the controls define.
                LogError.Write(ex, "SQLSelectGroupByStringfromGridExUNified")
            End Try
            Return strSelect
        End Get
    End Property

#End Region

End Class
