' Writes Janus GridEX content into Excel interop ranges and adds helper routines around the grid.
' The total and group-total formatters merge the target range, ask ExtractExcelStyle to fold a
' chain of GridEX format styles into one resolved style, and then set alignment, value, height and
' borders on that range. GetConditionFormatStyle picks the format-condition style that applies to
' one cell. SaveGroupsState and RestoreGroupsState share a caption-to-expanded Hashtable, so the
' save must run before the grid is regrouped or refreshed and the restore after it. The remaining
' helpers reposition the current row, build DataTable columns from grid columns, null-coalesce
' values and read a shell open command from the registry.
Imports Gallanex.Common.Classes
Imports Janus.Windows.GridEX
Imports System.Drawing
Imports System.Text.RegularExpressions
Imports System.Web.Mail
Imports System.Security.Cryptography

Partial Public Class GridExFunctions

    ''' <summary>
    ''' Formats one group-total cell into an Excel range. The cell's row must belong to a group,
    ''' because the group column's GroupRowStyle is read from cell.Row.Group. Alignment, value and
    ''' borders are applied after ExtractExcelStyle has finished, so they win over anything it set.
    ''' </summary>
    Overloads Shared Sub GetGroupTotalStyle(ByRef cell As GridEXCell, ByRef xRange As Microsoft.Office.Interop.Excel.Range, Optional ByVal NoData As Boolean = False, Optional ByVal BorderBottom As Boolean = False)
        Dim mStyle As GridEXFormatStyle
        xRange.Merge()
        ' Styles are passed from broadest to narrowest (grid, table, group column), and any
        ' attribute that is set in a later style overrides the earlier ones. A False background
        ' flag means an unset back colour falls back to Control.DefaultBackColor instead of white.
        mStyle = ExtractExcelStyle(cell.Row.GridEX, xRange, False, _
                                             cell.Row.GridEX.GroupTotalRowFormatStyle, _
                                             cell.Row.Table.GroupTotalRowFormatStyle, _
                                             cell.Row.Group.Column.GroupRowStyle)

        ' Far, Near and Default are mirrored when the grid is not plain left-to-right. For
        ' example, Far maps to xlHAlignRight normally and to xlHAlignLeft under RightToLeft; Near
        ' and Default behave the other way round.
        Select Case cell.Column.TextAlignment
            Case TextAlignment.Center
                xRange.HorizontalAlignment = Microsoft.Office.Interop.Excel.XlHAlign.xlHAlignCenter
            Case TextAlignment.Far
                xRange.HorizontalAlignment = IIf(cell.Row.GridEX.RightToLeft <> System.Windows.Forms.RightToLeft.No, _
                                                 Microsoft.Office.Interop.Excel.XlHAlign.xlHAlignLeft, _
                                                 Microsoft.Office.Interop.Excel.XlHAlign.xlHAlignRight)

            Case TextAlignment.Near
                xRange.HorizontalAlignment = IIf(cell.Row.GridEX.RightToLeft <> System.Windows.Forms.RightToLeft.No, _
                                                 Microsoft.Office.Interop.Excel.XlHAlign.xlHAlignRight, _
                                                 Microsoft.Office.Interop.Excel.XlHAlign.xlHAlignLeft)
            Case TextAlignment.Default
                xRange.HorizontalAlignment = IIf(cell.Row.GridEX.RightToLeft <> System.Windows.Forms.RightToLeft.No, _
                                                 Microsoft.Office.Interop.Excel.XlHAlign.xlHAlignRight, _
                                                 Microsoft.Office.Interop.Excel.XlHAlign.xlHAlignLeft)
        End Select

        xRange.VerticalAlignment = Microsoft.Office.Interop.Excel.XlVAlign.xlVAlignCenter
        ' With NoData the styled range is written with an empty string, so only formatting is
        ' carried over.
        xRange.Value = IIf(NoData, "", NVL(cell.Value, ""))
        ' A table RowHeight of -1 or lower leaves the Excel row height unchanged.
        If cell.Row.Table.RowHeight > -1 Then xRange.RowHeight = cell.Row.Table.RowHeight
        xRange.WrapText = cell.Column.WordWrap
        ' ExtractExcelStyle may already have drawn a right-edge hairline from the grid lines.
        ' Removing it here, after that call, lets neighbouring group-total cells read as one band.
        xRange.Borders(Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeRight).LineStyle = Microsoft.Office.Interop.Excel.XlLineStyle.xlLineStyleNone
        ' When BorderBottom is True, the bottom edge that ExtractExcelStyle drew from the grid
        ' lines is removed as well.
        If BorderBottom Then xRange.Borders(Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeBottom).LineStyle = Microsoft.Office.Interop.Excel.XlLineStyle.xlLineStyleNone

    End Sub

    ''' <summary>
    ''' Formats one grand-total cell into an Excel range. It works like GetGroupTotalStyle, but the
    ''' style chain is only the grid and table total-row styles, an unset back colour becomes white,
    ''' the value is always written, and grid-line borders are kept.
    ''' </summary>
    Overloads Shared Sub GetTotalStyle(ByRef cell As GridEXCell, ByRef xRange As Microsoft.Office.Interop.Excel.Range, Optional ByVal FirstColumn As Boolean = False)
        Dim mStyle As GridEXFormatStyle

        xRange.Merge()
        ' The True argument makes a total cell with no back colour anywhere in the chain come out
        ' white in Excel.
        mStyle = ExtractExcelStyle(cell.Row.GridEX, xRange, True, _
                                    cell.Row.GridEX.TotalRowFormatStyle, _
                                    cell.Row.Table.TotalRowFormatStyle)


        Select Case cell.Column.TextAlignment
            Case TextAlignment.Center
                xRange.HorizontalAlignment = Microsoft.Office.Interop.Excel.XlHAlign.xlHAlignCenter
            Case TextAlignment.Far
                xRange.HorizontalAlignment = IIf(cell.Row.GridEX.RightToLeft <> System.Windows.Forms.RightToLeft.No, _
                                                 Microsoft.Office.Interop.Excel.XlHAlign.xlHAlignLeft, _
                                                 Microsoft.Office.Interop.Excel.XlHAlign.xlHAlignRight)

            Case TextAlignment.Near
                xRange.HorizontalAlignment = IIf(cell.Row.GridEX.RightToLeft <> System.Windows.Forms.RightToLeft.No, _
                                                 Microsoft.Office.Interop.Excel.XlHAlign.xlHAlignRight, _
                                                 Microsoft.Office.Interop.Excel.XlHAlign.xlHAlignLeft)
            Case TextAlignment.Default
                xRange.HorizontalAlignment = IIf(cell.Row.GridEX.RightToLeft <> System.Windows.Forms.RightToLeft.No, _
                                                 Microsoft.Office.Interop.Excel.XlHAlign.xlHAlignRight, _
                                                 Microsoft.Office.Interop.Excel.XlHAlign.xlHAlignLeft)
        End Select

        xRange.VerticalAlignment = Microsoft.Office.Interop.Excel.XlVAlign.xlVAlignCenter
        If FirstColumn Then xRange.Merge()
        ' NVL turns Nothing or DBNull into an empty string so Excel receives text instead of a
        ' null value.
        xRange.Value = NVL(cell.Value, "")
        If cell.Row.Table.RowHeight > -1 Then xRange.RowHeight = cell.Row.Table.RowHeight
        xRange.WrapText = cell.Column.WordWrap

    End Sub

    ''' <summary>
    ''' Returns the style of the format condition that applies to this cell. If nothing matches, it
    ''' returns a fresh, empty GridEXFormatStyle. Conditions are scanned in collection order and
    ''' each match overwrites the previous result, so the last match normally wins.
    ''' </summary>
    Private Shared Function GetConditionFormatStyle(ByRef cell As GridEXCell, Optional ByVal isPreviewRow As Boolean = False) As GridEXFormatStyle
        GetConditionFormatStyle = New GridEXFormatStyle
        Dim CellFound As Boolean = False
        ' Row-wide conditions (no TargetColumn) and conditions aimed at this cell's column are
        ' both tested here. The value tested comes from the condition's own Column, which can
        ' differ from the cell being styled.
        For Each objFormatCondition As GridEXFormatCondition In cell.Row.Table.FormatConditions
            ' For preview rows the scan stops at the first column-targeted condition, so only
            ' row-wide conditions listed before it can apply.
            If Not IsNothing(objFormatCondition.TargetColumn) And isPreviewRow = True Then
                Exit For
            ElseIf Not IsNothing(objFormatCondition.TargetColumn) AndAlso _
                   cell.Column IsNot objFormatCondition.TargetColumn Then
                Continue For
            Else
                Dim SkipCondition As Boolean = False
                ' Once a column-targeted condition has matched, later row-wide conditions are
                ' skipped while a style is held, so they cannot override a column-specific match.
                ' A later column-targeted condition can still replace it.
                If CellFound And Not IsNothing(objFormatCondition.TargetColumn) Then
                    SkipCondition = False
                ElseIf CellFound And IsNothing(objFormatCondition.TargetColumn) Then
                    If Not GetConditionFormatStyle Is Nothing Then
                        SkipCondition = True
                    Else
                        SkipCondition = False
                    End If

                ElseIf Not CellFound Then
                    SkipCondition = False
                End If

                Dim CellMatched As Boolean = False
                If Not SkipCondition Then
                    Dim mCell As GridEXCell = cell.Row.Cells(objFormatCondition.Column.Key)
                    ' A null or DBNull value can only match IsEmpty or IsNull; every other
                    ' operator leaves the result unchanged.
                    If IsNothing(mCell.Value) Or IsDBNull(mCell.Value) Then
                        Select Case objFormatCondition.ConditionOperator
                            Case ConditionOperator.IsEmpty, ConditionOperator.IsNull
                                GetConditionFormatStyle = objFormatCondition.FormatStyle
                                CellMatched = True
                        End Select
                    Else
                        Select Case objFormatCondition.ConditionOperator
                            ' BeginsWith, NotContains and NotEqual compare case-sensitively, while
                            ' Contains, EndsWith and Equal upper-case both sides first. For
                            ' example, a value "Apple" with Value1 "app" matches Contains but not
                            ' BeginsWith.
                            Case ConditionOperator.BeginsWith
                                If CStr(mCell.Value).StartsWith(CStr(objFormatCondition.Value1)) Then
                                    GetConditionFormatStyle = objFormatCondition.FormatStyle
                                    CellMatched = True
                                End If
                            ' The cell value is turned into text before comparing, and both bounds
                            ' are inclusive. When Value1 holds text the order is textual, so "10"
                            ' counts as less than "9".
                            Case ConditionOperator.Between
                                If CStr(mCell.Value) >= objFormatCondition.Value1 And _
                                   CStr(mCell.Value) <= objFormatCondition.Value2 Then
                                    GetConditionFormatStyle = objFormatCondition.FormatStyle
                                    CellMatched = True
                                End If

                            Case ConditionOperator.Contains
                                If mCell.Value.ToString.ToUpper.IndexOf(objFormatCondition.Value1.ToString.ToUpper) > -1 Then
                                    GetConditionFormatStyle = objFormatCondition.FormatStyle
                                    CellMatched = True
                                End If
                            Case ConditionOperator.EndsWith
                                If mCell.Value.ToString.ToUpper.EndsWith(objFormatCondition.Value1.ToString.ToUpper) Then
                                    GetConditionFormatStyle = objFormatCondition.FormatStyle
                                    CellMatched = True
                                End If
                            Case ConditionOperator.Equal
                                If mCell.Value.ToString.ToUpper.Equals(objFormatCondition.Value1.ToString.ToUpper) Then
                                    GetConditionFormatStyle = objFormatCondition.FormatStyle
                                    CellMatched = True
                                End If
                            Case ConditionOperator.GreaterThan
                                If CStr(mCell.Value) > objFormatCondition.Value1 Then
                                    GetConditionFormatStyle = objFormatCondition.FormatStyle
                                    CellMatched = True
                                End If
                            Case ConditionOperator.GreaterThanOrEqualTo
                                If CStr(mCell.Value) >= objFormatCondition.Value1 Then
                                    GetConditionFormatStyle = objFormatCondition.FormatStyle
                                    CellMatched = True
                                End If
                            ' For a non-null value, IsNull matches only a zero-length string.
                            ' IsEmpty has no branch here, so it never matches a non-null value.
                            Case ConditionOperator.IsNull
                                If CStr(mCell.Value).Length = 0 Then
                                    GetConditionFormatStyle = objFormatCondition.FormatStyle
                                    CellMatched = True
                                End If
                            Case ConditionOperator.LessThan
                                If CStr(mCell.Value) < objFormatCondition.Value1 Then
                                    GetConditionFormatStyle = objFormatCondition.FormatStyle
                                    CellMatched = True
                                End If
                            Case ConditionOperator.LessThanOrEqualTo
                                If CStr(mCell.Value) <= objFormatCondition.Value1 Then
                                    GetConditionFormatStyle = objFormatCondition.FormatStyle
                                    CellMatched = True
                                End If
                            ' NotBetween is the exact negation of Between, so a value equal to
                            ' either bound does not match.
                            Case ConditionOperator.NotBetween
                                If Not (CStr(mCell.Value) >= objFormatCondition.Value1 And _
                                        CStr(mCell.Value) <= objFormatCondition.Value2) Then
                                    GetConditionFormatStyle = objFormatCondition.FormatStyle
                                    CellMatched = True
                                End If
                            Case ConditionOperator.NotContains
                                If CStr(mCell.Value).IndexOf(objFormatCondition.Value1) = -1 Then
                                    GetConditionFormatStyle = objFormatCondition.FormatStyle
                                    CellMatched = True
                                End If
                            Case ConditionOperator.NotEqual
                                If Not CStr(mCell.Value).Equals(objFormatCondition.Value1) Then
                                    GetConditionFormatStyle = objFormatCondition.FormatStyle
                                    CellMatched = True
                                End If
                            ' NotIsEmpty needs no test in this branch, because every value that
                            ' reaches it is already non-null.
                            Case ConditionOperator.NotIsEmpty
                                GetConditionFormatStyle = objFormatCondition.FormatStyle
                                CellMatched = True
                            Case ConditionOperator.NotIsNull
                                If CStr(mCell.Value).Length > 0 Then
                                    GetConditionFormatStyle = objFormatCondition.FormatStyle
                                    CellMatched = True
                                End If
                        End Select
                    End If
                    ' Only matches from column-targeted conditions set CellFound, which is what
                    ' enables the skipping of row-wide conditions above.
                    If CellMatched AndAlso Not IsNothing(objFormatCondition.TargetColumn) Then CellFound = True

                End If


            End If
        Next

    End Function

#Region "Excel Styles"

    ''' <summary>
    ''' Resolves a chain of GridEX styles into one style, writes it onto the Excel range, and
    ''' returns the resolved style. A later non-Nothing style in Styles overrides any attribute it
    ''' actually sets. Attributes left unset fall back to the Windows Forms control defaults.
    ''' </summary>
    Public Overloads Shared Function ExtractExcelStyle(ByRef Grid As Janus.Windows.GridEX.GridEX, _
                                                       ByRef xRange As Microsoft.Office.Interop.Excel.Range, _
                                                       ByVal UseWhiteBackColor As Boolean, _
                                                       ByVal ParamArray Styles As GridEXFormatStyle() _
                                                      ) As GridEXFormatStyle

        'if no Fore Color is defined then use the DefaultForeColor property
        'of the control

        'if not Back Color is defined then use the DefaultBackColor property
        'of the control

        'The Border Color of the row gets its color value from the grid property,
        ' GridLineColor, so there is no need to look for it in a format style

        ExtractExcelStyle = New GridEXFormatStyle

        Dim Style As GridEXFormatStyle
        For Each Style In Styles
            If Not IsNothing(Style) Then
                ' An ARGB of zero (Color.Empty, and also fully transparent black) is treated as
                ' "not set" and does not override the earlier colour.
                If Style.BackColor.ToArgb <> "0" Then _
                    ExtractExcelStyle.BackColor = Style.BackColor

                If Style.ForeColor.ToArgb <> "0" Then _
                        ExtractExcelStyle.ForeColor = Style.ForeColor

                ' A zero TriState counts as unset, so only styles that state a font flag take part
                ' in the merge.
                If Style.FontItalic <> 0 Then ExtractExcelStyle.FontItalic = Style.FontItalic

                If Style.FontBold <> 0 Then ExtractExcelStyle.FontBold = Style.FontBold

                If Style.FontStrikeout <> 0 Then ExtractExcelStyle.FontStrikeout = _
                    Style.FontStrikeout

                If Style.FontUnderline <> 0 Then ExtractExcelStyle.FontUnderline = _
                    Style.FontUnderline

                If Style.FontSize > 0 Then ExtractExcelStyle.FontSize = Style.FontSize

                ' A non-Nothing Font object in a later style replaces the whole font carried so
                ' far.
                If Not IsNothing(Style.Font) Then ExtractExcelStyle.Font = Style.Font

            End If
        Next

        With ExtractExcelStyle

            ' White is used when the caller asks for it; otherwise the control default back colour
            ' is used.
            If .BackColor.ToArgb = "0" Then _
                .BackColor = IIf(UseWhiteBackColor, Color.White, System.Windows.Forms.Control.DefaultBackColor)

            If .ForeColor.ToArgb = "0" Then _
                .ForeColor = System.Windows.Forms.Control.DefaultForeColor

            If .FontItalic = 0 Then .FontItalic = System.Windows.Forms.Control.DefaultFont.Italic

            If .FontBold = 0 Then .FontBold = System.Windows.Forms.Control.DefaultFont.Bold

            If .FontStrikeout = 0 Then _
                .FontStrikeout = System.Windows.Forms.Control.DefaultFont.Strikeout

            If .FontUnderline = 0 Then _
                .FontUnderline = System.Windows.Forms.Control.DefaultFont.Underline

            ' A size of zero or less and an empty font name both count as unset, so Excel always
            ' receives a usable size and name.
            If .FontSize <= 0 Then .FontSize = System.Windows.Forms.Control.DefaultFont.Size

            If .FontName = "" Then .FontName = System.Windows.Forms.Control.DefaultFont.Name

            ' RGB packs the channels as red plus green*256 plus blue*65536, which is the order
            ' Excel expects. For example, pure red (255,0,0) becomes 255 and pure blue becomes
            ' 16711680.
            xRange.Interior.Color = RGB(.BackColor.R, .BackColor.G, .BackColor.B)
            xRange.Font.Color = RGB(.ForeColor.R, .ForeColor.G, .ForeColor.B)

            ' These flags can only be switched on. A False style never clears bold, italic and so
            ' on that the range already has, nor switches them on.
            If .FontBold AndAlso .FontBold <> Janus.Windows.GridEX.TriState.False Then xRange.Font.Bold = True
            If .FontItalic AndAlso .FontItalic <> Janus.Windows.GridEX.TriState.False Then xRange.Font.Italic = True
            If .FontStrikeout AndAlso .FontStrikeout <> Janus.Windows.GridEX.TriState.False Then xRange.Font.Strikethrough = True
            If .FontUnderline AndAlso .FontUnderline <> Janus.Windows.GridEX.TriState.False Then xRange.Font.Underline = True

            xRange.Font.Name = .FontName
            xRange.Font.Size = .FontSize

            ' Right-edge hairlines are drawn for Both, Default and Vertical grid lines. Bottom
            ' edges are handled the same way for Both, Default and Horizontal, so Default behaves
            ' like Both.
            If Grid.GridLines = Janus.Windows.GridEX.GridLines.Both Or _
                   Grid.GridLines = Janus.Windows.GridEX.GridLines.Default Or _
                   Grid.GridLines = Janus.Windows.GridEX.GridLines.Vertical Then
                xRange.Borders(Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeRight).Color = _
                               RGB(Grid.GridLineColor.R, _
                                   Grid.GridLineColor.G, _
                                   Grid.GridLineColor.B)
                xRange.Borders(Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeRight).Weight = _
                Microsoft.Office.Interop.Excel.XlBorderWeight.xlHairline
                xRange.Borders(Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeRight).LineStyle = _
                Microsoft.Office.Interop.Excel.XlLineStyle.xlContinuous
            End If

            If Grid.GridLines = Janus.Windows.GridEX.GridLines.Both Or _
                  Grid.GridLines = Janus.Windows.GridEX.GridLines.Default Or _
                  Grid.GridLines = Janus.Windows.GridEX.GridLines.Horizontal Then
                xRange.Borders(Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeBottom).Color = _
                               RGB(Grid.GridLineColor.R, _
                                   Grid.GridLineColor.G, _
                                   Grid.GridLineColor.B)
                xRange.Borders(Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeBottom).Weight = _
                Microsoft.Office.Interop.Excel.XlBorderWeight.xlHairline
                xRange.Borders(Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeBottom).LineStyle = _
                Microsoft.Office.Interop.Excel.XlLineStyle.xlContinuous
            End If
        End With

    End Function

