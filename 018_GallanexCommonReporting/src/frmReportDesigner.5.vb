' Handles the designer's ribbon commands for the query and table pages. These run the built SQL
' into the results grid, export those results to XML or Excel, save the report to its own path or
' a new one, turn a single-table dataset into a query, and show query statistics and settings. The
' handlers share form state: Report, QueryBuilder1, HostFramework, the dtACT_COLUMNS lookup table
' and the GridEXResultsQuery grid. Running a query fills GridEXResultsQuery, which the export
' buttons then read. Most failures go to LogError.Write, but query-run errors are shown to the
' user in a message box.
Imports Janus.Windows.GridEX.EditControls
Imports Act.Framework
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Reporting.Gallanex.ReportDesigner
Imports System.Xml
Imports System.IO
Imports System.Linq
Imports DevExpress.Data.PivotGrid
Imports DevExpress.XtraPrinting.Native
Imports DevExpress.XtraExport
Imports DevExpress.XtraReports.UI
Imports DevExpress.XtraReports.Parameters
Imports Microsoft.Win32
Imports System.Data.OleDb
Imports ActiveDatabaseSoftware
Imports ActiveDatabaseSoftware.ActiveQueryBuilder

Partial Class frmReportDesigner
    Inherits System.Windows.Forms.Form

#Region "HTML"
    Private Sub mnu_HTMLClose_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs)
        ' Closing the HTML view only switches the ribbon back to the column page; nothing is saved
        ' or discarded.
        Me.XrDesignRibbonController1.RibbonControl.SelectedPage = Me.RibbonPageColumn
    End Sub
#End Region

#Region "Print Preview"
    Private Sub mnu_ClosePrintPreview_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs)
        ' Same as the HTML close: leaving print preview just reselects the column page.
        Me.XrDesignRibbonController1.RibbonControl.SelectedPage = Me.RibbonPageColumn
    End Sub
#End Region

