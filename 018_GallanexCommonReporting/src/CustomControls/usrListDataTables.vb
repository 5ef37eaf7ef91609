' Shows one filter panel per data table of a report and turns the panels' edits back into the
' report's data definition. SetDataSetString builds the panels, either from the delimited table
' list in Report.ReportDataSet or from the report's single query. It stores that query in
' QueryStringOriginal and sets the mode flag isDataSetFromWizard, so it must run before any filter
' change is handled. When a panel raises TableInfoChanged, the handler either writes the joined
' table strings back to ReportDataSet, or injects the joined filter into the original SQL and
' stores the result in Report.QueryString. After that it flags the design panel as changed.
Imports ActiveDatabaseSoftware.ActiveQueryBuilder
Imports DevExpress.XtraReports.UserDesigner

Namespace CustomControls
Public Class usrListDataTables
    Inherits Panel
    Private DesignPanel As DevExpress.XtraReports.UserDesigner.XRDesignPanel
    Private PreviewPanel As Object
    Private _Report As Gallanex.ReportDesigner.XtraReportACT
    ''' <summary>
    ''' Set by SetDataSetString: True when the panels come from ReportDataSet, False when they come
    ''' from the report's query; fltpnl_TableInfoChanged branches on it.
    ''' </summary>
    Private isDataSetFromWizard As Boolean
    ''' <summary>
    ''' Unfiltered SQL that every filter change rebuilds Report.QueryString from, so filters never
    ''' pile up on each other; it is cleared in wizard mode.
    ''' </summary>
    Private Property QueryStringOriginal As String
    Private CurrentConnectionString As String

    Public Event UpdateReport(ByVal reportName As Gallanex.ReportDesigner.XtraReportACT)
    Public Property QueryStatistics As QueryStatistics
    Public Property Report As Gallanex.ReportDesigner.XtraReportACT
        Get
            Return _Report
        End Get
        Set(value As Gallanex.ReportDesigner.XtraReportACT)
            _Report = value
        End Set
    End Property

    ''' <summary>
    ''' The panel takes the report path as its Name, and it fills its host and scrolls, because the
    ''' filter panels stack inside it docked to the top.
    ''' </summary>
    Public Sub New(ByVal CurrentConnectionString As String, ByVal DesignPanel As DevExpress.XtraReports.UserDesigner.XRDesignPanel, ByVal PreviewPanel As Object, ByVal Report As Gallanex.ReportDesigner.XtraReportACT, ByVal QueryStatistics As QueryStatistics)
        Me.CurrentConnectionString = CurrentConnectionString
        Me.DesignPanel = DesignPanel
        Me.PreviewPanel = PreviewPanel
        Me.Report = Report
        Me.QueryStatistics = QueryStatistics
        Me.Name = Report.ReportPath.ToString
        Me.AutoScroll = True
        Me.Dock = DockStyle.Fill
    End Sub

    ''' <summary>
    ''' Detaches the two filter-panel event handlers when the window handle goes away, so those
    ''' events no longer call into this instance.
    ''' </summary>
    Private Sub meHandleDestroyed() Handles Me.HandleDestroyed
        For Each x1 As Control In Me.Controls
            If TypeOf x1 Is TableInfoControlCustom Then
                ' The events are reached through usrFilterPanel itself, not through x1, so looping
                ' over the children only repeats the same removal.
                RemoveHandler usrFilterPanel.TableInfoChanged, AddressOf fltpnl_TableInfoChanged
                RemoveHandler usrFilterPanel.UpdateReport, AddressOf fltpnl_UpdateReport
            End If
        Next


    End Sub
    Public Sub SetQueryStringOriginal(ByVal queryString As String)
        Me.QueryStringOriginal = queryString
    End Sub
    ''' <summary>
    ''' Asks each filter panel to refresh its filter editor. Focus moves to the panel's name label
    ''' first, and DoEvents lets queued window messages run before the next panel is handled. Errors
    ''' are logged, not raised.
    ''' </summary>
    Public Sub UpdateFilters()
        Try
            For Each x1 As Control In Me.Controls
                If TypeOf x1 Is TableInfoControlCustom Then
                    Dim x2 As usrFilterPanel = x1
                    x2.lblTableName.Focus()
                    x2.UpdateFilterEditor1()
                    Application.DoEvents()
                End If

            Next

        Catch ex As Exception
            Utilities.LogError.Write(ex, "UpdateFilters")
        End Try
    End Sub
    ''' <summary>
    ''' Joins the filter strings of all panels in TableOrder, separated by
    ''' TableInfoClass.delimiterTable. Panels with orders 0, 1 and 2 and filters "a", "b" and "c"
    ''' give a, b and c joined by the delimiter. No delimiter is added while the running text is
    ''' still empty, so filters "", "b" give just "b". With no panels the result is an empty string.
    ''' Any exception is logged and Nothing is returned.
    ''' </summary>
    Public Function GetFilterString() As String
        Try

            Dim DTCount As Integer = 0
            For Each x1 As Control In Me.Controls
                If TypeOf x1 Is TableInfoControlCustom Then
                    DTCount = DTCount + 1
                End If
            Next
            ' The array has one slot per panel, and each panel writes into the slot given by its
            ' TableOrder, not its position in Controls. An order at or beyond the count throws, so
            ' the Catch returns Nothing.
            Dim StringArray(DTCount - 1) As String

            For Each x1 As Control In Me.Controls
                If TypeOf x1 Is TableInfoControlCustom Then
                    Dim x2 As usrFilterPanel = x1
                    Dim tmp As String = x2.getFilterString
                    StringArray(x2.getTableInfo.TableOrder) = tmp
                End If
            Next
            Dim sb As String = String.Empty

            For Each s As String In StringArray
                sb = sb + (IIf(sb = String.Empty, String.Empty, TableInfoClass.delimiterTable) + s)
            Next

            Return sb
        Catch ex As Exception
            Utilities.LogError.Write(ex, "GetFilterString")
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Same counting, ordering and joining as GetFilterString, but each panel gives its full
    ''' table-info string. The result is what fltpnl_TableInfoChanged writes back to
    ''' Report.ReportDataSet in wizard mode.
    ''' </summary>
    Public Function GetDataSetString() As String
        Try

            Dim DTCount As Integer = 0
            For Each x1 As Control In Me.Controls
                If TypeOf x1 Is TableInfoControlCustom Then
                    DTCount = DTCount + 1
                End If
            Next
            Dim StringArray(DTCount - 1) As String

            For Each x1 As Control In Me.Controls
                If TypeOf x1 Is TableInfoControlCustom Then
                    Dim x2 As usrFilterPanel = x1
                    Dim tmp As String = x2.getTableInfoString
                    StringArray(x2.getTableInfo.TableOrder) = tmp
                End If
            Next
            Dim sb As String = String.Empty

            For Each s As String In StringArray
                sb = sb + (IIf(sb = String.Empty, String.Empty, TableInfoClass.delimiterTable) + s)
            Next

            Return sb
        Catch ex As Exception
            Utilities.LogError.Write(ex, "GetDataSetString")
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Tears down every child control and rebuilds the panels from the report's current state
    ''' through SetDataSetString.
    ''' </summary>
    Public Sub RefreshUI()
        Try


            For Each x1 As Control In Me.Controls
                If TypeOf x1 Is TableInfoControlCustom Then
                    RemoveHandler usrFilterPanel.TableInfoChanged, AddressOf fltpnl_TableInfoChanged
                    RemoveHandler usrFilterPanel.UpdateReport, AddressOf fltpnl_UpdateReport
                End If
            Next
            ' The children are copied out before Clear, so that Dispose is called on a fixed array
            ' rather than on the collection being emptied.
            Dim oldControls(Me.Controls.Count - 1) As Control
            Me.Controls.CopyTo(oldControls, 0)
            Me.Controls.Clear()
            For Each oldCtl As Control In oldControls
                oldCtl.Dispose()
            Next
            SetDataSetString()
        Catch ex As Exception
            Utilities.LogError.Write(ex, "RefreshUI")
        End Try
    End Sub
    ''' <summary>
    ''' Creates any missing filter panels for the report and wires their events. A non-empty
    ''' ReportDataSet is split into one TableInfoClass per table, with TableOrder taken from its
    ''' position in the list. Otherwise one TableInfoClass is built from the report's query, table
    ''' name, layout and filter editor.
    ''' </summary>
    Public Sub SetDataSetString()
        Dim arr() As String
        Try
            If Report.ReportDataSet <> String.Empty Then
                isDataSetFromWizard = True
                QueryStringOriginal = String.Empty
                ' Example: a data set holding three table strings separated by the delimiter gives
                ' arr.Length 3 and panels with TableOrder 0, 1 and 2.
                arr = Report.ReportDataSet.Split(TableInfoClass.delimiterTable)
                Dim i As Integer
                For i = 0 To arr.Length - 1
                    Dim TmpTableInfo As New TableInfoClass(arr(i))
                    Dim x1 As String = TmpTableInfo.TableName & "_usrFilterPanel"
                    ' Looks up the child by its key; a panel already present under that name is
                    ' reused and keeps its own TableOrder, and only a missing one is created.
                    Dim FP1 As usrFilterPanel = Me.Controls(x1)
                    If FP1 Is Nothing Then
                        TmpTableInfo.TableOrder = i
                        FP1 = New usrFilterPanel(CurrentConnectionString, Report, TmpTableInfo, QueryStatistics)
                        FP1.Name = x1
                        FP1.Dock = DockStyle.Top
                        Me.Controls.Add(FP1)
                    End If
                    ' Docked-top controls are laid out in reverse z-order. Bringing each panel to
                    ' the front in list order therefore stacks them top to bottom in table order.
                    FP1.BringToFront()
                Next
                For Each x1 As Control In Me.Controls
                    If TypeOf x1 Is TableInfoControlCustom Then
                        ' The handler is removed before it is added, so repeated calls to this
                        ' method leave one subscription instead of piling up duplicates.
                        RemoveHandler usrFilterPanel.TableInfoChanged, AddressOf fltpnl_TableInfoChanged
                        RemoveHandler usrFilterPanel.UpdateReport, AddressOf fltpnl_UpdateReport
                        AddHandler usrFilterPanel.TableInfoChanged, AddressOf fltpnl_TableInfoChanged
                        AddHandler usrFilterPanel.UpdateReport, AddressOf fltpnl_UpdateReport
                    End If
                Next

            Else
                Dim TmpTableInfo As TableInfoClass

                ' Query mode: QueryStringOriginal keeps the query as TableInfoClass holds it.
                ' Every later filter change rebuilds Report.QueryString from this copy.
                TmpTableInfo = New TableInfoClass(CurrentConnectionString, "OleDb.OleDbDataAdapter", Report.QueryString, Report.QueryTableName, Report.QueryLayout)
                isDataSetFromWizard = False
                QueryStringOriginal = TmpTableInfo.QueryString
                TmpTableInfo.FilterEditor = Report.QueryFilterEditor
                Dim x1 As String = TmpTableInfo.TableName & "_usrFilterPanel"
                Dim FP1 As usrFilterPanel = Me.Controls(x1)
                If FP1 Is Nothing Then
                    TmpTableInfo.TableOrder = 0
                    FP1 = New usrFilterPanel(CurrentConnectionString, Report, TmpTableInfo, QueryStatistics)
                    FP1.Name = x1
                    FP1.Dock = DockStyle.Top
                    Me.Controls.Add(FP1)
                End If
                FP1.BringToFront()
                For Each ctl As Control In Me.Controls
                    If TypeOf ctl Is TableInfoControlCustom Then
                        RemoveHandler usrFilterPanel.TableInfoChanged, AddressOf fltpnl_TableInfoChanged
                        RemoveHandler usrFilterPanel.UpdateReport, AddressOf fltpnl_UpdateReport
                        AddHandler usrFilterPanel.TableInfoChanged, AddressOf fltpnl_TableInfoChanged
                        AddHandler usrFilterPanel.UpdateReport, AddressOf fltpnl_UpdateReport
                    End If
                Next
            End If

        Catch ex As Exception
            Utilities.LogError.Write(ex, "SetDataSetString")
        End Try

    End Sub
    ''' <summary>
    ''' Walks the report's control tree recursively and adds a filter panel for each XRSubreport it
    ''' finds. Each subreport's layout is loaded from its ReportSourceUrl into a temporary report,
    ''' and its query, table name, layout and filter editor feed a new TableInfoClass with
    ''' TableOrder 0.
    ''' </summary>
    Public Function AddSubReportFilterPanels(ByVal currentControl As System.ComponentModel.IComponent) As Control
        Try
            For Each ctrl As System.ComponentModel.IComponent In CType(currentControl, DevExpress.XtraReports.UI.XRControl).Controls
                If ctrl.GetType Is GetType(DevExpress.XtraReports.UI.XRSubreport) Then
                    Dim TmpReport As New Gallanex.ReportDesigner.XtraReportACT
                    TmpReport.LoadLayout(CType(ctrl, DevExpress.XtraReports.UI.XRSubreport).ReportSourceUrl)
                    TmpReport.ReportPath = CType(ctrl, DevExpress.XtraReports.UI.XRSubreport).ReportSourceUrl
                    ' The subreport's query stays with its own panel: the report's base query and
                    ' mode stay as SetDataSetString set them.
                    Dim TmpTableInfo As New TableInfoClass(CurrentConnectionString, "OleDb.OleDbDataAdapter", TmpReport.QueryString, TmpReport.QueryTableName, TmpReport.QueryLayout)
                    TmpTableInfo.FilterEditor = TmpReport.QueryFilterEditor
                    Dim x1 As String = CType(ctrl, DevExpress.XtraReports.UI.XRControl).Name & "_usrFilterPanel"
                    Dim FP1 As usrFilterPanel = Me.Controls(x1)
                    If FP1 Is Nothing Then
                        TmpTableInfo.TableOrder = 0
                        ' The new panel's table name and control name are set to the subreport
                        ' control's name in upper case.
                        TmpTableInfo.TableName = CType(ctrl, DevExpress.XtraReports.UI.XRControl).Name.ToUpper
                        FP1 = New usrFilterPanel(CurrentConnectionString, Report, TmpTableInfo, QueryStatistics)
                        FP1.Name = CType(ctrl, DevExpress.XtraReports.UI.XRControl).Name.ToUpper
                        FP1.Dock = DockStyle.Top
                        Me.Controls.Add(FP1)
                    End If
                    FP1.BringToFront()
                Else
                    ' Any control that is not a subreport is searched for nested controls by the
                    ' same method.
                    ctrl = AddSubReportFilterPanels(ctrl)
                    If ctrl IsNot Nothing Then
                        Return ctrl
                    End If
                End If
            Next
        Catch ex As Exception
            Throw ex
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Forwards a panel's update request to this control's listeners, passing the report it edits.
    ''' </summary>
    Private Sub fltpnl_UpdateReport(ByVal sender As Object, ByVal e As System.EventArgs)
        RaiseEvent UpdateReport(Report)
    End Sub
    ''' <summary>
    ''' Rebuilds the report's data definition after any panel's filter changes. In wizard mode the
    ''' joined table strings replace ReportDataSet. Otherwise the joined filter is merged into
    ''' QueryStringOriginal according to which clauses it has: ORDER BY, GROUP BY, UNION parts or a
    ''' plain WHERE. The result goes to Report.QueryString, and an empty filter restores the
    ''' original query.
    ''' </summary>
    Private Sub fltpnl_TableInfoChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If isDataSetFromWizard Then
                Report.ReportDataSet = GetDataSetString()
            Else
                Dim RepFilterString As String = GetFilterString()
                If RepFilterString <> String.Empty Then
                    ' A query holding both ORDER BY and GROUP BY only shows a warning;
                    ' Report.QueryString is left as it was.
                    If (QueryStringOriginal.ToUpper.IndexOf("ORDER BY ") > -1 And QueryStringOriginal.ToUpper.IndexOf("GROUP BY ") > -1) Then

                        MessageBox.Show("The report designer does not support both ORDER BY and GROUP BY cluases in the SQL statment." & vbCr & _
                        vbCr & _
                        "Please remove the ORDER BY from the QUERY and add it as a sort condition at the bottom of the 'Columns' tab.", "Report Designer", _
                        MessageBoxButtons.OK, MessageBoxIcon.Exclamation, _
                        MessageBoxDefaultButton.Button1)
                    ElseIf QueryStringOriginal.ToUpper.IndexOf("ORDER BY ") > -1 Then
                        ' The query is split at the first "ORDER BY ", and the filter goes just
                        ' before it. "SELECT a FROM t ORDER BY a" with filter "x=1" becomes
                        ' "SELECT a FROM t  WHERE x=1 ORDER BY a".
                        Dim A1 As String = QueryStringOriginal.Substring(0, QueryStringOriginal.ToUpper.IndexOf("ORDER BY "))
                        Dim A2 As String = QueryStringOriginal.Substring(QueryStringOriginal.ToUpper.IndexOf("ORDER BY "))
                        ' Only a " WHERE" outside parentheses before ORDER BY switches the join
                        ' word to AND.
                        If OuterWhereIndex(A1) > -1 Then
                            Report.QueryString = A1 + " AND " + RepFilterString + " " + A2
                        Else
                            Report.QueryString = A1 + " WHERE " + RepFilterString + " " + A2
                        End If
                    ElseIf QueryStringOriginal.ToUpper.IndexOf("GROUP BY ") > -1 Then
                        ' Split with CompareMethod.Text matches "UNION " in any letter case. When
                        ' UnionReplaceAllCriteria is False, only the last SELECT gets the filter;
                        ' otherwise every part does.
                        If Split(QueryStringOriginal.ToString, "UNION ", -1, CompareMethod.Text).Length > 1 Then

                            Dim sArray() As String = Split(QueryStringOriginal.ToString, "UNION ", -1, CompareMethod.Text)
                            If Me.Report.UnionReplaceAllCriteria = False Then
                                sArray(sArray.Length - 1) = AddFilterToPart(sArray(sArray.Length - 1), RepFilterString)
                            Else
                                For i As Integer = 0 To sArray.Length - 1
                                    sArray(i) = AddFilterToPart(sArray(i), RepFilterString)
                                Next
                            End If
                            Dim Query As String = String.Empty
                            For i As Integer = 0 To sArray.Length - 1
                                ' The parts are trimmed and joined again with " UNION "; the first
                                ' part gets no leading separator.
                                Query = Query + IIf(Query = String.Empty, "", " UNION ") + sArray(i).Trim
                            Next
                            Report.QueryString = Query

                        ElseIf Split(QueryStringOriginal.ToString, "UNION All ", -1, CompareMethod.Text).Length > 1 Then

                            Dim sArray() As String = Split(QueryStringOriginal.ToString, "UNION All ", -1, CompareMethod.Text)
                            If Me.Report.UnionReplaceAllCriteria = False Then
                                sArray(sArray.Length - 1) = sArray(sArray.Length - 1) + " WHERE " + RepFilterString
                            Else
                                For i As Integer = 0 To sArray.Length - 1
                                    If sArray(i).ToUpper.Contains(" WHERE") Then
                                        sArray(i) = sArray(i) + " AND " + RepFilterString
                                    Else
                                        sArray(i) = sArray(i) + " WHERE " + RepFilterString
                                    End If
                                Next
                            End If
                            Dim Query As String = String.Empty
                            For i As Integer = 0 To sArray.Length - 1
                                Query = Query + IIf(Query = String.Empty, "", " UNION All ") + sArray(i).Trim
                            Next
                            Report.QueryString = Query

                        Else
                            ' With no union in the original, the current Report.QueryString is
                            ' checked for "UNION ALL". If found, it is upper-cased and cut at its
                            ' last "WHERE ", and the filter is put after a new WHERE.
                            If Report.QueryString.ToUpper().LastIndexOf("UNION ALL") <> -1 Then
                                Report.QueryString = Report.QueryString.ToUpper.Substring(0, Report.QueryString.ToUpper.LastIndexOf("WHERE ")) + " WHERE " + RepFilterString
                            Else
                                ' The query is split at the last "GROUP BY ", so the filter lands
                                ' before the grouping. Any " WHERE" in the front part, even inside
                                ' a subquery, makes the join word AND.
                                Dim A1 As String = QueryStringOriginal.Substring(0, QueryStringOriginal.ToUpper.LastIndexOf("GROUP BY "))
                                Dim A2 As String = QueryStringOriginal.Substring(QueryStringOriginal.ToUpper.LastIndexOf("GROUP BY "))
                                If A1.ToUpper.Contains(" WHERE") Then
                                    Report.QueryString = A1 + " AND " + RepFilterString + " " + A2
                                Else
                                    Report.QueryString = A1 + " WHERE " + RepFilterString + " " + A2
                                End If

                            End If
                        End If

                    Else
                        If Split(QueryStringOriginal.ToString, "UNION ", -1, CompareMethod.Text).Length > 1 Then
                            Dim sArray() As String = Split(QueryStringOriginal.ToString, "UNION ", -1, CompareMethod.Text)
                            If Me.Report.UnionReplaceAllCriteria = False Then
                                ' Only the last SELECT of the union is filtered, joined with AND
                                ' if that part already holds " WHERE" and with WHERE if not.
                                sArray(sArray.Length - 1) = sArray(sArray.Length - 1) + IIf(sArray(sArray.Length - 1).ToUpper.Contains(" WHERE"), " AND ", " WHERE ").ToString + RepFilterString
                            Else
                                For i As Integer = 0 To sArray.Length - 1
                                    If sArray(i).ToUpper.Contains(" WHERE") Then
                                        sArray(i) = sArray(i) + " AND " + RepFilterString
                                    Else
                                        sArray(i) = sArray(i) + " WHERE " + RepFilterString
                                    End If
                                Next
                            End If
                            Dim Query As String = String.Empty
                            For i As Integer = 0 To sArray.Length - 1
                                Query = Query + IIf(Query = String.Empty, "", " UNION ") + sArray(i).Trim
                            Next
                            Report.QueryString = Query
                        ElseIf Split(QueryStringOriginal.ToString, "UNION All ", -1, CompareMethod.Text).Length > 1 Then
                            ' UNION All parts are handled like the UNION parts above and joined
                            ' again with " UNION All ".
                            Dim sArray() As String = Split(QueryStringOriginal.ToString, "UNION All ", -1, CompareMethod.Text)
                            If Me.Report.UnionReplaceAllCriteria = False Then
                                sArray(sArray.Length - 1) = sArray(sArray.Length - 1) + " WHERE " + RepFilterString
                            Else
                                For i As Integer = 0 To sArray.Length - 1
                                    If sArray(i).ToUpper.Contains(" WHERE") Then
                                        sArray(i) = sArray(i) + " AND " + RepFilterString
                                    Else
                                        sArray(i) = sArray(i) + " WHERE " + RepFilterString
                                    End If
                                Next
                            End If
                            Dim Query As String = String.Empty
                            For i As Integer = 0 To sArray.Length - 1
                                Query = Query + IIf(Query = String.Empty, "", " UNION All ") + sArray(i).Trim
                            Next
                            Report.QueryString = Query
                        Else
                            If OuterWhereIndex(QueryStringOriginal) > -1 Then
                                ' The query is left unchanged when it already holds the filter
                                ' text, compared without regard to case.
                                If QueryStringOriginal.ToUpper.Contains(RepFilterString.ToUpper) = False Then
                                    ' WhereEnd points just past "WHERE". The existing condition is
                                    ' wrapped in parentheses so an OR in it cannot bind to the new
                                    ' filter. "SELECT * FROM t WHERE a=1 OR b=2" with filter "c=3"
                                    ' becomes "SELECT * FROM t WHERE ( a=1 OR b=2) AND c=3".
                                    Dim WhereEnd As Integer = OuterWhereIndex(QueryStringOriginal) + 6
                                    Report.QueryString = QueryStringOriginal.Substring(0, WhereEnd) + " (" + QueryStringOriginal.Substring(WhereEnd) + ") AND " + RepFilterString
                                End If
                            Else
                                If QueryStringOriginal.ToUpper.Contains(RepFilterString.ToUpper) = False Then
                                    Report.QueryString = QueryStringOriginal + " WHERE " + RepFilterString
                                End If
                            End If
                        End If
                    End If

                Else
                    ' An empty joined filter means no panel restricts anything, so the report goes
                    ' back to the unfiltered query.
                    Report.QueryString = QueryStringOriginal
                End If

            End If

            ' Every path, including wizard mode and the warning case, marks the designer's report
            ' as changed.
            If Me.DesignPanel IsNot Nothing Then
                DesignPanel.ReportState = ReportState.Changed
            End If

        Catch ex As Exception
            Utilities.LogError.Write(ex, "fltpnl_TableInfoChanged")
        End Try
    End Sub
    ''' <summary>
    ''' Index of the first " WHERE" outside parentheses, or -1.
    ''' </summary>
    Private Function OuterWhereIndex(ByVal sql As String) As Integer
        ' Tracks parenthesis depth while scanning: "(" raises it and ")" lowers it. A " WHERE"
        ' counts only at depth 0, and the scan compares ordinally against the upper-cased copy. In
        ' "SELECT * FROM (SELECT x FROM t WHERE y=1) s WHERE z=2", the first " WHERE" is at depth
        ' 1 and skipped, so the index of the second is returned.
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
        ' The last "GROUP BY " marks where the filter goes. Without one the split point is the end
        ' of the part, so the filter is appended with a trailing space. "SELECT a, COUNT(*) FROM t
        ' GROUP BY a" with "b=1" becomes "SELECT a, COUNT(*) FROM t  WHERE b=1 GROUP BY a".
        Dim groupIndex As Integer = part.ToUpper.LastIndexOf("GROUP BY ")
        If groupIndex = -1 Then groupIndex = part.Length
        Dim A1 As String = part.Substring(0, groupIndex)
        Return A1 + IIf(A1.ToUpper.Contains(" WHERE"), " AND ", " WHERE ").ToString + FilterString + " " + part.Substring(groupIndex)
    End Function

    Private Function LoadQuery(ByVal q As SubQuery, ByVal FilterString As String) As TreeNode
        Dim strOut As String
        For i As Integer = 0 To q.SubQueryCount - 1
            strOut = ""
            LoadQuery(q.SubQueries(i), FilterString)
        Next
        Return Nothing
    End Function


End Class
End Namespace
