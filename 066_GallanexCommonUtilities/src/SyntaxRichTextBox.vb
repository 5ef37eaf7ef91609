''' <summary>
''' The SQL text box of the report query builder, written from its callers as no folder holds it: a rich text box
''' that colours the words of its keyword list (matched with or without regard to case).
''' </summary>
Public Class SyntaxRichTextBox
    Inherits System.Windows.Forms.RichTextBox

    ''' <summary>True: a keyword matches only in its own letter case.</summary>
    Public Property CaseSensitive As Boolean = False

    ''' <summary>The words ColorAllLines colours.</summary>
    Public ReadOnly Property Keywords As New System.Collections.Generic.List(Of String)

    ''' <summary>The colour of the keywords.</summary>
    Public Property KeywordColor As System.Drawing.Color = System.Drawing.Color.Blue

    ''' <summary>Colours every keyword of the text and leaves the rest in the box's fore colour; the caret stays where it was.</summary>
    Public Sub ColorAllLines()
        Dim caret As Integer = Me.SelectionStart
        Dim caretLength As Integer = Me.SelectionLength
        Me.SelectAll()
        Me.SelectionColor = Me.ForeColor
        Dim options As System.Text.RegularExpressions.RegexOptions = If(CaseSensitive, System.Text.RegularExpressions.RegexOptions.None, System.Text.RegularExpressions.RegexOptions.IgnoreCase)
        For Each keyword As String In Keywords
            For Each m As System.Text.RegularExpressions.Match In System.Text.RegularExpressions.Regex.Matches(Me.Text, "\b" & System.Text.RegularExpressions.Regex.Escape(keyword) & "\b", options)
                Me.Select(m.Index, m.Length)
                Me.SelectionColor = KeywordColor
            Next
        Next
        Me.Select(caret, caretLength)
    End Sub

End Class
