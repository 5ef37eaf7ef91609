Namespace SyntaxHighlighter

    ''' <summary>
    ''' The code box of the script editors (EditorCode, wzdCode), written from its callers as no
    ''' folder holds it: a rich text box whose RTFText takes a script either as RTF or as plain text.
    ''' </summary>
    Public Class SyntaxRichTextBox
        Inherits System.Windows.Forms.RichTextBox

        ''' <summary>
        ''' The content as RTF. A value that is not RTF (a script saved as plain text) is shown as
        ''' it is; an empty one clears the box.
        ''' </summary>
        Public Property RTFText As String
            Get
                Return Me.Rtf
            End Get
            Set(value As String)
                If String.IsNullOrEmpty(value) Then
                    Me.Clear()
                ElseIf value.TrimStart().StartsWith("{\rtf", StringComparison.Ordinal) Then
                    Me.Rtf = value
                Else
                    Me.Text = value
                End If
            End Set
        End Property

    End Class

End Namespace
