Public Class CreditCards
    ''Will return whether a credit card number passes the check digit test.
    Public Shared Function ValidateCCNumber(ByVal sCCNumber As String) As Boolean
        Dim AllOfThIsString As String, _
                lDigit As Integer, _
            lTot As Integer = 0, _
            lWeight As Integer

        sCCNumber = sCCNumber.Trim().Replace(" ", "").Replace("-", "")

        ' This function is built to analyze credit card numbers and
        ' determine whether the numbers are usable by the company.

        ' Every other digit, starting left of the check digit, is doubled
        ' and the digits of the result are added; the other digits are
        ' added as they are.


        ' Total holds the result of our addition and subtractions.

        ' Apply the weight and and digit locations to the Mod formula to
        ' get an accurate result.
        lWeight = 2 * (Len(sCCNumber) Mod 2)

        For lDigit = Len(sCCNumber) - 1 To 1 Step -1

            AllOfThIsString = Mid(sCCNumber, lDigit, 1)
            If IsNumeric(AllOfThIsString) Then

                ' We care about every other digit when doing a check sum.

                Select Case (lDigit Mod 2) + lWeight
                    Case 0, 3
                        ' Digits that are not doubled are simply added.
                        lTot = lTot + CInt(AllOfThIsString)

                    Case 1, 2
                        ' Multiply our number by two.
                        AllOfThIsString = CStr(CInt(AllOfThIsString) * 2)

                        ' If the doubled number has two digits, add both digits.
                        If CDbl(AllOfThIsString) > 9 Then
                            lTot = CInt(lTot + (CLng(AllOfThIsString) \ 10) + (CDbl(AllOfThIsString) - 10))
                        Else
                            ' Otherwise simply add it to the total.
                            lTot = CInt(lTot + CDbl(AllOfThIsString))
                        End If
                End Select
            End If
        Next

        ' To complete the check, subtract the residual of the total a multiple
        ' of 10 from the number 10.
        lTot = 10 - (lTot Mod 10)

        ' If the residual is greater than 9,  it should be returned as 0
        If lTot > 9 Then lTot = 0

        ' If the number matches we return true.
        ValidateCCNumber = (CStr(lTot) = Right(sCCNumber, 1))

    End Function

End Class
