' Writes the contents of a Janus GridEX grid to files and opens a print preview for it. Export
' asks for a target file and picks a writer by the chosen filter. That writer is the Excel
' exporter, the HTML builder, or a DataSet XML dump, and the Word choice also goes through the
' HTML path. ExportToHTML chooses a layout builder from the root table's CellLayoutMode, and the
' builder appends a whole HTML document into a shared StringBuilder that is then written with VB
' file-number I/O. Both CSV writers take visible field-chooser columns in display position order
' and double-quote every value.
Imports Janus.Windows.GridEX
Imports System.Text
Imports System.IO
Imports Gallanex.Common.Utilities

Partial Public Class GridExFunctions

    ''' <summary>
    ''' Returns early without previewing if the user declines the large-row prompt; otherwise page
    ''' settings are loaded and later saved under the grid's Name, so each grid keeps its own
    ''' settings.
    ''' </summary>
    Public Shared Sub PrintPreview(ByVal ParentForm As System.Windows.Forms.Form, ByVal mGrid As Janus.Windows.GridEX.GridEX, ByVal oPrefClass As Object, ByVal sDocumentName As String, ByVal HeaderImage As Image)
        Try
            ' Exactly 1000 rows proceeds silently and 1001 prompts; the second button (No) is the
            ' default, so pressing Enter cancels.
            If mGrid.RowCount > 1000 Then
                If MessageBox.Show("Do you want to print " & mGrid.RowCount.ToString("n0") & " records?" & Chr(13) & Chr(13) & "This may take a few minutes to generate the report preview.", _
                    "Gallanex.UI.Impact", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then Exit Sub
            End If
            Dim oForm As New frmPrintPreview
            oForm.GridEXPrintDocument1.GridEX = mGrid
            oForm.GridEXPrintDocument1.DocumentName = sDocumentName
            ' Page settings are stored per grid name. The form's Show(owner) shows the preview
            ' modally, so the save below runs once it has closed, with the user's changes.
            oForm.LoadPageSettings(oPrefClass, mGrid.Name, oForm)
            ' Points the form's printDocument at the same GridEXPrintDocument configured above, so
            ' the preview uses the grid and document name just assigned.
            oForm.printDocument = oForm.GridEXPrintDocument1
            oForm.HeaderImage = HeaderImage
            oForm.Show(ParentForm)
            oForm.SavePageSettings(oPrefClass, mGrid.Name, oForm)
            Exit Sub
        Catch ex As Exception
            ' Any failure is rethrown tagged "Utilities:PrintPreview" with the original exception
            ' kept as InnerException.
            Throw New Exception("Utilities:PrintPreview", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the written path, or an empty string when the dialog is cancelled or any step fails;
    ''' errors are logged under "GridExExportClick" and not rethrown. oDataSet is used only by the
    ''' XML choice.
    ''' </summary>
    Public Shared Function Export(ByVal mGridEx As Janus.Windows.GridEX.GridEX, ByVal oDataSet As System.Data.DataSet) As String
        Try
            Dim dp As New SaveFileDialog
            dp.DefaultExt = "xls"
            dp.FileName = "Export"
            dp.Filter = "Microsoft Excel (*.xls)|*.xls|" & _
                "Web Page (*.html);(*.htm)|*.html|" & _
                "Extensible Markup Language (*.xml)|*.xml|" & _
                "Microsoft Word (*.doc)|*.doc"
            dp.Title = mGridEx.Name
            dp.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.Personal)
            Dim response As DialogResult = dp.ShowDialog

            If response = DialogResult.OK Then
                Export = ""
                ' FilterIndex is 1-based and follows the order of the filter pairs above: 1 Excel,
                ' 2 HTML, 3 XML, 4 Word. The Word choice writes the same HTML markup to the .doc
                ' path.
                Select Case dp.FilterIndex
                    Case 1
                        Export = ExportToExcelGridEXExporter(mGridEx, dp.FileName)
                    Case 2
                        Export = ExportToHTML(mGridEx, dp.FileName)
                    Case 3
                        ' The path is assigned before writing, but if WriteXml throws, the Catch
                        ' resets the result to an empty string.
                        Export = dp.FileName
                        oDataSet.RemotingFormat = System.Data.SerializationFormat.Xml
                        oDataSet.WriteXml(dp.FileName)
                    Case 4
                        Export = ExportToHTML(mGridEx, dp.FileName)
                End Select
            Else
                Export = String.Empty
            End If

        Catch ex As Exception
            LogError.Write(ex, "GridExExportClick")
            Export = String.Empty
        End Try

    End Function


    ''' <summary>
    ''' Reads values from the grid's own rows via GetRows rather than from a data source. Each
    ''' header and value is followed by a comma, except that a space is used when the running count
    ''' equals the root table's full column count. This happens only when every column is exported.
    ''' Example: 5 columns with 3 exported gives "A","B","C", followed by CRLF.
    ''' </summary>
    Public Shared Function ExportToCSVVirtual(ByVal GridEX As Janus.Windows.GridEX.GridEX, ByVal fileName As String) As String
        Try
            Dim sw As New System.Text.StringBuilder
            Dim col As GridEXColumn
            Dim rw As GridEXRow

            Dim i As Integer
            Dim lngColumnCount As Integer = GridEX.RootTable.Columns.Count
            Dim lngIndex As Integer = 0
            Dim iStr As Integer = 0

            'write the headers
            For i = 0 To GridEX.RootTable.Columns.Count - 1
                col = GridEX.RootTable.Columns.GetColumnInPosition(i)
                If col.ShowInFieldChooser Then
                    If col.Visible Then
                        sw.Append("""" & col.Caption.ToString & """")
                        iStr += 1
                        If iStr = lngColumnCount Then
                            sw.Append(" ")
                        Else
                            sw.Append(",")
                        End If
                    End If
                End If
            Next i
            sw.Append(vbCrLf)
            'write the records
            For Each rw In GridEX.GetRows
                Dim iv As Integer = 0
                For i = 0 To GridEX.RootTable.Columns.Count - 1
                    col = GridEX.RootTable.Columns.GetColumnInPosition(i)
                    If col.ShowInFieldChooser Then
                        If col.Visible Then
                            Try
                                ' When the lookup yields Nothing, Continue For moves to the next
                                ' column, so no field or separator is written and iv does not
                                ' advance.
                                If rw.Table.Columns(col.DataMember) Is Nothing Then Continue For
                                Dim tmpstr As String = ""
                                ' Embedded quotes are doubled, so ab"c becomes "ab""c". If reading
                                ' the value throws, the inner Catch swallows it and the field is
                                ' dropped, along with its separator.
                                sw.Append("""" & rw.Cells(col.DataMember).Value.ToString.Replace("""", """""") & """")
                                iv += 1
                                If iv = lngColumnCount Then
                                    sw.Append(" ")
                                Else
                                    sw.Append(",")
                                End If
                            Catch ex As Exception
                                Dim s As String = ""
                            End Try
                        End If
                    End If
                Next
                sw.Append(vbCrLf)
            Next
            ' StreamWriter(path) creates or overwrites the file and writes UTF-8 without a
            ' byte-order mark; the whole text was built in memory first.
            Using outfile As New StreamWriter(fileName)
                outfile.Write(sw.ToString)
            End Using
            ExportToCSVVirtual = fileName
        Catch ex As Exception
            ' Unlike Export, the CSV writers do not log; any failure reaches the caller.
            Throw ex
        End Try
    End Function


    ''' <summary>
    ''' Uses the GridEXTable only for column order, visibility and captions, and takes values from
    ''' the DataTable rows by DataMember. The space-versus-comma check compares against the
    ''' DataTable's column count, not the grid's.
    ''' </summary>
    Public Shared Function ExportToCSV(ByRef tbl As GridEXTable, ByRef dTable As DataTable, ByVal fileName As String) As String
        Try
            Dim sw As New System.Text.StringBuilder
            Dim col As GridEXColumn
            Dim rw As DataRow
            Dim i As Integer
            Dim lngColumnCount As Integer = dTable.Columns.Count
            Dim lngIndex As Integer = 0
            Dim iStr As Integer = 0

            'write the headers
            For i = 0 To tbl.Columns.Count - 1
                col = tbl.Columns.GetColumnInPosition(i)
                If col.ShowInFieldChooser Then
                    If col.Visible Then
                        sw.Append("""" & col.Caption.ToString & """")
                        iStr += 1
                        If iStr = lngColumnCount Then
                            sw.Append(" ")
                        Else
                            sw.Append(",")
                        End If
                    End If
                End If
            Next i
            sw.Append(vbCrLf)
            'write the records

            For Each rw In dTable.Rows
                Dim iv As Integer = 0
                For i = 0 To tbl.Columns.Count - 1
                    col = tbl.Columns.GetColumnInPosition(i)
                    If col.ShowInFieldChooser Then
                        If col.Visible Then
                            Try
                                ' DataColumnCollection returns Nothing for an unknown name, so
                                ' grid columns with no matching DataTable column are skipped
                                ' without a separator.
                                If rw.Table.Columns(col.DataMember) Is Nothing Then Continue For
                                ' DataRow.Item returns DBNull.Value for nulls, and its ToString
                                ' gives an empty string, so nulls become "".
                                sw.Append("""" & rw.Item(col.DataMember).ToString.Replace("""", """""") & """")
                                iv += 1
                                If iv = lngColumnCount Then
                                    sw.Append(" ")
                                Else
                                    sw.Append(",")
                                End If
                            Catch ex As Exception
                                Dim s As String = ""
                            End Try
                        End If
                    End If
                Next
                sw.Append(vbCrLf)
            Next
            Using outfile As New StreamWriter(fileName)
                outfile.Write(sw.ToString)
            End Using
            ExportToCSV = fileName
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Wraps only when the value contains the separator. Example: value a,"b" with separator ","
    ''' and group " gives "a,""b""". A value with quotes but no separator is returned unchanged.
    ''' </summary>
    Public Shared Function wrapValue(ByVal value As String, ByVal group As String, ByVal separator As String) As String
        If value.Contains(separator) Then
            If value.Contains(group) Then value = value.Replace(group, group + group)
            value = group + value + group
        End If
        Return value
    End Function


    ''' <summary>
    ''' Returns the path written, or an empty string on cancel or on any logged failure. The whole
    ''' HTML document is built in memory before a single write.
    ''' </summary>
    Public Shared Function ExportToHTML(ByRef Grid As Janus.Windows.GridEX.GridEX, Optional ByVal OutputFile As String = Nothing) As String
        Dim FreeFileNumber As Integer
        Try
            ' Kill the file if it already exists 
            If System.IO.File.Exists(OutputFile) Then System.IO.File.Delete(OutputFile)
        Catch ex As Exception
            LogError.Write(ex, "")
            Return String.Empty
        End Try
        Try

            ' A missing path, or the literal "C:\export.xls", makes the user choose an .htm/.html
            ' file instead; cancelling returns an empty string.
            If (OutputFile Is Nothing) Or OutputFile = "C:\export.xls" Then
                Dim SaveFileDialog1 As New System.Windows.Forms.SaveFileDialog
                SaveFileDialog1.Filter = "Web Pages (*.htm; *.html)|*.htm;*.html"
                SaveFileDialog1.DefaultExt = "htm"
                SaveFileDialog1.AddExtension = True
                If SaveFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
                    OutputFile = SaveFileDialog1.FileName
                Else
                    Return String.Empty
                End If
            End If
            Try
                ' Kill the file if it already exists 
                If System.IO.File.Exists(OutputFile) Then System.IO.File.Delete(OutputFile)

                ' Make a free file number
                FreeFileNumber = FreeFile()

                ' Open the file for writing now
                FileOpen(FreeFileNumber, OutputFile, OpenMode.Binary)

                Dim HTMLStream As New System.Text.StringBuilder

                ' Only UseColumns and UseColumnSets produce markup, and any other mode leaves the
                ' builder empty. A builder failure is logged with its own tag and returns an empty
                ' string, while the Finally still closes the file.
                Select Case Grid.RootTable.CellLayoutMode

                    Case CellLayoutMode.UseColumns
                        Try
                            BuildColumnLayout(Grid.RootTable, HTMLStream)
                        Catch ex As Exception
                            LogError.Write(ex, "ExportToHTML:BuildColumnLayout")
                            Return String.Empty
                        End Try
                    Case CellLayoutMode.UseColumnSets
                        Try
                            BuildColumnSetLayout(Grid.RootTable, HTMLStream, False)
                        Catch ex As Exception
                            LogError.Write(ex, "ExportToHTML:BuildColumnSetLayout")
                            Return String.Empty
                        End Try
                End Select

                ' The file was just deleted, so the document is written from the start of a fresh
                ' file in one call.
                FilePut(FreeFileNumber, HTMLStream.ToString)
            Catch ex As Exception
                LogError.Write(ex, "ExportToHTML:FileOpen")
                Return String.Empty
            End Try

        Catch ex As Exception
            LogError.Write(ex, "ExportToHTML")
            Return String.Empty
        Finally
            Try
                FileClose(FreeFileNumber)
            Catch ex As Exception

            End Try
        End Try
        ' Reached only when nothing failed; this may be the path chosen in the dialog rather than
        ' the one passed in.
        Return OutputFile


    End Function

    ''' <summary>
    ''' Appends one complete HTML document for the rows of this table, with Office namespaces on the
    ''' root element. A progress form sized to the grid's RowCount advances one step per grid row,
    ''' including rows that are skipped.
    ''' </summary>
    Private Shared Sub BuildColumnLayout(ByRef tbl As GridEXTable, ByRef HTMLStream As StringBuilder, Optional ByVal SelectionOnly As Boolean = False)

        Dim frmProgressBar As New frmProgressBar
        frmProgressBar.Text = "Export to Excel Spreadsheet"
        frmProgressBar.ProgressBar1.Maximum = tbl.GridEX.RowCount
        frmProgressBar.Visible = True
        frmProgressBar.Show()
        frmProgressBar.Refresh()
        ' The Try starts after the progress form is shown so that the Finally always closes it,
        ' even when building throws and the exception goes on to ExportToHTML.
        Try
        Dim lngVisibleColumnCount As Long = 0
        Dim col As GridEXColumn
        Dim cell As GridEXCell
        Dim row As GridEXRow
        Dim grp As GridEXGroup
        Dim i, c As Integer
        Dim firstCell As Boolean

        ' Counts columns that are visible and have a position (Position >= 0); this count drives
        ' every COLSPAN below.
        For Each col In tbl.Columns
            If IsNothing(col) = False Then
                If col.Visible And col.Position >= 0 Then lngVisibleColumnCount = lngVisibleColumnCount + 1
            End If
        Next

        HTMLStream.Append(String.Format("<HTML xmlns:o='urn:schemas-microsoft-com:office:office' xmlns:x='urn:schemas-microsoft-com:office:excel' xmlns='http://www.w3.org/TR/REC-html40' >{0}{1}<HEAD>{0}", vbCrLf, vbTab))
        HTMLStream.Append(String.Format("{2}{2}<TITLE>HTML Export of {0}</TITLE>{1}", tbl.Key, vbCrLf, vbTab))
        HTMLStream.Append(String.Format("{1}</HEAD>{0}{1}<BODY>{0}", vbCrLf, vbTab))
        ' The table border colour is taken from the grid's GridLineColor.
        HTMLStream.Append(String.Format("{2}{2}<TABLE CELLSPACING=0 CELLPADDING=2 BORDER=1PX BORDERCOLOR={0} STYLE=""BORDER-COLLAPSE: COLLAPSE;"">{1}", ExtractColorString(tbl.GridEX.GridLineColor), vbCrLf, vbTab))

        ' Headers are omitted only when ColumnHeaders is explicitly False. Header cells follow
        ' display position, and firstCell marks only the first one emitted.
        If tbl.GridEX.ColumnHeaders <> InheritableBoolean.False Then
            HTMLStream.Append(OpenRow)

            firstCell = True

            For c = 0 To tbl.Columns.Count - 1
                col = tbl.Columns.GetColumnInPosition(c)
                If IsNothing(col) = False Then
                    If col.Visible And col.Position >= 0 Then
                        HTMLStream.Append(GetHeaderStyle(col, firstCell).HTMLOutput)
                        firstCell = False
                    End If
                End If
            Next

            HTMLStream.Append(CloseRow)

            ' A 2-pixel white spacer spans data columns plus group indent columns; for example, 6
            ' visible columns and 2 groups give COLSPAN=8.
            HTMLStream.Append(String.Format("{2}{2}{2}<TR>{1}{2}{2}{2}{2}<TD COLSPAN={0} HEIGHT=2 BGCOLOR=#FFFFFF></TD>{1}{2}{2}{2}</TR>{1}", lngVisibleColumnCount + tbl.Groups.Count, vbCrLf, vbTab))
        End If

        ' Walks flat grid rows by index. With SelectionOnly False every row qualifies, and rows
        ' belonging to another table key are skipped.
        For i = 0 To tbl.GridEX.RowCount - 1
            row = tbl.GridEX.GetRow(i)
            frmProgressBar.ProgressBar1.PerformStep()

            If SelectionOnly = False Or (SelectionOnly And row.Selected) Then
                If row.Table.Key = tbl.Key Then
                    Select Case row.RowType

                        ' Outer groups (lower Index) get indent cells, then this group gets a
                        ' marker cell, then the caption spans the rest. Example: 3 groups, this at
                        ' index 1, 6 columns gives 1 indent, 1 marker and a caption COLSPAN of
                        ' 3-1-1+6=7, totalling 9 = 6+3.
                        Case RowType.GroupHeader
                            HTMLStream.Append(OpenRow)

                            For Each grp In row.Table.Groups
                                If grp.Index < row.Group.Index Then _
                                    HTMLStream.Append(GetGroupStyle(grp, "&nbsp;", True, False, 1).HTMLOutput)
                            Next

                            HTMLStream.Append(GetGroupStyle(row.Group, "&nbsp;", True, True, 1).HTMLOutput)
                            HTMLStream.Append(GetGroupStyle(row.Group, row.Group.HeaderCaption + ": " + row.GroupCaption, False, False, row.Table.Groups.Count - row.Group.Index - 1 + lngVisibleColumnCount).HTMLOutput)
                            HTMLStream.Append(CloseRow)

                        ' One spacer cell per group keeps data cells aligned under the header row,
                        ' which the group spacers widen by the group count.
                        Case RowType.Record
                            HTMLStream.Append(OpenRow)

                            For Each grp In row.Table.Groups
                                HTMLStream.Append(GetGroupStyle(grp, "&nbsp;", True, False, 1).HTMLOutput)
                            Next

                            For c = 0 To row.Table.Columns.Count - 1
                                cell = row.Cells(row.Table.Columns.GetColumnInPosition(c))
                                If IsNothing(cell) = False Then
                                    If cell.Column.Visible And cell.Column.Position >= 0 Then
                                        HTMLStream.Append(GetRecordStyle(cell).HTMLOutput)
                                    End If
                                End If
                            Next

                            HTMLStream.Append(CloseRow)

                            If row.PreviewRowVisible Then
                                HTMLStream.Append(OpenRow)

                                For Each grp In row.Table.Groups
                                    HTMLStream.Append(GetGroupStyle(grp, "&nbsp;", True, False, 1).HTMLOutput)
                                Next

                                ' The preview cell spans the visible data columns after the same
                                ' group indent.
                                HTMLStream.Append(GetPreviewRowStyle(row, CInt(lngVisibleColumnCount)).HTMLOutput)
                                HTMLStream.Append(CloseRow)
                            End If

                        ' Groups nested deeper than this footer's group get a group-total cell
                        ' from the first cell; outer groups get a spacer with the flag set, and
                        ' this group's own cell gets it cleared.
                        Case RowType.GroupFooter
                            HTMLStream.Append(OpenRow)

                            For Each grp In row.Table.Groups
                                If grp.Index > row.Group.Index Then
                                    HTMLStream.Append(GetGroupTotalStyle(row.Cells(0), True, False).HTMLOutput)
                                Else
                                    HTMLStream.Append(GetGroupStyle(grp, "&nbsp;", grp.Index < row.Group.Index, False, 1).HTMLOutput)
                                End If
                            Next

                            For c = 0 To row.Table.Columns.Count - 1
                                cell = row.Cells(row.Table.Columns.GetColumnInPosition(c))
                                If IsNothing(cell) = False Then
                                    If cell.Column.Visible And cell.Column.Position >= 0 Then
                                        HTMLStream.Append(GetGroupTotalStyle(cell, False, False).HTMLOutput)
                                    End If
                                End If
                            Next

                            HTMLStream.Append(CloseRow)

                        ' A 4-pixel grey separator spanning all data and group columns precedes
                        ' the grand total row; firstCell marks its first emitted cell.
                        Case RowType.TotalRow
                            HTMLStream.Append(String.Format("{2}{2}{2}<TR>{1}{2}{2}{2}{2}<TD COLSPAN={0} HEIGHT=4 BGCOLOR=#C0C0C0></TD>{1}{2}{2}{2}</TR>{1}", lngVisibleColumnCount + row.Table.Groups.Count, vbCrLf, vbTab))
                            HTMLStream.Append(OpenRow)

                            firstCell = True

                            For c = 0 To row.Table.Columns.Count - 1

                                cell = row.Cells(row.Table.Columns.GetColumnInPosition(c))

                                If IsNothing(cell) = False Then
                                    If cell.Column.Visible And cell.Column.Position >= 0 Then
                                        HTMLStream.Append(GetTotalStyle(cell, firstCell).HTMLOutput)
                                        firstCell = False
                                    End If
                                End If

                            Next

                            HTMLStream.Append(CloseRow)
                    End Select
                End If
            End If
        Next

        HTMLStream.Append(vbTab & vbTab & "</TABLE>" & vbCrLf)

        HTMLStream.Append(String.Format("{1}{1}<BR>{0}{1}{1}<FONT FACE=""ARIAL"" SIZE=""2"">", vbCrLf, vbTab))

        ' DayOfWeek prints the enum name (e.g. Monday); the date and time use the current
        ' culture's long formats.
        HTMLStream.Append(String.Format("Exported on {0}, {1} at {2}", Now.DayOfWeek, Now.ToLongDateString, Now.ToLongTimeString))

        HTMLStream.Append(String.Format("{0}{1}</BODY>{0}</HTML>", vbCrLf, vbTab))
        Finally

        ' Runs whether or not building succeeded, so no progress form is left open.
        frmProgressBar.Close()
        End Try

    End Sub

End Class
