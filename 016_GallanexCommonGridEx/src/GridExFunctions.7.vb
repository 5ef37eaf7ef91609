' Writes the root table of a Janus GridEX out as an HTML page that declares the Office and Excel
' namespaces. ExportToHTML settles the target path, by prompting if needed, and opens it as a
' binary file. It then fills one StringBuilder through BuildColumnLayout or BuildColumnSetLayout,
' chosen by the table's cell layout mode, and writes the text with a single FilePut.
' BuildColumnLayout walks every grid row and turns it into TR markup, taking the cell markup from
' the Get*Style helpers' HTMLOutput strings. OpenRow and CloseRow are the row delimiters shared by
' every row.
Imports Janus.Windows.GridEX
Imports System.Text
Imports System.IO
Imports System.Windows.Forms
Partial Public Class GridExFunctions

  ''' <summary>
  ''' Three tabs keep TR lines nested one level under the TABLE line, which uses two.
  ''' </summary>
  Private Const OpenRow As String = vbTab & vbTab & vbTab & "<TR>" & vbCrLf
  Private Const CloseRow As String = vbTab & vbTab & vbTab & "</TR>" & vbCrLf

#Region " ExportToHTML "

  ''' <summary>
  ''' Returns the path that was written. Returns String.Empty on cancel, on a build or write
  ''' failure, or if an existing OutputFile cannot be deleted.
  ''' </summary>
  Public Shared Function ExportToHTML(ByRef Grid As Janus.Windows.GridEX.GridEX, Optional ByVal OutputFile As String = Nothing) As String

    ' idx holds the VB file number from FreeFile. The Finally block closes it whether or not the
    ' write succeeded, and its empty Catch keeps a close failure from replacing the return value.
    Dim idx As Integer
    Try
      ' File.Exists returns False for Nothing, so a missing OutputFile passes through to the
      ' dialog below.
      If File.Exists(OutputFile) Then
        File.Delete(OutputFile)
      End If
    Catch ex As Exception
      LogError.Write(ex, "")
      Return String.Empty
    End Try

    Try
      ' Both Nothing and the literal "C:\export.xls" open the save dialog; any other string is
      ' used as given. Cancelling returns String.Empty before any file is opened.
      If OutputFile Is Nothing Or OutputFile = "C:\export.xls" Then
        Dim fDlg As SaveFileDialog = New SaveFileDialog
        fDlg.Filter = "Web Pages (*.htm; *.html)|*.htm;*.html"
        fDlg.DefaultExt = "htm"
        fDlg.AddExtension = True
        If fDlg.ShowDialog = DialogResult.OK Then
          OutputFile = fDlg.FileName
        Else
          Return String.Empty
        End If
      End If

      Try
        ' The delete is repeated because the dialog may have picked a different file that already
        ' exists.
        If File.Exists(OutputFile) Then
          File.Delete(OutputFile)
        End If
        idx = FreeFile()
        FileOpen(idx, OutputFile, OpenMode.Binary)
        Dim sb As New StringBuilder

        ' Only two layout modes are handled. For any other mode nothing is appended, so an empty
        ' string is written and the path is still returned.
        Select Case Grid.RootTable.CellLayoutMode

          Case CellLayoutMode.UseColumns
            Try

              BuildColumnLayout(Grid.RootTable, sb, False)
            Catch ex As Exception
              LogError.Write(ex, "ExportToHTML:BuildColumnLayout")
              Return String.Empty
            End Try

          Case CellLayoutMode.UseColumnSets
            Try
              BuildColumnSetLayout(Grid.RootTable, sb, False)
            Catch ex As Exception
              LogError.Write(ex, "ExportToHTML:BuildColumnSetLayout")
              Return String.Empty
            End Try

        End Select
        FilePut(idx, sb.ToString)
      Catch ex As Exception
        LogError.Write(ex, "ExportToHTML:FileOpen")
        Return String.Empty
      End Try
    Catch ex As Exception
      LogError.Write(ex, "ExportToHTML")
      Return String.Empty
    Finally
      Try
        FileClose(idx)
      Catch ex As Exception
      End Try
    End Try

    Return OutputFile

  End Function

  ''' <summary>
  ''' Appends a complete HTML document for tbl to HTMLStream. A progress form stays shown while it
  ''' runs and is closed in Finally, even if building throws. With SelectionOnly True, only rows
  ''' whose Selected is set are written.
  ''' </summary>
  Private Shared Sub BuildColumnLayout(ByRef tbl As GridEXTable, ByRef HTMLStream As StringBuilder, Optional ByVal SelectionOnly As Boolean = False)

    Dim frmProgress As New Gallanex.Common.Utilities.frmProgressBar
    frmProgress.Text = "Export to Excel Spreadsheet"
    frmProgress.ProgressBar1.Maximum = tbl.GridEX.RowCount
    frmProgress.Visible = True
    frmProgress.Show()
    frmProgress.Refresh()

    Try
    Dim grp, cIdx, rIdx As Integer
    Dim g As GridEXGroup
    Dim r As GridEXRow
    Dim c As GridEXColumn
    Dim fFirstColumn As Boolean
    Dim grp_count As Long = 0
    ' First, count the number of visible columns
    For Each col As GridEXColumn In tbl.Columns
      If Not IsNothing(col) Then
        If col.Visible And col.Position >= 0 Then
          grp_count += 1
        End If
      End If
    Next

    HTMLStream.Append(String.Format("<HTML xmlns:o='urn:schemas-microsoft-com:office:office' xmlns:x='urn:schemas-microsoft-com:office:excel' xmlns='http://www.w3.org/TR/REC-html40' >{0}{1}<HEAD>{0}", vbCrLf, vbTab))
    HTMLStream.Append(String.Format("{2}{2}<TITLE>HTML Export of {0}</TITLE>{1}", tbl.Key, vbCrLf, vbTab))
    HTMLStream.Append(String.Format("{1}</HEAD>{0}{1}<BODY>{0}", vbCrLf, vbTab))
    ' Open table tag with a border attribute
    HTMLStream.Append(String.Format("{2}{2}<TABLE CELLSPACING=0 CELLPADDING=2 BORDER=1PX BORDERCOLOR={0} STYLE=""BORDER-COLLAPSE: COLLAPSE;"">{1}", ExtractColorString(tbl.GridEX.GridLineColor), vbCrLf, vbTab))
    ' The header row is written only when ColumnHeaders is on. Columns are read in display order
    ' through GetColumnInPosition, and fFirstColumn flags the leftmost visible header for
    ' GetHeaderStyle.
    If CBool(tbl.GridEX.ColumnHeaders) Then
      HTMLStream.Append(OpenRow)
      fFirstColumn = True
      For cIdx = 0 To tbl.Columns.Count - 1
        c = tbl.Columns.GetColumnInPosition(cIdx)
        If Not IsNothing(c) Then
          If c.Visible And c.Position >= 0 Then
            HTMLStream.Append(GetHeaderStyle(c, fFirstColumn).HTMLOutput())
            fFirstColumn = False
          End If
        End If

      Next
      HTMLStream.Append(CloseRow)
      ' A thin white spacer row spanning every column separates the headers from the data.
      HTMLStream.Append(String.Format("{2}{2}{2}<TR>{1}{2}{2}{2}{2}<TD COLSPAN={0} HEIGHT=2 BGCOLOR=#FFFFFF></TD>{1}{2}{2}{2}</TR>{1}", grp_count + tbl.Groups.Count, vbCrLf, vbTab))
    End If
    For rIdx = 0 To tbl.GridEX.RowCount - 1

      r = tbl.GridEX.GetRow(rIdx)
      frmProgress.ProgressBar1.PerformStep()
      ' Rows of child tables are then dropped by the key check, so only rows of tbl itself are
      ' written.
      If (Not SelectionOnly) Or (SelectionOnly And r.Selected) Then
        'skip if not in same table 
        If r.Table.Key = tbl.Key Then
          Select Case r.RowType
            Case RowType.GroupHeader
              HTMLStream.Append(OpenRow)
              For Each g In r.Table.Groups
                ' A group header gets one blank indent cell per outer group, a marker cell for its
                ' own group, and a caption cell spanning the rest. For example, with 3 groups, a
                ' header at index 1 and 5 columns: one indent, one marker and a caption span of
                ' 3-1-1+5=6, giving 8 cells in all, which equals 5+3.
                If g.Index < r.Group.Index Then
                  HTMLStream.Append(GetGroupStyle(g, "&nbsp;", True, False, 1).HTMLOutput())
                End If
              Next
              HTMLStream.Append(GetGroupStyle(r.Group, "&nbsp;", True, True, 1).HTMLOutput())
              HTMLStream.Append(GetGroupStyle(r.Group, r.Group.HeaderCaption & ": " & r.GroupCaption, False, False, CInt(r.Table.Groups.Count - r.Group.Index - 1 + grp_count)).HTMLOutput())
              HTMLStream.Append(CloseRow)
            Case RowType.Record
              ' Add indentation columns for groups
              HTMLStream.Append(OpenRow)
              For Each g In r.Table.Groups
                HTMLStream.Append(GetGroupStyle(g, "&nbsp;", True, False, 1).HTMLOutput())
              Next
              ' Add record cells
              For grp = 0 To r.Table.Columns.Count - 1
                Dim cell = r.Cells(r.Table.Columns.GetColumnInPosition(grp))
                If Not IsNothing(cell) Then
                  If cell.Column.Visible And cell.Column.Position >= 0 Then
                    HTMLStream.Append(GetRecordStyle(cell).HTMLOutput())
                  End If
                End If
              Next
              HTMLStream.Append(CloseRow)
              ' The preview row repeats the group indentation and then adds one cell spanning the
              ' visible columns.
              If r.PreviewRowVisible Then
                ' Add the preview row
                HTMLStream.Append(OpenRow)
                For Each g In r.Table.Groups
                  HTMLStream.Append(GetGroupStyle(g, "&nbsp;", True, False, 1).HTMLOutput())
                Next
                HTMLStream.Append(GetPreviewRowStyle(r, CInt(grp_count)).HTMLOutput())
                HTMLStream.Append(CloseRow)
              End If
            Case RowType.GroupFooter
              HTMLStream.Append(OpenRow)
              For Each g In r.Table.Groups
                ' In a footer, outer groups get indent cells and its own level gets a cell with
                ' the third argument False. Each deeper group gets a total-style cell built from
                ' the row's first cell.
                If g.Index <= r.Group.Index Then
                  HTMLStream.Append(GetGroupStyle(g, "&nbsp;", (g.Index < r.Group.Index), False, 1).HTMLOutput())
                Else
                  HTMLStream.Append(GetGroupTotalStyle(r.Cells(0), True, False).HTMLOutput())
                End If
              Next
              For grp = 0 To r.Table.Columns.Count - 1
                Dim cell = r.Cells(r.Table.Columns.GetColumnInPosition(grp))
                If Not IsNothing(cell) Then
                  If cell.Column.Visible And cell.Column.Position >= 0 Then
                    HTMLStream.Append(GetGroupTotalStyle(cell, False, False).HTMLOutput())
                  End If
                End If
              Next
              HTMLStream.Append(CloseRow)
            Case RowType.TotalRow
              ' A gray 4-pixel bar spanning every column sets the grand total row apart. Its cells
              ' have no indent cells, and fFirstColumn flags the first visible one.
              HTMLStream.Append(String.Format("{2}{2}{2}<TR>{1}{2}{2}{2}{2}<TD COLSPAN={0} HEIGHT=4 BGCOLOR=#C0C0C0></TD>{1}{2}{2}{2}</TR>{1}", grp_count + r.Table.Groups.Count, vbCrLf, vbTab))
              HTMLStream.Append(OpenRow)
              fFirstColumn = True
              For cIdx = 0 To r.Table.Columns.Count - 1
                Dim cell = r.Cells(r.Table.Columns.GetColumnInPosition(cIdx))
                If Not IsNothing(cell) Then
                  If cell.Column.Visible And cell.Column.Position >= 0 Then
                    HTMLStream.Append(GetTotalStyle(cell, fFirstColumn).HTMLOutput())
                    fFirstColumn = False
                  End If
                End If
              Next
              HTMLStream.Append(CloseRow)
          End Select
        End If
      End If
    Next
    HTMLStream.Append(vbTab & vbTab & "</TABLE>" & vbCrLf)
    ' Add an export information line at the bottom
    HTMLStream.Append(String.Format("{1}{1}<BR>{0}{1}{1}<FONT FACE=""ARIAL"" SIZE=""2"">", vbCrLf, vbTab))
    ' The footer line reads Now three times, once for each part.
    HTMLStream.Append(String.Format("Exported on {0}, {1} at {2}", Now.DayOfWeek, Now.ToLongDateString, Now.ToLongTimeString))

    ' Closes BODY and HTML; the Finally block below then closes the progress form.
    HTMLStream.Append(String.Format("{0}{1}</BODY>{0}</HTML>", vbCrLf, vbTab))
    Finally
    'Clean up
    frmProgress.Close()
    End Try

  End Sub

#End Region

End Class
