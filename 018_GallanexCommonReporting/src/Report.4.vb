' Builds the child (detail) sections of generated DevExpress reports and registers the named
' styles those sections use. InitChildFields and AlertInitChildFields run the same three steps,
' one for each report type. First they lay header and data labels side by side across the
' printable width through AddColumnLabelHeader and AddColumnLabel. Then they add ascending sort
' fields to the child's detail band, and then one group header band with a bound label for each
' grouped column. InitStyles appends eight XRControlStyle objects whose names are the strings the
' labels refer to, such as StyleChildRow, StyleChildOdd and StyleChildEven, so those names must
' stay identical in both places. Exceptions in the two child methods are logged and not rethrown.
Imports Gallanex.Common
Imports Gallanex.Common.Utilities
Imports Janus.Windows.GridEX
Imports System
Imports System.Drawing
Imports System.Windows.Forms

Imports DevExpress
Imports DevExpress.XtraReports
Imports DevExpress.XtraReports.UI
Imports DevExpress.XtraPrinting


Partial Public Class Report

#Region "Methods"

    ''' <summary>
    ''' Columns, ColumnsSorted and ColumnsGrouped are comma-separated column names. posLeft is the x
    ''' offset where the first column starts. ColumnCount divides the share each column gets. Band
    ''' is expected to be the child's DetailReportBand, because the sort and group steps cast it to
    ''' that type.
    ''' </summary>
    Public Shared Sub InitChildFields(ByVal ConnectionString As String, ByVal ChildTableName As String, ByVal DataMember As String, ByVal Columns As String, ByVal ColumnsGrouped As String, ByVal ColumnsSorted As String, ByVal Report As Gallanex.ReportDesigner.XtraReportACT, ByVal Band As Band, ByVal posLeft As Integer, ByVal ColumnCount As Integer, ByVal BookmarkDataMember As String, ByVal ApplyOddEvenStyle As Boolean, ByVal CurrentDatabase As String)
        Try
            If Not Columns Is String.Empty Then
                Dim ColumnWidth As Integer
                ' Width is the printable width minus posLeft, shared by the listed columns and
                ' then divided by ColumnCount. For example, PageWidth 850, margins 100 and 100,
                ' posLeft 50 and three columns give 600 / 3 = 200, and ColumnCount 2 gives 100.
                ' CInt rounds the Double result. A ColumnCount of zero yields Infinity, and CInt
                ' then throws, which the Catch logs.
                ColumnWidth = CInt(((Report.PageWidth - Report.Margins.Left - Report.Margins.Right - posLeft) / Columns.Split(CType(",", Char)).Length) / ColumnCount)
                For Each Column As String In Columns.Split(CType(",", Char))
                    Dim columnLabel As New XRControl
                    ' The header label and the data label share the same left position and width,
                    ' so each header sits directly above its values.
                    columnLabel = AddColumnLabelHeader(ConnectionString, Report, Band, DataMember + "." + Column, "Text", Column, ChildTableName, ColumnWidth, posLeft, False, False, BookmarkDataMember)
                    ' Clearing the value after the first header means only the first column's
                    ' header receives the bookmark data member.
                    BookmarkDataMember = String.Empty
                    ' The data label is bound to DataMember plus the column name, for example
                    ' "Orders.Total" for DataMember "Orders" and column "Total".
                    columnLabel = AddColumnLabel(ConnectionString, Report, Band, DataMember + "." + Column, "Text", Column, ChildTableName, ColumnWidth, posLeft, False, False, String.Empty, CurrentDatabase)
                    ' Advancing by the same rounded width keeps the columns adjacent with no gaps.
                    ' Rounding may leave the last column a few units short of, or past, the right
                    ' margin.
                    posLeft += ColumnWidth
                Next Column
            End If
            ' Sorting applies to this child's own detail band, so the child rows are sorted.
            If Not ColumnsSorted Is String.Empty Then
                ' This needs Band to be the child's DetailReportBand. Any failure here is
                ' caught by the Catch below.
                Dim xtraDetail As DetailBand = CType(Band, DetailReportBand).Bands(BandKind.Detail)
                ' Sort fields are appended in the listed order, all ascending. Names are split on
                ' commas only, so any space after a comma stays part of the name.
                For Each ColumnSorted As String In ColumnsSorted.Split(CType(",", Char))
                    xtraDetail.SortFields.Add(New GroupField(ColumnSorted, XRColumnSortOrder.Ascending))
                Next
            End If
            ' Each grouped column gets its own GroupHeaderBand carrying one GroupField and one
            ' full-width label.
            If Not ColumnsGrouped Is String.Empty Then
                For Each ColumnGrouped As String In ColumnsGrouped.Split(CType(",", Char))
                    Dim GroupHeader As New GroupHeaderBand
                    GroupHeader.HeightF = 20
                    ' Spaces become underscores so the band name is usable as a control name. For
                    ' example, "Order Date" gives "groupheader_Order_Date".
                    GroupHeader.Name = "groupheader_" + ColumnGrouped.Replace(" ", "_")
                    ' The band is added to the child report band, so grouping applies to child
                    ' rows only. If Band is not a DetailReportBand, this cast throws and the Catch
                    ' logs the error.
                    CType(Band, DetailReportBand).Bands.Add(GroupHeader)
                    ' Built without an explicit sort order, so the GroupField uses its default.
                    Dim GroupField As New GroupField(ColumnGrouped)
                    GroupHeader.GroupFields.Add(GroupField)

                    Dim xLabel As New XRLabel
                    ' The label spans the whole printable width regardless of posLeft. With the
                    ' numbers above, that is 850 - 100 - 100 = 650.
                    xLabel.WidthF = Report.PageWidth - Report.Margins.Left - Report.Margins.Right
                    xLabel.LeftF = 0
                    ' The label name is the column name with underscores and no prefix, which
                    ' keeps it distinct from the band name set above.
                    xLabel.Name = ColumnGrouped.Replace(" ", "_")
                    xLabel.CanGrow = False
                    xLabel.WordWrap = False
                    ' These names must match the ones InitStyles registers on the report
                    ' stylesheet, or the odd/even styling finds no style to apply.
                    If ApplyOddEvenStyle Then
                        xLabel.StyleName = "StyleChildRow"
                        xLabel.OddStyleName = "StyleChildOdd"
                        xLabel.EvenStyleName = "StyleChildEven"
                    End If
                    xLabel.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleLeft
                    xLabel.BackColor = Color.LightBlue
                    ' The group label binds to ChildTableName plus the column, whereas the column
                    ' labels above bind through DataMember.
                    xLabel.DataBindings.AddRange(New XRBinding() {New XRBinding("Text", Nothing, ChildTableName + "." + ColumnGrouped)})
                    GroupHeader.Controls.Add(xLabel)

                Next
            End If
        Catch ex As Exception
            ' The error is logged and swallowed. Labels and bands added before the failure remain
            ' on the report.
            LogError.Write(ex, "InitChildFields")
        End Try
    End Sub
    ''' <summary>
    ''' Performs the same column layout, sorting and grouping as InitChildFields, but takes an
    ''' XtraReportAlert as the report. Any change to one of the two methods has to be mirrored in
    ''' the other to keep both report types alike.
    ''' </summary>
    Public Shared Sub AlertInitChildFields(ByVal ConnectionString As String, ByVal ChildTableName As String, ByVal DataMember As String, ByVal Columns As String, ByVal ColumnsGrouped As String, ByVal ColumnsSorted As String, ByVal Report As Gallanex.ReportDesigner.XtraReportAlert, ByVal Band As Band, ByVal posLeft As Integer, ByVal ColumnCount As Integer, ByVal BookmarkDataMember As String, ByVal ApplyOddEvenStyle As Boolean, ByVal CurrentDatabase As String)
        Try
            If Not Columns Is String.Empty Then
                Dim ColumnWidth As Integer
                ' Same width formula as InitChildFields: the printable width minus posLeft,
                ' divided by the number of columns and then by ColumnCount.
                ColumnWidth = CInt(((Report.PageWidth - Report.Margins.Left - Report.Margins.Right - posLeft) / Columns.Split(CType(",", Char)).Length) / ColumnCount)
                For Each Column As String In Columns.Split(CType(",", Char))
                    Dim columnLabel As New XRControl
                    columnLabel = AddColumnLabelHeader(ConnectionString, Report, Band, DataMember + "." + Column, "Text", Column, ChildTableName, ColumnWidth, posLeft, False, False, BookmarkDataMember)
                    ' Only the first header gets the bookmark data member.
                    BookmarkDataMember = String.Empty
                    columnLabel = AddColumnLabel(ConnectionString, Report, Band, DataMember + "." + Column, "Text", Column, ChildTableName, ColumnWidth, posLeft, False, False, String.Empty, CurrentDatabase)
                    posLeft += ColumnWidth
                Next Column
            End If
            ' Sorting targets the detail band inside the child DetailReportBand. A Band of any
            ' other type makes the cast throw, and the Catch handles it.
            If Not ColumnsSorted Is String.Empty Then
                Dim xtraDetail As DetailBand = CType(Band, DetailReportBand).Bands(BandKind.Detail)
                For Each ColumnSorted As String In ColumnsSorted.Split(CType(",", Char))
                    xtraDetail.SortFields.Add(New GroupField(ColumnSorted, XRColumnSortOrder.Ascending))
                Next
            End If
            If Not ColumnsGrouped Is String.Empty Then
                For Each ColumnGrouped As String In ColumnsGrouped.Split(CType(",", Char))
                    Dim GroupHeader As New GroupHeaderBand
                    GroupHeader.HeightF = 20
                    GroupHeader.Name = "groupheader_" + ColumnGrouped.Replace(" ", "_")
                    ' Each grouped column adds a separate header band to the same child report
                    ' band.
                    CType(Band, DetailReportBand).Bands.Add(GroupHeader)
                    Dim GroupField As New GroupField(ColumnGrouped)
                    GroupHeader.GroupFields.Add(GroupField)

                    Dim xLabel As New XRLabel
                    xLabel.WidthF = Report.PageWidth - Report.Margins.Left - Report.Margins.Right
                    xLabel.LeftF = 0
                    xLabel.Name = ColumnGrouped.Replace(" ", "_")
                    xLabel.CanGrow = False
                    xLabel.WordWrap = False
                    ' These names must match those created by InitStyles for the odd/even styling
                    ' to resolve.
                    If ApplyOddEvenStyle Then
                        xLabel.StyleName = "StyleChildRow"
                        xLabel.OddStyleName = "StyleChildOdd"
                        xLabel.EvenStyleName = "StyleChildEven"
                    End If
                    xLabel.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleLeft
                    xLabel.BackColor = Color.LightBlue
                    xLabel.DataBindings.AddRange(New XRBinding() {New XRBinding("Text", Nothing, ChildTableName + "." + ColumnGrouped)})
                    GroupHeader.Controls.Add(xLabel)

                Next
            End If
        Catch ex As Exception
            ' Errors from this method are logged under the same "InitChildFields" tag as the ACT
            ' variant, so log entries do not tell the two apart.
            LogError.Write(ex, "InitChildFields")
        End Try
    End Sub
    ''' <summary>
    ''' Creates four parent styles (header, row, odd, even) and four child styles, fills them
    ''' according to Style, and appends all eight to the report stylesheet. Only the Basic and
    ''' Colorfull cases set any property or name. For any other value, the eight styles are added
    ''' with their default settings.
    ''' </summary>
    Public Shared Sub InitStyles(ByVal Report As Gallanex.ReportDesigner.XtraReportACT, ByVal Style As ExportOptions.ReportStyle)

        Dim parentHeader As New XRControlStyle
        Dim parentRow As New XRControlStyle
        Dim parentOdd As New XRControlStyle
        Dim parentEven As New XRControlStyle
        Dim childHeader As New XRControlStyle
        Dim childRow As New XRControlStyle
        Dim childOdd As New XRControlStyle
        Dim childEven As New XRControlStyle

        ' Both branches use the same padding, border width and dash style. They differ in colours,
        ' the border sides drawn and whether a font is set.
        Select Case Style
            Case ExportOptions.ReportStyle.Basic
                parentHeader.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleLeft
                parentHeader.ForeColor = Color.Black
                parentHeader.BackColor = Color.White
                ' The StyleUsing flags mark which properties of this style are taken into account
                ' when the style is applied to a control.
                parentHeader.StyleUsing.UseBackColor = True
                parentHeader.StyleUsing.UseBorders = False
                ' PaddingInfo(5, 0, 0, 0, 96) gives a left padding of 5 and zero on the other
                ' sides, measured at 96 dpi. This indents text slightly from the cell edge.
                parentHeader.Padding = New PaddingInfo(5, 0, 0, 0, 96)
                parentHeader.BorderColor = Color.White
                parentHeader.BorderDashStyle = BorderDashStyle.Solid
                parentHeader.Borders = BorderSide.Bottom
                parentHeader.BorderWidth = 1

                ' Only the Basic branch assigns a font, Tahoma 9 pt regular. The Colorfull branch
                ' sets no Font on any style.
                parentHeader.Font = New Font("Tahoma", 9, FontStyle.Regular, GraphicsUnit.Point, 0)
                parentHeader.Name = "StyleParentHeader"

                parentRow.ForeColor = Color.Black
                parentRow.BackColor = Color.White
                parentRow.StyleUsing.UseBackColor = True
                parentRow.StyleUsing.UseBorders = False
                parentRow.Padding = New PaddingInfo(5, 0, 0, 0, 96)
                parentRow.BorderColor = Color.White
                parentRow.BorderDashStyle = BorderDashStyle.Solid
                parentRow.Borders = BorderSide.Bottom
                parentRow.BorderWidth = 1

                parentRow.Font = New Font("Tahoma", 9, FontStyle.Regular, GraphicsUnit.Point, 0)
                parentRow.Name = "StyleParentRow"

                parentOdd.ForeColor = Color.Black
                parentOdd.BackColor = Color.White
                parentOdd.StyleUsing.UseBackColor = True
                parentOdd.StyleUsing.UseBorders = False
                parentOdd.Padding = New PaddingInfo(5, 0, 0, 0, 96)
                parentOdd.BorderColor = Color.White
                parentOdd.BorderDashStyle = BorderDashStyle.Solid
                parentOdd.Borders = BorderSide.Bottom
                parentOdd.BorderWidth = 1

                parentOdd.Font = New Font("Tahoma", 9, FontStyle.Regular, GraphicsUnit.Point, 0)
                parentOdd.Name = "StyleParentOdd"

                parentEven.ForeColor = Color.Black
                parentEven.BackColor = Color.White
                parentEven.StyleUsing.UseBackColor = True
                parentEven.StyleUsing.UseBorders = False
                parentEven.Padding = New PaddingInfo(5, 0, 0, 0, 96)
                parentEven.BorderColor = Color.White
                parentEven.BorderDashStyle = BorderDashStyle.Solid
                parentEven.Borders = BorderSide.Bottom
                parentEven.BorderWidth = 1

                parentEven.Font = New Font("Tahoma", 9, FontStyle.Regular, GraphicsUnit.Point, 0)
                parentEven.Name = "StyleParentEven"

                ' The child header marks borders as used but sets no border sides, so no border
                ' line is drawn in Basic.
                childHeader.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleLeft
                childHeader.ForeColor = Color.Black
                childHeader.BackColor = Color.White
                childHeader.StyleUsing.UseBackColor = True
                childHeader.StyleUsing.UseBorders = True
                childHeader.Padding = New PaddingInfo(5, 0, 0, 0, 96)
                childHeader.BorderColor = Color.White
                childHeader.BorderDashStyle = BorderDashStyle.Solid
                childHeader.Borders = BorderSide.None
                childHeader.BorderWidth = 1

                childHeader.Font = New Font("Tahoma", 9, FontStyle.Regular, GraphicsUnit.Point, 0)
                childHeader.Name = "StyleChildHeader"

                ' Child row, odd and even styles set no ForeColor in Basic, unlike the parent
                ' styles.
                childRow.BackColor = Color.White
                childRow.StyleUsing.UseBackColor = True
                childRow.StyleUsing.UseBorders = False
                childRow.Padding = New PaddingInfo(5, 0, 0, 0, 96)
                childRow.BorderColor = Color.LightGray
                childRow.BorderDashStyle = BorderDashStyle.Solid
                childRow.Borders = BorderSide.None
                childRow.BorderWidth = 1

                childRow.Font = New Font("Tahoma", 9, FontStyle.Regular, GraphicsUnit.Point, 0)
                childRow.Name = "StyleChildRow"

                childOdd.BackColor = Color.White
                childOdd.StyleUsing.UseBackColor = True
                childOdd.StyleUsing.UseBorders = True
                childOdd.Padding = New PaddingInfo(5, 0, 0, 0, 96)
                childOdd.BorderColor = Color.LightGray
                childOdd.BorderDashStyle = BorderDashStyle.Solid
                childOdd.Borders = BorderSide.None
                childOdd.BorderWidth = 1

                childOdd.Font = New Font("Tahoma", 9, FontStyle.Regular, GraphicsUnit.Point, 0)
                childOdd.Name = "StyleChildOdd"

                childEven.BackColor = Color.White
                childEven.StyleUsing.UseBackColor = True
                childEven.StyleUsing.UseBorders = True
                childEven.Padding = New PaddingInfo(5, 0, 0, 0, 96)
                childEven.BorderColor = Color.LightGray
                childEven.BorderDashStyle = BorderDashStyle.Solid
                childEven.Borders = BorderSide.None
                childEven.BorderWidth = 1

                childEven.Font = New Font("Tahoma", 9, FontStyle.Regular, GraphicsUnit.Point, 0)
                childEven.Name = "StyleChildEven"
            ' Colorfull draws borders on all four sides. Parent styles use white borders on blue
            ' fills, and child styles use orange borders with an orange header.
            Case ExportOptions.ReportStyle.Colorfull
                parentHeader.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleLeft
                parentHeader.ForeColor = Color.White
                ' The RGB values give a medium blue header background behind the white header
                ' text.
                parentHeader.BackColor = Color.FromArgb(84, 132, 213)
                parentHeader.StyleUsing.UseBackColor = True
                parentHeader.StyleUsing.UseBorders = False
                parentHeader.Padding = New PaddingInfo(5, 0, 0, 0, 96)
                parentHeader.BorderColor = Color.White
                parentHeader.BorderDashStyle = BorderDashStyle.Solid
                parentHeader.Borders = BorderSide.Bottom Or BorderSide.Left Or BorderSide.Right Or BorderSide.Top
                parentHeader.BorderWidth = 1

                parentHeader.Name = "StyleParentHeader"

                parentRow.BackColor = Color.FromArgb(196, 220, 255)
                parentRow.StyleUsing.UseBackColor = True
                parentRow.StyleUsing.UseBorders = False
                parentRow.Padding = New PaddingInfo(5, 0, 0, 0, 96)
                parentRow.BorderColor = Color.White
                parentRow.BorderDashStyle = BorderDashStyle.Solid
                parentRow.Borders = BorderSide.Bottom Or BorderSide.Left Or BorderSide.Right Or BorderSide.Top
                parentRow.BorderWidth = 1

                parentRow.Name = "StyleParentRow"

                ' Odd parent rows use the same light blue as the base row, while even rows use
                ' WhiteSmoke, so consecutive parent rows alternate in colour.
                parentOdd.BackColor = Color.FromArgb(196, 220, 255)
                parentOdd.StyleUsing.UseBackColor = True
                parentOdd.StyleUsing.UseBorders = False
                parentOdd.Padding = New PaddingInfo(5, 0, 0, 0, 96)
                parentOdd.BorderColor = Color.White
                parentOdd.BorderDashStyle = BorderDashStyle.Solid
                parentOdd.Borders = BorderSide.Bottom Or BorderSide.Left Or BorderSide.Right Or BorderSide.Top
                parentOdd.BorderWidth = 1

                parentOdd.Name = "StyleParentOdd"

                parentEven.BackColor = Color.WhiteSmoke
                parentEven.StyleUsing.UseBackColor = True
                parentEven.StyleUsing.UseBorders = False
                parentEven.Padding = New PaddingInfo(5, 0, 0, 0, 96)
                parentEven.BorderColor = Color.White
                parentEven.BorderDashStyle = BorderDashStyle.Solid
                parentEven.Borders = BorderSide.Bottom Or BorderSide.Left Or BorderSide.Right Or BorderSide.Top
                parentEven.BorderWidth = 1

                parentEven.Name = "StyleParentEven"

                childHeader.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleLeft
                childHeader.ForeColor = Color.White
                childHeader.BackColor = Color.FromArgb(244, 155, 24)
                childHeader.StyleUsing.UseBackColor = True
                childHeader.StyleUsing.UseBorders = True
                childHeader.Padding = New PaddingInfo(5, 0, 0, 0, 96)
                childHeader.BorderColor = Color.White
                childHeader.BorderDashStyle = BorderDashStyle.Solid
                childHeader.Borders = BorderSide.Bottom Or BorderSide.Left Or BorderSide.Right Or BorderSide.Top
                childHeader.BorderWidth = 1

                childHeader.Name = "StyleChildHeader"

                childRow.BackColor = Color.FromArgb(196, 220, 255)
                childRow.StyleUsing.UseBackColor = True
                childRow.StyleUsing.UseBorders = False
                childRow.Padding = New PaddingInfo(5, 0, 0, 0, 96)
                childRow.BorderColor = Color.FromArgb(244, 155, 24)
                childRow.BorderDashStyle = BorderDashStyle.Solid
                childRow.Borders = BorderSide.Bottom Or BorderSide.Left Or BorderSide.Right Or BorderSide.Top
                childRow.BorderWidth = 1

                childRow.Name = "StyleChildRow"

                ' Odd child rows get a pale orange fill and even child rows get WhiteSmoke, which
                ' alternates child rows in the orange scheme.
                childOdd.BackColor = Color.FromArgb(255, 237, 196)
                childOdd.StyleUsing.UseBackColor = True
                childOdd.StyleUsing.UseBorders = True
                childOdd.Padding = New PaddingInfo(5, 0, 0, 0, 96)
                childOdd.BorderColor = Color.FromArgb(244, 155, 24)
                childOdd.BorderDashStyle = BorderDashStyle.Solid
                childOdd.Borders = BorderSide.Bottom Or BorderSide.Left Or BorderSide.Right Or BorderSide.Top
                childOdd.BorderWidth = 1

                childOdd.Name = "StyleChildOdd"

                childEven.BackColor = Color.WhiteSmoke
                childEven.StyleUsing.UseBackColor = True
                childEven.StyleUsing.UseBorders = True
                childEven.Padding = New PaddingInfo(5, 0, 0, 0, 96)
                childEven.BorderColor = Color.FromArgb(244, 155, 24)
                childEven.BorderDashStyle = BorderDashStyle.Solid
                childEven.Borders = BorderSide.Bottom Or BorderSide.Left Or BorderSide.Right Or BorderSide.Top
                childEven.BorderWidth = 1
                childEven.Name = "StyleChildEven"

        End Select

        ' AddRange appends the eight styles, so each call adds eight more entries to the report's
        ' stylesheet. The Name values set above are the strings the child-field methods assign as
        ' StyleName, OddStyleName and EvenStyleName.
        Report.StyleSheet.AddRange(New XRControlStyle() {parentHeader, parentRow, parentOdd, parentEven, childHeader, childRow, childOdd, childEven})

    End Sub

#End Region

End Class