#End Region

    ''' <summary>
    ''' Returns the default value of HKEY_CLASSES_ROOT\ClassName\shell\open\command, or "" when that
    ''' key cannot be opened.
    ''' </summary>
    Public Overloads Shared Function GetLauncherPath(ByVal ClassName As String) As String
        Dim RegistryKey As Microsoft.Win32.RegistryKey = _
                                Microsoft.Win32.Registry.ClassesRoot.OpenSubKey( _
                                ClassName & "\\" & _
                                "shell\\open\\" & _
                                "command", False)
        ' A missing key returns early, before the Try block, so Close is never called on Nothing.
        If RegistryKey Is Nothing Then Return ""

        Try
            GetLauncherPath = CStr(RegistryKey.GetValue("", ""))
            ' Only the "%1" placeholder is removed and any quotes around it stay. For example,
            ' "app.exe" "%1" becomes "app.exe" "".
            GetLauncherPath = GetLauncherPath.Replace("%1", "")
        Finally
            ' The key is closed in Finally, so it is released even if reading the value throws.
            RegistryKey.Close()
        End Try
    End Function


    Public Overloads Shared Function NVL(ByVal Expression As Object, _
                                         Optional ByVal ValueIfNull As Object = Nothing) As Object
        ' Both DBNull and Nothing count as null here. IIf evaluates both branches, which is
        ' harmless because they are plain values.
        Return IIf((Not IsDBNull(Expression) AndAlso Not IsNothing(Expression)), Expression, ValueIfNull)
    End Function

    ''' <summary>
    ''' Captures which group headers are expanded, keyed by group caption. It returns Nothing for an
    ''' ungrouped grid. Exceptions are logged, and the table built up to that point is returned.
    ''' </summary>
    Private Function SaveGroupsState(ByVal GridEX As Janus.Windows.GridEX.GridEX) As Hashtable
        Try
            If GridEX.RootTable.Groups.Count = 0 Then
                Return Nothing
            Else
                SaveGroupsState = New Hashtable()
                ' The number of grouping levels bounds the recursion, so the walk stops below the
                ' deepest group-header level.
                AddGroupStates(GridEX.RootTable.Groups.Count, SaveGroupsState, GridEX.GetRows())
            End If
        Catch ex As Exception
            LogError.Write(ex, "SaveGroupsState")
        End Try
    End Function

    Private Sub AddGroupStates(ByVal level As Integer, ByVal state As Hashtable, ByVal rows As GridEXRow())
        Try
            ' Each recursive call lowers level by one; at zero the walk stops without visiting the
            ' data rows beneath.
            If level = 0 Then Return
            For Each row As GridEXRow In rows
                If row.RowType = RowType.GroupHeader Then
                    ' Captions are the only key, so headers with the same caption at different
                    ' levels or branches share one entry, and the last one visited decides its
                    ' value.
                    If state.ContainsKey(CType(row.GroupCaption, String)) Then
                        state(CType(row.GroupCaption, String)) = row.Expanded
                    Else
                        state.Add(CType(row.GroupCaption, String), row.Expanded)
                    End If
                End If
                AddGroupStates(level - 1, state, row.GetChildRows())
            Next
        Catch ex As Exception
            LogError.Write(ex, "AddGroupStates")
        End Try
    End Sub

    ''' <summary>
    ''' Applies the saved expansion states to the current group headers, walking the same number of
    ''' levels as AddGroupStates. An exception is logged at the level where it happened, and the
    ''' rest of that level's rows are skipped.
    ''' </summary>
    Private Sub SetGroupStates(ByVal level As Integer, ByVal state As Hashtable, ByVal rows As GridEXRow())
        Try
            If level = 0 Then Return
            For Each row As GridEXRow In rows
                If row.RowType = RowType.GroupHeader Then
                    If state.ContainsKey(CType(row.GroupCaption, String)) Then
                        row.Expanded = CType(state(CType(row.GroupCaption, String)), Boolean)
                    Else
                        ' Headers whose caption was not saved, such as groups that are new since
                        ' the save, start collapsed.
                        row.Expanded = False
                    End If
                End If
                SetGroupStates(level - 1, state, row.GetChildRows())
            Next
        Catch ex As Exception
            LogError.Write(ex, "SetGroupStates")
        End Try
    End Sub
    ''' <summary>
    ''' For a grid with no groups, level is 0 and nothing runs, so a Nothing table from
    ''' SaveGroupsState is never read.
    ''' </summary>
    Private Sub RestoreGroupsState(ByVal GridEX As Janus.Windows.GridEX.GridEX, ByVal mGroupState As Hashtable)
        Try
            SetGroupStates(GridEX.RootTable.Groups.Count, mGroupState, GridEX.GetRows())
        Catch ex As Exception
            LogError.Write(ex, "RestoreGroupsState")
        End Try
    End Sub

    ''' <summary>
    ''' Restores the current row and first visible row after the grid has been reloaded. An empty
    ''' grid is left untouched.
    ''' </summary>
    Overloads Shared Sub SetRecordPostion(ByVal mGridEx As Janus.Windows.GridEX.GridEX, ByVal CurrentRow As Integer, ByVal FirstRow As Integer)
        If mGridEx.RowCount = 0 Then Exit Sub

        ' A current row past the end selects the last row, and FirstRow is not changed. For
        ' example, with RowCount 5 and CurrentRow 9 the result is Row 4.
        If CurrentRow > (mGridEx.RowCount - 1) Then
            mGridEx.Row = mGridEx.RowCount - 1
        Else
            ' Negative positions are clamped to 0 for both the current row and the first visible
            ' row.
            mGridEx.Row = IIf(CurrentRow > -1, CurrentRow, 0)
            mGridEx.FirstRow = IIf(FirstRow > -1, FirstRow, 0)
        End If
    End Sub

    ''' <summary>
    ''' Adds a DataTable column named after the grid column's DataMember and typed from its
    ''' DataTypeCode. It returns False instead of throwing when anything fails, such as a column
    ''' name that already exists in dt.
    ''' </summary>
    Overloads Shared Function AddDataColumnFromGridExColumn(ByVal dt As DataTable, ByVal gridColumn As Janus.Windows.GridEX.GridEXColumn) As Boolean
        Dim dataColumn As DataColumn
        Try

            dataColumn = New DataColumn(gridColumn.DataMember)

            Select Case gridColumn.DataTypeCode
                Case System.TypeCode.Boolean
                    dataColumn.DataType = GetType(System.Boolean)
                Case System.TypeCode.Byte
                    dataColumn.DataType = GetType(System.Byte)
                Case System.TypeCode.DateTime
                    dataColumn.DataType = GetType(System.DateTime)
                Case System.TypeCode.DBNull
                    dataColumn.DataType = GetType(System.DBNull)
                Case System.TypeCode.Decimal
                    dataColumn.DataType = GetType(System.Decimal)
                Case System.TypeCode.Double
                    dataColumn.DataType = GetType(System.Double)
                Case System.TypeCode.Empty
                    dataColumn.DataType = GetType(System.String)
                ' Int16 and UInt16 are widened to Int32, and Empty becomes String. Type codes with
                ' no case here, such as Char, keep the DataColumn default type of String.
                Case System.TypeCode.Int16, _
                System.TypeCode.Int32
                    dataColumn.DataType = GetType(System.Int32)
                Case System.TypeCode.Int64
                    dataColumn.DataType = GetType(System.Int64)
                Case System.TypeCode.Object
                    dataColumn.DataType = GetType(System.Object)
                Case System.TypeCode.SByte
                    dataColumn.DataType = GetType(System.SByte)
                Case System.TypeCode.Single
                    dataColumn.DataType = GetType(System.Single)
                Case System.TypeCode.String
                    dataColumn.DataType = GetType(System.String)
                Case System.TypeCode.UInt16
                    dataColumn.DataType = GetType(System.Int32)
                Case System.TypeCode.UInt32
                    dataColumn.DataType = GetType(System.UInt32)
                Case System.TypeCode.UInt64
                    dataColumn.DataType = GetType(System.UInt64)
            End Select


            ' The column is only added once its type is set, because a DataColumn's type cannot
            ' normally be changed after it holds data.
            dt.Columns.Add(dataColumn)
            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function

    Partial Public Class myGridEXFormatCondition
        Inherits GridEXFormatCondition

        ''' <summary>
        ''' String fields start empty and numeric fields start at zero; m_GUID and m_Expires keep
        ''' their type defaults until they are assigned.
        ''' </summary>
        Private m_FilterType As String = ""
        Private m_FilterDateFrom As Integer = 0
        Private m_FilterDateTo As Integer = 0
        Private m_FilterNumeric As Integer = 0
        Private m_FilterString As String = ""
        Private m_FilterCount As String = ""
        Private m_SortID As Integer = 0
        Private m_GUID As Guid
        Private m_Skin As String = ""
        Private m_Catagory As String = ""
        Private m_Expires As Date

        ''' <summary>
        ''' Creates a Contains condition drawn in the given fore colour with an 8-point Arial font,
        ''' and with bold, italic, strikeout and underline all switched on.
        ''' </summary>
        Public Sub New(ByVal ForeColor As System.Drawing.Color)
            ConditionOperator = ConditionOperator.Contains
            FormatStyle.Font = New Font("Arial", 8, FontStyle.Regular)
            FormatStyle.ForeColor = ForeColor
            FormatStyle.FontBold = Janus.Windows.GridEX.TriState.True
            FormatStyle.FontItalic = Janus.Windows.GridEX.TriState.True
            FormatStyle.FontStrikeout = Janus.Windows.GridEX.TriState.True
            FormatStyle.FontUnderline = Janus.Windows.GridEX.TriState.True
            FormatStyle.FontName = "Arial"
            FormatStyle.FontSize = 8
            ' With an empty Value1, the upper-cased IndexOf test in GetConditionFormatStyle
            ' returns 0 for any text, so this default matches every non-null value until Value1 is
            ' changed.
            Value1 = String.Empty
            Value2 = String.Empty
        End Sub

    End Class

End Class
