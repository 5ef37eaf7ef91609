' Shared helpers for Janus GridEX grids: one clears a grid's filters and resets its edit-mode hint
' text, and one turns a settings DataRow into a myGridEXFormatCondition. The row's columns are
' read one by one, and each is applied only when it is not DBNull, so a null leaves the
' condition's default in place. Column names given in the row are looked up in the grid's
' RootTable, so the grid's columns must exist before conditions are built. An out-of-range failure
' yields Nothing rather than an exception, and any other failure is rethrown wrapped under the
' name GridExBase.
Partial Public Class GridExFunctions

    Public Shared Sub RemoveFilters(ByVal GridEx As Janus.Windows.GridEX.GridEX)
        GridEx.RemoveFilters()
        ' The hint is set again straight after clearing the filters, so the filter row always
        ' shows this instruction text afterwards.
        GridEx.BuiltInTexts(Janus.Windows.GridEX.GridEXBuiltInText.InEditModeHint) = "Enter lookup text on this line, then hit the 'Enter' key"
    End Sub

#Region "FormatConditions"
    ''' <summary>
    ''' RuleType 0 is the only case that sets TargetColumn. CationColumn names the row field copied
    ''' into the condition's Key, and gGuid is stored unchanged as the condition's GUID.
    ''' </summary>
    Public Shared Function GridExBase(ByVal m_grid As Janus.Windows.GridEX.GridEX, ByVal cRow As DataRow, ByVal RuleType As Integer, ByVal CationColumn As String, ByVal gGuid As Guid) As myGridEXFormatCondition
        Dim fmtCondition As myGridEXFormatCondition
        Try
            Dim tColumn As String = String.Empty
            If cRow("Column2") IsNot DBNull.Value Then
                tColumn = cRow("Column2").ToString
                ' A stored name such as "TBL_Amount" becomes "Amount" before it is looked up in
                ' the grid's columns.
                If tColumn.StartsWith("TBL_") Then
                    tColumn = tColumn.Substring(4)
                End If
            End If

            fmtCondition = New myGridEXFormatCondition(Color.Black)
            ' Without a RootTable the Column stays unset, and the filter-building step near the
            ' end then does nothing.
            If m_grid.RootTable IsNot Nothing Then
                fmtCondition.Column = m_grid.RootTable.Columns(tColumn)
            End If

            fmtCondition.GUID = gGuid

            If cRow("AllowMerge") IsNot DBNull.Value Then fmtCondition.AllowMerge = CBool(cRow("AllowMerge"))

            If cRow("FilterCount") IsNot DBNull.Value Then fmtCondition.FilterCount = CStr(cRow("FilterCount"))

            ' The stored value is cast straight to the ConditionOperator enum, so the column must
            ' hold that enum's numeric value.
            If cRow("ConditionOperator") IsNot DBNull.Value Then fmtCondition.ConditionOperator = CType(cRow("ConditionOperator"), Janus.Windows.GridEX.ConditionOperator)

            If cRow("isEnabled") IsNot DBNull.Value Then fmtCondition.Enabled = CBool(cRow("isEnabled"))

            If cRow("FormatStyle_Appearance") IsNot DBNull.Value Then
                ' Only these six exact texts change the appearance. Any other text leaves it at
                ' the default.
                Select Case cRow("FormatStyle_Appearance")
                    Case "Empty" : fmtCondition.FormatStyle.Appearance = Janus.Windows.GridEX.Appearance.Empty
                    Case "Flat" : fmtCondition.FormatStyle.Appearance = Janus.Windows.GridEX.Appearance.Flat
                    Case "Raised" : fmtCondition.FormatStyle.Appearance = Janus.Windows.GridEX.Appearance.Raised
                    Case "RaisedLight" : fmtCondition.FormatStyle.Appearance = Janus.Windows.GridEX.Appearance.RaisedLight
                    Case "Sunken" : fmtCondition.FormatStyle.Appearance = Janus.Windows.GridEX.Appearance.Sunken
                    Case "SunkenLight" : fmtCondition.FormatStyle.Appearance = Janus.Windows.GridEX.Appearance.SunkenLight
                End Select
            End If

            ' The column holds a packed ARGB integer. For example, -16777216 (0xFF000000) gives
            ' opaque black.
            If cRow("FormatStyle_BackColor") IsNot DBNull.Value Then fmtCondition.FormatStyle.BackColor = Color.FromArgb(CInt(cRow("FormatStyle_BackColor")))

            If cRow("FormatStyle_BackColorGradient") IsNot DBNull.Value Then fmtCondition.FormatStyle.BackColorGradient = Color.FromArgb(CInt(cRow("FormatStyle_BackColorGradient")))

            If cRow("FormatStyle_BackgroundGradientMode") IsNot DBNull.Value Then fmtCondition.FormatStyle.BackgroundGradientMode = CType(CInt(cRow("FormatStyle_BackgroundGradientMode")), Janus.Windows.GridEX.BackgroundGradientMode)

            If cRow("FormatStyle_Font") IsNot DBNull.Value Then
                Dim fontname As String = CStr(cRow("FormatStyle_Font"))
                ' A missing FontSize falls back to the grid's own font size, so a stored font name
                ' alone still gives a usable Font.
                fmtCondition.FormatStyle.Font = New Font(fontname, If(cRow("FormatStyle_FontSize") Is DBNull.Value, m_grid.Font.Size, CSng(cRow("FormatStyle_FontSize"))))
            End If

            If cRow("FormatStyle_FontSize") IsNot DBNull.Value Then fmtCondition.FormatStyle.FontSize = CSng(cRow("FormatStyle_FontSize"))

            If cRow("FormatStyle_FontBold") IsNot DBNull.Value Then
                ' A value that is neither True nor False ends up as TriState.False, the same as an
                ' explicit False. The italic, strikeout and underline blocks below follow the same
                ' rule.
                Select Case cRow("FormatStyle_FontBold")
                    Case True : fmtCondition.FormatStyle.FontBold = Janus.Windows.GridEX.TriState.True
                    Case False : fmtCondition.FormatStyle.FontBold = Janus.Windows.GridEX.TriState.False
                    Case Else : fmtCondition.FormatStyle.FontBold = Janus.Windows.GridEX.TriState.False
                End Select
            End If

            If cRow("FormatStyle_FontItalic") IsNot DBNull.Value Then
                Select Case cRow("FormatStyle_FontItalic")
                    Case True : fmtCondition.FormatStyle.FontItalic = Janus.Windows.GridEX.TriState.True
                    Case False : fmtCondition.FormatStyle.FontItalic = Janus.Windows.GridEX.TriState.False
                    Case Else : fmtCondition.FormatStyle.FontItalic = Janus.Windows.GridEX.TriState.False
                End Select
            End If

            If cRow("FormatStyle_FontStrikeout") IsNot DBNull.Value Then
                Select Case cRow("FormatStyle_FontStrikeout")
                    Case True : fmtCondition.FormatStyle.FontStrikeout = Janus.Windows.GridEX.TriState.True
                    Case False : fmtCondition.FormatStyle.FontStrikeout = Janus.Windows.GridEX.TriState.False
                    Case Else : fmtCondition.FormatStyle.FontStrikeout = Janus.Windows.GridEX.TriState.False
                End Select
            End If

            If cRow("FormatStyle_FontUnderline") IsNot DBNull.Value Then
                Select Case cRow("FormatStyle_FontUnderline")
                    Case True : fmtCondition.FormatStyle.FontUnderline = Janus.Windows.GridEX.TriState.True
                    Case False : fmtCondition.FormatStyle.FontUnderline = Janus.Windows.GridEX.TriState.False
                    Case Else : fmtCondition.FormatStyle.FontUnderline = Janus.Windows.GridEX.TriState.False
                End Select
            End If

            If cRow("FormatStyle_ForeColor") IsNot DBNull.Value Then fmtCondition.FormatStyle.ForeColor = Color.FromArgb(CInt(cRow("FormatStyle_ForeColor")))

            If cRow("FormatStyle_Key") IsNot DBNull.Value Then fmtCondition.FormatStyle.Key = CStr(cRow("FormatStyle_Key"))

            If cRow(CationColumn) IsNot DBNull.Value Then fmtCondition.Key = CStr(cRow(CationColumn))

            ' When TargetColumn is "All Columns", TargetColumn is left unset.
            If RuleType = 0 Then
                If cRow("TargetColumn") IsNot DBNull.Value Then
                    If Not (cRow("TargetColumn") = "All Columns") AndAlso m_grid.RootTable IsNot Nothing Then
                        fmtCondition.TargetColumn = m_grid.RootTable.Columns(cRow("TargetColumn"))
                    End If
                End If
            Else
                ' NOT All Columns allowed for Formatting Colors or Sidebar band
            End If

            If cRow("FilterType") IsNot DBNull.Value Then

                ' FilterType is upper-cased for matching only, so "Date" and "DATE" are treated
                ' alike. The original text is what gets stored further down.
                Select Case cRow("FilterType").ToUpper()

                    Case "BOOLEAN"

                        ' The choice text itself is kept in Value2, and Value1 receives the
                        ' Boolean to compare. Only the two FALSE choices give False. For example,
                        ' "IsNot FALSE" sets Value1 to False, while "Is NULL" or any unknown text
                        ' sets it to True.
                        fmtCondition.Value2 = cRow("Value2")

                        Select Case cRow("Value2")

                            Case "Is TRUE" : fmtCondition.Value1 = True

                            Case "Is FALSE" : fmtCondition.Value1 = False

                            Case "IsNot TRUE" : fmtCondition.Value1 = True

                            Case "IsNot FALSE" : fmtCondition.Value1 = False

                            Case "Is NULL" : fmtCondition.Value1 = True

                            Case "IsNot NULL" : fmtCondition.Value1 = True

                            Case Else : fmtCondition.Value1 = True
                        End Select

                    Case "DATE"
                        ' Two zero offsets mean "today": Value1 becomes today's short date string
                        ' and Value2 becomes an empty string.
                        If cRow("FilterDateFrom") IsNot DBNull.Value AndAlso cRow("FilterDateTo") IsNot DBNull.Value AndAlso cRow("FilterDateFrom") = 0 AndAlso cRow("FilterDateTo") = 0 Then
                            fmtCondition.Value1 = Now.Date.ToShortDateString
                            fmtCondition.Value2 = ""
                        Else
                            If cRow("FilterDateTo") IsNot DBNull.Value Then
                                ' Otherwise the offsets count days from today. Value1 comes from
                                ' FilterDateTo and Value2 from FilterDateFrom. For example, From =
                                ' -7 and To = 0 give Value1 = today and Value2 = seven days ago.
                                fmtCondition.Value1 = Now.Date.AddDays(cRow("FilterDateTo"))
                            End If
                            If cRow("FilterDateFrom") IsNot DBNull.Value Then
                                fmtCondition.Value2 = Now.Date.AddDays(cRow("FilterDateFrom"))
                            End If
                        End If
                    ' CUSTOM leaves Value1 and Value2 unset.
                    Case "CUSTOM"
                        ' Do NOT format this column

                    Case Else

                        ' For every other filter type, the stored values are copied unchanged.
                        If cRow("Value1") IsNot DBNull.Value Then fmtCondition.Value1 = cRow("Value1")
                        If cRow("Value2") IsNot DBNull.Value Then fmtCondition.Value2 = cRow("Value2")

                End Select
            End If

            ' The raw filter settings are also stored on the condition, next to the Value1 and
            ' Value2 derived from them above.
            If cRow("FilterType") IsNot DBNull.Value Then fmtCondition.FilterType = cRow("FilterType")

            If cRow("FilterDateFrom") IsNot DBNull.Value Then fmtCondition.FilterDateFrom = CInt(cRow("FilterDateFrom"))

            If cRow("FilterDateTo") IsNot DBNull.Value Then fmtCondition.FilterDateTo = CInt(cRow("FilterDateTo"))

            If cRow("FilterNumeric") IsNot DBNull.Value Then fmtCondition.FilterNumeric = CInt(cRow("FilterNumeric"))

            If cRow("FilterString") IsNot DBNull.Value Then fmtCondition.FilterString = cRow("FilterString")

            Dim fCondition As New Janus.Windows.GridEX.GridEXFilterCondition


            ' A GridEXFilterCondition is built only when a grid column was resolved and a
            ' FilterType is present. It reuses the condition's operator, with Value1 or the
            ' Boolean read from Value2.
            If fmtCondition.Column IsNot Nothing Then
                If cRow("FilterType") IsNot DBNull.Value Then
                    If cRow("FilterType").ToUpper() = "BOOLEAN" Then
                        ' This matches on the row's Value2 text, as above. Texts outside these six
                        ' add no condition.
                        Select Case cRow("Value2")
                            Case "Is TRUE", "IsNot TRUE", "Is NULL", "IsNot NULL"
                                fCondition.AddCondition(New Janus.Windows.GridEX.GridEXFilterCondition(fmtCondition.Column, fmtCondition.ConditionOperator, True))
                            Case "Is FALSE", "IsNot FALSE"
                                fCondition.AddCondition(New Janus.Windows.GridEX.GridEXFilterCondition(fmtCondition.Column, fmtCondition.ConditionOperator, False))
                        End Select
                    Else
                        ' Non-Boolean types compare against Value1, which for DATE may be a date
                        ' string or a date, and for CUSTOM was never set.
                        fCondition.AddCondition(New Janus.Windows.GridEX.GridEXFilterCondition(fmtCondition.Column, fmtCondition.ConditionOperator, fmtCondition.Value1))
                    End If
                End If
            End If
            Return fmtCondition
        Catch ex As Exception
            ' The message is matched two ways, against the English text and against the
            ' current-culture message of a fresh ArgumentOutOfRangeException. A caller must
            ' therefore expect Nothing for this kind of failure.
            If ex.Message.StartsWith("Specified argument was out of the range of valid values.") OrElse ex.Message.StartsWith(New ArgumentOutOfRangeException().Message) Then
                Return Nothing
            Else
                fmtCondition = New myGridEXFormatCondition(Color.Black)
                ' Every other failure reaches the caller wrapped, with the original kept as the
                ' inner exception.
                Throw New Exception("GridExBase", ex)
            End If
        End Try
    End Function

#End Region 'GridExFunctions 

End Class ' GridExFunctions
