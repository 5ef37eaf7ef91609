' Builds a Text Control table from an ArrayList of grid columns, with an optional caption header
' row and one record row of merge fields. InsertACTTableFromArray is the entry point: it sets up
' the row formats on a new ACTDataBaseTable and then calls AddTable. AddTable creates the table,
' fills it, and styles each row through setRowFormat. setRowFormat applies the cell properties
' directly, and applies the character properties of a TableRowFormat by selecting the whole row.
' Each column's Tag must hold an ObjectMergeField, and the parent form must be a frmMain.
#Region " Namespace Imports "

Imports System
Imports System.Collections
Imports System.Drawing
Imports System.Windows.Forms
Imports Janus.Windows.GridEX
Imports Janus.Data
Imports TXTextControl
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Classes.Objects
Imports Gallanex.Common.Utilities


#End Region ' Namespace Imports

Public Class Tables

    ''' <summary>
    ''' Puts a one-unit border around the outer edge of the selected block of cells. It finds the
    ''' cell at the selection's first character and the cell at its last character, and leaves the
    ''' caret collapsed at the selection's end. For a selection over rows 2–3 and columns 1–2, the
    ''' cells in row 2 get top borders, row 3 bottom, column 1 left and column 2 right.
    ''' </summary>
    Private Sub setBoxedBorder(ByVal TXControl As TextControl)

        'Create a box
        Dim Origin As Point
        Dim Corner As Point
        Dim TempTable As TXTextControl.Table
        Dim intEndPos As Integer
        Dim intStartPos As Integer = TXControl.Selection.Start
        intEndPos = TXControl.Selection.Start + TXControl.Selection.Length
        TempTable = TXControl.Tables.GetItem
        TXControl.Selection.Start = intStartPos
        TXControl.Selection.Length = 0
        ' X holds the row and Y the column, so the loops below run over rows first.
        Origin = New Point(TXControl.Tables.GetItem.Cells.GetItem.Row, TXControl.Tables.GetItem.Cells.GetItem.Column)
        ' The last selected character is at Start + Length - 1, so this finds the bottom-right
        ' cell of the block.
        TXControl.Selection.Start = intEndPos - 1
        TXControl.Selection.Length = 0
        Corner = New Point(TXControl.Tables.GetItem.Cells.GetItem.Row, TXControl.Tables.GetItem.Cells.GetItem.Column)
        For i As Integer = Origin.X To Corner.X Step 1
            For a As Integer = Origin.Y To Corner.Y Step 1
                If i = Origin.X Then TempTable.Cells.GetItem(i, a).CellFormat.TopBorderWidth = 1
                If i = Corner.X Then TempTable.Cells.GetItem(i, a).CellFormat.BottomBorderWidth = 1
                If a = Origin.Y Then TempTable.Cells.GetItem(i, a).CellFormat.LeftBorderWidth = 1
                If a = Corner.Y Then TempTable.Cells.GetItem(i, a).CellFormat.RightBorderWidth = 1
            Next
        Next

    End Sub

    Public Shared Sub InsertACTTableFromArray(ByVal ParentForm As Form, ByVal TXControl As TextControl, ByVal TableID As Integer, ByVal aColumns As ArrayList)

        Dim TableToInsert As New ACTDataBaseTable(ParentForm, TXControl, aColumns, TableID)

        ' The light gray format becomes RowFormat and the brown-on-almond format becomes
        ' AlternateRowFormat. AddTable applies AlternateRowFormat to the record row and uses
        ' RowFormat only as the fallback when no alternate format is set.
        If True Then
            Dim AlternateFormat As New TableRowFormat
            AlternateFormat.BackColor = System.Drawing.Color.LightGray
            AlternateFormat.Alignment = TXTextControl.HorizontalAlignment.Center
            AlternateFormat.VerticalAlignment = TXTextControl.VerticalAlignment.Center
            TableToInsert.RowFormat = AlternateFormat
            Dim MainFormat As New TableRowFormat
            MainFormat.BackColor = System.Drawing.Color.BlanchedAlmond
            MainFormat.FontColor = System.Drawing.Color.Brown
            MainFormat.VerticalAlignment = TXTextControl.VerticalAlignment.Center
            MainFormat.Alignment = TXTextControl.HorizontalAlignment.Center
            TableToInsert.AlternateRowFormat = MainFormat
        End If

        If True Then
            Dim FormatHeader As New TableRowFormat
            FormatHeader.Height = 300
            FormatHeader.Bold = True
            FormatHeader.FontSize = 200
            FormatHeader.Alignment = TXTextControl.HorizontalAlignment.Center
            FormatHeader.VerticalAlignment = TXTextControl.VerticalAlignment.Center
            FormatHeader.BottomBorderWidth = 1
            TableToInsert.HeaderRowFormat = FormatHeader
        End If

        TableToInsert.AddTable()

    End Sub


