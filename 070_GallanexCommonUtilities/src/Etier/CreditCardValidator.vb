Imports System.Text.RegularExpressions


Namespace Etier

''' <summary>
''' Combines a shared Luhn checksum test with an instance test that matches the card number's issuer
''' prefix and length against the accepted card type flags.
''' </summary>
Public Class CreditCardValidator


#Region " ValidateCardNumber "

    ' Checks to see if a card number is valid.
    Public Shared Function ValidateCardNumber(ByVal cardNumber As String) As Boolean

        ' Any exception returns False, so a Nothing input or a non-digit character such as a space
        ' or dash fails the check. An empty string also returns False.
        Try
            ' Declare variables.
            Dim i As Integer
            Dim sum As Integer
            Dim addition As Integer
            Dim checkDigit As Integer
            Dim listNumbers As New ArrayList

            ' Get length of the card number.
            Dim cardNumberLength As Integer = cardNumber.Length
            If cardNumberLength = 0 Then Return False

            ' Transfer the doubled digits of the card number into an array.
            For i = cardNumberLength - 2 To 0 Step -2
                ' Doubles every second digit, starting one left of the last digit, which is the
                ' check digit. For "4111111111111111" the doubled digits give 8 + 7 * 2 = 22, the
                ' rest give 8, and 30 Mod 10 = 0 is valid.
                listNumbers.Add(Integer.Parse(cardNumber(i).ToString()) * 2)
            Next i

            ' Iterate each value of the altered card number stored in an arraylist.
            sum = 0
            Dim digitvalue As Integer = 0
            For i = 0 To listNumbers.Count - 1
                digitvalue = 0
                ' If the item's value is greater than 9 then add the two numbers
                ' together
                If CInt(listNumbers(i)) > 9 Then
                    ' A doubled digit is at most 18, so this adds its two digits, e.g. 14 becomes
                    ' 1 + 4 = 5.
                    Dim number As Integer = CInt(listNumbers(i)).ToString().Length
                    For j As Integer = 0 To number - 1
                        digitvalue += Integer.Parse(CInt(listNumbers(i)).ToString()(j).ToString())
                    Next j
                Else
                    digitvalue = CInt(listNumbers(i))
                End If

                ' Add up all of the numbers in the arraylist.
                sum += digitvalue
            Next i

            ' Add up all of the "untouched" positional numbers.
            addition = 0
            ' Starts at the last position, so the check digit is added undoubled.
            For i = cardNumberLength - 1 To 0 Step -2
                addition += Integer.Parse(cardNumber(i).ToString())
            Next i

            ' Assign the values for the check digit and the Mod10 calculation.
            checkDigit = (addition + sum) Mod 10

            ' Perform the final check and return the result.
            If checkDigit = 0 Then
                Return True
            Else
                Return False
            End If
        Catch
            ' An error occurred.
            Return False
        End Try

    End Function

#End Region

#Region " ValidateCardType "

    ' Indicates whether the card number matches the card type selected.

    Public Function IsValidCardType(ByVal cardNumber As String) As Boolean

        ' Check for valid Amex, if selected.
        If (Regex.IsMatch(cardNumber, "^(34|37)")) AndAlso ((_cardTypes And CardType.Amex) <> 0) Then
            Return (15 = cardNumber.Length)

            ' Check for valid MasterCard, if selected.
        ElseIf (Regex.IsMatch(cardNumber, "^(51|52|53|54|55)") AndAlso ((_cardTypes And CardType.MasterCard) <> 0)) Then
            Return (16 = cardNumber.Length)

            ' Check for valid VISA, if selected.
        ElseIf (Regex.IsMatch(cardNumber, "^(4)") AndAlso ((_cardTypes And CardType.VISA) <> 0)) Then
            Return ((13 = cardNumber.Length) OrElse (16 = cardNumber.Length))

            ' Check for valid Diners Club, if selected.
        ElseIf (Regex.IsMatch(cardNumber, "^(300|301|302|303|304|305|36|38)") AndAlso ((_cardTypes And CardType.DinersClub) <> 0)) Then
            Return (14 = cardNumber.Length)

            ' Check for valid enRoute, if selected.
        ElseIf (Regex.IsMatch(cardNumber, "^(2014|2149)") AndAlso ((_cardTypes And CardType.enRoute) <> 0)) Then
            Return (15 = cardNumber.Length)

            ' Check for valid Discover, if selected.
        ElseIf (Regex.IsMatch(cardNumber, "^(6011)") AndAlso ((_cardTypes And CardType.Discover) <> 0)) Then
            Return (16 = cardNumber.Length)

            ' Check for valid JCB, if selected.
        ElseIf (Regex.IsMatch(cardNumber, "^(3)") AndAlso ((_cardTypes And CardType.JCB) <> 0)) Then
            ' Also reached by any number starting with 3 whose Amex or Diners branch was skipped
            ' because that flag is not set. Such a number must then be 16 digits.
            Return (16 = cardNumber.Length)

            ' Check for valid JCB purchasing card, if selected.
        ElseIf (Regex.IsMatch(cardNumber, "^(2131|1800)") AndAlso ((_cardTypes And CardType.JCB) <> 0)) Then
            Return (15 = cardNumber.Length)

            ' Check for a generic card type, if selected.
        ElseIf 0 <> (_cardTypes And CardType.Unknown) Then
            ' Accepts any length, but only when no earlier branch matched. A number that matches a
            ' selected prefix with the wrong length returns False before this.
            Return True
        End If

        ' This is also the result while no flags are set, which is the default until
        ' AcceptedCardTypes is assigned.
        Return False

    End Function

#End Region

#Region " Properties "

    Private _cardTypes As CardType
    Private _validateCardType As Boolean

    Public Property ValidateCardType() As Boolean

        Get
            Return _validateCardType
        End Get

        Set(ByVal Value As Boolean)
            _validateCardType = Value
        End Set

    End Property

    Public Property AcceptedCardTypes() As String

        Get
            Return _cardTypes.ToString
        End Get

        Set(ByVal Value As String)
            ' Enum.Parse accepts comma-separated names such as "Amex, VISA" and combines their
            ' flags. An unknown name throws and leaves the previous flags unchanged.
            _cardTypes = CType(System.Enum.Parse(GetType(CardType), Value), CardType)
        End Set

    End Property

#End Region

End Class


End Namespace
