Imports System.Text.RegularExpressions

Namespace Etier
''' <summary>
''' Checks card type by prefix and length against the accepted types; the checksum is the separate
''' shared ValidateCardNumber.
''' </summary>
Public Class CreditCardValidator
    Private _cardTypes As CardType
    Private _validateCardType As Boolean

    Public Property ValidateCardType() As Boolean
        Get
            Return Me._validateCardType
        End Get
        Set(ByVal value As Boolean)
            Me._validateCardType = value
        End Set
    End Property

    ''' <summary>
    ''' Takes a CardType name and does a bitwise OR (|) with the integer
    ''' corresponding to the CardType name (converted using the Enum -> int
    ''' conversion)
    ''' </summary>
    Public Property AcceptedCardTypes() As String
        Get
            Return Me._cardTypes.ToString
        End Get
        Set(ByVal value As String)
            ' Enum.Parse joins comma-separated names such as "VISA, MasterCard" into one value;
            ' names are case-sensitive and an unknown one throws ArgumentException.
            Me._cardTypes = CType([Enum].Parse(GetType(CardType), value, False), CardType)
        End Set
    End Property

    ''' <summary>
    ''' Takes a card number and determines if it's a valid card type
    ''' using regular expressions.
    ''' </summary>
    ''' <param name="cardNumber">The credit card number try matching against.</param>
    ''' <returns></returns>
    Public Function IsValidCardType(ByVal cardNumber As String) As Boolean
        ' The first branch whose prefix matches an accepted type decides, even when its length
        ' check fails; later branches are not tried. A 16-digit number starting 36 returns False
        ' when DinersClub is accepted.
        If Regex.IsMatch(cardNumber, "^(34|37)") AndAlso (Me._cardTypes And CardType.Amex) <> 0 Then
            ' American Express starts with 34 or 37 and is 15 in length
            Return &HF = cardNumber.Length
        ElseIf Regex.IsMatch(cardNumber, "^(51|52|53|54|55)") AndAlso (Me._cardTypes And CardType.MasterCard) <> 0 Then
            ' MasterCard starts with 51-55 and is 16 in length
            Return &H10 = cardNumber.Length
        ElseIf Regex.IsMatch(cardNumber, "^(4)") AndAlso (Me._cardTypes And CardType.VISA) <> 0 Then
            ' Visa cards start with 4 and are either 13 or 16 digits in length
            Return ((13 = cardNumber.Length) OrElse (&H10 = cardNumber.Length))
        ElseIf Regex.IsMatch(cardNumber, "^(300|301|302|303|304|305|36|38)") AndAlso (Me._cardTypes And CardType.DinersClub) <> 0 Then
            ' Diners Club begins with 300-305, 36 or 38, and is 14 in length
            Return &HE = cardNumber.Length
        ElseIf Regex.IsMatch(cardNumber, "^(2014|2149)") AndAlso (Me._cardTypes And CardType.enRoute) <> 0 Then
            ' Enroute begins with 2014 or 2149 and is 15 in length
            Return &HF = cardNumber.Length
        ElseIf Regex.IsMatch(cardNumber, "^(6011)") AndAlso (Me._cardTypes And CardType.Discover) <> 0 Then
            ' Discover begins with 6011 and is 16 in length
            Return &H10 = cardNumber.Length
        ElseIf Regex.IsMatch(cardNumber, "^(3)") AndAlso (Me._cardTypes And CardType.JCB) <> 0 Then
            ' JCB begins with a 3 and is 16 in length
            Return &H10 = cardNumber.Length
        ElseIf Regex.IsMatch(cardNumber, "^(2131|1800)") AndAlso (Me._cardTypes And CardType.JCB) <> 0 Then
            ' JCB begin with 2131 or 1800 and are 15 in length
            Return &HF = cardNumber.Length
        ElseIf (Me._cardTypes And CardType.Unknown) <> 0 Then
            ' Any number no earlier branch claimed passes, whatever its length.
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' The Luhn Formula is used to add a modicum of security in credit card
    ''' numbers.  While credit card numbers are 13-19 digits in length the last
    ''' digit is a checksum used to prevent fraud.  For more information see:
    ''' <a href="http://codeproject.com/KB/aspnet/ValidCreditCard.aspx">http://codeproject.com/KB/aspnet/ValidCreditCard.aspx</a>
    ''' </summary>
    ''' <param name="cardNumber">The credit number to check.</param>
    ''' <returns>If the credit card is valid.</returns>
    Public Shared Function ValidateCardNumber(ByVal cardNumber As String) As Boolean
        Try
            Dim doubleddigits As ArrayList = New ArrayList
            Dim length As Integer = cardNumber.Length
            If length = 0 Then Return False
            ' Starts one left of the check digit and doubles every second digit moving left.
            Dim evennumbers As Integer = (length - 2)
            Do While (evennumbers >= 0)
                doubleddigits.Add(((Integer.Parse(cardNumber.Chars(evennumbers).ToString) * 2)))
                evennumbers = (evennumbers - 2)
            Loop

            Dim doubledoddsum As Integer = 0
            Dim i As Integer
            For i = 0 To (doubleddigits.Count - 1)
                Dim tempValue As Integer = 0
                ' Digit sum of a doubled value: 16 gives 1 + 6 = 7.
                If (CType(doubleddigits(i), Integer) > 9) Then
                    Dim digits As Integer = CType(doubleddigits(i), Integer).ToString.Length
                    Dim j As Integer
                    For j = 0 To (digits - 1)
                        tempValue = (tempValue + Integer.Parse(CType(doubleddigits(i), Integer).ToString.Chars(j).ToString))
                    Next
                Else
                    tempValue = CType(doubleddigits(i), Integer)
                End If
                doubledoddsum = CType((doubledoddsum + tempValue), Integer)
            Next

            Dim singlesum As Integer = 0
            Dim singleStartIndex As Integer = (length - 1)
            ' Adds the undoubled digits, check digit included.
            Do While (singleStartIndex >= 0)
                singlesum = CType((singlesum + Integer.Parse(cardNumber.Chars(singleStartIndex).ToString)), Integer)
                singleStartIndex = (singleStartIndex - 2)
            Loop

            ' Valid when the total is a multiple of 10: "18" gives 2 + 8 = 10. Spaces or dashes
            ' make Integer.Parse throw and return False; an empty string returns False above.
            Return (((singlesum + doubledoddsum) Mod 10) = 0)
        Catch
            Return False
        End Try

    End Function

End Class
End Namespace
