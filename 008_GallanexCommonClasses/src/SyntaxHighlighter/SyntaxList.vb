' Pairs a public list of strings with one public color, both created empty.
Imports System.Collections.Generic

Namespace SyntaxHighlighter
Public Class SyntaxList
    Public m_rgList As New System.Collections.Generic.List(Of String)
    Public m_color As New System.Drawing.Color()


End Class
End Namespace
