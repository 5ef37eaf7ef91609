' Finds a file in a Data folder at or above the startup directory and loads it into a rich edit
' control as plain text; nothing is loaded if the search fails.
Imports Microsoft.VisualBasic
Imports System
Imports System.IO
Imports DevExpress.XtraRichEdit

Public Class PlainTextLoadHelper
	Public Shared Sub Load(ByVal fileName As String, ByVal richEditControl As RichEditControl)
		Dim path As String = PlainTextLoadHelper.GetRelativePath(fileName)
		If Not String.IsNullOrEmpty(path) Then
			richEditControl.LoadDocument(path, DevExpress.XtraRichEdit.DocumentFormat.PlainText)
		End If
	End Sub
	Public Shared Function GetRelativePath(ByVal name As String) As String
		name = "Data\" & name
		Dim path As String = System.Windows.Forms.Application.StartupPath
		Dim relativePath As String = "\"
		' Eleven tries are made, starting at startup\Data\name and going one parent level further
		' up on each pass, up to ten levels; "" means none was found.
		For i As Integer = 0 To 10
			If File.Exists(path & relativePath & name) Then
				Return path & relativePath & name
			End If
			relativePath = relativePath & "..\"
		Next i
		Return ""
	End Function
End Class
