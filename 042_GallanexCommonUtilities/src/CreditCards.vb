Public Class CreditCards
    ''' <summary>
    ''' Luhn check: the last character is the check digit that brings the other digits' sum to a
    ''' multiple of 10. Example: 79927398713 sums to 67 without its last digit, so that digit must
    ''' be 3.
    ''' </summary>
    Public Shared Function ValidateCCNumber(ByVal sCCNumber As String) As Boolean
        'Modulus 10 Check (aka Mod10/Luhn algorithm) to validate credit card checksum value

        Dim iCount, KeyVal, iDigits As Integer
        Dim sCurByte As String
        Dim Total As Integer
        Dim StartPos As Integer

        Total = 0
        ' A Nothing input throws here. An empty string reaches the end and returns False.
        sCCNumber = sCCNumber.Trim.Replace(" ", "").Replace("-", "")


        'reverse the process to validate
        'start position
        StartPos = 2 * (Len(sCCNumber) Mod 2)

        'loop through our account number, adding
        'our doubled key values to our total
        For iCount = Len(sCCNumber) - 1 To 1 Step -1
            sCurByte = Mid(sCCNumber, iCount, 1)

            'see if we're a number, or -
            If IsNumeric(sCurByte) Then
                iDigits += 1
                KeyVal = iDigits Mod 2
                Select Case KeyVal
                    Case 3, 0
                        Total += CInt(sCurByte)
                    Case 1, 2
                        sCurByte = CInt(sCurByte) * 2

                        If sCurByte > 9 Then
                            'if the value is greater than 9
                            Total += sCurByte \ 10 + (sCurByte - 10)
                        Else
                            Total += sCurByte
                        End If
                End Select
            End If
        Next

        ' Now add the checksum digit to get an amount evenly divisible by 10 - 
        ' if not, the original value is invalid
        Total = 10 - (Total Mod 10)
        ' A remainder of 0 gives 10, which maps to check digit 0.
        If Total > 9 Then
            Total = 0
        End If
        If Total.ToString = Right(sCCNumber, 1) Then
            Return True
        Else
            Return False
        End If
    End Function


End Class
