' Shows one filter panel per report table inside a scrolling panel and writes the filters set
' there back into the report. The constructor builds the panels from the report through
' SetDataSetString: a non-empty ReportDataSet yields one panel per delimited table entry,
' otherwise one panel is built from the report's own query. Panels report edits through the shared
' usrFilterPanel.TableInfoChanged event. The handler then either rewrites ReportDataSet from all
' panels, or rebuilds QueryString from the saved unfiltered query plus the combined filter text.
' Panels are indexed by their TableOrder, which must run from 0 to one less than the panel count.
Imports Gallanex.Common.Reporting.Gallanex.ReportDesigner
Imports Gallanex.Common.Utilities
Imports DevExpress.XtraReports.UserDesigner
Imports Gallanex.Common.Utilities.SharedFunctions

Namespace CustomControls
''' <summary>
''' Expects a non-null report at construction; the same report reference is passed to every child
''' panel it creates.
''' </summary>
Public Class usrListDataTables
    Inherits System.Windows.Forms.Panel

#Region "Declarations"

    ''' <summary>
    ''' May be Nothing; when set, the change handler marks its report state as changed after each
    ''' rewrite.
    ''' </summary>
    Private DesignPanel As DevExpress.XtraReports.UserDesigner.XRDesignPanel

    Private PreviewPanel As Object

    Private _Report As Global.Gallanex.Common.Reporting.Gallanex.ReportDesigner.XtraReportACT

    ''' <summary>
    ''' True when the panels came from ReportDataSet; decides whether a filter change rewrites
    ''' ReportDataSet or QueryString.
    ''' </summary>
    Private isDataSetFromWizard As Boolean


    ''' <summary>
    ''' Unfiltered query captured when the single-query panel is built; every filter change rebuilds
    ''' QueryString from this text, so earlier filters are never stacked. Empty in dataset mode.
    ''' </summary>
    Private _QueryStringOriginal As String
    Private Property QueryStringOriginal() As String
        Get
            Return _QueryStringOriginal
        End Get
        Set(ByVal value As String)
            _QueryStringOriginal = value
        End Set
    End Property


    Public Property Report() As Global.Gallanex.Common.Reporting.Gallanex.ReportDesigner.XtraReportACT

        Get
            Return _Report
        End Get
        Set(ByVal value As Global.Gallanex.Common.Reporting.Gallanex.ReportDesigner.XtraReportACT)
            _Report = value
        End Set
    End Property

    ''' <summary>
    ''' Passed to every new panel and, in single-query mode, to the TableInfoClass that describes
    ''' the query.
    ''' </summary>
    Private CurrentConnectionString As String

    Private QueryStatistics As ActiveDatabaseSoftware.ActiveQueryBuilder.QueryStatistics

#End Region

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Report must not be Nothing, since its ReportPath becomes the control's Name. All fields are
    ''' assigned before SetDataSetString runs, because it reads them to build the panels.
    ''' </summary>
    Public Sub New(ByVal CurrentConnectionString As String, ByVal DesignPanel As DevExpress.XtraReports.UserDesigner.XRDesignPanel, ByVal PreviewPanel As Object, ByVal Report As Global.Gallanex.Common.Reporting.Gallanex.ReportDesigner.XtraReportACT, ByVal QueryStatistics As ActiveDatabaseSoftware.ActiveQueryBuilder.QueryStatistics)
        MyBase.New()

        Me.CurrentConnectionString = CurrentConnectionString
        Me.DesignPanel = DesignPanel
        Me.PreviewPanel = PreviewPanel
        Me.Report = Report
        Me.QueryStatistics = QueryStatistics
        Me.Name = Report.ReportPath.ToString

        Me.AutoScroll = True

        SetDataSetString()

        Me.Dock = DockStyle.Fill
    End Sub

