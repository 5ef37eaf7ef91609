' A user control that lets the user build a filter for one report table with a Janus FilterEditor
' bound to a GridEX, and turns that filter into SQL WHERE text. Both constructors fill the
' parent-relation combo. They then call UpdatePanelUI, which binds the grid to report data and
' points the editor at the grid. Every filter change goes through UpdateFilterEditor1. It calls
' the recursive GetFilterCondition for the SQL text, saves the grid layout into
' TableInfo.FilterEditor and the report, and raises the shared TableInfoChanged event.
' FetchFieldValues runs DISTINCT queries so the editor can offer a value list for the chosen
' field.
Imports DevExpress.XtraReports.UI
Imports Janus.Windows.GridEX
Imports Janus.Windows.FilterEditor
Imports Janus.Data
Imports Gallanex.Common.Utilities

Public Class usrFilterPanel
#Region "Globals"
    ''' <summary>
    ''' Report that supplies the DataSource, connection, database, query string and table name.
    ''' UpdateFilterEditor1 writes QueryFilterEditor back to it and may rewrite its QueryString.
    ''' </summary>
    Private Report As Gallanex.ReportDesigner.XtraReportACT
    ''' <summary>
    ''' Height of PanelFilter, captured at the end of each constructor.
    ''' FilterEditor1_ClientSizeChanged uses it as the lower bound, so the host never shrinks below
    ''' the initial layout.
    ''' </summary>
    Dim StartHeight As Integer = 0
    ''' <summary>
    ''' State shared with the caller: table and parent names, relation choice, SQL filter string and
    ''' serialized grid layout. The constructor stores the caller's reference, so changes made here
    ''' are seen by whoever passed it in.
    ''' </summary>
    Dim TableInfo As TableInfoClass
    ''' <summary>
    ''' Used by FetchFieldValues and the View button. UpdatePanelUI reads
    ''' Report.CurrentConnectionString instead.
    ''' </summary>
    Dim CurrentConnectionString As String

    ''' <summary>
    ''' Shared, so handlers see events from every panel instance. The sender passed is the TableInfo
    ''' object, not the control, and a handler must use it to tell which table changed.
    ''' </summary>
    Public Shared Event TableInfoChanged As UIEventHandler

    Public Delegate Sub UIEventHandler(ByVal sender As Object, ByVal e As System.EventArgs)

#End Region

#Region "Properties"
    ''' <summary>
    ''' Delegates to TableInfo, so reading it when TableInfo is Nothing throws a
    ''' NullReferenceException.
    ''' </summary>
    Public ReadOnly Property getTableInfoString() As String
        Get
            Return TableInfo.getTableInfoString
        End Get
    End Property
    Public ReadOnly Property getFilterString() As String
        Get
            Return TableInfo.FilterString
        End Get
    End Property
    Public ReadOnly Property getTableInfo() As TableInfoClass
        Get
            Return TableInfo
        End Get
    End Property
    ''' <summary>
    ''' Replacing the reference here does not refresh the combo or the grid; those are filled only
    ''' in the constructors and UpdatePanelUI.
    ''' </summary>
    Public Property setTableInfo() As TableInfoClass
        Get
            Return TableInfo
        End Get
        Set(ByVal value As TableInfoClass)
            TableInfo = value
        End Set
    End Property
#End Region

