' Builds Janus GridEX format conditions from stored rule rows and from activity settings, and
' offers print preview and export for a grid. GridExBaseCon reads a DataRow field by field and
' copies every non-null value onto a myGridEXFormatCondition, converting filter values to the
' bound column's data type. GridExBaseConACT and GridExBaseConCleared build narrower conditions
' straight from their arguments. PrintPreview hands the grid to a preview form and loads and saves
' page settings keyed by the grid's name, while Export sends the grid or a DataSet to the exporter
' picked by the save dialog's filter index. All members are shared and keep no state between
' calls.
Imports Janus.Windows.GridEX
Imports Microsoft.Office.Interop
Imports System.IO

Partial Public Class GridExFunctions

#Region " Format Conditions "

    ''' <summary>
    ''' Turns one stored rule row into a format condition for m_grid. Each optional field is copied
    ''' only when it is not DBNull, so a missing field keeps the condition's default. RuleType 0 is
    ''' the only value that also reads TargetColumn. An out-of-range error yields Nothing; any other
    ''' error is wrapped and rethrown.
    ''' </summary>
    Public Shared Function GridExBaseCon(ByVal m_grid As Janus.Windows.GridEX.GridEX, ByVal cRow As DataRow, ByVal RuleType As Integer) As myGridEXFormatCondition
        Try
            Dim sColumn As String = String.Empty

            ' Column2 names the column being tested; a leading "TBL_" is removed, so "TBL_Status"
            ' looks up "Status".
            If cRow.Item("Column2") IsNot DBNull.Value Then
                sColumn = cRow.Item("Column2").ToString
                If sColumn.StartsWith("TBL_") Then sColumn = sColumn.Substring(4)
            End If

            ' Create new condition.
            Dim fc1 As New myGridEXFormatCondition(Color.Black)
            ' Without a root table, Column stays Nothing, which later skips the typed value
            ' parsing and the filter building.
            If m_grid.RootTable IsNot Nothing Then fc1.Column = m_grid.RootTable.Columns(sColumn)

            'Is Merging Enabled on this rule set?
            If cRow.Item("AllowMerge") IsNot DBNull.Value Then fc1.AllowMerge = cRow.Item("AllowMerge")
            If cRow.Item("GUID") IsNot DBNull.Value Then fc1.GUID = cRow.Item("GUID")

            If cRow.Item("FilterCount") IsNot DBNull.Value Then
                fc1.FilterCount = cRow.Item("FilterCount")
            End If

            If cRow.Item("ConditionOperator") IsNot DBNull.Value Then
                fc1.ConditionOperator = cRow.Item("ConditionOperator")
            End If

            If cRow.Item("isEnabled") IsNot DBNull.Value Then
                fc1.Enabled = cRow.Item("isEnabled")
            End If

            If cRow.Item("FormatStyle_Appearance") IsNot DBNull.Value Then
                ' The cases match exact text only; any other appearance name leaves the default
                ' appearance in place.
                Select Case cRow.Item("FormatStyle_Appearance")
                    Case "Empty"
                        fc1.FormatStyle.Appearance = Janus.Windows.GridEX.Appearance.Empty
                    Case "Flat"
                        fc1.FormatStyle.Appearance = Janus.Windows.GridEX.Appearance.Flat
                    Case "Raised"
                        fc1.FormatStyle.Appearance = Janus.Windows.GridEX.Appearance.Raised
                    Case "RaisedLight"
                        fc1.FormatStyle.Appearance = Janus.Windows.GridEX.Appearance.RaisedLight
                    Case "Sunken"
                        fc1.FormatStyle.Appearance = Janus.Windows.GridEX.Appearance.Sunken
                    Case "SunkenLight"
                        fc1.FormatStyle.Appearance = Janus.Windows.GridEX.Appearance.SunkenLight
                End Select
            End If

            If cRow.Item("FormatStyle_BackColor") IsNot DBNull.Value Then
                ' Colours are stored as signed ARGB integers, so -16777216 (0xFF000000) becomes
                ' opaque black.
                fc1.FormatStyle.BackColor = Color.FromArgb(CInt(cRow.Item("FormatStyle_BackColor")))
            End If

            If cRow.Item("FormatStyle_BackColorGradient") IsNot DBNull.Value Then
                fc1.FormatStyle.BackColorGradient = Color.FromArgb(CInt(cRow.Item("FormatStyle_BackColorGradient")))
            End If

            If cRow.Item("FormatStyle_BackgroundGradientMode") IsNot DBNull.Value Then
                fc1.FormatStyle.BackgroundGradientMode = cRow.Item("FormatStyle_BackgroundGradientMode")
            End If

            If cRow.Item("FormatStyle_Font") IsNot DBNull.Value Then
                Dim sName As String = cRow.Item("FormatStyle_Font")
                ' When no size is stored, the new font takes the grid's own font size.
                fc1.FormatStyle.Font = New Font(sName, If(cRow.Item("FormatStyle_FontSize") Is DBNull.Value, m_grid.Font.Size, CSng(cRow.Item("FormatStyle_FontSize"))))
            End If

            ' The size is also set separately on the style, on top of the size already built into
            ' the font.
            If cRow.Item("FormatStyle_FontSize") IsNot DBNull.Value Then
                fc1.FormatStyle.FontSize = cRow.Item("FormatStyle_FontSize")
            End If

            If cRow.Item("FormatStyle_FontBold") IsNot DBNull.Value Then
                ' A stored True sets bold. A stored False, or a value that matches neither case,
                ' sets it off. The three font flags below follow the same rule.
                Select Case cRow.Item("FormatStyle_FontBold")
                    Case True
                        fc1.FormatStyle.FontBold = Janus.Windows.GridEX.TriState.True
                    Case False
                        fc1.FormatStyle.FontBold = Janus.Windows.GridEX.TriState.False
                    Case Else
                        fc1.FormatStyle.FontBold = Janus.Windows.GridEX.TriState.False
                End Select
            End If

            If cRow.Item("FormatStyle_FontItalic") IsNot DBNull.Value Then
                Select Case cRow.Item("FormatStyle_FontItalic")
                    Case True
                        fc1.FormatStyle.FontItalic = Janus.Windows.GridEX.TriState.True
                    Case False
                        fc1.FormatStyle.FontItalic = Janus.Windows.GridEX.TriState.False
                    Case Else
                        fc1.FormatStyle.FontItalic = Janus.Windows.GridEX.TriState.False
                End Select
            End If

            If cRow.Item("FormatStyle_FontStrikeout") IsNot DBNull.Value Then
                Select Case cRow.Item("FormatStyle_FontStrikeout")
                    Case True
                        fc1.FormatStyle.FontStrikeout = Janus.Windows.GridEX.TriState.True
                    Case False
                        fc1.FormatStyle.FontStrikeout = Janus.Windows.GridEX.TriState.False
                    Case Else
                        fc1.FormatStyle.FontStrikeout = Janus.Windows.GridEX.TriState.False
                End Select
            End If

            If cRow.Item("FormatStyle_FontUnderline") IsNot DBNull.Value Then
                Select Case cRow.Item("FormatStyle_FontUnderline")
                    Case True
                        fc1.FormatStyle.FontUnderline = Janus.Windows.GridEX.TriState.True
                    Case False
                        fc1.FormatStyle.FontUnderline = Janus.Windows.GridEX.TriState.False
                    Case Else
                        fc1.FormatStyle.FontUnderline = Janus.Windows.GridEX.TriState.False
                End Select
            End If

            If cRow.Item("FormatStyle_ForeColor") IsNot DBNull.Value Then
                fc1.FormatStyle.ForeColor = Color.FromArgb(CInt(cRow.Item("FormatStyle_ForeColor")))
            End If

            If cRow.Item("FormatStyle_Key") IsNot DBNull.Value Then
                fc1.FormatStyle.Key = cRow.Item("FormatStyle_Key")
            End If

            If cRow.Item("Key") IsNot DBNull.Value Then
                fc1.Key = cRow.Item("Key")
            End If

            ' Only RuleType 0 reads a target column. "All Columns", or no root table, leaves
            ' TargetColumn unset.
            If RuleType = 0 Then
                'target column
                If cRow.Item("TargetColumn") IsNot DBNull.Value Then
                    If Not cRow.Item("TargetColumn") = "All Columns" AndAlso m_grid.RootTable IsNot Nothing Then
                        fc1.TargetColumn = m_grid.RootTable.Columns.Item(cRow.Item("TargetColumn"))
                    End If
                End If
            Else
            End If

            'type of filter to apply
            If cRow.Item("FilterType") IsNot DBNull.Value Then
                ' The filter type is compared in upper case, so "Boolean" and "BOOLEAN" take the
                ' same branch.
                Select Case cRow.Item("FilterType").ToUpper
                    Case "BOOLEAN"
                        ' For Boolean rules, Value2 keeps the descriptive text and Value1 gets the
                        ' Boolean. Only "Is FALSE" and "IsNot FALSE" give False; every other text,
                        ' unknown ones included, gives True.
                        fc1.Value2 = cRow.Item("Value2")
                        Select Case cRow.Item("Value2")
                            Case "Is TRUE"
                                fc1.Value1 = True
                            Case "Is FALSE"
                                fc1.Value1 = False
                            Case "IsNot TRUE"
                                fc1.Value1 = True
                            Case "IsNot FALSE"
                                fc1.Value1 = False
                            Case "Is NULL"
                                fc1.Value1 = True
                            Case "IsNot NULL"
                                fc1.Value1 = True
                            Case Else
                                fc1.Value1 = True
                        End Select
                    Case "DATE"
                        ' FilterDateFrom and FilterDateTo are day offsets from today. When both
                        ' are 0, Value1 becomes today's short date text and Value2 an empty
                        ' string.
                        If cRow.Item("FilterDateFrom") IsNot DBNull.Value AndAlso cRow.Item("FilterDateTo") IsNot DBNull.Value AndAlso cRow.Item("FilterDateFrom") = 0 AndAlso cRow.Item("FilterDateTo") = 0 Then
                            'both 0
                            fc1.Value1 = Now.Date.ToShortDateString
                            fc1.Value2 = ""
                        Else
                            'display in cal combo as date - 23/10/2003 etc value1
                            If cRow.Item("FilterDateTo") IsNot DBNull.Value Then fc1.Value1 = Now.Date.AddDays(cRow.Item("FilterDateTo"))
                            ' Otherwise the To offset feeds Value1 and the From offset feeds
                            ' Value2. For example, To = 2 gives two days after today in Value1,
                            ' and From = -3 gives three days before today in Value2.
                            If cRow.Item("FilterDateFrom") IsNot DBNull.Value Then fc1.Value2 = Now.Date.AddDays(cRow.Item("FilterDateFrom"))
                        End If

                    ' Custom rules leave Value1 and Value2 as the constructor set them.
                    Case "CUSTOM"
                        ' set values below for other filters

                    Case "GUID"
                        If cRow.Item("Value1") IsNot DBNull.Value Then
                            Dim sGuid As String = cRow.Item("Value1")
                            ' Text that is not a valid GUID throws a FormatException, which the
                            ' catch wraps and rethrows.
                            fc1.Value1 = New Guid(sGuid)
                        End If

                    Case Else
                        ' Values are parsed to the column's own type, so they compare like the
                        ' column's data. Without a column, both values stay unset.
                        If fc1.Column IsNot Nothing Then
                            If cRow.Item("Value1") IsNot DBNull.Value Then
                                'must be an int or date or string - value
                                If fc1.Column.Type.Equals(Type.GetType("System.Int32")) Then
                                    ' For example, an Int32 column turns the stored text "42" into
                                    ' the integer 42. Text that does not parse throws and is
                                    ' wrapped by the catch.
                                    fc1.Value1 = Integer.Parse(cRow.Item("Value1"))
                                ElseIf fc1.Column.Type.Equals(Type.GetType("System.DateTime")) Then
                                    fc1.Value1 = Date.Parse(cRow.Item("Value1"))
                                ElseIf fc1.Column.Type.Equals(Type.GetType("System.Int16")) Then
                                    fc1.Value1 = Int16.Parse(cRow.Item("Value1"))
                                ElseIf fc1.Column.Type.Equals(Type.GetType("System.Double")) Then
                                    fc1.Value1 = Double.Parse(cRow.Item("Value1"))
                                ElseIf fc1.Column.Type.Equals(Type.GetType("System.Boolean")) Then
                                    fc1.Value1 = Boolean.Parse(cRow.Item("Value1"))
                                Else
                                    ' Text columns keep the stored text. An empty value becomes a
                                    ' single space, and so does a null one below.
                                    If Not cRow.Item("Value1") = String.Empty Then
                                        fc1.Value1 = cRow.Item("Value1")
                                    Else
                                        fc1.Value1 = " "
                                    End If
                                End If
                            Else
                                fc1.Value1 = " "
                            End If

                            ' Value2 goes through the same type-driven conversion as Value1, with
                            ' the same single-space fallback.
                            If cRow.Item("Value2") IsNot DBNull.Value Then
                                'must be an int or date or string - value
                                If fc1.Column.Type.Equals(Type.GetType("System.Int32")) Then
                                    fc1.Value2 = Integer.Parse(cRow.Item("Value2"))
                                ElseIf fc1.Column.Type.Equals(Type.GetType("System.DateTime")) Then
                                    fc1.Value2 = Date.Parse(cRow.Item("Value2"))
                                ElseIf fc1.Column.Type.Equals(Type.GetType("System.Int16")) Then
                                    fc1.Value2 = Int16.Parse(cRow.Item("Value2"))
                                ElseIf fc1.Column.Type.Equals(Type.GetType("System.Double")) Then
                                    fc1.Value2 = Double.Parse(cRow.Item("Value2"))
                                ElseIf fc1.Column.Type.Equals(Type.GetType("System.Boolean")) Then
                                    fc1.Value2 = Boolean.Parse(cRow.Item("Value2"))
                                Else
                                    If Not cRow.Item("Value2") = String.Empty Then
                                        fc1.Value2 = cRow.Item("Value2")
                                    Else
                                        fc1.Value2 = " "
                                    End If
                                End If
                            Else
                                fc1.Value2 = " "
                            End If
                        End If
                End Select
            End If

            ' The raw filter type and the day, numeric and string settings are kept on the
            ' condition next to the converted values.
            If cRow.Item("FilterType") IsNot DBNull.Value Then fc1.FilterType = cRow.Item("FilterType")

            'If filter type is date - need to set date from (3days), date to (2days), numeric from etc two locations
            If cRow.Item("FilterDateFrom") IsNot DBNull.Value Then fc1.FilterDateFrom = cRow.Item("FilterDateFrom")
            If cRow.Item("FilterDateTo") IsNot DBNull.Value Then fc1.FilterDateTo = cRow.Item("FilterDateTo")
            If cRow.Item("FilterNumeric") IsNot DBNull.Value Then fc1.FilterNumeric = cRow.Item("FilterNumeric")
            If cRow.Item("FilterString") IsNot DBNull.Value Then fc1.FilterString = cRow.Item("FilterString")

            ' A filter condition is built from the column, the operator and the value chosen
            ' below.
            Dim Filter As New GridEXFilterCondition

            If fc1.Column IsNot Nothing Then
                ' Boolean rules take True or False from the Value2 text. Text outside the six
                ' known phrases adds no condition.
                If cRow.Item("FilterType") IsNot DBNull.Value AndAlso cRow.Item("FilterType").ToUpper = "BOOLEAN" Then
                    Dim sValue1 As Object = cRow.Item("Value2")
                    If sValue1 = "Is TRUE" OrElse sValue1 = "IsNot TRUE" OrElse sValue1 = "Is NULL" OrElse sValue1 = "IsNot NULL" Then
                        Filter.AddCondition(New GridEXFilterCondition(fc1.Column, fc1.ConditionOperator, True))
                    ElseIf sValue1 = "Is FALSE" OrElse sValue1 = "IsNot FALSE" Then
                        Filter.AddCondition(New GridEXFilterCondition(fc1.Column, fc1.ConditionOperator, False))
                    End If
                Else
                    ' Every other filter type uses the already converted Value1.
                    Filter.AddCondition(New GridEXFilterCondition(fc1.Column, fc1.ConditionOperator, fc1.Value1))
                End If
            End If
            ' Assigning the function name sets the return value, which the Try block returns on
            ' success.
            GridExBaseCon = fc1

        Catch ex As Exception
            ' An error whose message starts with the framework's out-of-range text makes the
            ' method return Nothing, so the caller gets no rule. Every other error is wrapped as
            ' "GridExBase" and rethrown. The test compares message text, in English or as the
            ' runtime words it.
            If ex.Message.StartsWith("Specified argument was out of the range of valid values.") OrElse ex.Message.StartsWith(New ArgumentOutOfRangeException().Message) Then
            Else
                GridExBaseCon = New myGridEXFormatCondition(Color.Black)
                Throw New Exception("GridExBase", ex)
            End If
            ' Reached only when the error was the ignored out-of-range kind, because the other
            ' branch throws first.
            GridExBaseCon = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Builds a condition on the OpportunityID column that matches ActivityGuidString using
    ''' operator 8. The text colour comes from ActivityColor, read as an integer ARGB value, and
    ''' IsCleared controls strikeout.
    ''' </summary>
    Public Shared Function GridExBaseConACT(m_grid As Janus.Windows.GridEX.GridEX, ActivityGuidString As String, ActivityColor As String, IsCleared As Boolean) As myGridEXFormatCondition
        Try
            Dim fc1 As New myGridEXFormatCondition(Color.Black)
            fc1.Column = m_grid.RootTable.Columns("OpportunityID")
            fc1.ConditionOperator = 8
            ' ActivityColor must be numeric text such as "-65536". Other text makes CInt throw,
            ' and the catch wraps that error.
            fc1.FormatStyle.ForeColor = Color.FromArgb(CInt(ActivityColor))

            ' A cleared activity is drawn struck through; an open one is not.
            Select Case IsCleared
                Case False
                    fc1.FormatStyle.FontStrikeout = Janus.Windows.GridEX.TriState.False
                Case True
                    fc1.FormatStyle.FontStrikeout = Janus.Windows.GridEX.TriState.True
                Case Else
                    fc1.FormatStyle.FontStrikeout = Janus.Windows.GridEX.TriState.False
            End Select

            fc1.Value1 = ActivityGuidString

            Dim Filter As New GridEXFilterCondition()
            ' The filter repeats the condition's column, operator and value, first as a child
            ' condition and then on its own properties.
            Filter.AddCondition(New GridEXFilterCondition(m_grid.RootTable.Columns("OpportunityID"), 8, fc1.Value1))

            Filter.Column = m_grid.RootTable.Columns("OpportunityID")
            Filter.ConditionOperator = 8
            Filter.Negation = False
            Filter.Value1 = fc1.Value1

            Return fc1

        Catch ex As Exception
            ' Out-of-range errors are swallowed, and control falls through to Return Nothing.
            If ex.Message.StartsWith("Specified argument was out of the range of valid values.") OrElse ex.Message.StartsWith(New ArgumentOutOfRangeException().Message) Then
                ' Ignore this error
            Else
                GridExBaseConACT = New myGridEXFormatCondition(Color.Black)
                Throw New Exception("GridExBaseConACT", ex)
            End If
        End Try
        ' Reached only after a swallowed error, so callers must handle Nothing.
        Return Nothing
    End Function

    ''' <summary>
    ''' Uses the column named "ACTIVITY IsCleared" and hands off to the overload below.
    ''' </summary>
    Public Shared Function GridExBaseConCleared(m_grid As Janus.Windows.GridEX.GridEX, sClearActivityFormat As String) As Janus.Windows.GridEX.GridEXFormatCondition
        Dim oColumn As GridEXColumn = m_grid.RootTable.Columns("ACTIVITY IsCleared")
        GridExBaseConCleared = GridExBaseConCleared(m_grid, sClearActivityFormat, oColumn)
    End Function

    ''' <summary>
    ''' Matches rows where the given column equals True. "GRAY" or "GREY", in any case, gives a
    ''' light gray background.
    ''' </summary>
    Public Shared Function GridExBaseConCleared(m_grid As Janus.Windows.GridEX.GridEX, sClearActivityFormat As String, GridexColumn As GridEXColumn) As Janus.Windows.GridEX.GridEXFormatCondition
        Try
            Dim fcClear As GridEXFormatCondition = New GridEXFormatCondition(GridexColumn, ConditionOperator.Equal, True)
            ' In a single-line If, every statement after Else belongs to the Else branch. Any
            ' other format therefore sets both strikeout and non-bold.
            If sClearActivityFormat.ToUpper = "GRAY" Or sClearActivityFormat.ToUpper = "GREY" Then fcClear.FormatStyle.BackColor = Color.LightGray Else fcClear.FormatStyle.FontStrikeout = Janus.Windows.GridEX.TriState.True : fcClear.FormatStyle.FontBold = Janus.Windows.GridEX.TriState.False
            Return fcClear
        Catch ex As Exception
            ' Any failure, such as a Nothing format string throwing on ToUpper, returns Nothing
            ' instead of a condition.
            Return Nothing
        End Try
    End Function

