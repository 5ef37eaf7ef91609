' Holds the foreground color used for each DevExpress code-parser token category when highlighting
' code in a rich edit document. The constructor calls Reset so the table is filled before any
' lookup, and CalculateTokenCategoryHighlight reads it, falling back to the Text entry.
Imports Microsoft.VisualBasic
Imports System
Imports System.Collections.Generic
Imports DevExpress.CodeParser
Imports DevExpress.Utils
Imports DevExpress.XtraRichEdit.API.Native

Public Class SyntaxHighlightInfo
	Private ReadOnly properties As New Dictionary(Of TokenCategory, SyntaxHighlightProperties)()
	Public Sub New()
		Me.Reset()
	End Sub

	Public Sub Reset()
		' Clearing first is required because Add uses Dictionary.Add, which throws on a key
		' already present, so a second Reset would fail without it.
		properties.Clear()
		Me.Add(TokenCategory.Text, DXColor.Black)
		Me.Add(TokenCategory.Keyword, DXColor.Blue)
		Me.Add(TokenCategory.String, DXColor.Brown)
		Me.Add(TokenCategory.Comment, DXColor.Green)
		Me.Add(TokenCategory.Identifier, DXColor.Black)
		Me.Add(TokenCategory.PreprocessorKeyword, DXColor.Blue)
		Me.Add(TokenCategory.Number, DXColor.Red)
		Me.Add(TokenCategory.Operator, DXColor.Black)
		Me.Add(TokenCategory.Unknown, DXColor.Black)
		Me.Add(TokenCategory.XmlComment, DXColor.Gray)
		Me.Add(TokenCategory.CssComment, DXColor.Green)
		Me.Add(TokenCategory.CssKeyword, DXColor.Brown)
		Me.Add(TokenCategory.CssPropertyName, DXColor.Red)
		Me.Add(TokenCategory.CssPropertyValue, DXColor.Blue)
		Me.Add(TokenCategory.CssSelector, DXColor.Blue)
		Me.Add(TokenCategory.CssStringValue, DXColor.Blue)
		Me.Add(TokenCategory.HtmlAttributeName, DXColor.Red)
		Me.Add(TokenCategory.HtmlAttributeValue, DXColor.Blue)
		Me.Add(TokenCategory.HtmlComment, DXColor.Green)
		Me.Add(TokenCategory.HtmlElementName, DXColor.Brown)
		Me.Add(TokenCategory.HtmlEntity, DXColor.Gray)
		Me.Add(TokenCategory.HtmlOperator, DXColor.Black)
		Me.Add(TokenCategory.HtmlServerSideScript, DXColor.Black)
		Me.Add(TokenCategory.HtmlString, DXColor.Blue)
		Me.Add(TokenCategory.HtmlTagDelimiter, DXColor.Blue)
	End Sub

	Private Sub Add(ByVal category As TokenCategory, ByVal foreColor As System.Drawing.Color)
		' Each category gets its own properties object, so changing one entry's color leaves the
		' others unchanged.
		Dim props As New SyntaxHighlightProperties()
		props.ForeColor = foreColor
		properties.Add(category, props)
	End Sub
	Public Function CalculateTokenCategoryHighlight(ByVal category As TokenCategory) As SyntaxHighlightProperties
		Dim result As SyntaxHighlightProperties = Nothing
		If properties.TryGetValue(category, result) Then
			Return result
		End If
		' Unlisted categories get the black Text entry; that key is always present after Reset, so
		' this index does not throw.
		Return properties(TokenCategory.Text)
	End Function
End Class
