' A user control that lets a user build a filter for one report table in a Janus FilterEditor,
' turns it into SQL condition text, and stores the result on the shared TableInfoClass or on the
' report's query. A constructor binds or builds the TableInfo, may restore a saved GridEX layout
' through a temp file, and then calls UpdatePanelUI, which binds GridEX to a data table and points
' FilterEditor1 at it. Each filter change runs UpdateFilterEditor1, which calls the recursive
' GetFilterCondition to produce the SQL, saves the grid layout back as text and raises the shared
' TableInfoChanged event. FetchFieldValues fills the editor's value drop-downs with distinct
' database values, and cboParentFilter stores a parent-relation choice as an index.
Imports System.Windows.Forms
Imports DevExpress.XtraReports.UI
Imports System.Drawing
Imports System.Data.OleDb
Imports DevExpress.XtraPrinting
Imports DevExpress.Skins
Imports Janus.Windows.GridEX
Imports System.IO
Imports Gallanex.Common.Reporting.CustomControls
Imports Gallanex.Common.Reporting.Gallanex.ReportDesigner
Imports Gallanex.Common.Utilities
Public Class usrFilterPanel
#Region " Odd."
    Inherits TableInfoControlCustom

#Region " UI EVENT"
    Public Delegate Sub UIEventHandler(ByVal sender As Object, ByVal e As EventArgs)
    ''' <summary>
    ''' Declared Shared, so every subscriber hears changes from every panel instance; the sender
    ''' passed is the TableInfo object, not the control.
    ''' </summary>
    Public Shared Event TableInfoChanged As UIEventHandler
#End Region

#End Region

#Region " Properties "
    ''' <summary>
    ''' Report whose DataSource, QueryString and QueryFilterEditor this panel reads, and writes when
    ''' no TableInfo is set.
    ''' </summary>
    Dim Report As XtraReportACT
    ''' <summary>
    ''' Height of PanelFilter right after InitializeComponent; FilterEditor1_ClientSizeChanged never
    ''' sizes the host below it.
    ''' </summary>
    Dim StartHeight As Integer = 0
    ''' <summary>
    ''' Table description shared with the caller; holds the filter SQL (FilterString), the saved
    ''' grid layout text (FilterEditor), the parent-relation index and the field-list toggle.
    ''' </summary>
    Dim TableInfo As TableInfoClass
    ''' <summary>
    ''' Connection used for the distinct-value queries and the field metadata lookups.
    ''' </summary>
    Dim CurrentConnectionString As String


#End Region

#Region " Public Methods "
    ''' <summary>
    ''' Reads straight through to TableInfo with no null check, so TableInfo must be set.
    ''' </summary>
    Public ReadOnly Property getTableInfoString() As String
        Get
            Return TableInfo.getTableInfoString
        End Get
    End Property

    ''' <summary>
    ''' The SQL condition text last written by UpdateFilterEditor1; empty after the filter has been
    ''' cleared.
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
    ''' The setter only swaps the reference; the grid, combo and editor are not rebuilt, so a new
    ''' value is used only by later filter changes and events.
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

#Region " Construtors "
    ''' <summary>
    ''' Binds to an existing table description. The parameter is never reassigned, so ByRef has no
    ''' effect on the caller; both share the same object.
    ''' </summary>
    Public Sub New(ByVal CurrentConnectionString As String, ByVal Report As XtraReportACT, ByRef TableInfo As TableInfoClass)
        InitializeComponent()
        Me.Report = Report
        Me.CurrentConnectionString = CurrentConnectionString
        Me.TableInfo = TableInfo
        Try
            ' With no parent table the combo gets a single item and is hidden, so
            ' RelationParentFilter is not touched here.
            If Me.TableInfo.TableNameParent = String.Empty Then
                cboParentFilter.Items.Clear()
                cboParentFilter.Items.Add("All " & Me.TableInfo.TableName)
                cboParentFilter.Visible = False
            Else
                cboParentFilter.Items.Clear()
                ' Item positions are the values stored in RelationParentFilter: 0 all parents, 1
                ' only parents with child rows, 2 only parents without. For parent "CUSTOMERS" and
                ' child "orders" the items read "All Customers", "Only Customers with Orders" and
                ' "Only Customers without Orders".
                cboParentFilter.Items.Add("All " & StrConv(Me.TableInfo.TableNameParent, VbStrConv.ProperCase))
                cboParentFilter.Items.Add("Only " & StrConv(Me.TableInfo.TableNameParent, VbStrConv.ProperCase) & " with " & StrConv(Me.TableInfo.TableName, VbStrConv.ProperCase))
                cboParentFilter.Items.Add("Only " & StrConv(Me.TableInfo.TableNameParent, VbStrConv.ProperCase) & " without " & StrConv(Me.TableInfo.TableName, VbStrConv.ProperCase))

                Try
                    ' Setting SelectedIndex fires cboParentFilter_SelectedIndexChanged, which
                    ' writes the index back and raises TableInfoChanged while the control is still
                    ' being constructed. A stored -1 clears the selection and is reset to 0 below;
                    ' an index past the last item makes the setter throw, which is logged.
                    cboParentFilter.SelectedIndex = Me.TableInfo.RelationParentFilter
                    If cboParentFilter.SelectedIndex < 0 Or cboParentFilter.SelectedIndex > 3 Then
                        cboParentFilter.SelectedIndex = 0
                    End If
                Catch ex As Exception
                    LogError.Write(ex, "usrFilterPanel:New:cboParentFilter.SelectedIndex")
                End Try
            End If

            ' A non-empty FilterEditor holds the GridEX layout saved by UpdateFilterEditor1. It is
            ' written to a random temp file and loaded back, so the grid starts with the layout
            ' and filter condition saved after the last change.
            If Me.TableInfo.FilterEditor <> String.Empty Then
                Dim path As String = System.IO.Path.GetTempPath() & System.IO.Path.GetRandomFileName()
                ' The writer is disposed before the read stream opens, so the whole text is on
                ' disk when LoadLayoutFile reads it.
                Using sw As StreamWriter = New StreamWriter(path)
                    sw.Write(Me.TableInfo.FilterEditor.ToString)
                End Using

                Using fs As FileStream = New FileStream(path, FileMode.Open, FileAccess.Read, FileShare.Read)
                    Me.GridEX.LoadLayoutFile(fs)
                End Using

                ' Removes the temp file once the layout has been loaded.
                If File.Exists(path) Then
                    File.Delete(path)
                End If
            End If

        Catch ex As Exception
            LogError.Write(ex, "usrFilterPanel:New")
        End Try

        ' Captured before UpdatePanelUI so it reflects the designer height rather than any later
        ' resize.
        Me.StartHeight = PanelFilter.Height
        UpdatePanelUI()
    End Sub

    ''' <summary>
    ''' Used when there is no table description: builds a TableInfoClass from the query string plus
    ''' the report's QueryTableName and saved QueryFilterEditor. The ByRef query string is never
    ''' reassigned.
    ''' </summary>
    Public Sub New(ByVal CurrentConnectionString As String, ByVal Report As XtraReportACT, ByRef QueryString As String)
        InitializeComponent()
        Me.Report = Report
        Me.CurrentConnectionString = CurrentConnectionString
        Me.TableInfo = New TableInfoClass(CurrentConnectionString, "OleDb.OleDbDataAdapter", QueryString, Report.QueryTableName, Report.QueryFilterEditor)
        Try
            cboParentFilter.Items.Clear()
            cboParentFilter.Items.Add("All " & Report.QueryTableName)
            ' No parent relation exists here, so the combo is hidden; unlike the other
            ' constructor, no saved layout is loaded into GridEX.
            cboParentFilter.Visible = False
        Catch ex As Exception
            LogError.Write(ex, "usrFilterPanel:New")
        End Try

        Me.StartHeight = PanelFilter.Height
        UpdatePanelUI()
    End Sub
