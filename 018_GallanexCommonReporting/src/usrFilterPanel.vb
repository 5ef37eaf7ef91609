' Lets a user build a row filter for one report table with a Janus FilterEditor attached to a
' GridEX grid, then turns that filter into SQL text. The text is kept on a TableInfoClass or
' spliced into the report's query. Both constructors set up the parent-relation combo and then
' call UpdatePanelUI, which binds the grid to data and points the editor at it. Each filter change
' runs UpdateFilterEditor1, which calls the recursive GetFilterCondition, saves the grid layout as
' text and raises the shared TableInfoChanged event. Drop-down values for a field come from
' DISTINCT queries built in FilterEditor1_FetchFieldValues.
Imports DevExpress.CodeParser
Imports DevExpress.XtraReports.UI
Imports System.IO
Imports ActiveDatabaseSoftware.ActiveQueryBuilder.View
Imports Gallanex.Common.Data
Imports System.ComponentModel
Imports Act.Framework
Imports Gallanex.Common.Utilities
Imports Janus.Windows.GridEX
Imports Act.Shared.Collections
Imports DevExpress.XtraReports.UserDesigner

Partial Public Class usrFilterPanel
    Inherits Global.Gallanex.Common.Reporting.CustomControls.TableInfoControlCustom

    ''' <summary>
    ''' The report whose data source, query string and saved filter layout this panel reads and
    ''' rewrites; UpdateFilterEditor1 may cut or extend its QueryString directly.
    ''' </summary>
    Private Report As Gallanex.ReportDesigner.XtraReportACT
    ''' <summary>
    ''' Height of PanelFilter captured near the end of construction; FilterEditor1_ClientSizeChanged
    ''' never sizes the grandparent container below it.
    ''' </summary>
    Private StartHeight As Integer = 0
    ''' <summary>
    ''' Carries the SQL filter string, the serialized grid layout, the parent-relation index and the
    ''' field drop-down flag for one table. It is a reference type, so the first constructor shares
    ''' the caller's object and edits written here are seen by the caller too.
    ''' </summary>
    Private TableInfo As TableInfoClass
    ''' <summary>
    ''' Connection used for the View button's fetch and for the DISTINCT value lookups;
    ''' UpdatePanelUI uses the report's own CurrentConnectionString instead.
    ''' </summary>
    Private CurrentConnectionString As String

    Public Delegate Sub UIEventHandler(ByVal sender As Object, ByVal e As System.EventArgs)

    ''' <summary>
    ''' Both events are Shared, so a handler attached once hears raises from every panel instance.
    ''' The sender passed is the TableInfo object, which may be Nothing, not the panel, and it is
    ''' how a handler tells which table changed.
    ''' </summary>
    Public Shared Event TableInfoChanged As UIEventHandler
    ''' <summary>
    ''' Raised only from the update button, right after TableInfoChanged, so handlers of this event
    ''' see a TableInfo state that was already announced.
    ''' </summary>
    Public Shared Event UpdateReport As UIEventHandler
    ''' <summary>
    ''' Output-column metadata from the query builder; GetFilterCondition searches it to map a grid
    ''' field name onto the query's real column expression or alias.
    ''' </summary>
    Dim QueryStatistics As ActiveDatabaseSoftware.ActiveQueryBuilder.QueryStatistics

    ''' <summary>
    ''' Passes straight through to TableInfo, so it requires a TableInfo to be set.
    ''' </summary>
    ReadOnly Property getTableInfoString() As String
        Get
            Return TableInfo.getTableInfoString
        End Get
    End Property

    ''' <summary>
    ''' Turns a Nothing filter into an empty string so callers can concatenate or compare the result
    ''' without a null check; TableInfo itself must still be set.
    ''' </summary>
    ReadOnly Property getFilterString() As String
        Get
            If TableInfo.FilterString Is Nothing Then
                Return String.Empty
            Else
                Return TableInfo.FilterString
            End If
        End Get
    End Property
    ReadOnly Property getTableInfo() As TableInfoClass
        Get
            Return TableInfo
        End Get
    End Property
    ''' <summary>
    ''' Swaps the object used by later filter edits but neither rebuilds the combo nor rebinds the
    ''' grid; those keep showing the previous object until a button handler reruns UpdatePanelUI.
    ''' </summary>
    Property setTableInfo() As TableInfoClass
        Get
            Return TableInfo
        End Get
        Set(ByVal value As TableInfoClass)
            TableInfo = value
        End Set
    End Property

    ''' <summary>
    ''' Opens the panel on an existing TableInfoClass and, unlike the other constructor, restores
    ''' the grid layout saved in its FilterEditor text. TableInfo is passed ByRef but never
    ''' reassigned, so only the shared object matters.
    ''' </summary>
    Sub New(ByVal CurrentConnectionString As String, ByVal Report As Gallanex.ReportDesigner.XtraReportACT, ByRef TableInfo As TableInfoClass, _
            ByVal QueryStatistics As ActiveDatabaseSoftware.ActiveQueryBuilder.QueryStatistics)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        Me.Report = Report
        Me.CurrentConnectionString = CurrentConnectionString
        Me.QueryStatistics = QueryStatistics
        ' Add any initialization after the InitializeComponent() call.
        Me.TableInfo = TableInfo
        ' Failures while building the combo or reloading the layout are logged, and construction
        ' still goes on to capture the height and run UpdatePanelUI.
        Try
            ' A table with no parent gets one hidden "All <table>" entry; the combo keeps no
            ' selection, so RelationParentFilter is not touched.
            If Me.TableInfo.TableNameParent = String.Empty Then
                cboParentFilter.Items.Clear()
                cboParentFilter.Items.Add("All " & Me.TableInfo.TableName)
                cboParentFilter.Visible = False
            Else
                ' Item order is the contract with RelationParentFilter: index 0 shows every parent
                ' row, 1 only parents having child rows, 2 only parents without. For parent ORDERS
                ' and child LINES the items read "All Orders", "Only Orders with Lines" and "Only
                ' Orders without Lines".
                cboParentFilter.Items.Clear()
                cboParentFilter.Items.Add("All " & StrConv(Me.TableInfo.TableNameParent, VbStrConv.ProperCase))
                cboParentFilter.Items.Add("Only " & StrConv(Me.TableInfo.TableNameParent, VbStrConv.ProperCase) & " with " & StrConv(Me.TableInfo.TableName, VbStrConv.ProperCase))
                cboParentFilter.Items.Add("Only " & StrConv(Me.TableInfo.TableNameParent, VbStrConv.ProperCase) & " without " & StrConv(Me.TableInfo.TableName, VbStrConv.ProperCase))
                Try
                    ' Setting SelectedIndex fires cboParentFilter_SelectedIndexChanged, which
                    ' writes the index back and raises TableInfoChanged while the panel is still
                    ' being built. A stored -1 is accepted by the combo and reset to 0 just below;
                    ' an index past the last item throws and is logged, leaving no selection.
                    cboParentFilter.SelectedIndex = Me.TableInfo.RelationParentFilter
                    If cboParentFilter.SelectedIndex < 0 Or cboParentFilter.SelectedIndex > 3 Then
                        cboParentFilter.SelectedIndex = 0
                    End If

                Catch ex As Exception
                    LogError.Write(ex, "usrFilterPanel:New:cboParentFilter.SelectedIndex")
                End Try
            End If

            ' FilterEditor holds a GridEX layout serialized as text by UpdateFilterEditor1.
            ' LoadLayoutFile reads from a stream, so the text is written to a temporary file and
            ' loaded back, which restores the column settings and filter condition saved earlier.
            If Me.TableInfo.FilterEditor <> String.Empty Then
                Dim strFilePath As String = System.IO.Path.GetTempPath() & System.IO.Path.GetRandomFileName()

                ' The writer is disposed before the read stream opens, so the whole text is
                ' flushed to disk first.
                Using objWriter = New StreamWriter(strFilePath)
                    objWriter.Write(Me.TableInfo.FilterEditor.ToString())
                End Using
                Using oFileStream As FileStream = New FileStream(strFilePath, _
                                        FileMode.Open, FileAccess.Read, FileShare.Read)
                    GridEX.LoadLayoutFile(oFileStream)
                End Using
                ' The temp file is deleted only after a successful load; an exception jumps
                ' straight to the outer Catch and skips the deletion.
                If System.IO.File.Exists(strFilePath) Then
                    System.IO.File.Delete(strFilePath)
                End If
            End If

        Catch ex As Exception
            LogError.Write(ex, "usrFilterPanel:New")
        End Try
        ' Set before UpdatePanelUI, so if reloading the editor there fires ClientSizeChanged, the
        ' height clamp already has its minimum.
        StartHeight = PanelFilter.Height
        UpdatePanelUI()
    End Sub

    ''' <summary>
    ''' Opens the panel from a bare query string. A new TableInfoClass is built from the connection,
    ''' the adapter type name, the query, and the report's table name and saved layout text. No
    ''' layout file is loaded into the grid here, so the grid starts from whatever UpdatePanelUI
    ''' retrieves.
    ''' </summary>
    Sub New(ByVal CurrentConnectionString As String, ByVal Report As Gallanex.ReportDesigner.XtraReportACT, ByRef QueryString As String, _
            ByVal QueryStatistics As ActiveDatabaseSoftware.ActiveQueryBuilder.QueryStatistics)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        Me.Report = Report
        Me.CurrentConnectionString = CurrentConnectionString
        Me.QueryStatistics = QueryStatistics
        ' Add any initialization after the InitializeComponent() call.
        TableInfo = New TableInfoClass(CurrentConnectionString, "OleDb.OleDbDataAdapter", QueryString, Report.QueryTableName, Report.QueryFilterEditor)
        Try
            ' Same combo rules as the other constructor: a hidden single entry without a parent,
            ' otherwise three entries whose indexes map to RelationParentFilter.
            If TableInfo.TableNameParent = String.Empty Then
                cboParentFilter.Items.Clear()
                cboParentFilter.Items.Add("All " & TableInfo.TableName)
                cboParentFilter.Visible = False
            Else
                cboParentFilter.Items.Clear()
                cboParentFilter.Items.Add("All " & StrConv(TableInfo.TableNameParent, VbStrConv.ProperCase))
                cboParentFilter.Items.Add("Only " & StrConv(TableInfo.TableNameParent, VbStrConv.ProperCase) & " with " & StrConv(TableInfo.TableName, VbStrConv.ProperCase))
                cboParentFilter.Items.Add("Only " & StrConv(TableInfo.TableNameParent, VbStrConv.ProperCase) & " without " & StrConv(TableInfo.TableName, VbStrConv.ProperCase))
                Try
                    cboParentFilter.SelectedIndex = TableInfo.RelationParentFilter
                    If cboParentFilter.SelectedIndex < 0 Or cboParentFilter.SelectedIndex > 3 Then
                        cboParentFilter.SelectedIndex = 0
                    End If

                Catch ex As Exception
                    LogError.Write(ex, "usrFilterPanel:New:cboParentFilter.SelectedIndex")
                End Try
            End If

        Catch ex As Exception
            LogError.Write(ex, "usrFilterPanel:New")
        End Try
        StartHeight = PanelFilter.Height
        UpdatePanelUI()
    End Sub
    ''' <summary>
    ''' Binds the grid in two passes, then attaches the editor. The first pass looks up the table by
    ''' name in the report's current DataSet, falling back to its first table. The second refetches
    ''' through Data.GetDataSet with the report's own connection and rebinds, falling back again to
    ''' the report's first table when the fetch lacks the named table. Column structure is retrieved
    ''' only when the grid has no RootTable, so an existing layout and filter survive repeat calls.
    ''' </summary>
    Private Sub UpdatePanelUI()
        Try
            lblTableName.Text = TableInfo.TableName
            If Report.DataSource IsNot Nothing Then
                ' DataSet.Tables(name) yields Nothing for an unknown name, which triggers the
                ' first-table fallback; for a table named LINES missing from a two-table set, the
                ' grid shows Tables(0).
                GridEX.DataSource = CType(Report.DataSource, DataSet).Tables(TableInfo.TableName)
                If GridEX.DataSource Is Nothing And CType(Report.DataSource, DataSet).Tables.Count > 0 Then
                    GridEX.DataSource = CType(Report.DataSource, DataSet).Tables(0)
                End If
            End If

            Dim myds As DataSet
            ' This fetch replaces whatever the first pass bound, so the grid ends on fresh data
            ' whenever the named table is in the result; its flags (True, True) differ from the
            ' View button's (False, True).
            myds = Data.GetDataSet(Me.Report.CurrentConnectionString, Me.Report.CurrentDatabase,
                                   Me.Report.ReportDataSet, Me.Report.QueryString, Me.Report.QueryTableName, True, True)
            GridEX.DataSource = myds.Tables(TableInfo.TableName)
            If GridEX.DataSource Is Nothing Then
                If Report.DataSource IsNot Nothing Then
                    If CType(Report.DataSource, DataSet).Tables.Count > 0 Then
                        GridEX.DataSource = CType(Report.DataSource, DataSet).Tables(0)
                    End If

                End If
            End If

            ' Keeping an existing RootTable preserves loaded column settings;
            ' uiBtnClearCirteria_Click sets it to Nothing first to force a fresh structure.
            If GridEX.RootTable Is Nothing Then
                GridEX.RetrieveStructure()
            Else

            End If

        Catch ex As Exception
            ' Only the missing-table message is shown to the user, as an informational box on the
            ' default desktop; any other binding error is only logged.
            If ex.Message.ToString.Contains("table does not exist or has no fields.") Then
                Dim ErrMessage As String = "Cannot run the report at this time."
                ErrMessage &= ControlChars.Cr & ControlChars.Cr & "REASON: " & ex.Message
                ErrMessage &= ControlChars.Cr & ControlChars.Cr & "SOLUTION: Add the table template using Impact or Impact Custom Tables Plus"
                MessageBox.Show(ErrMessage, "Impact", MessageBoxButtons.OK, MessageBoxIcon.Information, _
                        MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly)
            Else
                LogError.Write(ex, "updatePanel:DataSource")
            End If

        End Try
        ' Kept in its own Try so the editor is still attached to the grid when binding failed;
        ' Reload makes the editor pick up the grid's current columns.
        Try
            FilterEditor1.SourceControl = GridEX
            FilterEditor1.Reload()
        Catch ex As Exception
            LogError.Write(ex, "updatePanel:FilterEditor1")
        End Try
    End Sub

    ''' <summary>
    ''' Walks every control of each detail band returned by DetailBandList. For a bound XRLabel, the
    ''' text after the last dot of its first binding's DataMember names a grid column, which is made
    ''' visible and given FilterEditType 2. Each cell of an XRTable only produces a message box, and
    ''' page-info and group-header controls are passed over. Any error, including a missing
    ''' RootTable, is logged and ends the walk.
    ''' </summary>
    Private Sub FilterEditorPopulateFieldsFromReport(ByVal Report As Gallanex.ReportDesigner.XtraReportACT)
        Try

            For Each Band As DetailBand In Global.Gallanex.Common.Reporting.Report.DetailBandList(Report)
                For Each Control As XRControl In CType(Band, XRControl).Controls
                    If Control.GetType Is GetType(XRTable) Then
                        Dim reportTable As XRTable
                        reportTable = Control
                        For Each rowTest As XRTableRow In reportTable
                            For Each CellTest As XRTableCell In rowTest
                                MessageBox.Show("DevExpress.XtraReports.UI.XRTable control", "Function:ACTDataTable", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                            Next
                        Next
                    ElseIf Control.GetType Is GetType(XRLabel) Then
                        If CType(Control, XRLabel).DataBindings.Count > 0 Then
                            Dim FieldName As String = CType(Control, XRLabel).DataBindings(0).DataMember
                            Dim labelcolumn As Janus.Windows.GridEX.GridEXColumn = Nothing
                            ' A DataMember of "Orders.Status" targets column "Status"; one with no
                            ' dot keeps its whole text as the column key.
                            labelcolumn = GridEX.RootTable.Columns(FieldName.Split(".")(FieldName.Split(".").Length - 1))
                            If labelcolumn IsNot Nothing Then
                                GridEX.RootTable.Columns(FieldName.Split(".")(FieldName.Split(".").Length - 1)).Visible = True
                                GridEX.RootTable.Columns(FieldName.Split(".")(FieldName.Split(".").Length - 1)).FilterEditType = 2
                            End If
                        End If
                    ElseIf Control.GetType Is GetType(XRPageInfo) Then
                    ElseIf Control.GetType Is GetType(GroupHeaderBand) Then
                    End If

                Next

            Next
        Catch ex As Exception
            LogError.Write(ex, "FilterEditorPopulateFieldsFromReport")
        End Try

    End Sub

    ''' <summary>
    ''' Entry point for the visibility walk, starting at the grid's root table; tablename is passed
    ''' down unchanged. Errors are logged here as well as in the recursive method.
    ''' </summary>
    Private Sub GridExUpdateVisibility(ByVal tablename As String, ByVal fieldName As String, ByVal AllColumns As Boolean)
        Try
            GridExUpdateVisibilityRecursive(tablename, fieldName, AllColumns, GridEX.RootTable)

        Catch ex As Exception
            LogError.Write(ex, "GridExUpdateVisibility")
        End Try
    End Sub
    ''' <summary>
    ''' With AllColumns set, each column in this table and in all descendant child tables becomes
    ''' visible exactly when its FilterEditType is 2, and hidden otherwise. Without it, only the
    ''' column named fieldName is touched, in this table and in each descendant that has such a
    ''' column.
    ''' </summary>
    Private Sub GridExUpdateVisibilityRecursive(ByVal tablename As String, ByVal fieldName As String, ByVal AllColumns As Boolean, ByVal RootTable As Janus.Windows.GridEX.GridEXTable)
        Try
            If AllColumns Then
                For Each tmpColumn As GridEXColumn In RootTable.Columns
                    If tmpColumn.FilterEditType = 2 Then
                        tmpColumn.Visible = True
                    Else
                        tmpColumn.Visible = False

                    End If
                Next
                For Each tmpgridExtable As GridEXTable In RootTable.ChildTables
                    GridExUpdateVisibilityRecursive(tablename, fieldName, AllColumns, tmpgridExtable)
                Next
            Else
                ' A table lacking fieldName is skipped without error, so the walk still reaches
                ' its child tables.
                If Not RootTable.Columns(fieldName) Is Nothing Then
                    If RootTable.Columns(fieldName).FilterEditType = 2 Then
                        RootTable.Columns(fieldName).Visible = True
                    Else
                        RootTable.Columns(fieldName).Visible = False

                    End If
                End If

                ' Each child's fieldName column is set once inside the recursive call and again
                ' right after it; both apply the same FilterEditType test, so the result is the
                ' same.
                For Each tmpgridExtable As GridEXTable In RootTable.ChildTables
                    GridExUpdateVisibilityRecursive(tablename, fieldName, AllColumns, tmpgridExtable)
                    If tmpgridExtable.Columns(fieldName) IsNot Nothing Then
                        If tmpgridExtable.Columns(fieldName).FilterEditType = 2 Then
                            tmpgridExtable.Columns(fieldName).Visible = True
                        Else
                            tmpgridExtable.Columns(fieldName).Visible = False

                        End If
                    End If
                Next

            End If
        Catch ex As Exception
            LogError.Write(ex, "GridExUpdateVisibilityRecursive")
        End Try
    End Sub
    ''' <summary>
    ''' Replaces Report.DataSource with a fresh fetch before showing the raw grid. Without a
    ''' TableInfo, the report's QueryTableName picks the table. Any exception is logged and shown
    ''' to the user.
    ''' </summary>
    Private Sub uiBtnView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnView.Click
        Try
            Report.DataSource = Data.GetDataSet(CurrentConnectionString, Me.Report.CurrentDatabase, Me.Report.ReportDataSet, Me.Report.QueryString, Me.Report.QueryTableName, False, True)

            Dim RawDataGridForm As frmRawDataGrid
            If TableInfo IsNot Nothing Then
                RawDataGridForm = New frmRawDataGrid(Nothing, CType(Report.DataSource, DataSet).Tables(TableInfo.TableName))

            Else
                RawDataGridForm = New frmRawDataGrid(Nothing, CType(Report.DataSource, DataSet).Tables(Me.Report.QueryTableName))
            End If

            RawDataGridForm.ShowDialog()
        Catch ex As Exception
            LogError.Write(ex, "uiBtnView_Click")
            MessageBox.Show(ex.Message, "Impact", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Nulling RootTable makes UpdatePanelUI rebuild the grid structure without the saved layout or
    ''' filter. UpdateFilterEditor1 then recomputes the stored strings from whatever condition the
    ''' reloaded editor holds; when it holds none, the stored filter, the saved layout and the
    ''' query's WHERE clause are all cleared.
    ''' </summary>
    Private Sub uiBtnClearCirteria_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnClearCirteria.Click
        Try
            GridEX.RootTable = Nothing
            UpdatePanelUI()
            UpdateFilterEditor1()
        Catch ex As Exception
            LogError.Write(ex, "uiBtnClearCirteria_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Resizes the editor's grandparent so the whole editor plus Panel5 fits, never below
    ''' StartHeight. With an editor client height of 120 and Panel5 at 30 the target is 151; with
    ''' StartHeight 200 it becomes 200. Width follows the editor's client width, and exceptions are
    ''' discarded without logging.
    ''' </summary>
    Private Sub FilterEditor1_ClientSizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles FilterEditor1.ClientSizeChanged
        Try
            Dim MyHeight As Integer = CType(sender, Janus.Windows.FilterEditor.FilterEditor).ClientSize.Height + 1 + Panel5.Height
            Dim MyWidth As Integer = CType(sender, Janus.Windows.FilterEditor.FilterEditor).ClientSize.Width
            If MyHeight < StartHeight Then
                MyHeight = StartHeight
            End If
            If CType(sender, Janus.Windows.FilterEditor.FilterEditor).Parent.Parent IsNot Nothing Then
                CType(sender, Janus.Windows.FilterEditor.FilterEditor).Parent.Parent.ClientSize = New System.Drawing.Size(MyWidth, MyHeight)
            End If

        Catch ex As Exception
        End Try

    End Sub


    ''' <summary>
    ''' Flips TableInfo.ColumnsFilterDropDowns and tells the user which field set the 'Choose Field'
    ''' list will use. The flag is only toggled here; UpdatePanelUI is rerun afterwards to rebind
    ''' the grid and reload the editor. With no TableInfo nothing is toggled.
    ''' </summary>
    Private Sub uiBtnFields_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnFields.Click
        Try
            If TableInfo IsNot Nothing Then
                If TableInfo.ColumnsFilterDropDowns Then
                    MessageBox.Show("The 'Choose Field' drop down will ONLY display fields on the report.", "Impact Report Designer", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                    TableInfo.ColumnsFilterDropDowns = False
                Else
                    MessageBox.Show("The  'Choose Field' drop down will now display ALL field fields from the database.", "Impact Report Designer", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                    TableInfo.ColumnsFilterDropDowns = True
                End If
            End If
            UpdatePanelUI()

        Catch ex As Exception
            LogError.Write(ex, "uiBtnFields_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Supplies the editor's value drop-down for the chosen field by running a DISTINCT query.
    ''' Without a TableInfo query string it queries the base table directly; with one it finds the
    ''' field in the query's select list and queries that item's owner table. When no query can be
    ''' built or fetched, e is left unchanged.
    ''' </summary>
    Private Sub FilterEditor1_FetchFieldValues(ByVal sender As Object, ByVal e As Janus.Windows.FilterEditor.FetchFieldValuesEventArgs) Handles FilterEditor1.FetchFieldValues
        Try
            ' The cursor set here is not restored anywhere in this method.
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            Dim TempTable As DataTable = Nothing

            Dim strColumnName As String = String.Empty
            Dim strColumnOwner As String = String.Empty
            ' For table ORDERS and field Status the query is SELECT DISTINCT [ORDERS].[Status]
            ' FROM [ORDERS] ORDER BY [Status] ASC.
            If TableInfo.QueryString = String.Empty Then
                TempTable = Data.GetDataTable(CurrentConnectionString, "SELECT DISTINCT [" & TableInfo.TableName & "].[" & e.FilterCondition.Field.DataMember & "] FROM [" & TableInfo.TableName & "] ORDER BY [" & e.FilterCondition.Field.DataMember & "] ASC", "Distinct")
            Else
                Dim sqlStr As String = String.Empty
                ' Fallback used when no select-list item matches the field: the same DISTINCT
                ' query against TableInfo.TableName, without a table prefix.
                sqlStr = "SELECT DISTINCT [" & e.FilterCondition.Field.DataMember & "] FROM [" & TableInfo.TableName & "] ORDER BY [" & e.FilterCondition.Field.DataMember & "] ASC"
                ' The query is uppercased before parsing, so every comparison below uses the
                ' uppercased field name. Removing "SELECT " and cutting at the first "FROM" leaves
                ' only the select list: "select o.Status, c.Name as CName from ..." becomes
                ' "O.STATUS, C.NAME AS CNAME ". Query text without "FROM" makes Substring throw,
                ' which is logged and yields no value list.
                Dim SelectColumns As String = TableInfo.QueryString.ToUpper.Replace("SELECT ", "")
                SelectColumns = SelectColumns.Substring(0, SelectColumns.IndexOf("FROM"))
                Dim booSQLAdded As Boolean = True
                ' Items are split on commas; when several items match, the last match decides
                ' sqlStr.
                For Each strArrayColumn As String In Split(SelectColumns, ",")

                    ' An item matches when it ends with the field name bare, bracketed or after a
                    ' dot, so field CName matches "C.NAME AS CNAME".
                    If strArrayColumn.Trim.EndsWith(e.FilterCondition.Field.DataMember.ToUpper.Trim) Or strArrayColumn.Trim.EndsWith("[" & e.FilterCondition.Field.DataMember.ToUpper.Trim & "]") Or strArrayColumn.Trim.EndsWith("." & e.FilterCondition.Field.DataMember.ToUpper.Trim) Then
                        ' A bracketed GROUP is unbracketed first; the owner and column steps below
                        ' put brackets back uniformly.
                        If strArrayColumn.Contains("[GROUP]") Then
                            strArrayColumn = strArrayColumn.Replace("[GROUP]", "GROUP")
                        End If
                        ' An item without a dot has no owner to query, so sqlStr is cleared and no
                        ' values are fetched unless a later item matches.
                        If strArrayColumn.IndexOf(".") = -1 Then
                            sqlStr = String.Empty
                        Else
                            ' The owner is the text before the first dot and the column is the
                            ' rest, with any " AS alias" cut off: "C.NAME AS CNAME" gives owner
                            ' "[C]" and column "[NAME]" after bracketing.
                            strColumnOwner = strArrayColumn.Substring(0, strArrayColumn.IndexOf(".")).Trim
                            strColumnName = strArrayColumn.Substring(strArrayColumn.IndexOf(".") + 1).Trim
                            If strColumnName.Contains(" AS ") Then
                                strColumnName = strColumnName.Substring(0, strColumnName.IndexOf(" AS "))
                            End If
                            If Not strColumnName.StartsWith("[") Then
                                strColumnName = "[" & strColumnName
                            End If
                            If Not strColumnName.EndsWith("]") Then
                                strColumnName = strColumnName & "]"
                            End If
                            If Not strColumnOwner.StartsWith("[") Then
                                strColumnOwner = "[" & strColumnOwner
                            End If
                            If Not strColumnOwner.EndsWith("]") Then
                                strColumnOwner = strColumnOwner & "]"
                            End If
                            ' An owner of [COMPANY1] is queried as [COMPANY].
                            If strColumnOwner = "[COMPANY1]" Then
                                strColumnOwner = "[COMPANY]"
                            End If
                            ' The owner serves as both prefix and FROM source, so values come from
                            ' the owner table, not from the full query: owner [C] and column
                            ' [NAME] give SELECT DISTINCT [C].[NAME] FROM [C] ORDER BY [NAME]
                            ' ASC.
                            sqlStr = "SELECT DISTINCT " & strColumnOwner & "." & strColumnName & " FROM " & strColumnOwner & " ORDER BY " & strColumnName & "  ASC"
                        End If
                    End If
                Next
                If sqlStr <> String.Empty Then
                    TempTable = Data.GetDataTable(CurrentConnectionString, sqlStr, "Distinct")
                End If
            End If


            ' Null values are skipped and each remaining value is its own display text; setting
            ' HasValueList to True makes the editor offer these values for the condition.
            If TempTable IsNot Nothing Then
                Dim ValueList As Janus.Data.IJanusValueItemCollection

                ValueList = New Janus.Windows.GridEX.GridEXValueListItemCollection
                If strColumnName IsNot String.Empty Then
                    For Each row As Object In TempTable.Rows
                        If row(0) IsNot System.DBNull.Value Then
                            ValueList.Add(row(0), row(0).ToString())
                        End If
                    Next
                Else
                    For Each row As Object In TempTable.Rows
                        If row(0) IsNot System.DBNull.Value Then
                            ValueList.Add(row(0), row(0).ToString())
                        End If

                    Next
                End If
                e.HasValueList = Janus.Windows.FilterEditor.TriState.[True]
                e.ValueList = ValueList
            End If

        Catch ex As Exception
            LogError.Write(ex, "FilterEditor1_FetchFieldValues")
        End Try

    End Sub

    ''' <summary>
    ''' Persists the editor's current condition in one of two places. With a TableInfo, the SQL text
    ''' goes into TableInfo.FilterString and the layout into TableInfo.FilterEditor, mirrored to
    ''' Report.QueryFilterEditor. Without one, the text replaces everything after the last "WHERE "
    ''' in Report.QueryString, or is appended as a new WHERE clause, and the layout goes to
    ''' Report.QueryFilterEditor. An empty condition clears all of these. TableInfoChanged is raised
    ''' at the end unless an exception was logged first.
    ''' </summary>
    Friend Sub UpdateFilterEditor1()
        Try
            If FilterEditor1.FilterCondition IsNot Nothing Then
                Dim FilterString As String
                If TableInfo IsNot Nothing Then
                    TableInfo.FilterString = GetFilterCondition(FilterEditor1.FilterCondition)
                Else
                    ' The search is case-sensitive. "SELECT * FROM T" with condition B='2' becomes
                    ' "SELECT * FROM T WHERE B='2'"; "SELECT * FROM T WHERE A='1'" becomes "SELECT
                    ' * FROM T WHERE B='2'", dropping the old condition.
                    If Report.QueryString.LastIndexOf("WHERE ") = -1 Then
                        Report.QueryString &= " WHERE " & GetFilterCondition(FilterEditor1.FilterCondition)
                    Else
                        FilterString = ""
                        Report.QueryString = Report.QueryString.Substring(0, Report.QueryString.LastIndexOf("WHERE ")) & "WHERE " & GetFilterCondition(FilterEditor1.FilterCondition)

                    End If

                End If
                ' Applied to the grid before saving, so the saved layout carries the condition
                ' that the first constructor restores later; it also replaces whatever node
                ' GetFilterCondition left on the grid during recursion.
                GridEX.RootTable.FilterCondition = FilterEditor1.FilterCondition
                Try
                    ' SaveLayoutFile writes to a stream, so the layout round-trips through a temp
                    ' file to become text; the file is closed before it is read back and deleted
                    ' afterwards.
                    Dim strFilePath As String = System.IO.Path.GetTempPath() & System.IO.Path.GetRandomFileName()
                    Using input As FileStream = New FileStream(strFilePath, FileMode.Create, _
                        FileAccess.ReadWrite, FileShare.ReadWrite)
                        GridEX.SaveLayoutFile(input)

                    End Using
                    Using objReader = New StreamReader(strFilePath)

                        If TableInfo IsNot Nothing Then
                            TableInfo.FilterEditor = objReader.ReadToEnd
                        Else
                            Report.QueryFilterEditor = objReader.ReadToEnd
                        End If
                    End Using
                    If System.IO.File.Exists(strFilePath) Then
                        System.IO.File.Delete(strFilePath)
                    End If

                Catch ex As Exception
                    LogError.Write(ex, "Me.TableInfo.FilterEditor =objReader.ReadToEnd")
                End Try
                ' Keeps the report's copy of the layout in step with the TableInfo copy.
                If TableInfo IsNot Nothing Then
                    Report.QueryFilterEditor = TableInfo.FilterEditor
                End If
            Else
                ' No condition: the stored filter and layout text are emptied, and the query loses
                ' everything from its first " WHERE ", found without regard to case.
                If TableInfo IsNot Nothing Then
                    TableInfo.FilterString = String.Empty
                    TableInfo.FilterEditor = String.Empty
                End If
                Report.QueryFilterEditor = String.Empty
                If Not Report.QueryString.ToUpper.IndexOf(" WHERE ") = -1 Then
                    Dim newQueryString As String = Report.QueryString.Substring(0, Report.QueryString.ToUpper.IndexOf(" WHERE "))
                    Report.QueryString = newQueryString

                    ' The panel's parent must be a usrListDataTables, which also receives the
                    ' trimmed query through SetQueryStringOriginal. Any other parent type makes
                    ' the cast throw; the error is logged and the TableInfoChanged raise is
                    ' skipped.
                    CType(Parent, CustomControls.usrListDataTables).SetQueryStringOriginal(newQueryString)
                End If
            End If
            ' The sender is the TableInfo object, which is Nothing in query-string mode.
            RaiseEvent TableInfoChanged(TableInfo, New EventArgs)
        Catch ex As Exception
            LogError.Write(ex, "FilterEditor1_FilterConditionChanged")
        End Try

    End Sub
    ''' <summary>
    ''' Every edit in the editor re-derives and re-saves the whole filter.
    ''' </summary>
    Private Sub FilterEditor1_FilterConditionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles FilterEditor1.FilterConditionChanged
        UpdateFilterEditor1()

    End Sub
    ''' <summary>
    ''' Translates a Janus condition tree into SQL WHERE text recursively. A node with a Field
    ''' yields its own clause first; its child conditions are then translated by recursive calls and
    ''' appended, joined by each child's logical operator. Every call, recursive ones included,
    ''' assigns its node to the grid's root filter. On an exception the error is logged and an empty
    ''' string is returned for that node, so a failing leaf child adds nothing to its parent's text.
    ''' </summary>
    Private Function GetFilterCondition(ByVal FilterCondition As Janus.Data.IJanusCondition) As String

        Try
            GridEX.RootTable.FilterCondition = FilterCondition
            Dim FilterString As String = ""
            Dim FilterString2 As String = ""
            If FilterCondition IsNot Nothing Then
                If FilterCondition.Field IsNot Nothing Then
                    Dim value1 As String = ""
                    Dim value2 As String = ""
                    ' Single quotes are doubled for SQL literals, so it's becomes it''s.
                    If FilterCondition.Value1 IsNot Nothing Then
                        value1 = FilterCondition.Value1.ToString
                        value1 = value1.Replace("'", "''")
                    End If
                    If FilterCondition.Value2 IsNot Nothing Then
                        value2 = FilterCondition.Value2.ToString
                        value2 = value2.Replace("'", "''")
                    End If
                    ' Default reference [table].[field], kept when the field is not found among
                    ' the query's output columns.
                    Dim strColumnFullName As String = "[" & TableInfo.TableName & "].[" & FilterCondition.Field.DataMember & "]"

                    Dim i As Integer
                    ' Matches the field against each output column's name or alias, ignoring case,
                    ' and takes the owner from the expression text before its first dot:
                    ' expression "o.Status" gives owner "o" and the reference "[o].[Status]". A
                    ' non-empty alias then replaces the whole reference.
                    For i = 0 To QueryStatistics.OutputColumns.Count - 1
                        If QueryStatistics.OutputColumns(i).ColumnName.ToUpper = FilterCondition.Field.DataMember.ToUpper Or QueryStatistics.OutputColumns(i).ExpressionAlias.ToUpper = FilterCondition.Field.DataMember.ToUpper Then
                            Dim newcolum As String = QueryStatistics.OutputColumns(i).Expression
                            newcolum = newcolum.Substring(0, newcolum.IndexOf("."))
                            Dim tmpFilterEditorName As String = FilterCondition.Field.DataMember
                            If newcolum.Contains("'") Then
                                newcolum = newcolum.Replace("'", "")
                            End If
                            ' Normalizes the owner. A bracketed name with a space is kept, an
                            ' unbracketed one with a space is bracketed, and GROUP, a reserved SQL
                            ' keyword, is forced to [Group]. Other stray brackets are removed and
                            ' then added back uniformly below: "[Orders]" becomes "Orders" and
                            ' then "[Orders]"; "Sales Orders" becomes "[Sales Orders]".
                            If (newcolum.Contains("[") And newcolum.Contains("]")) And newcolum.Contains(" ") Then
                                newcolum = newcolum
                            ElseIf newcolum.Contains(" ") Then
                                newcolum = "[" & newcolum.Replace("[", "").Replace("]", "") & "]"
                            ElseIf newcolum.ToUpper = "Group".ToUpper Or newcolum.ToUpper = "[Group]".ToUpper Then
                                newcolum = "[Group]"
                            ElseIf (newcolum.Contains("[") And newcolum.Contains("]")) And newcolum.Contains(" ") = False Then
                                newcolum = newcolum.Replace("[", "").Replace("]", "")
                            ElseIf (newcolum.Contains("[")) And newcolum.Contains(" ") = False Then
                                newcolum = newcolum.Replace("[", "")
                            ElseIf (newcolum.Contains("]")) And newcolum.Contains(" ") = False Then
                                newcolum = newcolum.Replace("]", "")
                            Else
                                newcolum = newcolum

                            End If
                            strColumnFullName = CType(IIf(newcolum.Contains("["), newcolum, "[" & newcolum & "]"), String)
                            strColumnFullName &= "."
                            strColumnFullName += IIf(tmpFilterEditorName.Contains("["), tmpFilterEditorName, "[" & tmpFilterEditorName & "]")
                            If Not QueryStatistics.OutputColumns(i).ExpressionAlias Is Nothing Then
                                If QueryStatistics.OutputColumns(i).ExpressionAlias <> String.Empty Then
                                    strColumnFullName = QueryStatistics.OutputColumns(i).ExpressionAlias
                                End If
                            End If
                            Exit For
                        End If
                    Next
                    ' With no query string, the prefix is the base table's bracketed name. With
                    ' one, the prefix stays empty and the name is mapped back to the first output
                    ' column whose alias or column name equals it, taking that column's full
                    ' expression, so alias "CName" becomes "c.Name".
                    Dim strColumnOwnerFullName As String = String.Empty
                    If TableInfo.QueryString = String.Empty Then
                        strColumnOwnerFullName = "[" & TableInfo.TableName & "]."
                    Else
                        strColumnOwnerFullName = String.Empty
                        For i = 0 To QueryStatistics.OutputColumns.Count - 1
                            If QueryStatistics.OutputColumns(i).ExpressionAlias.ToUpper = strColumnFullName.ToUpper Then
                                strColumnFullName = QueryStatistics.OutputColumns(i).Expression
                                Exit For
                            ElseIf QueryStatistics.OutputColumns(i).ColumnName.ToUpper = strColumnFullName.ToUpper Then
                                strColumnFullName = QueryStatistics.OutputColumns(i).Expression
                                Exit For
                            End If
                        Next
                    End If
                    Dim strColumnNameTrim As String = String.Empty
                    Dim strColumnOwnerTrim As String = String.Empty
                    ' A reference containing a space gets its closing brackets stripped and one
                    ' restored before each ".[", and the trim strings supply an extra bracket pair
                    ' around the whole.
                    If strColumnFullName.Contains(" ") Then
                        strColumnOwnerTrim = "["
                        strColumnNameTrim = "]"
                        strColumnFullName = strColumnFullName.Replace("]", "").Replace(".[", "].[")
                    End If
                    ' Date fields compare whole days. BeginsWith, EndsWith, Contains and Equal all
                    ' become an equality test, NotContains and NotEqual an inequality, and the
                    ' ordering operators map to <, <=, > and >=. Month and day are padded to two
                    ' digits, so month 3 is written 03. Conditions missing Value1 add nothing.
                    If FilterCondition.Field.DataTypeCode = TypeCode.DateTime Then
                        Dim EndDate As Long = 0
                        If Not (FilterCondition.ConditionOperator <> Janus.Data.ConditionOperator.BeginsWith AndAlso _
                            FilterCondition.ConditionOperator <> Janus.Data.ConditionOperator.EndsWith AndAlso FilterCondition.ConditionOperator <> Janus.Data.ConditionOperator.Contains) _
                            OrElse FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.Equal Then
                            If Not FilterCondition.Value1 Is Nothing Then
                                FilterString &= "(" & "CONVERT(" & Chr(34) & "varchar" & Chr(34) & "(8)," & strColumnOwnerFullName & strColumnOwnerTrim & strColumnFullName & strColumnNameTrim & ", 112) = " & "'" & FilterCondition.Value1.Year.ToString & FilterCondition.Value1.Month.ToString.PadLeft(2, "0") & FilterCondition.Value1.Day.ToString.PadLeft(2, "0") & "')"
                            End If
                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.NotContains OrElse FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.NotEqual Then
                            If Not FilterCondition.Value1 Is Nothing Then
                                FilterString &= "(" & "CONVERT(" & Chr(34) & "varchar" & Chr(34) & "(8)," & strColumnOwnerFullName & strColumnOwnerTrim & strColumnFullName & strColumnNameTrim & ", 112) <> " & "'" & FilterCondition.Value1.Year.ToString & FilterCondition.Value1.Month.ToString.PadLeft(2, "0") & FilterCondition.Value1.Day.ToString.PadLeft(2, "0") & "')"
                            End If

                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.GreaterThan Then
                            If Not FilterCondition.Value1 Is Nothing Then
                                FilterString &= "(" & "CONVERT(" & Chr(34) & "varchar" & Chr(34) & "(8)," & strColumnOwnerFullName & strColumnOwnerTrim & strColumnFullName & strColumnNameTrim & ", 112) > " & "'" & FilterCondition.Value1.Year.ToString & FilterCondition.Value1.Month.ToString.PadLeft(2, "0") & FilterCondition.Value1.Day.ToString.PadLeft(2, "0") & "')"
                            End If
                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.GreaterThanOrEqualTo Then
                            If Not FilterCondition.Value1 Is Nothing Then
                                FilterString &= "(" & "CONVERT(" & Chr(34) & "varchar" & Chr(34) & "(8)," & strColumnOwnerFullName & strColumnOwnerTrim & strColumnFullName & strColumnNameTrim & ", 112) >= " & "'" & FilterCondition.Value1.Year.ToString & FilterCondition.Value1.Month.ToString.PadLeft(2, "0") & FilterCondition.Value1.Day.ToString.PadLeft(2, "0") & "')"
                            End If

                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.LessThan Then
                            If Not FilterCondition.Value1 Is Nothing Then
                                FilterString &= "(" & "CONVERT(" & Chr(34) & "varchar" & Chr(34) & "(8)," & strColumnOwnerFullName & strColumnOwnerTrim & strColumnFullName & strColumnNameTrim & ", 112) < " & "'" & FilterCondition.Value1.Year.ToString & FilterCondition.Value1.Month.ToString.PadLeft(2, "0") & FilterCondition.Value1.Day.ToString.PadLeft(2, "0") & "')"
                            End If
                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.LessThanOrEqualTo Then
                            If Not FilterCondition.Value1 Is Nothing Then
                                FilterString &= "(" & "CONVERT(" & Chr(34) & "varchar" & Chr(34) & "(8)," & strColumnOwnerFullName & strColumnOwnerTrim & strColumnFullName & strColumnNameTrim & ", 112) <= " & "'" & FilterCondition.Value1.Year.ToString & FilterCondition.Value1.Month.ToString.PadLeft(2, "0") & FilterCondition.Value1.Day.ToString.PadLeft(2, "0") & "')"
                            End If
                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.Between Then
                            ' Date Between compares the column's day (CONVERT style 112) against
                            ' yyyyMMdd literals. When either value is missing, nothing is added for
                            ' this condition.
                            If Not FilterCondition.Value1 Is Nothing Then
                                If Not FilterCondition.Value2 Is Nothing Then
                                    FilterString &= " (CONVERT(""varchar""(8)," & strColumnOwnerFullName & strColumnOwnerTrim & strColumnFullName & strColumnNameTrim & ", 112) BETWEEN '" & CType(FilterCondition.Value1, Date).ToString("yyyyMMdd", System.Globalization.CultureInfo.InvariantCulture) & "' AND '" & CType(FilterCondition.Value2, Date).ToString("yyyyMMdd", System.Globalization.CultureInfo.InvariantCulture) & "' ) "
                                Else
                                End If
                            End If

                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.NotBetween Then
                            If Not FilterCondition.Value1 Is Nothing Then
                                If Not FilterCondition.Value2 Is Nothing Then
                                    ' NotBetween for dates compares the raw column against
                                    ' yyyy/MM/dd strings formatted with the current culture, not
                                    ' against the CONVERT day form used by the other operators.
                                    FilterString &= " (" & strColumnOwnerFullName & strColumnOwnerTrim & strColumnFullName & strColumnNameTrim & " NOT BETWEEN '" & CType(FilterCondition.Value1, Date).ToString("yyyy/MM/dd") & "' AND '" & CType(FilterCondition.Value2, Date).ToString("yyyy/MM/dd") & "' ) "
                                Else
                                End If
                            End If
                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.IsNull Or FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.IsEmpty Then
                            ' For dates, IsNull and IsEmpty both become Is Null, so an empty
                            ' condition matches only null values.
                            FilterString &= " (" & strColumnOwnerFullName & strColumnOwnerTrim & strColumnFullName & strColumnNameTrim & " Is Null )"

                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.NotIsNull Or FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.NotIsEmpty Then
                            FilterString &= " (" & strColumnOwnerFullName & strColumnOwnerTrim & strColumnFullName & strColumnNameTrim & " Is not Null )"
                        End If
                    Else
                        ' Non-date clauses start from the column reference and then append an
                        ' operator and a quoted value: Contains "ab" on Name gives "<ref> like
                        ' '%ab%'". Decimal LIKE-style operators replace the start with
                        ' CONVERT(varchar(max), <ref>) so LIKE works on the number's text, and
                        ' Boolean fields turn LIKE-style operators into plain equality.
                        FilterString &= strColumnOwnerFullName & strColumnOwnerTrim & strColumnFullName & strColumnNameTrim

                        If FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.BeginsWith Then
                            Select Case FilterCondition.Field.DataTypeCode
                                Case TypeCode.Boolean
                                    FilterString &= " = '" & value1 & "'"
                                Case TypeCode.Decimal
                                    FilterString = " CONVERT(varchar(max), " & strColumnOwnerFullName & strColumnOwnerTrim & strColumnFullName & strColumnNameTrim & ") like " & "'" & value1 & "%'"
                                Case Else
                                    FilterString &= " like " & "'" & value1 & "%'"
                            End Select
                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.EndsWith Then
                            Select Case FilterCondition.Field.DataTypeCode
                                Case TypeCode.Boolean
                                    FilterString &= " = '" & value1 & "'"
                                Case TypeCode.Decimal
                                    FilterString = " CONVERT(varchar(max), " & strColumnOwnerFullName & strColumnOwnerTrim & strColumnFullName & strColumnNameTrim & ") like " & "'%" & value1 & "'"
                                Case Else
                                    FilterString &= " like " & "'%" & value1 & "'"
                            End Select

                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.Contains Then
                            Select Case FilterCondition.Field.DataTypeCode
                                Case TypeCode.Boolean
                                    FilterString &= " = '" & value1 & "'"
                                Case TypeCode.Decimal
                                    FilterString = " CONVERT(varchar(max), " & strColumnOwnerFullName & strColumnOwnerTrim & strColumnFullName & strColumnNameTrim & ") like " & "'%" & value1 & "%'"
                                Case Else
                                    FilterString &= " like " & "'%" & value1 & "%'"
                            End Select

                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.NotContains Then
                            Select Case FilterCondition.Field.DataTypeCode
                                Case TypeCode.Boolean
                                    FilterString &= " <> '" & value1 & "'"
                                Case TypeCode.Decimal
                                    FilterString = " CONVERT(varchar(max), " & strColumnOwnerFullName & strColumnOwnerTrim & strColumnFullName & strColumnNameTrim & ") not like " & "'%" & value1 & "%'"
                                Case Else
                                    FilterString &= " not like " & "'%" & value1 & "%'"
                            End Select
                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.Equal Then
                            ' With no Value1, the clause is replaced by the Janus condition's own
                            ' ToString text instead of SQL built here.
                            If value1 = "" Then
                                FilterString = FilterCondition.ToString
                            Else
                                FilterString &= "='" & value1 & "'"

                            End If
                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.NotEqual Then
                            If value1 = "" Then
                                FilterString = FilterCondition.ToString
                            Else
                                FilterString &= "<> '" & value1 & "'"
                            End If
                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.GreaterThan Then
                            Select Case FilterCondition.Field.DataTypeCode
                                Case TypeCode.Boolean
                                    FilterString &= " = '" & value1 & "'"
                                Case Else
                                    If value1 = "" Then
                                        FilterString = FilterCondition.ToString
                                    Else
                                        FilterString &= " > '" & value1 & "'"
                                    End If
                            End Select
                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.GreaterThanOrEqualTo Then
                            If value1 = "" Then
                                FilterString = FilterCondition.ToString
                            Else
                                FilterString &= " >= '" & value1 & "'"
                            End If
                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.LessThan Then
                            If value1 = "" Then
                                FilterString = FilterCondition.ToString
                            Else
                                FilterString &= " < '" & value1 & "'"
                            End If
                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.LessThanOrEqualTo Then
                            FilterString &= " <= '" & value1 & "'"
                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.IsNull Or FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.IsEmpty Then
                            ' Null tests for decimals become <= '0' or > '0' on the column; other
                            ' types wrap the column in isnull(<ref>,'') so that null and an empty
                            ' string are treated the same.
                            Select Case FilterCondition.Field.DataTypeCode
                                Case TypeCode.Decimal
                                    FilterString &= " <= '0'"
                                Case Else
                                    FilterString = " isnull( " & strColumnOwnerFullName & strColumnOwnerTrim & strColumnFullName & strColumnNameTrim & " ,'')=''"
                            End Select
                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.NotIsNull Or FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.NotIsEmpty Then
                            Select Case FilterCondition.Field.DataTypeCode
                                Case TypeCode.Decimal
                                    FilterString &= " > '0'"
                                Case Else
                                    FilterString = " isnull( " & strColumnOwnerFullName & strColumnOwnerTrim & strColumnFullName & strColumnNameTrim & " ,'')<>''"
                            End Select
                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.Between Then
                            Select Case FilterCondition.Field.DataTypeCode
                                Case TypeCode.Boolean
                                    FilterString &= " = '" & value1 & "'"
                                Case Else
                                    ' Between 10 and 20 on Qty gives "<ref> >= '10' AND <ref> <=
                                    ' '20'", with both values' quotes already doubled.
                                    FilterString &= " >= '" & value1 & "' AND " & strColumnOwnerFullName & strColumnOwnerTrim & strColumnFullName & strColumnNameTrim & " <= '" & value2 & "'"
                            End Select
                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.NotBetween Then
                            ' NotBetween is written as (col < v1 OR col > v2).
                            Select Case FilterCondition.Field.DataTypeCode
                                Case TypeCode.Boolean
                                    FilterString &= " = '" & value1 & "'"
                                Case Else
                                    FilterString = " (" & FilterString & " < '" & value1 & "' OR " & strColumnOwnerFullName & strColumnOwnerTrim & strColumnFullName & strColumnNameTrim & " > '" & value2 & "') "
                            End Select
                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.[In] Then
                            ' In expands to one equality per value, joined by OR and wrapped in
                            ' parentheses: values A and B give " ( <ref> = 'A' OR <ref> = 'B' ) ".
                            ' Each value's quotes are doubled separately because Value1 here is a
                            ' list.
                            Dim tmpFilterString As String = FilterString
                            FilterString = String.Empty
                            If Not FilterCondition.Value1 Is Nothing Then

                                For Each tmpvalue1 As Object In FilterCondition.Value1
                                    FilterString = FilterString + IIf(FilterString = String.Empty, "", " OR ") + tmpFilterString + " = '" & tmpvalue1.ToString.Replace("'", "''") & "'"
                                Next

                            End If
                            If FilterString IsNot String.Empty Then
                                FilterString = " ( " & FilterString & " ) "
                            End If
                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.NotIn Then
                            ' NotIn mirrors In with != joined by AND, so a row passes only when it
                            ' differs from every listed value.
                            Dim tmpFilterString As String = FilterString
                            FilterString = String.Empty
                            If Not FilterCondition.Value1 Is Nothing Then

                                For Each tmpvalue1 As Object In FilterCondition.Value1
                                    FilterString = FilterString + IIf(FilterString = String.Empty, "", " AND ") + tmpFilterString + " != '" & tmpvalue1.ToString.Replace("'", "''") & "'"
                                Next
                            End If

                            If FilterString IsNot String.Empty Then
                                FilterString = " ( " & FilterString & " ) "
                            End If
                        End If
                    End If
                End If

                ' Children with no logical operator are set to And on the tree itself, so this
                ' call changes the editor's condition. A child with its own children is
                ' parenthesized, and an empty child result is skipped. The operator word is
                ' written only when text precedes it: own clause A='1' plus an Or child B='2'
                ' gives "A='1' OR B='2'".
                If FilterCondition.Conditions.Count > 0 Then
                    For Each tmpcondition As Janus.Data.IJanusCondition In FilterCondition.Conditions
                        If tmpcondition.LogicalOperator = Janus.Data.LogicalOperator.None Then
                            tmpcondition.LogicalOperator = Janus.Data.LogicalOperator.[And]
                        End If
                        If tmpcondition.Conditions.Count > 0 Then
                            FilterString2 = "("
                        Else
                            FilterString2 = ""
                        End If
                        FilterString2 &= GetFilterCondition(tmpcondition)

                        If tmpcondition.Conditions.Count > 0 Then
                            FilterString2 &= ")"
                        End If
                        If Not FilterString2 = "" Then
                            If Not FilterString = "" Then
                                FilterString &= " " & tmpcondition.LogicalOperator.ToString.ToUpper() & " "
                            End If
                            FilterString &= FilterString2
                        End If

                    Next
                End If

            End If

            ' Assigning to the function name sets the return value.
            GetFilterCondition = FilterString

        Catch ex As Exception
            LogError.Write(ex, "GetFilterCondition")
            Return String.Empty
        End Try
    End Function

    ''' <summary>
    ''' Also fires when a constructor sets SelectedIndex, so TableInfoChanged can be raised before
    ''' the panel is shown; it requires TableInfo to be set.
    ''' </summary>
    Private Sub cboParentFilter_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboParentFilter.SelectedIndexChanged
        Try
            TableInfo.RelationParentFilter = cboParentFilter.SelectedIndex
            RaiseEvent TableInfoChanged(TableInfo, New System.EventArgs)
        Catch ex As Exception
            LogError.Write(ex, "cboParentFilter_SelectedIndexChanged")
        End Try
    End Sub


    Private Sub uibtnDatasetRemove_Click(ByVal sender As Object, ByVal e As EventArgs)
    End Sub

    Private Sub uibtnDatasetBuildSQL_Click(ByVal sender As Object, ByVal e As EventArgs)
    End Sub

    Private Sub uibtnDatasetAddChild_Click(ByVal sender As Object, ByVal e As EventArgs)
    End Sub


    ''' <summary>
    ''' Pushes the current state out: TableInfoChanged first, then UpdateReport, both with TableInfo
    ''' as the sender.
    ''' </summary>
    Private Sub uiBttnUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBttnUpdate.Click
        RaiseEvent TableInfoChanged(TableInfo, New System.EventArgs)
        RaiseEvent UpdateReport(TableInfo, New System.EventArgs)
    End Sub
End Class
