' Turns stored formatting rules into Janus GridEX format conditions, and offers print preview and
' export for a grid. GridExBaseCon reads one DataRow field by field, skipping DBNull fields, and
' fills a myGridEXFormatCondition's column, font, colours and filter values, typing the values by
' the bound column's data type. GridExBaseConACT and the GridExBaseConCleared overloads build
' fixed conditions for activity rows and cleared activities without a row. PrintPreview opens a
' preview form bound to the grid, with page settings loaded and saved under the grid's name, and
' Export writes the grid or a DataSet to the file type chosen in a save dialog. GridExBaseCon
' tolerates a grid without a RootTable, but GridExBaseConACT and GridExBaseConCleared look columns
' up on it directly.
Imports Janus.Windows.GridEX
Imports Janus.Windows.GridEX.EditControls
Imports Gallanex.Common.Utilities

Partial Public Class GridExFunctions

#Region "BaseColours"

    ''' <summary>
    ''' Returns a myGridExFormatCondition based on the Data Passed to it from a DataRow cRow
    ''' </summary>
    ''' <param name="m_grid">Janus.Windows.GridEx.GridEx</param>
    ''' <param name="cRow">System.Data.DAtaRow</param>
    ''' <returns>myGridExFormatCondition</returns>
    Public Shared Function GridExBaseCon(ByVal m_grid As Janus.Windows.GridEX.GridEX, ByVal cRow As System.Data.DataRow, ByVal RuleType As Integer) As myGridEXFormatCondition


        ' Every field is read by name, so the row must carry all the columns used below, even when
        ' their value is DBNull; a missing column raises inside the Try and is rethrown wrapped by
        ' the Catch at the end.
        Try
            '1) Base Colour Settings
            '1) Column
            Dim ColName As String = String.Empty

            ' A DBNull Column2 leaves ColName empty. A leading "TBL_" prefix is dropped, so a
            ' stored name such as "TBL_Status" is looked up as the grid column "Status".
            If Not cRow("Column2") Is System.DBNull.Value Then
                ColName = cRow("Column2").ToString
                If ColName.StartsWith("TBL_") Then ColName = ColName.Substring(4)
            End If

            Dim BaseCon As myGridEXFormatCondition
            ' The condition starts from one built with black, so any field left DBNull below keeps
            ' the value the constructor gave it.
            BaseCon = New myGridEXFormatCondition(Color.Black)


            ' Without a RootTable, Column stays unset, which later skips the typed value parsing
            ' and the filter building.
            If Not m_grid.RootTable Is Nothing Then BaseCon.Column = m_grid.RootTable.Columns(ColName)

            '2) Allow merge

            If Not cRow("AllowMerge") Is System.DBNull.Value Then BaseCon.AllowMerge = CType(cRow("AllowMerge"), Boolean)

            '3) GUID

            If Not cRow("GUID") Is System.DBNull.Value Then BaseCon.GUID = CType(cRow("GUID"), Guid)



            '4) FilterCount

            If Not cRow("FilterCount") Is System.DBNull.Value Then BaseCon.FilterCount = CType(cRow("FilterCount"), String)

            '5) Condition Operator
            Dim LEXFilterCondition As GridEXFilterCondition

            If Not cRow("ConditionOperator") Is System.DBNull.Value Then BaseCon.ConditionOperator = CType(cRow("ConditionOperator"), ConditionOperator)


            ''6) isEnabled
            If Not cRow("isEnabled") Is System.DBNull.Value Then BaseCon.Enabled = CType(cRow("isEnabled"), Boolean)


            '7) Appearance

            If Not cRow("FormatStyle_Appearance") Is System.DBNull.Value Then

                ' Only these six names are recognised; any other text leaves Appearance as it was.
                Select Case cRow("FormatStyle_Appearance")
                    Case "Empty"
                        BaseCon.FormatStyle.Appearance = Janus.Windows.GridEX.Appearance.Empty
                    Case "Flat"
                        BaseCon.FormatStyle.Appearance = Janus.Windows.GridEX.Appearance.Flat
                    Case "Raised"
                        BaseCon.FormatStyle.Appearance = Janus.Windows.GridEX.Appearance.Raised
                    Case "RaisedLight"
                        BaseCon.FormatStyle.Appearance = Janus.Windows.GridEX.Appearance.RaisedLight
                    Case "Sunken"
                        BaseCon.FormatStyle.Appearance = Janus.Windows.GridEX.Appearance.Sunken
                    Case "SunkenLight"
                        BaseCon.FormatStyle.Appearance = Janus.Windows.GridEX.Appearance.SunkenLight
                End Select

            End If


            'backcolor
            If Not cRow("FormatStyle_BackColor") Is System.DBNull.Value Then BaseCon.FormatStyle.BackColor = Color.FromArgb(CType(cRow("FormatStyle_BackColor"), Integer))

            'backcolourgradient
            If Not cRow("FormatStyle_BackColorGradient") Is System.DBNull.Value Then BaseCon.FormatStyle.BackColorGradient = Color.FromArgb(CType(cRow("FormatStyle_BackColorGradient"), Integer))

            'backgrounGradientMode
            If Not cRow("FormatStyle_BackgroundGradientMode") Is System.DBNull.Value Then BaseCon.FormatStyle.BackgroundGradientMode = CType(cRow("FormatStyle_BackgroundGradientMode"), BackgroundGradientMode)


            'font
            '1) font_name 
            Dim sFontName As String
            ' The font is built with the stored size, or the grid's when none is stored.
            If Not cRow("FormatStyle_Font") Is System.DBNull.Value Then

                sFontName = CType(cRow("FormatStyle_Font"), String)
                ' The font name is only used here. The separate FontSize assignment that follows
                ' also applies a stored size when no font name is stored.
                BaseCon.FormatStyle.Font = New System.Drawing.Font(sFontName, If(cRow("FormatStyle_FontSize") Is DBNull.Value, m_grid.Font.Size, CType(cRow("FormatStyle_FontSize"), Single)))
            End If

            '2)font_fontsize
            If Not cRow("FormatStyle_FontSize") Is System.DBNull.Value Then BaseCon.FormatStyle.FontSize = CType(cRow("FormatStyle_FontSize"), Single)

            '3) font bold

            If Not cRow("FormatStyle_FontBold") Is System.DBNull.Value Then

                ' A True cell sets bold and a False cell clears it. Any other non-null value falls
                ' to Case Else and also clears it. The same three-way mapping is repeated below
                ' for italic, strikeout and underline.
                Select Case cRow("FormatStyle_FontBold")
                    Case True

                        BaseCon.FormatStyle.FontBold = Janus.Windows.GridEX.TriState.True
                    Case False
                        BaseCon.FormatStyle.FontBold = Janus.Windows.GridEX.TriState.False
                    Case Else
                        BaseCon.FormatStyle.FontBold = Janus.Windows.GridEX.TriState.False
                End Select

            End If

            '4) FONT ITALIC
            If Not cRow("FormatStyle_FontItalic") Is System.DBNull.Value Then

                Select Case cRow("FormatStyle_FontItalic")
                    Case True
                        BaseCon.FormatStyle.FontItalic = TriState.True
                    Case False
                        BaseCon.FormatStyle.FontItalic = TriState.False
                    Case Else
                        BaseCon.FormatStyle.FontItalic = TriState.False
                End Select

            End If

            '5) strike though
            If Not cRow("FormatStyle_FontStrikeout") Is System.DBNull.Value Then

                Select Case cRow("FormatStyle_FontStrikeout")
                    Case True
                        BaseCon.FormatStyle.FontStrikeout = TriState.True
                    Case False
                        BaseCon.FormatStyle.FontStrikeout = TriState.False
                    Case Else
                        BaseCon.FormatStyle.FontStrikeout = TriState.False
                End Select

            End If

            '6) fontunderline
            If Not cRow("FormatStyle_FontUnderline") Is System.DBNull.Value Then

                Select Case cRow("FormatStyle_FontUnderline")
                    Case True
                        BaseCon.FormatStyle.FontUnderline = TriState.True
                    Case False
                        BaseCon.FormatStyle.FontUnderline = TriState.False
                    Case Else
                        BaseCon.FormatStyle.FontUnderline = TriState.False
                End Select

            End If

            'forecolor
            If Not cRow("FormatStyle_ForeColor") Is System.DBNull.Value Then BaseCon.FormatStyle.ForeColor = Color.FromArgb(CType(cRow("FormatStyle_ForeColor"), Integer))

            'FormatStyl_Key
            If Not cRow("FormatStyle_Key") Is System.DBNull.Value Then BaseCon.FormatStyle.Key = CType(cRow("FormatStyle_Key"), String)

            'key - string 50 ("_KEY_")
            If Not cRow("Key") Is System.DBNull.Value Then BaseCon.Key = CType(cRow("Key"), String)


            'TargetColumn
            If RuleType = 0 Then
                ' The target column is only set for rule type 0; for any other type TargetColumn
                ' keeps its default.
                If Not cRow("TargetColumn") Is System.DBNull.Value Then
                    ' The literal "All Columns" means no single column is named, so TargetColumn
                    ' is left unset.
                    If Not cRow("TargetColumn") = "All Columns" AndAlso Not m_grid.RootTable Is Nothing Then
                        BaseCon.TargetColumn = m_grid.RootTable.Columns.Item(cRow("TargetColumn"))
                    End If
                End If
            End If

            '10) Filter Type
            If Not cRow("FilterType") Is System.DBNull.Value Then

                ' The filter type decides how Value1 and Value2 are filled. The match is
                ' upper-cased, so "Date" and "DATE" take the same branch.
                Select Case cRow("FilterType").ToUpper
                    Case "BOOLEAN"

                        ' For a Boolean filter, Value2 keeps the label text. Value1 is True for
                        ' every label except "Is FALSE" and "IsNot FALSE", which give False; an
                        ' unknown label also gives True.
                        BaseCon.Value2 = cRow("Value2")

                        Select Case cRow("Value2")
                            Case "Is TRUE"
                                BaseCon.Value1 = CType(True, Boolean)
                            Case "Is FALSE"
                                BaseCon.Value1 = CType(False, Boolean)
                            Case "IsNot TRUE"
                                BaseCon.Value1 = CType(True, Boolean)
                            Case "IsNot FALSE"
                                BaseCon.Value1 = CType(False, Boolean)
                            Case "Is NULL"
                                BaseCon.Value1 = CType(True, Boolean)
                            Case "IsNot NULL"
                                BaseCon.Value1 = CType(True, Boolean)
                            Case Else
                                BaseCon.Value1 = CType(True, Boolean)

                        End Select
                    Case "DATE"
                        ' Both offsets equal to 0 mean today only: Value1 becomes today's short
                        ' date string and Value2 an empty string. If either offset is DBNull, or
                        ' either is non-zero, the Else branch runs instead.
                        If cRow("FilterDateFrom") IsNot DBNull.Value AndAlso cRow("FilterDateTo") IsNot DBNull.Value AndAlso cRow("FilterDateFrom") = 0 AndAlso cRow("FilterDateTo") = 0 Then

                            BaseCon.Value1 = Now.Date.ToShortDateString
                            BaseCon.Value2 = ""

                        Else

                            ' Otherwise each offset counts days from today, with FilterDateTo
                            ' feeding Value1 and FilterDateFrom feeding Value2. For example,
                            ' FilterDateFrom -7 and FilterDateTo 0 give Value1 today and Value2
                            ' seven days ago, as DateTime values. A DBNull offset leaves its value
                            ' unset.
                            If Not cRow("FilterDateTo") Is System.DBNull.Value Then BaseCon.Value1 = Now.Date.AddDays(cRow("FilterDateTo"))
                            If Not cRow("FilterDateFrom") Is System.DBNull.Value Then BaseCon.Value2 = Now.Date.AddDays(cRow("FilterDateFrom"))

                        End If


                    ' A CUSTOM filter sets neither value here.
                    Case "CUSTOM"
                    Case "GUID"

                        ' The GUID text in Value1 is parsed into a Guid. Text that is not a valid
                        ' GUID raises, and the Catch rethrows it wrapped.
                        If Not cRow("Value1") Is System.DBNull.Value Then
                            Dim SGuid As String = CType(cRow("Value1"), String)
                            BaseCon.Value1 = New Guid(SGuid)
                        End If

                    Case Else
                        ' Other filter types need the bound column, because its data type picks
                        ' the parser. For example, a stored "42" becomes Integer 42 for an Int32
                        ' column, and "1.5" becomes a Double for a Double column. With no column,
                        ' both values stay unset.
                        If Not BaseCon.Column Is Nothing Then

                            ' Parsing uses the current culture, so dates and decimals must be
                            ' stored in that format. A value that does not parse raises, and the
                            ' Catch rethrows it wrapped.
                            If Not cRow("Value1") Is System.DBNull.Value Then
                                ' put in format for date, string cols
                                If BaseCon.Column.Type.Equals(Type.GetType("System.Int32")) Then

                                    BaseCon.Value1 = Integer.Parse(cRow("Value1"))

                                ElseIf BaseCon.Column.Type.Equals(Type.GetType("System.DateTime")) Then

                                    BaseCon.Value1 = DateTime.Parse(cRow("Value1"))

                                ElseIf BaseCon.Column.Type.Equals(Type.GetType("System.Int16")) Then

                                    BaseCon.Value1 = Int16.Parse(cRow("Value1"))

                                ElseIf BaseCon.Column.Type.Equals(Type.GetType("System.Double")) Then

                                    BaseCon.Value1 = Double.Parse(cRow("Value1"))

                                ElseIf BaseCon.Column.Type.Equals(Type.GetType("System.Boolean")) Then

                                    BaseCon.Value1 = Boolean.Parse(cRow("Value1"))

                                Else

                                    ' For any other column type the text is kept as it is, with an
                                    ' empty string replaced by a single space. A DBNull Value1
                                    ' also becomes a single space, below.
                                    If Not cRow("Value1") = String.Empty Then
                                        BaseCon.Value1 = cRow("Value1")
                                    Else
                                        BaseCon.Value1 = " "
                                    End If

                                End If

                            Else

                                BaseCon.Value1 = " "

                            End If

                            ' Value2 goes through the same column-type parsing and the same
                            ' single-space fallback as Value1.
                            If Not cRow("Value2") Is System.DBNull.Value Then

                                ' put in format for date, string cols
                                If BaseCon.Column.Type.Equals(Type.GetType("System.Int32")) Then

                                    BaseCon.Value2 = Integer.Parse(cRow("Value2"))

                                ElseIf BaseCon.Column.Type.Equals(Type.GetType("System.DateTime")) Then

                                    BaseCon.Value2 = DateTime.Parse(cRow("Value2"))

                                ElseIf BaseCon.Column.Type.Equals(Type.GetType("System.Int16")) Then

                                    BaseCon.Value2 = Int16.Parse(cRow("Value2"))

                                ElseIf BaseCon.Column.Type.Equals(Type.GetType("System.Double")) Then

                                    BaseCon.Value2 = Double.Parse(cRow("Value2"))

                                ElseIf BaseCon.Column.Type.Equals(Type.GetType("System.Boolean")) Then

                                    BaseCon.Value2 = Boolean.Parse(cRow("Value2"))

                                Else

                                    If Not cRow("Value2") = String.Empty Then
                                        BaseCon.Value2 = cRow("Value2")
                                    Else
                                        BaseCon.Value2 = " "
                                    End If

                                End If

                            Else

                                BaseCon.Value2 = " "

                            End If

                        End If

                End Select

            End If

            ' The raw filter settings are copied onto the condition whether or not the branch
            ' above used them.
            If Not cRow("FilterType") Is System.DBNull.Value Then BaseCon.FilterType = CType(cRow("FilterType"), String)

            '11) filterDateFrom
            If Not cRow("FilterDateFrom") Is System.DBNull.Value Then BaseCon.FilterDateFrom = CType(cRow("FilterDateFrom"), Integer)

            '12) FilterDateTo
            If Not cRow("FilterDateTo") Is System.DBNull.Value Then BaseCon.FilterDateTo = CType(cRow("FilterDateTo"), Integer)

            '13) FilterNumeric
            If Not cRow("FilterNumeric") Is System.DBNull.Value Then BaseCon.FilterNumeric = CType(cRow("FilterNumeric"), Integer)

            '14) FilterString
            If Not cRow("FilterString") Is System.DBNull.Value Then BaseCon.FilterString = CType(cRow("FilterString"), String)


            LEXFilterCondition = New GridEXFilterCondition


            ' A filter condition is assembled alongside the format condition. A Boolean rule uses
            ' True for "Is TRUE", "IsNot TRUE", "Is NULL" and "IsNot NULL" and False for the two
            ' FALSE labels, and any other label adds no condition. Every non-Boolean rule compares
            ' the column with Value1 using the stored operator.
            If Not BaseCon.Column Is Nothing Then

                If cRow("FilterType") IsNot DBNull.Value AndAlso cRow("FilterType").ToUpper = "BOOLEAN" Then
                    Select Case cRow("Value2")
                        Case "Is TRUE", "IsNot TRUE", "Is NULL", "IsNot NULL"
                            LEXFilterCondition.AddCondition(New GridEXFilterCondition(BaseCon.Column, BaseCon.ConditionOperator, True))

                        Case "Is FALSE", "IsNot FALSE"
                            LEXFilterCondition.AddCondition(New GridEXFilterCondition(BaseCon.Column, BaseCon.ConditionOperator, False))

                    End Select
                Else

                    LEXFilterCondition.AddCondition(New GridEXFilterCondition(BaseCon.Column, BaseCon.ConditionOperator, BaseCon.Value1))

                End If
            End If

            Return (BaseCon)

        Catch ex As Exception
            ' The exception is matched by its message text, against both the fixed English wording
            ' and the default message of a new ArgumentOutOfRangeException, so the check also
            ' holds where that message is localised. A match returns Nothing. Any other failure is
            ' rethrown wrapped in an Exception whose message is "GridExBase", with the original as
            ' its InnerException.
            If ex.Message.StartsWith("Specified argument was out of the range of valid values.") OrElse ex.Message.StartsWith(New ArgumentOutOfRangeException().Message) Then
                'htis is a wym error when you change filter ,
            Else
                GridExBaseCon = New myGridEXFormatCondition(Color.Black)
                Throw New Exception("GridExBase", ex)
            End If

            Return Nothing

        End Try

    End Function


    ''' <summary>
    ''' Builds a condition for one activity, so that rows whose OpportunityID column compares with
    ''' operator 8 against ActivityGuidString are drawn in ActivityColor. The grid must have a
    ''' RootTable with an OpportunityID column.
    ''' </summary>
    Public Shared Function GridExBaseConACT(ByVal m_grid As Janus.Windows.GridEX.GridEX, ByVal ActivityGuidString As String, ByVal ActivityColor As String, ByVal IsCleared As Boolean) As myGridEXFormatCondition


        Dim _IsCleared As Boolean = True

        Try

            '1) Base Colour Settings
            '1) Column
            Dim BaseConAct As myGridEXFormatCondition
            BaseConAct = New myGridEXFormatCondition(Color.Black)
            BaseConAct.Column = m_grid.RootTable.Columns("OpportunityID")


            BaseConAct.ConditionOperator = 8
            ' ActivityColor must convert to an Integer, which is read as ARGB. Text that does not
            ' convert raises, and the Catch rethrows it wrapped.
            BaseConAct.FormatStyle.ForeColor = Color.FromArgb(CType(ActivityColor, Integer))

            ' Strikeout is set only when IsCleared is True. Both other branches clear it, because
            ' _IsCleared is always True.
            If Not IsCleared Then
                BaseConAct.FormatStyle.FontStrikeout = TriState.False
            ElseIf IsCleared = _IsCleared Then
                BaseConAct.FormatStyle.FontStrikeout = TriState.True
            Else
                BaseConAct.FormatStyle.FontStrikeout = TriState.False
            End If

            BaseConAct.Value1 = ActivityGuidString

            ' The filter condition repeats the column, operator 8 and Value1 of the format
            ' condition, with no negation.
            Dim LEXFilterCondition As New GridEXFilterCondition

            LEXFilterCondition.AddCondition(New GridEXFilterCondition(m_grid.RootTable.Columns("OpportunityID"), 8, BaseConAct.Value1))

            LEXFilterCondition.Column = m_grid.RootTable.Columns("OpportunityID")
            LEXFilterCondition.ConditionOperator = 8
            LEXFilterCondition.Negation = 0
            LEXFilterCondition.Value1 = BaseConAct.Value1

            Return (BaseConAct)

        Catch ex As Exception
            ' The handling matches GridExBaseCon: an out-of-range message returns Nothing, and
            ' anything else is rethrown wrapped with the message "GridExBaseConACT".
            If ex.Message.StartsWith("Specified argument was out of the range of valid values.") OrElse ex.Message.StartsWith(New ArgumentOutOfRangeException().Message) Then
                'htis is a wym error when you change filter ,
            Else
                GridExBaseConACT = New myGridEXFormatCondition(Color.Black)
                Throw New Exception("GridExBaseConACT", ex)
            End If

            Return Nothing

        End Try

    End Function


    ''' <summary>
    ''' Uses the grid's "ACTIVITY IsCleared" column and delegates to the overload below.
    ''' </summary>
    Public Shared Function GridExBaseConCleared(ByVal m_grid As Janus.Windows.GridEX.GridEX, ByVal sClearActivityFormat As String) As Janus.Windows.GridEX.GridEXFormatCondition

        Dim GridexActivityColumn As Janus.Windows.GridEX.GridEXColumn = m_grid.RootTable.Columns("ACTIVITY IsCleared")
        Return GridExBaseConCleared(m_grid, sClearActivityFormat, GridexActivityColumn)

    End Function
    Public Shared Function GridExBaseConCleared(ByVal m_grid As Janus.Windows.GridEX.GridEX, ByVal sClearActivityFormat As String, ByVal GridexColumn As Janus.Windows.GridEX.GridEXColumn) As Janus.Windows.GridEX.GridEXFormatCondition

        Try
            Dim IsClearedCondition As Janus.Windows.GridEX.GridEXFormatCondition
            ' The condition matches rows where the given column equals True.
            IsClearedCondition = New Janus.Windows.GridEX.GridEXFormatCondition(GridexColumn, Janus.Windows.GridEX.ConditionOperator.Equal, True)

            ' The format name is compared upper-cased, so "gray", "Grey" and "GREY" all give a
            ' light gray background. Any other name strikes the text through and turns bold off.
            If sClearActivityFormat.ToUpper = "GRAY" Or sClearActivityFormat.ToUpper = "GREY" Then
                IsClearedCondition.FormatStyle.BackColor = Color.LightGray
            Else
                IsClearedCondition.FormatStyle.FontStrikeout = TriState.True
                IsClearedCondition.FormatStyle.FontBold = TriState.False
            End If

            Return IsClearedCondition

        Catch ex As Exception
            ' Any failure, including a Nothing format name, returns Nothing instead of a
            ' condition, so callers must check the result.
            Return Nothing
        End Try


    End Function