#End Region

    ''' <summary>
    ''' Same as the full overload, with no header image.
    ''' </summary>
    Public Shared Sub PrintPreview(ByVal ParentForm As Form, ByVal mGrid As Janus.Windows.GridEX.GridEX, ByVal oPrefClass As Object, ByVal sDocumentName As String)
        PrintPreview(ParentForm, mGrid, oPrefClass, sDocumentName, Nothing)
    End Sub

    Public Shared Sub PrintPreview(ByVal ParentForm As Form, ByVal mGrid As Janus.Windows.GridEX.GridEX, ByVal oPrefClass As Object, ByVal sDocumentName As String, HeaderImage As Image)
        Try
            ' Above 1000 rows the user must confirm, with No as the default button. For 1500 rows
            ' the prompt shows "1,500", with separators from the current culture. Answering No
            ' returns without opening a preview.
            If mGrid.RowCount > 1000 Then
                If MessageBox.Show("Do you want to print " + mGrid.RowCount.ToString("n0") + " records?" + vbCr + vbCr + "This may take a few minutes to generate the report preview.", "Gallanex.UI.Impact", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then Exit Sub
            End If
            Dim oPrintPreview As frmPrintPreview = New frmPrintPreview()
            oPrintPreview.GridEXPrintDocument1.GridEX = mGrid
            oPrintPreview.GridEXPrintDocument1.DocumentName = sDocumentName

            ' Page settings are loaded for this grid's name before the form is shown, so each grid
            ' keeps its own layout.
            oPrintPreview.LoadPageSettings(oPrefClass, mGrid.Name, oPrintPreview)
            oPrintPreview.printDocument = oPrintPreview.GridEXPrintDocument1
            oPrintPreview.HeaderImage = HeaderImage
            oPrintPreview.Show(ParentForm)
            ' Show is modeless and returns at once, so the settings are saved right after the form
            ' opens, not when it closes.
            oPrintPreview.SavePageSettings(oPrefClass, mGrid.Name, oPrintPreview)
        Catch ex As Exception
            ' Any failure is rethrown with a label naming this method.
            Throw New Exception("Utilities:PrintPreview", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Shows a save dialog and exports to the chosen format. Returns the written file path, or an
    ''' empty string on cancel or failure.
    ''' </summary>
    Public Shared Function Export(ByVal mGridEx As Janus.Windows.GridEX.GridEX, ByVal oDataSet As System.Data.DataSet) As String
        Dim ExcelFileName As String

        Try

            Dim sfd As SaveFileDialog = New SaveFileDialog()
            sfd.DefaultExt = "xls"
            sfd.FileName = "Export"
            ' The order of the filter entries fixes the FilterIndex values used below: 1 is Excel,
            ' 2 is HTML, 3 is XML and 4 is Word.
            sfd.Filter = "Microsoft Excel (*.xls)|*.xls|" & "Web Page (*.html);(*.htm)|*.html|" _
              & "Extensible Markup Language (*.xml)|*.xml|" & "Microsoft Word (*.doc)|*.doc"
            sfd.Title = mGridEx.Name
            ' The dialog starts in the user's documents folder.
            sfd.InitialDirectory = System.Environment.GetFolderPath(System.Environment.SpecialFolder.Personal)

            'display the standard file save dialog
            If sfd.ShowDialog() = DialogResult.OK Then
                ExcelFileName = String.Empty

                Select Case sfd.FilterIndex
                    Case 1
                        ExcelFileName = ExportToExcelGridEXExporter(mGridEx, sfd.FileName)

                    Case 2
                        ExcelFileName = ExportToHTML(mGridEx, sfd.FileName)

                    Case 3
                        ' The XML choice writes the supplied DataSet rather than the grid, and
                        ' returns the dialog's path directly.
                        ExcelFileName = sfd.FileName
                        oDataSet.RemotingFormat = SerializationFormat.Xml
                        oDataSet.WriteXml(sfd.FileName)

                    Case 4
                        ' The Word choice goes through the same HTML exporter as choice 2.
                        ExcelFileName = ExportToHTML(mGridEx, sfd.FileName)
                End Select

                Return ExcelFileName
            Else
                Return String.Empty
            End If

        Catch ex As Exception
            ' The error is logged and an empty string returned, so callers see the same result as
            ' a cancelled dialog.
            LogError.Write(ex, "GridExExportClick")
            Return String.Empty
        End Try
    End Function


End Class
