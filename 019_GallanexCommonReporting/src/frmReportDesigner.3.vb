' Handles the query-builder side of the report designer: exporting result grids to XML or Excel,
' the ribbon menu handlers for the query and table pages, and two query-builder events that
' relabel columns and track which fields each report table uses. Running a query fills
' GridEXResultsQuery from whichever connection is available, in this order: the open Report, then
' HostFramework, then the form's own connection string. Captions are then matched against
' dtACT_COLUMNS, the same lookup table qbMetadataLoaded uses for display names. Me.Report being
' Nothing or not decides most branches: with no report, the form acts as a standalone query editor
' that closes with DialogResult.OK.
Imports ActiveDatabaseSoftware.ActiveQueryBuilder
Imports System.IO

Imports Gallanex.Common.Utilities


Partial Public Class frmReportDesigner
    Inherits DevExpress.XtraBars.Ribbon.RibbonForm

    Friend WithEvents XrDesignRibbonController1 As DevExpress.XtraReports.UserDesigner.XRDesignRibbonController
    Friend WithEvents RibbonControl As DevExpress.XtraBars.Ribbon.RibbonControl
    Friend WithEvents RibbonPageColumn As DevExpress.XtraReports.UserDesigner.XRDesignRibbonPage
    Friend WithEvents SplitContainerBottom As System.Windows.Forms.SplitContainer
    Friend WithEvents GridEXResultsQuery As Janus.Windows.GridEX.GridEX
    ''' <summary>
    ''' Formats SQL as plain text; its SQL output is what the undo handler loads into the syntax
    ''' editor, and it is the builder whose output settings the Query Settings form edits.
    ''' </summary>
    Private WithEvents plainTextSQLBuilder1 As ActiveDatabaseSoftware.ActiveQueryBuilder.PlainTextSQLBuilder

#Region "FIELDS"

#End Region


