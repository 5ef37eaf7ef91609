#Region "Imports"

Imports System.Text.RegularExpressions
Imports System.Drawing

#End Region

Namespace SyntaxHighlighter

    ''' <summary>
    ''' Syntax Group objects are to create a list of 
    ''' words that will then be highlighted with the provided color
    ''' </summary>
    Public Class SyntaxList

#Region "Properties"

        Public m_rgList As List(Of String) = New List(Of String)
        ''' <summary>
        ''' A new Color() is Color.Empty, so the list has no colour until one is assigned.
        ''' </summary>
        Public m_color As Color = New Color()

#End Region

    End Class

End Namespace
