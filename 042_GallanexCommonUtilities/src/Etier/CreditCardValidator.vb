Imports System.Text.RegularExpressions
Imports System.Collections


Namespace Etier
''' <summary>
''' The Class exposes two methods:
'''    1)	A public Function ValidateCardNumber() which validates the card supplied
'''    2)	A public Function IsValidCardType() which validates the card type using Regular expressions.
''' </summary>
Public Class CreditCardValidator
    ''' <summary>
    ''' Flag set of accepted types, filled only through AcceptedCardTypes. Until that is set it
    ''' holds the enum's default value.
    ''' </summary>
    Private _cardTypes As CardType

    ''' <summary>
    ''' First confirm you have the right type of card.  For example, 
    ''' MasterCard cards all begin with the same two digits and All Visa cards begin with the number 4. 
    ''' Additionally, the valid number contains a specific number of digits, again dependent on the type of card. 
    ''' Well use a Regular expression to test for these characteristics
    ''' </summary>
    ''' <param name="cardNumber"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function IsValidCardType(ByVal cardNumber As String) As Boolean
        ' Branches are tried in order. The first prefix whose type is accepted decides the result
        ' from the length alone. Digits are not verified, and separators count toward the length.
        ' A Nothing number throws ArgumentNullException from Regex. The bare "3" JCB branch
        ' catches any 3-prefixed number left by earlier branches, so a 34 number is judged as JCB
        ' at 16 digits when Amex is not accepted.
        If (Regex.IsMatch(cardNumber, "^(34|37)")) AndAlso (_cardTypes And CardType.Amex) <> 0 Then
            ' American Express cards start with 34 or 37, and have a total of 15 digits
            Return 15 = cardNumber.Length
        ElseIf (Regex.IsMatch(cardNumber, "^(51|52|53|54|55)")) AndAlso (_cardTypes And CardType.MasterCard) <> 0 Then
            ' MasterCard cards start with 51 - 55 and have a total of 16 digits
            Return 16 = cardNumber.Length
        ElseIf (Regex.IsMatch(cardNumber, "^(4)")) AndAlso (_cardTypes And CardType.VISA) <> 0 Then
            ' Visa cards start with the number 4 and have 13 or 16 digits
            Return (13 = cardNumber.Length) OrElse (16 = cardNumber.Length)
        ElseIf (Regex.IsMatch(cardNumber, "^(300|301|302|303|304|305|36|38)")) AndAlso (_cardTypes And CardType.DinersClub) <> 0 Then
            ' Diners Club has 14 digits (Carte Blanche uses the same blocks of numbers and are 14 digits)
            Return 14 = cardNumber.Length
        ElseIf (Regex.IsMatch(cardNumber, "^(2014|2149)")) AndAlso (_cardTypes And CardType.enRoute) <> 0 Then
            ' enRoute has 15 digits
            Return 15 = cardNumber.Length
        ElseIf (Regex.IsMatch(cardNumber, "^(6011)")) AndAlso (_cardTypes And CardType.Discover) <> 0 Then
            ' Discover cards start with the number 6011 and have 16 digits
            Return 16 = cardNumber.Length
        ElseIf (Regex.IsMatch(cardNumber, "^(3)")) AndAlso (_cardTypes And CardType.JCB) <> 0 Then
            ' JCB has 16 digits
            Return 16 = cardNumber.Length
        ElseIf (Regex.IsMatch(cardNumber, "^(2131|1800)")) AndAlso (_cardTypes And CardType.JCB) <> 0 Then
            ' JCB (the first 1800 and 2131 are JCB cards) has 15 digits
            Return 15 = cardNumber.Length
        ElseIf (_cardTypes And CardType.Unknown) <> 0 Then
            ' This should never happen!!! Unrecognized card type
            Return True
        Else
            ' No prefix matched an accepted type, and Unknown is not accepted.
            Return False
        End If

    End Function

    '''<summary>
    ''' The card number is verified with the Luhn algorithm. 
    '''You take each number of the card, starting from the second-to-last and going left, multiply each number by two, and add the sum of the digits together. 
    ''' then, you take the digits (not multiplied by two) you skipped in the first step, 
    ''' add them all together and if the card is valid, the sum of the two should be divisible by 10
    ''' </summary>
    ''' <param name="cardNumber"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function ValidateCardNumber(ByVal cardNumber As String) As Boolean
        ' Any non-digit character or a Nothing input raises inside the Try and returns False. An
        ' empty string returns False too.
        Try
            Dim total As Integer
            Dim checksm As Integer
            Dim arrayList As ArrayList = New ArrayList()

            Dim length As Integer = cardNumber.Length
            If length = 0 Then Return False
            ' Doubles every second digit, starting with the second-to-last and moving left. The
            ' check digit itself is never doubled.
            For i As Integer = length - 2 To 0 Step -2
                arrayList.Add(Integer.Parse(cardNumber(i).ToString) * 2)
            Next

            Dim num As Integer = 0
            For i As Integer = 0 To arrayList.Count - 1
                Dim num2 As Integer = 0
                ' A doubled digit is at most 18, so its digit sum is 1 plus the units digit, e.g.
                ' 16 becomes 7.
                If CInt(arrayList(i)) > 9 Then
                    Dim len As Integer = CInt(arrayList(i)).ToString.Length
                    For j As Integer = 0 To len - 1
                        num2 += Integer.Parse(CInt(arrayList(i)).ToString.Chars(j).ToString)
                    Next
                Else
                    num2 = CInt(arrayList(i))
                End If
                num += num2
            Next

            checksm = 0
            ' Sums the undoubled digits, starting with the check digit. Example: 79927398713 gives
            ' 28 from the doubled digits plus 42 plain, a total of 70, so it is valid.
            For i As Integer = length - 1 To 0 Step -2
                checksm += Integer.Parse(cardNumber(i).ToString)
            Next

            total = checksm + num
            Return total Mod 10 = 0
        Catch
            Return False
        End Try
    End Function
    '''<value>Pass the CardType enumeration to the property _CardTypes
    ''' make sure to define the enumeration so it allows muliples using bitwise operations
    ''' </value>
    '''<value>If True, the card type will be validated to ensure that the type is an accepted type (i.e., Amex, VISA, MC, ...)</value>
    Public Property ValidateCardType() As Boolean
        Get
            Return _validateCardType
        End Get
        Set(ByVal value As Boolean)
            _validateCardType = value
        End Set
    End Property

    Public Property AcceptedCardTypes() As String
        Get
            Return _cardTypes.ToString
        End Get
        Set(ByVal Value As String)
            ' The parse is case-sensitive. A comma-separated list such as "Amex, VISA" combines
            ' the flags, and an unknown name throws ArgumentException.
            _cardTypes = CType([Enum].Parse(GetType(CardType), Value, False), CardType)
        End Set
    End Property
    Private _validateCardType As Boolean
End Class

End Namespace
