' Helpers for a Janus GridEX grid: one clears its filters and resets the new-row tooltip, and one
' builds a myGridEXFormatCondition from a DataRow of stored settings. The builder reads each
' settings column only when it is not DBNull, so a missing value keeps the default of a condition
' created with black. Column names in the row are looked up in the grid's root table. The grid
' should therefore have its columns laid out before the call for Column and TargetColumn to be
' filled. Filter values are derived from FilterType, with date filters computed as day offsets
' from the current date.
Imports Janus.Windows
Imports Janus.Framework
Imports System.Windows.Forms
Imports System.Data
Imports System.Data.SqlClient
Imports System.Drawing
Imports System.Drawing.Printing 

Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities
Imports Act.Framework

Partial Public Class GridExFunctions

	Public Shared Sub RemoveFilters(ByVal GridEx As Janus.Windows.GridEX.GridEX)

		GridEx.RemoveFilters()
		' Sets the built-in tooltip of the new row so that it asks for lookup text followed by the
		' Enter key.
		GridEx.BuiltInTexts(Janus.Windows.GridEX.GridEXBuiltInText.NewRowSaveRowToolTip) = "Enter lookup text on this line, then hit the 'Enter' key"

	End Sub

	''' <summary>
	''' RuleType 0 is the only case that fills TargetColumn. CationColumn names the row column that
	''' supplies the condition Key, and gGuid is stored as given. Returns Nothing when an
	''' out-of-range error is raised while reading the row or the grid.
	''' </summary>
	Public Shared Function GridExBase(ByVal m_grid As Janus.Windows.GridEX.GridEX, ByVal cRow As DataRow, ByVal RuleType As Integer, ByVal CationColumn As String, ByVal gGuid As Guid) As myGridEXFormatCondition

		Try
			Dim oColumn As String = String.Empty
			If cRow("Column2") IsNot DBNull.Value Then
				oColumn = cRow("Column2").ToString()
				' Stored names may carry a TBL_ prefix, so TBL_Status is looked up as Status.
				If oColumn.StartsWith("TBL_") Then oColumn = oColumn.Substring(4)
			End If

			Dim tmpFormatConditions As New myGridEXFormatCondition(Color.Black)
			If m_grid.RootTable IsNot Nothing Then tmpFormatConditions.Column = m_grid.RootTable.Columns(oColumn)
			tmpFormatConditions.GUID = gGuid

			If cRow("AllowMerge") IsNot DBNull.Value Then tmpFormatConditions.AllowMerge = cRow("AllowMerge")
			If cRow("FilterCount") IsNot DBNull.Value Then tmpFormatConditions.FilterCount = cRow("FilterCount")

			If cRow("ConditionOperator") IsNot DBNull.Value Then tmpFormatConditions.ConditionOperator = cRow("ConditionOperator")
			If cRow("isEnabled") IsNot DBNull.Value Then tmpFormatConditions.Enabled = cRow("isEnabled")

			If cRow("FormatStyle_Appearance") IsNot DBNull.Value Then
				Select Case cRow("FormatStyle_Appearance")
					Case "Empty" : tmpFormatConditions.FormatStyle.Appearance = Janus.Windows.GridEX.Appearance.Empty
					Case "Flat" : tmpFormatConditions.FormatStyle.Appearance = Janus.Windows.GridEX.Appearance.Flat
					Case "Raised" : tmpFormatConditions.FormatStyle.Appearance = Janus.Windows.GridEX.Appearance.Raised
					Case "RaisedLight" : tmpFormatConditions.FormatStyle.Appearance = Janus.Windows.GridEX.Appearance.RaisedLight
					Case "Sunken" : tmpFormatConditions.FormatStyle.Appearance = Janus.Windows.GridEX.Appearance.Sunken
					Case "SunkenLight" : tmpFormatConditions.FormatStyle.Appearance = Janus.Windows.GridEX.Appearance.SunkenLight
				End Select
			End If

			' Colours are stored as ARGB integers and rebuilt with Color.FromArgb.
			If cRow("FormatStyle_BackColor") IsNot DBNull.Value Then tmpFormatConditions.FormatStyle.BackColor = Color.FromArgb(cRow("FormatStyle_BackColor"))
			If cRow("FormatStyle_BackColorGradient") IsNot DBNull.Value Then tmpFormatConditions.FormatStyle.BackColorGradient = Color.FromArgb(cRow("FormatStyle_BackColorGradient"))
			If cRow("FormatStyle_BackgroundGradientMode") IsNot DBNull.Value Then tmpFormatConditions.FormatStyle.BackgroundGradientMode = cRow("FormatStyle_BackgroundGradientMode")

			If cRow("FormatStyle_Font") IsNot DBNull.Value Then
				Dim FontFamilyString As String = cRow("FormatStyle_Font")
				' When no size is stored, the size falls back to the grid's own font size. For
				' example, a stored family with a null size on a grid at 8.25 points gives an
				' 8.25-point font.
				tmpFormatConditions.FormatStyle.Font = New System.Drawing.Font(FontFamilyString, If(cRow("FormatStyle_FontSize") Is DBNull.Value, m_grid.Font.Size, CSng(cRow("FormatStyle_FontSize"))))
			End If

			' FontSize is also set on its own, so a stored size applies even when no family is
			' stored.
			If cRow("FormatStyle_FontSize") IsNot DBNull.Value Then tmpFormatConditions.FormatStyle.FontSize = cRow("FormatStyle_FontSize")

			If cRow("FormatStyle_FontBold") IsNot DBNull.Value Then
				Select Case cRow("FormatStyle_FontBold")
					' Any stored value other than True maps to TriState.False, so a stored value
					' never yields Default. Italic, strikeout and underline follow the same rule.
					Case True : tmpFormatConditions.FormatStyle.FontBold = Janus.Windows.GridEX.TriState.True
					Case False : tmpFormatConditions.FormatStyle.FontBold = Janus.Windows.GridEX.TriState.False
					Case Else : tmpFormatConditions.FormatStyle.FontBold = Janus.Windows.GridEX.TriState.False
				End Select
			End If

			If cRow("FormatStyle_FontItalic") IsNot DBNull.Value Then
				Select Case cRow("FormatStyle_FontItalic")
					Case True : tmpFormatConditions.FormatStyle.FontItalic = Janus.Windows.GridEX.TriState.True
					Case False : tmpFormatConditions.FormatStyle.FontItalic = Janus.Windows.GridEX.TriState.False
					Case Else : tmpFormatConditions.FormatStyle.FontItalic = Janus.Windows.GridEX.TriState.False
				End Select
			End If

			If cRow("FormatStyle_FontStrikeout") IsNot DBNull.Value Then
				Select Case cRow("FormatStyle_FontStrikeout")
					Case True : tmpFormatConditions.FormatStyle.FontStrikeout = Janus.Windows.GridEX.TriState.True
					Case False : tmpFormatConditions.FormatStyle.FontStrikeout = Janus.Windows.GridEX.TriState.False
					Case Else : tmpFormatConditions.FormatStyle.FontStrikeout = Janus.Windows.GridEX.TriState.False
				End Select
			End If

			If cRow("FormatStyle_FontUnderline") IsNot DBNull.Value Then
				Select Case cRow("FormatStyle_FontUnderline")
					Case True : tmpFormatConditions.FormatStyle.FontUnderline = Janus.Windows.GridEX.TriState.True
					Case False : tmpFormatConditions.FormatStyle.FontUnderline = Janus.Windows.GridEX.TriState.False
					Case Else : tmpFormatConditions.FormatStyle.FontUnderline = Janus.Windows.GridEX.TriState.False
				End Select
			End If

			If cRow("FormatStyle_ForeColor") IsNot DBNull.Value Then tmpFormatConditions.FormatStyle.ForeColor = Color.FromArgb(cRow("FormatStyle_ForeColor"))
			If cRow("FormatStyle_Key") IsNot DBNull.Value Then tmpFormatConditions.FormatStyle.Key = cRow("FormatStyle_Key")
			' The caller chooses which row column supplies the condition Key.
			If cRow(CationColumn) IsNot DBNull.Value Then tmpFormatConditions.Key = cRow(CationColumn)

			If RuleType = 0 Then
				If cRow("TargetColumn") IsNot DBNull.Value Then
					' The text "All Columns" leaves TargetColumn unset, as does any RuleType other
					' than 0.
					If Not (cRow("TargetColumn") = "All Columns") AndAlso m_grid.RootTable IsNot Nothing Then tmpFormatConditions.TargetColumn = m_grid.RootTable.Columns(cRow("TargetColumn"))
				End If
			Else

			End If

			If cRow("FilterType") IsNot DBNull.Value Then
				Select Case cRow("FilterType").ToUpper()
					Case "BOOLEAN"
						' Value2 keeps the operator text and Value1 holds a boolean. Only "Is
						' FALSE" and "IsNot FALSE" give False. Every other text, including the
						' NULL tests and unknown text, gives True.
						tmpFormatConditions.Value2 = cRow("Value2")
						Select Case cRow("Value2")
							Case "Is TRUE"
								tmpFormatConditions.Value1 = True
							Case "Is FALSE"
								tmpFormatConditions.Value1 = False
							Case "IsNot TRUE"
								tmpFormatConditions.Value1 = True
							Case "IsNot FALSE"
								tmpFormatConditions.Value1 = False
							Case "Is NULL"
								tmpFormatConditions.Value1 = True
							Case "IsNot NULL"
								tmpFormatConditions.Value1 = True
							Case Else
								tmpFormatConditions.Value1 = True
						End Select
					Case "DATE"
						' When both offsets are zero, the filter means today: Value1 becomes
						' today's short date string and Value2 an empty string.
						If (cRow("FilterDateFrom") IsNot DBNull.Value AndAlso cRow("FilterDateTo") IsNot DBNull.Value AndAlso cRow("FilterDateFrom") = 0 AndAlso cRow("FilterDateTo") = 0) Then
							tmpFormatConditions.Value1 = Now.Date.ToShortDateString()
							tmpFormatConditions.Value2 = ""
						Else
							' Otherwise each offset counts days from today, with To going into
							' Value1 and From into Value2. For example, From -7 and To 0 give
							' Value2 the date a week ago and Value1 today. A null offset leaves
							' its value unchanged.
							If cRow("FilterDateTo") IsNot DBNull.Value Then tmpFormatConditions.Value1 = Now.Date.AddDays(cRow("FilterDateTo"))
							If cRow("FilterDateFrom") IsNot DBNull.Value Then tmpFormatConditions.Value2 = Now.Date.AddDays(cRow("FilterDateFrom"))
						End If
					' CUSTOM leaves Value1 and Value2 as they were.
					Case "CUSTOM"
					Case Else
						If cRow("Value1") IsNot DBNull.Value Then tmpFormatConditions.Value1 = cRow("Value1")
						If cRow("Value2") IsNot DBNull.Value Then tmpFormatConditions.Value2 = cRow("Value2")
				End Select

			End If

			' The raw filter settings are stored on the condition next to the values derived
			' above.
			If cRow("FilterType") IsNot DBNull.Value Then tmpFormatConditions.FilterType = cRow("FilterType")
			If cRow("FilterDateFrom") IsNot DBNull.Value Then tmpFormatConditions.FilterDateFrom = cRow("FilterDateFrom")
			If cRow("FilterDateTo") IsNot DBNull.Value Then tmpFormatConditions.FilterDateTo = cRow("FilterDateTo")
			If cRow("FilterNumeric") IsNot DBNull.Value Then tmpFormatConditions.FilterNumeric = cRow("FilterNumeric")
			If cRow("FilterString") IsNot DBNull.Value Then tmpFormatConditions.FilterString = cRow("FilterString")

			Dim FilterCondition As New Janus.Windows.GridEX.GridEXFilterCondition

			If tmpFormatConditions.Column IsNot Nothing Then
				If cRow("FilterType") IsNot DBNull.Value AndAlso cRow("FilterType").ToUpper() = "BOOLEAN" Then
					Select Case cRow("Value2")
						Case "Is TRUE", "IsNot TRUE", "Is NULL", "IsNot NULL" : FilterCondition.AddCondition(New Janus.Windows.GridEX.GridEXFilterCondition(tmpFormatConditions.Column, tmpFormatConditions.ConditionOperator, True))
						Case "Is FALSE", "IsNot FALSE" : FilterCondition.AddCondition(New Janus.Windows.GridEX.GridEXFilterCondition(tmpFormatConditions.Column, tmpFormatConditions.ConditionOperator, False))
					End Select
				Else
					FilterCondition.AddCondition(New Janus.Windows.GridEX.GridEXFilterCondition(tmpFormatConditions.Column, tmpFormatConditions.ConditionOperator, tmpFormatConditions.Value1))
				End If
			End If

			Return tmpFormatConditions

		Catch ex As Exception

			' An out-of-range error is recognised by its message, either in the fixed English
			' wording or in the runtime's own wording. Such an error is swallowed and Nothing is
			' returned. Any other error is rethrown, wrapped with the method name as its message.
			If ex.Message.StartsWith("Specified argument was out of the range of valid values.") OrElse ex.Message.StartsWith(New ArgumentOutOfRangeException().Message) Then
			Else
				Dim oNewFilterConditions As New myGridEXFormatCondition(Color.Black)
				Throw New Exception("GridExBase", ex)
			End If
			Return Nothing

		End Try

	End Function


End Class