#Region "Ini"
    ''' <summary>
    ''' Reuses an existing TableInfo and, unlike the other constructor, restores its saved grid
    ''' layout into GridEX before the grid is bound.
    ''' </summary>
    Public Sub New(ByVal CurrentConnectionString As String, ByVal Report As Gallanex.ReportDesigner.XtraReportACT, ByRef TableInfo As TableInfoClass, ByVal QueryStatistics As ActiveDatabaseSoftware.ActiveQueryBuilder.QueryStatistics)
        MyBase.New()

        InitializeComponent()
        Me.Report = Report
        Me.CurrentConnectionString = CurrentConnectionString
        ' Set before anything else runs because GetFilterCondition reads its OutputColumns
        ' whenever TableInfo.QueryString is not empty.
        Me.QueryStatistics = QueryStatistics


        Me.TableInfo = TableInfo

        Try


            ' With no parent table there is nothing to relate, so a single item is added and the
            ' combo is hidden. SelectedIndex is never assigned, so RelationParentFilter is left
            ' untouched.
            If Me.TableInfo.TableNameParent = String.Empty Then
                cboParentFilter.Items.Clear()
                cboParentFilter.Items.Add("All " & Me.TableInfo.TableName)
                cboParentFilter.Visible = False
            Else
                ' The item order fixes the meaning of RelationParentFilter: 0 all parents, 1
                ' parents with children, 2 parents without. For example, parent CUSTOMER and child
                ' ORDERS give "Only Customer with Orders" at index 1.
                cboParentFilter.Items.Clear()
                cboParentFilter.Items.Add("All " & StrConv(Me.TableInfo.TableNameParent, vbProperCase))
                cboParentFilter.Items.Add("Only " & StrConv(Me.TableInfo.TableNameParent, vbProperCase) & " with " & StrConv(Me.TableInfo.TableName, vbProperCase))
                cboParentFilter.Items.Add("Only " & StrConv(Me.TableInfo.TableNameParent, vbProperCase) & " without " & StrConv(Me.TableInfo.TableName, vbProperCase))
                Try
                    ' Assigning SelectedIndex fires cboParentFilter_SelectedIndexChanged, which
                    ' writes the value back and raises TableInfoChanged during construction. A
                    ' stored -1 is accepted and then reset to 0 below. An index past the last item
                    ' throws, and the inner Catch logs it.
                    cboParentFilter.SelectedIndex = Me.TableInfo.RelationParentFilter
                    If cboParentFilter.SelectedIndex < 0 Or cboParentFilter.SelectedIndex > 3 Then
                        cboParentFilter.SelectedIndex = 0
                    End If
                Catch ex As Exception
                    LogError.Write(ex, "usrFilterPanel:New:cboParentFilter.SelectedIndex")
                End Try
            End If

            ' LoadLayoutFile takes a stream, so the saved layout text is written to a randomly
            ' named temp file and read back. If either step throws, control jumps to the outer
            ' Catch, so the delete below runs only on success.
            If Not Me.TableInfo.FilterEditor = String.Empty Then
                Dim outputString As String = System.IO.Path.GetTempPath & System.IO.Path.GetRandomFileName
                Using TextWriter As New System.IO.StreamWriter(outputString)
                    TextWriter.Write(Me.TableInfo.FilterEditor.ToString)
                End Using
                Using fs As New System.IO.FileStream(outputString, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.Read)
                    Me.GridEX.LoadLayoutFile(fs)
                End Using
                If System.IO.File.Exists(outputString) Then
                    System.IO.File.Delete(outputString)
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "usrFilterPanel:New")
        End Try


        ' Measured after InitializeComponent and the combo setup but before the grid is bound.
        ' This is the height the resize handler never goes below.
        Me.StartHeight = Me.PanelFilter.Height
        Call UpdatePanelUI()
    End Sub
    ''' <summary>
    ''' Builds a fresh TableInfo from the query string, the report's table name and the report's
    ''' saved QueryFilterEditor. No layout is loaded into the grid here; QueryString is only read
    ''' even though it is passed ByRef.
    ''' </summary>
    Public Sub New(ByVal CurrentConnectionString As String, ByVal Report As Gallanex.ReportDesigner.XtraReportACT, ByRef QueryString As String, ByVal QueryStatistics As ActiveDatabaseSoftware.ActiveQueryBuilder.QueryStatistics)
        MyBase.New()
        InitializeComponent()
        Me.Report = Report
        Me.CurrentConnectionString = CurrentConnectionString
        Me.QueryStatistics = QueryStatistics
        Me.TableInfo = New TableInfoClass(CurrentConnectionString, "OleDb.OleDbDataAdapter", QueryString, Report.QueryTableName, Report.QueryFilterEditor)

        Try

            If TableInfo.TableNameParent = String.Empty Then
                cboParentFilter.Items.Clear()
                cboParentFilter.Items.Add("All " & TableInfo.TableName)
                cboParentFilter.Visible = False
            Else
                cboParentFilter.Items.Clear()
                cboParentFilter.Items.Add("All " & StrConv(TableInfo.TableNameParent, vbProperCase))
                cboParentFilter.Items.Add("Only " & StrConv(TableInfo.TableNameParent, vbProperCase) & " with " & StrConv(TableInfo.TableName, vbProperCase))
                cboParentFilter.Items.Add("Only " & StrConv(TableInfo.TableNameParent, vbProperCase) & " without " & StrConv(TableInfo.TableName, vbProperCase))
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


        Me.StartHeight = Me.PanelFilter.Height
        Call UpdatePanelUI()
    End Sub

    ''' <summary>
    ''' Binds GridEX in three tries. First it uses the report's own DataSet table with the same
    ''' name, or that DataSet's first table. That binding is then replaced by the table from a
    ''' freshly built DataSet. If that name is missing, the report's first table is used again. The
    ''' filter editor is re-pointed afterwards.
    ''' </summary>
    Private Sub UpdatePanelUI()
        Try

            Me.lblTableName.Text = Me.TableInfo.TableName

            If Me.Report.DataSource IsNot Nothing Then
                ' DirectCast requires the DataSource to be a DataSet. Any other type throws
                ' InvalidCastException, which the Catch below logs.
                Me.GridEX.DataSource = DirectCast(Me.Report.DataSource, DataSet).Tables(Me.TableInfo.TableName)
                If Me.GridEX.DataSource Is Nothing And CType(Me.Report.DataSource, DataSet).Tables.Count > 0 Then
                    Me.GridEX.DataSource = CType(Me.Report.DataSource, DataSet).Tables(0)
                End If
            End If
            ' Whatever was bound above is overwritten by this table. If GetDataSet fails or
            ' returns Nothing, the exception skips the rest of this Try and the earlier binding
            ' stays.
            Dim ReportDataset As DataSet = Data.GetDataSet(Me.Report.CurrentConnectionString, Me.Report.CurrentDatabase, Me.Report.ReportDataSet, Me.Report.QueryString, Me.Report.QueryTableName, True, True)
            Me.GridEX.DataSource = ReportDataset.Tables(Me.TableInfo.TableName)

            If Me.GridEX.DataSource Is Nothing Then
                If Me.Report.DataSource IsNot Nothing Then
                    If DirectCast(Me.Report.DataSource, DataSet).Tables.Count > 0 Then
                        Me.GridEX.DataSource = CType(Me.Report.DataSource, DataSet).Tables(0)
                    End If
                End If
            End If

            ' The structure is retrieved only when no RootTable exists, so a layout loaded in the
            ' constructor and any column settings survive a rebind. uiBtnClearCirteria_Click
            ' clears RootTable to force a rebuild.
            If Me.GridEX.RootTable Is Nothing Then
                Me.GridEX.RetrieveStructure()
            End If
        Catch ex As Exception
            ' A missing-table error is recognised only by this substring of the message. It is
            ' shown to the user in a desktop-level message box; every other error is only logged.
            If ex.Message.ToString.Contains("table does not exist or has no fields.") Then
                Dim Message As String = "Cannot run the report at this time."
                Message &= vbCr & vbCr & "REASON: " & ex.Message
                Message &= vbCr & vbCr & "SOLUTION: Add the table template using Impact Suite or Impact Custom Tables Plus"
                MessageBox.Show(Message, "Impact", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly)
            Else
                LogError.Write(ex, "updatePanel:DataSource")
            End If

        End Try

        ' In its own Try so the editor is re-pointed even when binding failed. Reload rebuilds the
        ' editor's field list from the grid's current columns.
        Try
            Me.FilterEditor1.SourceControl = Me.GridEX
            Me.FilterEditor1.Reload()
        Catch ex As Exception
            LogError.Write(ex, "updatePanel:FilterEditor1")
        End Try

    End Sub
#End Region

#Region "Utility"
    ''' <summary>
    ''' Walks every detail band returned by DetailBandList. For each bound XRLabel it takes the text
    ''' after the last dot of the DataMember; "Orders.CustomerName" gives "CustomerName". The
    ''' matching grid column is then shown with a Combo filter edit type, which
    ''' GridExUpdateVisibilityRecursive later treats as the mark of a visible column.
    ''' </summary>
    Private Sub FilterEditorPopulateFieldsFromReport(ByVal Report As Gallanex.ReportDesigner.XtraReportACT)
        Try
            For Each DetailBand As DetailBand In DetailBandList(Report)
                For Each ReportControls As XRControl In DetailBand.Controls
                    If ReportControls.GetType Is GetType(DevExpress.XtraReports.UI.XRTable) Then
                        ' For tables, a message box is shown once per cell and no columns are
                        ' changed.
                        Dim T As XRTable = ReportControls
                        For Each TR As XRTableRow In T
                            For Each TC As XRTableCell In TR
                                MessageBox.Show("DevExpress.XtraReports.UI.XRTable control", "Function:ACTDataTable", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Next TC
                        Next TR
                    ElseIf ReportControls.GetType Is GetType(DevExpress.XtraReports.UI.XRLabel) Then
                        If CType(ReportControls, DevExpress.XtraReports.UI.XRLabel).DataBindings.Count > 0 Then

                            Dim DataMember As String
                            DataMember = CType(ReportControls, DevExpress.XtraReports.UI.XRLabel).DataBindings(0).DataMember

                            Dim ActGridExColumn As GridEXColumn = Nothing
                            ' A label bound to a field the grid does not have is skipped by the
                            ' Nothing check below. If RootTable is Nothing, the exception ends the
                            ' whole walk at the Catch.
                            ActGridExColumn = Me.GridEX.RootTable.Columns(DataMember.Split(".")(DataMember.Split(".").Length - 1))

                            If Not ActGridExColumn Is Nothing Then
                                Me.GridEX.RootTable.Columns(DataMember.Split(".")(DataMember.Split(".").Length - 1)).Visible = True
                                Me.GridEX.RootTable.Columns(DataMember.Split(".")(DataMember.Split(".").Length - 1)).FilterEditType = FilterEditType.Combo
                            End If
                        End If
                    ElseIf ReportControls.GetType Is GetType(DevExpress.XtraReports.UI.XRPageInfo) Then
                    ElseIf ReportControls.GetType Is GetType(DevExpress.XtraReports.UI.GroupHeaderBand) Then

                    End If
                Next
            Next
        Catch ex As Exception
            LogError.Write(ex, "FilterEditorPopulateFieldsFromReport")
        End Try


    End Sub

    ''' <summary>
    ''' Starts the recursive visibility pass at the grid's root table. Errors from any level are
    ''' caught inside the recursion, so this Catch sees only failures before it starts.
    ''' </summary>
    Private Sub GridExUpdateVisibility(ByVal tablename As String, ByVal fieldName As String, ByVal AllColumns As Boolean)

        Try
            GridExUpdateVisibilityRecursive(tablename, fieldName, AllColumns, Me.GridEX.RootTable)
        Catch ex As Exception

            LogError.Write(ex, "GridExUpdateVisibility")
        End Try
    End Sub
    ''' <summary>
    ''' One rule applies at every level: a column is visible exactly when its FilterEditType is
    ''' Combo. With AllColumns True, the rule is applied to every column in this table and all
    ''' descendant tables. With AllColumns False, it is applied only to the column named fieldName
    ''' in each table that has it.
    ''' </summary>
    Private Sub GridExUpdateVisibilityRecursive(ByVal tablename As String, ByVal fieldName As String, ByVal AllColumns As Boolean, ByVal RootTable As Janus.Windows.GridEX.GridEXTable)
        Try

            If AllColumns = True Then
                For Each GridExColumn As GridEXColumn In RootTable.Columns
                    If GridExColumn.FilterEditType = FilterEditType.Combo Then
                        GridExColumn.Visible = True
                    Else
                        GridExColumn.Visible = False
                    End If
                Next

                For Each GridExTable As GridEXTable In RootTable.ChildTables
                    GridExUpdateVisibilityRecursive(tablename, fieldName, AllColumns, GridExTable)
                Next
            Else

                If RootTable.Columns.Item(fieldName) IsNot Nothing Then
                    If RootTable.Columns.Item(fieldName).FilterEditType = FilterEditType.Combo Then
                        RootTable.Columns.Item(fieldName).Visible = True
                    Else
                        RootTable.Columns.Item(fieldName).Visible = False
                    End If
                End If

                ' In this branch each child's fieldName column is set twice: once inside the
                ' recursive call and again just below. Both use the same rule, so the result is
                ' the same.
                For Each GridExTable As GridEXTable In RootTable.ChildTables
                    GridExUpdateVisibilityRecursive(tablename, fieldName, AllColumns, GridExTable)
                    If GridExTable.Columns.Item(fieldName) IsNot Nothing Then
                        If GridExTable.Columns.Item(fieldName).FilterEditType = FilterEditType.Combo Then
                            GridExTable.Columns.Item(fieldName).Visible = True
                        Else
                            GridExTable.Columns.Item(fieldName).Visible = False
                        End If
                    End If
                Next
            End If
        Catch ex As Exception
            LogError.Write(ex, "GridExUpdateVisibilityRecursive")
        End Try

    End Sub

    ''' <summary>
    ''' Loads the report DataSource on first use and stores it on the Report, so later calls reuse
    ''' it. It then shows either the TableInfo table or the report's query table in a modal raw-data
    ''' grid.
    ''' </summary>
    Private Sub uiBtnView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnView.Click
        Try
            If Me.Report.DataSource Is Nothing Then
                Me.Report.DataSource = Data.GetDataSet(Me.CurrentConnectionString, Me.Report.CurrentDatabase, Me.Report.ReportDataSet, Me.Report.QueryString, Me.Report.QueryTableName, False, True)
            End If
            Dim frmRawDataGrid As frmRawDataGrid
            If Not TableInfo Is Nothing Then
                frmRawDataGrid = New frmRawDataGrid(Nothing, CType(Me.Report.DataSource, DataSet).Tables(Me.TableInfo.TableName))
            Else
                frmRawDataGrid = New frmRawDataGrid(Nothing, CType(Me.Report.DataSource, DataSet).Tables(Me.Report.QueryTableName))
            End If

            frmRawDataGrid.ShowDialog()
        Catch ex As Exception
            LogError.Write(ex, "uiBtnView_Click")
        End Try
    End Sub
    ''' <summary>
    ''' Clearing RootTable makes UpdatePanelUI call RetrieveStructure, which drops the grid's filter
    ''' and column settings, and the editor is reloaded. UpdateFilterEditor1 then stores whatever
    ''' condition the reloaded editor holds. When that condition is Nothing, the filter string,
    ''' saved layout and report copy are all blanked.
    ''' </summary>
    Private Sub uiBtnClearCirteria_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnClearCirteria.Click
        Try
            Me.GridEX.RootTable = Nothing
            UpdatePanelUI()
            UpdateFilterEditor1()
        Catch ex As Exception
            LogError.Write(ex, "uiBtnClearCirteria_Click")
        End Try

    End Sub

    ''' <summary>
    ''' Sizes the control two levels up to fit the editor. Height is the editor's client height plus
    ''' 1 plus Panel5, and is never less than StartHeight. For example, an editor height of 120 and
    ''' Panel5 of 30 give 151; with StartHeight 200 the result is 200. Any failure here is silently
    ''' ignored.
    ''' </summary>
    Private Sub FilterEditor1_ClientSizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles FilterEditor1.ClientSizeChanged
        Try
            Dim H As Integer = CType(sender, Janus.Windows.FilterEditor.FilterEditor).ClientSize.Height + 1 + Panel5.Height
            Dim W As Integer = CType(sender, Janus.Windows.FilterEditor.FilterEditor).ClientSize.Width

            If H < StartHeight Then
                H = StartHeight
            End If
            CType(sender, Janus.Windows.FilterEditor.FilterEditor).Parent.Parent.ClientSize = New System.Drawing.Size(W, H)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Flips TableInfo.ColumnsFilterDropDowns, tells the user which field set the Choose Field list
    ''' will show, and rebinds the panel. When TableInfo is Nothing, only the rebind runs.
    ''' </summary>
    Private Sub uiBtnFields_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnFields.Click
        Try
            If Not TableInfo Is Nothing Then
                If TableInfo.ColumnsFilterDropDowns = True Then
                    MessageBox.Show("The 'Choose Field' drop down will ONLY display fields on the report.", "Impact Report Designer", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    TableInfo.ColumnsFilterDropDowns = False
                Else
                    MessageBox.Show("The  'Choose Field' drop down will now display ALL field fields from the database.", "Impact Report Designer", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    TableInfo.ColumnsFilterDropDowns = True
                End If
            End If
            Me.UpdatePanelUI()
        Catch ex As Exception
            LogError.Write(ex, "uiBtnFields_Click")
        End Try
    End Sub

#End Region

#Region "Filter Editor 1"
    ''' <summary>
    ''' Gives the editor a value list for the field being edited, taken from a DISTINCT query. If no
    ''' query can be built, or it returns Nothing, the editor gets no value list.
    ''' </summary>
    Private Sub FilterEditor1_FetchFieldValues(ByVal sender As Object, ByVal e As Janus.Windows.FilterEditor.FetchFieldValuesEventArgs) Handles FilterEditor1.FetchFieldValues
        Try
            Cursor.Current = Cursors.WaitCursor

            Dim dr As DataTable = Nothing
            Dim ColumnName As String = String.Empty
            Dim TableName As String = String.Empty

            'if query is simple on one table use standard query
            'else if the QueryString is COMPLEX (contains tables and joins)
            'then we populate the dataset which contains the query
            'and look to see if the data member is listed in the query for us to pop the table name against

            If TableInfo.QueryString = String.Empty Then
                ' Simple case; for table Orders and field Status this runs SELECT DISTINCT
                ' [Orders].[Status] FROM [Orders] ORDER BY [Status] ASC.
                dr = Data.GetDataTable(CurrentConnectionString, "SELECT DISTINCT " & QuoteName(TableInfo.TableName) & "." & QuoteName(e.FilterCondition.Field.DataMember) & " FROM " & QuoteName(TableInfo.TableName) & " ORDER BY " & QuoteName(e.FilterCondition.Field.DataMember) & " ASC", "Distinct")
            Else
                Dim P As String = String.Empty
                ' Default query for a complex QueryString, used when no select-list item matches
                ' the field. A matching item without a dot clears it.
                P = "SELECT DISTINCT " & QuoteName(e.FilterCondition.Field.DataMember) & " FROM " & QuoteName(TableInfo.TableName) & " ORDER BY " & QuoteName(e.FilterCondition.Field.DataMember) & " ASC"


                Dim strQueryString As String
                ' Uppercases the query, removes every "SELECT " and keeps the text before the
                ' first FROM. For "select c.Name, o.Total as Amt from ..." this leaves "C.NAME,
                ' O.TOTAL AS AMT ". A query with no FROM makes Substring throw, and no value list
                ' is given.
                strQueryString = TableInfo.QueryString.ToUpper.Replace("SELECT ", "")
                strQueryString = strQueryString.Substring(0, strQueryString.IndexOf("FROM"))

                If True Then
                    ' Plain comma split, so an expression that contains commas inside parentheses
                    ' is broken across several items.
                    Dim arrstrQueryString As String() = Split(strQueryString, ",")
                    Dim i As Integer

                    For i = 0 To arrstrQueryString.Length - 1

                        ' An item matches when it ends with the field name, bare, bracketed or
                        ' after a dot. The loop does not exit on a match, so the last matching
                        ' item decides P. For field AMT, the item "O.TOTAL AS AMT" matches and
                        ' later yields column [TOTAL] from table [O].
                        If arrstrQueryString(i).Trim.EndsWith(e.FilterCondition.Field.DataMember.ToUpper.Trim) = True Or arrstrQueryString(i).Trim.EndsWith("[" & e.FilterCondition.Field.DataMember.ToUpper.Trim & "]") = True Or arrstrQueryString(i).Trim.EndsWith("." & e.FilterCondition.Field.DataMember.ToUpper.Trim) = True Then
                            ' Removes the brackets around GROUP; the table-name step below adds
                            ' brackets back around the whole name.
                            If arrstrQueryString(i).Contains("[GROUP]") Then
                                arrstrQueryString(i) = arrstrQueryString(i).Replace("[GROUP]", "GROUP")
                            End If

                            ' An item with no dot gives no table name to query, so P is cleared
                            ' and no value list is offered.
                            If (arrstrQueryString(i).IndexOf(".") = -1) Then
                                P = String.Empty
                            Else
                                TableName = arrstrQueryString(i).Substring(0, arrstrQueryString(i).IndexOf(".")).Trim
                                ColumnName = arrstrQueryString(i).Substring(arrstrQueryString(i).IndexOf(".") + 1).Trim
                                If ColumnName.Contains(" AS ") Then
                                    ColumnName = ColumnName.Substring(0, ColumnName.IndexOf(" AS "))
                                End If
                                ' Brackets are added only where missing, so "C.[NAME]" becomes [C]
                                ' and [NAME] without doubling.
                                If Not ColumnName.StartsWith("[") Then
                                    ColumnName = "[" & ColumnName
                                End If
                                If Not ColumnName.EndsWith("]") Then
                                    ColumnName = ColumnName & "]"
                                End If
                                If Not TableName.StartsWith("[") Then
                                    TableName = "[" & TableName
                                End If
                                If Not TableName.EndsWith("]") Then
                                    TableName = TableName & "]"
                                End If

                                'Reports like "Customer Contact Report..." will fail if we are using "company"
                                If TableName = "[COMPANY1]" Then
                                    TableName = "[COMPANY]"
                                End If


                                ' For the item "O.TOTAL AS AMT" this builds SELECT DISTINCT
                                ' [O].[TOTAL] FROM [O] ORDER BY [TOTAL] ASC.
                                P = "SELECT DISTINCT " & TableName & "." & ColumnName & " FROM " & TableName & " ORDER BY " & ColumnName & "  ASC"
                            End If
                        End If
                    Next
                End If

                If Not P = String.Empty Then
                    dr = Data.GetDataTable(CurrentConnectionString, P, "Distinct")
                End If
            End If

            ' Both branches fill the list the same way: the first column of each row is used as
            ' both value and text, and DBNull rows are skipped. Setting HasValueList True makes
            ' the editor offer the list.
            If Not dr Is Nothing Then
                Dim list As Janus.Data.IJanusValueItemCollection = New Janus.Windows.GridEX.GridEXValueListItemCollection
                If Not ColumnName Is String.Empty Then
                    For Each row As Object In dr.Rows
                        If row(0) IsNot System.DBNull.Value Then
                            list.Add(row(0), row(0).ToString)
                        End If
                    Next
                Else
                    For Each row As Object In dr.Rows
                        If row(0) IsNot System.DBNull.Value Then
                            list.Add(row(0), row(0).ToString)
                        End If
                    Next
                End If
                e.HasValueList = Janus.Windows.FilterEditor.TriState.True
                e.ValueList = list
            End If
        Catch ex As Exception
            LogError.Write(ex, "FilterEditor1_FetchFieldValues")
        End Try
    End Sub

    ''' <summary>
    ''' Runs after every editor change. It turns the editor condition into SQL, applies it to the
    ''' grid, saves the grid layout text into TableInfo and the report, and then notifies listeners.
    ''' With no condition, all three stored copies are emptied instead.
    ''' </summary>
    Friend Sub UpdateFilterEditor1()
        Try
            If Not Me.FilterEditor1.FilterCondition Is Nothing Then
                If Not Me.TableInfo Is Nothing Then
                    'if table info is not nothing its because we are on the filter panel
                    Me.TableInfo.FilterString = GetFilterCondition(FilterEditor1.FilterCondition)
                Else
                    ' Without TableInfo, the report query itself is edited. Everything after the
                    ' last "WHERE " is replaced, so "SELECT * FROM T WHERE A=1" becomes "SELECT *
                    ' FROM T WHERE " plus the new criteria. A query with no "WHERE " has one
                    ' appended.
                    If Me.Report.QueryString.LastIndexOf("WHERE ") = -1 Then
                        Me.Report.QueryString &= " WHERE " & GetFilterCondition(FilterEditor1.FilterCondition)
                    Else
                        Dim X As String = ""
                        Me.Report.QueryString = Me.Report.QueryString.Substring(0, Me.Report.QueryString.LastIndexOf("WHERE ")) & "WHERE " & GetFilterCondition(FilterEditor1.FilterCondition)
                    End If
                End If

                ' Reassigned here because GetFilterCondition sets RootTable.FilterCondition to
                ' each nested condition as it recurses. This assignment also puts the full filter
                ' into the layout saved below.
                Me.GridEX.RootTable.FilterCondition = FilterEditor1.FilterCondition

                Try
                    ' The reverse of the constructor's restore: SaveLayoutFile writes to a temp
                    ' file, and its text is read into TableInfo.FilterEditor. The first
                    ' constructor later feeds that same text back to LoadLayoutFile.
                    Dim outputString As String = System.IO.Path.GetTempPath & System.IO.Path.GetRandomFileName
                    Using fs As New IO.FileStream(outputString, IO.FileMode.Create, IO.FileAccess.ReadWrite, IO.FileShare.ReadWrite)
                        Me.GridEX.SaveLayoutFile(fs)
                    End Using
                    Using objReader As New System.IO.StreamReader(outputString)
                        Me.TableInfo.FilterEditor = objReader.ReadToEnd
                    End Using
                    If System.IO.File.Exists(outputString) Then
                        System.IO.File.Delete(outputString)
                    End If
                Catch ex As Exception
                    LogError.Write(ex, "Me.TableInfo.FilterEditor =objReader.ReadToEnd")
                End Try

                Me.Report.QueryFilterEditor = Me.TableInfo.FilterEditor
            Else
                Me.TableInfo.FilterString = String.Empty
                Me.TableInfo.FilterEditor = String.Empty
                Me.Report.QueryFilterEditor = String.Empty
            End If


            ' Raised after the stored strings are updated, so listeners read the new FilterString
            ' and FilterEditor from the TableInfo passed as sender.
            RaiseEvent TableInfoChanged(TableInfo, New System.EventArgs)
        Catch ex As Exception
            LogError.Write(ex, "FilterEditor1_FilterConditionChanged")
        End Try
    End Sub


    Private Sub FilterEditor1_FilterConditionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles FilterEditor1.FilterConditionChanged
        Me.UpdateFilterEditor1()
    End Sub

    ''' <summary>
    ''' Set by both constructors. GetFilterCondition uses its OutputColumns to turn an alias or
    ''' output column name into the underlying expression.
    ''' </summary>
    Dim QueryStatistics As ActiveDatabaseSoftware.ActiveQueryBuilder.QueryStatistics

    ''' <summary>
    ''' Brackets a name for SQL and doubles any closing bracket inside it, so "Order]Lines" becomes
    ''' "[Order]]Lines]".
    ''' </summary>
    Private Shared Function QuoteName(ByVal name As String) As String
        Return "[" & name.Replace("]", "]]") & "]"
    End Function

    ''' <summary>
    ''' Recursive. It first builds SQL for this node's own field and operator, then appends each
    ''' child's SQL joined by that child's LogicalOperator, bracketing children that have children
    ''' of their own. Any exception is logged and an empty string is returned, so a failing node
    ''' adds nothing to its parent.
    ''' </summary>
    Private Function GetFilterCondition(ByVal FilterCondition As Janus.Data.IJanusCondition) As String


        Try
            Me.GridEX.RootTable.FilterCondition = FilterCondition

            Dim Criteria As String = ""
            Dim CriteriaTemp As String = ""
            If Not FilterCondition Is Nothing Then
                If Not FilterCondition.Field Is Nothing Then
                    Dim s1 As String = ""
                    Dim s2 As String = ""
                    If Not FilterCondition.Value1 Is Nothing Then
                        s1 = FilterCondition.Value1.ToString
                    End If
                    If Not FilterCondition.Value2 Is Nothing Then
                        s2 = FilterCondition.Value2.ToString
                    End If

                    Dim ColumnName As String = FilterCondition.Field.DataMember
                    Dim TableName As String = String.Empty
                    ' For a single table, columns get a "[Table]." prefix. For a query, the first
                    ' output column whose alias, or failing that whose column name, matches
                    ' case-insensitively supplies its expression, so alias Amt over o.Total
                    ' becomes o.Total.
                    If TableInfo.QueryString = String.Empty Then
                        TableName = QuoteName(TableInfo.TableName) & "."
                    Else
                        TableName = String.Empty
                        For k As Integer = 0 To QueryStatistics.OutputColumns.Count - 1
                            If QueryStatistics.OutputColumns(k).ExpressionAlias.ToUpper = ColumnName.ToUpper Then
                                ColumnName = QueryStatistics.OutputColumns(k).Expression
                                Exit For
                            ElseIf QueryStatistics.OutputColumns(k).ColumnName.ToUpper = ColumnName.ToUpper Then
                                ColumnName = QueryStatistics.OutputColumns(k).Expression
                                Exit For
                            End If
                        Next
                    End If

                    Dim OpenBr As String = String.Empty
                    Dim CloseBr As String = String.Empty
                    ' Names containing spaces are rebracketed: all "]" are removed, ".[" becomes
                    ' "].[", and the whole is wrapped. For example, "o.[Unit Price]" becomes
                    ' "[o].[Unit Price]".
                    If ColumnName.Contains(" ") Then
                        OpenBr = "["
                        CloseBr = "]"
                        ColumnName = ColumnName.Replace("]", "").Replace(".[", "].[")

                    End If

                    ' Date fields are compared by day, using CONVERT style 112 against a yyyymmdd
                    ' string built from Value1 with month and day padded to two digits, so month 3
                    ' becomes 03. BeginsWith, EndsWith and Contains are treated as equality on
                    ' that day.
                    If FilterCondition.Field.DataTypeCode = TypeCode.DateTime Then
                        Dim DateValue As Long = 0
                        If FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.BeginsWith OrElse FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.EndsWith OrElse FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.Contains OrElse FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.Equal Then
                            If Not FilterCondition.Value1 Is Nothing Then
                                Criteria &= "(CONVERT(""varchar""(8)," & TableName & OpenBr & ColumnName & CloseBr & ", 112) = '" & FilterCondition.Value1.Year.ToString & FilterCondition.Value1.Month.ToString.PadLeft(2, "0"c) & FilterCondition.Value1.Day.ToString.PadLeft(2, "0"c) & "')"
                            End If
                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.NotContains OrElse FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.NotEqual Then
                            If Not FilterCondition.Value1 Is Nothing Then
                                Criteria &= "(CONVERT(""varchar""(8)," & TableName & OpenBr & ColumnName & CloseBr & ", 112) <> '" & FilterCondition.Value1.Year.ToString & FilterCondition.Value1.Month.ToString.PadLeft(2, "0"c) & FilterCondition.Value1.Day.ToString.PadLeft(2, "0"c) & "')"
                            End If
                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.GreaterThan Then
                            If Not FilterCondition.Value1 Is Nothing Then
                                Criteria &= "(CONVERT(""varchar""(8)," & TableName & OpenBr & ColumnName & CloseBr & ", 112) > '" & FilterCondition.Value1.Year.ToString & FilterCondition.Value1.Month.ToString.PadLeft(2, "0"c) & FilterCondition.Value1.Day.ToString.PadLeft(2, "0"c) & "')"
                            End If
                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.GreaterThanOrEqualTo Then
                            If Not FilterCondition.Value1 Is Nothing Then
                                Criteria &= "(CONVERT(""varchar""(8)," & TableName & OpenBr & ColumnName & CloseBr & ", 112) >= '" & FilterCondition.Value1.Year.ToString & FilterCondition.Value1.Month.ToString.PadLeft(2, "0"c) & FilterCondition.Value1.Day.ToString.PadLeft(2, "0"c) & "')"
                            End If
                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.LessThan Then
                            If Not FilterCondition.Value1 Is Nothing Then
                                Criteria &= "(CONVERT(""varchar""(8)," & TableName & OpenBr & ColumnName & CloseBr & ", 112) < '" & FilterCondition.Value1.Year.ToString & FilterCondition.Value1.Month.ToString.PadLeft(2, "0"c) & FilterCondition.Value1.Day.ToString.PadLeft(2, "0"c) & "')"
                            End If
                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.LessThanOrEqualTo Then
                            If Not FilterCondition.Value1 Is Nothing Then
                                Criteria &= "(CONVERT(""varchar""(8)," & TableName & OpenBr & ColumnName & CloseBr & ", 112) <= '" & FilterCondition.Value1.Year.ToString & FilterCondition.Value1.Month.ToString.PadLeft(2, "0"c) & FilterCondition.Value1.Day.ToString.PadLeft(2, "0"c) & "')"
                            End If
                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.Between Then
                            If Not FilterCondition.Value1 Is Nothing Then
                                If Not FilterCondition.Value2 Is Nothing Then
                                    ' Between formats both ends with the invariant culture,
                                    ' matching the style 112 text on the left.
                                    Criteria &= "(CONVERT(""varchar""(8)," & TableName & OpenBr & ColumnName & CloseBr & ", 112) BETWEEN '" & DirectCast(FilterCondition.Value1, System.DateTime).ToString("yyyyMMdd", System.Globalization.CultureInfo.InvariantCulture) & "' AND '" & DirectCast(FilterCondition.Value2, System.DateTime).ToString("yyyyMMdd", System.Globalization.CultureInfo.InvariantCulture) & "')"
                                End If
                            End If
                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.NotBetween Then
                            If Not FilterCondition.Value1 Is Nothing Then
                                If Not FilterCondition.Value2 Is Nothing Then
                                    ' NotBetween compares the raw column, not the converted text,
                                    ' with dates formatted as yyyy/MM/dd, where "/" is the current
                                    ' culture's date separator.
                                    Criteria &= " (" & TableName & OpenBr & ColumnName & CloseBr & " NOT BETWEEN '" & DirectCast(FilterCondition.Value1, System.DateTime).ToString("yyyy/MM/dd") & "' AND '" & DirectCast(FilterCondition.Value2, System.DateTime).ToString("yyyy/MM/dd") & "' ) "
                                End If
                            End If
                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.IsNull Or FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.IsEmpty Then
                            ' For dates, IsEmpty is treated the same as IsNull, and NotIsEmpty the
                            ' same as NotIsNull.
                            Criteria &= " (" & TableName & OpenBr & ColumnName & CloseBr & " Is Null )"
                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.NotIsNull Or FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.NotIsEmpty Then
                            Criteria &= " (" & TableName & OpenBr & ColumnName & CloseBr & " Is not Null )"
                        End If
                    Else
                        ' For non-date fields, Criteria starts with the column reference, and most
                        ' operators append to it. The Decimal and null-test cases below replace it
                        ' entirely.
                        Criteria &= TableName & OpenBr & ColumnName & CloseBr

                        If FilterCondition.ConditionOperator = ConditionOperator.BeginsWith Then
                            Select Case FilterCondition.Field.DataTypeCode
                                Case TypeCode.Boolean
                                    Criteria &= " = '" & s1.Replace("'", "''") & "'"
                                Case TypeCode.Decimal
                                    ' Decimal columns are converted to text so LIKE patterns can
                                    ' match digits. For Boolean, BeginsWith, EndsWith and Contains
                                    ' reduce to equality.
                                    Criteria = " CONVERT(varchar(max), " & TableName & OpenBr & ColumnName & CloseBr & ") like '" & s1.Replace("'", "''") & "%'"
                                Case Else
                                    Criteria &= " like '" & s1.Replace("'", "''") & "%'"
                            End Select

                        ElseIf FilterCondition.ConditionOperator = ConditionOperator.EndsWith Then
                            Select Case FilterCondition.Field.DataTypeCode
                                Case TypeCode.Boolean
                                    Criteria &= " = '" & s1.Replace("'", "''") & "'"
                                Case TypeCode.Decimal
                                    Criteria = " CONVERT(varchar(max), " & TableName & OpenBr & ColumnName & CloseBr & ") like '%" & s1.Replace("'", "''") & "'"
                                Case Else
                                    Criteria &= " like '%" & s1.Replace("'", "''") & "'"
                            End Select

                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.Contains Then
                            Select Case FilterCondition.Field.DataTypeCode
                                Case TypeCode.Boolean
                                    Criteria &= " = '" & s1.Replace("'", "''") & "'"
                                Case TypeCode.Decimal
                                    Criteria = " CONVERT(varchar(max), " & TableName & OpenBr & ColumnName & CloseBr & ") like '%" & s1.Replace("'", "''") & "%'"
                                Case Else
                                    Criteria &= " like '%" & s1.Replace("'", "''") & "%'"
                            End Select

                        ElseIf FilterCondition.ConditionOperator = ConditionOperator.NotContains Then
                            Select Case FilterCondition.Field.DataTypeCode
                                Case TypeCode.Boolean
                                    Criteria &= " <> '" & s1.Replace("'", "''") & "'"
                                Case TypeCode.Decimal
                                    Criteria = " CONVERT(varchar(max), " & TableName & OpenBr & ColumnName & CloseBr & ") not like '%" & s1.Replace("'", "''") & "%'"
                                Case Else
                                    Criteria &= " not like '%" & s1.Replace("'", "''") & "%'"
                            End Select

                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.Equal Then
                            ' Values are always written as quoted strings with single quotes
                            ' doubled, so "O'Neil" becomes 'O''Neil' and numeric comparisons rely
                            ' on the server's conversion.
                            Criteria &= "='" & s1.Replace("'", "''") & "'"
                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.NotEqual Then
                            Criteria &= "<> '" & s1.Replace("'", "''") & "'"
                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.GreaterThan Then
                            Select Case FilterCondition.Field.DataTypeCode
                                Case TypeCode.Boolean
                                    Criteria &= " = '" & s1.Replace("'", "''") & "'"
                                Case Else
                                    Criteria &= " > '" & s1.Replace("'", "''") & "'"
                            End Select

                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.GreaterThanOrEqualTo Then
                            Criteria &= " >= '" & s1.Replace("'", "''") & "'"
                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.LessThan Then
                            Criteria &= " < '" & s1.Replace("'", "''") & "'"
                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.LessThanOrEqualTo Then
                            Criteria &= " <= '" & s1.Replace("'", "''") & "'"
                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.IsNull Or FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.IsEmpty Then
                            Select Case FilterCondition.Field.DataTypeCode
                                Case TypeCode.Decimal
                                    ' For Decimal, "empty" means zero or negative. For other
                                    ' types, NULL and the empty string both count as empty through
                                    ' isnull(col,'').
                                    Criteria &= " <= '0'"
                                Case Else
                                    Criteria = " isnull( " & TableName & OpenBr & ColumnName & CloseBr & " ,'')=''"
                            End Select
                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.NotIsNull Or FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.NotIsEmpty Then
                            Select Case FilterCondition.Field.DataTypeCode
                                Case TypeCode.Decimal
                                    Criteria &= " > '0'"
                                Case Else
                                    Criteria = " isnull( " & TableName & OpenBr & ColumnName & CloseBr & " ,'')<>''"
                            End Select
                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.Between Then
                            Select Case FilterCondition.Field.DataTypeCode
                                Case TypeCode.Boolean
                                    Criteria &= " = '" & s1.Replace("'", "''") & "'"
                                Case Else
                                    ' With column [T].[Qty] and values 5 and 10 this gives
                                    ' "[T].[Qty] >= '5' AND [T].[Qty] <= '10'".
                                    Criteria &= " >= '" & s1.Replace("'", "''") & "' AND " & TableName & OpenBr & ColumnName & CloseBr & " <= '" & s2.Replace("'", "''") & "'"
                            End Select
                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.NotBetween Then
                            Select Case FilterCondition.Field.DataTypeCode
                                Case TypeCode.Boolean
                                    Criteria &= " = '" & s1.Replace("'", "''") & "'"
                                Case Else
                                    ' NotBetween wraps the test in parentheses so its OR stays
                                    ' grouped when other conditions are joined to it.
                                    Criteria = " (" & Criteria & " < '" & s1.Replace("'", "''") & "' OR " & TableName & OpenBr & ColumnName & CloseBr & " > '" & s2.Replace("'", "''") & "') "
                            End Select
                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.In Then
                            ' Value1 holds the chosen items. Each becomes column = 'item', joined
                            ' with OR, so A and B give " ( [T].[C] = 'A' OR [T].[C] = 'B' ) ". An
                            ' empty list leaves Criteria empty, so the node adds nothing.
                            Dim OrigionalCriteria As String = Criteria
                            Criteria = String.Empty
                            If Not FilterCondition.Value1 Is Nothing Then
                                For Each Item As Object In FilterCondition.Value1
                                    Criteria = Criteria + IIf(Criteria = String.Empty, "", " OR ") + OrigionalCriteria + " = '" & Item.ToString.Replace("'", "''") & "'"
                                Next
                            End If
                            If Not Criteria Is String.Empty Then
                                Criteria = " ( " & Criteria & " ) "
                            End If
                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.NotIn Then
                            ' NotIn is the reverse: one != test per item, joined with AND.
                            Dim OrigionalCriteria As String = Criteria
                            Criteria = String.Empty
                            If Not FilterCondition.Value1 Is Nothing Then
                                For Each Item As Object In FilterCondition.Value1
                                    Criteria = Criteria + IIf(Criteria = String.Empty, "", " AND ") + OrigionalCriteria + " != '" & Item.ToString.Replace("'", "''") & "'"
                                Next
                            End If
                            If Not Criteria Is String.Empty Then
                                Criteria = " ( " & Criteria & " ) "
                            End If
                        End If
                    End If
                End If


                ' Child conditions left at LogicalOperator.None are changed to And on the editor's
                ' own objects. An operator is written only between two non-empty pieces, so the
                ' first contributing child's operator is dropped. For example, children A and B
                ' joined by Or give "A OR B".
                If FilterCondition.Conditions.Count > 0 Then
                    For Each Condition As IJanusCondition In FilterCondition.Conditions
                        If Condition.LogicalOperator = LogicalOperator.None Then
                            Condition.LogicalOperator = LogicalOperator.And
                        End If

                        If Condition.Conditions.Count > 0 Then
                            CriteriaTemp = "("
                        Else
                            CriteriaTemp = ""
                        End If

                        CriteriaTemp &= GetFilterCondition(Condition)

                        If Condition.Conditions.Count > 0 Then
                            CriteriaTemp &= ")"
                        End If

                        If Not CriteriaTemp = "" Then
                            If Not Criteria = "" Then Criteria &= " " & Condition.LogicalOperator.ToString.ToUpper & " "
                            Criteria &= CriteriaTemp
                        End If

                    Next
                End If

            End If
            ' A node with neither a field nor children returns an empty string.
            ' UpdateFilterEditor1 stores that as the filter string.
            Return Criteria
        Catch ex As Exception
            LogError.Write(ex, "GetFilterCondition")
        End Try
        Return String.Empty
    End Function

    ''' <summary>
    ''' Also fires when a constructor sets SelectedIndex. Each change stores the index (0 all, 1
    ''' with, 2 without) and notifies listeners with TableInfo as sender.
    ''' </summary>
    Private Sub cboParentFilter_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboParentFilter.SelectedIndexChanged
        Try
            TableInfo.RelationParentFilter = cboParentFilter.SelectedIndex
            RaiseEvent TableInfoChanged(TableInfo, New System.EventArgs)
        Catch ex As Exception
            LogError.Write(ex, "cboParentFilter_SelectedIndexChanged")
        End Try
    End Sub

    Private Sub uibtnDatasetRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim s As String = "SS"
    End Sub

    Private Sub uibtnDatasetBuildSQL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim s As String = "SS"
    End Sub

    Private Sub uibtnDatasetAddChild_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim s As String = "SS"
    End Sub
#End Region


End Class
