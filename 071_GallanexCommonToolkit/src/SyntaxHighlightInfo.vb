' Maps code-parser token categories to highlight settings that carry only a foreground color. The
' constructor calls Reset, which clears the table and refills it with a fixed color per category,
' so lookups always find the Text entry used as fallback.
Imports System.Collections.Generic
Imports DevExpress.XtraRichEdit.API.Native
Imports DevExpress.CodeParser
Imports System.Drawing
Imports DevExpress.Utils

Public Class SyntaxHighlightInfo
	Private ReadOnly properties As Dictionary(Of TokenCategory, SyntaxHighlightProperties)

	Public Sub New()
		properties = New Dictionary(Of TokenCategory, SyntaxHighlightProperties)()
		Reset()
	End Sub
	Public Sub Reset()
		' Clearing first is required: Dictionary.Add throws on a duplicate key, so rebuilding
		' without it would fail on the first category.
		properties.Clear()

		Add(TokenCategory.Text, DXColor.Black)
		Add(TokenCategory.Keyword, DXColor.Blue)
		Add(TokenCategory.String, DXColor.Brown)
		Add(TokenCategory.Comment, DXColor.Green)
		Add(TokenCategory.Identifier, DXColor.Black)
		Add(TokenCategory.PreprocessorKeyword, DXColor.Blue)
		Add(TokenCategory.Number, DXColor.Red)
		Add(TokenCategory.Operator, DXColor.Black)
		Add(TokenCategory.Unknown, DXColor.Black)
		Add(TokenCategory.XmlComment, DXColor.Gray)
		Add(TokenCategory.CssComment, DXColor.Green)
		Add(TokenCategory.CssKeyword, DXColor.Brown)
		Add(TokenCategory.CssPropertyName, DXColor.Red)
		Add(TokenCategory.CssPropertyValue, DXColor.Blue)
		Add(TokenCategory.CssSelector, DXColor.Blue)
		Add(TokenCategory.CssStringValue, DXColor.Blue)
		Add(TokenCategory.HtmlAttributeName, DXColor.Red)
		Add(TokenCategory.HtmlAttributeValue, DXColor.Blue)
		Add(TokenCategory.HtmlComment, DXColor.Green)
		Add(TokenCategory.HtmlElementName, DXColor.Brown)
		Add(TokenCategory.HtmlEntity, DXColor.Gray)
		Add(TokenCategory.HtmlOperator, DXColor.Black)
		Add(TokenCategory.HtmlServerSideScript, DXColor.Black)
		Add(TokenCategory.HtmlString, DXColor.Blue)
		Add(TokenCategory.HtmlTagDelimiter, DXColor.Blue)
	End Sub
	''' <summary>
	''' Each entry is a new settings object with only ForeColor set; other highlight properties keep
	''' their defaults.
	''' </summary>
	Private Sub Add(ByVal category As TokenCategory, ByVal foreColor As Color)
		Dim properies As New SyntaxHighlightProperties()
		properies.ForeColor = foreColor
		properties.Add(category, properies)

	End Sub
	Public Function CalculateTokenCategoryHighlight(ByVal category As TokenCategory) As SyntaxHighlightProperties
		Dim result As SyntaxHighlightProperties = Nothing
		' Example: Reset maps 25 categories; a category outside them resolves to Text's black.
		If properties.TryGetValue(category, result) Then Return result
		Return properties(TokenCategory.Text)
	End Function
End Class
