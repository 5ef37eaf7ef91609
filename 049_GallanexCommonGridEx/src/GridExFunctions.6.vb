' Turns a stored formatting-rule row into a Janus GridEX format condition, and clears a grid's
' filters. GridExBase reads each named DataRow field and skips any that hold DBNull, so the
' condition keeps its defaults for those. It copies the rest onto a new myGridEXFormatCondition
' bound to a root-table column of the passed grid. The filter type decides how Value1 and Value2
' are filled, and date rules turn day offsets into dates relative to today. Errors are either
' swallowed, which gives Nothing, or wrapped and rethrown.
Imports System.Windows.Forms
Imports System.Drawing
Imports Janus.Windows.GridEX
Imports System.Math
Imports System


Partial Public Class GridExFunctions

    ''' <summary>
    ''' Clears the grid's filters and then resets the filter row's prompt text, so the lookup hint
    ''' shows again.
    ''' </summary>
    Public Shared Sub RemoveFilters(ByVal GridEx As Janus.Windows.GridEX.GridEX)
        GridEx.RemoveFilters()
        GridEx.BuiltInTexts(GridEXBuiltInText.FilterRowInfoText) = "Enter lookup text on this line, then hit the 'Enter' key"
    End Sub

    ''' <summary>
    ''' Builds one format condition from one rule row. The row must carry every column read below.
    ''' RuleType 0 is the only case that reads TargetColumn, and CationColumn names the row column
    ''' that supplies the condition's Key. The result is Nothing when an out-of-range exception is
    ''' caught.
    ''' </summary>
    Public Shared Function GridExBase(ByVal m_grid As Janus.Windows.GridEX.GridEX, _
                            ByVal cRow As System.Data.DataRow, _
                             ByVal RuleType As Integer, _
                             ByVal CationColumn As String, _
                             ByVal gGuid As System.Guid) As myGridEXFormatCondition

        Dim E1FormatCondition As myGridEXFormatCondition
        Try
            Dim ColumnName As String = String.Empty
            Dim E1Filter As GridEXFilterCondition
            If Not (cRow("Column2") Is DBNull.Value) Then
                ColumnName = cRow("Column2").ToString

                ' Stored names may carry a TBL_ prefix that grid columns lack; for example
                ' TBL_Amount becomes Amount. When Column2 is null the name stays empty.
                If ColumnName.StartsWith("TBL_") Then
                    ColumnName = ColumnName.Substring(4)
                End If
            End If

            E1FormatCondition = New myGridEXFormatCondition(Color.Black)
            ' Without a root table the condition gets no column, and the filter step near the end
            ' is then skipped because it needs Column.
            If Not m_grid.RootTable Is Nothing Then E1FormatCondition.Column = m_grid.RootTable.Columns(ColumnName)
            E1FormatCondition.GUID = gGuid
            ' Untyped row values are assigned through late-bound conversion, so a value that
            ' cannot convert to the property's type throws and reaches the catch below.
            If Not (cRow("AllowMerge") Is DBNull.Value) Then E1FormatCondition.AllowMerge = cRow("AllowMerge")
            If Not (cRow("FilterCount") Is DBNull.Value) Then E1FormatCondition.FilterCount = cRow("FilterCount")
            If Not (cRow("ConditionOperator") Is DBNull.Value) Then E1FormatCondition.ConditionOperator = CInt(cRow("ConditionOperator"))
            If Not (cRow("isEnabled") Is DBNull.Value) Then E1FormatCondition.Enabled = CBool(cRow("isEnabled"))

            If Not (cRow("FormatStyle_Appearance") Is DBNull.Value) Then
                ' Text other than the six names listed leaves Appearance at its default.
                Select Case cRow("FormatStyle_Appearance")
                    Case "Empty" : E1FormatCondition.FormatStyle.Appearance = Janus.Windows.GridEX.Appearance.Empty
                    Case "Flat" : E1FormatCondition.FormatStyle.Appearance = Janus.Windows.GridEX.Appearance.Flat
                    Case "Raised" : E1FormatCondition.FormatStyle.Appearance = Janus.Windows.GridEX.Appearance.Raised
                    Case "RaisedLight" : E1FormatCondition.FormatStyle.Appearance = Janus.Windows.GridEX.Appearance.RaisedLight
                    Case "Sunken" : E1FormatCondition.FormatStyle.Appearance = Janus.Windows.GridEX.Appearance.Sunken
                    Case "SunkenLight" : E1FormatCondition.FormatStyle.Appearance = Janus.Windows.GridEX.Appearance.SunkenLight
                End Select
            End If

            ' Colors are stored as packed ARGB integers; for example -16777216 (0xFF000000) gives
            ' opaque black.
            If Not (cRow("FormatStyle_BackColor") Is DBNull.Value) Then E1FormatCondition.FormatStyle.BackColor = Color.FromArgb(CInt(cRow("FormatStyle_BackColor")))
            If Not (cRow("FormatStyle_BackColorGradient") Is DBNull.Value) Then E1FormatCondition.FormatStyle.BackColorGradient = Color.FromArgb(CInt(cRow("FormatStyle_BackColorGradient")))
            If Not (cRow("FormatStyle_BackgroundGradientMode") Is DBNull.Value) Then E1FormatCondition.FormatStyle.BackgroundGradientMode = CInt(cRow("FormatStyle_BackgroundGradientMode"))

            If Not (cRow("FormatStyle_Font") Is DBNull.Value) Then
                Dim FontName As String = CStr(cRow("FormatStyle_Font"))
                ' A null size falls back to the grid's own font size, so a font name alone still
                ' yields a usable font.
                E1FormatCondition.FormatStyle.Font = New Font(FontName, If(cRow("FormatStyle_FontSize") Is DBNull.Value, m_grid.Font.Size, CSng(cRow("FormatStyle_FontSize"))))
            End If
            ' Size is also applied on its own, so a row with a size but no font name still changes
            ' the size.
            If Not (cRow("FormatStyle_FontSize") Is DBNull.Value) Then E1FormatCondition.FormatStyle.FontSize = CSng(cRow("FormatStyle_FontSize"))
            If Not (cRow("FormatStyle_FontBold") Is DBNull.Value) Then
                ' Only a value equal to True gives TriState.True, and any other non-null value
                ' gives False. The default TriState therefore survives only when the column is
                ' null. The three blocks below follow the same rule.
                Select Case cRow("FormatStyle_FontBold")
                    Case True : E1FormatCondition.FormatStyle.FontBold = Janus.Windows.GridEX.TriState.True
                    Case False : E1FormatCondition.FormatStyle.FontBold = Janus.Windows.GridEX.TriState.False
                    Case Else : E1FormatCondition.FormatStyle.FontBold = Janus.Windows.GridEX.TriState.False
                End Select
            End If
            If Not (cRow("FormatStyle_FontItalic") Is DBNull.Value) Then
                Select Case cRow("FormatStyle_FontItalic")
                    Case True : E1FormatCondition.FormatStyle.FontItalic = Janus.Windows.GridEX.TriState.True
                    Case False : E1FormatCondition.FormatStyle.FontItalic = Janus.Windows.GridEX.TriState.False
                    Case Else : E1FormatCondition.FormatStyle.FontItalic = Janus.Windows.GridEX.TriState.False
                End Select
            End If
            If Not (cRow("FormatStyle_FontStrikeout") Is DBNull.Value) Then
                Select Case cRow("FormatStyle_FontStrikeout")
                    Case True : E1FormatCondition.FormatStyle.FontStrikeout = Janus.Windows.GridEX.TriState.True
                    Case False : E1FormatCondition.FormatStyle.FontStrikeout = Janus.Windows.GridEX.TriState.False
                    Case Else : E1FormatCondition.FormatStyle.FontStrikeout = Janus.Windows.GridEX.TriState.False
                End Select
            End If
            If Not (cRow("FormatStyle_FontUnderline") Is DBNull.Value) Then
                Select Case cRow("FormatStyle_FontUnderline")
                    Case True : E1FormatCondition.FormatStyle.FontUnderline = Janus.Windows.GridEX.TriState.True
                    Case False : E1FormatCondition.FormatStyle.FontUnderline = Janus.Windows.GridEX.TriState.False
                    Case Else : E1FormatCondition.FormatStyle.FontUnderline = Janus.Windows.GridEX.TriState.False
                End Select
            End If
            If Not (cRow("FormatStyle_ForeColor") Is DBNull.Value) Then E1FormatCondition.FormatStyle.ForeColor = Color.FromArgb(CInt(cRow("FormatStyle_ForeColor")))
            If Not (cRow("FormatStyle_Key") Is DBNull.Value) Then E1FormatCondition.FormatStyle.Key = CStr(cRow("FormatStyle_Key"))
            ' The Key is read from whichever column the caller names in CationColumn.
            If Not (cRow(CationColumn) Is DBNull.Value) Then E1FormatCondition.Key = CStr(cRow(CationColumn))
            If RuleType = 0 AndAlso Not (cRow("TargetColumn") Is DBNull.Value) Then
                ' The text All Columns leaves TargetColumn unset; any other name is looked up in
                ' the root table.
                If (Not (cRow("TargetColumn") = "All Columns")) AndAlso Not m_grid.RootTable Is Nothing Then E1FormatCondition.TargetColumn = m_grid.RootTable.Columns.Item(cRow("TargetColumn"))
            End If
            If Not (cRow("FilterType") Is DBNull.Value) Then
                ' ToUpper makes the match case-insensitive, so Boolean and BOOLEAN both take the
                ' first branch.
                Select Case cRow("FilterType").ToUpper
                    Case "BOOLEAN"
                        ' Value2 keeps the descriptive text while Value1 only holds True or False.
                        ' For example, IsNot FALSE gives Value1 False, so the negation and null
                        ' tests live in Value2 and the operator, not in Value1.
                        E1FormatCondition.Value2 = cRow("Value2")
                        Select Case cRow("Value2")
                            Case "Is TRUE" : E1FormatCondition.Value1 = True
                            Case "Is FALSE" : E1FormatCondition.Value1 = False
                            Case "IsNot TRUE" : E1FormatCondition.Value1 = True
                            Case "IsNot FALSE" : E1FormatCondition.Value1 = False
                            Case "Is NULL" : E1FormatCondition.Value1 = True
                            Case "IsNot NULL" : E1FormatCondition.Value1 = True
                            Case Else : E1FormatCondition.Value1 = True
                        End Select
                    Case "DATE"
                        ' The date columns hold day offsets from today.
                        ' For example, From -7 and To 0 give Value2 = today minus 7 days and
                        ' Value1 = today. When both are zero, Value1 is today's short date
                        ' string and Value2 is empty.
                        If Not (cRow("FilterDateFrom") IsNot DBNull.Value AndAlso cRow("FilterDateTo") IsNot DBNull.Value AndAlso cRow("FilterDateFrom") = 0 AndAlso cRow("FilterDateTo") = 0) Then
                            ' If only one bound is null, only the other value is set. For
                            ' instance, To 3 with a null From sets Value1 to today plus 3 days and
                            ' leaves Value2 at its default.
                            If Not (cRow("FilterDateTo") Is DBNull.Value) Then E1FormatCondition.Value1 = Now.Date.AddDays(CDbl(cRow("FilterDateTo")))
                            If Not (cRow("FilterDateFrom") Is DBNull.Value) Then E1FormatCondition.Value2 = Now.Date.AddDays(CDbl(cRow("FilterDateFrom")))
                        Else
                            E1FormatCondition.Value1 = Now.Date.ToShortDateString
                            E1FormatCondition.Value2 = ""
                        End If
                    ' Custom rules set neither value here.
                    Case "CUSTOM"
                    Case Else
                        ' Other types copy Value1 and Value2 from the row unchanged.
                        If Not (cRow("Value1") Is DBNull.Value) Then E1FormatCondition.Value1 = cRow("Value1")
                        If Not (cRow("Value2") Is DBNull.Value) Then E1FormatCondition.Value2 = cRow("Value2")
                End Select
            End If
            ' The raw filter settings are stored whatever the type, so the condition keeps the
            ' same offsets and inputs as the row it came from.
            If Not (cRow("FilterType") Is DBNull.Value) Then E1FormatCondition.FilterType = cRow("FilterType")
            If Not (cRow("FilterDateFrom") Is DBNull.Value) Then E1FormatCondition.FilterDateFrom = cRow("FilterDateFrom")
            If Not (cRow("FilterDateTo") Is DBNull.Value) Then E1FormatCondition.FilterDateTo = cRow("FilterDateTo")
            If Not (cRow("FilterNumeric") Is DBNull.Value) Then E1FormatCondition.FilterNumeric = cRow("FilterNumeric")
            If Not (cRow("FilterString") Is DBNull.Value) Then E1FormatCondition.FilterString = cRow("FilterString")

            E1Filter = New GridEXFilterCondition
            If Not E1FormatCondition.Column Is Nothing Then
                ' The boolean filter keys on the Value2 text; a value matching none of the
                ' cases adds no condition.
                If cRow("FilterType") IsNot DBNull.Value AndAlso cRow("FilterType").ToUpper = "BOOLEAN" Then
                    Select Case cRow("Value2")
                        Case "Is TRUE" : E1Filter.AddCondition(New GridEXFilterCondition(E1FormatCondition.Column, E1FormatCondition.ConditionOperator, True))
                        Case "Is FALSE" : E1Filter.AddCondition(New GridEXFilterCondition(E1FormatCondition.Column, E1FormatCondition.ConditionOperator, False))
                        Case "IsNot TRUE" : E1Filter.AddCondition(New GridEXFilterCondition(E1FormatCondition.Column, E1FormatCondition.ConditionOperator, True))
                        Case "IsNot FALSE" : E1Filter.AddCondition(New GridEXFilterCondition(E1FormatCondition.Column, E1FormatCondition.ConditionOperator, False))
                        Case "Is NULL" : E1Filter.AddCondition(New GridEXFilterCondition(E1FormatCondition.Column, E1FormatCondition.ConditionOperator, True))
                        Case "IsNot NULL" : E1Filter.AddCondition(New GridEXFilterCondition(E1FormatCondition.Column, E1FormatCondition.ConditionOperator, True))
                    End Select
                Else
                    ' Every other type compares the column to Value1 using the stored operator.
                    ' For a date rule that is the To-bound date, or today's date text when both
                    ' offsets are zero.
                    E1Filter.AddCondition(New GridEXFilterCondition(E1FormatCondition.Column, E1FormatCondition.ConditionOperator, CObj(E1FormatCondition.Value1)))
                End If
            End If
        Catch ex As Exception
            ' The match is on message text, in English or as the runtime words it; in that case
            ' the method returns Nothing.
            If ex.Message.StartsWith("Specified argument was out of the range of valid values.") OrElse ex.Message.StartsWith(New ArgumentOutOfRangeException().Message) Then
                'Ignore this particular error.. This is thrown when a definition is attempted that has not been initiated
            Else
                E1FormatCondition = New myGridEXFormatCondition(Color.Black)
                ' Any other failure is wrapped with the method name as its message, and the
                ' original is kept as the inner exception.
                Throw New Exception("GridExBase", ex)
            End If
            ' Reached only when the exception was ignored, so the caller receives Nothing rather
            ' than a half-filled condition.
            E1FormatCondition = Nothing
        End Try
        Return E1FormatCondition
    End Function
End Class