#End Region

  
    ''' <summary>
    ''' Removes one subscription to the shared TableInfoChanged event per filter panel, matching the
    ''' one added per panel in SetDataSetString, so the shared event stops calling this list once
    ''' its handle is gone.
    ''' </summary>
    Private Sub meHandleDestroyed() Handles Me.HandleDestroyed
        For Each control As Control In Me.Controls
            If TypeOf control Is TableInfoControlCustom Then
                ''Remove this eventhandler

                RemoveHandler usrFilterPanel.TableInfoChanged, AddressOf fltpnl_TableInfoChanged
            End If
        Next
    End Sub

    ''' <summary>
    ''' Asks each filter panel, in collection order, to refresh its filter editor. Exceptions are
    ''' logged and swallowed, so a failure leaves the remaining panels untouched.
    ''' </summary>
    Public Sub UpdateFilters()
        Try
            For Each control As Control In Me.Controls
                If TypeOf control Is TableInfoControlCustom Then
                    ' Children that pass the TableInfoControlCustom test are cast to
                    ' usrFilterPanel here and in the methods below.
                    DirectCast(control, usrFilterPanel).lblTableName.Focus()
                    DirectCast(control, usrFilterPanel).UpdateFilterEditor1()
                    ' Lets pending window messages, such as those from the focus change, run
                    ' before the next panel is handled.
                    Application.DoEvents()
                End If
            Next
        Catch ex As Exception
            LogError.Write(ex, "UpdateFilters")
        End Try
    End Sub

    ''' <summary>
    ''' Joins each panel's filter string, in TableOrder sequence, with
    ''' TableInfoClass.delimiterTable. On any exception, such as a TableOrder outside 0 to count-1,
    ''' the error is logged and Nothing is returned.
    ''' </summary>
    Public Function GetFilterString() As String
        Try
            Dim count As Integer = 0

            For Each control As Control In Me.Controls
                If TypeOf control Is TableInfoControlCustom Then count += 1
            Next

            ' With no panels count is 0, the upper bound is -1 and the array is empty, so the
            ' result is an empty string.
            Dim tableFilterStrings(count - 1) As String

            Dim tableName As String

            For Each control As Control In Me.Controls

                If TypeOf control Is TableInfoControlCustom Then
                    tableName = DirectCast(control, usrFilterPanel).getFilterString
                    ' Slots are chosen by TableOrder, not by position in Controls; two panels with
                    ' the same TableOrder overwrite each other and leave another slot Nothing.
                    tableFilterStrings(DirectCast(control, usrFilterPanel).getTableInfo.TableOrder) = tableName
                End If

            Next

            Dim CombineTableNames As String = String.Empty

            For Each tableName In tableFilterStrings
                ' No delimiter is added while the result is still empty: filters F0 and F1 give
                ' F0, the delimiter, then F1; if F0 is empty the result is just F1.
                CombineTableNames += IIf(CombineTableNames = String.Empty, String.Empty, TableInfoClass.delimiterTable) + tableName
            Next

            Return CombineTableNames
        Catch ex As Exception
            LogError.Write(ex, "GetFilterString")
        End Try

        Return Nothing
    End Function

    ''' <summary>
    ''' Built like GetFilterString, but each entry is the panel's table-info string; the change
    ''' handler stores the result in ReportDataSet, which SetDataSetString splits on the same
    ''' delimiter.
    ''' </summary>
    Public Function GetDataSetString() As String
        Try
            Dim count As Integer = 0

            For Each control As Control In Me.Controls
                If TypeOf control Is TableInfoControlCustom Then count += 1
            Next

            Dim tableDataSetStrings(count - 1) As String

            Dim tableName As String

            For Each control As Control In Me.Controls

                If TypeOf control Is TableInfoControlCustom Then
                    tableName = DirectCast(control, usrFilterPanel).getTableInfoString
                    tableDataSetStrings(DirectCast(control, usrFilterPanel).getTableInfo.TableOrder) = tableName
                End If

            Next

            Dim CombineTableNames As String = String.Empty

            For Each tableName In tableDataSetStrings
                CombineTableNames += IIf(CombineTableNames = String.Empty, String.Empty, TableInfoClass.delimiterTable) + tableName
            Next

            Return CombineTableNames
        Catch ex As Exception
            LogError.Write(ex, "GetDataSetString")
        End Try

        Return Nothing
    End Function

    ''' <summary>
    ''' Rebuilds every panel from the report's current values; errors are logged and swallowed.
    ''' </summary>
    Public Sub RefreshUI()
        Try
            For Each control As Control In Me.Controls
                If TypeOf control Is TableInfoControlCustom Then
                    ' One handler is removed per panel before the panels go away, balancing the
                    ' subscriptions made when they were built.
                    RemoveHandler usrFilterPanel.TableInfoChanged, AddressOf fltpnl_TableInfoChanged
                End If
            Next

            ' The children are copied out and the collection cleared before disposing, because
            ' disposing a child removes it from Me.Controls and would change the collection during
            ' enumeration.
            Dim oldControls(Me.Controls.Count - 1) As Control
            Me.Controls.CopyTo(oldControls, 0)
            Me.Controls.Clear()
            For Each oldCtl As Control In oldControls
                oldCtl.Dispose()
            Next
            ' Controls is empty at this point, so every name lookup in SetDataSetString misses and
            ' fresh panels are created.
            Me.SetDataSetString()
        Catch ex As Exception
            LogError.Write(ex, "RefreshUI")
        End Try
    End Sub

