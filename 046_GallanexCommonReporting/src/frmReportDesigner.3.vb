' Handles the report designer's ribbon commands for its query and table pages: exporting result
' grids to files, saving, undoing query edits, running the query or table layout against the
' report's connection, converting a one-table dataset into a query, toggling structure trees, and
' opening statistics, data dictionary and settings dialogs. QueryBuilder1 serves the Query page
' commands and fills GridEXResultsQuery, while queryBuilderTables serves the Tables page's add,
' map, statistics, dictionary and settings commands. Table runs fill GridEXResultsTable from the
' report's stored dataset definition. The shared table dtACT_COLUMNS links FUNCTIONCOLUMN and
' PROVIDER_VIEWNAME pairs to a DISPLAYNAME. It supplies alternate field names when metadata loads
' and decides which result captions go back to raw column names after a query run. Most handlers
' log failures through LogError, but the two run handlers show the exception message to the user.
Option Explicit On

Imports DevExpress.XtraBars.Ribbon
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraReports
Imports DevExpress.XtraReports.UserDesigner
Imports System.Data.SqlClient
Imports Gallanex.Common.Utilities

Imports System.ComponentModel

Imports DevExpress.Utils.Commands
Imports DevExpress.XtraBars
Imports DevExpress.XtraTab
Imports DevExpress.XtraReports.Design
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Commands
Imports DevExpress.Printing

Partial Public Class frmReportDesigner
    Inherits DevExpress.XtraBars.Ribbon.RibbonForm

    Friend WithEvents XrDesignRibbonController1 As DevExpress.XtraReports.UserDesigner.XRDesignRibbonController
    Friend WithEvents RibbonControl As DevExpress.XtraBars.Ribbon.RibbonControl
    ''' <summary>
    ''' Both close buttons switch the ribbon to this page, which takes the user out of the query or
    ''' table page.
    ''' </summary>
    Friend WithEvents RibbonPageColumn As DevExpress.XtraReports.UserDesigner.XRDesignRibbonPage

#Region " Vars "
    ''' <summary>
    ''' Lookup table read by the column filters below, which use its FUNCTIONCOLUMN,
    ''' PROVIDER_VIEWNAME and DISPLAYNAME columns. It must be filled before metadata loads or a
    ''' query runs, because a Nothing table makes Select throw, and the surrounding handler then
    ''' catches that.
    ''' </summary>
    Private dtACT_COLUMNS As DataTable
#End Region

