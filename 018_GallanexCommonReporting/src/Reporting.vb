' Builds the look and the column layout of DevExpress reports. AlertInitStyles creates eight named
' XRControlStyle objects: header, row, odd and even styles for both parent and child bands. It
' fills them according to the chosen ReportStyle and registers them in the report's stylesheet.
' AddColumnAndHeader adds one column to a report. It places a header label in the page header band
' and a bound control in the detail band, and picks the control kind, alignment and number format
' from a data type it looks up through Data.GetACTDataFieldByFunctionColumn. The column controls
' refer to styles only by the names "StyleParentHeader" and "StyleParentRow", so those names must
' match styles in the report's stylesheet, such as the ones AlertInitStyles registers.
Imports System
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Data
Imports System.Windows.Forms
Imports System.Drawing
Imports DevExpress.XtraReports.UI
Imports DevExpress.XtraPrinting
Imports System.Xml

Imports System.ComponentModel.Design


Partial Public Class Report

    ''' <summary>
    ''' Fills the report's stylesheet with parent and child styles for the header, plain, odd and
    ''' even rows. The parent styles get these names: StyleParentHeader, StyleParentRow,
    ''' StyleParentOdd, StyleParentEven. The child styles get the matching StyleChild names.
    ''' Controls select a style by setting StyleName, OddStyleName or EvenStyleName to one of these
    ''' strings.
    ''' </summary>
    Public Shared Sub AlertInitStyles(ByVal Report As Global.Gallanex.Common.Reporting.Gallanex.ReportDesigner.XtraReportAlert, ByVal Style As ExportOptions.ReportStyle)
        ' Initialize report styles.
        Dim styleParentHeader As New XRControlStyle()
        Dim styleParentRow As New XRControlStyle()
        Dim styleParentOdd As New XRControlStyle()
        Dim styleParentEven As New XRControlStyle()

        Dim styleChildHeader As New XRControlStyle()
        Dim styleChildRow As New XRControlStyle()
        Dim styleChildOdd As New XRControlStyle()
        Dim styleChildEven As New XRControlStyle()

        ' Only the Basic and Colorfull values get property settings here.
        Select Case Style
            Case ExportOptions.ReportStyle.Basic
                '=========================================
                ' Parent bands styles.
                ' Header style.
                styleParentHeader.TextAlignment = TextAlignment.MiddleLeft
                styleParentHeader.ForeColor = Color.Black
                styleParentHeader.BackColor = Color.White
                ' The StyleUsing flags record which style properties are in use. Every parent
                ' style, and the child row style, sets UseBorders to False. The child header, odd
                ' and even styles set it to True.
                styleParentHeader.StyleUsing.UseBackColor = True
                styleParentHeader.StyleUsing.UseBorders = False
                ' PaddingInfo takes left, right, top and bottom values plus a dpi. This gives 5
                ' units of left padding, measured at 96 dpi, and no padding on the other sides.
                styleParentHeader.Padding = New PaddingInfo(5.0F, 0F, 0F, 0F, 96.0F)
                ' The border colour matches the white background, so in Basic the bottom border
                ' set below does not show against the row.
                styleParentHeader.BorderColor = Color.White
                styleParentHeader.BorderDashStyle = BorderDashStyle.Solid
                styleParentHeader.Borders = BorderSide.Bottom
                styleParentHeader.BorderWidth = 1F
                ' Only the Basic branch assigns fonts: Tahoma 9 point with character set 0. The
                ' Colorfull styles set no Font.
                styleParentHeader.Font = New Drawing.Font("Tahoma", 9, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                styleParentHeader.Name = "StyleParentHeader"

                ' Row style.
                styleParentRow.ForeColor = Color.Black
                styleParentRow.BackColor = Color.White
                styleParentRow.StyleUsing.UseBackColor = True
                styleParentRow.StyleUsing.UseBorders = False
                styleParentRow.Padding = New PaddingInfo(5.0F, 0F, 0F, 0F, 96.0F)
                styleParentRow.BorderColor = Color.White
                styleParentRow.BorderDashStyle = BorderDashStyle.Solid
                styleParentRow.Borders = BorderSide.Bottom
                styleParentRow.BorderWidth = 1F
                styleParentRow.Font = New Drawing.Font("Tahoma", 9, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                styleParentRow.Name = "StyleParentRow"

                ' Row2 style.
                styleParentOdd.ForeColor = Color.Black
                styleParentOdd.BackColor = Color.White
                styleParentOdd.StyleUsing.UseBackColor = True
                styleParentOdd.StyleUsing.UseBorders = False
                styleParentOdd.Padding = New PaddingInfo(5.0F, 0F, 0F, 0F, 96.0F)
                styleParentOdd.BorderColor = Color.White
                styleParentOdd.BorderDashStyle = BorderDashStyle.Solid
                styleParentOdd.Borders = BorderSide.Bottom
                styleParentOdd.BorderWidth = 1F
                styleParentOdd.Font = New Drawing.Font("Tahoma", 9, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                styleParentOdd.Name = "StyleParentOdd"

                ' Row3 style.
                styleParentEven.ForeColor = Color.Black
                styleParentEven.BackColor = Color.White
                styleParentEven.StyleUsing.UseBackColor = True
                styleParentEven.StyleUsing.UseBorders = False
                styleParentEven.Padding = New PaddingInfo(5.0F, 0F, 0F, 0F, 96.0F)
                styleParentEven.BorderColor = Color.White
                styleParentEven.BorderDashStyle = BorderDashStyle.Solid
                styleParentEven.Borders = BorderSide.Bottom
                styleParentEven.BorderWidth = 1F
                styleParentEven.Font = New Drawing.Font("Tahoma", 9, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                styleParentEven.Name = "StyleParentEven"


                '=========================================
                ' Child bands styles.
                ' Header style.
                styleChildHeader.TextAlignment = TextAlignment.MiddleLeft
                styleChildHeader.ForeColor = Color.Black
                styleChildHeader.BackColor = Color.White
                styleChildHeader.StyleUsing.UseBackColor = True
                styleChildHeader.StyleUsing.UseBorders = True
                styleChildHeader.Padding = New PaddingInfo(5.0F, 0F, 0F, 0F, 96.0F)
                styleChildHeader.BorderColor = Color.White
                styleChildHeader.BorderDashStyle = BorderDashStyle.Solid
                styleChildHeader.Borders = BorderSide.None
                styleChildHeader.BorderWidth = 1F
                styleChildHeader.Font = New Drawing.Font("Tahoma", 9, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                styleChildHeader.Name = "StyleChildHeader"

                ' Row style.
                styleChildRow.BackColor = Color.White
                styleChildRow.StyleUsing.UseBackColor = True
                styleChildRow.StyleUsing.UseBorders = False
                styleChildRow.Padding = New PaddingInfo(5.0F, 0F, 0F, 0F, 96.0F)
                styleChildRow.BorderColor = Color.LightGray
                styleChildRow.BorderDashStyle = BorderDashStyle.Solid
                styleChildRow.Borders = BorderSide.None
                styleChildRow.BorderWidth = 1F
                styleChildRow.Font = New Drawing.Font("Tahoma", 9, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                styleChildRow.Name = "StyleChildRow"

                ' Row2 style.
                styleChildOdd.BackColor = Color.White
                styleChildOdd.StyleUsing.UseBackColor = True
                styleChildOdd.StyleUsing.UseBorders = True
                styleChildOdd.Padding = New PaddingInfo(5.0F, 0F, 0F, 0F, 96.0F)
                styleChildOdd.BorderColor = Color.LightGray
                styleChildOdd.BorderDashStyle = BorderDashStyle.Solid
                styleChildOdd.Borders = BorderSide.None
                styleChildOdd.BorderWidth = 1F
                styleChildOdd.Font = New Drawing.Font("Tahoma", 9, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                styleChildOdd.Name = "StyleChildOdd"

                ' Row3 style.
                styleChildEven.BackColor = Color.White
                styleChildEven.StyleUsing.UseBackColor = True
                styleChildEven.StyleUsing.UseBorders = True
                styleChildEven.Padding = New PaddingInfo(5.0F, 0F, 0F, 0F, 96.0F)
                styleChildEven.BorderColor = Color.LightGray
                styleChildEven.BorderDashStyle = BorderDashStyle.Solid
                styleChildEven.Borders = BorderSide.None
                styleChildEven.BorderWidth = 1F
                styleChildEven.Font = New Drawing.Font("Tahoma", 9, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                styleChildEven.Name = "StyleChildEven"

            ' Colorfull uses a blue scheme for parent bands and an orange one for child bands,
            ' with borders on all four sides.
            Case ExportOptions.ReportStyle.Colorfull
                '=========================================
                ' Parent bands styles.
                ' Header style.
                styleParentHeader.TextAlignment = TextAlignment.MiddleLeft
                styleParentHeader.ForeColor = Color.White
                ' A white header on a blue background with white borders on every side. The
                ' borders form separators between adjacent header cells.
                styleParentHeader.BackColor = Color.FromArgb(84, 132, 213)
                styleParentHeader.StyleUsing.UseBackColor = True
                styleParentHeader.StyleUsing.UseBorders = False
                styleParentHeader.Padding = New PaddingInfo(5.0F, 0F, 0F, 0F, 96.0F)
                styleParentHeader.BorderColor = Color.White
                styleParentHeader.BorderDashStyle = BorderDashStyle.Solid
                styleParentHeader.Borders = BorderSide.Top Or BorderSide.Bottom Or
                           BorderSide.Left Or BorderSide.Right
                styleParentHeader.BorderWidth = 1.0F
                styleParentHeader.Name = "StyleParentHeader"

                ' Row style.
                styleParentRow.BackColor = Color.FromArgb(196, 220, 255)
                styleParentRow.StyleUsing.UseBackColor = True
                styleParentRow.StyleUsing.UseBorders = False
                styleParentRow.Padding = New PaddingInfo(5.0F, 0F, 0F, 0F, 96.0F)
                styleParentRow.BorderColor = Color.White
                styleParentRow.BorderDashStyle = BorderDashStyle.Solid
                styleParentRow.Borders = BorderSide.Top Or BorderSide.Bottom Or
                           BorderSide.Left Or BorderSide.Right
                styleParentRow.BorderWidth = 1.0F
                styleParentRow.Name = "StyleParentRow"

                ' Row2 style.
                styleParentOdd.BackColor = Color.FromArgb(196, 220, 255)
                styleParentOdd.StyleUsing.UseBackColor = True
                styleParentOdd.StyleUsing.UseBorders = False
                styleParentOdd.Padding = New PaddingInfo(5.0F, 0F, 0F, 0F, 96.0F)
                styleParentOdd.BorderColor = Color.White
                styleParentOdd.BorderDashStyle = BorderDashStyle.Solid
                styleParentOdd.Borders = BorderSide.Top Or BorderSide.Bottom Or
                           BorderSide.Left Or BorderSide.Right
                styleParentOdd.BorderWidth = 1.0F
                styleParentOdd.Name = "StyleParentOdd"

                ' Row3 style.
                styleParentEven.BackColor = Color.WhiteSmoke
                styleParentEven.StyleUsing.UseBackColor = True
                styleParentEven.StyleUsing.UseBorders = False
                styleParentEven.Padding = New PaddingInfo(5.0F, 0F, 0F, 0F, 96.0F)
                styleParentEven.BorderColor = Color.White
                styleParentEven.BorderDashStyle = BorderDashStyle.Solid
                styleParentEven.Borders = BorderSide.Top Or BorderSide.Bottom Or
                           BorderSide.Left Or BorderSide.Right
                styleParentEven.BorderWidth = 1.0F
                styleParentEven.Name = "StyleParentEven"

                '=========================================
                ' Child bands styles.
                ' Header style.
                styleChildHeader.TextAlignment = TextAlignment.MiddleLeft
                styleChildHeader.ForeColor = Color.White
                ' The orange of the child header, RGB 244, 155, 24, is reused as the border colour
                ' of every child row style below.
                styleChildHeader.BackColor = Color.FromArgb(244, 155, 24)
                styleChildHeader.StyleUsing.UseBackColor = True
                styleChildHeader.StyleUsing.UseBorders = True
                styleChildHeader.Padding = New PaddingInfo(5.0F, 0F, 0F, 0F, 96.0F)
                styleChildHeader.BorderColor = Color.White
                styleChildHeader.BorderDashStyle = BorderDashStyle.Solid
                styleChildHeader.Borders = BorderSide.Top Or BorderSide.Bottom Or
                           BorderSide.Left Or BorderSide.Right
                styleChildHeader.BorderWidth = 1.0F
                styleChildHeader.Name = "StyleChildHeader"

                ' Row style.
                styleChildRow.BackColor = Color.FromArgb(196, 220, 255)
                styleChildRow.StyleUsing.UseBackColor = True
                styleChildRow.StyleUsing.UseBorders = False
                styleChildRow.Padding = New PaddingInfo(5.0F, 0F, 0F, 0F, 96.0F)
                styleChildRow.BorderColor = Color.FromArgb(244, 155, 24)
                styleChildRow.BorderDashStyle = BorderDashStyle.Solid
                styleChildRow.Borders = BorderSide.Top Or BorderSide.Bottom Or
                           BorderSide.Left Or BorderSide.Right
                styleChildRow.BorderWidth = 1.0F
                styleChildRow.Name = "StyleChildRow"

                ' Row2 style.
                styleChildOdd.BackColor = Color.FromArgb(255, 237, 196)
                styleChildOdd.StyleUsing.UseBackColor = True
                styleChildOdd.StyleUsing.UseBorders = True
                styleChildOdd.Padding = New PaddingInfo(5.0F, 0F, 0F, 0F, 96.0F)
                styleChildOdd.BorderColor = Color.FromArgb(244, 155, 24)
                styleChildOdd.BorderDashStyle = BorderDashStyle.Solid
                styleChildOdd.Borders = BorderSide.Top Or BorderSide.Bottom Or
                           BorderSide.Left Or BorderSide.Right
                styleChildOdd.BorderWidth = 1.0F
                styleChildOdd.Name = "StyleChildOdd"

                ' Row3 style.
                styleChildEven.BackColor = Color.WhiteSmoke
                styleChildEven.StyleUsing.UseBackColor = True
                styleChildEven.StyleUsing.UseBorders = True
                styleChildEven.Padding = New PaddingInfo(5.0F, 0F, 0F, 0F, 96.0F)
                styleChildEven.BorderColor = Color.FromArgb(244, 155, 24)
                styleChildEven.BorderDashStyle = BorderDashStyle.Solid
                styleChildEven.Borders = BorderSide.Top Or BorderSide.Bottom Or
                           BorderSide.Left Or BorderSide.Right
                styleChildEven.BorderWidth = 1.0F
                styleChildEven.Name = "StyleChildEven"

        End Select


        ' Add styles to report stylesheet.
        Report.StyleSheet.AddRange(New XRControlStyle() {styleParentHeader, styleParentRow, _
                                styleParentOdd, styleParentEven, styleChildHeader, styleChildRow, _
                                styleChildOdd, styleChildEven})
    End Sub
    ''' <summary>
    ''' Adds one report column: a header label at the horizontal position Left and a detail control
    ''' bound to TableName.DataMember. ConnectionString, TableName, DataMember and CurrentDatabase
    ''' are passed to the field lookup that decides the data type. CanGrow and WordWrap are copied
    ''' onto both the header and the detail control.
    ''' </summary>
    Public Shared Sub AddColumnAndHeader(ByVal ConnectionString As String, ByVal Report As XtraReport, ByVal TableName As String, ByVal DataMember As String, ByVal ColumnWidth As Integer, ByVal Left As Integer, ByVal CanGrow As Boolean, ByVal WordWrap As Boolean, ByVal CurrentDatabase As String)
        ' Any exception is logged and swallowed. Because the header is added before the detail
        ' control, a failure while building the detail control can leave a header with no data
        ' column under it.
        Try
            Dim DataMember_ As String = ""
            Dim ControlName As String = ""
            Dim DataType As String = ""

            ' Looks up metadata for the field. Only the first row's ACTDATATYPE value is used
            ' later.
            Dim dtFields As DataTable = Data.GetACTDataFieldByFunctionColumn(ConnectionString, TableName, DataMember, CurrentDatabase)
            If dtFields.Rows.Count = 0 Then
                ' Fallback for names that carry the table name as a prefix, compared without
                ' regard to case. For example, TableName "CONTACT" with DataMember "CONTACT Phone"
                ' is retried as "Phone".
                If DataMember.ToUpper.StartsWith(TableName.ToUpper) Then
                    dtFields = Data.GetACTDataFieldByFunctionColumn(ConnectionString, TableName, DataMember.Substring(TableName.Length).Trim, CurrentDatabase)
                End If
            End If
            ' Both branches bind to the full DataMember, even when only the shortened name was
            ' found. A field that cannot be found gets an empty DataType, which gives a plain
            ' left-aligned label with no format string.
            If dtFields.Rows.Count > 0 Then
                DataMember_ = DataMember
                ControlName = DataMember
                ' The type is upper-cased so that it can be compared with the upper-case literals
                ' below, such as "DATE", "MEMO" and "YES/NO".
                DataType = dtFields.Rows(0)("ACTDATATYPE").ToString.ToUpper
            Else
                DataMember_ = DataMember
                ControlName = DataMember
                DataType = ""
            End If

            ' Create header.
            Dim header As New XRLabel()
            header.WidthF = ColumnWidth
            header.LeftF = Left
            ' Here we try to keep the column inside the report in case it 's about to disappear
            If (Left + ColumnWidth - 1) > (Report.PageWidth - Report.Margins.Left - Report.Margins.Right) Then
                header.WidthF = Report.PageWidth - Report.Margins.Left - Report.Margins.Right - Left
            End If
            ' Reduce Header Name Size if starts with Category name + "space", Care must be taked becuase related table may stats with same name.
            Dim DataMember_Header As String = DataMember
            ' The StartsWith checks are case-sensitive, and the fixed category prefixes are tried
            ' before TableName. Replace removes every occurrence of the prefix text, not only the
            ' leading one. For example, "COMPANY Name" gives the header "Company"-free text
            ' "Name".
            If DataMember_Header.StartsWith("CONTACT ") Then
                DataMember_Header = DataMember_Header.Replace("CONTACT ", "")
            ElseIf DataMember_Header.StartsWith("GROUP ") Then
                DataMember_Header = DataMember_Header.Replace("GROUP ", "")
            ElseIf DataMember_Header.StartsWith("COMPANY ") Then
                DataMember_Header = DataMember_Header.Replace("COMPANY ", "")
            ElseIf DataMember_Header.StartsWith("OPPORTUNITY ") Then
                DataMember_Header = DataMember_Header.Replace("OPPORTUNITY ", "")
            ElseIf DataMember_Header.StartsWith(TableName + " ") Then
                DataMember_Header = DataMember_Header.Replace(TableName + " ", "")
            End If
            ' Spaces become underscores so the control name has no spaces. For example, "Due Date"
            ' gives "header_Due_Date".
            header.Name = "header_" + DataMember_Header.Replace(" ", "_")
            header.Text = DataMember_Header
            header.CanGrow = CanGrow
            header.WordWrap = WordWrap
            ' The same style is given for the odd and even settings, so the header never
            ' alternates.
            header.StyleName = "StyleParentHeader"
            header.OddStyleName = "StyleParentHeader"
            header.EvenStyleName = "StyleParentHeader"
            ' Apply Column Alignment based on Fields Types 
            If DataType = "DATE" Then
            ElseIf DataType = "TINYINT" Then
                header.StylePriority.UseTextAlignment = False
                header.TextAlignment = TextAlignment.MiddleRight
            ElseIf DataType = "CURRENCY" Then
                header.StylePriority.UseTextAlignment = False
                header.TextAlignment = TextAlignment.MiddleRight
            ElseIf DataType = "DECIMAL" Then
                header.StylePriority.UseTextAlignment = False
                header.TextAlignment = TextAlignment.MiddleRight
            ElseIf DataType = "NUMBER" Then
                header.StylePriority.UseTextAlignment = False
                header.TextAlignment = TextAlignment.MiddleRight
            ElseIf DataType = "CHARACTER" Then
            ElseIf DataType = "YES/NO" Then
                header.StylePriority.UseTextAlignment = False
                header.TextAlignment = TextAlignment.MiddleCenter
            Else

            End If
            Report.Bands(BandKind.PageHeader).Controls.Add(header)


            ' Create data field.
            If DataType = "MEMO" Then ' MEMO
                Dim detail As New XRRichText()
                detail.WidthF = ColumnWidth
                detail.LeftF = Left
                ' Here we try to keep the column inside the report in case it 's about to disappear
                If (Left + ColumnWidth - 1) > (Report.PageWidth - Report.Margins.Left - Report.Margins.Right) Then
                    detail.WidthF = Report.PageWidth - Report.Margins.Left - Report.Margins.Right - Left
                End If
                detail.Name = ControlName.Replace(" ", "_")
                detail.CanGrow = CanGrow
                detail.WordWrap = WordWrap
                detail.StyleName = "StyleParentRow"
                detail.OddStyleName = "StyleParentRow"
                detail.EvenStyleName = "StyleParentRow"
                detail.TextAlignment = TextAlignment.MiddleLeft
                detail.BorderColor = Color.Gray
                ' The binding path is the table name, a dot, and the full DataMember, for example
                ' "CONTACT.CONTACT Phone".
                detail.DataBindings.AddRange(New XRBinding() {New XRBinding("Rtf", Nothing, TableName & "." & DataMember_)})
                Report.Bands(BandKind.Detail).Controls.Add(detail)

            ElseIf DataType = "PICTURE" Then ' PICTURE
                Dim detail As New XRPictureBox()
                detail.LocationFloat = New DevExpress.Utils.PointFloat(134.375F, 0F)
                ' This placeholder name is replaced a few lines below by the name built from the
                ' field.
                detail.Name = "pictureBox1"
                detail.SizeF = New Drawing.SizeF(100.0F, 100.0F)
                detail.Sizing = DevExpress.XtraPrinting.ImageSizeMode.ZoomImage
                detail.WidthF = ColumnWidth
                detail.LeftF = Left
                ' Here we try to keep the column inside the report in case it 's about to disappear
                If (Left + ColumnWidth - 1) > (Report.PageWidth - Report.Margins.Left - Report.Margins.Right) Then
                    detail.WidthF = Report.PageWidth - Report.Margins.Left - Report.Margins.Right - Left
                End If
                detail.Name = ControlName.Replace(" ", "_")
                detail.CanGrow = CanGrow
                detail.WordWrap = WordWrap
                detail.StyleName = "StyleParentRow"
                detail.OddStyleName = "StyleParentRow"
                detail.EvenStyleName = "StyleParentRow"
                detail.TextAlignment = TextAlignment.MiddleLeft
                detail.DataBindings.AddRange(New XRBinding() {New XRBinding("ImageSource", Nothing, TableName & "." & DataMember_)})
                Report.Bands(BandKind.Detail).Controls.Add(detail)

            Else ' Every other Type
                ' Every other type, including an unknown or empty one, becomes a text label bound
                ' to the Text property.
                Dim detail As New XRLabel()
                detail.WidthF = ColumnWidth
                detail.LeftF = Left
                ' Here we try to keep the column inside the report in case it 's about to disappear
                If (Left + ColumnWidth - 1) > (Report.PageWidth - Report.Margins.Left - Report.Margins.Right) Then
                    detail.WidthF = Report.PageWidth - Report.Margins.Left - Report.Margins.Right - Left
                End If
                detail.Name = ControlName.Replace(" ", "_")
                detail.CanGrow = CanGrow
                detail.WordWrap = WordWrap
                detail.StyleName = "StyleParentRow"
                detail.OddStyleName = "StyleParentRow"
                detail.EvenStyleName = "StyleParentRow"
                detail.TextAlignment = TextAlignment.MiddleLeft
                detail.DataBindings.AddRange(New XRBinding() {New XRBinding("Text", Nothing, TableName & "." & DataMember_)})

                ' Apply Data Format & Text Alignment Based on Field Type
                If DataType = "DATE" Then
                    ' The short date pattern comes from the current thread's culture at the moment
                    ' the report is built, not when it is printed. With en-US this gives
                    ' "{0:M/d/yyyy}".
                    detail.TextFormatString = "{0:" & System.Threading.Thread.CurrentThread.CurrentCulture.DateTimeFormat.ShortDatePattern & "}"
                ElseIf DataType = "TINYINT" Then
                    detail.StylePriority.UseTextAlignment = False
                    detail.TextAlignment = TextAlignment.MiddleRight
                ElseIf DataType = "CURRENCY" Then
                    detail.StylePriority.UseTextAlignment = False
                    detail.TextAlignment = TextAlignment.MiddleRight
                    ' Currency format follows the culture. With en-US, 1234.5 shows as
                    ' "$1,234.50".
                    detail.TextFormatString = "{0:c}"
                ElseIf DataType = "DECIMAL" Then
                    detail.StylePriority.UseTextAlignment = False
                    detail.TextAlignment = TextAlignment.MiddleRight
                    ' n2 always shows two decimals with group separators. With en-US, 1234.5 shows
                    ' as "1,234.50".
                    detail.TextFormatString = "{0:n2}"
                ElseIf DataType = "NUMBER" Then
                    detail.StylePriority.UseTextAlignment = False
                    detail.TextAlignment = TextAlignment.MiddleRight
                    ' Plain n uses the culture's default number of decimal digits. With en-US that
                    ' is two.
                    detail.TextFormatString = "{0:n}"
                ElseIf DataType = "CHARACTER" Then
                ElseIf DataType = "YES/NO" Then
                    detail.StylePriority.UseTextAlignment = False
                    detail.TextAlignment = TextAlignment.MiddleCenter
                Else

                End If

                ' Add any available formatting rules provided by the user to the current text box ( data member )
                Dim FormatRule As DevExpress.XtraReports.UI.FormattingRule
                Dim Counter As Integer = 0
                ' Scans every rule in the report's FormattingRuleSheet, and one rule can attach to
                ' several columns. Rules must already be in the sheet when this method runs, or
                ' this column will not get them.
                For Index As Integer = 0 To Report.FormattingRuleSheet.Count - 1
                    FormatRule = Report.FormattingRuleSheet(Index)
                    ' The match is a case-insensitive test on the rule's condition text for
                    ' the field's full name in square brackets, alone or after a dot. A rule
                    ' mentioning "[TOTAL AMOUNT]" does not attach to a field named "AMOUNT".
                    ' Only plain label columns get rules; MEMO and PICTURE columns never do.
                    Dim ConditionText As String = FormatRule.Condition.ToString.ToUpper
                    If ConditionText.Contains("[" & DataMember_.ToUpper & "]") OrElse ConditionText.Contains("." & DataMember_.ToUpper & "]") Then
                        detail.FormattingRules.Add(FormatRule)
                    End If
                Next

                ' The label is added only after its format and rules are set.
                Report.Bands(BandKind.Detail).Controls.Add(detail)
            End If
        Catch ex As Exception
            ' The error is logged with the method name, and nothing is rethrown. The caller cannot
            ' tell that the column was skipped or only partly added.
            Utilities.LogError.Write(ex, "AddColumnAndHeader")
        End Try

    End Sub

End Class