End Class

Friend Class ACTDataBaseTable

    'this is the parent form of the table
    Private m_ParentForm As Form
    'the word proc control
    Private m_txControl As TextControl

    Private m_columns As ArrayList

    Private m_rowFormat As TableRowFormat
    Private m_alternateRowFormat As TableRowFormat
    Private m_IncludeHeader As Boolean = True
    Private m_headerRowFormat As TableRowFormat
    Private m_tableID As Integer


    Public Property IncludeHeader() As Boolean
        Get
            Return m_IncludeHeader
        End Get
        Set(ByVal Value As Boolean)
            m_IncludeHeader = Value
        End Set
    End Property

    'deals with merge fields
    Public Sub New(ByVal ParentForm As Form, ByVal tx As TextControl, ByVal aColumns As ArrayList, ByVal TableID As Integer)
        m_ParentForm = ParentForm
        m_columns = aColumns
        m_txControl = tx
        ' Refusing an ID that is already in use means AddTable's Tables.Add never meets a clash,
        ' and each ACT table appears at most once in a template.
        If m_txControl.Tables.GetItem(TableID) IsNot Nothing Then
            Throw New Exception("The table already exists. You can only have one table for each ACT table on a template.")
        Else
            m_tableID = TableID
        End If
    End Sub

    Public Sub AddTable()
        Try
            'add default formatting
            Dim blnIsAlternate As Boolean
            If m_rowFormat Is Nothing Then m_rowFormat = New TableRowFormat
            ' The fallback is the same object, not a copy, so the record row then gets the
            ' RowFormat styling.
            If m_alternateRowFormat Is Nothing Then m_alternateRowFormat = m_rowFormat

            'create the table
            Dim recordRow As Integer = CInt(IIf(IncludeHeader, 2, 1))
            m_txControl.Tables.Add(recordRow, m_columns.Count, m_tableID)
            Dim gCol As GridEXColumn
            'add the headers
            If IncludeHeader Then
                ' Cell columns are 1-based while the ArrayList is 0-based, so column i reads entry
                ' i - 1.
                For i As Integer = 1 To m_columns.Count
                    gCol = CType(m_columns(i - 1), GridEXColumn)
                    m_txControl.Tables.GetItem(m_tableID).Cells.GetItem(1, i).Text = gCol.Caption
                Next

                'set header row format
                setRowFormat(m_headerRowFormat, m_txControl.Tables.GetItem(m_tableID).Rows.GetItem(1))
            End If

            'add the record 
            Dim om As ObjectMergeField
            For i As Integer = 1 To m_columns.Count
                ' The caret goes to the start of the record row, column i, so addField inserts the
                ' field in that cell.
                m_txControl.Select(m_txControl.Tables.GetItem(m_tableID).Cells.GetItem(recordRow, i).Start - 1, 0)
                gCol = CType(m_columns(i - 1), GridEXColumn)
                om = CType(gCol.Tag, ObjectMergeField)
                ' The field goes in at the caret that the previous Select placed, so this call
                ' must stay right after that selection.
                CType(Me.m_ParentForm, frmMain).addField(CType(Me.m_ParentForm, frmMain).MyRecord, om.ColumnName, om.DisplayName, om.AliasName, om.TableName, False)
            Next

            'set alternative formatting
            setRowFormat(m_alternateRowFormat, m_txControl.Tables.GetItem(m_tableID).Rows.GetItem(recordRow))

        Catch ex As Exception
            LogError.Write(ex, "AddTable")
        End Try
        ' setRowFormat leaves a whole row selected; this collapses that selection even when an
        ' error was logged.
        m_txControl.Selection.Length = 0
    End Sub


    ''' <summary>
    ''' A table is collected only if every one of its cells has empty text. A table with no cells
    ''' stays in the list.
    ''' </summary>
    Private Sub RemoveEmptyTables()

        Dim a As New ArrayList

        'add fields to array
        For Each t As TXTextControl.Table In m_txControl.Tables
            a.Add(t)
            For Each c As TXTextControl.TableCell In t.Cells
                If c.Text <> "" Then
                    ' ArrayList.Remove does nothing when the item is already gone, so several
                    ' non-empty cells in one table are harmless.
                    a.Remove(t)
                End If
            Next
        Next

        Dim tbl As TXTextControl.Table

        'loopthrough array
        For Each tbl In a
            m_txControl.InputPosition = New InputPosition(tbl.Cells.GetItem(1, 1).Start)
            m_txControl.Tables.Remove()
        Next

    End Sub


    ''' <summary>
    ''' Scales every cell in each row by the same ratio so the row's total width matches the control
    ''' width. For example, cells of 1000 and 2000 in a 600-wide control give a target of 9000 and a
    ''' ratio of 3, so the new widths are 3000 and 6000.
    ''' </summary>
    Private Sub resizeTable(ByVal tableID As Integer)
        'works out the width
        Dim colCount As Integer = m_txControl.Tables.GetItem(tableID).Columns.Count
        Dim rowCount As Integer = m_txControl.Tables.GetItem(tableID).Rows.Count
        Dim ttlWidth As Integer
        For i As Integer = 1 To rowCount
            ttlWidth = 0
            'calulates the total width
            For a As Integer = 1 To colCount
                ttlWidth = ttlWidth + m_txControl.Tables.GetItem(tableID).Cells.GetItem(i, a).Width
            Next
            ' The control width is multiplied by 15 so it is on the same scale as the cell widths
            ' it is compared with.
            Dim pageWidth As Integer = m_txControl.Width * 15
            Dim ratio As Double = pageWidth / ttlWidth
            'works out how much the table needs to be resized by
            For l As Integer = 1 To colCount
                m_txControl.Tables.GetItem(tableID).Cells.GetItem(i, l).Width = CInt(m_txControl.Tables.GetItem(tableID).Cells.GetItem(i, l).Width * ratio)
            Next
        Next
    End Sub

    ''' <summary>
    ''' Cell formatting and minimum height are set on the row itself. Font and alignment are not
    ''' cell properties, so they are applied to a selection that spans the row's text.
    ''' </summary>
    Private Sub setRowFormat(ByVal Format As TableRowFormat, ByVal Row As TXTextControl.TableRow)
        Row.CellFormat = Format
        Row.MinimumHeight = Format.Height
        ' Cell Start positions are one higher than the matching Selection.Start, hence the - 1.
        m_txControl.Selection.Start = m_txControl.Tables.GetItem(m_tableID).Cells.GetItem(Row.Row, 1).Start - 1
        ' The length reaches from the selection start to the end of the last cell's text. With the
        ' first cell at 11 and the last at 21 holding 4 characters, the selection starts at 10
        ' with length 21 - 1 - 10 + 4 = 14.
        m_txControl.Selection.Length = m_txControl.Tables.GetItem(m_tableID).Cells.GetItem(Row.Row, m_txControl.Tables.GetItem(m_tableID).Columns.Count).Start - 1 - Me.m_txControl.Selection.Start + m_txControl.Tables.GetItem(m_tableID).Cells.GetItem(Row.Row, m_txControl.Tables.GetItem(m_tableID).Columns.Count).Length
        m_txControl.Selection.Bold = Format.Bold
        m_txControl.Selection.Italic = Format.Italic
        m_txControl.Selection.FontName = Format.FontName
        m_txControl.Selection.FontSize = Format.FontSize
        m_txControl.Selection.ForeColor = Format.FontColor
        m_txControl.Selection.Underline = Format.UnderlineStyle
        m_txControl.Selection.ParagraphFormat.Alignment = Format.Alignment
    End Sub

    Public Property RowFormat() As TableRowFormat
        Get
            Return m_rowFormat
        End Get
        Set(ByVal Value As TableRowFormat)
            m_rowFormat = Value
        End Set
    End Property

    Public Property AlternateRowFormat() As TableRowFormat
        Get
            Return m_alternateRowFormat
        End Get
        Set(ByVal Value As TableRowFormat)
            m_alternateRowFormat = Value
        End Set
    End Property

    Public Property HeaderRowFormat() As TableRowFormat
        Get
            Return m_headerRowFormat
        End Get
        Set(ByVal Value As TableRowFormat)
            m_headerRowFormat = Value
        End Set
    End Property


End Class

''' <summary>
''' Adds the character settings that setRowFormat applies through the selection on top of the
''' inherited cell format. Height is used as the row's minimum height.
''' </summary>
Friend Class TableRowFormat
    Inherits TXTextControl.TableCellFormat

    Public Bold As Boolean = False
    Public Italic As Boolean = False
    Public FontName As String = "Arial"
    Public FontSize As Integer = 200
    Public Height As Integer = 100
    Public FontColor As Color = System.Drawing.Color.Black
    Public Alignment As TXTextControl.HorizontalAlignment = TXTextControl.HorizontalAlignment.Left
    Public UnderlineStyle As TXTextControl.FontUnderlineStyle = TXTextControl.FontUnderlineStyle.Invisible

End Class