#Region " Import Export "
    ''' <summary>
    ''' Writes the grid's bound data as XML through the DataSet or DataTable WriteXml method, so the
    ''' file holds the raw source rows and not the grid's formatting. Any data source that is
    ''' neither type writes nothing.
    ''' </summary>
    Private Sub ExportToExcel(ByVal mGridEX As Janus.Windows.GridEX.GridEX)
        Try
            ' For more than 1000 rows the user must confirm first. Button2 is the default, so
            ' pressing Enter cancels the export.
            If mGridEX.RowCount > 1000 Then
                If MessageBox.Show("Do you want to export " & mGridEX.RowCount.ToString("n0") & " records?" & vbCr & vbCr & _
                               "This may take a minute or two to export.", "Impact Report Designer", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                    Exit Sub
                End If
            End If

            ' The empty check comes after the large-count prompt, so an empty grid goes straight
            ' to the hint to run first.
            If mGridEX.RowCount = 0 Then
                MessageBox.Show("No records to export. Please click on the 'Run' button first", "Impact Report Designer", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            Dim sfd As New SaveFileDialog
            sfd.Filter = "XML (*.xml)|*.xml"

            sfd.InitialDirectory = System.Environment.GetFolderPath(Environment.SpecialFolder.Personal)
            sfd.FilterIndex = 1
            sfd.RestoreDirectory = True

            If sfd.ShowDialog = Windows.Forms.DialogResult.OK Then
                If TypeOf (mGridEX.DataSource) Is DataSet Then DirectCast(mGridEX.DataSource, DataSet).WriteXml(sfd.FileName)
                If TypeOf (mGridEX.DataSource) Is DataTable Then DirectCast(mGridEX.DataSource, DataTable).WriteXml(sfd.FileName)

                ' The open prompt depends only on a file existing at the chosen path.
                ' Process.Start then opens it with the application the shell associates with its
                ' extension.
                If IO.File.Exists(sfd.FileName) Then
                    If MessageBox.Show("Open the file now?                         ", "Impact Report Designer", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                        Process.Start(sfd.FileName)
                    End If
                    Exit Sub
                End If
            Else
                Exit Sub
            End If
        Catch ex As Exception
            LogError.Write(ex, "ExportToExcel")
        End Try
    End Sub

    ''' <summary>
    ''' Exports through the Janus GridEX exporter in Excel-readable form, using the grid's displayed
    ''' structure, headers and styles instead of the raw data source. The row-count checks match the
    ''' other export method.
    ''' </summary>
    Private Sub ExportToXML(ByVal mGridEX As Janus.Windows.GridEX.GridEX)
        Try
            If mGridEX.RowCount > 1000 Then
                If MessageBox.Show("Do you want to export " & mGridEX.RowCount.ToString("n0") & " records?" & vbCr & vbCr & _
                               "This may take a minute or two to export.", "Impact Report Designer", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                    Exit Sub
                End If
            End If

            If mGridEX.RowCount = 0 Then
                MessageBox.Show("No records to export. Please click on the 'Run' button first", "Impact Report Designer", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            Dim sfd As New SaveFileDialog
            sfd.Filter = "Excel (*.xls)|*.xls"

            sfd.InitialDirectory = System.Environment.GetFolderPath(Environment.SpecialFolder.Personal)
            sfd.FilterIndex = 1
            sfd.RestoreDirectory = True

            If sfd.ShowDialog = Windows.Forms.DialogResult.OK Then
                Dim exporter As New Janus.Windows.GridEX.Export.GridEXExporter
                exporter.GridEX = mGridEX
                ' AllRows together with the child-table and collapsed-row flags exports every
                ' record, including hierarchical children hidden by collapsed groups or records.
                exporter.ExportMode = Janus.Windows.GridEX.ExportMode.AllRows
                exporter.IncludeChildTables = True
                exporter.IncludeCollapsedRows = True
                exporter.IncludeExcelProcessingInstruction = True
                exporter.IncludeFormatStyle = True
                exporter.IncludeHeaders = True

                ' FileMode.Create overwrites an existing file. The stream is closed in Finally so
                ' the handle is released, even if Export fails, before the file is checked and
                ' opened below.
                Dim fs As New System.IO.FileStream(sfd.FileName, IO.FileMode.Create, IO.FileAccess.ReadWrite, IO.FileShare.ReadWrite)
                Try
                    exporter.Export(fs)
                Finally
                    fs.Close()
                End Try

                If IO.File.Exists(sfd.FileName) Then
                    If MessageBox.Show("Open the file now?                         ", "Impact Report Designer", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                        Process.Start(sfd.FileName)
                    End If
                    Exit Sub
                End If
            Else
                Exit Sub
            End If
        Catch ex As Exception
            LogError.Write(ex, "uiBtnExport_Click")
        End Try
    End Sub
#End Region

#Region " Ribbon Query Export Buttons "
    ''' <summary>
    ''' The Tables and Query pages have their own Excel and XML buttons that pass their own result
    ''' grid to the shared export methods.
    ''' </summary>
    Private Sub uiBtnExportExcelTables_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnExportExcelTables.Click
        ExportToExcel(GridEXResultsTable)
    End Sub

    Private Sub uiBtnExportXMLTables_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiBtnExportXMLTables.Click
        ExportToXML(GridEXResultsTable)
    End Sub

    Private Sub uiBtnExportXMLQuery_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnExportXMLQuery.Click
        ExportToXML(GridEXResultsQuery)
    End Sub

    Private Sub uiBtnExportExcelQuery_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnExportExcelQuery.Click
        ExportToExcel(GridEXResultsQuery)
    End Sub
#End Region

#Region " Ribbon Save Buttons "

    ''' <summary>
    ''' Both save buttons run UpdateReport before SaveReport, so the save step comes after the
    ''' report update.
    ''' </summary>
    Private Sub mnu_SaveReportQuery_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnu_saveQuery.ItemClick
        UpdateReport()
        SaveReport()
    End Sub

    Private Sub mnu_saveTables_itemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnu_saveTables.ItemClick
        UpdateReport()
        SaveReport()
    End Sub

#End Region

#Region " Undo Buttons "

    Private Sub mnu_QueryUndo_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnu_QueryUndo.ItemClick
        Try
            ' Undo acts only when the SQL editor reports edits. Declining the prompt, or having no
            ' loaded report, leaves everything unchanged.
            If SyntaxEditorControl1.Modified Then
                If MessageBox.Show("Undo all changes to the query?", My.Application.Info.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                    If Not Me.Report Is Nothing Then
                        ' Restores the builder's SQL and diagram layout from the values stored on
                        ' the report. The editor text is then taken from plainTextSQLBuilder1, so
                        ' it shows the builder's regenerated SQL and not the raw stored string.
                        QueryBuilder1.SQL = Me.Report.QueryString
                        QueryBuilder1.LayoutSQL = Me.Report.QueryLayout
                        SyntaxEditorControl1.Text = plainTextSQLBuilder1.SQL
                        ' Clearing Modified means a second undo does nothing until the user edits
                        ' again.
                        SyntaxEditorControl1.Modified = False
                    End If
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "mnu_QueryUndo_ItemClick")
        End Try
    End Sub

    Private Sub mnu_TablesUndo_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnu_TablesUndo.ItemClick
        Try
            If MessageBox.Show("Undo all changes to the table layouts?", My.Application.Info.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                ' Not sure this is possible.   
            Else
                Exit Sub
            End If
        Catch ex As Exception
            LogError.Write(ex, "mnu_TablesUndo_ItemClick")
        End Try
    End Sub
#End Region


#Region " Ribbon Run Buttons "
    Private Sub mnu_QueryRun_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles Mnu_RunQuery.ItemClick
        Try
            ' Nothing is fetched unless UpdateQueryUI returns True.
            If UpdateQueryUI() Then
                ' Unbinds the grid and pumps pending messages so the emptied grid repaints before
                ' the blocking fetch, then pauses one second before the wait cursor appears.
                GridEXResultsQuery.DataSource = Nothing
                GridEXResultsQuery.RetrieveStructure()
                Windows.Forms.Application.DoEvents()
                System.Threading.Thread.Sleep(1000)

                Cursor.Current = Cursors.WaitCursor
                ' Runs the builder's current SQL on the report's connection string and binds the
                ' result, naming the table ACTData. RootTable is cleared before RetrieveStructure
                ' so the columns are rebuilt from the new result and not kept from the previous
                ' query.
                GridEXResultsQuery.DataSource = Data.GetDataTable(Me.Report.CurrentConnectionString, QueryBuilder1.SQL, "ACTData")
                GridEXResultsQuery.RootTable = Nothing
                GridEXResultsQuery.RetrieveStructure()

                For Each col As Janus.Windows.GridEX.GridEXColumn In GridEXResultsQuery.RootTable.Columns
                    ' Image columns are shown at a fixed 18 by 18 size. Only the root table and
                    ' the first child table, if any, are adjusted, and a nonzero child count acts
                    ' as True.
                    If col.ColumnType = Janus.Windows.GridEX.ColumnType.Image Then col.BoundImageSize = New Size(18, 18)
                Next

                If GridEXResultsQuery.RootTable.ChildTables.Count Then
                    For Each col As Janus.Windows.GridEX.GridEXColumn In GridEXResultsQuery.RootTable.ChildTables(0).Columns
                        If col.ColumnType = Janus.Windows.GridEX.ColumnType.Image Then col.BoundImageSize = New Size(18, 18)
                    Next
                End If

                Dim metadataObject As ActiveDatabaseSoftware.ActiveQueryBuilder.MetadataObject
                Dim aRows() As DataRow
                ' For each metadata table, a result column is looked up first by its caption and
                ' then by its DataMember. If either matches a FUNCTIONCOLUMN row for that table's
                ' unquoted name, the caption is reset to the DataMember. For example, a column
                ' with caption "Customer" and DataMember "CUST_ID" that has a matching row ends up
                ' captioned "CUST_ID".
                For colNum As Integer = 0 To QueryBuilder1.MetadataContainer.Count - 1
                    metadataObject = QueryBuilder1.MetadataContainer(colNum)
                    If TypeOf metadataObject Is ActiveDatabaseSoftware.ActiveQueryBuilder.MetadataTable Then
                        For Each col As Janus.Windows.GridEX.GridEXColumn In GridEXResultsQuery.RootTable.Columns
                            aRows = Nothing
                            ' Caption, DataMember and table name are put straight into the filter
                            ' between single quotes, so the match is exact text equality.
                            aRows = dtACT_COLUMNS.Select("(FUNCTIONCOLUMN = '" & col.Caption & "') AND (PROVIDER_VIEWNAME = '" & metadataObject.NameStrNotQuoted & "')")
                            If aRows.Length = 0 Then aRows = dtACT_COLUMNS.Select("(FUNCTIONCOLUMN = '" & col.DataMember & "') AND (PROVIDER_VIEWNAME = '" & metadataObject.NameStrNotQuoted & "')")
                            If aRows.Length > 0 Then col.Caption = col.DataMember
                        Next
                    End If
                Next

                ' Turning off auto resize before AutoSizeColumns lets each column fit its content
                ' instead of being squeezed to the grid width.
                GridEXResultsQuery.ColumnAutoResize = False
                GridEXResultsQuery.AutoSizeColumns()
            End If

            ' Runs whenever no exception occurred, even when UpdateQueryUI returned False, so the
            ' report always takes the builder's current SQL.
            Me.Report.QueryString = QueryBuilder1.SQL

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Query Builder", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub Mnu_RunTable_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles Mnu_RunTable.ItemClick
        Try
            If UpdateTableUI() Then
                ' Builds a DataSet from the report's connection, database, stored dataset
                ' definition, query string and table name, and binds only its first table.
                ' Hierarchical mode with RetrieveStructure(True) exposes that table's relations as
                ' child tables.
                Dim ds As System.Data.DataSet = Data.GetDataSet(Me.Report.CurrentConnectionString, Me.Report.CurrentDatabase, _
                                                                Me.Report.ReportDataSet, Me.Report.QueryString, Me.Report.QueryTableName, False)
                GridEXResultsTable.DataSource = ds.Tables(0)
                GridEXResultsTable.Hierarchical = True
                GridEXResultsTable.RetrieveStructure(True)

                For Each col As Janus.Windows.GridEX.GridEXColumn In GridEXResultsTable.RootTable.Columns
                    If col.ColumnType = Janus.Windows.GridEX.ColumnType.Image Then col.BoundImageSize = New Size(18, 18)
                Next

                If GridEXResultsTable.RootTable.ChildTables.Count Then
                    For Each col As Janus.Windows.GridEX.GridEXColumn In GridEXResultsTable.RootTable.ChildTables(0).Columns
                        If col.ColumnType = Janus.Windows.GridEX.ColumnType.Image Then col.BoundImageSize = New Size(18, 18)
                    Next
                End If

                ' Groups and records start collapsed, so child rows appear only when expanded.
                GridEXResultsTable.CollapseGroups()
                GridEXResultsTable.CollapseRecords()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Table Builder", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
#End Region

#Region " Ribbon Map Buttons "

#End Region

#Region " Ribbon Properties Buttons "

    Private Sub mnu_QueryProperties_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnu_PropertiesQuery.ItemClick
        Try
            ' Opens the property editor for the union subquery that is active in the builder's
            ' active subquery.
            QueryBuilder1.ActiveSubQuery.ActiveUnionSubquery.EditProps()
        Catch ex As Exception
            LogError.Write(ex, "mnu_Property_ItemClick")
        End Try
    End Sub


    Private Sub mnu_ConvertTablesToQuery_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnu_ConvertTablesToQuery.ItemClick
        Try
            ' Only a dataset with at most one table can be converted. For more than one table the
            ' user sees an error and nothing changes.
            If Data.ReportDataSetTableCount(Me.Report.ReportDataSet) > 1 Then
                MessageBox.Show("Can not convert this dataset because it has more then one table.", "Impact Report Designer", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            ' The query text and the table name come from the same dataset definition, selected by
            ' the keys QueryString and QueryTableName. An empty query string leaves the report
            ' untouched.
            Dim strQuery As String = Data.ReportDataSetToQuery(Me.Report.ReportDataSet, "QueryString")
            Dim strTableName As String = Data.ReportDataSetToQuery(Me.Report.ReportDataSet, "QueryTableName")
            If strQuery <> String.Empty Then
                Me.Report.QueryString = strQuery
                ' The table name is stored inside single quotes, so Orders becomes 'Orders'.
                ' Clearing ReportDataSet turns the report into a query-based report.
                Me.Report.QueryTableName = "'" & strTableName & "'"
                Me.Report.ReportDataSet = String.Empty
                SyntaxEditorControl1.Text = Me.Report.QueryString
                ' The page-changing handler is detached while OpenReport reloads the report and
                ' attached again afterwards. This keeps the reload from firing that handler, and
                ' the Query page is selected only once it is active again.
                RemoveHandler RibbonControl.SelectedPageChanging, AddressOf RibbonControl_SelectedPageChanging
                OpenReport(Me.Report)
                AddHandler RibbonControl.SelectedPageChanging, AddressOf RibbonControl_SelectedPageChanging
                XrDesignRibbonController1.RibbonControl.SelectedPage = Me.RibbonPageQuery
            End If
        Catch ex As Exception
            LogError.Write(ex, "mnu_PropertiesTables_ItemClick")
        End Try
    End Sub

#End Region

#Region " Ribbon Add Table Buttons "
    Private Sub mnu_AddTableQuery_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnu_AddTableQuery.ItemClick
        Try
            ' Opens the builder's add-object dialog. Each page's button targets its own builder.
            QueryBuilder1.ShowAddObjectForm()
        Catch ex As Exception
            LogError.Write(ex, "mnu_TableAdd_ItemClick")
        End Try
    End Sub

    Private Sub mnu_AddTableTables_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnu_AddTableTables.ItemClick
        Try
            queryBuilderTables.ShowAddObjectForm()
        Catch ex As Exception
            LogError.Write(ex, "mnu_AddTableTables_ItemClick")
        End Try
    End Sub
#End Region


#Region " Ribbon Query Map Buttons  "
    Private Sub mnu_MapQuery_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnu_MapQuery.ItemClick
        ' Each press toggles the query structure tree of the builder on the Query page.
        QueryBuilder1.QueryStructureTreeOptions.TreeVisible = Not QueryBuilder1.QueryStructureTreeOptions.TreeVisible
    End Sub
#End Region

#Region " Ribbon Table Map Buttons "
    Private Sub mnu_MapTables_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnu_MapTables.ItemClick
        queryBuilderTables.QueryStructureTreeOptions.TreeVisible = Not queryBuilderTables.QueryStructureTreeOptions.TreeVisible
    End Sub
#End Region


#Region " Ribbon Query Settings Buttons "
    ''' <summary>
    ''' Builds a text report with three sections: used database objects and used columns by
    ''' qualified name, then output column expressions. Each section header carries its count, and
    ''' the result is shown in a modal frmQueryStats dialog.
    ''' </summary>
    Private Sub mnu_StatsQuery_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnu_StatsQuery.ItemClick
        Try
            Dim i, j, k As Integer
            Dim strStats As String = ""
            Dim qs As ActiveDatabaseSoftware.ActiveQueryBuilder.QueryStatistics = QueryBuilder1.QueryStatistics

            strStats = "Used Objects (" & qs.UsedDatabaseObjects.Count.ToString & "): " & vbNewLine
            For i = 0 To qs.UsedDatabaseObjects.Count - 1
                strStats += ControlChars.NewLine & qs.UsedDatabaseObjects(i).FullName.QualifiedName
            Next
            strStats += ControlChars.NewLine & ControlChars.NewLine & _
                        "Used Columns (" & qs.UsedDatabaseObjectColumns.Count.ToString & "): " & vbNewLine
            For j = 0 To qs.UsedDatabaseObjectColumns.Count - 1
                strStats += ControlChars.NewLine & qs.UsedDatabaseObjectColumns(j).FullName.QualifiedName
            Next
            strStats += ControlChars.NewLine & ControlChars.NewLine & _
                        "Output Expressions (" & qs.OutputColumns.Count.ToString & "): " & vbNewLine
            For k = 0 To qs.OutputColumns.Count - 1
                strStats += ControlChars.NewLine & qs.OutputColumns(k).Expression
            Next
            Dim statdlg As New frmQueryStats(strStats)
            statdlg.ShowDialog()
        Catch ex As Exception
            LogError.Write(ex, "mnu_StatsQuery_ItemClick")
        End Try
    End Sub

    ''' <summary>
    ''' Produces the same three-section statistics text as the query version, but reads
    ''' queryBuilderTables.
    ''' </summary>
    Private Sub mnu_StatsTable_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnu_StatsTable.ItemClick
        Try
            Dim i, j, k As Integer
            Dim strStats As String = ""
            Dim qs As ActiveDatabaseSoftware.ActiveQueryBuilder.QueryStatistics = queryBuilderTables.QueryStatistics

            strStats = "Used Objects (" & qs.UsedDatabaseObjects.Count.ToString & "): " & vbNewLine
            For i = 0 To qs.UsedDatabaseObjects.Count - 1
                strStats += ControlChars.NewLine & qs.UsedDatabaseObjects(i).FullName.QualifiedName
            Next
            strStats += ControlChars.NewLine & ControlChars.NewLine & _
                        "Used Columns (" & qs.UsedDatabaseObjectColumns.Count.ToString & "): " & vbNewLine
            For j = 0 To qs.UsedDatabaseObjectColumns.Count - 1
                strStats += ControlChars.NewLine & qs.UsedDatabaseObjectColumns(j).FullName.QualifiedName
            Next
            strStats += ControlChars.NewLine & ControlChars.NewLine & _
                        "Output Expressions (" & qs.OutputColumns.Count.ToString & "): " & vbNewLine
            For k = 0 To qs.OutputColumns.Count - 1
                strStats += ControlChars.NewLine & qs.OutputColumns(k).Expression
            Next
            Dim statdlg As New frmQueryStats(strStats)
            statdlg.ShowDialog()
        Catch ex As Exception
            LogError.Write(ex, "mnu_StatsTable_ItemClick")
        End Try
    End Sub

    Private Sub mnu_DataDictionaryQuery_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnu_DataDictionaryQuery.ItemClick
        ' Opens the metadata container editor for the query builder's container with its current
        ' metadata filter.
        ActiveDatabaseSoftware.ActiveQueryBuilder.QueryBuilder.EditMetadataContainer(QueryBuilder1.MetadataContainer, False, _
                                                                                                    QueryBuilder1.MetadataFilter)
    End Sub

    Private Sub mnu_DataDictionaryTable_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnu_DataDictionaryTable.ItemClick
        ActiveDatabaseSoftware.ActiveQueryBuilder.QueryBuilder.EditMetadataContainer(queryBuilderTables.MetadataContainer, False, _
                                                                                                    queryBuilderTables.MetadataFilter)
    End Sub

    Private Sub mnu_SettingsQuery_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnu_SettingsQuery.ItemClick
        Try
            ' Opens the builder's properties form titled Query Settings, with the properties
            ' selection given as the numeric value 7 cast to QueryBuilderProperties, and passes
            ' plainTextSQLBuilder1.
            QueryBuilder1.ShowQueryBuilderPropertiesForm("Query Settings", CType(7, ActiveDatabaseSoftware.ActiveQueryBuilder.QueryBuilderProperties), plainTextSQLBuilder1)
        Catch ex As Exception
            LogError.Write(ex, "mnu_SettingsQuery_ItemClick")
        End Try
    End Sub
    Private Sub mnu_SettingsTable_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnu_SettingsTable.ItemClick
        Try
            ' Uses the same title, properties value and SQL builder as the query settings, but
            ' opens on queryBuilderTables.
            queryBuilderTables.ShowQueryBuilderPropertiesForm("Query Settings", CType(7, ActiveDatabaseSoftware.ActiveQueryBuilder.QueryBuilderProperties), plainTextSQLBuilder1)
        Catch ex As Exception
            LogError.Write(ex, "mnu_SettingsTable_ItemClick")
        End Try
    End Sub

    Private Sub mnu_CloseQuery_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnu_CloseQuery.ItemClick
        Me.XrDesignRibbonController1.RibbonControl.SelectedPage = RibbonPageColumn
    End Sub

    Private Sub mnu_CloseTable_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnu_CloseTable.ItemClick
        Me.XrDesignRibbonController1.RibbonControl.SelectedPage = RibbonPageColumn
    End Sub


#End Region


    ''' <summary>
    ''' Runs per loaded metadata object and renames its fields for display. An exception, for
    ''' example from an unfilled lookup table, stops the loop and is logged, and fields already
    ''' renamed keep their new AltName.
    ''' </summary>
    Private Sub qbMetadataLoaded(ByVal sender As _
                    ActiveDatabaseSoftware.ActiveQueryBuilder.MetadataContainer, _
                    ByVal metadataObject As _
                    ActiveDatabaseSoftware.ActiveQueryBuilder.MetadataObject)


        ' Change Fields names in the table

        Try
            Dim mdf As ActiveDatabaseSoftware.ActiveQueryBuilder.MetadataField
            Dim aRows() As DataRow
            For Each mdf In metadataObject.Fields
                aRows = Nothing
                ' Fields are matched by unquoted field name and the table's unquoted name. Only the
                ' first matching row's DISPLAYNAME is used, and fields with no row keep their
                ' AltName.
                aRows = dtACT_COLUMNS.Select("(FUNCTIONCOLUMN = '" & mdf.NameStrNotQuoted & "') AND (PROVIDER_VIEWNAME = '" & metadataObject.NameStrNotQuoted & "')")

                If aRows.Length > 0 Then
                    mdf.AltName = CStr(aRows(0)("DISPLAYNAME"))
                End If
            Next
        Catch ex As Exception
            LogError.Write(ex, "qbMetadataLoaded")
        End Try
    End Sub

    Private Sub queryBuilder1_DatasourceFieldAdded(ByVal sender As _
        ActiveDatabaseSoftware.ActiveQueryBuilder.QueryBuilder, ByVal unionSubQuery As _
        ActiveDatabaseSoftware.ActiveQueryBuilder.UnionSubQuery, ByVal datasource As _
        ActiveDatabaseSoftware.ActiveQueryBuilder.DataSource, ByVal field As _
        ActiveDatabaseSoftware.ActiveQueryBuilder.MetadataField, ByVal criteriaItem As _
        ActiveDatabaseSoftware.ActiveQueryBuilder.CriteriaItem)

        Try
        Catch ex As Exception
            LogError.Write(ex, "queryBuilder1_DatasourceFieldAdding")
        End Try
    End Sub

    Private Sub queryBuilder1_DatasourceFieldAdding(ByVal sender As _
        ActiveDatabaseSoftware.ActiveQueryBuilder.QueryBuilder, ByVal unionSubQuery As _
        ActiveDatabaseSoftware.ActiveQueryBuilder.UnionSubQuery, ByVal datasource As _
        ActiveDatabaseSoftware.ActiveQueryBuilder.DataSource, ByVal field As _
        ActiveDatabaseSoftware.ActiveQueryBuilder.MetadataField, ByRef abort As Boolean)


        Try
        Catch ex As Exception
            LogError.Write(ex, "queryBuilder1_DatasourceFieldAdding")
        End Try
    End Sub

    Private Sub queryBuilder1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ' Names the builder's selected tab after the report, using JustFileNameNoExt on
            ' ReportPath. It needs Report to be set, otherwise the error is logged and the tab
            ' keeps its text.
            QueryBuilder1.Tabs.SelectedTab.Text = Utilities.Computer.JustFileNameNoExt(Me.Report.ReportPath)
        Catch ex As Exception
            LogError.Write(ex, "queryBuilder1_Load")
        End Try
    End Sub

End Class