#Region "Populating/Mapping UI with values already stored"
    ''' <summary>
    ''' Builds the panels from the report and subscribes them. A non-empty ReportDataSet selects
    ''' dataset mode; otherwise the report's QueryString, QueryTableName and QueryLayout describe a
    ''' single table. Errors are logged, and any panels already added stay.
    ''' </summary>
    Public Sub SetDataSetString()
        Try
            If Report.ReportDataSet <> String.Empty Then
                isDataSetFromWizard = True '''set flag indicating that this is a dataset from xtrareport wizard

                Me.QueryStringOriginal = String.Empty

                ' One entry per table; an entry's index becomes its panel's TableOrder, which
                ' GetDataSetString later uses to write the entries back in the same sequence.
                Dim tables As String() = Report.ReportDataSet.Split(TableInfoClass.delimiterTable)  ''get comma delimited tables
                Dim strTableInfo As TableInfoClass
                Dim name As String
                Dim control As usrFilterPanel
                For i As Integer = 0 To tables.Length - 1
                    ''check for report designer settings.
                    strTableInfo = New TableInfoClass(tables(i)) 'tables includes all table parameters.

                    name = strTableInfo.TableName & "_usrFilterPanel"
                    ' The string indexer gives Nothing when no child has that name, so an existing
                    ' panel for the same table name is reused and keeps the TableOrder it was
                    ' created with.
                    control = Me.Controls.Item(name)

                    If control Is Nothing Then
                        strTableInfo.TableOrder = i
                        control = New usrFilterPanel(CurrentConnectionString, Me.Report, strTableInfo, QueryStatistics)

                        control.Name = name
                        control.Dock = DockStyle.Top

                        Me.Controls.Add(control)
                    End If
                    ' With DockStyle.Top, a control further back in z-order docks nearer the top,
                    ' so bringing each panel to front in list order stacks the panels top to
                    ' bottom in that order.
                    control.BringToFront()


                Next

                ' Each call adds one handler per panel to the shared event; RefreshUI and the
                ' HandleDestroyed handler remove the same number.
                For Each controlTemp As Control In Me.Controls
                    If TypeOf controlTemp Is TableInfoControlCustom Then
                        ''Add this eventhandler
                        AddHandler usrFilterPanel.TableInfoChanged, AddressOf fltpnl_TableInfoChanged
                    End If
                Next

            Else
                ' Single-query mode: one panel describes the report's whole query, built with an
                ' OleDb adapter type name.
                Dim strTableInfo As New TableInfoClass(CurrentConnectionString, "OleDb.OleDbDataAdapter", Report.QueryString, Report.QueryTableName, Report.QueryLayout) 'tables includes all table parameters.


                isDataSetFromWizard = False

                Me.QueryStringOriginal = strTableInfo.QueryString

                strTableInfo.FilterEditor = Report.QueryFilterEditor

                Dim name As String = strTableInfo.TableName & "_usrFilterPanel"

                Dim control As usrFilterPanel = Me.Controls.Item(name)

                If control Is Nothing Then
                    ' Only one panel exists in this mode, so its TableOrder is 0 and the filter
                    ' arrays have a single slot.
                    strTableInfo.TableOrder = 0
                    control = New usrFilterPanel(CurrentConnectionString, Me.Report, strTableInfo, QueryStatistics)
                    control.Name = name
                    control.Dock = DockStyle.Top

                    Me.Controls.Add(control)
                End If
                control.BringToFront()

                For Each controlTemp As Control In Me.Controls
                    If TypeOf controlTemp Is TableInfoControlCustom Then
                        ''Add this eventhandler
                        AddHandler usrFilterPanel.TableInfoChanged, AddressOf fltpnl_TableInfoChanged
                    End If
                Next
            End If
        Catch ex As Exception
            LogError.Write(ex, "SetDataSetString")
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Runs for a change in any panel. In dataset mode ReportDataSet is rebuilt from all panels.
    ''' Otherwise the combined filter text is spliced into a copy of QueryStringOriginal and stored
    ''' as QueryString, so the saved base itself is never modified. Clause detection upper-cases the
    ''' text and looks for keywords followed by a space.
    ''' </summary>
    Private Sub fltpnl_TableInfoChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        Try
            If isDataSetFromWizard Then
                Me.Report.ReportDataSet = GetDataSetString() 'setting dataset and sqlquerystring.
            Else
                Dim FilterString As String = GetFilterString() 'setting dataset and sqlquerystring.

                If FilterString <> String.Empty Then
                    If QueryStringOriginal.ToUpper.IndexOf("ORDER BY ") > -1 And QueryStringOriginal.ToUpper.IndexOf("GROUP BY ") > -1 Then
                        ' With both clauses present only a message is shown and QueryString keeps
                        ' its previous value, although the report is still marked changed below.
                        MessageBox.Show("The report designer does not support both ORDER BY and GROUP BY cluases in the SQL statment." & vbCr & vbCr & "Please remove the ORDER BY from the QUERY and add it as a sort condition at the bottom of the 'Columns' tab.", "Report Designer", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                    ElseIf QueryStringOriginal.ToUpper.IndexOf("ORDER BY ") > -1 Then
                        ' Split at the first ORDER BY. For SELECT * FROM T WHERE A=1 ORDER BY B
                        ' with filter C=2, the result is SELECT * FROM T WHERE A=1  AND C=2 ORDER
                        ' BY B.
                        Dim BeforeStuff As String = QueryStringOriginal.Substring(0, QueryStringOriginal.ToUpper.IndexOf("ORDER BY "))
                        Dim AfterStuff As String = QueryStringOriginal.Substring(QueryStringOriginal.ToUpper.IndexOf("ORDER BY "))

                        ' Only a " WHERE" outside parentheses before ORDER BY counts, and then
                        ' the filter is joined with AND.
                        If OuterWhereIndex(BeforeStuff) > -1 Then
                            Me.Report.QueryString = BeforeStuff & " AND " & FilterString & " " & AfterStuff
                        Else
                            Me.Report.QueryString = BeforeStuff & " WHERE " & FilterString & " " & AfterStuff
                        End If
                    ElseIf QueryStringOriginal.ToUpper.IndexOf("GROUP BY ") > -1 Then

                        ' CompareMethod.Text makes this split case-insensitive, and UNION ALL also
                        ' contains "UNION " with its space, so such a query splits here too; its
                        ' ALL stays at the start of the next part and survives the rejoin.
                        If Split(QueryStringOriginal.ToString, "UNION ", -1, CompareMethod.Text).Length > 1 Then
                            Dim QueryStringSplit() As String = Split(QueryStringOriginal.ToString, "UNION ", -1, CompareMethod.Text)
                            ' Unless UnionReplaceAllCriteria is set, only the last SELECT of the
                            ' union gets the filter.
                            If Me.Report.UnionReplaceAllCriteria = False Then
                                QueryStringSplit(QueryStringSplit.Length - 1) = AddFilterToPart(QueryStringSplit(QueryStringSplit.Length - 1), FilterString)
                            Else
                                For i As Integer = 0 To QueryStringSplit.Length - 1
                                    QueryStringSplit(i) = AddFilterToPart(QueryStringSplit(i), FilterString)
                                Next
                            End If
                            Dim newQueryString As String = String.Empty

                            For i As Integer = 0 To QueryStringSplit.Length - 1
                                ' Parts are trimmed and rejoined with single spaces around UNION,
                                ' which drops the trailing space AddFilterToPart leaves on a part
                                ' without GROUP BY.
                                newQueryString = newQueryString + IIf(newQueryString = String.Empty, "", " UNION ") + QueryStringSplit(i).Trim
                            Next

                            Me.Report.QueryString = newQueryString

                        ElseIf Split(QueryStringOriginal.ToString, "UNION All ", -1, CompareMethod.Text).Length > 1 Then
                            Dim QueryStringSplit() As String = Split(QueryStringOriginal.ToString, "UNION All ", -1, CompareMethod.Text)
                            If Me.Report.UnionReplaceAllCriteria = False Then
                                QueryStringSplit(QueryStringSplit.Length - 1) = QueryStringSplit(QueryStringSplit.Length - 1) + " WHERE " + FilterString
                            Else
                                For i As Integer = 0 To QueryStringSplit.Length - 1
                                    If QueryStringSplit(i).ToUpper.Contains(" WHERE") Then
                                        QueryStringSplit(i) = QueryStringSplit(i) & " AND " & FilterString
                                    Else
                                        QueryStringSplit(i) = QueryStringSplit(i) & " WHERE " & FilterString
                                    End If
                                Next
                            End If
                            Dim newQueryString As String = String.Empty

                            For i As Integer = 0 To QueryStringSplit.Length - 1
                                newQueryString = newQueryString + IIf(newQueryString = String.Empty, "", " UNION All ") + QueryStringSplit(i).Trim
                            Next

                            Me.Report.QueryString = newQueryString
                        ElseIf Me.Report.QueryString.ToUpper.LastIndexOf("UNION ALL") <> -1 Then

                            Me.Report.QueryString = Me.Report.QueryString.ToUpper.Substring(0, Me.Report.QueryString.ToUpper.LastIndexOf("WHERE ")) & " WHERE " & FilterString
                        Else
                            ' Split at the last GROUP BY. For SELECT a, COUNT(*) FROM T GROUP BY a
                            ' with filter b=1, the result is SELECT a, COUNT(*) FROM T  WHERE b=1
                            ' GROUP BY a.
                            Dim BeforeStuff As String = QueryStringOriginal.Substring(0, QueryStringOriginal.ToUpper.LastIndexOf("GROUP BY "))
                            Dim AfterStuff As String = QueryStringOriginal.Substring(QueryStringOriginal.ToUpper.LastIndexOf("GROUP BY "))

                            ' Any " WHERE" in BeforeStuff counts here, including one inside a
                            ' subquery, unlike the outer-only check used in the ORDER BY case.
                            If BeforeStuff.ToUpper.Contains(" WHERE") Then
                                Me.Report.QueryString = BeforeStuff & " AND " & FilterString & " " & AfterStuff
                            Else
                                Me.Report.QueryString = BeforeStuff & " WHERE " & FilterString & " " & AfterStuff
                            End If
                        End If

                    Else
                        If Split(QueryStringOriginal.ToString, "UNION ", -1, CompareMethod.Text).Length > 1 Then
                            Dim QueryStringSplit() As String = Split(QueryStringOriginal.ToString, "UNION ", -1, CompareMethod.Text)
                            If Me.Report.UnionReplaceAllCriteria = False Then
                                ' Without GROUP BY the filter is appended to the end of the last
                                ' part, joined with AND when that part already contains " WHERE".
                                QueryStringSplit(QueryStringSplit.Length - 1) = QueryStringSplit(QueryStringSplit.Length - 1) & IIf(QueryStringSplit(QueryStringSplit.Length - 1).ToUpper.Contains(" WHERE"), " AND ", " WHERE ").ToString & FilterString
                            Else
                                For i As Integer = 0 To QueryStringSplit.Length - 1
                                    If QueryStringSplit(i).ToUpper.Contains(" WHERE") Then
                                        QueryStringSplit(i) = QueryStringSplit(i) & " AND " & FilterString
                                    Else
                                        QueryStringSplit(i) = QueryStringSplit(i) & " WHERE " & FilterString
                                    End If

                                Next
                            End If
                            Dim newQueryString As String = String.Empty

                            For i As Integer = 0 To QueryStringSplit.Length - 1
                                newQueryString = newQueryString + IIf(newQueryString = String.Empty, "", " UNION ") + QueryStringSplit(i).Trim
                            Next

                            Me.Report.QueryString = newQueryString

                        ElseIf Split(QueryStringOriginal.ToString, "UNION All ", -1, CompareMethod.Text).Length > 1 Then
                            Dim QueryStringSplit() As String = Split(QueryStringOriginal.ToString, "UNION All ", -1, CompareMethod.Text)
                            If Me.Report.UnionReplaceAllCriteria = False Then
                                QueryStringSplit(QueryStringSplit.Length - 1) = QueryStringSplit(QueryStringSplit.Length - 1) + " WHERE " + FilterString
                            Else
                                For i As Integer = 0 To QueryStringSplit.Length - 1
                                    If QueryStringSplit(i).ToUpper.Contains(" WHERE") Then
                                        QueryStringSplit(i) = QueryStringSplit(i) & " AND " & FilterString
                                    Else
                                        QueryStringSplit(i) = QueryStringSplit(i) & " WHERE " & FilterString
                                    End If

                                Next
                            End If
                            Dim newQueryString As String = String.Empty

                            For i As Integer = 0 To QueryStringSplit.Length - 1
                                newQueryString = newQueryString + IIf(newQueryString = String.Empty, "", " UNION All ") + QueryStringSplit(i).Trim
                            Next

                            Me.Report.QueryString = newQueryString
                        ElseIf OuterWhereIndex(QueryStringOriginal) > -1 Then
                            ' 6 is the length of " WHERE", so WhereEnd points just past the
                            ' keyword. With filter C=3, SELECT * FROM T WHERE A=1 OR B=2 becomes
                            ' SELECT * FROM T WHERE ( A=1 OR B=2) AND C=3, so the OR cannot absorb
                            ' the filter.
                            Dim WhereEnd As Integer = OuterWhereIndex(QueryStringOriginal) + 6
                            Me.Report.QueryString = QueryStringOriginal.Substring(0, WhereEnd) & " (" & QueryStringOriginal.Substring(WhereEnd) & ") AND " & FilterString
                        Else
                            Me.Report.QueryString = QueryStringOriginal & " WHERE " & FilterString
                        End If
                    End If

                Else
                    ' An empty filter puts the unfiltered original back.
                    Me.Report.QueryString = QueryStringOriginal
                End If
            End If

            If Not DesignPanel Is Nothing Then
                ' Runs after every handled change, including the case where only the ORDER BY and
                ' GROUP BY message was shown.
                DesignPanel.ReportState = ReportState.Changed
            End If
        Catch ex As Exception
            LogError.Write(ex, "fltpnl_TableInfoChanged")
        End Try

    End Sub

    ''' <summary>
    ''' Index of the first " WHERE" outside parentheses, or -1.
    ''' </summary>
    Private Function OuterWhereIndex(ByVal sql As String) As Integer
        ' Depth counts open parentheses, so subquery WHERE clauses are passed over. In SELECT *
        ' FROM (SELECT x FROM t WHERE x=1) s WHERE y=2, only the second match, at depth 0, is
        ' returned. The index points at the space before WHERE.
        Dim upper As String = sql.ToUpper
        Dim depth As Integer = 0
        For i As Integer = 0 To upper.Length - 1
            If upper(i) = "("c Then
                depth += 1
            ElseIf upper(i) = ")"c Then
                depth -= 1
            ElseIf depth = 0 AndAlso String.CompareOrdinal(upper, i, " WHERE", 0, 6) = 0 Then
                Return i
            End If
        Next
        Return -1
    End Function

    ''' <summary>
    ''' Adds the filter to one SELECT of a union, before its last GROUP BY if it has one.
    ''' </summary>
    Private Function AddFilterToPart(ByVal part As String, ByVal FilterString As String) As String
        ' The last GROUP BY splits the part. For SELECT a FROM t GROUP BY a with filter b=1, the
        ' result is SELECT a FROM t  WHERE b=1 GROUP BY a; any " WHERE" before the split switches
        ' the joiner to AND.
        Dim groupIndex As Integer = part.ToUpper.LastIndexOf("GROUP BY ")
        ' With no GROUP BY the filter goes at the end and the part keeps a trailing space, which
        ' the caller's Trim removes.
        If groupIndex = -1 Then groupIndex = part.Length
        Dim BeforeStuff As String = part.Substring(0, groupIndex)
        Return BeforeStuff & IIf(BeforeStuff.ToUpper.Contains(" WHERE"), " AND ", " WHERE ").ToString & FilterString & " " & part.Substring(groupIndex)
    End Function

    ''' <summary>
    ''' Walks the subquery tree depth-first, passing FilterString down unchanged to every level; no
    ''' TreeNode is assigned, so each call returns Nothing.
    ''' </summary>
    Private Function LoadQuery(ByVal q As ActiveDatabaseSoftware.ActiveQueryBuilder.SubQuery, ByVal FilterString As String) As System.Windows.Forms.TreeNode
        Dim s As String
        For i As Integer = 0 To q.SubQueryCount - 1
            s = ""
            LoadQuery(q.SubQueries.Item(i), FilterString)
        Next
    End Function

End Class

End Namespace