#Region "Query"
    ''' <summary>
    ''' Writes the grid's bound data, not its displayed rows, so sorting, filtering or hidden
    ''' columns in the grid do not affect the XML file.
    ''' </summary>
    Private Sub ExportToXML(mGridEX As Janus.Windows.GridEX.GridEX)
        Try
            ' Large results are confirmed first, with No as the default button. For example, 1500
            ' rows shows as "1,500" through the "n0" format (the separator depends on culture),
            ' and answering No leaves without writing anything.
            If mGridEX.RowCount > 1000 Then
                If MessageBox.Show("Do you want to export " & mGridEX.RowCount.ToString("n0") & " records?" & vbCr & vbCr & "This may take a minute or two to export.", "Impact Report Designer", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = vbNo Then Exit Sub
            End If

            ' An empty grid, for instance before any query has run, stops here with a hint instead
            ' of opening the save dialog.
            If mGridEX.RowCount = 0 Then
                MessageBox.Show("No records to export. Please click on the 'Run' button first", "Impact Report Designer", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If

            Dim dialog As New SaveFileDialog
            dialog.Filter = "XML (*.xml)|*.xml"
            ' The dialog starts in the user's documents folder. RestoreDirectory puts the
            ' process's current directory back after the dialog closes.
            dialog.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.Personal)
            dialog.FilterIndex = 1
            dialog.RestoreDirectory = True

            If dialog.ShowDialog() = Windows.Forms.DialogResult.OK Then

                ' Only a DataSet or DataTable source is written. With any other source type
                ' neither branch runs and no file is created by this method.
                If TypeOf mGridEX.DataSource Is DataSet Then
                    CType(mGridEX.DataSource, DataSet).WriteXml(dialog.FileName)
                End If
                If TypeOf mGridEX.DataSource Is DataTable Then
                    CType(mGridEX.DataSource, DataTable).WriteXml(dialog.FileName)
                End If

                ' The open prompt appears only when a file exists at the chosen path.
                ' Process.Start with a file name hands it to the shell, which opens it in the
                ' associated application.
                If IO.File.Exists(dialog.FileName) Then
                    If MessageBox.Show("Open the file now?                         ", "Impact Report Designer", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                        System.Diagnostics.Process.Start(dialog.FileName)
                    End If
                End If
            Else
                Exit Sub
            End If

        Catch ex As Exception
            LogError.Write(ex, "ExportToExcel")
        End Try
    End Sub

    ''' <summary>
    ''' Exports through the grid's own exporter, so the file follows the grid's columns, formats and
    ''' child tables rather than the raw bound data.
    ''' </summary>
    Private Sub ExportToExcel(mGridEX As Janus.Windows.GridEX.GridEX)
        Try
            ' Uses the same 1000-row confirmation and empty-grid check as the XML export.
            If mGridEX.RowCount > 1000 Then
                If MessageBox.Show("Do you want to export " & mGridEX.RowCount.ToString("n0") & " records?" & vbCr & vbCr & "This may take a minute or two to export.", "Impact Report Designer", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = vbNo Then Exit Sub
            End If

            If mGridEX.RowCount = 0 Then
                MessageBox.Show("No records to export. Please click on the 'Run' button first", "Impact Report Designer", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If

            Dim dialog As New SaveFileDialog
            dialog.Filter = "Excel (*.xls)|*.xls"

            dialog.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.Personal)
            dialog.FilterIndex = 1
            dialog.RestoreDirectory = True

            If dialog.ShowDialog() = Windows.Forms.DialogResult.OK Then

                Dim exp As New Janus.Windows.GridEX.Export.GridEXExporter
                exp.GridEX = mGridEX
                ' AllRows together with IncludeCollapsedRows and IncludeChildTables writes every
                ' root and child row, whether or not it is currently expanded or visible in the
                ' grid.
                exp.ExportMode = Janus.Windows.GridEX.ExportMode.AllRows
                exp.IncludeChildTables = True
                exp.IncludeCollapsedRows = True
                ' The Excel processing instruction marks the written XML so that it opens as a
                ' spreadsheet even though the extension is .xls.
                exp.IncludeExcelProcessingInstruction = True
                exp.IncludeFormatStyle = True
                exp.IncludeHeaders = True

                ' FileMode.Create overwrites an existing file at the chosen path.
                Dim fs As FileStream = New FileStream(dialog.FileName, FileMode.Create, FileAccess.ReadWrite, FileShare.ReadWrite)
                Try
                    exp.Export(fs)
                Finally
                    ' Closing in Finally releases the file handle even if Export throws, so the
                    ' existence check and the shell open below do not find the file still locked
                    ' by this stream.
                    fs.Close()
                End Try

                If IO.File.Exists(dialog.FileName) Then
                    If MessageBox.Show("Open the file now?                         ", "Impact Report Designer", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                        System.Diagnostics.Process.Start(dialog.FileName)
                    End If
                End If
            Else
                Exit Sub
            End If

        Catch ex As Exception
            LogError.Write(ex, "uiBtnExport_Click")
        End Try
    End Sub

    Private Sub uiBtnCloseXMLQuery_Click(sender As System.Object, e As System.EventArgs) Handles uiBtnCloseXMLQuery.Click
        ' Collapsing Panel2 hides the results grid; running a query expands it again.
        Me.SplitContainerBottom.Panel2Collapsed = True
    End Sub

    Private Sub uiBtnExportXMLQuery_Click(sender As System.Object, e As System.EventArgs) Handles uiBtnExportXMLQuery.Click
        Call ExportToXML(Me.GridEXResultsQuery)
    End Sub

    Private Sub uiBtnExportExcelQuery_Click(sender As System.Object, e As System.EventArgs) Handles uiBtnExportExcelQuery.Click
        Call ExportToExcel(Me.GridEXResultsQuery)
    End Sub

    ''' <summary>
    ''' One handler serves the Save As button on all four ribbon pages. It writes the layout to the
    ''' new path, then reloads that file as a fresh report in the MDI controller, which becomes the
    ''' document being edited.
    ''' </summary>
    Private Sub SaveReportAS(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbSaveAsReminders.ItemClick, bbSaveAsFields.ItemClick, bbSaveAsDesign.ItemClick, bbSaveAsPreview.ItemClick
        Try
            Dim reportFile As String = Me.Report.ReportPath
            Dim tempPath = System.IO.Path.GetFullPath(System.IO.Path.GetTempPath())
            Dim reportPath = System.IO.Path.GetFullPath(reportFile)
            ' A case-insensitive prefix match on full paths tells whether the current report lives
            ' in the temp folder. For example, a report under the temp path gives True, and the
            ' dialog then proposes the workgroup's Reports folder and the report's description as
            ' the file name.
            Dim isTemp = reportPath.StartsWith(tempPath, StringComparison.OrdinalIgnoreCase)
            Dim dialog As New SaveFileDialog
            dialog.Filter = "Impact Report (*.repx)|*.repx"
            If isTemp Then
                dialog.InitialDirectory = Me.CurrentWorkGroupPath & "\Reports"
                dialog.FileName = Me.Report.Description & ".repx"
            Else
                ' A report saved anywhere else reopens the dialog in its own folder, with no file
                ' name suggested.
                dialog.InitialDirectory = System.IO.Path.GetDirectoryName(reportFile)
            End If
            dialog.Title = "Impact"

            If dialog.ShowDialog(Me) = DialogResult.OK Then

                Me.Report.ReportPath = dialog.FileName
                Me.Report.DisplayName = System.IO.Path.GetFileNameWithoutExtension(dialog.FileName)
                ' For "Sales Summary.repx", DisplayName becomes "Sales Summary" and Name becomes
                ' "SALES SUMMARY.REPX", extension included.
                Me.Report.Name = System.IO.Path.GetFileName(dialog.FileName).ToUpper
                Me.Report.SaveLayout(dialog.FileName, True)

                ' Database and connection string are copied before reloading, because the new
                ' report object built from the file gets them only through the assignments below.
                Dim CurrentDatabase As String = Me.Report.CurrentDatabase
                Dim CurrentConnectionString As String = Me.Report.CurrentConnectionString


                If Not Me.DesignPanel Is Nothing Then
                    ' The panel is marked saved before SaveFileAs runs.
                    Me.DesignPanel.ReportState = DevExpress.XtraReports.UserDesigner.ReportState.Saved
                    Me.DesignPanel.ExecCommand(DevExpress.XtraReports.UserDesigner.ReportCommand.SaveFileAs)
                End If

                Dim newReport As New XtraReportACT
                ' Loading the file just written, rather than reusing Me.Report, means the opened
                ' designer shows exactly what was saved to the new path.
                newReport.LoadLayout(dialog.FileName)
                newReport.ReportPath = dialog.FileName

                newReport.DisplayName = System.IO.Path.GetFileNameWithoutExtension(dialog.FileName)
                newReport.Name = System.IO.Path.GetFileName(dialog.FileName).ToUpper

                newReport.CurrentDatabase = CurrentDatabase
                newReport.CurrentConnectionString = CurrentConnectionString

                Me.XrDesignMdiController1.OpenReport(newReport)

                ' RepxFileName now follows the new file, so later plain saves target it.
                Me.RepxFileName = dialog.FileName

                Me.DesignPanel.ReportState = DevExpress.XtraReports.UserDesigner.ReportState.Saved

            End If

        Catch ex As Exception
            LogError.Write(ex, "SaveReportAS")
        End Try
    End Sub

    ''' <summary>
    ''' Serves the Save button on all four pages. UpdateReport runs first so the report holds the
    ''' current editor state before anything is written.
    ''' </summary>
    Private Sub SaveReport(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbSaveDesign.ItemClick, bbSaveFields.ItemClick, bbSaveReminders.ItemClick, bbSavePreview.ItemClick
        Call Me.UpdateReport()

        Try
            ' With no report and no host framework, only the query is saved. With no report but a
            ' host framework present, nothing is saved.
            If Me.Report Is Nothing Then
                If HostFramework Is Nothing Then
                    SaveQuery()
                Else
                End If
            Else

                ' This calls the parameterless SaveReport overload, not this two-argument handler,
                ' so there is no recursion.
                Call Me.SaveReport()
            End If

        Catch ex As Exception
            LogError.Write(ex, "SaveReport")
        End Try
    End Sub

    Private Sub mnu_saveTables_itemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnu_saveTables.ItemClick
        'Save Report
        Call Me.UpdateReport()
        ' UpdateReport must come before SaveReport, as in the other save handler, or the last
        ' edits would not be written.
        Call Me.SaveReport()
    End Sub

    Private Sub mnu_QueryUndo_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs)
        Try
            ' Undo defaults to No. On Yes, the builder's layout and SQL are restored from the
            ' values stored on the report, and the SQL editor is reloaded from the plain-text
            ' builder.
            If MessageBox.Show("Undo all changes to the query?", My.Application.Info.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                If Not Me.Report Is Nothing Then
                    ' The layout is set before the SQL so the builder's diagram and its SQL text
                    ' are restored from the same saved report.
                    Me.QueryBuilder1.LayoutSQL = Me.Report.QueryLayout
                    Me.QueryBuilder1.SQL = Me.Report.QueryString
                    LoadSQLStringIntoSyntaxEditor(Me.plainTextSQLBuilder1.SQL)

                End If

            End If
        Catch ex As Exception
            LogError.Write(ex, "mnu_QueryUndo_ItemClick")
        End Try
    End Sub

    Private Sub mnu_TablesUndo_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnu_TablesUndo.ItemClick
        Try
            If MessageBox.Show("Undo all changes to the table layouts?", My.Application.Info.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
            End If

        Catch ex As Exception
            LogError.Write(ex, "mnu_TablesUndo_ItemClick")
        End Try
    End Sub

    ''' <summary>
    ''' The grid is rebuilt only when UpdateQueryUI returns True. Either way, the builder's SQL is
    ''' then stored back on the report.
    ''' </summary>
    Private Sub mnu_QueryRun_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles Mnu_RunQuery.ItemClick
        Try
            Dim QueryBuilderChanged As Boolean = Me.UpdateQueryUI()

            If QueryBuilderChanged Then
                GridEXResultsQuery.DataSource = Nothing
                ' Clearing the source and retrieving structure empties the grid. DoEvents
                ' processes pending messages so the empty grid repaints, then the thread waits one
                ' second before the query starts.
                GridEXResultsQuery.RetrieveStructure()

                Application.DoEvents()
                System.Threading.Thread.Sleep(1000)

                System.Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor

                Me.SplitContainerBottom.Panel2Collapsed = False

                ' When QuickBooksMode is set, no data is loaded here and the grid keeps the empty
                ' source assigned above.
                If QuickBooksMode = True Then
                Else
                    ' The connection string is taken from the report if there is one, otherwise
                    ' from the host framework, otherwise from the form's own
                    ' CurrentConnectionString.
                    If Not Me.Report Is Nothing Then
                        GridEXResultsQuery.DataSource = Data.GetDataTable(Me.Report.CurrentConnectionString, Me.QueryBuilder1.SQL, "ACTData")

                    ElseIf Not Me.HostFramework Is Nothing Then
                        GridEXResultsQuery.DataSource = Data.GetDataTable(Me.HostFramework.CurrentConnectionString, Me.QueryBuilder1.SQL, "ACTData")
                    Else
                        GridEXResultsQuery.DataSource = Data.GetDataTable(CurrentConnectionString, Me.QueryBuilder1.SQL, "ACTData")
                    End If
                End If


                ' Setting RootTable to Nothing before RetrieveStructure makes the grid rebuild its
                ' columns from the new source instead of keeping the old layout.
                GridEXResultsQuery.RootTable = Nothing
                GridEXResultsQuery.RetrieveStructure()

                For Each col As Janus.Windows.GridEX.GridEXColumn In GridEXResultsQuery.RootTable.Columns

                    'Reset Image column size
                    If col.ColumnType = Janus.Windows.GridEX.ColumnType.Image Then
                        ' Image columns are shown as 18 by 18 thumbnails so rows stay at normal
                        ' height.
                        col.BoundImageSize = New Size(18, 18)

                    End If

                    If col.DataTypeCode = TypeCode.DateTime Then
                        ' The "G" format shows date columns as general date with long time, so
                        ' times are not dropped.
                        col.FormatString = "G"
                    End If

                Next

                ' Second, setup the columns in the child tables.
                If Me.GridEXResultsQuery.RootTable.ChildTables.Count Then

                    For Each col As Janus.Windows.GridEX.GridEXColumn In GridEXResultsQuery.RootTable.ChildTables(0).Columns
                        If (col.ColumnType = Janus.Windows.GridEX.ColumnType.Image) Then
                            col.BoundImageSize = New Size(18, 18)

                        End If

                    Next
                End If

                If QuickBooksMode = True Then
                Else
                    ' For each table in the builder's metadata, every grid column is matched
                    ' against dtACT_COLUMNS rows for that table. A match on the caption or on the
                    ' data member resets the caption to the data member.
                    For i As Integer = 0 To Me.QueryBuilder1.MetadataContainer.Count - 1
                        Dim mdo As MetadataObject = Me.QueryBuilder1.MetadataContainer(i)

                        If TypeOf mdo Is MetadataTable Then

                            For Each col As Janus.Windows.GridEX.GridEXColumn In GridEXResultsQuery.RootTable.Columns

                                ' Single quotes are doubled before being placed in the Select
                                ' filter. For example, O'Neil becomes O''Neil, so the quote does
                                ' not end the filter's string literal.
                                Dim rows_FunctionColumn() As DataRow = Nothing
                                rows_FunctionColumn = dtACT_COLUMNS.Select("(FUNCTIONCOLUMN = '" & Replace(col.Caption, "'", "''") & "') AND (PROVIDER_VIEWNAME = '" & Replace(mdo.NameStrNotQuoted, "'", "''") & "')")

                                ' If no row matches the caption, the lookup is tried again with
                                ' the column's data member.
                                If rows_FunctionColumn.Length = 0 Then rows_FunctionColumn = dtACT_COLUMNS.Select("(FUNCTIONCOLUMN = '" & Replace(col.DataMember, "'", "''") & "') AND (PROVIDER_VIEWNAME = '" & Replace(mdo.NameStrNotQuoted, "'", "''") & "')")

                                If rows_FunctionColumn.Length > 0 Then

                                    col.Caption = col.DataMember
                                End If
                            Next

                        Else

                        End If
                    Next
                End If

                GridEXResultsQuery.ColumnAutoResize = False
                ' AutoSizeColumns needs ColumnAutoResize off; with it on, the grid would stretch
                ' the columns to fill its width.
                GridEXResultsQuery.AutoSizeColumns()

                For Each col As Janus.Windows.GridEX.GridEXColumn In GridEXResultsQuery.RootTable.Columns

                    ' Auto-sized widths are capped at 150 pixels. For example, a 240-pixel column
                    ' becomes 150, while a 120-pixel one keeps its width.
                    If col.Width > 150 Then
                        col.Width = 150
                    End If

                Next

            End If

            If Not Me.Report Is Nothing Then
                Me.Report.QueryString = Me.QueryBuilder1.SQL
            ElseIf Not HostFramework Is Nothing Then
            End If

        Catch ex As OleDbException
            ' The missing-procedure case is recognised by an exact match on the message text. Any
            ' other wording, for example a localised message, falls through to the plain error
            ' box.
            If ex.Message = "Could not find stored procedure 'dbo.PRC_CLR_GET_ACTIVITIES'." Then
                If MessageBox.Show("The procedure PRC_CLR_GET_ACTIVITIES is missing in your database." & vbNewLine & vbNewLine & "Do you want to fix this now?", "Query Builder", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                    ' The repair is passed HostFramework whether or not a report is open.
                    Activities.FIX_PRC_CLR_GET_ACTIVITIES(HostFramework)
                End If

            Else
                MessageBox.Show(ex.Message, "Query Builder", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Query Builder", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    Private Sub mnu_QueryProperties_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnu_PropertiesQuery.ItemClick
        Try
            ' Opens the property editor for the union subquery that is active within the builder's
            ' active subquery.
            Me.QueryBuilder1.ActiveSubQuery.ActiveUnionSubquery.EditProps()

        Catch ex As Exception
            LogError.Write(ex, "mnu_Property_ItemClick")
        End Try
    End Sub

    Private Sub mnu_ConvertTablesToQuery_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnu_ConvertTablesToQuery.ItemClick
        Try
            Dim tableReportSQL As String
            Dim tableReportName As String

            ' A dataset with more than one table cannot become a single query, so it is refused
            ' with a message.
            If Data.ReportDataSetTableCount(Me.Report.ReportDataSet) > 1 Then
                MessageBox.Show("Can not convert this dataset because it has more then one table.", "Impact Report Designer", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Else

                ' The same dataset is read twice with different selectors: once for the SQL text
                ' and once for the table name.
                tableReportSQL = Data.ReportDataSetToQuery(Me.Report.ReportDataSet, "QueryString")
                tableReportName = Data.ReportDataSetToQuery(Me.Report.ReportDataSet, "QueryTableName")

                ' An empty SQL result leaves the report unchanged and shows no message.
                If tableReportSQL <> String.Empty Then
                    Me.Report.QueryString = tableReportSQL
                    ' The table name is stored wrapped in single quotes.
                    Me.Report.QueryTableName = "'" & tableReportName & "'"
                    ' Clearing ReportDataSet makes the report depend on the new query rather than
                    ' the table dataset.
                    Me.Report.ReportDataSet = String.Empty

                    LoadSQLStringIntoSyntaxEditor(Me.Report.QueryString)


                    ' The page-changing handler is detached while OpenReport runs, so page changes
                    ' made during the reopen do not trigger it. It is attached again right after.
                    RemoveHandler RibbonControl.SelectedPageChanging, AddressOf Me.RibbonControl_SelectedPageChanging


                    OpenReport(Me.Report, QuickBooksMode)

                    AddHandler RibbonControl.SelectedPageChanging, AddressOf Me.RibbonControl_SelectedPageChanging

                    Me.XrDesignRibbonController1.RibbonControl.SelectedPage = Me.RibbonPageQuery

                    MessageBox.Show("Please close then re-open the report to apply changes.", "Impact Report Designer", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)


                End If

            End If

        Catch ex As Exception
            LogError.Write(ex, "mnu_PropertiesTables_ItemClick")
        End Try
    End Sub

    Private Sub mnu_AddTableQuery_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnu_AddTableQuery.ItemClick
        Try
            ' This and the table-page handler below open the same add-object form of the query
            ' builder.
            Me.QueryBuilder1.ShowAddObjectForm()

        Catch ex As Exception
            LogError.Write(ex, "mnu_TableAdd_ItemClick")
        End Try
    End Sub

    Private Sub mnu_AddTableTables_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnu_AddTableTables.ItemClick
        Try
            Me.QueryBuilder1.ShowAddObjectForm()

        Catch ex As Exception
            LogError.Write(ex, "mnu_AddTableTables_ItemClick")
        End Try
    End Sub

    Private Sub mnu_MapQuery_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnu_MapQuery.ItemClick
        ' Each click toggles the query structure tree between shown and hidden.
        Me.QueryBuilder1.QueryStructureTreeOptions.TreeVisible = Not Me.QueryBuilder1.QueryStructureTreeOptions.TreeVisible
    End Sub

    Private Sub mnu_StatsQuery_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnu_StatsQuery.ItemClick
        Try

            ' Builds a plain-text report with three sections: used objects, used columns and
            ' output expressions. Each section is headed by its count and lists one qualified name
            ' or expression per line.
            Dim strStats As String = ""
            Dim Stats As ActiveQueryBuilder.QueryStatistics = Me.QueryBuilder1.QueryStatistics

            strStats = "Used Objects (" & Stats.UsedDatabaseObjects.Count.ToString() & "): " & vbCrLf

            For i As Integer = 0 To Stats.UsedDatabaseObjects.Count - 1
                strStats = strStats & vbCrLf & Stats.UsedDatabaseObjects.Item(i).FullName.QualifiedName
            Next

            strStats = strStats & vbCrLf & vbCrLf & "Used Columns (" & Stats.UsedDatabaseObjectColumns.Count.ToString() & "): " & vbCrLf

            For i As Integer = 0 To Stats.UsedDatabaseObjectColumns.Count - 1
                strStats = strStats & vbCrLf & Stats.UsedDatabaseObjectColumns.Item(i).FullName.QualifiedName
            Next

            strStats = strStats & vbCrLf & vbCrLf & "Output Expressions (" & Stats.OutputColumns.Count.ToString() & "): " & vbCrLf

            For i As Integer = 0 To Stats.OutputColumns.Count - 1

                ' An output column with an alias is listed as "expression As alias"; one without
                ' an alias shows just the expression.
                If Stats.OutputColumns(i).ExpressionAlias <> String.Empty Then
                    strStats = strStats & vbCrLf & Stats.OutputColumns(i).Expression & " As " & Stats.OutputColumns(i).ExpressionAlias
                Else
                    strStats = strStats & vbCrLf & Stats.OutputColumns(i).Expression
                End If
            Next

            Dim dlg As New frmQueryStats(strStats)
            dlg.ShowDialog()

        Catch ex As Exception
            LogError.Write(ex, "mnu_StatsQuery_ItemClick")
        End Try
    End Sub

    Private Sub mnu_DataDictionaryQuery_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnu_DataDictionaryQuery.ItemClick
        ' Opens the metadata container editor on the builder's own container and filter, so edits
        ' there change what the builder offers.
        QueryBuilder.EditMetadataContainer(Me.QueryBuilder1.MetadataContainer, False, Me.QueryBuilder1.MetadataFilter)
    End Sub

    Private Sub mnu_SettingsQuery_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnu_SettingsQuery.ItemClick
        Try
            ' Opens the builder's properties form on the syntax settings, with the plain-text SQL
            ' builder passed along with it.
            Me.QueryBuilder1.ShowQueryBuilderPropertiesForm("Query Settings", ActiveQueryBuilder.QueryBuilderProperties.Syntax, Me.plainTextSQLBuilder1)
        Catch ex As Exception
            LogError.Write(ex, "mnu_SettingsQuery_ItemClick")
        End Try
    End Sub

    Private Sub mnu_CloseQueryBuilder_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs)
        Try
            Me.Close()

        Catch ex As Exception
            LogError.Write(ex, "mnu_CloseQueryBuilder_ItemClick")
        End Try
    End Sub

    Private Sub mnu_CloseQuery_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs)
        Try
            ' With no report, the form closes with DialogResult OK, so a caller that opened it
            ' with ShowDialog sees OK. With a report open, it only returns to the column page.
            If Me.Report Is Nothing Then
                Me.DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
            Else
                Me.XrDesignRibbonController1.RibbonControl.SelectedPage = Me.RibbonPageColumn

            End If
        Catch ex As Exception
            LogError.Write(ex, "mnu_CloseQuery_ItemClick")
        End Try
    End Sub

    Private Sub mnu_CloseTable_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnu_CloseTable.ItemClick
        Me.XrDesignRibbonController1.RibbonControl.SelectedPage = Me.RibbonPageColumn
    End Sub

    Private Sub qbMetadataLoaded(sender As ActiveQueryBuilder.MetadataContainer, metadataObject As ActiveQueryBuilder.MetadataObject)
        Try
            ' Each field is handled independently; a field with no lookup row keeps its existing
            ' AltName.
            For Each field As ActiveQueryBuilder.MetadataField In metadataObject.Fields

                'Get the Column Caption smart name (short description) of the field
                Dim rows_FunctionColumn() As DataRow = Nothing
                ' Looks up a short display name for each field by its unquoted name and the
                ' object's unquoted name. The first matching row supplies the AltName, and fields with
                ' no match keep their own name.
                rows_FunctionColumn = dtACT_COLUMNS.Select("(FUNCTIONCOLUMN = '" & Replace(field.NameStrNotQuoted, "'", "''") & "') AND (PROVIDER_VIEWNAME = '" & Replace(metadataObject.NameStrNotQuoted, "'", "''") & "')")

                If rows_FunctionColumn.Length > 0 Then
                    field.AltName = rows_FunctionColumn(0).Item("DISPLAYNAME")
                End If
            Next

        Catch exs As Exception
            ' An exception ends the loop, but fields relabelled before the failure keep their new
            ' AltName.
            LogError.Write(exs, "qbMetadataLoaded")
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Build Query: the query builder opens on the report's query; what is built there replaces
    ''' the query and its layout, and shows in the SQL pane.
    ''' </summary>
    Private Sub btnQueryBuidler_Click(sender As Object, e As EventArgs) Handles btnQueryBuidler.Click
        Try
            ' The dialog gets the report's connection string and the builder's current SQL and
            ' layout. If Report is Nothing, this line throws and the error is logged.
            Dim frm As New frmQueryBuilder(Report.CurrentConnectionString, QueryBuilder1.SQL, QueryBuilder1.LayoutSQL.ToString)
            If frm.ShowDialog(Me) = DialogResult.OK Then
                ' Only on OK are both the builder's SQL and the syntax editor text set to the
                ' returned query; on Cancel both stay as they were.
                QueryBuilder1.SQL = frm.SQLQueryString
                SyntaxEditorControl1.Text = frm.SQLQueryString
            End If
        Catch ex As Exception
            LogError.Write(ex, "btnQueryBuidler_Click")
        End Try
    End Sub
End Class
