' Finds a file under a Data folder at or above the startup folder and loads it into a
' RichEditControl as plain text.
Imports DevExpress.XtraRichEdit
Imports System.IO


Public Class PlainTextLoadHelper

	Public Shared Sub Load(ByVal fileName As String, ByVal richEditControl As RichEditControl)
		Dim path As String = GetRelativePath(fileName)
		If Not String.IsNullOrEmpty(path) Then
			richEditControl.LoadDocument(path, DocumentFormat.PlainText)
		End If
	End Sub
	Public Shared Function GetRelativePath(ByVal name As String) As String
        name = "Data\" + name
        Dim root = Application.StartupPath
		Dim concatString As String = "\"
		' Eleven tries, each adding one ..\ level; an empty result makes Load skip loading.
		For i As Integer = 0 To 10
			Dim path As String = root & concatString & name
			If File.Exists(path) Then
				Return path
			End If
            concatString += "..\"
		Next i
		Return ""
	End Function
End Class