#Region "Query Builder Methods"

    ''' <summary>
    ''' Writes the grid's bound data, not its displayed rows, so hidden columns, sorting and
    ''' grouping have no effect on the XML.
    ''' </summary>
    Private Sub ExportToXML(ByVal mGridEX As Janus.Windows.GridEX.GridEX)
        Try
            ' The count prompt comes before the empty check and defaults to No (Button2), so
            ' pressing Enter on a large export cancels it.
            If mGridEX.RowCount > 1000 Then
                If MessageBox.Show("Do you want to export " & mGridEX.RowCount.ToString("n0") & " records?" & vbCr & vbCr & "This may take a minute or two to export.", "Impact Report Designer", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then Exit Sub
            End If

            If mGridEX.RowCount = 0 Then
                MessageBox.Show("No records to export. Please click on the 'Run' button first", "Impact Report Designer", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            Dim SaveFileDialog1 As New SaveFileDialog
            SaveFileDialog1.Filter = "XML (*.xml)|*.xml"
            SaveFileDialog1.InitialDirectory = System.Environment.GetFolderPath(System.Environment.SpecialFolder.MyDocuments)
            SaveFileDialog1.FilterIndex = 1
            SaveFileDialog1.RestoreDirectory = True
            If SaveFileDialog1.ShowDialog = DialogResult.OK Then
                ' Only a DataSet or DataTable source is written; any other DataSource type skips
                ' both branches and writes nothing.
                If TypeOf mGridEX.DataSource Is DataSet Then
                    CType(mGridEX.DataSource, DataSet).WriteXml(SaveFileDialog1.FileName)
                End If
                If TypeOf mGridEX.DataSource Is DataTable Then
                    CType(mGridEX.DataSource, DataTable).WriteXml(SaveFileDialog1.FileName)
                End If
                ' The open prompt depends only on a file existing at the chosen path;
                ' Process.Start opens it with the shell's default program for .xml.
                If System.IO.File.Exists(SaveFileDialog1.FileName) Then
                    If MessageBox.Show("Open the file now?                         ", "Impact Report Designer", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                        System.Diagnostics.Process.Start(SaveFileDialog1.FileName)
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
    ''' Exports through the Janus grid exporter, so unlike the XML export the output follows the
    ''' grid's layout, with headers and format styles.
    ''' </summary>
    Private Sub ExportToExcel(ByVal mGridEX As Janus.Windows.GridEX.GridEX)
        Try
            If mGridEX.RowCount > 1000 Then
                If MessageBox.Show("Do you want to export " & mGridEX.RowCount.ToString("n0") & " records?" & vbCr & vbCr & "This may take a minute or two to export.", "Impact Report Designer", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then Exit Sub
            End If

            If mGridEX.RowCount = 0 Then
                MessageBox.Show("No records to export. Please click on the 'Run' button first", "Impact Report Designer", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            Dim SaveFileDialog1 As New SaveFileDialog
            SaveFileDialog1.Filter = "Excel (*.xls)|*.xls"
            SaveFileDialog1.InitialDirectory = System.Environment.GetFolderPath(System.Environment.SpecialFolder.MyDocuments)
            SaveFileDialog1.FilterIndex = 1
            SaveFileDialog1.RestoreDirectory = True
            If SaveFileDialog1.ShowDialog = DialogResult.OK Then
                Dim exporter As New Janus.Windows.GridEX.Export.GridEXExporter()
                exporter.GridEX = mGridEX
                ' AllRows together with IncludeCollapsedRows and IncludeChildTables exports every
                ' record, including grouped or hierarchical rows that are collapsed on screen.
                exporter.ExportMode = Janus.Windows.GridEX.ExportMode.AllRows
                exporter.IncludeChildTables = True
                exporter.IncludeCollapsedRows = True
                exporter.IncludeExcelProcessingInstruction = True
                exporter.IncludeFormatStyle = True
                exporter.IncludeHeaders = True
                ' FileMode.Create overwrites an existing file of the same name without asking;
                ' SaveFileDialog's own overwrite prompt is the only warning.
                Dim stream As FileStream = New System.IO.FileStream(SaveFileDialog1.FileName, IO.FileMode.Create, IO.FileAccess.ReadWrite, IO.FileShare.ReadWrite)
                Try
                    exporter.Export(stream)
                Finally
                    ' Closing in Finally releases the file handle even if Export throws, so the
                    ' file is not left locked when Process.Start opens it just after.
                    stream.Close()
                End Try
                If System.IO.File.Exists(SaveFileDialog1.FileName) Then
                    If MessageBox.Show("Open the file now?                         ", "Impact Report Designer", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                        System.Diagnostics.Process.Start(SaveFileDialog1.FileName)
                    End If
                End If
            Else
                Exit Sub
            End If
        Catch ex As Exception
            LogError.Write(ex, "uiBtnExport_Click")
        End Try
    End Sub

#Region "Query Builder Commandbars and Menuing"

    Private Sub uiBtnCloseXMLQuery_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Collapsing Panel2 hides the results grid without clearing it; running the query again
        ' reopens the panel.
        SplitContainerBottom.Panel2Collapsed = True
    End Sub

    Private Sub uiBtnExportXMLQuery_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ExportToXML(Me.GridEXResultsQuery)
    End Sub

    Private Sub uiBtnExportExcelQuery_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ExportToExcel(Me.GridEXResultsQuery)
    End Sub

    ''' <summary>
    ''' It's important to do the data save after updating the UI.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub mnu_SaveReportQuery_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        ' UpdateReport runs outside the Try, so an exception it throws is not logged here and no
        ' save is attempted.
        UpdateReport()
        Try
            ' With no report and no HostFramework, the query alone is saved; with no report but a
            ' HostFramework, nothing is saved by this handler.
            If Me.Report Is Nothing Then
                If HostFramework Is Nothing Then
                    SaveQuery()
                Else
                End If
            Else
                SaveReport()
            End If
        Catch ex As Exception
            LogError.Write(ex, "mnu_SaveReportQuery_ItemClick")
        End Try
    End Sub

    ''' <summary>
    ''' It's important to do the data save after updating the UI.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub mnu_saveTables_itemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        UpdateReport()
        SaveReport()
    End Sub


    Private Sub mnu_QueryUndo_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        Try
            ' Button2 makes No the default, so an accidental Enter keeps the edits.
            If MessageBox.Show("Undo all changes to the query?", My.Application.Info.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                If Not Me.Report Is Nothing Then
                    ' Both the visual layout and the SQL text are reset from the values stored on
                    ' the report; nothing changes when no report is open.
                    QueryBuilder1.LayoutSQL = Me.Report.QueryLayout
                    QueryBuilder1.SQL = Me.Report.QueryString
                    ' The editor is filled from the plain-text builder's formatted SQL rather than
                    ' the raw Report.QueryString, so the text shown matches the builder's output
                    ' settings.
                    LoadSQLStringIntoSyntaxEditor(plainTextSQLBuilder1.SQL)
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "mnu_QueryUndo_ItemClick")
        End Try
    End Sub

    Private Sub mnu_TablesUndo_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        Try
            If MessageBox.Show("Undo all changes to the table layouts?", My.Application.Info.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
            End If
        Catch ex As Exception
            LogError.Write(ex, "mnu_TablesUndo_ItemClick")
        End Try
    End Sub

    Private Sub mnu_QueryRun_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        Try
            ' The grid is refilled only when UpdateQueryUI returns True; the QueryString copy
            ' after this block runs either way.
            If UpdateQueryUI() Then
                ' Clearing the source and rebuilding structure empties the grid; DoEvents lets it
                ' repaint empty, then Sleep blocks the UI thread for one full second before the
                ' query starts.
                Me.GridEXResultsQuery.DataSource = Nothing
                Me.GridEXResultsQuery.RetrieveStructure()
                Application.DoEvents()
                Threading.Thread.Sleep(1000)

                Cursor.Current = Cursors.WaitCursor
                Me.SplitContainerBottom.Panel2Collapsed = False


                ' Connection precedence: the report's connection, then HostFramework's
                ' CurrentACTOLEDB2, then the form's CurrentConnectionString. The result table is
                ' always named "ACTData".
                If Not Me.Report Is Nothing Then
                    Me.GridEXResultsQuery.DataSource = Data.GetDataTable(Me.Report.CurrentConnectionString, QueryBuilder1.SQL, "ACTData")
                Else
                    If Not HostFramework Is Nothing Then
                        With HostFramework
                            Me.GridEXResultsQuery.DataSource = Data.GetDataTable(.CurrentACTOLEDB2, QueryBuilder1.SQL, "ACTData")
                        End With
                    Else
                        Me.GridEXResultsQuery.DataSource = Data.GetDataTable(CurrentConnectionString, QueryBuilder1.SQL, "ACTData")
                    End If
                End If

                ' Nulling RootTable before RetrieveStructure makes the grid rebuild columns from
                ' the new result instead of keeping the previous query's columns.
                Me.GridEXResultsQuery.RootTable = Nothing
                Me.GridEXResultsQuery.RetrieveStructure()
                For Each col As Janus.Windows.GridEX.GridEXColumn In Me.GridEXResultsQuery.RootTable.Columns
                    If col.ColumnType = Janus.Windows.GridEX.ColumnType.Image Then
                        col.BoundImageSize = New Size(18, 18)
                    End If
                Next
                ' Only the root table and the first child table get the 18 by 18 image size;
                ' deeper or further child tables keep the grid default.
                If Not Me.GridEXResultsQuery.RootTable.ChildTables.Count = 0 Then
                    For Each col As Janus.Windows.GridEX.GridEXColumn In Me.GridEXResultsQuery.RootTable.ChildTables(0).Columns
                        If col.ColumnType = Janus.Windows.GridEX.ColumnType.Image Then
                            col.BoundImageSize = New Size(18, 18)
                        End If
                    Next
                End If

                ' For every metadata table in the query, each grid column is looked up in
                ' dtACT_COLUMNS by caption first and by DataMember as a fallback. For example, a
                ' column captioned "Cust Name" bound to "CUSTNAME" matches on the second lookup if
                ' CUSTNAME is listed for that view.
                For index As Integer = 0 To QueryBuilder1.MetadataContainer.Count - 1
                    Dim oDataObject As MetadataObject = QueryBuilder1.MetadataContainer(index)
                    If TypeOf oDataObject Is MetadataTable Then
                        For Each col As Janus.Windows.GridEX.GridEXColumn In Me.GridEXResultsQuery.RootTable.Columns
                            Dim dtMatch() As DataRow = Nothing
                            ' Apostrophes are doubled so the DataTable.Select filter still parses;
                            ' a caption O'Neil becomes 'O''Neil' in the expression.
                            dtMatch = dtACT_COLUMNS.Select("(FUNCTIONCOLUMN = '" & col.Caption.Replace("'", "''") & "') AND (PROVIDER_VIEWNAME = '" & CType(oDataObject, MetadataTable).NameStrNotQuoted.Replace("'", "''") & "')")
                            If dtMatch.Length = 0 Then
                                dtMatch = dtACT_COLUMNS.Select("(FUNCTIONCOLUMN = '" & col.DataMember.Replace("'", "''") & "') AND (PROVIDER_VIEWNAME = '" & CType(oDataObject, MetadataTable).NameStrNotQuoted.Replace("'", "''") & "')")
                            End If
                            ' A match resets the caption to the bound field name, so known columns
                            ' show their database name in the results grid.
                            If dtMatch.Length > 0 Then
                                col.Caption = col.DataMember
                            End If
                        Next
                    Else
                    End If
                Next

                ' Turning off auto resize before AutoSizeColumns lets columns take their content
                ' width, with a horizontal scroll bar when needed, instead of being squeezed to
                ' the grid width.
                Me.GridEXResultsQuery.ColumnAutoResize = False
                Me.GridEXResultsQuery.AutoSizeColumns()

            End If 'If UpdateQueryUI() Then

            ' The current SQL is stored on the report even when UpdateQueryUI returned False, so
            ' the report keeps whatever the builder holds.
            If Not Me.Report Is Nothing Then
                Me.Report.QueryString = QueryBuilder1.SQL
            Else
                If HostFramework Is Nothing Then
                Else
                End If
            End If
        Catch ex As Exception
            ' Errors from running the query are shown to the user rather than logged, since they
            ' are usually SQL or connection errors the user can correct.
            MessageBox.Show(ex.Message, "Query Builder", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub mnu_QueryProperties_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        Try
            ' Opens the property editor for the union subquery currently selected in the builder,
            ' not for the whole query.
            QueryBuilder1.ActiveSubQuery.ActiveUnionSubquery.EditProps()
        Catch ex As Exception
            LogError.Write(ex, "mnu_Property_ItemClick")
        End Try
    End Sub

    Private Sub mnu_ConvertTablesToQuery_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        Try
            ' Only a report data set with at most one table can become a single SQL query; more
            ' tables are refused and nothing is changed.
            If Data.ReportDataSetTableCount(Me.Report.ReportDataSet) > 1 Then
                MessageBox.Show("Can not convert this dataset because it has more then one table.", "Impact Report Designer", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                'Make sure it gets converted to what we now need
                Dim strSQL As String = Data.ReportDataSetToQuery(Me.Report.ReportDataSet, "QueryString")
                ' The same helper returns either the SQL or the table name, picked by the second
                ' argument.
                Dim strTables As String = Data.ReportDataSetToQuery(Me.Report.ReportDataSet, "QueryTableName")
                ' An empty SQL result leaves the report untouched, so a failed conversion does not
                ' clear its data set.
                If Not strSQL = String.Empty Then
                    Me.Report.QueryString = strSQL
                    Me.Report.QueryTableName = "'" & strTables & "'"
                    ' Emptying ReportDataSet moves the report onto the query path; after this,
                    ' queryBuilder1_DatasourceFieldAdding skips its table-tracking branch for this
                    ' report.
                    Me.Report.ReportDataSet = String.Empty
                    LoadSQLStringIntoSyntaxEditor(Me.Report.QueryString)
                    ' The page-changing handler is detached while the report reloads so it does
                    ' not react to page switches made by OpenReport, then reattached before the
                    ' query page is selected.
                    RemoveHandler RibbonControl.SelectedPageChanging, AddressOf Me.RibbonControl_SelectedPageChanging
                    Me.OpenReport(Me.Report)
                    AddHandler RibbonControl.SelectedPageChanging, AddressOf Me.RibbonControl_SelectedPageChanging
                    XrDesignRibbonController1.RibbonControl.SelectedPage = RibbonPageQuery
                End If
            End If


        Catch ex As Exception
            LogError.Write(ex, "mnu_PropertiesTables_ItemClick")
        End Try
    End Sub

    Private Sub mnu_AddTableQuery_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        Try
            ' Uses the same add-object dialog as the table page handler; both insert into
            ' QueryBuilder1.
            QueryBuilder1.ShowAddObjectForm()
        Catch ex As Exception
            LogError.Write(ex, "mnu_TableAdd_ItemClick")
        End Try
    End Sub

    Private Sub mnu_AddTableTables_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        Try
            QueryBuilder1.ShowAddObjectForm()
        Catch ex As Exception
            LogError.Write(ex, "mnu_AddTableTables_ItemClick")
        End Try
    End Sub

    Private Sub mnu_MapQuery_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        ' Toggles the builder's query-structure tree pane on and off.
        QueryBuilder1.QueryStructureTreeOptions.TreeVisible = Not QueryBuilder1.QueryStructureTreeOptions.TreeVisible
    End Sub

    ''' <summary>
    ''' Builds a plain-text report with three sections: used objects, used columns and output
    ''' expressions, each headed by its count and listing one qualified name per line.
    ''' </summary>
    Private Sub mnu_StatsQuery_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        Try
            Dim StrStatsText As String = ""

            With QueryBuilder1.QueryStatistics
                StrStatsText = "Used Objects (" & .UsedDatabaseObjects.Count.ToString & "): " & vbNewLine
                For iIndex As Integer = 0 To .UsedDatabaseObjects.Count - 1
                    StrStatsText = StrStatsText & vbNewLine & .UsedDatabaseObjects(iIndex).FullName.QualifiedName
                Next

                StrStatsText = StrStatsText & vbNewLine & vbNewLine & "Used Columns (" & .UsedDatabaseObjectColumns.Count.ToString & "): " & vbNewLine
                For iIndex As Integer = 0 To .UsedDatabaseObjectColumns.Count - 1
                    StrStatsText = StrStatsText & vbNewLine & .UsedDatabaseObjectColumns(iIndex).FullName.QualifiedName
                Next

                StrStatsText = StrStatsText & vbNewLine & vbNewLine & "Output Expressions (" & .OutputColumns.Count.ToString & "): " & vbNewLine
                For iIndex As Integer = 0 To .OutputColumns.Count - 1
                    ' Aliased outputs are shown as "expression As alias", for example "Price * Qty
                    ' As Total"; unaliased ones show only the expression.
                    If Not .OutputColumns(iIndex).ExpressionAlias = String.Empty Then
                        StrStatsText = StrStatsText & vbNewLine & .OutputColumns(iIndex).Expression & " As " & .OutputColumns(iIndex).ExpressionAlias
                    Else
                        StrStatsText = StrStatsText & vbNewLine & .OutputColumns(iIndex).Expression
                    End If
                Next
            End With

            ' The text is built completely before the dialog opens, and the dialog is shown
            ' modally.
            With New frmQueryStats(StrStatsText)
                .ShowDialog()
            End With
        Catch ex As Exception
            LogError.Write(ex, "mnu_StatsQuery_ItemClick")
        End Try
    End Sub

    Private Sub mnu_DataDictionaryQuery_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        ' Opens the metadata container editor with the builder's current metadata filter; it has
        ' no Try, so an exception here is not logged by this handler.
        ActiveDatabaseSoftware.ActiveQueryBuilder.QueryBuilder.EditMetadataContainer(QueryBuilder1.MetadataContainer, False, QueryBuilder1.MetadataFilter)
    End Sub

    Private Sub mnu_SettingsQuery_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        Try
            QueryBuilder1.ShowQueryBuilderPropertiesForm("Query Settings", QueryBuilderProperties.pOutput, plainTextSQLBuilder1)
        Catch ex As Exception
            LogError.Write(ex, "mnu_SettingsQuery_ItemClick")
        End Try
    End Sub

    Private Sub mnu_CloseQueryBuilder_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        Try
            Me.Close()
        Catch ex As Exception
            LogError.Write(ex, "mnu_CloseQueryBuilder_ItemClick")
        End Try
    End Sub

    Private Sub mnu_CloseQuery_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        Try
            ' Without a report the form is being used as a query dialog, so it closes and reports
            ' OK to the caller; with a report it only returns to the column page.
            If Me.Report Is Nothing Then
                Me.DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
            Else
                XrDesignRibbonController1.RibbonControl.SelectedPage = RibbonPageColumn
            End If
        Catch ex As Exception
            LogError.Write(ex, "mnu_CloseQuery_ItemClick")
        End Try
    End Sub

    Private Sub mnu_CloseTable_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        ' Leaves the table page by switching to the column page; the form stays open.
        XrDesignRibbonController1.RibbonControl.SelectedPage = RibbonPageColumn
    End Sub

#End Region

#Region "Query Builder Code"
    ''' <summary>
    ''' Runs as each metadata object loads, giving its fields friendly names from dtACT_COLUMNS.
    ''' </summary>
    Private Sub qbMetadataLoaded(ByVal sender As ActiveDatabaseSoftware.ActiveQueryBuilder.MetadataContainer, ByVal metadataObject As ActiveDatabaseSoftware.ActiveQueryBuilder.MetadataObject)
        Try
            'For each column in a table object
            For Each col As ActiveDatabaseSoftware.ActiveQueryBuilder.MetadataField In metadataObject.Fields
                Dim dtMatch() As DataRow = Nothing
                ' Matches the unquoted field name together with the object's NameStr; the run
                ' handler instead matches NameStrNotQuoted, so both can match only when the two
                ' names agree.
                dtMatch = dtACT_COLUMNS.Select("(FUNCTIONCOLUMN = '" & col.NameStrNotQuoted.Replace("'", "''") & "') AND (PROVIDER_VIEWNAME = '" & metadataObject.NameStr.Replace("'", "''") & "')")
                If dtMatch.Length > 0 Then 'just pick the first
                    ' AltName takes DISPLAYNAME from the first matching row; other matches are
                    ' ignored.
                    col.AltName = dtMatch(0).Item("DISPLAYNAME")
                End If
            Next
        Catch ex As Exception
            LogError.Write(ex, "qbMetadataLoaded")
        End Try
    End Sub

    ''' <summary>
    ''' The abort flag is never set here, so this handler records the field but never blocks it from
    ''' being added.
    ''' </summary>
    Private Sub queryBuilder1_DatasourceFieldAdding(ByVal sender As ActiveDatabaseSoftware.ActiveQueryBuilder.QueryBuilder, ByVal unionSubQuery As ActiveDatabaseSoftware.ActiveQueryBuilder.UnionSubQuery, ByVal datasource As ActiveDatabaseSoftware.ActiveQueryBuilder.DataSource, ByVal field As ActiveDatabaseSoftware.ActiveQueryBuilder.MetadataField, ByRef abort As Boolean)
        'This is executed before an item is added to the selected column area

        Try
            If Me.Report Is Nothing Then
            Else
                ' Only reports that still keep tables in ReportDataSet are tracked; a report
                ' converted to a query has an empty ReportDataSet and skips this.
                If Not Me.Report.ReportDataSet = String.Empty Then
                    'Here we kind of "trick" the datasource to make it think it is a query
                    Dim arrQT() As String = Me.Report.ReportDataSet.Split(TableInfoClass.delimiterTable)
                    Dim sensetiveTableInfo As TableInfoClass = Nothing
                    For iCounter As Integer = 0 To arrQT.Length - 1
                        sensetiveTableInfo = New TableInfoClass(arrQT(iCounter))
                        ' Table names are compared without regard to case, and the loop stops at
                        ' the first entry that matches.
                        If sensetiveTableInfo.TableName.ToUpper = datasource.DataSourceName.ToUpper Then
                            'make sure only the columns are added to the 
                            Dim strField As String = field.NameStr.ToUpper.Replace("[", "").Replace("]", "")
                            ' Wrapping both sides in commas matches whole names only. With Columns
                            ' "ID,NAME", field "NAME" finds ",NAME," and is skipped, while "AGE"
                            ' gives "ID,NAME,AGE". "NAM" does not falsely match NAME.
                            If Not ("," & sensetiveTableInfo.Columns.ToUpper & ",").Contains("," & strField & ",") Then
                                If sensetiveTableInfo.Columns = String.Empty Then
                                    sensetiveTableInfo.Columns = strField
                                Else
                                    sensetiveTableInfo.Columns = sensetiveTableInfo.Columns & "," & strField
                                End If
                            End If
                            Exit For
                        End If
                    Next
                    'Update the cleaned up text with this update
                    Dim alteredName As String = String.Empty
                    ' Rebuilds the list in its original order: matching entries are replaced by
                    ' the updated entry's string, others are copied back unchanged. If no entry
                    ' matched, nothing is replaced and the list is rebuilt as it was.
                    For iCounter As Integer = 0 To arrQT.Length - 1
                        Dim CleanedTableName As TableInfoClass = New TableInfoClass(arrQT(iCounter))
                        If CleanedTableName.TableName.ToUpper = datasource.DataSourceName.ToUpper Then 'the cleaned query table looks like the new table being added
                            ' delimiterTable is placed only between entries, so the rebuilt string
                            ' has no leading or trailing delimiter.
                            alteredName = alteredName + IIf(alteredName = String.Empty, "", TableInfoClass.delimiterTable) + sensetiveTableInfo.getTableInfoString
                        Else 'just add back the tables which were originally from the doc
                            alteredName = alteredName + IIf(alteredName = String.Empty, "", TableInfoClass.delimiterTable) + arrQT(iCounter)
                        End If
                    Next
                    ' Writing back to the report keeps the column list in step with the fields
                    ' chosen in the builder.
                    Me.Report.ReportDataSet = alteredName

                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "queryBuilder1_DatasourceFieldAdding")
        End Try
    End Sub

#End Region

#End Region
End Class
