''' <summary>
''' Checks a card number with the Luhn checksum. Spaces and dashes are removed, and the digits left
''' of the last one are summed with every second digit doubled. The expected check digit is then
''' compared with the final character.
''' </summary>
Public Class CreditCards
    Public Shared Function ValidateCCNumber(ByVal sCCNumber As String) As Boolean
        Dim parityOffset, chkSum As Integer, validate As String
        chkSum = 0
        sCCNumber = sCCNumber.Trim.Replace(" ", "").Replace("-", "")
        ' The parity offset makes the doubled digits alternate starting from the one just left of
        ' the check digit, whatever the length. For example, "79927398713" sums to 67, giving 10 -
        ' 7 = 3, which matches the final 3.
        parityOffset = 2 * (Len(sCCNumber) Mod 2)
        For i = Len(sCCNumber) - 1 To 1 Step -1
            validate = Mid(sCCNumber, i, 1)
            If IsNumeric(validate) Then
                Select Case (i Mod 2) + parityOffset
                    Case 0, 3
                        chkSum += CInt(validate)
                    Case 1, 2
                        validate = CInt(validate) * 2
                        If CDbl(validate) > 9 Then
                            chkSum += CLng(validate) \ 10 + (CDbl(validate) - 10)
                        Else
                            chkSum += CDbl(validate)
                        End If
                End Select
            End If
        Next i
        chkSum = 10 - (chkSum Mod 10)
        If chkSum > 9 Then chkSum = 0

        Return (CStr(chkSum) = Right(sCCNumber, 1))
    End Function
End Class
