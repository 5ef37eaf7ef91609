' Shared helpers of the partial Report class that build DevExpress report controls at run time,
' one data field at a time, and fill in a report's title label and script source.
' AddColumnAndFooter and AddColumnLabel look up the field's metadata through
' Data.GetACTDataFieldByFunctionColumn. They use its ACTDATATYPE to choose the control kind,
' alignment, format string and group summary. Every column method limits the control's width to
' the printable page width. AddColumnAndFooter adds a summary label to the report's group footer.
' AddColumnLabelHeader and AddColumnLabel add a header label and a bound cell to the second and
' first sub-bands of a DetailReportBand. The column methods log their exceptions, while the header
' and script methods pass them on to the caller.
Imports System.Drawing
Imports DevExpress.Utils
Imports DevExpress.Data.Filtering
Imports DevExpress.XtraReports.UI
Imports DevExpress.XtraPrinting
Imports Gallanex.Common.Utilities
Imports System.Drawing.Drawing2D

Partial Public Class Report
    ''' <summary>
    ''' Builds a header label and, for every data type except MEMO and PICTURE, a footer label that
    ''' shows a per-group summary of the field. Only the footer label is added to the report,
    ''' through its GroupFooter band. The report is changed only by that final Add, so a failure at
    ''' any earlier step leaves the report as it was.
    ''' </summary>
    Public Shared Sub AddColumnAndFooter(ByVal ConnectionString As String, _
                                         ByVal Report As DevExpress.XtraReports.UI.XtraReport, _
                                         ByVal TableName As String, _
                                         ByVal DataMember As String, _
                                         ByVal ColumnWidth As Integer, _
                                         ByVal Left As Integer, _
                                         ByVal CanGrow As Boolean, _
                                         ByVal WordWrap As Boolean, _
                                         ByVal CurrentDatabase As String, _
                                         ByVal footerColor As System.Drawing.Color)
        Try
            'Quick Added 6/8/2004

            Dim FunctionColumn As String = ""
            Dim DisplayName As String = ""
            Dim DataType As String = ""

            ' 1/26/2016 - adding function to bring back Virtual fields as well
            Dim dtACT As DataTable = Data.GetACTDataFieldByFunctionColumn(ConnectionString, TableName, DataMember, CurrentDatabase)
            ' Only the first metadata row is used; any further matching rows are ignored.
            If dtACT.Rows.Count > 0 Then
                '2/6/2017 - we are a gonna have to for now treat opportunities differently until we upgrad the datadictionary
                If DataMember.StartsWith("OPPORTUNITY ") Then
                    ' Opportunity fields use DataMember as both the bound column and the control
                    ' name, and take only the data type from the metadata.
                    FunctionColumn = DataMember
                    DisplayName = DataMember
                    ' 2/14/2019 - For opportunities it is ACTDATATYPE
                    DataType = dtACT.Rows(0)("ACTDATATYPE").ToString.ToUpper
                Else
                    FunctionColumn = dtACT.Rows(0)("FUNCTIONCOLUMN").ToString
                    DisplayName = dtACT.Rows(0)("DISPLAYNAME").ToString()
                    DataType = dtACT.Rows(0)("ACTDATATYPE").ToString.ToUpper
                End If
            Else

                'NOTE: if you publish views on the server you cannot see this function column
                FunctionColumn = DataMember
                ' With no metadata row, DataType stays empty, so the Select Case blocks below fall
                ' to Case Else and the footer counts rows.
                DisplayName = DataMember
                DataType = ""

            End If


            ' CREATE A HEADER LABEL CONTROL
            Dim the_Cell As New DevExpress.XtraReports.UI.XRLabel
            ' Positions are in report units, converted to Single for the float-based size
            ' properties.
            the_Cell.WidthF = CSng(ColumnWidth)
            the_Cell.LeftF = CSng(Left)
            ' Prevent Column running outside margin
            If (Left + ColumnWidth - 1) > Report.PageWidth - Report.Margins.Left - Report.Margins.Right Then
                ' The printable width is page width minus both margins. Example: page 850 with
                ' margins of 50 and 50 gives 750; a column at Left 700 with width 100 ends at 799,
                ' which is past 750, so the width becomes 750 - 700 = 50.
                the_Cell.WidthF = Report.PageWidth - Report.Margins.Left - Report.Margins.Right - Left
            End If
            '> Code added to rename the header field names to the short name if applicable
            Dim ShortName As String = DataMember
            ' Replace removes every occurrence of the prefix, not just the leading one. Example:
            ' "CONTACT Phone" becomes "Phone". The fixed prefixes are tested before TableName, so
            ' the first match wins.
            If ShortName.StartsWith("CONTACT ") Then
                ShortName = ShortName.Replace("CONTACT ", "")
            ElseIf ShortName.StartsWith("GROUP ") Then
                ShortName = ShortName.Replace("GROUP ", "")
            ElseIf ShortName.StartsWith("COMPANY ") Then
                ShortName = ShortName.Replace("COMPANY ", "")
            ElseIf ShortName.StartsWith("OPPORTUNITY ") Then
                ShortName = ShortName.Replace("OPPORTUNITY ", "")
            ElseIf ShortName.StartsWith(TableName + " ") Then
                ShortName = ShortName.Replace(TableName + " ", "")
            End If

            'string name and spaces don't mix ...
            the_Cell.Name = "header_" & ShortName.Replace(" ", "_")
            ' The header shows the shortened name, while the footer below is named from
            ' DisplayName.
            the_Cell.Text = ShortName
            the_Cell.CanGrow = CanGrow
            the_Cell.WordWrap = WordWrap

            'To set the band styles in the XRTable, use: 
            the_Cell.StyleName = "StyleParentHeader"
            the_Cell.OddStyleName = "StyleParentHeader"
            the_Cell.EvenStyleName = "StyleParentHeader"

            ' VB cases do not fall through, so DATE, PICTURE, CHARACTER, MEMO and unknown types
            ' keep the style's alignment. Numeric types are right-aligned and YES/NO is centred.
            Select Case DataType
                Case "DATE"

                Case "TINYINT"
                    ' Turning off the style priority for alignment lets the label's own
                    ' TextAlignment override the one from its style.
                    the_Cell.StylePriority.UseTextAlignment = False
                    the_Cell.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight

                Case "CURRENCY"
                    the_Cell.StylePriority.UseTextAlignment = False
                    the_Cell.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight

                Case "DECIMAL"
                    the_Cell.StylePriority.UseTextAlignment = False
                    the_Cell.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight

                Case "NUMBER"
                    the_Cell.StylePriority.UseTextAlignment = False
                    the_Cell.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight

                Case "PICTURE"

                Case "CHARACTER"
                Case "YES/NO"
                    the_Cell.StylePriority.UseTextAlignment = False
                    the_Cell.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
                Case "MEMO"

                Case Else

            End Select

            ' MEMO and PICTURE fields get no footer summary at all.
            If DataType <> "MEMO" AndAlso DataType <> "PICTURE" Then

                Dim the_Cell2 As New DevExpress.XtraReports.UI.XRLabel
                the_Cell2.WidthF = CSng(ColumnWidth)
                the_Cell2.LeftF = CSng(Left)
                ' Prevent Column running outside margin
                If (Left + ColumnWidth - 1) > Report.PageWidth - Report.Margins.Left - Report.Margins.Right Then
                    the_Cell2.WidthF = Report.PageWidth - Report.Margins.Left - Report.Margins.Right - Left
                End If
                'string name and spaces don't mix ...
                the_Cell2.Name = DisplayName.Replace(" ", "_")
                the_Cell2.CanGrow = CanGrow
                the_Cell2.WordWrap = WordWrap

                'To set the band styles in the XRTable, use: 
                the_Cell2.StyleName = "StyleParentRow"
                the_Cell2.OddStyleName = "StyleParentRow"
                the_Cell2.EvenStyleName = "StyleParentRow"
                ' The Text binding path joins table and column, for example TableName "Contacts"
                ' and FunctionColumn "PHONE" give "Contacts.PHONE". MiddleLeft is the default that
                ' numeric cases below override.
                the_Cell2.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleLeft

                ' assign data bindings
                'NOTE: if you publish views on the server you cannot see this function column

                the_Cell2.DataBindings.AddRange( _
                    New DevExpress.XtraReports.UI.XRBinding() _
                        {New DevExpress.XtraReports.UI.XRBinding("Text", Nothing, TableName & "." & FunctionColumn)})

                ' Each summary runs over SummaryRunning.Group, so it restarts for every group and
                ' is printed in that group's footer. Numeric types sum their values and all other
                ' types count rows.
                Select Case DataType

                    Case "DATE"
                        ' Dates are counted rather than summed.
                        Dim smrDate As New DevExpress.XtraReports.UI.XRSummary( _
                            DevExpress.XtraReports.UI.SummaryRunning.Group)
                        smrDate.Func = DevExpress.XtraReports.UI.SummaryFunc.Count
                        the_Cell2.Summary = smrDate
                    Case "TINYINT"  'think of these bool to int
                        ' Makes it counter and counts everying in the summary
                        the_Cell2.StylePriority.UseTextAlignment = False
                        the_Cell2.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
                        ' Summing 0/1 flags gives the number of set flags. Example: values 1, 0, 1
                        ' show 2.
                        Dim smrTinyInt As New DevExpress.XtraReports.UI.XRSummary( _
                            DevExpress.XtraReports.UI.SummaryRunning.Group)
                        smrTinyInt.Func = DevExpress.XtraReports.UI.SummaryFunc.Sum
                        the_Cell2.Summary = smrTinyInt
                    Case "CURRENCY"
                        the_Cell2.StylePriority.UseTextAlignment = False
                        the_Cell2.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
                        ' "{0:c}" formats the sum as currency using the current culture's symbol
                        ' and decimals.
                        the_Cell2.TextFormatString = "{0:c}"
                        Dim smrCurrency As New DevExpress.XtraReports.UI.XRSummary( _
                            DevExpress.XtraReports.UI.SummaryRunning.Group)
                        smrCurrency.Func = DevExpress.XtraReports.UI.SummaryFunc.Sum
                        the_Cell2.Summary = smrCurrency
                    Case "DECIMAL"
                        the_Cell2.StylePriority.UseTextAlignment = False
                        the_Cell2.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
                        ' "{0:n2}" shows group separators and two decimals. Example: 1234.5 shows
                        ' as 1,234.50 under an English culture.
                        the_Cell2.TextFormatString = "{0:n2}"
                        Dim smrDecimal As New DevExpress.XtraReports.UI.XRSummary( _
                            DevExpress.XtraReports.UI.SummaryRunning.Group)
                        smrDecimal.Func = DevExpress.XtraReports.UI.SummaryFunc.Sum
                        the_Cell2.Summary = smrDecimal
                    Case "NUMBER"
                        the_Cell2.StylePriority.UseTextAlignment = False
                        the_Cell2.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleRight
                        ' "{0:n}" uses the culture's default number of decimals.
                        the_Cell2.TextFormatString = "{0:n}"
                        Dim smrNumber As New DevExpress.XtraReports.UI.XRSummary( _
                            DevExpress.XtraReports.UI.SummaryRunning.Group)
                        smrNumber.Func = DevExpress.XtraReports.UI.SummaryFunc.Sum
                        the_Cell2.Summary = smrNumber
                    Case "CHARACTER"
                        Dim smrCharacter As New DevExpress.XtraReports.UI.XRSummary( _
                            DevExpress.XtraReports.UI.SummaryRunning.Group)
                        smrCharacter.Func = DevExpress.XtraReports.UI.SummaryFunc.Count
                        the_Cell2.Summary = smrCharacter
                    Case "YES/NO"
                        the_Cell2.StylePriority.UseTextAlignment = False
                        the_Cell2.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleCenter
                        ' The YES/NO footer shows a count, formatted with no decimals.
                        the_Cell2.TextFormatString = "{0:n0}"
                        Dim smrYESNO As New DevExpress.XtraReports.UI.XRSummary( _
                            DevExpress.XtraReports.UI.SummaryRunning.Group)
                        smrYESNO.Func = DevExpress.XtraReports.UI.SummaryFunc.Count
                        the_Cell2.Summary = smrYESNO
                    Case Else
                        ' Unknown or empty data types, including fields with no metadata row,
                        ' count rows.
                        Dim smrCell As New DevExpress.XtraReports.UI.XRSummary( _
                            DevExpress.XtraReports.UI.SummaryRunning.Group)
                        smrCell.Func = DevExpress.XtraReports.UI.SummaryFunc.Count
                        the_Cell2.Summary = smrCell

                End Select

                the_Cell2.BackColor = footerColor
                ' Black text is paired with the caller's footerColor background. The StyleName
                ' reset that follows drops StyleParentRow, so only these explicit colours and the
                ' odd/even style names still apply.
                the_Cell2.ForeColor = Color.Black
                'or if you need to keep the style
                the_Cell2.StyleName = ""

                ' Adding to Footer Band-  If there is no footer this statement causes "Object reference not set" exception
                Report.Bands(DevExpress.XtraReports.UI.BandKind.GroupFooter).Controls.Add(the_Cell2)

            End If

        Catch Exp As Exception
            ' Exceptions are logged under the tag "AddColumnAndHeader" and are not rethrown, so
            ' the caller cannot tell a column was skipped.
            LogError.Write(Exp, "AddColumnAndHeader")
        End Try

    End Sub
    ''' <summary>
    ''' Creates the header label for a child column, adds it to the second sub-band of the given
    ''' detail band, and returns it. No metadata lookup is made. If ReportBand is not a
    ''' DetailReportBand, or has fewer than two sub-bands, the exception is logged and Nothing is
    ''' returned.
    ''' </summary>
    Public Shared Function AddColumnLabelHeader(ByVal ConnectionString As String, _
                                         ByVal Report As DevExpress.XtraReports.UI.XtraReport, _
                                         ByVal ReportBand As DevExpress.XtraReports.UI.Band, _
                                         ByVal DataMember As String, _
                                         ByVal PropertyName As String, _
                                         ByVal HeaderText As String, _
                                         ByVal TableName As String, _
                                         ByVal ColumnWidth As Integer, _
                                         ByVal Left As Integer, _
                                         ByVal CanGrow As Boolean, _
                                         ByVal WordWrap As Boolean, _
                                         ByVal BookmarkDataMember As String) As DevExpress.XtraReports.UI.XRLabel
        '---CREATE A LABEL HEADER
        Try
            ' CREATE A LABEL CONTROL AND ADD TO THE DETAIL REPORT'S GROUP HEADER
            Dim the_Cell2 As New DevExpress.XtraReports.UI.XRLabel
            ' The width is limited to the printable area with the same formula as the other column
            ' methods.
            the_Cell2.WidthF = CSng(ColumnWidth)
            the_Cell2.LeftF = CSng(Left)
            ' Prevent Column running outside margin
            If (Left + ColumnWidth - 1) > Report.PageWidth - Report.Margins.Left - Report.Margins.Right Then
                the_Cell2.WidthF = Report.PageWidth - Report.Margins.Left - Report.Margins.Right - Left
            End If
            'string name and spaces don't mix ...
            the_Cell2.Name = "header_" & HeaderText.Replace(" ", "_")
            ' The leading space sets the header text slightly in from the label's left edge.
            the_Cell2.Text = " " + HeaderText
            the_Cell2.CanGrow = CanGrow
            the_Cell2.WordWrap = WordWrap

            'To set the band styles in the XRTable, use: 
            the_Cell2.StyleName = "StyleChildHeader"
            the_Cell2.OddStyleName = "StyleChildHeader"
            the_Cell2.EvenStyleName = "StyleChildHeader"
            ' MiddleJustify is set directly on the control; the style priority is not changed
            ' here.
            the_Cell2.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleJustify
            ' Bands(1) is the detail band's second sub-band, which receives headers, while
            ' AddColumnLabel puts cells in Bands(0).
            CType(ReportBand, DevExpress.XtraReports.UI.DetailReportBand).Bands(1).Controls.Add(the_Cell2)
            ' assign data bindings
            If BookmarkDataMember IsNot String.Empty Then
                ' The bookmark binding is added only when BookmarkDataMember is not the
                ' String.Empty instance; IsNot compares references rather than string contents.
                the_Cell2.DataBindings.AddRange( _
                    New DevExpress.XtraReports.UI.XRBinding() _
                        {New DevExpress.XtraReports.UI.XRBinding("Bookmark", Nothing, BookmarkDataMember)})
            End If
            Return the_Cell2
        Catch Exp As Exception
            ' The log tag "AddColumn" is shared with AddColumnLabel, so log entries do not show
            ' which of the two failed.
            LogError.Write(Exp, "AddColumn")
        End Try

        ' This is reached only after a logged exception.
        Return Nothing
    End Function
    ''' <summary>
    ''' Creates the data cell for a child column in the first sub-band of the given detail band and
    ''' returns it. Memo fields become XRRichText bound to Rtf; all other fields become an XRLabel
    ''' bound through PropertyName. It returns Nothing if no metadata row is found or an exception
    ''' is logged.
    ''' </summary>
    Public Shared Function AddColumnLabel(ByVal ConnectionString As String, _
                                  ByVal Report As DevExpress.XtraReports.UI.XtraReport, _
                                  ByVal ReportBand As DevExpress.XtraReports.UI.Band, _
                                  ByVal DataMember As String, _
                                  ByVal PropertyName As String, _
                                  ByVal HeaderText As String, _
                                  ByVal TableName As String, _
                                  ByVal ColumnWidth As Integer, _
                                  ByVal Left As Integer, _
                                  ByVal CanGrow As Boolean, _
                                  ByVal WordWrap As Boolean, _
                                  ByVal BookmarkDataMember As String, _
                                  ByVal CurrentDatabase As String) As DevExpress.XtraReports.UI.XRControl


        ' ---- ADD A CHILD COLUMN

        Try
            'Quick Added 6/8/2004
            Dim FunctionColumn As String = ""
            Dim DisplayName As String = ""
            Dim DataType As String = ""

            ' The first lookup uses DataMember exactly as passed.
            Dim dtACT As DataTable = Data.GetACTDataFieldByFunctionColumn(ConnectionString, TableName, DataMember, CurrentDatabase)
            If dtACT.Rows.Count = 0 Then
                ' A qualified member is retried with the text after its last dot. Example:
                ' "Contacts.Phone" is retried as "Phone", and "a.b.c" as "c". A member with no dot
                ' gets no second lookup.
                If DataMember.IndexOf(".") = -1 Then
                    'nevermind'
                Else
                    'LookUp datamember without table name 
                    dtACT = Data.GetACTDataFieldByFunctionColumn(ConnectionString, TableName, DataMember.Substring(DataMember.LastIndexOf(".") + 1), CurrentDatabase)
                End If
            End If

            ' Without a metadata row, no control is created and Nothing is returned from the end
            ' of the method.
            If dtACT.Rows.Count > 0 Then
                FunctionColumn = dtACT.Rows(0)("FUNCTIONCOLUMN").ToString
                DisplayName = dtACT.Rows(0)("DISPLAYNAME").ToString()
                ' The data type is upper-cased so the comparison with "Memo".ToUpper, which is
                ' "MEMO", ignores case.
                DataType = dtACT.Rows(0)("ACTDATATYPE").ToString.ToUpper

                ' CREATE A LABEL CONTROL AND ADD TO DETAIL REPORT BAND
                If DataType = "Memo".ToUpper Then

                    'Puting the RichText in the Cell
                    Dim the_Rich As New DevExpress.XtraReports.UI.XRRichText
                    ' Rich text is used for memo fields so their content can be bound as RTF.
                    the_Rich.WidthF = CSng(ColumnWidth)
                    the_Rich.LeftF = CSng(Left)
                    ' Prevent Column running outside margin
                    If (Left + ColumnWidth - 1) > Report.PageWidth - Report.Margins.Left - Report.Margins.Right Then
                        the_Rich.WidthF = Report.PageWidth - Report.Margins.Left - Report.Margins.Right - Left
                    End If
                    the_Rich.CanGrow = CanGrow
                    the_Rich.WordWrap = WordWrap
                    'string name and spaces don't mix ...
                    the_Rich.Name = HeaderText.Replace(" ", "_") + "_" + TableName
                    'To set the band styles in the XRTable, use: 
                    the_Rich.StyleName = "StyleChildRow"
                    ' Separate odd and even styles give alternating row appearance, while
                    ' StyleChildRow is the base style.
                    the_Rich.OddStyleName = "StyleChildOdd"
                    the_Rich.EvenStyleName = "StyleChildEven"
                    ' assign data bindings
                    'NOTE: if you publish views on the server you cannot see this function column
                    the_Rich.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleLeft

                    ' The binding uses DataMember as passed, even when the metadata was found only
                    ' through the shortened name.
                    the_Rich.DataBindings.AddRange( _
                                              New DevExpress.XtraReports.UI.XRBinding() _
                                              {New DevExpress.XtraReports.UI.XRBinding("Rtf", Nothing, DataMember)})

                    ' As in the header method, IsNot compares references, not string contents.
                    If BookmarkDataMember IsNot String.Empty Then
                        the_Rich.DataBindings.AddRange( _
                            New DevExpress.XtraReports.UI.XRBinding() _
                                {New DevExpress.XtraReports.UI.XRBinding("Bookmark", Nothing, BookmarkDataMember)})
                    End If
                    ' Bands(0) is the detail band's first sub-band, which holds the row cells.
                    CType(ReportBand, DevExpress.XtraReports.UI.DetailReportBand).Bands(0).Controls.Add(the_Rich)
                    '>CREATE A LABEL CONTROL AND ADD TO DETAIL REPORT BAND
                    Return the_Rich
                Else

                    ' A plain label is used for every non-memo type, with no format string or
                    ' summary.
                    Dim the_Cell2 As New DevExpress.XtraReports.UI.XRLabel
                    the_Cell2.WidthF = CSng(ColumnWidth)
                    the_Cell2.LeftF = CSng(Left)
                    ' Prevent Column running outside margin
                    If (Left + ColumnWidth - 1) > Report.PageWidth - Report.Margins.Left - Report.Margins.Right Then
                        the_Cell2.WidthF = Report.PageWidth - Report.Margins.Left - Report.Margins.Right - Left
                    End If
                    the_Cell2.CanGrow = CanGrow
                    the_Cell2.WordWrap = WordWrap
                    'string name and spaces don't mix ...
                    the_Cell2.Name = HeaderText.Replace(" ", "_") + "_" + TableName
                    'To set the band styles in the XRTable, use: 
                    the_Cell2.StyleName = "StyleChildRow"
                    the_Cell2.OddStyleName = "StyleChildOdd"
                    the_Cell2.EvenStyleName = "StyleChildEven"
                    ' MiddleLeft is used for every non-memo type; numeric alignment is not applied
                    ' in this method.
                    the_Cell2.TextAlignment = DevExpress.XtraPrinting.TextAlignment.MiddleLeft
                    ' assign data bindings
                    'NOTE: if you publish views on the server you cannot see this function column
                    the_Cell2.DataBindings.AddRange( _
                        New DevExpress.XtraReports.UI.XRBinding() _
                            {New DevExpress.XtraReports.UI.XRBinding(PropertyName, Nothing, DataMember)})

                    ' The bookmark binding is added after the main property binding, and both act
                    ' on the same label.
                    If BookmarkDataMember IsNot String.Empty Then
                        the_Cell2.DataBindings.AddRange( _
                            New DevExpress.XtraReports.UI.XRBinding() _
                                {New DevExpress.XtraReports.UI.XRBinding("Bookmark", Nothing, BookmarkDataMember)})
                    End If

                    ' The label is added only after its bindings are complete, unlike the header
                    ' method, which adds before binding.
                    CType(ReportBand, DevExpress.XtraReports.UI.DetailReportBand).Bands(0).Controls.Add(the_Cell2)
                    '>CREATE A LABEL CONTROL AND ADD TO DETAIL REPORT BAND
                    Return the_Cell2
                End If

            End If
        Catch Exp As Exception
            ' Exceptions are logged and swallowed, so the caller receives Nothing.
            LogError.Write(Exp, "AddColumn")
        End Try

        Return Nothing

    End Function
    ''' <summary>
    ''' Sets the report's title label from the report path and returns True. There is no As clause,
    ''' so the return type is Object.
    ''' </summary>
    Public Shared Function PopulateHeader(ByVal Report As Gallanex.ReportDesigner.XtraReportACT, _
                                      ByVal ReportNameandPath As String)
        Try
            ' Passing True to FindControl searches nested controls as well. CType throws if the
            ' control found is not an XRLabel, and that exception is rethrown below.
            Dim label As DevExpress.XtraReports.UI.XRLabel = CType(Report.FindControl("xrlblReportName", True), DevExpress.XtraReports.UI.XRLabel)
            If Not label Is Nothing Then
                ' A report without a control of that name is left unchanged and still returns
                ' True.
                label.Text = Computer.JustFileNameNoExt(ReportNameandPath)
            End If

            Return True

        Catch Exp As Exception
            ' Unlike the Add* methods, failures here reach the caller.
            Throw Exp
        End Try

    End Function
    ''' <summary>
    ''' The same logic as PopulateHeader, for the Alert report type.
    ''' </summary>
    Public Shared Function AlertPopulateHeader(ByVal Report As Gallanex.ReportDesigner.XtraReportAlert, _
                                               ByVal ReportNameandPath As String)
        Try
            ' FindControl searches nested controls recursively; a control that is not an XRLabel
            ' makes CType throw.
            Dim label As DevExpress.XtraReports.UI.XRLabel = CType(Report.FindControl("xrlblReportName", True), DevExpress.XtraReports.UI.XRLabel)
            If Not label Is Nothing Then
                label.Text = Computer.JustFileNameNoExt(ReportNameandPath)
            End If

            ' Returns True whether or not the label was found.
            Return True

        Catch Exp As Exception
            ' Exceptions are rethrown to the caller instead of being logged.
            Throw Exp
        End Try

    End Function
    ''' <summary>
    ''' Appends a sample BeforePrint handler to the report's script source, in the report's script
    ''' language. The handler sets the sender's text from Data.GetMyRecord. Each call appends
    ''' another copy, and nothing here checks whether the handler is already present.
    ''' </summary>
    Public Shared Function PopulateScript(ByVal Report As Gallanex.ReportDesigner.XtraReportACT)
        Try
            With Report ' blank out or ovevrride
                ' The appended text must match ScriptLanguage, so each language gets its own
                ' syntax.
                Select Case Report.ScriptLanguage
                    ' The Visual Basic script begins with a commented example of calling
                    ' OpenDebugger, followed by the handler.
                    Case DevExpress.XtraReports.ScriptLanguage.VisualBasic
                        ' 3/8/2016
                        .ScriptsSource += "'----------------------------------------------------------------------------------------)" + vbCrLf &
                        " ' Example script to open the debugger" + vbCrLf &
                        "'  Gallanex.Common.Reporting.Data.OpenDebugger(me,sender,e)" + vbCrLf &
                        "'----------------------------------------------------------------------------------------)" + vbCrLf &
                        vbCrLf &
                            "Private Sub xrLabel1_BeforePrint(ByVal sender As Object," & _
                                "ByVal e As System.ComponentModel.CancelEventArgs)" + vbCrLf & _
                             "     ' This script populates the [MyRecord] fields" + vbCrLf &
                             "     sender.text = Gallanex.Common.Reporting.Data.GetMyRecord(sender,e)" + vbCrLf & _
                            "End Sub"
                    ' The C# handler casts sender to XRLabel before setting its text.
                    Case DevExpress.XtraReports.ScriptLanguage.CSharp
                        .ScriptsSource += "private void xrLabel1_BeforePrint(object sender, System.ComponentModel.CancelEventArgs e) {" & vbCrLf & _
                        "        XRLabel label = (XRLabel)sender; " + vbCrLf +
                        "        label.Text = Gallanex.Common.Reporting.Data.GetMyRecord(sender,e); }"

                    ' JScript reports get nothing appended.
                    Case DevExpress.XtraReports.ScriptLanguage.JScript
                End Select
            End With
            ' Returns True whenever nothing was thrown, including the JScript case where no text
            ' is added.
            Return True
        Catch Exp As Exception
            Throw Exp
        End Try

    End Function

End Class
