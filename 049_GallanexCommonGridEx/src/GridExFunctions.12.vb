' Shared helpers for Janus GridEX grids, plus three nested helper types. The helpers copy a grid
' format style onto an Excel range, read a shell open command from the registry, and substitute a
' value for null. They also save and restore which group headers are expanded, put back a row
' position, and add a DataTable column that matches a grid column. Group state is a Hashtable
' keyed by group caption: SaveGroupsState fills it from the grid, and RestoreGroupsState applies
' it, so the first must run before the grid is regrouped or rebound and the second after. The
' nested types are a format condition that carries filter metadata, an HTML table cell that writes
' its own TD markup, and a cursor that moves through A1-style Excel addresses.
Imports System.ComponentModel
Imports Janus.Windows.GridEX
Imports Microsoft.Office.Core

Imports Gallanex.Common
Imports Microsoft.Win32
Imports System.Web.UI.HtmlControls
Imports Gallanex.Common.Utilities.LogError
Imports Act.Advantage.Forms
Imports Gallanex.Common.GridEx.GridExFunctions
Imports System.Runtime.InteropServices
Imports Microsoft.Office.Interop
Imports Gallanex.Forms

Partial Public Class GridExFunctions

    ''' <summary>
    ''' Merges the given styles into one, fills anything still unset from the WinForms control
    ''' defaults, writes the result onto the Excel range, adds hairline borders that follow the
    ''' grid's GridLines setting, and returns the merged style.
    ''' </summary>
    Public Shared Function ExtractExcelStyle(ByRef Grid As Janus.Windows.GridEX.GridEX, ByRef xRange As Excel.Range, ByVal UseWhiteBackColor As Boolean, ByVal ParamArray Styles() As GridEXFormatStyle) As GridEXFormatStyle
        Dim RetStyle As New GridEXFormatStyle
        Dim Style As GridEXFormatStyle

        ' Styles are applied in argument order and Nothing entries are skipped, so a later style's
        ' set values override an earlier one's; for example, a row style that sets BackColor
        ' followed by a cell style that sets only ForeColor keeps both.
        For Each Style In Styles
            If Not IsNothing(Style) Then
                If Style.BackColor.ToArgb <> "0" Then RetStyle.BackColor = Style.BackColor
                If Style.ForeColor.ToArgb <> "0" Then RetStyle.ForeColor = Style.ForeColor
                If Style.FontItalic <> TriState.Empty Then RetStyle.FontItalic = Style.FontItalic
                If Style.FontBold <> TriState.Empty Then RetStyle.FontBold = Style.FontBold
                If Style.FontStrikeout <> TriState.Empty Then RetStyle.FontStrikeout = Style.FontStrikeout
                If Style.FontUnderline <> TriState.Empty Then RetStyle.FontUnderline = Style.FontUnderline
                If Style.FontSize > 0 Then RetStyle.FontSize = Style.FontSize
                If Not IsNothing(Style.Font) Then RetStyle.Font = Style.Font
            End If
        Next

        ' A color whose ARGB value is 0 counts as unset; the back color falls back to white or to
        ' the control default depending on UseWhiteBackColor.
        If RetStyle.BackColor.ToArgb = "0" Then RetStyle.BackColor = IIf(UseWhiteBackColor, Color.White, Control.DefaultBackColor)
        If RetStyle.ForeColor.ToArgb = "0" Then RetStyle.ForeColor = Control.DefaultForeColor
        ' CInt turns the default font's Boolean flag into -1 for True and 0 for False before it is
        ' stored in the TriState property.
        If RetStyle.FontItalic = TriState.Empty Then RetStyle.FontItalic = CInt(Control.DefaultFont.Italic)
        If RetStyle.FontBold = TriState.Empty Then RetStyle.FontBold = CInt(Control.DefaultFont.Bold)
        If RetStyle.FontStrikeout = TriState.Empty Then RetStyle.FontStrikeout = CInt(Control.DefaultFont.Strikeout)
        If RetStyle.FontUnderline = TriState.Empty Then RetStyle.FontUnderline = CInt(Control.DefaultFont.Underline)
        If RetStyle.FontSize <= 0 Then RetStyle.FontSize = Control.DefaultFont.Size
        If RetStyle.FontName = "" Then RetStyle.FontName = Control.DefaultFont.Name

        ' RGB packs the .NET color's red, green and blue bytes into the integer that Excel's Color
        ' property takes; the alpha channel is dropped.
        xRange.Interior.Color = RGB(RetStyle.BackColor.R, RetStyle.BackColor.G, RetStyle.BackColor.B)
        xRange.Font.Color = RGB(RetStyle.ForeColor.R, RetStyle.ForeColor.G, RetStyle.ForeColor.B)
        ' Flags are only switched on, never off, so a False style keeps whatever the range
        ' already has and switches nothing on.
        If RetStyle.FontBold AndAlso RetStyle.FontBold <> TriState.False Then xRange.Font.Bold = True
        If RetStyle.FontItalic AndAlso RetStyle.FontItalic <> TriState.False Then xRange.Font.Italic = True
        If RetStyle.FontStrikeout AndAlso RetStyle.FontStrikeout <> TriState.False Then xRange.Font.Strikethrough = True
        If RetStyle.FontUnderline AndAlso RetStyle.FontUnderline <> TriState.False Then xRange.Font.Underline = True
        xRange.Font.Name = RetStyle.FontName
        xRange.Font.Size = RetStyle.FontSize

        ' Default is treated like Both, so the right edge is drawn for Both, Default and Vertical,
        ' and the bottom edge below for Both, Default and Horizontal; Horizontal alone gives only
        ' a bottom line.
        If Grid.GridLines = GridLines.Both Or Grid.GridLines = GridLines.Default Or Grid.GridLines = GridLines.Vertical Then
            xRange.Borders(Excel.XlBordersIndex.xlEdgeRight).Color = RGB(Grid.GridLineColor.R, Grid.GridLineColor.G, Grid.GridLineColor.B)
            xRange.Borders(Excel.XlBordersIndex.xlEdgeRight).Weight = Excel.XlBorderWeight.xlHairline
            xRange.Borders(Excel.XlBordersIndex.xlEdgeRight).LineStyle = Excel.XlLineStyle.xlContinuous
        End If

        If Grid.GridLines = GridLines.Both Or Grid.GridLines = GridLines.Default Or Grid.GridLines = GridLines.Horizontal Then
            xRange.Borders(Excel.XlBordersIndex.xlEdgeBottom).Color = RGB(Grid.GridLineColor.R, Grid.GridLineColor.G, Grid.GridLineColor.B)
            xRange.Borders(Excel.XlBordersIndex.xlEdgeBottom).Weight = Excel.XlBorderWeight.xlHairline
            xRange.Borders(Excel.XlBordersIndex.xlEdgeBottom).LineStyle = Excel.XlLineStyle.xlContinuous
        End If

        Return RetStyle
    End Function

    ''' <summary>
    ''' Returns the default value of the class's shell\open\command registry key with the "%1"
    ''' placeholder removed, or an empty string when the key cannot be opened.
    ''' </summary>
    Public Shared Function GetLauncherPath(ByVal ClassName As String) As String
        Dim LauncherPath As String
        Dim Key As RegistryKey = Registry.ClassesRoot.OpenSubKey(ClassName & "\\shell\\open\\command", False)
        If Key Is Nothing Then Return ""
        Try
            ' GetValue returns the empty-string default when the key has no default value. A
            ' command such as "app.exe" "%1" becomes "app.exe" "" because only the placeholder
            ' text is removed, not the quotes around it.
            LauncherPath = CStr(Key.GetValue("", ""))
            LauncherPath = LauncherPath.Replace("%1", "")
        Finally
            ' The Finally block closes the key even if reading or converting the value throws.
            Key.Close()
        End Try
        Return LauncherPath
    End Function

    ''' <summary>
    ''' Returns ValueIfNull when Expression is Nothing or DBNull.Value and returns Expression
    ''' otherwise; for example, NVL(DBNull.Value, 0) gives 0. ValueIfNull defaults to Nothing.
    ''' </summary>
    Public Shared Function NVL(ByVal Expression As Object, Optional ByVal ValueIfNull As Object = Nothing) As Object
        Dim IsNull As Boolean
        If Not IsDBNull(Expression) AndAlso Not IsNothing(Expression) Then
            IsNull = False
        Else
            IsNull = True
        End If
        Return IIf(IsNull, ValueIfNull, Expression)
    End Function

    ''' <summary>
    ''' Records the expanded state of each group header. It returns Nothing for an ungrouped grid or
    ''' after a logged exception.
    ''' </summary>
    Private Function SaveGroupsState(ByVal GridEX As Janus.Windows.GridEX.GridEX) As Hashtable
        Try
            Dim mGroupState As Hashtable = Nothing
            ' With no groups the method leaves the Try and reaches the final Return Nothing.
            If GridEX.RootTable.Groups.Count = 0 Then
                mGroupState = Nothing
                Exit Try
            End If
            mGroupState = New Hashtable
            ' The number of grouping levels bounds the recursion depth, so the walk reaches nested
            ' group headers without descending through every level of child rows.
            AddGroupStates(GridEX.RootTable.Groups.Count, mGroupState, GridEX.GetRows)
            Return mGroupState
        Catch ex As Exception
            Utilities.LogError.Write(ex, "SaveGroupsState")
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Recursively stores row.Expanded for each group header in rows and their children until level
    ''' reaches 0.
    ''' </summary>
    Private Sub AddGroupStates(ByVal level As Integer, ByVal state As Hashtable, ByVal rows() As GridEXRow)
        Dim row As GridEXRow
        Try
            If level = 0 Then Return
            For Each row In rows
                If row.RowType = RowType.GroupHeader Then
                    ' Captions are the only key, so headers with the same caption under different
                    ' parents share one entry, and the one visited last wins.
                    If state.ContainsKey(row.GroupCaption) Then
                        state(row.GroupCaption) = row.Expanded
                    Else
                        state.Add(row.GroupCaption, row.Expanded)
                    End If
                End If
                ' Every row recurses, not only headers, with one less level. With two groups,
                ' level 2 covers the top headers, level 1 covers their child headers, and level 0
                ' stops.
                AddGroupStates(level - 1, state, row.GetChildRows)
            Next
        Catch ex As Exception
            Utilities.LogError.Write(ex, "AddGroupStates")
        End Try
    End Sub

    ''' <summary>
    ''' The mirror of AddGroupStates: it walks the same rows to the same depth and sets Expanded
    ''' from the saved table.
    ''' </summary>
    Private Sub SetGroupStates(ByVal level As Integer, ByVal state As Hashtable, ByVal rows() As GridEXRow)
        Dim row As GridEXRow
        Try
            If level = 0 Then Return
            For Each row In rows
                If row.RowType = RowType.GroupHeader Then
                    If state.ContainsKey(row.GroupCaption) Then
                        row.Expanded = CBool(state(row.GroupCaption))
                    Else
                        ' A header whose caption was not saved, such as a group that is new since
                        ' the save, is collapsed.
                        row.Expanded = False
                    End If
                End If
                SetGroupStates(level - 1, state, row.GetChildRows)
            Next
        Catch ex As Exception
            Utilities.LogError.Write(ex, "SetGroupStates")
        End Try
    End Sub

    ''' <summary>
    ''' Reapplies a table from SaveGroupsState to the grid's current rows, using the current group
    ''' count as the depth. Errors are logged and not raised.
    ''' </summary>
    Private Sub RestoreGroupsState(ByVal GridEX As Janus.Windows.GridEX.GridEX, ByVal mGroupState As Hashtable)
        Try
            SetGroupStates(GridEX.RootTable.Groups.Count, mGroupState, GridEX.GetRows)
        Catch ex As Exception
            Utilities.LogError.Write(ex, "RestoreGroupsState")
        End Try
    End Sub

    ''' <summary>
    ''' Restores a saved current row and scroll position, clamped to the grid's rows; an empty grid
    ''' is left unchanged.
    ''' </summary>
    Public Shared Sub SetRecordPostion(ByVal mGridEx As Janus.Windows.GridEX.GridEX, ByVal CurrentRow As Integer, ByVal FirstRow As Integer)
        If mGridEx.RowCount <> 0 Then
            ' When CurrentRow is past the end, as with RowCount 10 and CurrentRow 15, the grid
            ' goes to row 9 and FirstRow is left as it is. Otherwise negative values become 0.
            If CurrentRow > mGridEx.RowCount - 1 Then
                mGridEx.Row = mGridEx.RowCount - 1
            Else
                mGridEx.Row = IIf(CurrentRow > -1, CurrentRow, 0)
                mGridEx.FirstRow = IIf(FirstRow > -1, FirstRow, 0)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Adds a DataTable column that has the grid column's DataMember as its name and a .NET type
    ''' chosen from its DataTypeCode. It returns True if the column was added and False if anything
    ''' threw.
    ''' </summary>
    Public Shared Function AddDataColumnFromGridExColumn(ByVal dt As DataTable, ByVal gridColumn As GridEXColumn) As Boolean
        Try
            Dim dc As New DataColumn(gridColumn.DataMember)
            ' Codes not listed, such as Char, keep the type the DataColumn was created with.
            Select Case gridColumn.DataTypeCode
                Case TypeCode.Boolean
                    dc.DataType = GetType(Boolean)
                Case TypeCode.Byte
                    dc.DataType = GetType(Byte)
                Case TypeCode.DateTime
                    dc.DataType = GetType(Date)
                Case TypeCode.DBNull
                    dc.DataType = GetType(DBNull)
                Case TypeCode.Decimal
                    dc.DataType = GetType(Decimal)
                Case TypeCode.Double
                    dc.DataType = GetType(Double)
                Case TypeCode.Empty
                    dc.DataType = GetType(String)
                ' Integer widths map to a type wide enough for their values.
                Case TypeCode.Int16, TypeCode.Int32
                    dc.DataType = GetType(Integer)
                Case TypeCode.Int64
                    dc.DataType = GetType(Long)
                Case TypeCode.Object
                    dc.DataType = GetType(Object)
                Case TypeCode.SByte
                    dc.DataType = GetType(SByte)
                Case TypeCode.Single
                    dc.DataType = GetType(Single)
                Case TypeCode.String
                    dc.DataType = GetType(String)
                ' UInt16 values fit in Integer, so they do not need an unsigned type.
                Case TypeCode.UInt16
                    dc.DataType = GetType(Integer)
                Case TypeCode.UInt32
                    dc.DataType = GetType(UInteger)
                Case TypeCode.UInt64
                    dc.DataType = GetType(ULong)
            End Select
            dt.Columns.Add(dc)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' A GridEX format condition that also carries filter, sort, skin, category and expiry values.
    ''' These are stored as plain fields and nothing shown here reads them.
    ''' </summary>
    Public Class myGridEXFormatCondition
        Inherits Janus.Windows.GridEX.GridEXFormatCondition

        Private m_FilterType As String = ""
        Private m_FilterDateFrom As Integer = 0
        Private m_FilterDateTo As Integer = 0
        Private m_FilterNumeric As Integer = 0
        Private m_FilterString As String = ""
        Private m_FilterCount As String = ""
        Private m_SortID As Integer = 0
        Private m_GUID As System.Guid
        Private m_Skin As String = ""
        Private m_Catagory As String = ""
        Private m_Expires As Date

        ''' <summary>
        ''' Starts as an Equal condition with empty values, formatted in 8-point Arial in the given
        ''' fore color with bold, italic, strikeout and underline all switched on.
        ''' </summary>
        Public Sub New(ByVal ForeColor As Color)

            ConditionOperator = Janus.Windows.GridEX.ConditionOperator.Equal


            'Format Style applied to the cells that satisfy the condition
            FormatStyle.Font = New Font("Arial", 8, FontStyle.Regular)
            FormatStyle.ForeColor = ForeColor
            FormatStyle.FontBold = TriState.True
            FormatStyle.FontItalic = TriState.True
            FormatStyle.FontStrikeout = TriState.True
            FormatStyle.FontUnderline = TriState.True
            FormatStyle.FontName = "Arial"
            FormatStyle.FontSize = 8

            'Value to evaluate the condition for. 
            Value1 = ""

            'Value2 used when the ConditionOperator property is set to Between.
            Value2 = ""

        End Sub

        Public Property FilterType() As String
            Get
                Return m_FilterType
            End Get
            Set(ByVal value As String)
                m_FilterType = value
            End Set
        End Property

        Public Property FilterDateFrom() As Integer
            Get
                Return m_FilterDateFrom
            End Get
            Set(ByVal value As Integer)
                m_FilterDateFrom = value
            End Set
        End Property

        Public Property SortID() As Integer
            Get
                Return m_SortID
            End Get
            Set(ByVal value As Integer)
                m_SortID = value
            End Set
        End Property

        Public Property GUID() As System.Guid
            Get
                Return m_GUID
            End Get
            Set(ByVal value As System.Guid)
                m_GUID = value
            End Set
        End Property

        Public Property FilterCount() As String
            Get
                Return m_FilterCount
            End Get
            Set(ByVal value As String)
                m_FilterCount = value
            End Set
        End Property

        Public Property FilterNumeric() As Integer
            Get
                Return m_FilterNumeric
            End Get
            Set(ByVal value As Integer)
                m_FilterNumeric = value
            End Set
        End Property

        Public Property FilterDateTo() As Integer
            Get
                Return m_FilterDateTo
            End Get
            Set(ByVal value As Integer)
                m_FilterDateTo = value
            End Set
        End Property

        Public Property Skin() As String
            Get
                Return m_Skin
            End Get
            Set(ByVal value As String)
                m_Skin = value
            End Set
        End Property

        Public Property Catagory() As String
            Get
                Return m_Catagory
            End Get
            Set(ByVal value As String)
                m_Catagory = value
            End Set
        End Property

        Public Property FilterString() As String
            Get
                Return m_FilterString
            End Get
            Set(ByVal value As String)
                m_FilterString = value
            End Set
        End Property

        Public Property Expires() As Date
            Get
                Return m_Expires
            End Get
            Set(ByVal value As Date)
                m_Expires = value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' An HtmlTableCell that renders itself as a single indented TD line through HTMLOutput instead
    ''' of through an HtmlTextWriter.
    ''' </summary>
    Public Class TableCell
        Inherits HtmlTableCell

        ''' <summary>
        ''' The InnerText argument is ignored here; the text comes from the grid cell.
        ''' </summary>
        Public Sub New(ByVal InnerText As String, ByRef cell As Janus.Windows.GridEX.GridEXCell)

            Me.InnerText = cell.Text.ToString

        End Sub

        Public Sub New(ByVal InnerText As String)

            Me.InnerText = InnerText

        End Sub

        ''' <summary>
        ''' Builds the TD tag, adding each attribute only when it is set, and ends the line with
        ''' CRLF.
        ''' </summary>
        Public Function HTMLOutput() As String

            Dim RetVal As String

            RetVal = vbTab & vbTab & vbTab & vbTab & "<TD"
            ' Spans of 1 or less are left out because 1 is the HTML default.
            If ColSpan > 1 Then RetVal = RetVal & " COLSPAN=" & ColSpan
            If RowSpan > 1 Then RetVal = RetVal & " ROWSPAN=" & RowSpan
            If NoWrap Then RetVal = RetVal & " NOWRAP"

            If Not IsNothing(Align) Then
                If Align.Length > 0 Then
                    RetVal = RetVal & " ALIGN=" & Align
                End If
            End If

            If Not IsNothing(VAlign) Then
                If VAlign.Length > 0 Then
                    RetVal = RetVal & " VALIGN=" & VAlign
                End If
            End If

            If Not IsNothing(Width) Then
                If Width.Length > 0 Then

                    RetVal = RetVal & " WIDTH=" & Width
                End If
            End If

            If Not IsNothing(Height) Then
                If Height.Length > 0 Then
                    RetVal = RetVal & " HEIGHT=" & Height
                End If
            End If

            If Not IsNothing(BgColor) Then
                If BgColor.Length > 0 Then
                    RetVal = RetVal & " BGCOLOR=" & BgColor
                End If
            End If

            Dim key As String

            ' The Style collection is written as one quoted attribute of "key: value; " pairs; for
            ' example, a single color entry gives STYLE="color: red; ".
            If Style.Count > 0 Then
                RetVal = RetVal & " STYLE=" & Chr(34)
                For Each key In Style.Keys
                    RetVal = RetVal & key & ": " & Style(key) & "; "
                Next
                RetVal = RetVal & Chr(34)
            End If

            ' The text is HTML-encoded, except the "&nbsp;" that the style helpers pass for an
            ' empty cell.
            Dim CellText As String = IIf(InnerText = "&nbsp;", InnerText, System.Web.HttpUtility.HtmlEncode(InnerText))

            ' Left-aligned cells get Excel's x:str attribute, which marks their contents as text
            ' when the HTML is opened in Excel.
            If Align = "LEFT" Then
                RetVal = RetVal & " x:str>" & CellText & "</TD>" & vbCrLf
            Else
                RetVal = RetVal & ">" & CellText & "</TD>" & vbCrLf
            End If

            Return RetVal

        End Function

    End Class

    ''' <summary>
    ''' A cursor over A1-style Excel addresses, made of a column letter string and a row number,
    ''' that starts at A1.
    ''' </summary>
    Public Class ExcelCell

        Private _Col As String
        Private _Row As Long

        Public Property Col() As String
            Get
                Return _Col
            End Get
            Set(ByVal value As String)
                _Col = value
            End Set
        End Property

        Public Property Row() As Long
            Get
                Return _Row
            End Get
            Set(ByVal value As Long)
                _Row = value
            End Set
        End Property

        ''' <summary>
        ''' Joins the column and row into an address, so column "C" and row 7 give "C7".
        ''' </summary>
        Public ReadOnly Property Cell() As String
            Get
                Return Col & Row
            End Get
        End Property

        ''' <summary>
        ''' Moves right Size columns by stepping the last letter, with Z wrapping to A and a carry
        ''' into the letter before it.
        ''' </summary>
        Public Sub NextCol(Optional ByVal Size As Long = 1)
            Dim i As Long
            Dim nCol As String
            Dim nChar As Char
            For i = 1 To Size
                nCol = Me.Col.Substring(0, Me.Col.Length - 1)
                nChar = Me.Col.Substring(Me.Col.Length - 1, 1)
                ' On a carry, "Z" becomes "AA" because the empty prefix turns into "A", and "AZ"
                ' becomes "BA"; only the first character of the prefix is raised.
                If nChar = "Z" Then
                    If IsNothing(nCol) OrElse nCol = "" Then
                        nCol = "A"
                    Else
                        nCol = Chr(Asc(nCol) + 1)
                    End If
                    nChar = "A"
                Else
                    nChar = Chr(Asc(nChar) + 1)
                End If
                Col = nCol & nChar
            Next
        End Sub

        ''' <summary>
        ''' Returns the bottom-right address of a block that is Width columns by Height rows,
        ''' anchored at the current cell, and leaves the cursor where it is. From B3, GetRange(3, 2)
        ''' steps B to C to D and returns "D4".
        ''' </summary>
        Public Function GetRange(ByVal Width As Long, ByVal Height As Long) As String
            Dim xCell As String = Me.Col
            Dim xRow As Long = Me.Row
            Dim nCol As String
            Dim nChar As Char

            For i As Long = 1 To Width - 1
                nCol = xCell.Substring(0, xCell.Length - 1)
                nChar = xCell.Substring(xCell.Length - 1, 1)
                If nChar = "Z" Then
                    If IsNothing(nCol) OrElse nCol = "" Then
                        nCol = "A"
                    Else
                        nCol = Chr(Asc(nCol) + 1)
                    End If
                    nChar = "A"
                Else
                    nChar = Chr(Asc(nChar) + 1)
                End If
                xCell = nCol & nChar
            Next

            ' A Height of 1 keeps the current row, and a Width of 1 skips the loop and keeps the
            ' current column.
            xRow = Me.Row + (Height - 1)
            Return xCell & xRow
        End Function

        Public Sub NextRow(Optional ByVal Size As Long = 1)
            Row = Row + Size
        End Sub

        ''' <summary>
        ''' Moves to column A of the next row, like a line break.
        ''' </summary>
        Public Sub CrLf()
            Col = "A"
            Row = Row + 1
        End Sub

        Public Sub Origin()
            Col = "A"
            Row = 1
        End Sub

        ''' <summary>
        ''' Every new cursor starts at A1.
        ''' </summary>
        Public Sub New()
            Origin()
        End Sub

    End Class

    Enum DefaultStyleType
        ImpactV5
        ImpactAOS
    End Enum

End Class
