''' <summary>
''' Computes a Luhn check digit from every character left of the last one and compares it with the
''' last character. The parity term iFactor makes the character just left of the check digit always
''' doubled, whatever the length, and a doubled value above 9 adds its two digits. For "18", '1'
''' doubles to 2, 10 - 2 = 8 matches "8", so True; a sum ending in 0 expects "0".
''' </summary>
Public Class CreditCards

    ''' <summary>
    ''' Luhn check; the last character is the check digit. Spaces and dashes are removed first; other
    ''' non-digits are skipped but still count as positions.
    ''' </summary>
    Public Shared Function ValidateCCNumber(ByVal sCCNumber As String) As Boolean
        Dim nCheckSum As Integer = 0
        Dim i As Integer
        Dim iFactor As Integer
        Dim nextString As String
        sCCNumber = sCCNumber.Trim.Replace(" ", "").Replace("-", "")
        iFactor = 2 * (Len(sCCNumber) Mod 2)
        For i = Len(sCCNumber) - 1 To 1 Step -1
            nextString = Mid(sCCNumber, i, 1)
            If IsNumeric(nextString) Then
                Select Case (i Mod 2 + iFactor)
                    Case 0, 3
                        nCheckSum += CType(nextString, Integer)
                    Case 1, 2
                        nextString = (CType(nextString, Integer) * 2)
                        If CType(nextString, Double) > 9 Then
                            nCheckSum += CType(nextString, Long) \ 10 + (CType(nextString, Double) - 10)
                        Else
                            nCheckSum += CType(nextString, Double)
                        End If
                End Select
            End If
        Next
        nCheckSum = 10 - nCheckSum Mod 10
        If nCheckSum > 9 Then nCheckSum = 0
        Return (CType(nCheckSum, String) = Right(sCCNumber, 1))
    End Function

End Class
