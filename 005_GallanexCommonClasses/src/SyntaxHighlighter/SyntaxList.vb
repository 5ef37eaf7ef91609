' Pairs a list of strings with one Color for syntax highlighting.
Namespace SyntaxHighlighter

Public Class SyntaxList

    Public m_rgList As New List(Of String)
    Public m_color As Color = Nothing


End Class

End Namespace
