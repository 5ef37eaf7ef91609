' Builds a scrolling, fill-docked panel holding one filter panel per data table of a report, and
' writes the user's filter edits back into that report. The constructor stores the connection
' string, designer panels and report, then SetDataSetString picks a path. If the report carries a
' delimited ReportDataSet string, it builds one panel per table entry. Otherwise it builds a
' single panel from the report's query string. Each TableInfoChanged event, raised through the
' usrFilterPanel type, reaches fltpnl_TableInfoChanged, which either rebuilds ReportDataSet from
' all panels or splices the combined filter into the original query, then marks the design panel
' as changed.
Imports System.Data.OleDb
Imports System.Windows.Forms
Imports DevExpress.XtraReports.UI
Imports DevExpress.XtraReports.UserDesigner
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Reporting.Gallanex.ReportDesigner


Namespace CustomControls

    Public Class usrListDataTables
        Inherits Panel

        Private DesignPanel As XRDesignPanel
        Private PreviewPanel As Object
        Private _Report As XtraReportACT
        ''' <summary>
        ''' Set by SetDataSetString; it decides which branch fltpnl_TableInfoChanged takes.
        ''' </summary>
        Private isDataSetFromWizard As Boolean
        ''' <summary>
        ''' Unfiltered query captured when the panels are built. Each filter change rebuilds
        ''' Report.QueryString from this text, so a new filter replaces the previous one instead of
        ''' piling up. It is empty on the wizard path.
        ''' </summary>
        Private QueryStringOriginal As String
        Private CurrentConnectionString As String

        Public Property Report() As XtraReportACT
            Get
                Return _Report
            End Get
            Set(ByVal value As XtraReportACT)
                _Report = value
            End Set
        End Property

        Sub New(ByVal CurrentConnectionString As String, _
            ByVal DesignPanel As XRDesignPanel, _
            ByVal PreviewPanel As Object, _
                ByVal Report As XtraReportACT)
            Me.CurrentConnectionString = CurrentConnectionString
            Me.DesignPanel = DesignPanel
            Me.PreviewPanel = PreviewPanel
            ' Report must be assigned before SetDataSetString runs, because that method reads the
            ' report's data set and query properties.
            Me.Report = Report
            Me.Name = Report.ReportPath.ToString
            Me.AutoScroll = True
            SetDataSetString()
            Me.Dock = System.Windows.Forms.DockStyle.Fill
        End Sub

        ''' <summary>
        ''' Walks the filter panels and has each one refresh its filter editor. DoEvents lets
        ''' pending window messages run between panels. Errors are logged, not rethrown.
        ''' </summary>
        Public Sub UpdateFilters()
            Try
                Dim fltpnl As usrFilterPanel

                For Each ctl As Control In Me.Controls
                    If TypeOf ctl Is TableInfoControlCustom Then
                        fltpnl = CType(ctl, usrFilterPanel)
                        fltpnl.lblTableName.Focus()
                        fltpnl.UpdateFilterEditor1()
                        System.Windows.Forms.Application.DoEvents()
                    End If
                Next
            Catch ex As Exception
                LogError.Write(ex, "UpdateFilters")
            End Try
        End Sub

        ''' <summary>
        ''' Works in two passes. The first counts the filter panels, and the second slots each
        ''' panel's filter string in by its TableOrder, so the output follows TableOrder and not
        ''' control order. For example, panels with TableOrder 1 "B=2" and TableOrder 0 "A=1" give
        ''' "A=1", the delimiter, then "B=2". On an exception the error is logged and the function
        ''' returns Nothing.
        ''' </summary>
        Public Function GetFilterString() As String
            Try
                Dim iCount As Integer = 0
                For Each ctl As Control In Me.Controls
                    If TypeOf ctl Is TableInfoControlCustom Then
                        iCount += 1
                    End If
                Next

                ' TableOrder values must be distinct and within 0 to count-1; an out-of-range
                ' value throws and lands in the Catch.
                Dim ary(iCount - 1) As String
                For Each ctl As Control In Me.Controls
                    If TypeOf ctl Is TableInfoControlCustom Then
                        Dim strFilterString As String = CType(ctl, usrFilterPanel).getFilterString
                        ary(CType(ctl, usrFilterPanel).getTableInfo.TableOrder) = strFilterString
                    End If
                Next

                Dim strQueryFilterString As String = String.Empty
                For Each strString As String In ary
                    ' A delimiter is added only once the accumulated text is non-empty, so leading
                    ' empty entries add no delimiter.
                    strQueryFilterString += IIf(strQueryFilterString = String.Empty, String.Empty, TableInfoClass.delimiterTable) + strString
                Next

                Return strQueryFilterString
            Catch ex As Exception
                LogError.Write(ex, "GetFilterString")
            End Try
        End Function

        ''' <summary>
        ''' Same ordering and joining as GetFilterString, but it collects each panel's full
        ''' table-info string. The result is the delimited text that SetDataSetString later splits
        ''' back into tables.
        ''' </summary>
        Public Function GetDataSetString() As String
            Try
                Dim iCount As Integer = 0
                For Each ctl As Control In Me.Controls
                    If TypeOf ctl Is TableInfoControlCustom Then
                        iCount += 1
                    End If
                Next

                Dim ary(iCount - 1) As String
                For Each ctl As Control In Me.Controls
                    If TypeOf ctl Is TableInfoControlCustom Then
                        Dim strFilterString As String = CType(ctl, usrFilterPanel).getTableInfoString
                        ary(CType(ctl, usrFilterPanel).getTableInfo.TableOrder) = strFilterString
                    End If
                Next

                Dim strQueryFilterString As String = String.Empty
                For Each strString As String In ary
                    strQueryFilterString += IIf(strQueryFilterString = String.Empty, String.Empty, TableInfoClass.delimiterTable) + strString
                Next

                Return strQueryFilterString
            Catch ex As Exception
                LogError.Write(ex, "GetDataSetString")
            End Try
        End Function

        ''' <summary>
        ''' Unhooks the change handler, removes and disposes every child control, then rebuilds the
        ''' panels from the report's current state.
        ''' </summary>
        Public Sub RefreshUI()
            Try
                For Each ctl As Control In Me.Controls
                    If TypeOf ctl Is TableInfoControlCustom Then
                        RemoveHandler usrFilterPanel.TableInfoChanged, AddressOf fltpnl_TableInfoChanged
                    End If
                Next

                ' Copying the children to an array before clearing means the Dispose loop does not
                ' walk the collection it is emptying.
                Dim oldControls(Me.Controls.Count - 1) As Control
                Me.Controls.CopyTo(oldControls, 0)
                Me.Controls.Clear()
                For Each oldCtl As Control In oldControls
                    oldCtl.Dispose()
                Next

                SetDataSetString()
            Catch ex As Exception
                LogError.Write(ex, "RefreshUI")
            End Try
        End Sub

        ''' <summary>
        ''' Panels are keyed by table name plus "_usrFilterPanel". An existing panel with that key
        ''' is reused, and only new panels get a TableOrder. Because every panel is docked Top and
        ''' brought to front in turn, the last table is docked last, so the panels stack top to
        ''' bottom in table order.
        ''' </summary>
        Public Sub SetDataSetString()
            Dim strTableNames As String()
            Dim iCount As Integer

            Try
                ' A non-empty ReportDataSet selects the wizard path, with one panel per delimited
                ' table entry.
                If Me.Report.ReportDataSet <> String.Empty Then
                    isDataSetFromWizard = True
                    QueryStringOriginal = String.Empty

                    'The report has been created by the design wizard
                    strTableNames = Me.Report.ReportDataSet.Split(TableInfoClass.delimiterTable)

                    For iCount = 0 To strTableNames.Length - 1
                        Dim tbl As New TableInfoClass(strTableNames(iCount))
                        Dim key As String = tbl.TableName + "_usrFilterPanel"
                        ' Indexing Controls by a missing key yields Nothing, which triggers
                        ' creation of a new panel below.
                        Dim flPanel As usrFilterPanel = CType(Me.Controls(key), usrFilterPanel)

                        If flPanel Is Nothing Then
                            tbl.TableOrder = iCount
                            flPanel = New usrFilterPanel(CurrentConnectionString, Report, tbl)
                            flPanel.Name = key
                            flPanel.Dock = System.Windows.Forms.DockStyle.Top
                            Me.Controls.Add(flPanel)
                        End If
                        flPanel.BringToFront()
                    Next

                    'Add the TableChanged Event to every control
                    For Each ctl As Control In Me.Controls
                        If TypeOf ctl Is TableInfoControlCustom Then
                            AddHandler usrFilterPanel.TableInfoChanged, AddressOf fltpnl_TableInfoChanged
                        End If
                    Next

                    ' Returning here keeps the wizard path from also building the single-query
                    ' panel.
                    Return
                End If

                'The report has been created by the user from scratch using the XtraReportDesigner
                Dim track As New TableInfoClass(CurrentConnectionString, _
                                                            "OleDb.OleDbDataAdapter", _
                                                             Report.QueryString, _
                                                             Report.QueryTableName, _
                                                             Report.QueryLayout)
                ' Query path: one table-info object is built from the report's query string, table
                ' name and layout, and always gets TableOrder 0.
                isDataSetFromWizard = False
                QueryStringOriginal = track.QueryString

                track.FilterEditor = Report.QueryFilterEditor
                Dim key2 As String = track.TableName + "_usrFilterPanel"
                Dim flPanel2 As usrFilterPanel = CType(Me.Controls(key2), usrFilterPanel)

                If flPanel2 Is Nothing Then
                    track.TableOrder = 0
                    flPanel2 = New usrFilterPanel(CurrentConnectionString, Report, track)
                    flPanel2.Name = key2
                    flPanel2.Dock = System.Windows.Forms.DockStyle.Top
                    Me.Controls.Add(flPanel2)
                End If
                flPanel2.BringToFront()

                ' The search is case-sensitive and uses the last "WHERE ". If the query already
                ' filters, the editor and fields button are hidden and the text after "WHERE " is
                ' shown as a label. For example, "SELECT * FROM T WHERE A=1" shows "A=1".
                If track.QueryString.LastIndexOf("WHERE ") > -1 Then
                    flPanel2.FilterEditor1.Visible = False
                    flPanel2.cboParentFilter.Visible = False
                    flPanel2.cboParentFilter.Visible = False
                    flPanel2.uiBtnFields.Visible = False
                    flPanel2.cboParentFilter.Visible = True
                    flPanel2.lblQueryString.Text = track.QueryString.Substring(track.QueryString.LastIndexOf("WHERE ") + 6).ToString
                    flPanel2.lblQueryString.Visible = True

                End If

                'Add the TableChanged Event to every control
                For Each ctl As Control In Me.Controls
                    If TypeOf ctl Is TableInfoControlCustom Then
                        AddHandler usrFilterPanel.TableInfoChanged, AddressOf fltpnl_TableInfoChanged
                    End If
                Next

            Catch ex As Exception
                LogError.Write(ex, "SetDataSetString")
            End Try
        End Sub

        ''' <summary>
        ''' Pushes the panels' state back into the report. On the wizard path it rewrites
        ''' ReportDataSet. On the query path it inserts the combined filter as a WHERE clause into
        ''' QueryStringOriginal.
        ''' </summary>
        Private Sub fltpnl_TableInfoChanged(ByVal sender As System.Object, _
                          ByVal e As System.EventArgs)
            Try
                If isDataSetFromWizard Then
                    Report.ReportDataSet = GetDataSetString()
                Else
                    Dim QueryFilterString As String = GetFilterString()

                    If QueryFilterString <> String.Empty Then
                        ' The keyword checks use upper-cased text, so they are case-insensitive.
                        ' When both clauses appear, only the warning is shown and
                        ' Report.QueryString keeps its previous value.
                        If ((QueryStringOriginal.ToUpper.IndexOf("ORDER BY ") > -1) And (QueryStringOriginal.ToUpper.IndexOf("GROUP BY ") > -1)) Then
                            MessageBox.Show("The report designer does not support both ORDER BY and GROUP BY cluases in the SQL statment." & vbCr & vbCr & _
                                            "Please remove the ORDER BY from the QUERY and add it as a sort condition at the bottom of the 'Columns' tab.", "Report Designer", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Warning)
                        Else
                            If QueryStringOriginal.ToUpper.IndexOf("ORDER BY ") > -1 Then
                                ' The WHERE clause goes before the ORDER BY. For example, "SELECT
                                ' * FROM T ORDER BY A" with filter "B=1" becomes "SELECT * FROM T
                                ' WHERE B=1 ORDER BY A".
                                Dim str1 As String = QueryStringOriginal.Substring(0, QueryStringOriginal.ToUpper.IndexOf("ORDER BY "))
                                Dim str2 As String = QueryStringOriginal.Substring(QueryStringOriginal.ToUpper.IndexOf("ORDER BY "))
                                Report.QueryString = str1 & " WHERE " & QueryFilterString & " " & str2

                            ElseIf QueryStringOriginal.ToUpper.IndexOf("GROUP BY ") > -1 Then
                                ' GROUP BY is split the same way, so the WHERE clause lands before
                                ' the grouping.
                                Dim str1 As String = QueryStringOriginal.Substring(0, QueryStringOriginal.ToUpper.IndexOf("GROUP BY "))
                                Dim str2 As String = QueryStringOriginal.Substring(QueryStringOriginal.ToUpper.IndexOf("GROUP BY "))
                                Report.QueryString = str1 & " WHERE " & QueryFilterString & " " & str2

                            Else
                                Report.QueryString = QueryStringOriginal & " WHERE " & QueryFilterString

                            End If
                        End If
                    Else
                        ' An empty combined filter restores the unfiltered query.
                        Report.QueryString = QueryStringOriginal
                    End If
                End If

                ' Flagging the report as changed lets the designer treat the filter edit as an
                ' unsaved modification; a Nothing design panel is skipped.
                If DesignPanel IsNot Nothing Then
                    DesignPanel.ReportState = ReportState.Changed
                End If
            Catch ex As Exception
                LogError.Write(ex, "fltpnl_TableInfoChanged")
            End Try

        End Sub

    End Class

End Namespace
