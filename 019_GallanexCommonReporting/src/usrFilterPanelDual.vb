' Hosts a filter panel where the user builds a filter on a report's data with a Janus FilterEditor
' bound to a GridEX grid, and turns that filter into SQL WHERE text. Either constructor stores the
' report, connection and query statistics, then takes or builds a TableInfoClass. It sets up the
' parent-relation combo and calls UpdatePanelUI, which binds the grid to the report data and
' points the editor at the grid. Each change to the editor's condition runs UpdateFilterEditor1,
' which converts the condition tree through the recursive GetFilterCondition, saves the grid
' layout as text on TableInfo and on the report, and raises the shared TableInfoChanged event.
' FetchFieldValues fills the editor's value drop-downs with distinct values read from the
' database, and TableInfo is the state every handler shares.
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.Data
Imports Janus.Data
Imports Janus.Windows.FilterEditor
Imports Janus.Windows.GridEX

Partial Public Class usrFilterPanelDual
    Inherits CustomControls.TableInfoControlCustom
    ''' <summary>
    ''' Has the same shape as the standard EventHandler and serves as the type of TableInfoChanged.
    ''' </summary>
    Public Delegate Sub UIEventHandler(ByVal sender As Object, ByVal e As System.EventArgs)

    ''' <summary>
    ''' Shared, so every panel instance raises the same event and a listener hears changes from all
    ''' panels. The sender passed is the panel's TableInfo, not the control itself.
    ''' </summary>
    Public Shared Event TableInfoChanged As UIEventHandler

    ''' <summary>
    ''' Report whose DataSource, QueryString and QueryFilterEditor this panel both reads and writes.
    ''' </summary>
    Dim Report As Gallanex.ReportDesigner.XtraReportACT
    ''' <summary>
    ''' Height of PanelFilter, captured during construction. The editor resize handler never sets
    ''' the hosting container smaller than this.
    ''' </summary>
    Dim StartHeight As Integer = 0
    ''' <summary>
    ''' State shared by all handlers: table name, parent-relation choice, query string, and the
    ''' filter text and layout this panel produces. The first constructor receives it from the
    ''' caller and the second creates it.
    ''' </summary>
    Dim TableInfo As TableInfoClass
    ''' <summary>
    ''' Connection used for distinct-value lookups and for loading report data on demand in the view
    ''' button.
    ''' </summary>
    Dim CurrentConnectionString As String


    ''' <summary>
    ''' Describes the output columns of the report query. When TableInfo has a query string,
    ''' GetFilterCondition uses it to replace an output column name with its source expression.
    ''' </summary>
    Dim QueryStatistics As ActiveDatabaseSoftware.ActiveQueryBuilder.QueryStatistics


    Public ReadOnly Property getTableInfoString() As String
        Get
            ' Delegates to TableInfo, so it throws if no TableInfo has been set.
            Return TableInfo.getTableInfoString
        End Get
    End Property

    ''' <summary>
    ''' Condition text last written by UpdateFilterEditor1, which sets it to empty when the editor
    ''' condition is cleared.
    ''' </summary>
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
    ''' Replaces only the TableInfo reference. The grid, editor and combo are not rebuilt, because
    ''' UpdatePanelUI runs only from the constructors and the two buttons.
    ''' </summary>
    Public Property setTableInfo() As TableInfoClass
        Get
            Return TableInfo
        End Get
        Set(ByVal Value As TableInfoClass)
            TableInfo = Value
        End Set
    End Property

    ''' <summary>
    ''' Builds the panel around an existing TableInfoClass. The combo offers parent-relation choices
    ''' only when the table names a parent table.
    ''' </summary>
    Public Sub New(ByVal CurrentConnectionString As String, ByVal Report As Gallanex.ReportDesigner.XtraReportACT, ByRef TableInfo As TableInfoClass, ByVal QueryStatistics As ActiveDatabaseSoftware.ActiveQueryBuilder.QueryStatistics)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Report = Report
        Me.CurrentConnectionString = CurrentConnectionString
        Me.QueryStatistics = QueryStatistics
        Me.TableInfo = TableInfo

        Try
            ' With no parent table there is nothing to relate to, so a single "All" item is kept,
            ' the combo is hidden, and RelationParentFilter is left untouched.
            If Me.TableInfo.TableNameParent = String.Empty Then
                Me.cboParentFilter.Items.Clear()
                Me.cboParentFilter.Items.Add("All " & Me.TableInfo.TableName)
                Me.cboParentFilter.Visible = False
            Else
                ' The item order defines the stored RelationParentFilter values: 0 means all
                ' parents, 1 only parents with rows in this table, 2 only parents without. Names
                ' go through StrConv proper case, so a parent "ORDERS" shows as "Orders".
                Me.cboParentFilter.Items.Clear()
                Me.cboParentFilter.Items.Add("All " & StrConv(Me.TableInfo.TableNameParent, vbProperCase))
                Me.cboParentFilter.Items.Add("Only " & StrConv(Me.TableInfo.TableNameParent, vbProperCase) & " with " & StrConv(Me.TableInfo.TableName, vbProperCase))
                Me.cboParentFilter.Items.Add("Only " & StrConv(Me.TableInfo.TableNameParent, vbProperCase) & " without " & StrConv(Me.TableInfo.TableName, vbProperCase))
                Try
                    ' Setting the index fires cboParentFilter_SelectedIndexChanged, which writes
                    ' the value back to TableInfo and raises TableInfoChanged while the panel is
                    ' still being built. An index the combo rejects throws here, and the inner
                    ' Catch logs it.
                    Me.cboParentFilter.SelectedIndex = Me.TableInfo.RelationParentFilter
                    If Me.cboParentFilter.SelectedIndex < 0 Or Me.cboParentFilter.SelectedIndex > 3 Then Me.cboParentFilter.SelectedIndex = 0
                Catch ex As Exception
                    Global.Gallanex.Common.Utilities.LogError.Write(ex, "usrFilterPanel:New:cboParentFilter.SelectedIndex")
                End Try
            End If
        Catch ex As Exception
            Global.Gallanex.Common.Utilities.LogError.Write(ex, "usrFilterPanel:New")
        End Try
        ' Captured after the combo setup and before UpdatePanelUI, so it holds the designer height
        ' and not a size changed by the editor.
        Me.StartHeight = Me.PanelFilter.Height
        UpdatePanelUI()

    End Sub
    ''' <summary>
    ''' Builds the panel for a plain query instead of a known table. A new TableInfo is made from
    ''' the query string, the report's query table name and the report's stored editor layout, and
    ''' the parent-relation combo is always hidden.
    ''' </summary>
    Public Sub New(ByVal CurrentConnectionString As String, ByVal Report As Gallanex.ReportDesigner.XtraReportACT, ByRef QueryString As String, ByVal QueryStatistics As ActiveDatabaseSoftware.ActiveQueryBuilder.QueryStatistics)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()


        ' Add any initialization after the InitializeComponent() call.
        Me.Report = Report
        Me.CurrentConnectionString = CurrentConnectionString
        Me.QueryStatistics = QueryStatistics

        ' The panel filters the query given, on the report's query table.
        Me.TableInfo = New TableInfoClass(CurrentConnectionString, "OleDb.OleDbDataAdapter", QueryString, Report.QueryTableName, Report.QueryFilterEditor)
        Try
            Me.cboParentFilter.Items.Clear()
            Me.cboParentFilter.Items.Add("All " & Report.QueryTableName)
            Me.cboParentFilter.Visible = False
        Catch ex As Exception
            Global.Gallanex.Common.Utilities.LogError.Write(ex, "usrFilterPanel:New")
        End Try

        Me.StartHeight = Me.PanelFilter.Height
        UpdatePanelUI()

    End Sub

    ''' <summary>
    ''' Binds the grid to data and the editor to the grid. Sources are tried in order: the report's
    ''' cached DataSet table named by TableInfo, then its first table. Next a fresh DataSet from
    ''' GetDataSet replaces that binding by name, and the cached first table is used again only if
    ''' the fresh table is missing. The column structure is rebuilt only when RootTable is Nothing,
    ''' which is how the clear button forces a new layout.
    ''' </summary>
    Private Sub UpdatePanelUI()
        'selected table name
        Try
            Me.lblTableName.Text = Me.TableInfo.TableName
            ' CType of a Nothing DataSource yields Nothing, so a report with no loaded data goes
            ' straight to the GetDataSet step.
            If CType(Me.Report.DataSource, DataSet) Is Nothing = False Then
                Me.GridEX.DataSource = CType(Me.Report.DataSource, DataSet).Tables(TableInfo.TableName)
                ' DataSet.Tables(name) returns Nothing for an unknown name instead of throwing,
                ' which is what makes this fallback to the first table possible.
                If Me.GridEX.DataSource Is Nothing = True And CType(Me.Report.DataSource, DataSet).Tables.Count > 0 Then
                    Me.GridEX.DataSource = CType(Me.Report.DataSource, DataSet).Tables(0)
                End If
            End If
            ' Loads data through the report's own connection string, database, dataset and query,
            ' separately from the cached DataSource.
            Dim ds As DataSet = GetDataSet(Report.CurrentConnectionString, Report.CurrentDatabase, Report.ReportDataSet, Report.QueryString, Report.QueryTableName, True, True)
            GridEX.DataSource = ds.Tables(Me.TableInfo.TableName)
            If Me.GridEX.DataSource Is Nothing = True Then
                If CType(Me.Report.DataSource, DataSet) Is Nothing = False Then
                    If CType(Me.Report.DataSource, DataSet).Tables.Count > 0 Then
                        Me.GridEX.DataSource = CType(Me.Report.DataSource, DataSet).Tables(0)
                    End If
                End If
            End If
            ' An existing root table is kept, together with its filter and column settings. Only a
            ' grid with no layout gets its columns from the bound data.
            If Me.GridEX.RootTable Is Nothing = True Then
                Me.GridEX.RetrieveStructure()
            End If
        Catch ex As Exception
            ' A missing table is shown to the user in a message box. Every other failure only goes
            ' to the error log, and the grid is left bound as far as the steps got.
            If ex.Message.ToString.Contains("table does not exist or has no fields.") Then
                Dim errMsg As String = "Cannot run the report at this time."
                errMsg += vbCr & vbCr & "REASON: " & ex.Message
                errMsg += vbCr & vbCr & "SOLUTION: Add the table template using Impact Suite or Impact Custom Tables Plus"
                MessageBox.Show(errMsg, "Impact", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly)
            Else
                Global.Gallanex.Common.Utilities.LogError.Write(ex, "updatePanel:DataSource")
            End If
        End Try

        Try
            ' Reload makes the editor take the grid's current columns as its field list, so it has
            ' to run after any rebinding above.
            Me.FilterEditor1.SourceControl = Me.GridEX
            Me.FilterEditor1.Reload()
        Catch ex As Exception
            Global.Gallanex.Common.Utilities.LogError.Write(ex, "updatePanel:FilterEditor1")
        End Try

    End Sub
    ''' <summary>
    ''' Makes each grid column that a detail-band label is bound to visible and gives it a Combo
    ''' filter editor. GridExUpdateVisibility later bases column visibility on that Combo setting.
    ''' </summary>
    Private Sub FilterEditorPopulateFieldsFromReport(ByVal Report As Gallanex.ReportDesigner.XtraReportACT)
        Try
            ' Return a list of detailBand objects in the report.
            For Each detBand As DevExpress.XtraReports.UI.DetailBand In Global.Gallanex.Common.Reporting.Report.DetailBandList(Report)
                For Each control As DevExpress.XtraReports.UI.XRControl In detBand.Controls
                    ' Types are compared exactly, so controls derived from these classes fall
                    ' through every branch.
                    If control.GetType Is GetType(DevExpress.XtraReports.UI.XRTable) Then
                        Dim table As DevExpress.XtraReports.UI.XRTable = CType(control, DevExpress.XtraReports.UI.XRTable)
                        For Each row As DevExpress.XtraReports.UI.XRTableRow In table
                            For Each cell As DevExpress.XtraReports.UI.XRTableCell In row
                                MessageBox.Show("DevExpress.XtraReports.UI.XRTable control", "Function:ACTDataTable", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Next
                        Next
                    ElseIf control.GetType Is GetType(DevExpress.XtraReports.UI.XRLabel) Then
                        If CType(control, DevExpress.XtraReports.UI.XRLabel).DataBindings.Count > 0 Then
                            ' A binding member may be qualified, for example "Orders.Total"; only
                            ' the text after the last dot, "Total", is looked up as a grid column.
                            Dim FieldName As String = CType(control, DevExpress.XtraReports.UI.XRLabel).DataBindings(0).DataMember
                            Dim gridExColumn As Janus.Windows.GridEX.GridEXColumn = Nothing
                            gridExColumn = Me.GridEX.RootTable.Columns(FieldName.Split(New Char() {"."c})(FieldName.Split(New Char() {"."c}).Length - 1))
                            ' Bound fields that have no grid column of that name are skipped.
                            If gridExColumn Is Nothing = False Then
                                Me.GridEX.RootTable.Columns(FieldName.Split(New Char() {"."c})(FieldName.Split(New Char() {"."c}).Length - 1)).Visible = True
                                Me.GridEX.RootTable.Columns(FieldName.Split(New Char() {"."c})(FieldName.Split(New Char() {"."c}).Length - 1)).FilterEditType = FilterEditType.Combo
                            End If
                        End If
                    ElseIf control.GetType Is GetType(DevExpress.XtraReports.UI.XRPageInfo) Then
                        ' Return information about the run-time page number.

                    ElseIf control.GetType Is GetType(DevExpress.XtraReports.UI.GroupHeaderBand) Then
                        ' Return group-based data. 
                    End If

                Next
            Next

        Catch ex As Exception
            Global.Gallanex.Common.Utilities.LogError.Write(ex, "FilterEditorPopulateFieldsFromReport")
        End Try
    End Sub
    ''' <summary>
    ''' Starts the visibility walk at the grid's root table. Any error is logged and swallowed,
    ''' leaving the walk as far as it got.
    ''' </summary>
    Private Sub GridExUpdateVisibility(ByVal tablename As String, ByVal fieldName As String, ByVal AllColumns As Boolean)
        Try
            GridExUpdateVisibilityRecursive(tablename, fieldName, AllColumns, Me.GridEX.RootTable)
        Catch ex As Exception
            Global.Gallanex.Common.Utilities.LogError.Write(ex, "GridExUpdateVisibility")
        End Try
    End Sub
    ''' <summary>
    ''' Walks the grid's table hierarchy depth first. Visibility follows FilterEditType: Combo
    ''' columns are shown and all other columns hidden. With AllColumns every column of every table
    ''' is processed; otherwise only the column named fieldName, in each table that has it.
    ''' </summary>
    Private Sub GridExUpdateVisibilityRecursive(ByVal tablename As String, ByVal fieldName As String, ByVal AllColumns As Boolean, ByVal RootTable As Janus.Windows.GridEX.GridEXTable)
        Try
            If AllColumns Then
                For Each objcolumn As Janus.Windows.GridEX.GridEXColumn In RootTable.Columns
                    If objcolumn.FilterEditType = FilterEditType.Combo Then
                        objcolumn.Visible = True
                    Else
                        objcolumn.Visible = False
                    End If
                Next
                For Each objTable As Janus.Windows.GridEX.GridEXTable In RootTable.ChildTables
                    GridExUpdateVisibilityRecursive(tablename, fieldName, AllColumns, objTable)
                Next
            Else
                ' The Is Nothing check skips tables where the lookup finds no column of that name.
                If RootTable.Columns(fieldName) Is Nothing = False Then
                    If RootTable.Columns(fieldName).FilterEditType = FilterEditType.Combo Then
                        RootTable.Columns(fieldName).Visible = True
                    Else
                        RootTable.Columns(fieldName).Visible = False
                    End If
                End If
                ' Each child is recursed into before its own copy of the field is set, so
                ' grandchildren and deeper tables are covered too.
                For Each objTable As Janus.Windows.GridEX.GridEXTable In RootTable.ChildTables
                    GridExUpdateVisibilityRecursive(tablename, fieldName, AllColumns, objTable)
                    If objTable.Columns(fieldName) Is Nothing = False Then
                        If objTable.Columns(fieldName).FilterEditType = FilterEditType.Combo Then
                            objTable.Columns(fieldName).Visible = True
                        Else
                            objTable.Columns(fieldName).Visible = False
                        End If
                    End If
                Next
            End If
        Catch ex As Exception
            Global.Gallanex.Common.Utilities.LogError.Write(ex, "GridExUpdateVisibilityRecursive")
        End Try
    End Sub

    ''' <summary>
    ''' Shows the raw data behind the panel in a modal grid. Report data is loaded only when the
    ''' report has none yet, so later clicks reuse the same DataSet.
    ''' </summary>
    Private Sub uiBtnView_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiBtnView.Click
        Try
            If Me.Report.DataSource Is Nothing Then
                Me.Report.DataSource = Data.GetDataSet(CurrentConnectionString, Me.Report.CurrentDatabase, Me.Report.ReportDataSet, Me.Report.QueryString, Me.Report.QueryTableName, False, True)
            End If

            Dim frmRawData As frmRawDataGrid
            ' Uses the TableInfo table name when a TableInfo exists, otherwise the report's query
            ' table name.
            If Me.TableInfo Is Nothing = False Then
                frmRawData = New frmRawDataGrid(Nothing, CType(Me.Report.DataSource, DataSet).Tables(Me.TableInfo.TableName))
            Else
                frmRawData = New frmRawDataGrid(Nothing, CType(Me.Report.DataSource, DataSet).Tables(Me.Report.QueryTableName))
            End If
            frmRawData.ShowDialog()
        Catch ex As Exception
            Global.Gallanex.Common.Utilities.LogError.Write(ex, "uiBtnView_Click")
        End Try

    End Sub

    ''' <summary>
    ''' Setting RootTable to Nothing discards the grid layout, so UpdatePanelUI rebuilds the columns
    ''' through RetrieveStructure. UpdateFilterEditor1 then stores whatever condition the reloaded
    ''' editor holds and notifies listeners.
    ''' </summary>
    Private Sub uiBtnClearCirteria_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiBtnClearCirteria.Click
        Try
            Me.GridEX.RootTable = Nothing
            UpdatePanelUI()
            UpdateFilterEditor1()
        Catch ex As Exception
            Global.Gallanex.Common.Utilities.LogError.Write(ex, "uiBtnClearCirteria_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Sizes the container two levels above the editor to the editor's client height plus Panel5
    ''' and one pixel, and never lower than StartHeight. Example: an editor 120 high, Panel5 30 high
    ''' and StartHeight 200 give 151, which is raised to 200. Any exception, such as a missing
    ''' parent, is ignored.
    ''' </summary>
    Private Sub FilterEditor1_ClientSizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles FilterEditor1.ClientSizeChanged
        Dim height As Integer
        Dim width As Integer
        Try
            ' the grow direction is down maker sure the object is always on screen
            height = CType(sender, Janus.Windows.FilterEditor.FilterEditor).ClientSize.Height + 1 + Me.Panel5.Height
            width = CType(sender, Janus.Windows.FilterEditor.FilterEditor).ClientSize.Width
            If height < Me.StartHeight Then height = Me.StartHeight
            CType(sender, Janus.Windows.FilterEditor.FilterEditor).Parent.Parent.ClientSize = New System.Drawing.Size(width, height)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Flips ColumnsFilterDropDowns on TableInfo, tells the user which field set the drop-down now
    ''' lists, and rebuilds the grid and editor. With no TableInfo only the rebuild happens.
    ''' </summary>
    Private Sub uiBtnFields_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiBtnFields.Click
        Try
            If Me.TableInfo Is Nothing = False Then
                If Me.TableInfo.ColumnsFilterDropDowns Then
                    MessageBox.Show("The 'Choose Field' drop down will ONLY display fields on the report.", "Impact Report Designer", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Me.TableInfo.ColumnsFilterDropDowns = False
                Else
                    MessageBox.Show("The  'Choose Field' drop down will now display ALL field fields from the database.", "Impact Report Designer", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Me.TableInfo.ColumnsFilterDropDowns = True
                End If
            End If
            UpdatePanelUI()
        Catch ex As Exception
            Global.Gallanex.Common.Utilities.LogError.Write(ex, "uiBtnFields_Click")
        End Try

    End Sub

    ''' <summary>
    ''' Supplies the editor's value drop-down for the chosen field, using distinct non-null values
    ''' from the database. Without a query string the field is read directly from TableInfo's table.
    ''' With one, the field's source table and column are found in the query's select list. When no
    ''' values are fetched, nothing is set on the event args.
    ''' </summary>
    Private Sub FilterEditor1_FetchFieldValues(ByVal sender As System.Object, ByVal e As Janus.Windows.FilterEditor.FetchFieldValuesEventArgs) Handles FilterEditor1.FetchFieldValues
        Try

            ' The wait cursor is shown while the distinct query runs against the database.
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

            Dim dtValues As DataTable = Nothing
            Dim TableNameString As String = String.Empty
            Dim FieldNameString As String = String.Empty

            ' Plain table case. For example, table Orders and field Total give SELECT DISTINCT
            ' [Orders].[Total] FROM [Orders] ORDER BY [Total] ASC.
            If TableInfo.QueryString = String.Empty Then
                dtValues = GetDataTable(CurrentConnectionString, "SELECT DISTINCT [" & TableInfo.TableName & "].[" & e.FilterCondition.Field.DataMember & "] FROM [" & TableInfo.TableName & "] ORDER BY [" & e.FilterCondition.Field.DataMember & "] ASC", "Distinct")
            Else

                Dim sqlStatement As String = String.Empty
                ' Default statement used when no select-list column matches the field; a match
                ' either replaces it or clears it.
                sqlStatement = "SELECT DISTINCT [" & e.FilterCondition.Field.DataMember & "] FROM [" & TableInfo.TableName & "] ORDER BY [" & e.FilterCondition.Field.DataMember & "] ASC"
                'get all the columns in the select statement
                Dim columns As String
                ' The query is upper-cased, so the table and column names built from it are upper
                ' case. The column list is the text after "SELECT " and before the first "FROM".
                columns = TableInfo.QueryString.ToUpper.Replace("SELECT ", "")
                columns = columns.Substring(0, columns.IndexOf("FROM"))
                If True Then
                    ' Every matching column is processed and the last one wins. A column matches
                    ' when it ends with the field name plain, in brackets or after a dot, so an
                    ' aliased entry such as "T.NAME AS CUST" matches field CUST.
                    For Each colstr As String In Split(columns, ",")
                        ' loop throough the column names to find the column of relevance
                        If colstr.Trim.EndsWith(e.FilterCondition.Field.DataMember.ToUpper.Trim) Or colstr.Trim.EndsWith("[" & e.FilterCondition.Field.DataMember.ToUpper.Trim & "]") Or colstr.Trim.EndsWith("." & e.FilterCondition.Field.DataMember.ToUpper.Trim) Then
                            If colstr.Contains("[GROUP]") Then
                                colstr = colstr.Replace("[GROUP]", "GROUP")
                            End If
                            ' A matching column with no table qualifier clears the statement, so
                            ' no value list is produced for that field.
                            If colstr.IndexOf(".") = -1 Then
                                sqlStatement = String.Empty
                            Else
                                ' Example: "T.NAME AS CUST" splits into table "T" and field "NAME
                                ' AS CUST". The field is cut to "NAME", both parts are bracketed,
                                ' and the result is SELECT DISTINCT [T].[NAME] FROM [T] ORDER BY
                                ' [NAME]  ASC.
                                TableNameString = colstr.Substring(0, colstr.IndexOf(".")).Trim
                                FieldNameString = colstr.Substring(colstr.IndexOf(".") + 1).Trim
                                If FieldNameString.Contains(" AS ") Then
                                    FieldNameString = FieldNameString.Substring(0, FieldNameString.IndexOf(" AS "))
                                End If
                                If FieldNameString.StartsWith("[") = False Then
                                    FieldNameString = "[" & FieldNameString
                                End If
                                If FieldNameString.EndsWith("]") = False Then
                                    FieldNameString = FieldNameString & "]"
                                End If
                                If TableNameString.StartsWith("[") = False Then
                                    TableNameString = "[" & TableNameString
                                End If
                                If TableNameString.EndsWith("]") = False Then
                                    TableNameString = TableNameString & "]"
                                End If
                                ' One specific qualifier is replaced by a different table name
                                ' before the distinct query is built.
                                If TableNameString = "[COMPANY1]" Then
                                    TableNameString = "[COMPANY]"
                                End If

                                sqlStatement = "SELECT DISTINCT " & TableNameString & "." & FieldNameString & " FROM " & TableNameString & " ORDER BY " & FieldNameString & "  ASC"
                            End If
                        End If
                    Next
                Else
                End If

                ' The statement is empty when the last matching column had no qualifier, and the
                ' database is then not queried.
                If sqlStatement <> String.Empty Then
                    dtValues = GetDataTable(CurrentConnectionString, sqlStatement, "Distinct")
                End If
            End If

            If dtValues Is Nothing = False Then
                ' Populate the Filter Editor control.
                Dim myValueCollection As Janus.Data.IJanusValueItemCollection
                myValueCollection = New Janus.Windows.GridEX.GridEXValueListItemCollection

                ' Add the populating values to the collection.
                If FieldNameString Is String.Empty = False Then
                    ' Each value is its own key and display text; DBNull rows are left out of the
                    ' list.
                    For Each row In dtValues.Rows
                        If row(0) IsNot DBNull.Value Then
                            myValueCollection.Add(row(0), row(0).ToString)
                        End If
                    Next
                Else
                    For Each row In dtValues.Rows
                        If row(0) IsNot DBNull.Value Then
                            myValueCollection.Add(row(0), row(0).ToString)
                        End If
                    Next
                End If

                ' Set the property values to the FetchValuesEventArgs parameter.
                e.HasValueList = Janus.Windows.FilterEditor.TriState.True
                ' HasValueList is set to True just above, so the editor shows this list for the
                ' field.
                e.ValueList = myValueCollection
            End If
        Catch ex As Exception
            Global.Gallanex.Common.Utilities.LogError.Write(ex, "FilterEditor1_FetchFieldValues")
        End Try
    End Sub
    ''' <summary>
    ''' Saves the editor's current condition. With a TableInfo the SQL text goes into FilterString;
    ''' without one, the report query's WHERE clause is rewritten. The condition is then applied to
    ''' the grid, the grid layout is saved as text on TableInfo and on the report, and
    ''' TableInfoChanged is raised in every path, including after a clear.
    ''' </summary>
    Friend Sub UpdateFilterEditor1()
        Try
            ' manually assign the new FilterCondition
            ' to the GridEX RootTable.

            If Me.FilterEditor1.FilterCondition Is Nothing = False Then
                If Not TableInfo Is Nothing Then ' manage setting the filter on the tableinfo and the Report
                    Me.TableInfo.FilterString = GetFilterCondition(Me.FilterEditor1.FilterCondition)
                Else
                    ' When there is no "WHERE ", the condition is appended. Otherwise everything
                    ' from the last "WHERE " onward is replaced, so "SELECT * FROM T WHERE A='1'"
                    ' becomes "SELECT * FROM T WHERE " followed by the new condition.
                    If Me.Report.QueryString.LastIndexOf("WHERE ") = -1 Then
                        Me.Report.QueryString = Me.Report.QueryString & " WHERE " & GetFilterCondition(Me.FilterEditor1.FilterCondition)
                    Else
                        Dim tmp As String = ""
                        Me.Report.QueryString = Me.Report.QueryString.Substring(0, Me.Report.QueryString.LastIndexOf("WHERE ")) & "WHERE " & GetFilterCondition(Me.FilterEditor1.FilterCondition)
                    End If
                End If
                ' Assigned after GetFilterCondition, which sets the grid filter to each node it
                ' visits, so the grid ends up filtered by the full root condition.
                Me.GridEX.RootTable.FilterCondition = Me.FilterEditor1.FilterCondition
                Try
                    ' SaveLayoutFile writes to a stream, so a temporary file holds the layout
                    ' until it is read back as text, and the file is deleted afterwards.
                    Dim tempFile As String = System.IO.Path.GetTempPath() + System.IO.Path.GetRandomFileName()
                    ' FileMode.Create overwrites any file of the same name. The Using block closes
                    ' the stream before the reader opens it, so the whole layout is written first.
                    Using fileSerial As New System.IO.FileStream(tempFile, System.IO.FileMode.Create, System.IO.FileAccess.ReadWrite, System.IO.FileShare.ReadWrite)
                        Me.GridEX.SaveLayoutFile(fileSerial)
                    End Using

                    Using objReader As New System.IO.StreamReader(tempFile)
                        Me.TableInfo.FilterEditor = objReader.ReadToEnd()
                    End Using

                    If System.IO.File.Exists(tempFile) Then
                        System.IO.File.Delete(tempFile)
                    End If
                Catch ex As Exception
                    Global.Gallanex.Common.Utilities.LogError.Write(ex, "Me.TableInfo.FilterEditor =objReader.ReadToEnd")
                End Try

                ' Sits outside the inner Try, so the report receives whatever FilterEditor text
                ' TableInfo holds, even when capturing the layout failed.
                Me.Report.QueryFilterEditor = TableInfo.FilterEditor
            Else
                ' No condition means no filter: the filter text and the saved layouts on both
                ' TableInfo and the report are set to empty.
                Me.TableInfo.FilterString = String.Empty
                Me.TableInfo.FilterEditor = String.Empty
                Me.Report.QueryFilterEditor = String.Empty
            End If
            RaiseEvent TableInfoChanged(TableInfo, New System.EventArgs)
        Catch ex As Exception
            Global.Gallanex.Common.Utilities.LogError.Write(ex, "FilterEditor1_FilterConditionChanged")
        End Try
    End Sub
    ''' <summary>
    ''' Every edit to the condition is saved at once and announced through TableInfoChanged.
    ''' </summary>
    Private Sub FilterEditor1_FilterConditionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles FilterEditor1.FilterConditionChanged

        UpdateFilterEditor1()

    End Sub
    ''' <summary>
    ''' Converts a Janus condition tree into SQL text. The node's own field and operator give one
    ''' comparison. Each child is then converted recursively and appended after the child's logical
    ''' operator in upper case: a root A equal 1 with children B (Or) and C (And) gives "...A='1' OR
    ''' ...B... AND ...C...". A child that has children of its own is wrapped in parentheses. Any
    ''' exception empties this node's text, including its subtree.
    ''' </summary>
    Private Function GetFilterCondition(ByVal FilterCondition As Janus.Data.IJanusCondition) As String
        Try
            ' assign the temp FilterCondition
            ' to the GridEX RootTable.
            GridEX.RootTable.FilterCondition = FilterCondition
            Dim SqlStatement As String
            SqlStatement = ""

            Dim ChildSQLStatement As String
            ChildSQLStatement = ""

            ' A Nothing condition returns empty text. A node with no field, such as a pure group,
            ' contributes only its children's text.
            If FilterCondition Is Nothing = False Then
                If FilterCondition.Field Is Nothing = False Then

                    Dim FilterValue1 As String
                    FilterValue1 = ""
                    Dim FilterValue2 As String
                    FilterValue2 = ""

                    ' Set FilterValue1 to the filter value.
                    If FilterCondition.Value1 Is Nothing = False Then
                        ' Single quotes are doubled later, where the value is placed inside a
                        ' quoted SQL literal.
                        FilterValue1 = FilterCondition.Value1.ToString
                    End If
                    ' Set FilterValue2 to the second filter value.
                    If FilterCondition.Value2 Is Nothing = False Then
                        FilterValue2 = FilterCondition.Value2.ToString
                    End If
                    ' Set FieldName to the field name.
                    Dim FieldName As String
                    FieldName = FilterCondition.Field.DataMember
                    Dim TableNamePre As String = String.Empty
                    ' With no query string, the column is qualified by TableInfo's table, for
                    ' example [Orders].Total. With a query, the field is matched
                    ' case-insensitively against the query's output column names and replaced by
                    ' that column's expression, so the WHERE text uses source columns instead of
                    ' aliases. A name with no match is used unchanged.
                    If Me.TableInfo.QueryString = String.Empty Then
                        TableNamePre = "[" & Me.TableInfo.TableName & "]."
                    Else
                        TableNamePre = String.Empty
                        For index As Integer = 0 To Me.QueryStatistics.OutputColumns.Count - 1
                            If Me.QueryStatistics.OutputColumns(index).ColumnName.ToUpper = FieldName.ToUpper Then
                                FieldName = Me.QueryStatistics.OutputColumns(index).Expression
                                Exit For
                            End If
                        Next
                    End If

                    Dim ValueDate3 As String = String.Empty
                    Dim ValueDate4 As String = String.Empty

                    ' Dates are compared by day only. CONVERT style 112 turns the column into
                    ' yyyymmdd text, and Value1's year, zero-padded month and zero-padded day are
                    ' joined the same way, so month 3 and day 5 become "0305" after the year.
                    If FilterCondition.Field.DataTypeCode = TypeCode.DateTime Then
                        Dim DateValue1 As Long

                        DateValue1 = 0

                        Select Case FilterCondition.ConditionOperator
                            ' Text operators on a date field act as equality on that day.
                            Case ConditionOperator.BeginsWith, ConditionOperator.EndsWith, ConditionOperator.Contains, ConditionOperator.Equal

                                ' Equals search
                                If Not FilterCondition.Value1 Is Nothing Then
                                    ' Value1 is late bound, so Year, Month and Day must exist on
                                    ' it at run time. A value without them throws, and this node's
                                    ' text becomes empty.
                                    SqlStatement &= "(CONVERT(""varchar""(8)," & TableNamePre & ValueDate3 & FieldName & ValueDate4 & ", 112) = '" & FilterCondition.Value1.Year.ToString & FilterCondition.Value1.Month.ToString.PadLeft(2, "0") & FilterCondition.Value1.Day.ToString.PadLeft(2, "0") & "')"
                                End If

                            Case ConditionOperator.DoesNotContain, ConditionOperator.NotEqual

                                ' Does Not Equal search
                                If Not FilterCondition.Value1 Is Nothing Then
                                    SqlStatement &= "(CONVERT(""varchar""(8)," & TableNamePre & ValueDate3 & FieldName & ValueDate4 & ", 112) <> '" & FilterCondition.Value1.Year.ToString & FilterCondition.Value1.Month.ToString.PadLeft(2, "0") & FilterCondition.Value1.Day.ToString.PadLeft(2, "0") & "')"
                                End If

                            Case ConditionOperator.GreaterThan

                                ' Greater Than search
                                If Not FilterCondition.Value1 Is Nothing Then
                                    SqlStatement &= "(CONVERT(""varchar""(8)," & TableNamePre & ValueDate3 & FieldName & ValueDate4 & ", 112) > '" & FilterCondition.Value1.Year.ToString & FilterCondition.Value1.Month.ToString.PadLeft(2, "0") & FilterCondition.Value1.Day.ToString.PadLeft(2, "0") & "')"
                                End If

                            Case ConditionOperator.GreaterThanOrEqual

                                ' Greater Than or Equals search
                                If Not FilterCondition.Value1 Is Nothing Then
                                    SqlStatement &= "(CONVERT(""varchar""(8)," & TableNamePre & ValueDate3 & FieldName & ValueDate4 & ", 112) >= '" & FilterCondition.Value1.Year.ToString & FilterCondition.Value1.Month.ToString.PadLeft(2, "0") & FilterCondition.Value1.Day.ToString.PadLeft(2, "0") & "')"
                                End If

                            Case ConditionOperator.LessThan

                                ' Less Than search
                                If Not FilterCondition.Value1 Is Nothing Then
                                    SqlStatement &= "(CONVERT(""varchar""(8)," & TableNamePre & ValueDate3 & FieldName & ValueDate4 & ", 112) < '" & FilterCondition.Value1.Year.ToString & FilterCondition.Value1.Month.ToString.PadLeft(2, "0") & FilterCondition.Value1.Day.ToString.PadLeft(2, "0") & "')"
                                End If

                            Case ConditionOperator.LessThanOrEqual

                                ' Less Than or Equals search
                                If Not FilterCondition.Value1 Is Nothing Then
                                    SqlStatement &= "(CONVERT(""varchar""(8)," & TableNamePre & ValueDate3 & FieldName & ValueDate4 & ", 112) <= '" & FilterCondition.Value1.Year.ToString & FilterCondition.Value1.Month.ToString.PadLeft(2, "0") & FilterCondition.Value1.Day.ToString.PadLeft(2, "0") & "')"
                                End If

                            Case ConditionOperator.Between

                                ' Between search
                                If Not FilterCondition.Value1 Is Nothing Then
                                    If Not FilterCondition.Value2 Is Nothing Then
                                        ' Between on dates compares style 112 text of the column
                                        ' against yyyyMMdd strings. Value1 and
                                        ' Value2 must be Date values, or DirectCast throws and the
                                        ' whole condition becomes empty. With only one value, no
                                        ' text is produced.
                                        SqlStatement &= " (CONVERT(""varchar""(8)," & TableNamePre & ValueDate3 & FieldName & ValueDate4 & ", 112) BETWEEN '" & DirectCast(FilterCondition.Value1, Date).ToString("yyyyMMdd", System.Globalization.CultureInfo.InvariantCulture) & "' AND '" & DirectCast(FilterCondition.Value2, Date).ToString("yyyyMMdd", System.Globalization.CultureInfo.InvariantCulture) & "' ) "
                                    Else
                                        ' If the user selects Between, but does not provide a second
                                        ' value, a default condition appears in the FilterCondition
                                    End If
                                End If

                            Case ConditionOperator.NotBetween

                                ' Not Between search
                                If Not FilterCondition.Value1 Is Nothing Then
                                    If Not FilterCondition.Value2 Is Nothing Then
                                        ' Unlike Between, this compares the column without
                                        ' conversion against slash-separated date strings.
                                        SqlStatement &= " (" & TableNamePre & ValueDate3 & FieldName & ValueDate4 & " NOT BETWEEN '" & DirectCast(FilterCondition.Value1, Date).ToString("yyyy/MM/dd") & "' AND '" & DirectCast(FilterCondition.Value2, Date).ToString("yyyy/MM/dd") & "' ) "
                                    Else
                                        ' If the user selects Not Between, but does not provide a second
                                        ' value, a default condition appears in the FilterCondition
                                    End If
                                End If

                            ' For date fields, both IsNull and IsBlank become Is Null.
                            Case ConditionOperator.IsNull, ConditionOperator.IsBlank

                                ' Is Blank or Is Null search
                                SqlStatement &= " (" & TableNamePre & ValueDate3 & FieldName & ValueDate4 & " Is Null )"

                            Case ConditionOperator.IsNotNull, ConditionOperator.IsNotBlank

                                ' Is Not Blank or Is Not Null search
                                SqlStatement &= " (" & TableNamePre & ValueDate3 & FieldName & ValueDate4 & " Is not Null )"

                        End Select

                    Else
                        ' handles non-date/time fields    

                        SqlStatement = SqlStatement & TableNamePre & ValueDate3 & FieldName & ValueDate4


                        ' Each branch below continues from the column reference written above. The
                        ' Decimal cases and the non-decimal null checks instead rebuild the whole
                        ' text with the column wrapped in a function. Values are quoted as text
                        ' with single quotes doubled, so it's becomes 'it''s'.
                        If FilterCondition.ConditionOperator = ConditionOperator.BeginsWith Then

                            Select Case FilterCondition.Field.DataTypeCode
                                ' Boolean fields are not pattern-matched; the text and range
                                ' operators become equality or inequality on Value1.
                                Case TypeCode.Boolean
                                    SqlStatement &= " = '" & FilterValue1.Replace("'", "''") & "'"
                                Case TypeCode.Decimal
                                    ' Decimals are converted to varchar(max) so that LIKE can be
                                    ' used. For value 12 this gives CONVERT(varchar(max),
                                    ' [T].Amount) like '12%'.
                                    SqlStatement = " CONVERT(varchar(max), " & TableNamePre & ValueDate3 & FieldName & ValueDate4 & ") like '" & FilterValue1.Replace("'", "''") & "%'"
                                Case Else
                                    SqlStatement &= " like '" & FilterValue1.Replace("'", "''") & "%'"
                            End Select

                        ElseIf FilterCondition.ConditionOperator = ConditionOperator.EndsWith Then
                            Select Case FilterCondition.Field.DataTypeCode
                                Case TypeCode.Boolean
                                    SqlStatement &= " = '" & FilterValue1.Replace("'", "''") & "'"
                                Case TypeCode.Decimal
                                    SqlStatement = " CONVERT(varchar(max), " & TableNamePre & ValueDate3 & FieldName & ValueDate4 & ") like '%" & FilterValue1.Replace("'", "''") & "'"
                                Case Else
                                    SqlStatement &= " like '%" & FilterValue1.Replace("'", "''") & "'"
                            End Select
                        ElseIf FilterCondition.ConditionOperator = ConditionOperator.Contains Then

                            Select Case FilterCondition.Field.DataTypeCode
                                Case TypeCode.Boolean
                                    SqlStatement &= " = '" & FilterValue1.Replace("'", "''") & "'"
                                Case TypeCode.Decimal
                                    SqlStatement = " CONVERT(varchar(max), " & TableNamePre & ValueDate3 & FieldName & ValueDate4 & ") like '%" & FilterValue1.Replace("'", "''") & "%'"
                                Case Else
                                    SqlStatement &= " like '%" & FilterValue1.Replace("'", "''") & "%'"

                            End Select

                        ElseIf FilterCondition.ConditionOperator = ConditionOperator.DoesNotContain Then

                            Select Case FilterCondition.Field.DataTypeCode
                                Case TypeCode.Boolean
                                    SqlStatement &= " <> '" & FilterValue1.Replace("'", "''") & "'"
                                Case TypeCode.Decimal
                                    SqlStatement = " CONVERT(varchar(max), " & TableNamePre & ValueDate3 & FieldName & ValueDate4 & ") not like '%" & FilterValue1.Replace("'", "''") & "%'"
                                Case Else
                                    SqlStatement &= " not like '%" & FilterValue1.Replace("'", "''") & "%'"
                            End Select

                        ElseIf FilterCondition.ConditionOperator = ConditionOperator.Equal Then

                            ' Equal and NotEqual have no per-type cases, so every type is compared
                            ' against a quoted literal, such as ='5'.
                            SqlStatement &= "='" & FilterValue1.Replace("'", "''") & "'"

                        ElseIf FilterCondition.ConditionOperator = ConditionOperator.NotEqual Then

                            SqlStatement &= "<> '" & FilterValue1.Replace("'", "''") & "'"

                        ElseIf FilterCondition.ConditionOperator = ConditionOperator.GreaterThan Then
                            Select Case FilterCondition.Field.DataTypeCode
                                Case TypeCode.Boolean
                                    SqlStatement &= " = '" & FilterValue1.Replace("'", "''") & "'"
                                Case Else
                                    ' The range operators also compare against quoted literals for
                                    ' every non-boolean type.
                                    SqlStatement &= " > '" & FilterValue1.Replace("'", "''") & "'"
                            End Select

                        ElseIf FilterCondition.ConditionOperator = ConditionOperator.GreaterThanOrEqual Then

                            SqlStatement &= " >= '" & FilterValue1.Replace("'", "''") & "'"


                        ElseIf FilterCondition.ConditionOperator = ConditionOperator.LessThan Then

                            SqlStatement &= " < '" & FilterValue1.Replace("'", "''") & "'"

                        ElseIf FilterCondition.ConditionOperator = ConditionOperator.LessThanOrEqual Then

                            SqlStatement &= " <= '" & FilterValue1.Replace("'", "''") & "'"

                        ElseIf FilterCondition.ConditionOperator = ConditionOperator.IsNull Or FilterCondition.ConditionOperator = ConditionOperator.IsBlank Then
                            ' For decimals, blank means zero or less. For other types, both Null
                            ' and empty string count as blank, through isnull(column,'')=''.
                            Select Case FilterCondition.Field.DataTypeCode
                                Case TypeCode.Decimal
                                    SqlStatement &= " <= '0'"
                                Case Else
                                    SqlStatement = " isnull( " & TableNamePre & ValueDate3 & FieldName & ValueDate4 & " ,'')=''"
                            End Select

                        ElseIf FilterCondition.ConditionOperator = ConditionOperator.IsNotNull Or FilterCondition.ConditionOperator = ConditionOperator.IsNotBlank Then
                            ' Mirror of the blank test: decimals must be above zero, and other
                            ' types must be neither Null nor empty.
                            Select Case FilterCondition.Field.DataTypeCode
                                Case TypeCode.Decimal
                                    SqlStatement &= " > '0'"
                                Case Else
                                    SqlStatement = " isnull( " & TableNamePre & ValueDate3 & FieldName & ValueDate4 & " ,'')<>''"
                            End Select

                        ElseIf FilterCondition.ConditionOperator = ConditionOperator.Between Then
                            Select Case FilterCondition.Field.DataTypeCode
                                Case TypeCode.Boolean
                                    SqlStatement &= " = '" & FilterValue1.Replace("'", "''") & "'"
                                Case Else
                                    ' Inclusive at both ends: v1 10 and v2 20 give >= '10' AND
                                    ' column <= '20'.
                                    SqlStatement &= " >= '" & FilterValue1.Replace("'", "''") & "' AND " & TableNamePre & ValueDate3 & FieldName & ValueDate4 & " <= '" & FilterValue2.Replace("'", "''") & "'"
                            End Select

                        ElseIf FilterCondition.ConditionOperator = ConditionOperator.NotBetween Then
                            Select Case FilterCondition.Field.DataTypeCode
                                Case TypeCode.Boolean
                                    SqlStatement &= " = '" & FilterValue1.Replace("'", "''") & "'"
                                Case Else
                                    ' NotBetween is written as "< v1 OR col > v2" inside its
                                    ' own parentheses. The parent level adds parentheses
                                    ' only for nodes that have children.
                                    SqlStatement = " (" & SqlStatement & " < '" & FilterValue1.Replace("'", "''") & "' OR " & TableNamePre & ValueDate3 & FieldName & ValueDate4 & " > '" & FilterValue2.Replace("'", "''") & "' ) "
                            End Select

                        ElseIf FilterCondition.ConditionOperator = ConditionOperator.In Then
                            ' The column reference is saved and repeated once for each value in
                            ' Value1, which has to be enumerable. Values A and B give ( col = 'A'
                            ' OR col = 'B' ), and an empty list produces no text.
                            Dim TempSQLStatement As String
                            TempSQLStatement = SqlStatement
                            SqlStatement = String.Empty
                            If Not FilterCondition.Value1 Is Nothing Then
                                For Each value As Object In CType(FilterCondition.Value1, System.Collections.IEnumerable)
                                    SqlStatement = SqlStatement + IIf(SqlStatement = String.Empty, "", " OR ") + TempSQLStatement + " = '" & value.ToString().Replace("'", "''") & "'"
                                Next
                            End If
                            If SqlStatement IsNot String.Empty Then
                                SqlStatement = " ( " & SqlStatement & " ) "
                            End If
                        ElseIf FilterCondition.ConditionOperator = ConditionOperator.NotIn Then
                            ' NotIn joins != tests with AND, so a row must differ from every
                            ' listed value.
                            Dim TempSQLStatement As String
                            TempSQLStatement = SqlStatement
                            SqlStatement = String.Empty
                            If Not FilterCondition.Value1 Is Nothing Then
                                For Each value As Object In CType(FilterCondition.Value1, System.Collections.IEnumerable)
                                    SqlStatement = SqlStatement + IIf(SqlStatement = String.Empty, "", " AND ") + TempSQLStatement + " != '" & value.ToString().Replace("'", "''") & "'"
                                Next
                            End If
                            If SqlStatement IsNot String.Empty Then
                                SqlStatement = " ( " & SqlStatement & " ) "
                            End If
                        End If

                    End If
                End If

                ' Children are combined in list order. An Undefined operator is changed to And on
                ' the condition object itself, so the editor's own tree changes as well.
                If FilterCondition.Conditions.Count > 0 Then
                    Dim FilterCondition2 As IJanusCondition
                    For Each FilterCondition2 In FilterCondition.Conditions
                        If FilterCondition2.LogicalOperator = LogicalOperator.Undefined Then
                            FilterCondition2.LogicalOperator = LogicalOperator.And
                        End If
                        If FilterCondition2.Conditions.Count > 0 Then
                            ChildSQLStatement = "("
                        Else
                            ChildSQLStatement = ""
                        End If
                        ChildSQLStatement = ChildSQLStatement & GetFilterCondition(FilterCondition2)
                        If FilterCondition2.Conditions.Count > 0 Then
                            ChildSQLStatement = ChildSQLStatement & ")"
                        End If
                        ' A child that produces no text is skipped without adding an operator, and
                        ' a child following empty parent text gets no leading operator.
                        If ChildSQLStatement <> "" Then
                            If SqlStatement <> "" Then SqlStatement &= " " & FilterCondition2.LogicalOperator.ToString.ToUpper & " "
                            SqlStatement = SqlStatement & ChildSQLStatement
                        End If
                    Next
                End If
            End If
            Return SqlStatement
        Catch ex As Exception
            Global.Gallanex.Common.Utilities.LogError.Write(ex, "GetFilterCondition")

            Return String.Empty
        End Try
    End Function

    ''' <summary>
    ''' The combo index is stored directly as RelationParentFilter, so the item order set in the
    ''' constructor decides what each stored value means; listeners are then notified.
    ''' </summary>
    Private Sub cboParentFilter_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboParentFilter.SelectedIndexChanged
        Try
            TableInfo.RelationParentFilter = cboParentFilter.SelectedIndex
            RaiseEvent TableInfoChanged(TableInfo, New System.EventArgs)
        Catch ex As Exception
            Global.Gallanex.Common.Utilities.LogError.Write(ex, "cboParentFilter_SelectedIndexChanged")
        End Try
    End Sub

    Private Sub uibtnDatasetRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim t As String = "SS"
    End Sub

    Private Sub uibtnDatasetBuildSQL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim t As String = "SS"
    End Sub

    Private Sub uibtnDatasetAddChild_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim t As String = "SS"
    End Sub
End Class
