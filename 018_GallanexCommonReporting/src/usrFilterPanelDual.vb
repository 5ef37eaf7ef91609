' Hosts a panel where the user builds a row filter for one report table, using a Janus
' FilterEditor bound to a GridEX grid, and turns that filter into SQL WHERE text. Both
' constructors store the report, connection string and query statistics, prepare the
' parent-relation combo, and then call UpdatePanelUI. UpdatePanelUI binds the grid to the table's
' data and points the filter editor at the grid. Each filter change goes through
' UpdateFilterEditor1, which gets SQL from the recursive GetFilterCondition, saves the grid layout
' as text, and writes both into TableInfo or, when there is none, into the report's query. The
' shared TableInfoChanged event follows each such write and each change of the parent-filter
' choice, and FetchFieldValues fills the editor's value drop-downs with distinct values read from
' the database.
Imports htmlEditor
Imports Janus.Windows.GridEX
Imports DevExpress.XtraReports.UI
Imports ActiveDatabaseSoftware.ActiveQueryBuilder
Imports System.Windows.Forms

Partial Public Class usrFilterPanelDual
    Inherits Global.Gallanex.Common.Reporting.CustomControls.TableInfoControlCustom

    ''' <summary>
    ''' Height of PanelFilter right after InitializeComponent, captured in each constructor;
    ''' FilterEditor1_ClientSizeChanged never lets the host shrink below it.
    ''' </summary>
    Dim StartHeight As Integer = 0

    ''' <summary>
    ''' Report whose data source, query string and stored filter-editor layout this panel reads and
    ''' rewrites.
    ''' </summary>
    Private Report As Gallanex.ReportDesigner.XtraReportACT
    ''' <summary>
    ''' Holds the table name, query, filter text and serialized layout that this panel edits. The
    ''' properties below return this same reference, so callers see each change the panel makes.
    ''' </summary>
    Dim TableInfo As TableInfoClass
    ''' <summary>
    ''' Used directly by FetchFieldValues and uiBtnView_Click, while UpdatePanelUI reads the
    ''' report's own connection string instead.
    ''' </summary>
    Private CurrentConnectionString As String

    Public Delegate Sub UIEventHandler(ByVal sender As Object, ByVal e As System.EventArgs)

    ''' <summary>
    ''' Declared Shared, so every subscriber receives it from every panel instance; the sender
    ''' passed is the TableInfo object, not the control.
    ''' </summary>
    Public Shared Shadows Event TableInfoChanged As UIEventHandler

    ''' <summary>
    ''' Supplies output column names and their expressions, so GetFilterCondition can swap a query
    ''' column name for the expression behind it.
    ''' </summary>
    Private QueryStatistics As ActiveDatabaseSoftware.ActiveQueryBuilder.QueryStatistics

    Public ReadOnly Property getTableInfoString() As String
        Get
            ' Delegates to TableInfo, so this throws if TableInfo was never set.
            Return Me.TableInfo.getTableInfoString
        End Get
    End Property

    Public ReadOnly Property getFilterString() As String
        Get
            ' Returns the SQL WHERE text last built by UpdateFilterEditor1 through
            ' GetFilterCondition.
            Return Me.TableInfo.FilterString
        End Get
    End Property

    Public ReadOnly Property getTableInfo() As TableInfoClass
        Get
            Return Me.TableInfo
        End Get
    End Property

    ''' <summary>
    ''' Replacing the reference here does not rebind the grid or the combo; the new object is only
    ''' used by later events.
    ''' </summary>
    Public Property setTableInfo() As TableInfoClass
        Set(ByVal value As TableInfoClass)
            Me.TableInfo = value
        End Set
        Get
            Return Me.TableInfo
        End Get
    End Property

    Public Sub New(ByVal CurrentConnectionString As String, ByVal Report As Gallanex.ReportDesigner.XtraReportACT, ByRef TableInfo As TableInfoClass, _
    ByVal QueryStatistics As ActiveDatabaseSoftware.ActiveQueryBuilder.QueryStatistics)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Report = Report
        ' The fields are assigned before the combo is filled because setting SelectedIndex below
        ' fires cboParentFilter_SelectedIndexChanged, which already needs TableInfo.
        Me.CurrentConnectionString = CurrentConnectionString
        Me.QueryStatistics = QueryStatistics
        Me.TableInfo = TableInfo
        Try
            ' With no parent table there is nothing to relate to, so the combo gets a single entry
            ' and is hidden.
            If Me.TableInfo.TableNameParent = String.Empty Then
                Me.cboParentFilter.Items.Clear()
                Me.cboParentFilter.Items.Add("All " & Me.TableInfo.TableName)
                Me.cboParentFilter.Visible = False
            Else
                Me.cboParentFilter.Items.Clear()
                ' The three entries are ordered so that the stored RelationParentFilter value is
                ' used directly as the index: 0 for all parents, 1 for parents with child rows, 2
                ' for parents without. For example, TableNameParent "customers" and TableName
                ' "orders" give "Only Customers with Orders".
                Me.cboParentFilter.Items.Add("All " & StrConv(Me.TableInfo.TableNameParent, VbStrConv.ProperCase))
                Me.cboParentFilter.Items.Add("Only " & StrConv(Me.TableInfo.TableNameParent, VbStrConv.ProperCase) & " with " & StrConv(Me.TableInfo.TableName, VbStrConv.ProperCase))
                Me.cboParentFilter.Items.Add("Only " & StrConv(Me.TableInfo.TableNameParent, VbStrConv.ProperCase) & " without " & StrConv(Me.TableInfo.TableName, VbStrConv.ProperCase))
                Try
                    ' Setting this raises SelectedIndexChanged, which writes the index back into
                    ' TableInfo and raises TableInfoChanged while the constructor is still
                    ' running. A value of -1 clears the selection and the check below resets it to
                    ' 0; a value the combo rejects throws and is logged by the inner handler.
                    Me.cboParentFilter.SelectedIndex = Me.TableInfo.RelationParentFilter
                    If Me.cboParentFilter.SelectedIndex < 0 Or Me.cboParentFilter.SelectedIndex > 3 Then
                        Me.cboParentFilter.SelectedIndex = 0
                    End If
                Catch ex As Exception
                    Global.Gallanex.Common.Utilities.LogError.Write(ex, "usrFilterPanel:New:cboParentFilter.SelectedIndex")
                End Try
            End If

        Catch ex As Exception
            Global.Gallanex.Common.Utilities.LogError.Write(ex, "usrFilterPanel:New")
        End Try

        ' Taken after the designer has laid out the controls, so it is the designed height and not
        ' one already changed by the filter editor.
        StartHeight = PanelFilter.Height

        UpdatePanelUI()
    End Sub

    ''' <summary>
    ''' Used when the report has no TableInfo. A TableInfo is built from the query text, the
    ''' report's table name and its saved filter-editor layout, so the rest of the panel can treat
    ''' both cases the same way.
    ''' </summary>
    Public Sub New(ByVal CurrentConnectionString As String, ByVal Report As Gallanex.ReportDesigner.XtraReportACT, ByRef QueryString As String, ByVal QueryStatistics As _
    ActiveDatabaseSoftware.ActiveQueryBuilder.QueryStatistics)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Report = Report
        Me.CurrentConnectionString = CurrentConnectionString
        Me.QueryStatistics = QueryStatistics
        ' The adapter type is passed as a string. The table name and saved layout come from the
        ' report, so this constructor needs a non-null Report.
        Me.TableInfo = New TableInfoClass(CurrentConnectionString, "OleDb.OleDbDataAdapter", QueryString, Report.QueryTableName, Report.QueryFilterEditor)

        Try
            Me.cboParentFilter.Items.Clear()
            ' A query-based panel has no parent relation, so the combo holds one entry and stays
            ' hidden.
            Me.cboParentFilter.Items.Add("All " & Report.QueryTableName)
            Me.cboParentFilter.Visible = False

        Catch ex As Exception
            Global.Gallanex.Common.Utilities.LogError.Write(ex, "usrFilterPanel:New")
        End Try
        ' Taken in the same order as in the first constructor: capture the height first, then
        ' bind, so that later resize events have a floor.
        StartHeight = PanelFilter.Height
        UpdatePanelUI()
    End Sub

    ''' <summary>
    ''' Binds the grid in two passes: first to the report's current DataSet, then to a freshly
    ''' fetched one. It then points the filter editor at the grid so the editor's field list matches
    ''' the grid columns.
    ''' </summary>
    Private Sub UpdatePanelUI()
        Try
            Me.lblTableName.Text = Me.TableInfo.TableName

            ' The DataSource is cast to DataSet. Looking up a missing table name returns Nothing,
            ' which is why table 0 is used as a fallback when any table exists.
            If Not CType(Me.Report.DataSource, System.Data.DataSet) Is Nothing Then
                Me.GridEX.DataSource = CType(Me.Report.DataSource, System.Data.DataSet).Tables(TableInfo.TableName)
                If Me.GridEX.DataSource Is Nothing And CType(Me.Report.DataSource, System.Data.DataSet).Tables.Count > 0 Then
                    Me.GridEX.DataSource = CType(Me.Report.DataSource, System.Data.DataSet).Tables(0)
                End If

            End If

            ' Reloads the data from the report's connection, database, dataset, query and table
            ' name. The binding taken from this new DataSet replaces the one above whenever the
            ' table is found.
            Dim ds As System.Data.DataSet = Data.GetDataSet(Me.Report.CurrentConnectionString, Me.Report.CurrentDatabase, Me.Report.ReportDataSet, Me.Report.QueryString, Me.Report.QueryTableName, True, True)
            Me.GridEX.DataSource = ds.Tables(TableInfo.TableName)
            If Me.GridEX.DataSource Is Nothing Then
                If Not CType(Me.Report.DataSource, System.Data.DataSet) Is Nothing Then
                    If CType(Me.Report.DataSource, System.Data.DataSet).Tables.Count > 0 Then
                        Me.GridEX.DataSource = CType(Me.Report.DataSource, System.Data.DataSet).Tables(0)
                    End If
                End If
            End If

            ' Columns are generated from the bound source only when no root table exists yet.
            ' uiBtnClearCirteria_Click sets RootTable to Nothing to force this rebuild.
            If Me.GridEX.RootTable Is Nothing Then
                Me.GridEX.RetrieveStructure()
            End If


        Catch ex As Exception
            ' A missing or field-less table is reported to the user as a message box giving the
            ' reason and a suggested remedy; any other failure is only logged.
            If ex.Message.ToString.Contains("table does not exist or has no fields.") Then
                Dim ErrMsg As String = "Cannot run the report at this time."
                ErrMsg = ErrMsg & vbCr & vbCr & "REASON: " & ex.Message
                ErrMsg = ErrMsg & vbCr & vbCr & "SOLUTION: Add the table template using Impact or Impact Custom Tables Plus"
                MessageBox.Show(ErrMsg, "Impact", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly)
            Else
                Global.Gallanex.Common.Utilities.LogError.Write(ex, "updatePanel:DataSource")
            End If


        End Try


        ' Runs even if binding failed above, so the editor is always reattached and reloaded
        ' against whatever the grid currently holds.
        Try
            Me.FilterEditor1.SourceControl = GridEX
            Me.FilterEditor1.Reload()

        Catch ex As Exception
            Global.Gallanex.Common.Utilities.LogError.Write(ex, "updatePanel:FilterEditor1")
        End Try


    End Sub

    ''' <summary>
    ''' Walks every control in every detail band. Each label bound to data has its column in the
    ''' grid's root table made visible, with a combo filter editor. GridExUpdateVisibilityRecursive
    ''' later relies on that Combo setting to decide which columns stay visible.
    ''' </summary>
    Private Sub FilterEditorPopulateFieldsFromReport(ByVal Report As Gallanex.ReportDesigner.XtraReportACT)
        Try
            For Each DetailBnd As DevExpress.XtraReports.UI.DetailBand In Report.DetailBandList
                For Each Ctrl As DevExpress.XtraReports.UI.XRControl In DetailBnd.Controls
                    If Ctrl.GetType Is GetType(XRTable) Then
                        Dim tblCtrl As XRTable = CType(Ctrl, XRTable)
                        For Each row As XRTableRow In tblCtrl
                            For Each c As XRTableCell In row
                                ' Shows one message box for each cell of each XRTable found;
                                ' XRTable cells do not change the grid columns.
                                MessageBox.Show("DevExpress.XtraReports.UI.XRTable control", "Function:ACTDataTable", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)

                            Next
                        Next
                    ElseIf Ctrl.GetType Is GetType(XRLabel) Then
                        If CType(Ctrl, XRLabel).DataBindings.Count > 0 Then
                            Dim fldString As String = CType(Ctrl, XRLabel).DataBindings(0).DataMember
                            Dim obj As GridEXColumn = Nothing
                            ' The last part after a dot in the binding's DataMember is used as the
                            ' column key; for example, "Orders.Region" looks up the column
                            ' "Region". A DataMember with no dot is used whole.
                            obj = GridEX.RootTable.Columns.Item(fldString.Split("."c)(fldString.Split("."c).Length - 1))
                            If Not obj Is Nothing Then
                                GridEX.RootTable.Columns.Item(fldString.Split("."c)(fldString.Split("."c).Length - 1)).Visible = True
                                GridEX.RootTable.Columns.Item(fldString.Split("."c)(fldString.Split("."c).Length - 1)).FilterEditType = FilterEditType.Combo
                            End If

                        End If
                    ElseIf Ctrl.GetType Is GetType(XRPageInfo) Then

                    ElseIf Ctrl.GetType Is GetType(GroupHeaderBand) Then

                    End If
                Next
            Next
        Catch ex As Exception
            Global.Gallanex.Common.Utilities.LogError.Write(ex, "FilterEditorPopulateFieldsFromReport")
        End Try
    End Sub
    ''' <summary>
    ''' Entry point that starts the recursive visibility pass at the grid's root table and logs any
    ''' failure.
    ''' </summary>
    Private Sub GridExUpdateVisibility(ByVal tablename As String, ByVal fieldName As String, ByVal AllColumns As Boolean)
        Try
            GridExUpdateVisibilityRecursive(tablename, fieldName, AllColumns, GridEX.RootTable)
        Catch ex As Exception
            Global.Gallanex.Common.Utilities.LogError.Write(ex, "GridExUpdateVisibility")
        End Try
    End Sub
    ''' <summary>
    ''' When AllColumns is True, every column in this table and in all child tables is shown only if
    ''' its FilterEditType is Combo. Otherwise only the column named fieldName is touched in each
    ''' table, and tables that lack it are left alone.
    ''' </summary>
    Private Sub GridExUpdateVisibilityRecursive(ByVal tablename As String, ByVal fieldName As String, ByVal AllColumns As Boolean, ByVal RootTable As GridEXTable)
        Try
            If AllColumns Then
                For Each fld As GridEXColumn In RootTable.Columns
                    If fld.FilterEditType = FilterEditType.Combo Then
                        fld.Visible = True
                    Else
                        fld.Visible = False
                    End If
                Next
                For Each Table As GridEXTable In RootTable.ChildTables
                    GridExUpdateVisibilityRecursive(tablename, fieldName, AllColumns, Table)
                Next
            Else
                ' Item returns Nothing for a missing column, so tables without fieldName are
                ' skipped.
                If Not RootTable.Columns.Item(fieldName) Is Nothing Then
                    If RootTable.Columns.Item(fieldName).FilterEditType = FilterEditType.Combo Then
                        RootTable.Columns.Item(fieldName).Visible = True
                    Else
                        RootTable.Columns.Item(fieldName).Visible = False
                    End If
                End If


                ' Each child table is handled twice, once by the recursive call and once by the
                ' lookup just after it; both apply the same Combo rule, so the result is the same.
                For Each Table As GridEXTable In RootTable.ChildTables
                    GridExUpdateVisibilityRecursive(tablename, fieldName, AllColumns, Table)
                    If Not Table.Columns.Item(fieldName) Is Nothing Then
                        If Table.Columns.Item(fieldName).FilterEditType = FilterEditType.Combo Then
                            Table.Columns.Item(fieldName).Visible = True
                        Else
                            Table.Columns.Item(fieldName).Visible = False
                        End If
                    End If
                Next
            End If

        Catch ex As Exception
            Global.Gallanex.Common.Utilities.LogError.Write(ex, "GridExUpdateVisibilityRecursive")
        End Try
    End Sub

    ''' <summary>
    ''' Shows the report's raw rows for this panel's table in a modal grid form, and loads the
    ''' report's DataSet first if none is attached yet.
    ''' </summary>
    Private Sub uiBtnView_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiBtnView.Click
        Try

            ' The fetch here passes False as the sixth argument where UpdatePanelUI passes True.
            ' The result is kept as the report's DataSource, so later calls reuse it.
            If Me.Report.DataSource Is Nothing Then Me.Report.DataSource = Data.GetDataSet(Me.CurrentConnectionString, Me.Report.CurrentDatabase, Me.Report.ReportDataSet, Me.Report.QueryString, Me.Report.QueryTableName, False, True)
            Dim f As frmRawDataGrid
            If Not Me.TableInfo Is Nothing Then
                ' A missing table name yields Nothing from the Tables lookup, which is passed to
                ' the form as is.
                f = New frmRawDataGrid(Nothing, CType(Me.Report.DataSource, System.Data.DataSet).Tables(TableInfo.TableName))
            Else
                f = New frmRawDataGrid(Nothing, CType(Me.Report.DataSource, System.Data.DataSet).Tables(Me.Report.QueryTableName))
            End If

            f.ShowDialog()
        Catch ex As Exception
            Global.Gallanex.Common.Utilities.LogError.Write(ex, "uiBtnView_Click")
            MessageBox.Show(ex.Message, "Impact", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Setting RootTable to Nothing makes UpdatePanelUI regenerate the columns, which drops the
    ''' filter held on the old root table. UpdateFilterEditor1 then stores whatever condition the
    ''' reloaded editor holds, and clears the stored filter when it holds none.
    ''' </summary>
    Private Sub uiBtnClearCirteria_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnClearCirteria.Click
        Try
            Me.GridEX.RootTable = Nothing
            UpdatePanelUI()
            UpdateFilterEditor1()
        Catch ex As Exception
            Global.Gallanex.Common.Utilities.LogError.Write(ex, "uiBtnClearCirteria_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Resizes the editor's grandparent container to follow the editor, so the whole panel grows
    ''' with the conditions the user adds.
    ''' </summary>
    Private Sub FilterEditor1_ClientSizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles FilterEditor1.ClientSizeChanged
        Try
            Dim newHeight As Integer
            Dim newWidth As Integer
            ' Height is the editor's client height plus one pixel plus Panel5's height. For
            ' example, an editor 120 high with Panel5 at 30 gives 151, and if StartHeight is 200
            ' the result is raised to 200.
            newHeight = CType(sender, Janus.Windows.FilterEditor.FilterEditor).ClientSize.Height + 1 + Panel5.Height
            newWidth = CType(sender, Janus.Windows.FilterEditor.FilterEditor).ClientSize.Width
            If newHeight < StartHeight Then newHeight = StartHeight
            ' The sender must be a FilterEditor with a grandparent. Any failure here, such as the
            ' grandparent not existing yet, is ignored by the empty handler.
            CType(sender, Janus.Windows.FilterEditor.FilterEditor).Parent.Parent.ClientSize = New System.Drawing.Size(newWidth, newHeight)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Flips TableInfo.ColumnsFilterDropDowns between report-fields-only and all database fields,
    ''' tells the user which mode is now on, and then rebinds the panel. Nothing is flipped when
    ''' TableInfo is Nothing, but the panel is still rebound.
    ''' </summary>
    Private Sub uiBtnFields_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiBtnFields.Click
        Try
            If Not Me.TableInfo Is Nothing Then
                If Me.TableInfo.ColumnsFilterDropDowns = True Then
                    System.Windows.Forms.MessageBox.Show("The 'Choose Field' drop down will ONLY display fields on the report.", "Impact Report Designer", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                    Me.TableInfo.ColumnsFilterDropDowns = False
                Else
                    System.Windows.Forms.MessageBox.Show("The  'Choose Field' drop down will now display ALL field fields from the database.", "Impact Report Designer", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                    Me.TableInfo.ColumnsFilterDropDowns = True
                End If
            End If

            UpdatePanelUI()
        Catch ex As Exception
            Global.Gallanex.Common.Utilities.LogError.Write(ex, "uiBtnFields_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Fills the value drop-down for the field the user is editing with distinct values from the
    ''' database. If no query can be formed, or the query fails, HasValueList is left unchanged.
    ''' </summary>
    Private Sub FilterEditor1_FetchFieldValues(ByVal sender As Object, ByVal e As Janus.Windows.FilterEditor.FetchFieldValuesEventArgs) Handles FilterEditor1.FetchFieldValues

        Dim dt As DataTable
        Dim CriteriaTableName As String
        Dim CriteriaColumnName As String
        Dim QueryString As String

        Try

            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            dt = Nothing
            CriteriaTableName = String.Empty
            CriteriaColumnName = String.Empty
            ' With no custom query, the distinct values come straight from the panel's table,
            ' using the field's DataMember as the column name.
            If TableInfo.QueryString = String.Empty Then
                dt = Data.GetDataTable(Me.CurrentConnectionString, "SELECT DISTINCT [" & TableInfo.TableName & "].[" & e.FilterCondition.Field.DataMember & "] FROM [" & TableInfo.TableName & "] ORDER BY [" & e.FilterCondition.Field.DataMember & "] ASC", "Distinct")
            Else
                QueryString = String.Empty
                ' Default query, used only when no item in the select list below matches the
                ' field.
                QueryString = "SELECT DISTINCT [" & e.FilterCondition.Field.DataMember & "] FROM [" & TableInfo.TableName & "] ORDER BY [" & e.FilterCondition.Field.DataMember & "] ASC"
                ' The select list is taken by upper-casing the query, removing "SELECT " and
                ' keeping the text up to the first "FROM". A query without "FROM" makes Substring
                ' throw, which is logged, and no list is supplied.
                Dim QueryFields As String = TableInfo.QueryString.ToUpper.Replace("SELECT ", "")
                QueryFields = QueryFields.Substring(0, QueryFields.IndexOf("FROM"))
                Dim MatchFound As Boolean = True

                ' Items are split on commas, so each entry is one select-list expression, possibly
                ' with an alias.
                Dim fld() As String = Split(QueryFields, ",", , CompareMethod.Binary)

                For Each f As String In fld
                    ' An item matches when it ends with the field name, either bare, bracketed or
                    ' after a dot. When several items match, the last one decides QueryString.
                    If f.Trim.EndsWith(e.FilterCondition.Field.DataMember.ToUpper.Trim) Or f.Trim.EndsWith("[" & e.FilterCondition.Field.DataMember.ToUpper.Trim & "]") Or f.Trim.EndsWith("." & e.FilterCondition.Field.DataMember.ToUpper.Trim) Then
                        If f.Contains("[GROUP]") Then
                            f = f.Replace("[GROUP]", "GROUP")

                        End If
                        ' A matching item with no table prefix empties QueryString, so no lookup
                        ' runs unless a later item matches.
                        If f.IndexOf(".") = -1 Then
                            QueryString = String.Empty
                        Else
                            ' Splits at the first dot. For example, "[ORDERS].[REGION] AS R",
                            ' matched through the alias R, gives table "[ORDERS]" and column
                            ' "[REGION]" once the " AS " part is cut off, and the query becomes
                            ' SELECT DISTINCT [ORDERS].[REGION] FROM [ORDERS] ORDER BY [REGION]
                            ' ASC.
                            CriteriaTableName = f.Substring(0, f.IndexOf(".")).Trim
                            CriteriaColumnName = f.Substring(f.IndexOf(".") + 1).Trim
                            If CriteriaColumnName.Contains(" AS ") Then
                                CriteriaColumnName = CriteriaColumnName.Substring(0, CriteriaColumnName.IndexOf(" AS "))
                            End If
                            ' Both names are bracketed unless they already are, so qualified and
                            ' bare forms produce the same SQL.
                            If Not CriteriaColumnName.StartsWith("[") Then CriteriaColumnName = "[" & CriteriaColumnName
                            If Not CriteriaColumnName.EndsWith("]") Then CriteriaColumnName = CriteriaColumnName & "]"
                            If Not CriteriaTableName.StartsWith("[") Then CriteriaTableName = "[" & CriteriaTableName
                            If Not CriteriaTableName.EndsWith("]") Then CriteriaTableName = CriteriaTableName & "]"
                            ' Values for the table name [COMPANY1] are read from [COMPANY]
                            ' instead.
                            If CriteriaTableName = "[COMPANY1]" Then CriteriaTableName = "[COMPANY]"
                            QueryString = "SELECT DISTINCT " & CriteriaTableName & "." & CriteriaColumnName & " FROM " & CriteriaTableName & " ORDER BY " & CriteriaColumnName & "  ASC"
                        End If
                    End If

                Next

                If Not QueryString = String.Empty Then
                    dt = Data.GetDataTable(Me.CurrentConnectionString, QueryString, "Distinct")
                End If
            End If

            If Not dt Is Nothing Then
                Dim valueList As Janus.Data.IJanusValueItemCollection = New GridEXValueListItemCollection

                ' Both branches fill the list the same way: the first column supplies both the
                ' stored value and its display text, and DBNull rows are skipped.
                If CriteriaColumnName Is String.Empty Then
                    For Each dtrw In dt.Rows
                        If dtrw(0) IsNot DBNull.Value Then valueList.Add(dtrw(0), dtrw(0).ToString)
                    Next
                Else
                    For Each dtrw In dt.Rows
                        If dtrw(0) IsNot DBNull.Value Then valueList.Add(dtrw(0), dtrw(0).ToString)
                    Next
                End If

                ' Marks the field as having a value list, so the editor shows these values rather
                ' than free text.
                e.HasValueList = Janus.Windows.FilterEditor.TriState.True
                e.ValueList = valueList
            End If


        Catch ex As Exception
            Global.Gallanex.Common.Utilities.LogError.Write(ex, "FilterEditor1_FetchFieldValues")
        End Try
    End Sub

    ''' <summary>
    ''' Turns the editor's current condition into SQL and a saved grid layout, and stores both in
    ''' TableInfo or, when there is none, in the report itself. It then raises TableInfoChanged, so
    ''' every subscriber sees the new filter.
    ''' </summary>
    Friend Sub UpdateFilterEditor1()
        Try
            If Not Me.FilterEditor1.FilterCondition Is Nothing Then
                If Not Me.TableInfo Is Nothing Then
                    ' With a TableInfo, the SQL is kept as FilterString and the report query is
                    ' left unchanged.
                    Me.TableInfo.FilterString = GetFilterCondition(Me.FilterEditor1.FilterCondition)
                Else
                    ' Without a TableInfo, the report query is edited directly. When it has no
                    ' "WHERE ", one is appended; otherwise everything from the last "WHERE "
                    ' onward is replaced. For example, "SELECT * FROM T WHERE A='1'" becomes
                    ' "SELECT * FROM T WHERE " followed by the new condition.
                    If Me.Report.QueryString.LastIndexOf("WHERE ") = -1 Then
                        Me.Report.QueryString = Me.Report.QueryString & " WHERE " & GetFilterCondition(Me.FilterEditor1.FilterCondition)
                    Else
                        Dim strTemp As String = ""
                        Me.Report.QueryString = Me.Report.QueryString.Substring(0, Me.Report.QueryString.LastIndexOf("WHERE ")) & "WHERE " & GetFilterCondition(Me.FilterEditor1.FilterCondition)
                    End If

                End If
                ' GetFilterCondition sets the root table's condition on each recursive call,
                ' leaving it set to the last nested condition, so the full condition is set again
                ' here before the layout is saved.
                Me.GridEX.RootTable.FilterCondition = FilterEditor1.FilterCondition
                Try
                    ' The layout is written to a randomly named temporary file, read back as text,
                    ' and deleted, so the layout is stored as text with the report.
                    Dim TempFileName As String = System.IO.Path.GetTempPath & System.IO.Path.GetRandomFileName()
                    Using objStream As New System.IO.FileStream(TempFileName, System.IO.FileMode.Create, System.IO.FileAccess.ReadWrite, System.IO.FileShare.ReadWrite)
                        ' The layout is saved after the condition is set on the root table, so it
                        ' is taken with that condition in place.
                        Me.GridEX.SaveLayoutFile(objStream)
                    End Using
                    Using objReader As New System.IO.StreamReader(TempFileName)
                        If Not Me.TableInfo Is Nothing Then
                            Me.TableInfo.FilterEditor = objReader.ReadToEnd
                        Else
                            Me.Report.QueryFilterEditor = objReader.ReadToEnd
                        End If
                    End Using
                    If System.IO.File.Exists(TempFileName) Then System.IO.File.Delete(TempFileName)
                Catch ex As Exception
                    Global.Gallanex.Common.Utilities.LogError.Write(ex, "Me.TableInfo.FilterEditor =objReader.ReadToEnd")
                End Try
                ' Copies the layout to the report as well, so the report keeps the same layout
                ' text as TableInfo.
                If Not Me.TableInfo Is Nothing Then Me.Report.QueryFilterEditor = Me.TableInfo.FilterEditor
            Else
                ' With no condition in the editor, the stored SQL and layout are cleared, so an
                ' empty editor means no filter.
                If Not Me.TableInfo Is Nothing Then
                    Me.TableInfo.FilterString = String.Empty
                    Me.TableInfo.FilterEditor = String.Empty
                End If
                Me.Report.QueryFilterEditor = String.Empty
            End If
            ' Raised on every call, including when filters are cleared; the sender may be Nothing
            ' when the panel works on the report query alone.
            RaiseEvent TableInfoChanged(Me.TableInfo, New System.EventArgs)

        Catch ex As Exception
            Global.Gallanex.Common.Utilities.LogError.Write(ex, "FilterEditor1_FilterConditionChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Each edit in the filter editor is stored and broadcast at once through UpdateFilterEditor1.
    ''' </summary>
    Private Sub FilterEditor1_FilterConditionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles FilterEditor1.FilterConditionChanged
        UpdateFilterEditor1()
    End Sub

    ''' <summary>
    ''' Recursively builds SQL WHERE text for one condition and its children. Single quotes in the
    ''' values are doubled, and every value is written as a quoted literal. Any exception yields an
    ''' empty string, which callers treat as no filter.
    ''' </summary>
    Private Function GetFilterCondition(ByVal FilterCondition As Janus.Data.IJanusCondition) As String
        Try

            ' Each call, nested ones included, sets the root table's condition;
            ' UpdateFilterEditor1 sets the full condition again afterwards.
            Me.GridEX.RootTable.FilterCondition = FilterCondition

            Dim str As String = ""
            Dim strTemp As String = ""

            If Not FilterCondition Is Nothing Then

                If Not FilterCondition.Field Is Nothing Then
                    Dim strValue As String = ""
                    Dim strValue2 As String = ""
                    If Not FilterCondition.Value1 Is Nothing Then
                        strValue = FilterCondition.Value1.ToString
                        ' Doubling quotes keeps a value such as O'Brien as one literal:
                        ' 'O''Brien'.
                        strValue = strValue.Replace("'", "''")
                    End If
                    If Not FilterCondition.Value2 Is Nothing Then
                        strValue2 = FilterCondition.Value2.ToString
                        strValue2 = strValue2.Replace("'", "''")
                    End If

                    Dim fieldname As String = FilterCondition.Field.DataMember
                    Dim fieldType As String = String.Empty
                    Dim TableNameString As String = String.Empty
                    Dim QueryStringFields As String = String.Empty

                    ' Without a custom query, the column is prefixed with the bracketed table
                    ' name, for example "[Orders].". With a query, there is no prefix, and an
                    ' output column whose name matches case-insensitively is replaced by its
                    ' expression, such as a column named Total becoming SUM(Amount).
                    If TableInfo.QueryString = String.Empty Then
                        TableNameString = "[" & TableInfo.TableName & "]."
                    Else
                        TableNameString = String.Empty
                        For I As Integer = 0 To QueryStatistics.OutputColumns.Count - 1
                            If QueryStatistics.OutputColumns(I).ColumnName.ToUpper = fieldname.ToUpper Then
                                fieldname = QueryStatistics.OutputColumns(I).Expression
                                Exit For
                            End If

                        Next


                    End If

                    Dim FilterDelimeter1 As String = String.Empty
                    Dim FilterDelimeter2 As String = String.Empty
                    ' Date fields are compared as eight-digit strings made by CONVERT style 112,
                    ' which gives year, month and day digits. Text operators give no SQL for
                    ' dates, and each other operator code maps to the comparison written in its
                    ' branch.
                    If FilterCondition.Field.DataTypeCode = TypeCode.DateTime Then
                        Dim lngValue As Long = 0
                        If FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.BeginsWith Or _
                        FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.EndsWith Or _
                        FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.Contains Then

                        ElseIf FilterCondition.ConditionOperator = 0 Then
                            If Not FilterCondition.Value1 Is Nothing Then
                                ' The value is built as year, then month and day each padded to
                                ' two digits, so month 3 and day 5 become "03" and "05", matching
                                ' style 112 output.
                                str = str & "(CONVERT(""varchar""(8)," & TableNameString & FilterDelimeter1 & fieldname & FilterDelimeter2 & ", 112) = '" & CType(FilterCondition.Value1, Date).Year.ToString & CType(FilterCondition.Value1, Date).Month.ToString.PadLeft(2, "0"c) & CType(FilterCondition.Value1, Date).Day.ToString.PadLeft(2, "0"c) & "')"
                            End If
                        ElseIf FilterCondition.ConditionOperator = 9 OrElse FilterCondition.ConditionOperator = 1 Then
                            If Not FilterCondition.Value1 Is Nothing Then
                                str = str & "(CONVERT(""varchar""(8)," & TableNameString & FilterDelimeter1 & fieldname & FilterDelimeter2 & ", 112) <> '" & CType(FilterCondition.Value1, Date).Year.ToString & CType(FilterCondition.Value1, Date).Month.ToString.PadLeft(2, "0"c) & CType(FilterCondition.Value1, Date).Day.ToString.PadLeft(2, "0"c) & "')"
                            End If
                        ElseIf FilterCondition.ConditionOperator = 2 Then
                            If Not FilterCondition.Value1 Is Nothing Then
                                str = str & "(CONVERT(""varchar""(8)," & TableNameString & FilterDelimeter1 & fieldname & FilterDelimeter2 & ", 112) > '" & CType(FilterCondition.Value1, Date).Year.ToString & CType(FilterCondition.Value1, Date).Month.ToString.PadLeft(2, "0"c) & CType(FilterCondition.Value1, Date).Day.ToString.PadLeft(2, "0"c) & "')"
                            End If
                        ElseIf FilterCondition.ConditionOperator = 4 Then
                            If Not FilterCondition.Value1 Is Nothing Then
                                str = str & "(CONVERT(""varchar""(8)," & TableNameString & FilterDelimeter1 & fieldname & FilterDelimeter2 & ", 112) >= '" & CType(FilterCondition.Value1, Date).Year.ToString & CType(FilterCondition.Value1, Date).Month.ToString.PadLeft(2, "0"c) & CType(FilterCondition.Value1, Date).Day.ToString.PadLeft(2, "0"c) & "')"
                            End If

                        ElseIf FilterCondition.ConditionOperator = 3 Then
                            If Not FilterCondition.Value1 Is Nothing Then
                                str = str & "(CONVERT(""varchar""(8)," & TableNameString & FilterDelimeter1 & fieldname & FilterDelimeter2 & ", 112) < '" & CType(FilterCondition.Value1, Date).Year.ToString & CType(FilterCondition.Value1, Date).Month.ToString.PadLeft(2, "0"c) & CType(FilterCondition.Value1, Date).Day.ToString.PadLeft(2, "0"c) & "')"
                            End If
                        ElseIf FilterCondition.ConditionOperator = 5 Then
                            If Not FilterCondition.Value1 Is Nothing Then
                                str = str & "(CONVERT(""varchar""(8)," & TableNameString & FilterDelimeter1 & fieldname & FilterDelimeter2 & ", 112) <= '" & CType(FilterCondition.Value1, Date).Year.ToString & CType(FilterCondition.Value1, Date).Month.ToString.PadLeft(2, "0"c) & CType(FilterCondition.Value1, Date).Day.ToString.PadLeft(2, "0"c) & "')"
                            End If
                        ElseIf FilterCondition.ConditionOperator = 6 Then
                            If Not FilterCondition.Value1 Is Nothing Then
                                If Not FilterCondition.Value2 Is Nothing Then
                                    ' Both ends are formatted as yyyyMMdd with the invariant
                                    ' culture; if either end is missing, no SQL is emitted.
                                    str = str & " (CONVERT(""varchar""(8)," & TableNameString & FilterDelimeter1 & fieldname & FilterDelimeter2 & ", 112) BETWEEN '" & CType(FilterCondition.Value1, Date).ToString("yyyyMMdd", System.Globalization.CultureInfo.InvariantCulture) & "' AND '" & CType(FilterCondition.Value2, Date).ToString("yyyyMMdd", System.Globalization.CultureInfo.InvariantCulture) & "' ) "
                                Else

                                End If
                            End If
                        ElseIf FilterCondition.ConditionOperator = 7 Then
                            If Not FilterCondition.Value1 Is Nothing Then
                                If Not FilterCondition.Value2 Is Nothing Then
                                    ' This range compares the raw column with values formatted as
                                    ' yyyy/MM/dd, where "/" stands for the current culture's date
                                    ' separator.
                                    str = str & " (" & TableNameString & FilterDelimeter1 & fieldname & FilterDelimeter2 & " NOT BETWEEN '" & CType(FilterCondition.Value1, Date).ToString("yyyy/MM/dd") & "' AND '" & CType(FilterCondition.Value2, Date).ToString("yyyy/MM/dd") & "' ) "
                                Else

                                End If
                            End If
                        ElseIf FilterCondition.ConditionOperator = 14 Or FilterCondition.ConditionOperator = 12 Then
                            ' The null checks here and below ignore the values and test the column
                            ' only.
                            str = str & " (" & TableNameString & FilterDelimeter1 & fieldname & FilterDelimeter2 & " Is Null )"
                        ElseIf FilterCondition.ConditionOperator = 15 Or FilterCondition.ConditionOperator = 13 Then
                            str = str & " (" & TableNameString & FilterDelimeter1 & fieldname & FilterDelimeter2 & " Is not Null )"
                        End If

                    Else
                        ' Non-date fields start from the qualified column, and each operator adds
                        ' a comparison with a quoted literal. For example, Contains "ab" on Name
                        ' in table Cust gives [Cust].Name like '%ab%'.
                        str = str & TableNameString & FilterDelimeter1 & fieldname & FilterDelimeter2
                        If FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.BeginsWith Then
                            Select Case FilterCondition.Field.DataTypeCode
                                Case TypeCode.Boolean
                                    str = str & " = '" & strValue & "'"
                                Case TypeCode.Decimal
                                    ' Decimal columns are converted to varchar(max) before LIKE.
                                    ' This branch replaces the text built so far instead of adding
                                    ' to it, which is safe because str held only the column at
                                    ' this point.
                                    str = " CONVERT(varchar(max), " & TableNameString & FilterDelimeter1 & fieldname & FilterDelimeter2 & ") like '" & strValue & "%'"
                                Case Else
                                    str = str & " like '" & strValue & "%'"
                            End Select
                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.EndsWith Then
                            Select Case FilterCondition.Field.DataTypeCode
                                Case TypeCode.Boolean
                                    str = str & " = '" & strValue & "'"
                                Case TypeCode.Decimal
                                    str = " CONVERT(varchar(max), " & TableNameString & FilterDelimeter1 & fieldname & FilterDelimeter2 & ") like '%" & strValue & "'"
                                Case Else
                                    str = str & " like '%" & strValue & "'"
                            End Select
                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.Contains Then
                            Select Case FilterCondition.Field.DataTypeCode
                                Case TypeCode.Boolean
                                    str = str & " = '" & strValue & "'"
                                Case TypeCode.Decimal
                                    str = " CONVERT(varchar(max), " & TableNameString & FilterDelimeter1 & fieldname & FilterDelimeter2 & ") like '%" & strValue & "%'"
                                Case Else
                                    str = str & " like '%" & strValue & "%'"
                            End Select
                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.NotContains Then
                            Select Case FilterCondition.Field.DataTypeCode
                                Case TypeCode.Boolean
                                    ' For Boolean fields, the pattern operators compare with = or
                                    ' <> instead of LIKE.
                                    str = str & " <> '" & strValue & "'"
                                Case TypeCode.Decimal
                                    str = " CONVERT(varchar(max), " & TableNameString & FilterDelimeter1 & fieldname & FilterDelimeter2 & ") not like '%" & strValue & "%'"
                                Case Else
                                    str = str & " not like '%" & strValue & "%'"
                            End Select
                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.Equal Then
                            str = str & "='" & strValue & "'"
                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.NotEqual Then
                            str = str & "<> '" & strValue & "'"
                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.GreaterThan Then
                            Select Case FilterCondition.Field.DataTypeCode
                                Case TypeCode.Boolean
                                    str = str & " = '" & strValue & "'"
                                Case Else
                                    str = str & " > '" & strValue & "'"
                            End Select

                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.GreaterThanOrEqualTo Then
                            str = str & " >= '" & strValue & "'"
                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.LessThan Then
                            str = str & " < '" & strValue & "'"
                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.LessThanOrEqualTo Then
                            str = str & " <= '" & strValue & "'"
                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.IsNull Or FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.IsEmpty Then
                            Select Case FilterCondition.Field.DataTypeCode
                                Case TypeCode.Decimal
                                    str = str & " <= '0'"
                                Case Else
                                    str = " isnull( " & TableNameString & FilterDelimeter1 & fieldname & FilterDelimeter2 & " ,'')=''"
                            End Select
                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.NotIsNull Or FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.NotIsEmpty Then
                            Select Case FilterCondition.Field.DataTypeCode
                                Case TypeCode.Decimal
                                    str = str & " > '0'"
                                Case Else
                                    str = " isnull( " & TableNameString & FilterDelimeter1 & fieldname & FilterDelimeter2 & " ,'')<>''"
                            End Select

                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.Between Then
                            Select Case FilterCondition.Field.DataTypeCode
                                Case TypeCode.Boolean
                                    str = str & " = '" & strValue & "'"
                                Case Else
                                    ' Between is written as two inclusive bounds joined by AND;
                                    ' the Boolean branch uses only the first value.
                                    str = str & " >= '" & strValue & "' AND " & TableNameString & FilterDelimeter1 & fieldname & FilterDelimeter2 & " <= '" & strValue2 & "'"
                            End Select
                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.NotBetween Then
                            Select Case FilterCondition.Field.DataTypeCode
                                Case TypeCode.Boolean
                                    str = str & " = '" & strValue & "'"
                                Case Else
                                    ' The inverse range is an OR of below-the-start and
                                    ' above-the-end, wrapped in parentheses so it combines safely
                                    ' with siblings.
                                    str = " (" & str & " < '" & strValue & "' OR " & TableNameString & FilterDelimeter1 & fieldname & FilterDelimeter2 & " > '" & strValue2 & "') "
                            End Select
                        ElseIf FilterCondition.ConditionOperator = 16 Then
                            ' Value1 is enumerated as a list here. Each item becomes "column =
                            ' 'item'" and the items are joined with OR; for example, A and B give
                            ' ( [T].F = 'A' OR [T].F = 'B' ). An empty list produces an empty
                            ' string.
                            Dim tmpStr As String = str
                            str = String.Empty
                            If Not FilterCondition.Value1 Is Nothing Then

                                For Each Temp As Object In FilterCondition.Value1
                                    str = str + IIf(str = String.Empty, "", " OR ") + tmpStr + " = '" + Temp.ToString.Replace("'", "''") + "'"
                                Next
                            End If
                            If Not str = String.Empty Then str = " ( " & str & " ) "
                        ElseIf FilterCondition.ConditionOperator = 17 Then
                            ' Same as above, but each item is tested with != and the items are
                            ' joined with AND, so the row must differ from every listed value.
                            Dim tmpStr As String = str
                            str = String.Empty
                            If Not FilterCondition.Value1 Is Nothing Then

                                For Each Temp As Object In FilterCondition.Value1
                                    str = str + IIf(str = String.Empty, "", " AND ") + tmpStr + " != '" + Temp.ToString.Replace("'", "''") + "'"
                                Next
                            End If
                            If Not str = String.Empty Then str = " ( " & str & " ) "
                        End If


                    End If

                    ' Child conditions are handled only when this condition has a field, because
                    ' this block sits inside that check, and only when the report's
                    ' QueryFilterEditor is not Nothing.
                    If FilterCondition.Conditions.Count > 0 Then
                        If Report.QueryFilterEditor Is Nothing Then

                        Else
                            For Each con As Janus.Data.IJanusCondition In FilterCondition.Conditions
                                ' A child with no logical operator is set to And on the condition
                                ' object itself, which changes the editor's condition tree.
                                If con.LogicalOperator = Janus.Data.LogicalOperator.None Then
                                    con.LogicalOperator = Janus.Data.LogicalOperator.And
                                End If

                                ' A child that has children of its own is wrapped in parentheses
                                ' so its grouping survives. Its operator name is upper-cased and
                                ' placed between parts, giving " AND " or " OR ".
                                If con.Conditions.Count > 0 Then strTemp = "(" Else strTemp = ""
                                strTemp += GetFilterCondition(con)
                                If con.Conditions.Count > 0 Then strTemp += ")"
                                If Not strTemp = "" Then
                                    If Not str = "" Then str = str & " " & con.LogicalOperator.ToString.ToUpper & " "
                                    str = str & strTemp
                                End If
                            Next

                        End If
                    End If

                End If
            End If

            Return str
        Catch ex As Exception
            Global.Gallanex.Common.Utilities.LogError.Write(ex, "GetFilterCondition")
            Return String.Empty
        End Try
    End Function

    ''' <summary>
    ''' Stores the chosen relation index, where 0 means all parents, 1 parents with child rows and 2
    ''' parents without, and broadcasts the change. This also runs during the first constructor,
    ''' when SelectedIndex is set.
    ''' </summary>
    Private Sub cboParentFilter_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboParentFilter.SelectedIndexChanged
        Try
            Me.TableInfo.RelationParentFilter = Me.cboParentFilter.SelectedIndex
            RaiseEvent TableInfoChanged(Me.TableInfo, New System.EventArgs)
        Catch ex As Exception
            Global.Gallanex.Common.Utilities.LogError.Write(ex, "cboParentFilter_SelectedIndexChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Carries no Handles clause, and its body only assigns a local variable, so calling it changes
    ''' no state; the two handlers below are the same.
    ''' </summary>
    Private Sub uibtnDatasetRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim strName As String = "SS"
    End Sub

    Private Sub uibtnDatasetBuildSQL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim strName As String = "SS"
    End Sub

    Private Sub uibtnDatasetAddChild_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim strName As String = "SS"
    End Sub


End Class
