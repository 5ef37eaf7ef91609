' Helpers for Janus GridEX grids: preset format conditions, copying grid styles onto Excel ranges,
' writing HTML table cells, walking Excel cell addresses, and building DataTable columns from grid
' columns. ExtractExcelStyle turns grid styles into Excel range formatting. ExcelCell tracks the
' A1-style address as output moves across and down a sheet. Group expand states go through a
' Hashtable keyed by group caption. SaveGroupsState fills that table and RestoreGroupsState reads
' it back, so the save must run first and the same table must be passed to the restore.
Imports DevExpress.XtraEditors
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities

Imports Janus.Windows
Imports Janus.Windows.UI
Imports Janus.Windows.UI.SplashScreen
Imports System.Web.UI

Partial Public Class GridExFunctions

    ''' <summary>
    ''' A format condition that starts from a fixed look and carries extra values of its own. The
    ''' base class does not use those values; they are only stored and read back by the code that
    ''' sets them.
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
        ''' Sets Between as the operator, Arial 8 as the font, and turns on all four font
        ''' decorations. Value1 and Value2 start empty, so the caller must set both bounds before
        ''' the condition can match anything.
        ''' </summary>
        Public Sub New(ForeColor As System.Drawing.Color)
            MyBase.ConditionOperator = Janus.Windows.GridEX.ConditionOperator.Between
            MyBase.FormatStyle.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular)
            MyBase.FormatStyle.ForeColor = ForeColor
            MyBase.FormatStyle.FontBold = Janus.Windows.GridEX.TriState.True
            MyBase.FormatStyle.FontItalic = Janus.Windows.GridEX.TriState.True
            MyBase.FormatStyle.FontStrikeout = Janus.Windows.GridEX.TriState.True
            MyBase.FormatStyle.FontUnderline = Janus.Windows.GridEX.TriState.True
            MyBase.FormatStyle.FontName = "Arial"
            MyBase.FormatStyle.FontSize = 8.0!
            MyBase.Value1 = String.Empty
            MyBase.Value2 = String.Empty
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
    ''' Names preset looks by number, so a value kept as an Integer maps back to the same preset.
    ''' </summary>
    Public Enum DefaultStyleType As Integer
        ImpactV5 = 0
        ImpactAOS = 1
        ActiveBlue = 2
        ' the layout file's own look (the radius lookup's grids; GridExLoadLayouts applies no preset)
        UpgradeStyle = 3
    End Enum


    ''' <summary>
    ''' Merges the given styles in order, so a later style wins for any property it sets. For
    ''' example, with a first style whose back colour is red and a second whose back colour is blue,
    ''' the range gets blue. Nothing entries are skipped. A colour whose ARGB is 0, a tri-state of 0
    ''' or a size of 0 or less counts as unset and does not override. Whatever is still unset at the
    ''' end falls back to the Windows Forms control defaults. The merged style is applied to the
    ''' range and also returned.
    ''' </summary>
    Public Shared Function ExtractExcelStyle(ByRef Grid As Janus.Windows.GridEX.GridEX, ByRef xRange As Microsoft.Office.Interop.Excel.Range, UseWhiteBackColor As Boolean, ParamArray Styles() As Janus.Windows.GridEX.GridEXFormatStyle) As Janus.Windows.GridEX.GridEXFormatStyle

        Dim RetStyle As New Janus.Windows.GridEX.GridEXFormatStyle

        For Each s In Styles
            If Not IsNothing(s) Then
                If s.BackColor.ToArgb <> "0" Then RetStyle.BackColor = s.BackColor
                If s.ForeColor.ToArgb <> "0" Then RetStyle.ForeColor = s.ForeColor
                If s.FontItalic <> 0 Then RetStyle.FontItalic = s.FontItalic
                If s.FontBold <> 0 Then RetStyle.FontBold = s.FontBold
                If s.FontStrikeout <> 0 Then RetStyle.FontStrikeout = s.FontStrikeout
                If s.FontUnderline <> 0 Then RetStyle.FontUnderline = s.FontUnderline
                If s.FontSize > 0 Then RetStyle.FontSize = s.FontSize
                If Not IsNothing(s.Font) Then RetStyle.Font = s.Font
            End If
        Next

        ' With no back colour from any style, UseWhiteBackColor chooses plain white or the control
        ' background colour.
        If RetStyle.BackColor.ToArgb = "0" Then RetStyle.BackColor = IIf(UseWhiteBackColor, Color.White, System.Windows.Forms.Control.DefaultBackColor)

        If RetStyle.ForeColor.ToArgb = "0" Then RetStyle.ForeColor = System.Windows.Forms.Control.DefaultForeColor

        If RetStyle.FontItalic = 0 Then RetStyle.FontItalic = CInt(System.Windows.Forms.Control.DefaultFont.Italic)
        If RetStyle.FontBold = 0 Then RetStyle.FontBold = CInt(System.Windows.Forms.Control.DefaultFont.Bold)
        If RetStyle.FontStrikeout = 0 Then RetStyle.FontStrikeout = CInt(System.Windows.Forms.Control.DefaultFont.Strikeout)
        If RetStyle.FontUnderline = 0 Then RetStyle.FontUnderline = CInt(System.Windows.Forms.Control.DefaultFont.Underline)
        If RetStyle.FontSize <= 0 Then RetStyle.FontSize = System.Windows.Forms.Control.DefaultFont.Size
        If RetStyle.FontName = "" Then RetStyle.FontName = System.Windows.Forms.Control.DefaultFont.Name

        ' Excel takes a colour as VB's RGB integer, so only the R, G and B parts are copied and
        ' the alpha is dropped.
        xRange.Interior.Color = RGB(RetStyle.BackColor.R, RetStyle.BackColor.G, RetStyle.BackColor.B)
        xRange.Font.Color = RGB(RetStyle.ForeColor.R, RetStyle.ForeColor.G, RetStyle.ForeColor.B)

        ' Decorations are only switched on, never off, so the range keeps any it already had. An
        ' explicit False does not switch one on.
        If RetStyle.FontBold <> 0 AndAlso RetStyle.FontBold <> Janus.Windows.GridEX.TriState.False Then xRange.Font.Bold = True
        If RetStyle.FontItalic <> 0 AndAlso RetStyle.FontItalic <> Janus.Windows.GridEX.TriState.False Then xRange.Font.Italic = True
        If RetStyle.FontStrikeout <> 0 AndAlso RetStyle.FontStrikeout <> Janus.Windows.GridEX.TriState.False Then xRange.Font.Strikethrough = True
        If RetStyle.FontUnderline <> 0 AndAlso RetStyle.FontUnderline <> Janus.Windows.GridEX.TriState.False Then xRange.Font.Underline = True
        ' Name and size are always written, even when they came from the control default font.
        xRange.Font.Name = RetStyle.FontName
        xRange.Font.Size = RetStyle.FontSize

        ' Vertical, Both and Default grid lines draw a hairline on the right edge of the range, in
        ' the grid's line colour. Horizontal, Both and Default draw one on the bottom edge (next
        ' block). Setting the right and bottom edge of each cell builds the full grid pattern.
        If Grid.GridLines = Janus.Windows.GridEX.GridLines.Both Or Grid.GridLines = Janus.Windows.GridEX.GridLines.[Default] Or Grid.GridLines = Janus.Windows.GridEX.GridLines.Vertical Then
            xRange.Borders(Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeRight).Color = RGB(Grid.GridLineColor.R, Grid.GridLineColor.G, Grid.GridLineColor.B)
            xRange.Borders(Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeRight).Weight = Microsoft.Office.Interop.Excel.XlBorderWeight.xlHairline
            xRange.Borders(Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeRight).LineStyle = Microsoft.Office.Interop.Excel.XlLineStyle.xlContinuous
        End If

        If Grid.GridLines = Janus.Windows.GridEX.GridLines.Both Or Grid.GridLines = Janus.Windows.GridEX.GridLines.[Default] Or Grid.GridLines = Janus.Windows.GridEX.GridLines.Horizontal Then
            xRange.Borders(Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeBottom).Color = RGB(Grid.GridLineColor.R, Grid.GridLineColor.G, Grid.GridLineColor.B)
            xRange.Borders(Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeBottom).Weight = Microsoft.Office.Interop.Excel.XlBorderWeight.xlHairline
            xRange.Borders(Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeBottom).LineStyle = Microsoft.Office.Interop.Excel.XlLineStyle.xlContinuous

        End If
        Return RetStyle

    End Function

    ''' <summary>
    ''' An HTML table cell that writes its own markup through HTMLOutput rather than through the
    ''' page renderer.
    ''' </summary>
    Public Class TableCell
        Inherits System.Web.UI.HtmlControls.HtmlTableCell

        ''' <summary>
        ''' The text comes from the GridEX cell's Text, not from the InnerText argument.
        ''' </summary>
        Public Sub New(InnerText As String, ByRef cell As Janus.Windows.GridEX.GridEXCell)
            MyBase.InnerText = cell.Text.ToString
        End Sub

        Public Sub New(InnerText As String)
            MyBase.InnerText = InnerText
        End Sub

        ''' <summary>
        ''' Writes a TD with four tabs of indent and adds each attribute only when it is set. Each
        ''' Style entry becomes a CSS "key: value; " pair. For example, ColSpan 2, Align "RIGHT" and
        ''' text "a&lt;b" give &lt;TD COLSPAN=2 ALIGN=RIGHT&gt;a&amp;lt;b&lt;/TD&gt;.
        ''' </summary>
        Public Function HTMLOutput() As String

            Dim tmpStr As String

            tmpStr = vbTab & vbTab & vbTab & vbTab & "<TD"

            If ColSpan > 1 Then tmpStr = tmpStr & " COLSPAN=" & ColSpan
            If RowSpan > 1 Then tmpStr = tmpStr & " ROWSPAN=" & RowSpan
            If NoWrap Then tmpStr = tmpStr & " NOWRAP"
            If Not IsNothing(Align) AndAlso Align.Length > 0 Then tmpStr = tmpStr & " ALIGN=" & Align
            If Not IsNothing(VAlign) AndAlso VAlign.Length > 0 Then tmpStr = tmpStr & " VALIGN=" & Me.VAlign
            If Not IsNothing(Width) AndAlso Width.Length > 0 Then tmpStr = tmpStr & " WIDTH=" & Me.Width
            If Not IsNothing(Height) AndAlso Height.Length > 0 Then tmpStr = tmpStr & " HEIGHT=" & Me.Height
            If Not IsNothing(BgColor) AndAlso BgColor.Length > 0 Then tmpStr = tmpStr & " BGCOLOR=" & Me.BgColor

            If Style.Count > 0 Then
                tmpStr = tmpStr & " STYLE="""
                For Each item As String In Style.Keys
                    tmpStr = tmpStr & item & ": " & Style(item) & "; "
                Next
                tmpStr = tmpStr & """"
            End If

            ' The text is HTML-encoded, except the "&nbsp;" that the style helpers pass for an
            ' empty cell.
            Dim cellText As String = If(InnerText = "&nbsp;", InnerText, System.Web.HttpUtility.HtmlEncode(InnerText))

            ' Left-aligned cells also get x:str, the attribute Excel reads to keep a value as
            ' text, so a value like "007" keeps its zeros.
            If Align = "LEFT" Then
                tmpStr = tmpStr & " x:str>" & cellText & "</TD>" & vbCrLf
            Else
                tmpStr = tmpStr & ">" & cellText & "</TD>" & vbCrLf
            End If

            Return tmpStr

        End Function

    End Class

    ''' <summary>
    ''' Reads the default value of the class's shell\open\command key, or gives an empty string
    ''' when there is no such key. Only the %1 placeholder is removed; any quotes and other
    ''' arguments stay.
    ''' </summary>
    Public Shared Function GetLauncherPath(ClassName As String) As String


        Dim keyString As String = ClassName & "\\shell\\open\\command"

        Dim RetPath As String
        'Opens the registry key.
        Dim rk1 As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.ClassesRoot.OpenSubKey(keyString, False)
        If rk1 Is Nothing Then Return ""

        Try
            ' A key with no default value gives the empty string, not Nothing.
            RetPath = rk1.GetValue("", "")

            RetPath = RetPath.Replace("%1", "")
        Finally
            ' The key is closed even when reading or replacing throws.
            rk1.Close()
        End Try

        Return RetPath

    End Function

    ''' <summary>
    ''' A cursor over A1-style sheet addresses: a column made of letters plus a row number. A new
    ''' cursor starts at A1.
    ''' </summary>
    Public Class ExcelCell
        Private _Col As String
        Private _Row As Long

        Public Sub New()
            Origin()
        End Sub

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
        ''' Joins the column and row, so column "C" and row 5 give "C5".
        ''' </summary>
        Public ReadOnly Property Cell() As String
            Get
                Return Col & Row
            End Get
        End Property

        ''' <summary>
        ''' Steps the column Size times. Each step moves the last letter on by one; after Z it wraps
        ''' to A and the letter before it moves on. So "Y" goes to "Z", "Z" to "AA", and "AZ" to
        ''' "BA". Only the first character of the leading part is advanced.
        ''' </summary>
        Public Sub NextCol(Optional Size As Long = 1)
            For i = 1 To Size
                Dim StartStr As String = Col.Substring(0, Col.Length - 1)
                Dim EndStr As Char = Col.Substring(Col.Length - 1, 1)
                If CStr(EndStr) = "Z" Then
                    If (IsNothing(StartStr) OrElse StartStr = "") Then
                        StartStr = "A"
                    Else
                        StartStr = Chr(Asc(StartStr) + 1)
                    End If
                    EndStr = "A"
                Else
                    EndStr = Chr(Asc(EndStr) + 1)
                End If
                Col = StartStr & EndStr
            Next

        End Sub

        ''' <summary>
        ''' Gives the bottom-right address of a block Width columns wide and Height rows high. Its
        ''' top-left is the current cell, and the cursor itself does not move. For example, from B2,
        ''' GetRange(3, 2) steps the column twice to D and the row to 2 + 1, giving "D3".
        ''' </summary>
        Public Function GetRange(ByVal Width As Long, ByVal Height As Long) As String

            Dim tmpCol As String = Col
            Dim tmpRow As Long = Row

            For i = 1 To Width - 1
                Dim StartStr As String = tmpCol.Substring(0, tmpCol.Length - 1)
                Dim EndStr As Char = tmpCol.Substring(tmpCol.Length - 1, 1)
                If CStr(EndStr) = "Z" Then
                    If (IsNothing(StartStr) OrElse StartStr = "") Then
                        StartStr = "A"
                    Else
                        StartStr = Chr(Asc(StartStr) + 1)
                    End If
                    EndStr = "A"
                Else
                    EndStr = Chr(Asc(EndStr) + 1)
                End If
                tmpCol = StartStr & EndStr
            Next

            tmpRow = Row + (Height - 1)

            Return tmpCol & tmpRow

        End Function

        Public Sub NextRow(Optional Size As Long = 1)
            Row = Row + Size
        End Sub

        ''' <summary>
        ''' Moves to column A of the next row, like a line break in the output.
        ''' </summary>
        Public Sub CrLf()
            Col = "A"
            Row = Row + 1
        End Sub

        Public Sub Origin()
            Col = "A"
            Row = 1
        End Sub

    End Class
   
    ''' <summary>
    ''' Gives ValueIfNull when Expression is Nothing or DBNull, and otherwise gives Expression
    ''' unchanged. ValueIfNull defaults to Nothing.
    ''' </summary>
    Public Shared Function NVL(ByVal Expression As Object, Optional ByVal ValueIfNull As Object = Nothing) As Object
        Return IIf((IsDBNull(Expression) OrElse IsNothing(Expression)), ValueIfNull, Expression)
    End Function

    ''' <summary>
    ''' Gives Nothing when the grid has no groups. Otherwise it gives a table of group caption to
    ''' Expanded, collected through as many levels as there are groups. An exception is logged, and
    ''' the state gathered up to that point is returned.
    ''' </summary>
    Private Function SaveGroupsState(ByVal GridEX As Janus.Windows.GridEX.GridEX) As Collections.Hashtable
        Dim state As Collections.Hashtable = Nothing
        Try

            If GridEX.RootTable.Groups.Count = 0 Then
                state = Nothing
            Else
                state = New Collections.Hashtable
                AddGroupStates(GridEX.RootTable.Groups.Count, state, GridEX.GetRows)
            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "SaveGroupsState")
        End Try
        Return state
    End Function

    ''' <summary>
    ''' Walks the rows one level at a time, down to level 0. Captions are the only key, so two group
    ''' headers with the same caption share one entry, and the last one visited wins.
    ''' </summary>
    Private Sub AddGroupStates(ByVal level As Integer, ByVal state As Collections.Hashtable, ByVal rows() As Janus.Windows.GridEX.GridEXRow)
        Try
            If level = 0 Then Exit Sub
            For Each r As Janus.Windows.GridEX.GridEXRow In rows
                If r.RowType = Janus.Windows.GridEX.RowType.GroupHeader Then
                    If state.ContainsKey(r.GroupCaption) Then
                        state.Item(r.GroupCaption) = r.Expanded
                    Else
                        state.Add(r.GroupCaption, r.Expanded)
                    End If
                End If
                AddGroupStates(level - 1, state, r.GetChildRows())
            Next
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "AddGroupStates")
        End Try
    End Sub

    ''' <summary>
    ''' Expands or collapses each group header to match the saved state. A caption with no saved
    ''' entry, such as a group that is new since the save, is collapsed.
    ''' </summary>
    Private Sub SetGroupStates(ByVal level As Integer, ByVal state As Hashtable, ByVal rows() As Janus.Windows.GridEX.GridEXRow)
        Try
            If level = 0 Then Exit Sub
            For Each r As Janus.Windows.GridEX.GridEXRow In rows
                If r.RowType = Janus.Windows.GridEX.RowType.GroupHeader Then
                    If state.ContainsKey(r.GroupCaption) Then
                        r.Expanded = CType(state.Item(r.GroupCaption), Boolean)
                    Else
                        r.Expanded = False
                    End If
                End If
                SetGroupStates(level - 1, state, r.GetChildRows())
            Next
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "SetGroupStates")
        End Try
    End Sub

    Private Sub RestoreGroupsState(ByVal GridEX As Janus.Windows.GridEX.GridEX, ByVal mGroupState As Collections.Hashtable)
        Try
            SetGroupStates(GridEX.RootTable.Groups.Count, mGroupState, GridEX.GetRows)
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "RestoreGroupsState")
        End Try
    End Sub

    ''' <summary>
    ''' Does nothing on an empty grid. A CurrentRow past the end selects the last row and leaves
    ''' FirstRow as it is. For example, with 10 rows and CurrentRow 15, Row becomes 9. Negative
    ''' values become 0.
    ''' </summary>
    Public Shared Sub SetRecordPostion(ByVal mGridEx As Janus.Windows.GridEX.GridEX, ByVal CurrentRow As Integer, ByVal FirstRow As Integer)
        If mGridEx.RowCount = 0 Then Exit Sub
        If CurrentRow > mGridEx.RowCount - 1 Then
            mGridEx.Row = mGridEx.RowCount - 1
            Exit Sub
        End If
        mGridEx.Row = CInt((IIf(CurrentRow > -1, CurrentRow, 0)))
        mGridEx.FirstRow = CInt((IIf(FirstRow > -1, FirstRow, 0)))

    End Sub
   
    ''' <summary>
    ''' Adds a column named after the grid column's DataMember, with a .NET type chosen from its
    ''' type code. Returns False instead of throwing when the add fails, for example when the table
    ''' already has a column of that name.
    ''' </summary>
    Public Shared Function AddDataColumnFromGridExColumn(ByVal dt As System.Data.DataTable, ByVal gridColumn As Janus.Windows.GridEX.GridEXColumn) As Boolean
        Try

            Dim dc As New System.Data.DataColumn(gridColumn.DataMember)

            ' Char and any code not listed keep the DataColumn's default type, String.
            Select Case gridColumn.DataTypeCode
                Case TypeCode.Boolean : dc.DataType = GetType(Boolean)
                Case TypeCode.Byte : dc.DataType = GetType(Byte)
                Case TypeCode.Char
                Case TypeCode.DateTime : dc.DataType = GetType(Date)
                Case TypeCode.DBNull : dc.DataType = GetType(DBNull)
                Case TypeCode.Decimal : dc.DataType = GetType(Decimal)
                Case TypeCode.Double : dc.DataType = GetType(Double)
                Case TypeCode.Empty : dc.DataType = GetType(String)
                ' Each integer width maps to a type wide enough for its values.
                Case TypeCode.Int16, TypeCode.Int32 : dc.DataType = GetType(Integer)
                Case TypeCode.Int64 : dc.DataType = GetType(Long)
                Case TypeCode.Object : dc.DataType = GetType(Object)
                Case TypeCode.SByte : dc.DataType = GetType(SByte)
                Case TypeCode.Single : dc.DataType = GetType(Single)
                Case TypeCode.String : dc.DataType = GetType(String)
                Case TypeCode.UInt16 : dc.DataType = GetType(Integer)
                Case TypeCode.UInt32 : dc.DataType = GetType(UInteger)
                Case TypeCode.UInt64 : dc.DataType = GetType(ULong)

                Case Else
            End Select

            dt.Columns.Add(dc)
            Return True

        Catch ex As Exception
            Return False
        End Try
    End Function
    
End Class
