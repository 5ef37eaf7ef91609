' Turns stored format-rule settings and plain arguments into Janus GridEX format conditions, and
' forwards print-preview requests to a wider overload. GridExBaseCon reads one settings DataRow
' field by field and copies each non-DBNull value onto a new condition. It converts the filter
' values to the target column's data type, or to dates relative to today. GridExBaseConACT and the
' two GridExBaseConCleared overloads build fixed conditions from their arguments and read named
' columns from the grid's root table. Callers must handle three outcomes: a built condition,
' Nothing, or a wrapped exception.
Option Explicit On

Imports System.Windows.Forms
Imports Act.BackOffice
Imports Act.BackOffice.Extensions
Imports Act.Util
Imports Gallanex.Common.interfaces
Imports Janus.Data
Imports Janus.Windows.CalendarCombo
Imports Janus.Windows.Common.Layouts
Imports Janus.Windows.GridEX
Imports Janus.Windows.GridEX.EditControls
Imports log4net
Imports System.Data
Imports System.Deployment.Application
Imports Janus.Windows.GridEX.Export
Imports Act.Framework.Extensions
Imports Gallanex.Common.Extensions
Imports Gallanex.Common.GridEx.UtpModels


Partial Public Class GridExFunctions 'GridEx & PrintDoc

    ''' <summary>
    ''' Builds one format condition from a saved rule row. Every column read here must exist in the
    ''' row's table, even when its value is DBNull, or the indexer throws and the catch below
    ''' handles it. RuleType 0 is the only value that sets a target column; any other value leaves
    ''' TargetColumn unset. The grid's RootTable supplies the column objects, so the grid must
    ''' already have its layout.
    ''' </summary>
    Public Shared Function GridExBaseCon(ByVal m_grid As Janus.Windows.GridEX.GridEX, ByVal cRow As DataRow, ByVal RuleType As Integer) As myGridEXFormatCondition
        Try

            ' The column name stays empty when Column2 is DBNull. The later lookup then finds no
            ' column, and the typed value parsing further down is skipped.
            Dim sColumnName As String = String.Empty

            If cRow("Column2") IsNot DBNull.Value Then
                sColumnName = cRow("Column2").ToString
                ' Stored names may carry a "TBL_" prefix that the grid columns lack. For example,
                ' "TBL_Status" becomes "Status" before the lookup.
                If sColumnName.StartsWith("TBL_") = True Then
                    sColumnName = sColumnName.Substring(4)
                End If
            End If

            ' Black is passed to the constructor here; the FormatStyle fields set below override
            ' the look only where the row has a value.
            Dim q As New myGridEXFormatCondition(Color.Black)
            ' When RootTable is Nothing, Column stays unset. Every later step that depends on
            ' q.Column is then skipped.
            If Not m_grid.RootTable Is Nothing Then
                q.Column = m_grid.RootTable.Columns(sColumnName)
            End If


            If cRow("AllowMerge") IsNot DBNull.Value Then
                q.AllowMerge = CBool(cRow("AllowMerge"))
            End If


            Dim c As GridEXFilterCondition


            If cRow("GUID") IsNot DBNull.Value Then
                q.GUID = cRow("GUID")
            End If

            If cRow("FilterCount") IsNot DBNull.Value Then
                q.FilterCount = cRow("FilterCount")
            End If


            If cRow("ConditionOperator") IsNot DBNull.Value Then
                q.ConditionOperator = CInt(cRow("ConditionOperator"))
            End If
            If cRow("isEnabled") IsNot DBNull.Value Then
                q.Enabled = CBool(cRow("isEnabled"))
            End If

            If cRow("FormatStyle_Appearance") IsNot DBNull.Value Then
                ' The appearance is stored as the enum's name. Any text not listed leaves the
                ' style's default appearance in place.
                Select Case cRow("FormatStyle_Appearance")
                    Case "Empty" : q.FormatStyle.Appearance = Janus.Windows.GridEX.Appearance.Empty
                    Case "Flat" : q.FormatStyle.Appearance = Janus.Windows.GridEX.Appearance.Flat
                    Case "Raised" : q.FormatStyle.Appearance = Janus.Windows.GridEX.Appearance.Raised
                    Case "RaisedLight" : q.FormatStyle.Appearance = Janus.Windows.GridEX.Appearance.RaisedLight
                    Case "Sunken" : q.FormatStyle.Appearance = Janus.Windows.GridEX.Appearance.Sunken
                    Case "SunkenLight" : q.FormatStyle.Appearance = Janus.Windows.GridEX.Appearance.SunkenLight
                End Select
            End If


            If cRow("FormatStyle_BackColor") IsNot DBNull.Value Then
                ' Colours are stored as signed ARGB integers. For example, -16777216 (0xFF000000)
                ' gives opaque black.
                q.FormatStyle.BackColor = System.Drawing.Color.FromArgb(CInt(cRow("FormatStyle_BackColor")))
            End If

            If cRow("FormatStyle_BackColorGradient") IsNot DBNull.Value Then
                q.FormatStyle.BackColorGradient = System.Drawing.Color.FromArgb(CInt(cRow("FormatStyle_BackColorGradient")))
            End If


            If cRow("FormatStyle_BackgroundGradientMode") IsNot DBNull.Value Then
                q.FormatStyle.BackgroundGradientMode = CInt(cRow("FormatStyle_BackgroundGradientMode"))
            End If


            If cRow("FormatStyle_Font") IsNot DBNull.Value Then
                Dim sFont As String = CStr(cRow("FormatStyle_Font"))

                ' The font size falls back to the grid's own font size when no size is stored. For
                ' example, with FormatStyle_FontSize DBNull and a grid font of 8.25pt, the new
                ' font is 8.25pt in the stored family.
                q.FormatStyle.Font = New Font(sFont, If(cRow("FormatStyle_FontSize") Is DBNull.Value, m_grid.Font.Size, CSng(cRow("FormatStyle_FontSize"))))
            End If


            ' The size is also set on its own, so a stored size applies even when no font family
            ' is stored.
            If cRow("FormatStyle_FontSize") IsNot DBNull.Value Then
                q.FormatStyle.FontSize = CSng(cRow("FormatStyle_FontSize"))
            End If

            If cRow("FormatStyle_FontBold") IsNot DBNull.Value Then
                ' Only a value equal to True turns the style on. False and any other non-null
                ' value both give TriState.False, never TriState.Empty, so a non-null field always
                ' overrides an inherited bold setting. The italic, strikeout and underline blocks
                ' below follow the same rule.
                Select Case cRow("FormatStyle_FontBold")
                    Case True
                        q.FormatStyle.FontBold = TriState.True
                    Case False
                        q.FormatStyle.FontBold = TriState.False
                    Case Else
                        q.FormatStyle.FontBold = TriState.False
                End Select
            End If


            If cRow("FormatStyle_FontItalic") IsNot DBNull.Value Then
                Select Case cRow("FormatStyle_FontItalic")
                    Case True
                        q.FormatStyle.FontItalic = TriState.True
                    Case False
                        q.FormatStyle.FontItalic = TriState.False
                    Case Else
                        q.FormatStyle.FontItalic = TriState.False
                End Select
            End If


            If cRow("FormatStyle_FontStrikeout") IsNot DBNull.Value Then
                Select Case cRow("FormatStyle_FontStrikeout")
                    Case True
                        q.FormatStyle.FontStrikeout = TriState.True
                    Case False
                        q.FormatStyle.FontStrikeout = TriState.False
                    Case Else
                        q.FormatStyle.FontStrikeout = TriState.False
                End Select
            End If

            If cRow("FormatStyle_FontUnderline") IsNot DBNull.Value Then
                Select Case cRow("FormatStyle_FontUnderline")
                    Case True
                        q.FormatStyle.FontUnderline = TriState.True
                    Case False
                        q.FormatStyle.FontUnderline = TriState.False
                    Case Else
                        q.FormatStyle.FontUnderline = TriState.False
                End Select
            End If

            If cRow("FormatStyle_ForeColor") IsNot DBNull.Value Then
                q.FormatStyle.ForeColor = Color.FromArgb(CInt(cRow("FormatStyle_ForeColor")))
            End If

            If cRow("FormatStyle_Key") IsNot DBNull.Value Then
                q.FormatStyle.Key = CStr(cRow("FormatStyle_Key"))
            End If

            If cRow("Key") IsNot DBNull.Value Then
                q.Key = CStr(cRow("Key"))
            End If

            '-------------------------------------------------------
            If RuleType = 0 Then
                If Not cRow("TargetColumn") Is DBNull.Value Then
                    ' "All Columns" is the stored marker for no single target column. TargetColumn
                    ' is then left unset, and the style is not limited to one column.
                    If Not cRow("TargetColumn") = "All Columns" AndAlso Not m_grid.RootTable Is Nothing Then
                        q.TargetColumn = m_grid.RootTable.Columns.Item(cRow("TargetColumn"))
                    End If
                End If
            Else

            End If

            If cRow("FilterType") IsNot DBNull.Value Then
                ' FilterType picks how Value1 and Value2 are filled. The same upper-cased text is
                ' checked again further down, so both checks must stay in step.
                Select Case cRow("FilterType").ToUpper
                    Case "BOOLEAN"
                        ' For boolean rules, Value2 keeps the choice's label rather than a
                        ' comparison value. Value1 is True for every label except the two "FALSE"
                        ' ones.
                        q.Value2 = cRow("Value2") 'Button Text
                        Select Case cRow("Value2")
                            Case "Is TRUE" : q.Value1 = True
                            Case "Is FALSE" : q.Value1 = False 'Reversed Values
                            Case "IsNot TRUE" : q.Value1 = True 'Because it's Reversed in the Filter
                            Case "IsNot FALSE" : q.Value1 = False 'Because it's Reversed in the Filter
                            Case "Is NULL" : q.Value1 = True
                            Case "IsNot NULL" : q.Value1 = True
                            Case Else : q.Value1 = True
                        End Select
                    Case "DATE"
                        ' Offsets of 0 for both bounds mean "today only". Value1 becomes today's
                        ' short date string and Value2 is an empty string instead of a date.
                        If cRow("FilterDateFrom") IsNot DBNull.Value AndAlso cRow("FilterDateTo") IsNot DBNull.Value AndAlso cRow("FilterDateFrom") = 0 AndAlso cRow("FilterDateTo") = 0 Then
                            q.Value1 = Now.Date.ToShortDateString 'End Date
                            q.Value2 = "" 'Start Date
                        Else
                            If cRow("FilterDateTo") IsNot DBNull.Value Then
                                ' The stored offsets count days from today. For example,
                                ' FilterDateTo = 7 gives an end date one week ahead, and
                                ' FilterDateFrom = -30 gives a start date thirty days back. Each
                                ' bound is set only when its own field is non-null.
                                q.Value1 = Now.Date.AddDays(cRow("FilterDateTo")) 'End Date
                            End If

                            If cRow("FilterDateFrom") IsNot DBNull.Value Then
                                q.Value2 = Now.Date.AddDays(cRow("FilterDateFrom")) 'Start Date
                            End If
                        End If
                    ' Custom rules get no derived values here; only the raw filter fields copied
                    ' below are kept.
                    Case "CUSTOM"
                    Case "GUID"
                        If cRow("Value1") IsNot DBNull.Value Then
                            Dim sGuid As String = CStr(cRow("Value1"))
                            ' A malformed GUID string throws a FormatException here. That error is
                            ' not the out-of-range case, so it leaves the method wrapped as
                            ' "GridExBase".
                            q.Value1 = New Guid(sGuid)
                        End If
                    Case Else

                        ' Typed parsing needs the column's data type. Without a resolved column,
                        ' Value1 and Value2 keep whatever the constructor gave them.
                        If Not q.Column Is Nothing Then
                            If cRow("Value1") IsNot DBNull.Value Then
                                ' Value1 is parsed to the column's own type so the comparison in
                                ' the grid matches the data. A value that fails to parse is
                                ' silently dropped and leaves Value1 unset.
                                If q.Column.Type.Equals(Type.GetType("System.Int32")) Then
                                    Try
                                        q.Value1 = Int32.Parse(cRow("Value1"))
                                    Catch ex As Exception

                                    End Try

                                ElseIf q.Column.Type.Equals(Type.GetType("System.DateTime")) Then
                                    Try
                                        q.Value1 = Date.Parse(cRow("Value1"))
                                    Catch ex As Exception

                                    End Try
                                ElseIf q.Column.Type.Equals(Type.GetType("System.Int16")) Then
                                    Try
                                        q.Value1 = Int16.Parse(cRow("Value1"))
                                    Catch ex As Exception

                                    End Try

                                ElseIf q.Column.Type.Equals(Type.GetType("System.Double")) Then
                                    Try
                                        q.Value1 = Double.Parse(cRow("Value1"))
                                    Catch ex As Exception

                                    End Try

                                ElseIf q.Column.Type.Equals(Type.GetType("System.Boolean")) Then
                                    Try
                                        q.Value1 = Boolean.Parse(cRow("Value1"))
                                    Catch ex As Exception

                                    End Try

                                Else
                                    Try
                                        ' A string column with an empty stored value gets a single
                                        ' space instead of an empty string.
                                        If Not cRow("Value1") = String.Empty Then
                                            q.Value1 = cRow("Value1")
                                        Else
                                            q.Value1 = " "
                                        End If
                                    Catch ex As Exception

                                    End Try

                                End If
                            Else
                                ' A DBNull Value1 also becomes a single space, so string
                                ' conditions always carry a non-empty operand.
                                q.Value1 = " "
                            End If

                            ' Value2 goes through the same type-driven parsing as Value1 above,
                            ' with the same fallbacks.
                            If cRow("Value2") IsNot DBNull.Value Then
                                If q.Column.Type.Equals(Type.GetType("System.Int32")) Then
                                    Try
                                        q.Value2 = Int32.Parse(cRow("Value2"))
                                    Catch ex As Exception

                                    End Try

                                ElseIf q.Column.Type.Equals(Type.GetType("System.DateTime")) Then
                                    Try
                                        q.Value2 = Date.Parse(cRow("Value2"))
                                    Catch ex As Exception

                                    End Try
                                ElseIf q.Column.Type.Equals(Type.GetType("System.Int16")) Then
                                    Try
                                        q.Value2 = Int16.Parse(cRow("Value2"))
                                    Catch ex As Exception

                                    End Try

                                ElseIf q.Column.Type.Equals(Type.GetType("System.Double")) Then
                                    Try
                                        q.Value2 = Double.Parse(cRow("Value2"))
                                    Catch ex As Exception

                                    End Try

                                ElseIf q.Column.Type.Equals(Type.GetType("System.Boolean")) Then
                                    Try
                                        q.Value2 = Boolean.Parse(cRow("Value2"))
                                    Catch ex As Exception

                                    End Try

                                Else
                                    Try
                                        If Not cRow("Value2") = String.Empty Then
                                            q.Value2 = cRow("Value2")
                                        Else
                                            q.Value2 = " "
                                        End If
                                    Catch ex As Exception

                                    End Try

                                End If
                            Else
                                q.Value2 = " "
                            End If
                        End If
                End Select

            End If

            ' The raw filter fields are copied after the values are derived, so the condition
            ' keeps both the computed operands and the stored settings.
            If cRow("FilterType") IsNot DBNull.Value Then
                q.FilterType = cRow("FilterType")
            End If

            If cRow("FilterDateFrom") IsNot DBNull.Value Then
                ' CInt throws an InvalidCastException for non-numeric text. That error is wrapped
                ' as "GridExBase" by the catch below.
                q.FilterDateFrom = CInt(cRow("FilterDateFrom"))
            End If

            If cRow("FilterDateTo") IsNot DBNull.Value Then
                q.FilterDateTo = CInt(cRow("FilterDateTo"))
            End If

            If cRow("FilterNumeric") IsNot DBNull.Value Then
                q.FilterNumeric = CInt(cRow("FilterNumeric"))
            End If

            If cRow("FilterString") IsNot DBNull.Value Then
                q.FilterString = CStr(cRow("FilterString"))
            End If


            c = New GridEXFilterCondition()


            If Not q.Column Is Nothing Then
                If cRow("FilterType") IsNot DBNull.Value AndAlso cRow("FilterType").ToUpper = "BOOLEAN" Then
                    '-------------------------------------------------
                    ' Skip It
                    '(Set by the Column Property : TargetColumn)
                    '-------------------------------------------------
                    Select Case cRow("Value2")
                        Case "Is TRUE", "IsNot TRUE", "Is NULL", "IsNot NULL"
                            c.AddCondition(New GridEXFilterCondition(q.Column, q.ConditionOperator, True))
                        Case "Is FALSE", "IsNot FALSE"
                            c.AddCondition(New GridEXFilterCondition(q.Column, q.ConditionOperator, False))
                    End Select

                Else
                    c.AddCondition(New GridEXFilterCondition(q.Column, q.ConditionOperator, q.Value1))
                End If
            End If

            Return q
        Catch ex As Exception
            ' Only an error whose message begins with this out-of-range text, or its localised
            ' form, gives Nothing; any other error is rethrown wrapped as "GridExBase". Callers
            ' must therefore handle both a Nothing result and an exception.
            If ex.Message.StartsWith("Specified argument was out of the range of valid values.") OrElse ex.Message.StartsWith(New ArgumentOutOfRangeException().Message) Then
                ''object might not be initialized
                Return Nothing
            End If
            Dim t As New myGridEXFormatCondition(Color.Black)
            Throw New Exception("GridExBase", ex)
        End Try

    End Function


    ''' <summary>
    ''' Builds a condition that colours rows whose OpportunityID contains the given activity GUID
    ''' text, and strikes them through when the activity is cleared. RootTable is used without a
    ''' Nothing check, so a grid with no layout throws and the error is rethrown as
    ''' "GridExBaseConACT".
    ''' </summary>
    Public Shared Function GridExBaseConACT(ByVal m_grid As Janus.Windows.GridEX.GridEX, ByVal ActivityGuidString As String, ByVal ActivityColor As String, IsCleared As Boolean) As myGridEXFormatCondition
        Dim bBool As Boolean = True
        Dim eFilter As GridEXFilterCondition
        Try
            Dim q As New myGridEXFormatCondition(Color.Black)
            q.Column = m_grid.RootTable.Columns("OpportunityID")
            q.ConditionOperator = Janus.Windows.GridEX.ConditionOperator.Contains
            ' ActivityColor must be the decimal text of a signed ARGB integer, such as "-65536"
            ' for opaque red. Other text fails in CInt and is wrapped by the catch.
            q.FormatStyle.ForeColor = Color.FromArgb(CInt(ActivityColor))
            ' bBool is always True, so this Select gives strikeout exactly when IsCleared is True,
            ' and no strikeout otherwise.
            Select Case IsCleared
                Case Is = False : q.FormatStyle.FontStrikeout = TriState.False
                Case bBool : q.FormatStyle.FontStrikeout = TriState.True
                Case Else : q.FormatStyle.FontStrikeout = TriState.False
            End Select
            ' The GUID is matched as text with Contains, so a row whose OpportunityID string
            ' includes it anywhere also matches.
            q.Value1 = ActivityGuidString

            eFilter = New GridEXFilterCondition()
            eFilter.AddCondition(New GridEXFilterCondition(m_grid.RootTable.Columns("OpportunityID"), Janus.Windows.GridEX.ConditionOperator.Contains, q.Value1))
            eFilter.Column = m_grid.RootTable.Columns("OpportunityID")
            eFilter.ConditionOperator = Janus.Windows.GridEX.ConditionOperator.Contains
            eFilter.Negation = False
            eFilter.Value1 = q.Value1

            Return q
        Catch ex As Exception
            ' This uses the same out-of-range test as GridExBaseCon. Only that error gives
            ' Nothing; anything else is rethrown wrapped.
            If ex.Message.StartsWith("Specified argument was out of the range of valid values.") OrElse ex.Message.StartsWith(New ArgumentOutOfRangeException().Message) Then
                ''object might not be initialized

                Return Nothing
            End If
            Dim t As New myGridEXFormatCondition(Color.Black)
            Throw New Exception("GridExBaseConACT", ex)
        End Try
    End Function

    '--------------------------------------------------------------------------------------
    'Format Condition to Strikethrough a cleared Activity
    'Grid: Activity or ActivityGuru
    'Column: ActivityIsCleared
    '-------------------------------------------------------------------------------------
    Public Shared Function GridExBaseConCleared(ByVal m_grid As Janus.Windows.GridEX.GridEX, ByVal sClearActivityFormat As String) As GridEXFormatCondition
        ' Delegates with the default column key "ACTIVITY IsCleared". The overload below then
        ' builds the condition on that column.
        Dim currentGridExColumn As GridEXColumn = m_grid.RootTable.Columns("ACTIVITY IsCleared")
        Return GridExBaseConCleared(m_grid, sClearActivityFormat, currentGridExColumn)


    End Function

    ''' <summary>
    ''' Builds a condition that styles rows whose cleared column equals True. Any exception, for
    ''' example a Nothing format string failing in ToUpper, makes this return Nothing rather than
    ''' throw, so callers must check for Nothing.
    ''' </summary>
    Public Shared Function GridExBaseConCleared(ByVal m_grid As Janus.Windows.GridEX.GridEX, ByVal sClearActivityFormat As String, GridexColumn As GridEXColumn) As GridEXFormatCondition
        Try

            Dim q As New GridEXFormatCondition(GridexColumn, Janus.Windows.GridEX.ConditionOperator.Equal, True)
            ' The check ignores case, so "gray", "Grey" and "GREY" all select the grey background.
            ' Any other text, including an empty string, gives strikeout instead.
            If sClearActivityFormat.ToUpper = "GRAY" Or sClearActivityFormat.ToUpper = "GREY" Then
                q.FormatStyle.BackColor = Color.LightGray
            Else
                q.FormatStyle.FontStrikeout = TriState.True
                ' Bold is set off explicitly, so a bold style inherited elsewhere does not show on
                ' cleared rows.
                q.FormatStyle.FontBold = TriState.False
            End If

            Return q
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Forwards to the wider PrintPreview overload with Nothing as the final argument. The document
    ''' name defaults to "Grid Document" when the caller gives none.
    ''' </summary>
    Public Shared Sub PrintPreview(ParentForm As Form, mGrid As Janus.Windows.GridEX.GridEX, oPrefClass As Object, Optional sDocumentName As String = "Grid Document")
        PrintPreview(ParentForm, mGrid, oPrefClass, sDocumentName, Nothing)
    End Sub
End Class
