Imports System
Imports System.Web
Imports System.Windows.Forms
Imports Act.Framework

''' <summary>
''' Converts a rich text value to plain text for grid display, using a RichTextBox the caller
''' supplies.
''' </summary>
Public Class RTF

    ''' <summary>
    ''' Rule: Nothing or empty input gives an empty string. Text that is not RTF is returned
    ''' unchanged. The Rtf content of the passed RichTextBox is overwritten on each call.
    ''' </summary>
    Public Overloads Shared Function ConvertRTFtoTXT(ByVal RTFString As String, ByVal rtfText As System.Windows.Forms.RichTextBox) As String
        'Function to convert RTF field in <ENTITY> to text for display in GridEx
        Try
            'Is value a string?
            If RTFString = Nothing Then
                Return String.Empty
            End If
            If RTFString Is System.DBNull.Value Then
                Return String.Empty
            End If

            ' "{\rtf" is five characters, so a shorter string cannot carry the RTF header.
            If RTFString.Length >= 5 Then
                'Is the string RTF
                If RTFString.StartsWith("{\rtf") Then
                    'After Gallanex v4, we used gridEX to import some tables ex Broadcast
                    Try
                        ' Setting Rtf throws on malformed markup. A placeholder is shown then, not
                        ' the raw markup.
                        rtfText.Rtf = RTFString
                        Return rtfText.Text
                    Catch ex As Exception
                        Return ("( Can not display )")
                    End Try
                Else
                    Return RTFString
                End If
            Else
                Return RTFString
            End If
        Catch
            ' Any other failure shows an empty cell rather than an error.
            Return String.Empty
        End Try

    End Function

End Class