#End Region

#Region "Printing"

    ''' <summary>
    ''' Do GridExPrinting  
    ''' </summary>
    ''' <param name="mGrid">Grid to print</param>
    ''' <param name="oPrefClass">If you pass Printer Preferences you can just set once at perform load.</param>
    Overloads Public Shared Sub PrintPreview(ByVal ParentForm As Windows.Forms.Form, _
                                             ByVal mGrid As Janus.Windows.GridEX.GridEX, _
                                             ByVal oPrefClass As Object, _
                                             ByVal sDocumentName As String)
        ' Delegates to the full overload with no header image.
        PrintPreview(ParentForm, mGrid, oPrefClass, sDocumentName, Nothing)
    End Sub

    Overloads Public Shared Sub PrintPreview(ByVal ParentForm As Windows.Forms.Form, _
                                                           ByVal mGrid As Janus.Windows.GridEX.GridEX, _
                                                           ByVal oPrefClass As Object, _
                                                           ByVal sDocumentName As String, _
                                                           ByVal HeaderImage As System.Drawing.Image)

        Try
            ' Above 1000 rows the user must confirm first. The count is shown with group
            ' separators, for example 12,345. No is the default button, so pressing Enter cancels
            ' the preview.
            If mGrid.RowCount > 1000 Then
                If MessageBox.Show("Do you want to print " & mGrid.RowCount.ToString("n0") & " records?" & vbCr & vbCr & "This may take a few minutes to generate the report preview.", _
                        "Gallanex.UI.Impact", _
                        MessageBoxButtons.YesNo, _
                        MessageBoxIcon.Question, _
                        MessageBoxDefaultButton.Button2 _
                    ) = DialogResult.No Then

                    Exit Sub
                End If
            End If

            Dim frm As New frmPrintPreview
            frm.GridEXPrintDocument1.GridEX = mGrid
            frm.GridEXPrintDocument1.DocumentName = sDocumentName

            ' Page settings are loaded from oPrefClass under the grid's Name before the form is
            ' shown, and saved under the same key below, so each grid keeps its own settings.
            frm.LoadPageSettings(oPrefClass, mGrid.Name, frm)

            frm.printDocument = frm.GridEXPrintDocument1
            frm.HeaderImage = HeaderImage

            ' The preview form opens owned by ParentForm.
            frm.Show(ParentForm)

            ' save the page settings on closing
            frm.SavePageSettings(oPrefClass, mGrid.Name, frm)

        Catch ex As Exception
            ' Failures are rethrown wrapped, with the message "Utilities:PrintPreview".
            Throw New Exception("Utilities:PrintPreview", ex)
        End Try

    End Sub

#End Region


#Region "Export"

    ''' <summary>
    ''' Asks for a file name and type, then runs the matching exporter. Returns that exporter's
    ''' result, or the file name for XML, and returns an empty string when the dialog is cancelled
    ''' or anything fails.
    ''' </summary>
    Shared Function Export(ByVal mGridEx As Janus.Windows.GridEX.GridEX, ByVal oDataSet As DataSet) As String

        Try
            Dim oFile As New SaveFileDialog
            oFile.DefaultExt = "xls"
            oFile.FileName = "Export"
            ' The order of the four filter entries fixes the FilterIndex values 1 to 4 tested
            ' below, so reordering them changes which exporter runs.
            oFile.Filter = "Microsoft Excel (*.xls)|*.xls|" & _
                           "Web Page (*.html);(*.htm)|*.html|" & _
                           "Extensible Markup Language (*.xml)|*.xml|" & _
                           "Microsoft Word (*.doc)|*.doc"

            oFile.Title = mGridEx.Name
            oFile.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.Personal)


            If oFile.ShowDialog = DialogResult.OK Then
                Dim sResult As String = String.Empty
                ' FilterIndex is 1-based. Excel goes through the grid exporter, Web Page and Word
                ' both go through ExportToHTML, and XML writes oDataSet instead of the grid.
                Select Case oFile.FilterIndex
                    Case 1
                        sResult = ExportToExcelGridEXExporter(mGridEx, oFile.FileName)
                    Case 2
                        sResult = ExportToHTML(mGridEx, oFile.FileName)
                    Case 3
                        sResult = oFile.FileName
                        ' The DataSet is written directly, independent of the grid.
                        oDataSet.RemotingFormat = SerializationFormat.Xml
                        oDataSet.WriteXml(oFile.FileName)
                    Case 4
                        sResult = ExportToHTML(mGridEx, oFile.FileName)

                    Case Else
                End Select
                Export = sResult
            Else
                Export = String.Empty
            End If

        Catch ex As Exception
            ' Errors are logged through LogError.Write with the tag "GridExExportClick", and an
            ' empty string is returned instead of rethrowing.
            LogError.Write(ex, "GridExExportClick")
            Export = String.Empty
        End Try


    End Function

#End Region

End Class