#End Region

#Region " FilterPanelUI"
    ''' <summary>
    ''' Chooses the grid's data table in stages, each later stage overriding the earlier, then
    ''' rebinds FilterEditor1 to the grid. Called from both constructors and after the clear and
    ''' field-toggle buttons.
    ''' </summary>
    Private Sub UpdatePanelUI()
        Try
            lblTableName.Text = TableInfo.TableName
            ' CType gives Nothing for a null DataSource; a DataSource of another type throws,
            ' which the catch below handles. Tables(name) returns Nothing when the name is absent,
            ' hence the first-table fallback.
            If CType(Me.Report.DataSource, DataSet) IsNot Nothing Then
                Me.GridEX.DataSource = CType(Me.Report.DataSource, DataSet).Tables(TableInfo.TableName)
                If Me.GridEX.DataSource Is Nothing And CType(Me.Report.DataSource, DataSet).Tables.Count > 0 Then
                    Me.GridEX.DataSource = CType(Me.Report.DataSource, DataSet).Tables(0)
                End If
            End If
            ' A fresh DataSet is fetched on every call and its table named by TableInfo.TableName
            ' replaces whatever was bound above; the report's first table is used again only when
            ' that name is missing.
            Dim tempSet As DataSet = Data.GetDataSet(Me.Report.CurrentConnectionString, Me.Report.CurrentDatabase, Me.Report.ReportDataSet, Me.Report.QueryString, Me.Report.QueryTableName, True)
            Me.GridEX.DataSource = tempSet.Tables(TableInfo.TableName)

            If Me.GridEX.DataSource Is Nothing AndAlso
         CType(Me.Report.DataSource, DataSet) IsNot Nothing AndAlso CType(Me.Report.DataSource, DataSet).Tables.Count > 0 Then
                Me.GridEX.DataSource = CType(Me.Report.DataSource, DataSet).Tables(0)
            End If
            ' Columns are generated only when there is no RootTable, e.g. after uiBtnClearCirteria
            ' sets it to Nothing; otherwise the existing layout, with its filter and column
            ' visibility, is kept.
            If Me.GridEX.RootTable Is Nothing Then
                Me.GridEX.RetrieveStructure()
            End If

        Catch ex As Exception
            ' A missing-table error is recognised by its message text and shown to the user on the
            ' default desktop; every other error is only logged.
            If ex.Message.ToString.Contains("table does not exist or has no fields.") Then
                Dim ErrTxt As String = "Cannot run the report at this time."
                ErrTxt &= vbCr & vbCr & "REASON: " & ex.Message
                ErrTxt &= vbCr & vbCr & "SOLUTION: Add the table template using Impact Suite or Impact Custom Tables Plus"
                MessageBox.Show(ErrTxt, "Impact", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly)
            Else
                LogError.Write(ex, "updatePanel:DataSource")
            End If
        End Try

        ' A separate Try so the editor is still rebound to the grid even when loading the data
        ' failed.
        Try
            Me.FilterEditor1.SourceControl = Me.GridEX
            ' Reload makes the editor re-read the field list from GridEX's current columns.
            Me.FilterEditor1.Reload()
        Catch ex As Exception
            LogError.Write(ex, "updatePanel:FilterEditor1")
        End Try

    End Sub

#Region " Populate the filter editor with the fields report."
    ''' <summary>
    ''' Walks every control in the report's detail bands, branching on the exact runtime type.
    ''' </summary>
    Private Sub FilterEditorPopulateFieldsFromReport(ByVal Report As XtraReportACT)
        Try
            For Each DetailBand As DetailBand In Global.Gallanex.Common.Reporting.Report.DetailBandList(Report)
                For Each xTabDetail As XRControl In DetailBand.Controls
                    If xTabDetail.GetType Is GetType(DevExpress.XtraReports.UI.XRTable) Then
                        Dim xTable As XRTable
                        xTable = CType(xTabDetail, XRTable)
                        For Each xRow As XRTableRow In xTable
                            For Each xCol As XRTableCell In xRow
                                MessageBox.Show("DevExpress.XtraReports.UI.XRTable control", "Function:ACTDataTable", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Next
                        Next
                    ElseIf xTabDetail.GetType Is GetType(DevExpress.XtraReports.UI.XRLabel) Then
                        ' For a label bound to a member such as "Orders.Amount", the text after
                        ' the last dot ("Amount") is the column key; a matching column is shown
                        ' and marked NoEditing, which GridExUpdateVisibilityRecursive treats as a
                        ' column to keep visible.
                        If CType(xTabDetail, XRLabel).DataBindings.Count > 0 Then
                            Dim strValue As String = CType(xTabDetail, XRLabel).DataBindings(0).DataMember
                            Dim Field As GridEXColumn = Nothing
                            Field = Me.GridEX.RootTable.Columns(strValue.Split("."c)(strValue.Split("."c).Length - 1))
                            If Not Field Is Nothing Then
                                Me.GridEX.RootTable.Columns(strValue.Split("."c)(strValue.Split("."c).Length - 1)).Visible = True
                                Me.GridEX.RootTable.Columns(strValue.Split("."c)(strValue.Split("."c).Length - 1)).FilterEditType = FilterEditType.NoEditing
                            End If
                        End If

                    ElseIf xTabDetail.GetType Is GetType(DevExpress.XtraReports.UI.XRPageInfo) Then
                    ElseIf xTabDetail.GetType Is GetType(DevExpress.XtraReports.UI.GroupHeaderBand) Then
                    End If
                Next
            Next
        Catch ex As Exception
            LogError.Write(ex, "FilterEditorPopulateFieldsFromReport")
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Starts the column-visibility walk at the grid's root table; errors are logged and not passed
    ''' on.
    ''' </summary>
    Private Sub GridExUpdateVisibility(ByVal tablename As String, ByVal fieldName As String, ByVal AllColumns As Boolean)
        Try
            GridExUpdateVisibilityRecursive(tablename, fieldName, AllColumns, Me.GridEX.RootTable)
        Catch ex As Exception
            LogError.Write(ex, "GridExUpdateVisibility")
        End Try
    End Sub

    ''' <summary>
    ''' Columns marked FilterEditType.NoEditing are shown and all others hidden. With AllColumns
    ''' every column of every table level is set; otherwise only the column named fieldName,
    ''' wherever it exists.
    ''' </summary>
    Private Sub GridExUpdateVisibilityRecursive(ByVal tablename As String, ByVal fieldName As String, ByVal AllColumns As Boolean, ByVal RootTable As GridEXTable)
        Try
            If AllColumns = True Then
                ' Visits every column of this level before descending into the child tables.
                For Each ColumnRoot As Janus.Windows.GridEX.GridEXColumn In RootTable.Columns
                    If ColumnRoot.FilterEditType = FilterEditType.NoEditing Then
                        ColumnRoot.Visible = True
                    Else
                        ColumnRoot.Visible = False
                    End If
                Next
                For Each ColumnRootGroups As Janus.Windows.GridEX.GridEXTable In RootTable.ChildTables
                    GridExUpdateVisibilityRecursive(tablename, fieldName, AllColumns, ColumnRootGroups)
                Next
            Else
                ' The column indexer returns Nothing for an unknown key, so tables lacking the
                ' field are skipped.
                If Not RootTable.Columns(fieldName) Is Nothing Then
                    If RootTable.Columns(fieldName).FilterEditType = FilterEditType.NoEditing Then
                        RootTable.Columns(fieldName).Visible = True
                    Else
                        RootTable.Columns(fieldName).Visible = False
                    End If
                End If

                ' Recurses so nested child levels follow the same rule.
                For Each ColumnRootGroups As Janus.Windows.GridEX.GridEXTable In RootTable.ChildTables
                    GridExUpdateVisibilityRecursive(tablename, fieldName, AllColumns, ColumnRootGroups)
                    If (Not ColumnRootGroups.Columns(fieldName) Is Nothing) Then
                        If ColumnRootGroups.Columns(fieldName).FilterEditType = FilterEditType.NoEditing Then
                            ColumnRootGroups.Columns(fieldName).Visible = True
                        Else
                            ColumnRootGroups.Columns(fieldName).Visible = False
                        End If
                    End If
                Next

            End If
        Catch ex As Exception
            LogError.Write(ex, "GridExUpdateVisibilityRecursive")
        End Try
    End Sub
#End Region

#Region " Click Event"
    ''' <summary>
    ''' Loads the report's data on first use (the final argument is False here but True in
    ''' UpdatePanelUI) and shows this panel's table in a modal raw-data grid.
    ''' </summary>
    Private Sub uiBtnView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnView.Click
        Try
            If Me.Report.DataSource Is Nothing Then
                CType(Me.Report, XtraReportACT).DataSource = Data.GetDataSet(CurrentConnectionString, Me.Report.CurrentDatabase, Me.Report.ReportDataSet, Me.Report.QueryString, Me.Report.QueryTableName, False)
            End If
            Dim frmRawDataGrid As frmRawDataGrid
            If Me.TableInfo IsNot Nothing Then
                ' The table is picked by TableInfo.TableName, or by the report's QueryTableName
                ' when no TableInfo is set; an unknown name passes Nothing to the form.
                frmRawDataGrid = New frmRawDataGrid(Nothing, CType(Me.Report.DataSource, DataSet).Tables(TableInfo.TableName))
            Else
                frmRawDataGrid = New frmRawDataGrid(Nothing, CType(Me.Report.DataSource, DataSet).Tables(Me.Report.QueryTableName))
            End If

            frmRawDataGrid.ShowDialog()

        Catch ex As Exception
            LogError.Write(ex, "uiBtnView_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Dropping RootTable makes UpdatePanelUI regenerate the columns through RetrieveStructure,
    ''' discarding the layout's filter and visibility; UpdateFilterEditor1 then saves whatever
    ''' condition the editor reports afterwards.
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
    ''' Resizes the editor's grandparent to fit it: height = editor client height + 1 + Panel5
    ''' height, never below StartHeight. With editor 120 and Panel5 30 the height is 151; with
    ''' StartHeight 200 it stays 200.
    ''' </summary>
    Private Sub FilterEditor1_ClientSizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles FilterEditor1.ClientSizeChanged
        Try
            Dim iHeight As Integer
            Dim iWidth As Integer
            iHeight = CType(sender, Janus.Windows.FilterEditor.FilterEditor).ClientSize.Height + 1 + Panel5.Height
            iWidth = CType(sender, Janus.Windows.FilterEditor.FilterEditor).ClientSize.Width
            If iHeight < StartHeight Then iHeight = StartHeight
            ' Any failure here, such as a missing grandparent while the control is still being
            ' built, is ignored without logging.
            CType(sender, Janus.Windows.FilterEditor.FilterEditor).Parent.Parent.ClientSize = New Size(iWidth, iHeight)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Flips TableInfo.ColumnsFilterDropDowns and tells the user which set of fields the field list
    ''' will show, then reloads the panel; with no TableInfo it only reloads.
    ''' </summary>
    Private Sub uiBtnFields_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnFields.Click
        Try
            If TableInfo IsNot Nothing Then
                If TableInfo.ColumnsFilterDropDowns = True Then
                    MessageBox.Show("The 'Choose Field' drop down will ONLY display fields on the report.", "Impact Report Designer", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    TableInfo.ColumnsFilterDropDowns = False
                Else
                    MessageBox.Show("The  'Choose Field' drop down will now display ALL field fields from the database.", "Impact Report Designer", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    TableInfo.ColumnsFilterDropDowns = True
                End If
            End If
            UpdatePanelUI()
        Catch ex As Exception
            LogError.Write(ex, "uiBtnFields_Click")
        End Try
    End Sub

#End Region

#Region " Filter"
    ''' <summary>
    ''' Supplies a condition's value drop-down with that field's distinct non-null values, sorted
    ''' ascending. Without a custom QueryString the field is read from TableInfo.TableName;
    ''' otherwise the column's real table and field are found by parsing the query's select list.
    ''' </summary>
    Private Sub FilterEditor1_FetchFieldValues(ByVal sender As Object, ByVal e As Janus.Windows.FilterEditor.FetchFieldValuesEventArgs) Handles FilterEditor1.FetchFieldValues
        Try
            Windows.Forms.Cursor.Current = Cursors.WaitCursor
            Dim dt As DataTable = Nothing
            Dim strFieldName As String = String.Empty
            Dim strTableName As String = String.Empty
            ' Default case: query the field straight from the panel's table, e.g. SELECT DISTINCT
            ' [Orders].[Amount] FROM [Orders] ORDER BY [Amount] ASC.
            If Me.TableInfo.QueryString = String.Empty Then
                dt = Data.GetDataTable(Me.CurrentConnectionString,
                               "SELECT DISTINCT " & _
                              "[" & TableInfo.TableName & "]." & _
                                "[" & e.FilterCondition.Field.DataMember & "] FROM " & _
                              "[" & TableInfo.TableName & "] ORDER BY [" & e.FilterCondition.Field.DataMember & "] ASC", _
                               "Distinct")
            Else
                Dim strQuery As String = String.Empty
                ' Fallback used when no select-list column matches the field.
                strQuery = "SELECT DISTINCT [" & e.FilterCondition.Field.DataMember & "] FROM [" & TableInfo.TableName & "] ORDER BY [" & e.FilterCondition.Field.DataMember & "] ASC"

                ' The select list is the upper-cased text between the removed "SELECT " and the
                ' first "FROM"; "select c.Name, [c].[City] as Town from c" gives "C.NAME,
                ' [C].[CITY] AS TOWN ".
                Dim result As String = Me.TableInfo.QueryString.ToUpper.Replace("SELECT ", "")
                result = result.Substring(0, result.IndexOf("FROM"))

                Dim oneColumn As String

                For Each oneColumn In Split(result, ",")
                    ' A column matches when its trimmed text ends with the field name, bare,
                    ' bracketed or after a dot; each match rebuilds strQuery, so the last matching
                    ' column wins.
                    If oneColumn.Trim.EndsWith(e.FilterCondition.Field.DataMember.ToUpper.Trim) Or
                        oneColumn.Trim.EndsWith("[" & e.FilterCondition.Field.DataMember.ToUpper.Trim & "]") Or
                            oneColumn.Trim.EndsWith("." & e.FilterCondition.Field.DataMember.ToUpper.Trim) Then

                        If oneColumn.Contains("[GROUP]") Then
                            oneColumn = oneColumn.Replace("[GROUP]", "GROUP")
                        End If

                        ' A matched column without a table prefix clears strQuery, so nothing is
                        ' fetched unless a later column matches with a prefix.
                        If oneColumn.IndexOf(".") = -1 Then
                            strQuery = String.Empty
                        Else


                            ' For "[C].[CITY] AS TOWN" and field TOWN: table "[C]", field "[CITY]
                            ' AS TOWN", cut at " AS " to "[CITY]", giving SELECT DISTINCT
                            ' [C].[CITY] FROM [C] ORDER BY [CITY]  ASC.
                            strTableName = oneColumn.Substring(0, oneColumn.IndexOf(".")).Trim
                            strFieldName = oneColumn.Substring(oneColumn.IndexOf(".") + 1).Trim

                            If strFieldName.Contains(" AS ") Then
                                strFieldName = strFieldName.Substring(0, strFieldName.IndexOf(" AS "))
                            End If

                            ' Adds the brackets only where they are missing, so both "CITY" and
                            ' "[CITY]" end up as "[CITY]".
                            If Not strFieldName.StartsWith("[") Then strFieldName = "[" & strFieldName
                            If Not strFieldName.EndsWith("]") Then strFieldName = strFieldName & "]"

                            If Not strTableName.StartsWith("[") Then strTableName = "[" & strTableName
                            If Not strTableName.EndsWith("]") Then strTableName = strTableName & "]"

                            strQuery = "SELECT DISTINCT " & strTableName & "." & strFieldName & " FROM " & strTableName & " ORDER BY " & strFieldName & "  ASC"

                        End If
                    End If
                Next

                ' With an empty query dt stays Nothing, and no value list is set on the event.
                If Not strQuery = String.Empty Then
                    dt = Data.GetDataTable(Me.CurrentConnectionString, strQuery, "Distinct")

                End If


            End If
            If Not dt Is Nothing Then
                Dim myValueListItemCollection As Janus.Data.IJanusValueItemCollection = New Janus.Windows.GridEX.GridEXValueListItemCollection
                If Not strFieldName Is String.Empty Then
                    Dim row1 As Object
                    For Each row1 In dt.Rows
                        ' DBNull rows are skipped; each value is used as both the item value and
                        ' its display text.
                        If row1(0) IsNot DBNull.Value Then
                            myValueListItemCollection.Add(row1(0), row1(0).ToString)
                        End If
                    Next
                Else
                    Dim row As Object
                    For Each row In dt.Rows
                        If row(0) IsNot DBNull.Value Then
                            myValueListItemCollection.Add(row(0), row(0).ToString)
                        End If
                    Next
                End If

                ' Only a fetched table turns the value list on for this condition.
                e.HasValueList = Janus.Windows.FilterEditor.TriState.True
                e.ValueList = myValueListItemCollection
            End If
        Catch ex As OleDbException
            ' An OleDb failure opens an error dialog showing the table-based distinct query text;
            ' answering Yes passes the exception and that text to the email helper.
            Dim frmExceptionACT As New frmErrorACTOLEDB(ex, "SELECT DISTINCT " &
                                   "[" & TableInfo.TableName & "]." &
                                    "[" & e.FilterCondition.Field.DataMember & "] FROM " & _
                                   "[" & TableInfo.TableName & "]")

            If frmExceptionACT.ShowDialog(Me.FindForm()) = Windows.Forms.DialogResult.Yes Then
                Email.SendEmailviaOutLookSQL(ex, "SELECT DISTINCT " &
                                       "[" & TableInfo.TableName & "]." &
                                        "[" & e.FilterCondition.Field.DataMember & "] FROM " & _
                                       "[" & TableInfo.TableName & "]")
            End If

        Catch ex As Exception
            LogError.Write(ex, "FilterEditor1_FetchFieldValues")
        End Try
    End Sub

    ''' <summary>
    ''' Persists the current filter. With a TableInfo the SQL goes to TableInfo.FilterString;
    ''' without one it is spliced into Report.QueryString. The grid layout is then saved through a
    ''' temp file and copied to the report's QueryFilterEditor, and TableInfoChanged is raised. A
    ''' Nothing condition clears every stored filter value.
    ''' </summary>
    Friend Sub UpdateFilterEditor1()

        Try
            If Me.FilterEditor1.FilterCondition IsNot Nothing Then
                If Me.TableInfo IsNot Nothing Then
                    TableInfo.FilterString = GetFilterCondition(Me.FilterEditor1.FilterCondition)
                Else
                    ' if the tableinfo is nothing but the reportsubtitle.rdf is not blank, 
                    ' allow the user to add filter condations to the end of the existing query string
                    If Me.Report.QueryString.LastIndexOf("WHERE ") = -1 Then
                        ' With no WHERE yet, the condition is appended: "SELECT * FROM T" becomes
                        ' "SELECT * FROM T WHERE <condition>".
                        Me.Report.QueryString = Me.Report.QueryString & " WHERE " & GetFilterCondition(Me.FilterEditor1.FilterCondition)
                    Else
                        Dim strBeforeWhere As String = ""

                        ' Everything from the last "WHERE " on is replaced, so each change
                        ' overwrites the condition added before: "SELECT * FROM T WHERE A=1" with
                        ' new condition "B=2" becomes "SELECT * FROM T WHERE B=2".
                        Me.Report.QueryString = Me.Report.QueryString.Substring(0, Me.Report.QueryString.LastIndexOf("WHERE ")) & "WHERE " & GetFilterCondition(Me.FilterEditor1.FilterCondition)
                    End If
                End If
                ' GetFilterCondition assigns each condition it visits to the root table, so after
                ' recursion the grid holds the last sub-condition; this puts back the full
                ' condition before the layout is saved.
                Me.GridEX.RootTable.FilterCondition = Me.FilterEditor1.FilterCondition

                ' Save the filter editor's state into an xml file.
                Try
                    ' The layout is only saved to a stream, so it goes through a random temp file
                    ' and is read back as text.
                    Dim strPath As String = System.IO.Path.GetTempPath() & System.IO.Path.GetRandomFileName()
                    Using fs As FileStream = New FileStream(strPath, FileMode.Create, FileAccess.ReadWrite, FileShare.ReadWrite)
                        Me.GridEX.SaveLayoutFile(fs)
                    End Using


                    ' Read only after the write stream is disposed, so the text is complete.
                    Using objReader As New StreamReader(strPath)
                        If Me.TableInfo IsNot Nothing Then
                            Me.TableInfo.FilterEditor = objReader.ReadToEnd
                        Else
                            Me.Report.QueryFilterEditor = objReader.ReadToEnd
                        End If
                    End Using
                    ' Removes the temp file once its text is stored.
                    If File.Exists(strPath) Then
                        File.Delete(strPath)
                    End If
                Catch ex As Exception
                    LogError.Write(ex, "Me.TableInfo.FilterEditor =objReader.ReadToEnd")
                End Try
                ' Keeps the report's copy in step with the layout stored on the table description.
                If Me.TableInfo IsNot Nothing Then
                    Me.Report.QueryFilterEditor = Me.TableInfo.FilterEditor
                End If
            Else
                If TableInfo IsNot Nothing Then
                    TableInfo.FilterString = String.Empty
                    TableInfo.FilterEditor = String.Empty
                End If
                Me.Report.QueryFilterEditor = String.Empty
            End If

            ' Raised on every call, including when the filter was cleared; listeners receive
            ' TableInfo as the sender.
            RaiseEvent TableInfoChanged(Me.TableInfo, New System.EventArgs)
        Catch ex As Exception
            LogError.Write(ex, "FilterEditor1_FilterConditionChanged")
        End Try
    End Sub

    Private Sub FilterEditor1_FilterConditionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles FilterEditor1.FilterConditionChanged
        ' Every edit in the editor is persisted immediately.
        UpdateFilterEditor1()
    End Sub

    ''' <summary>
    ''' Turns a Janus condition tree into SQL text recursively: the node's own field comparison
    ''' first, then each child joined by its logical operator, with children that have their own
    ''' children wrapped in parentheses. Literal values are quoted as text with single quotes
    ''' doubled.
    ''' </summary>
    Private Function GetFilterCondition(ByVal FilterCondition As Janus.Data.IJanusCondition) As String
        Try
            ' Side effect: each call, including every recursive one, overwrites the grid's
            ' root-table filter.
            Me.GridEX.RootTable.FilterCondition = FilterCondition
            Dim FilterString As String = ""
            Dim StrConditionText As String = ""
            If Not FilterCondition Is Nothing Then
                If Not FilterCondition.Field Is Nothing Then
                    Dim Value1 As String = ""
                    Dim Value2 As String = ""
                    If Not FilterCondition.Value1 Is Nothing Then
                        Value1 = FilterCondition.Value1.ToString
                        ' Doubles quotes for SQL string literals, e.g. O'Brien becomes O''Brien.
                        Value1 = Value1.Replace("'", "''")
                        ' Date-like text on a non-string field becomes a long date string. The
                        ' DateTime branch below reads FilterCondition.Value1 directly, so this
                        ' converted Value1 is used only by other non-string types.
                        If IsDate(Value1) AndAlso FilterCondition.Field.DataTypeCode <> TypeCode.String Then
                            Dim date1 = Convert.ToDateTime(Value1)
                            Value1 = date1.ToLongDateString
                        End If
                    End If
                    ' Comparing against another field: Value1 becomes a bracketed column
                    ' reference, replacing any literal.
                    If Not FilterCondition.ValueField1 Is Nothing Then
                        Value1 = "[" & FilterCondition.ValueField1.DataMember & "]"
                    End If

                    If Not FilterCondition.Value2 Is Nothing Then
                        Value2 = FilterCondition.Value2.ToString
                        Value2 = Value2.Replace("'", "''")
                        If IsDate(Value2) AndAlso FilterCondition.Field.DataTypeCode <> TypeCode.String Then
                            Dim date2 = Convert.ToDateTime(Value2)
                            Value2 = date2.ToLongDateString
                        End If
                    End If

                    Dim TableFieldResource As String = FilterCondition.Field.DataMember
                    Dim Query As String = String.Empty
                    ' Without a custom query the prefix is "[TableName]." and the field is the
                    ' data member, giving "[Orders].[Amount]". With one, Query stays empty and the
                    ' field comes from the matching select-list column: "C.CITY" becomes
                    ' "C].[CITY", which the later "[" & … & "]" wrapping turns into "[C].[CITY]".
                    If Me.TableInfo.QueryString = String.Empty Then
                        Query = "[" & TableInfo.TableName & "]."
                    Else
                        Query = String.Empty
                        Dim AllHardCode As String
                        Try
                            AllHardCode = Me.TableInfo.QueryString.ToUpper.Replace("SELECT ", "")
                            AllHardCode = AllHardCode.Substring(0, AllHardCode.IndexOf("FROM"))

                            'Get the HardCoded table name.field  name of the selected field in the filter drop down
                            Dim oneColumn As String
                            For Each oneColumn In Split(AllHardCode, ",")
                                If oneColumn.Trim.EndsWith(FilterCondition.Field.DataMember.Trim) Then
                                    If oneColumn.Contains("[GROUP]") Then
                                        oneColumn = oneColumn.Replace("[GROUP]", "GROUP")
                                    End If
                                    If oneColumn.Trim.IndexOf(" AS ") = -1 Then
                                        TableFieldResource = oneColumn.Trim.Replace(".", "].[")
                                    Else
                                        ' Keeps only the part before " AS ", dropping the alias,
                                        ' before the dots are turned into bracket separators.
                                        TableFieldResource = oneColumn.Substring(0, oneColumn.Trim.IndexOf(" AS ") + 1).Trim.Replace(".", "].[")
                                    End If
                                End If
                            Next
                        Catch ex As Exception
                            ' A select list that cannot be parsed leaves the data member as the
                            ' field name with no table prefix.
                            Query = String.Empty
                        End Try
                    End If

                    ' Looks up field metadata by data member, then by display name; when a row is
                    ' found, its FUNCTIONCOLUMN replaces the field reference.
                    Dim DataField As DataTable = Data.GetACTDataFieldByDisplayName(CurrentConnectionString, Query, FilterCondition.Field.DataMember)
                    If DataField.Rows.Count = 0 Then DataField = Data.GetACTDataFieldByDisplayName(CurrentConnectionString, Query, FilterCondition.Field.DisplayName)
                    If DataField.Rows.Count > 0 Then
                        TableFieldResource = "[" + DataField.Rows(0).Item("FUNCTIONCOLUMN") + "]."
                    End If

                    ' DateTime fields compare CONVERT(varchar(8), column, 112), the yyyymmdd text
                    ' form, against a literal built from Value1's parts with month and day padded
                    ' to two digits (month 3, day 5 give "03" and "05"), so text order matches
                    ' date order. BeginsWith, EndsWith and Contains are treated as equality.
                    If FilterCondition.Field.DataTypeCode = TypeCode.DateTime Then
                        Dim lValue1 As Long = 0
                        If FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.BeginsWith OrElse _
                           FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.EndsWith OrElse _
                           FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.Contains OrElse _
                           FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.Equal Then

                            If Not FilterCondition.Value1 Is Nothing Then
                                ' For table Orders and field Shipped this appends
                                ' (CONVERT("varchar"(8),[Orders].[Shipped], 112) = '<yyyymmdd>').
                                FilterString = FilterString & "(CONVERT(""varchar""(8)," & Query & "[" & TableFieldResource & "], 112) = '" & FilterCondition.Value1.Year.ToString & FilterCondition.Value1.Month.ToString.PadLeft(2, "0"c) & FilterCondition.Value1.Day.ToString.PadLeft(2, "0"c) & "')"
                            End If

                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.NotContains OrElse _
                           FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.NotEqual Then

                            If Not FilterCondition.Value1 Is Nothing Then
                                FilterString = FilterString & "(CONVERT(""varchar""(8)," & Query & "[" & TableFieldResource & "], 112) <> '" & FilterCondition.Value1.Year.ToString & FilterCondition.Value1.Month.ToString.PadLeft(2, "0"c) & FilterCondition.Value1.Day.ToString.PadLeft(2, "0"c) & "')"
                            End If

                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.GreaterThan Then

                            If Not FilterCondition.Value1 Is Nothing Then
                                FilterString = FilterString & "(CONVERT(""varchar""(8)," & Query & "[" & TableFieldResource & "], 112) > '" & FilterCondition.Value1.Year.ToString & FilterCondition.Value1.Month.ToString.PadLeft(2, "0"c) & FilterCondition.Value1.Day.ToString.PadLeft(2, "0"c) & "')"
                            End If

                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.GreaterThanOrEqualTo Then

                            If Not FilterCondition.Value1 Is Nothing Then
                                FilterString = FilterString & "(CONVERT(""varchar""(8)," & Query & "[" & TableFieldResource & "], 112) >= '" & FilterCondition.Value1.Year.ToString & FilterCondition.Value1.Month.ToString.PadLeft(2, "0"c) & FilterCondition.Value1.Day.ToString.PadLeft(2, "0"c) & "')"
                            End If

                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.LessThan Then

                            If Not FilterCondition.Value1 Is Nothing Then
                                FilterString = FilterString & "(CONVERT(""varchar""(8)," & Query & "[" & TableFieldResource & "], 112) < '" & FilterCondition.Value1.Year.ToString & FilterCondition.Value1.Month.ToString.PadLeft(2, "0"c) & FilterCondition.Value1.Day.ToString.PadLeft(2, "0"c) & "')"
                            End If

                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.LessThanOrEqualTo Then

                            If Not FilterCondition.Value1 Is Nothing Then
                                FilterString = FilterString & "(CONVERT(""varchar""(8)," & Query & "[" & TableFieldResource & "], 112) <= '" & FilterCondition.Value1.Year.ToString & FilterCondition.Value1.Month.ToString.PadLeft(2, "0"c) & FilterCondition.Value1.Day.ToString.PadLeft(2, "0"c) & "')"
                            End If
                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.Between Then

                            ' Between and NotBetween need both values; if either is missing
                            ' nothing is added for this node.
                            If Not FilterCondition.Value1 Is Nothing Then
                                If Not FilterCondition.Value2 Is Nothing Then
                                    FilterString = FilterString & " (CONVERT(""varchar""(8)," & Query & "[" & TableFieldResource & "], 112) BETWEEN '" & FilterCondition.Value1.Year.ToString & FilterCondition.Value1.Month.ToString.PadLeft(2, "0"c) & FilterCondition.Value1.Day.ToString.PadLeft(2, "0"c) & "' AND '" & FilterCondition.Value2.Year.ToString & FilterCondition.Value2.Month.ToString.PadLeft(2, "0"c) & FilterCondition.Value2.Day.ToString.PadLeft(2, "0"c) & "') "
                                End If
                            End If

                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.NotBetween Then

                            If Not FilterCondition.Value1 Is Nothing Then
                                If Not FilterCondition.Value2 Is Nothing Then
                                    FilterString = FilterString & " (CONVERT(""varchar""(8)," & Query & "[" & TableFieldResource & "], 112) NOT BETWEEN '" & FilterCondition.Value1.Year.ToString & FilterCondition.Value1.Month.ToString.PadLeft(2, "0"c) & FilterCondition.Value1.Day.ToString.PadLeft(2, "0"c) & "' AND '" & FilterCondition.Value2.Year.ToString & FilterCondition.Value2.Month.ToString.PadLeft(2, "0"c) & FilterCondition.Value2.Day.ToString.PadLeft(2, "0"c) & "') "
                                End If
                            End If

                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.IsNull Or _
                        FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.IsEmpty Then
                            ' For dates, IsNull and IsEmpty both mean IS NULL, and their negations
                            ' IS NOT NULL.
                            FilterString = FilterString & " (" & Query & "[" & TableFieldResource & "] Is Null )"

                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.NotIsNull Or _
                        FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.NotIsEmpty Then
                            FilterString = FilterString & " (" & Query & "[" & TableFieldResource & "] Is not Null )"
                        End If
                    Else
                        ' Other types start from the column reference and append an operator and a
                        ' quoted literal; several cases instead replace FilterString with a
                        ' wrapped expression.
                        FilterString = FilterString & Query & "[" & TableFieldResource & "]"

                        ' Boolean fields ignore the pattern operators and compare for equality
                        ' with Value1.
                        If FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.BeginsWith Then
                            Select Case FilterCondition.Field.DataTypeCode
                                Case TypeCode.Boolean
                                    FilterString = FilterString & " = '" & Value1 & "'"
                                Case TypeCode.Decimal
                                    ' Decimals are converted to text so LIKE can be used; Value1
                                    ' "12" gives CONVERT(varchar(max), [Orders].[Amount]) like
                                    ' '12%'.
                                    FilterString = " CONVERT(varchar(max), " & Query & "[" & TableFieldResource & "]) like '" & Value1 & "%'"
                                Case Else
                                    FilterString = FilterString & " like '" & Value1 & "%'"
                            End Select
                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.EndsWith Then
                            Select Case FilterCondition.Field.DataTypeCode
                                Case TypeCode.Boolean
                                    FilterString = FilterString & " = '" & Value1 & "'"
                                Case TypeCode.Decimal
                                    FilterString = " CONVERT(varchar(max), " & Query & "[" & TableFieldResource & "]) like '%" & Value1 & "'"
                                Case Else
                                    FilterString = FilterString & " like '%" & Value1 & "'"
                            End Select

                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.Contains Then
                            Select Case FilterCondition.Field.DataTypeCode
                                Case TypeCode.Boolean
                                    FilterString = FilterString & " = '" & Value1 & "'"
                                Case TypeCode.Decimal
                                    FilterString = " CONVERT(varchar(max), " & Query & "[" & TableFieldResource & "]) like '%" & Value1 & "%'"
                                Case Else
                                    FilterString = FilterString & " like '%" & Value1 & "%'"
                            End Select

                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.NotContains Then
                            Select Case FilterCondition.Field.DataTypeCode
                                Case TypeCode.Boolean
                                    FilterString = FilterString & " <> '" & Value1 & "'"
                                Case TypeCode.Decimal
                                    FilterString = " CONVERT(varchar(max), " & Query & "[" & TableFieldResource & "]) not like '%" & Value1 & "%'"
                                Case Else
                                    FilterString = FilterString & " not like '%" & Value1 & "%'"
                            End Select

                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.Equal Then
                            ' A literal value is quoted; a field comparison (ValueField1) is
                            ' appended unquoted as a column reference.
                            If Not FilterCondition.Value1 Is Nothing Then
                                FilterString = FilterString & "='" & Value1 & "'"
                            End If
                            If Not FilterCondition.ValueField1 Is Nothing Then
                                FilterString = FilterString & "=" & Value1
                            End If
                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.NotEqual Then
                            FilterString = FilterString & "<> '" & Value1 & "'"

                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.GreaterThan Then
                            Select Case FilterCondition.Field.DataTypeCode
                                Case TypeCode.Boolean
                                    FilterString = FilterString & " = '" & Value1 & "'"
                                Case Else
                                    FilterString = FilterString & " > '" & Value1 & "'"
                            End Select

                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.GreaterThanOrEqualTo Then
                            FilterString = FilterString & " >= '" & Value1 & "'"

                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.LessThan Then
                            FilterString = FilterString & " < '" & Value1 & "'"

                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.LessThanOrEqualTo Then
                            FilterString = FilterString & " <= '" & Value1 & "'"

                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.IsNull Or _
                        FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.IsEmpty Then

                            ' For Decimal, "empty" means <= '0'; other types treat NULL and ''
                            ' alike through isnull(column,'')=''.
                            Select Case FilterCondition.Field.DataTypeCode
                                Case TypeCode.Decimal
                                    FilterString = FilterString & " <= '0'"
                                Case Else
                                    FilterString = " isnull( " & Query & "[" & TableFieldResource & "] ,'')=''"
                            End Select

                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.NotIsNull Or _
                                FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.NotIsEmpty Then
                            Select Case FilterCondition.Field.DataTypeCode
                                Case TypeCode.Decimal
                                    FilterString = FilterString & " > '0'"
                                Case Else
                                    FilterString = " isnull( " & Query & "[" & TableFieldResource & "] ,'')<>''"
                            End Select

                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.Between Then
                            Select Case FilterCondition.Field.DataTypeCode
                                Case TypeCode.Boolean
                                    FilterString = FilterString & " = '" & Value1 & "'"
                                Case Else
                                    ' Values 10 and 20 give [Orders].[Amount] >= '10' AND
                                    ' [Orders].[Amount]  <= '20'.
                                    FilterString = FilterString & " >= '" & Value1 & "' AND " & Query & "[" & TableFieldResource & "]  <= '" & Value2 & "'"
                            End Select

                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.NotBetween Then
                            Select Case FilterCondition.Field.DataTypeCode
                                Case TypeCode.Boolean
                                    FilterString = FilterString & " = '" & Value1 & "'"
                                Case Else
                                    ' Parenthesised so the OR stays together when the node is
                                    ' joined to others with AND.
                                    FilterString = " (" & FilterString & " < '" & Value1 & "' OR " & Query & "[" & TableFieldResource & "]  > '" & Value2 & "') "
                            End Select

                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.[In] Then
                            'Value1 is an IList.
                            Dim tempString As String = FilterString
                            ' Each list item becomes "column = 'item'", joined with OR and the
                            ' group parenthesised; items A and B give " ( [T].[F] = 'A' OR [T].[F]
                            ' = 'B' ) ". An empty list leaves this node's text empty.
                            FilterString = String.Empty

                            If Not FilterCondition.Value1 Is Nothing Then
                                For Each value As Object In CType(FilterCondition.Value1, System.Collections.IEnumerable)
                                    FilterString = FilterString + IIf(FilterString = String.Empty, "", " OR ") + tempString + " = '" & value.ToString.Replace("'", "''") & "'"
                                Next
                            End If

                            If Not FilterString Is String.Empty Then
                                FilterString = " ( " + FilterString + " ) "
                            End If

                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.NotIn Then
                            Dim tempString As String = FilterString
                            ' Same as In, but each item becomes "column != 'item'" and the items
                            ' are joined with AND.
                            FilterString = String.Empty
                            ' Value1 is an IList.
                            If Not FilterCondition.Value1 Is Nothing Then

                                For Each value As Object In CType(FilterCondition.Value1, System.Collections.IEnumerable)
                                    FilterString = FilterString + IIf(FilterString = String.Empty, "", " AND ") + tempString + " != '" & value.ToString.Replace("'", "''") & "'"
                                Next
                            End If

                            If Not FilterString Is String.Empty Then
                                FilterString = " ( " + FilterString + " ) "
                            End If

                        End If
                    End If
                End If

                If FilterCondition.Conditions.Count > 0 Then
                    Dim FilterConditionSub As Janus.Data.IJanusCondition
                    For Each FilterConditionSub In FilterCondition.Conditions
                        ' Children without an operator default to AND, and the default is written
                        ' back onto the condition object itself.
                        If FilterConditionSub.LogicalOperator = Janus.Data.LogicalOperator.None Then FilterConditionSub.LogicalOperator = Janus.Data.LogicalOperator.[And]
                        If FilterConditionSub.Conditions.Count > 0 Then
                            StrConditionText = "("
                        Else
                            StrConditionText = ""
                        End If
                        ' Recursion builds the child's own field comparison and its children, so
                        ' arbitrarily deep trees are flattened into nested parentheses.
                        StrConditionText = StrConditionText & GetFilterCondition(FilterConditionSub)
                        If FilterConditionSub.Conditions.Count > 0 Then
                            StrConditionText = StrConditionText & ")"
                        End If
                        If StrConditionText <> "" Then
                            ' The operator goes only between non-empty parts, so a node with no
                            ' field of its own starts with its first child's text; children "A"
                            ' and (OR) "B" give "A OR B".
                            If FilterString <> "" Then FilterString = FilterString & " " & FilterConditionSub.LogicalOperator.ToString.ToUpper & " "
                            FilterString = FilterString & StrConditionText
                        End If
                    Next
                End If
            End If

            Return FilterString
        Catch ex As Exception
            LogError.Write(ex, "GetFilterCondition")
            ' Any error makes this node contribute an empty string, which the parent's non-empty
            ' check then skips.
            Return String.Empty
        End Try
    End Function
#End Region

#Region " CheckList Parent Filter"
    Private Sub cboParentFilter_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboParentFilter.SelectedIndexChanged
        Try
            ' Stores the selected position (0 all, 1 with children, 2 without) and notifies
            ' listeners; this also runs when the constructor sets SelectedIndex.
            TableInfo.RelationParentFilter = cboParentFilter.SelectedIndex
            RaiseEvent TableInfoChanged(Me.TableInfo, New System.EventArgs)
        Catch ex As Exception
            LogError.Write(ex, "cboParentFilter_SelectedIndexChanged")
        End Try
    End Sub
#End Region

#Region " Button Clicks"
    Private Sub uibtnDatasetRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim t As String = "SS"
    End Sub


    Private Sub uibtnDatasetBuildSQL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim t As String = "SS"


    End Sub


    Private Sub uibtnDatasetAddChild_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim t As String = "SS"
    End Sub


#End Region

End Class
