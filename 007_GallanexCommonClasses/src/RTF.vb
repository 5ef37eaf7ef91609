' Turns a string that may hold rich text into plain text. Text that starts with the "{\rtf" header
' is loaded into the caller's RichTextBox and its Text is read back, which changes that control's
' contents; any other string is returned unchanged.
Imports System.Windows.Forms

Public Class RTF

    Public Shared Function ConvertRTFtoTXT(ByVal RTFString As String, ByVal rtfText As RichTextBox) As String
        Try
            ' In Visual Basic, comparing a string to Nothing is also true for "", so both Nothing
            ' and an empty string give String.Empty.
            If RTFString = Nothing Then Return String.Empty
            If RTFString Is DBNull.Value Then Return String.Empty
            If RTFString.Length >= 5 Then
                If RTFString.Substring(0, 5) = "{\rtf" Then
                    Try
                        rtfText.Rtf = RTFString
                        Return rtfText.Text
                    Catch ex As System.Exception
                        ' A string that has the header but is rejected by the control gives this
                        ' placeholder instead of an error.
                        Return "( Can not display )"
                    End Try
                Else
                    Return RTFString
                End If
            Else
                Return RTFString
            End If
        Catch ex As System.Exception
        End Try
        ' Reached only when an exception escapes the checks above, in which case the result is an
        ' empty string.
        Return String.Empty
    End Function

End Class
