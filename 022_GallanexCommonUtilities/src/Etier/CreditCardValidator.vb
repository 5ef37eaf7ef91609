Imports System
Imports System.Text.RegularExpressions
Imports System.Collections

Namespace Etier
    Public Class CreditCardValidator
        Public Shared Function ValidateCardNumber(cardNumber As String) As Boolean
            Try
                ' Array to contain individual numbers
                Dim checkNumbers As New ArrayList()

                ' Length of card number
                Dim length As Integer = cardNumber.Length
                If length = 0 Then Return False

                ' Get digits in reverse order. Multiply value of every 
                ' second digit by two and add numbers to array.
                For i As Integer = length - 2 To 0 Step -2
                    checkNumbers.Add(Integer.Parse(cardNumber(i).ToString()) * 2)
                Next i

                Dim sum As Integer = 0
                Dim count As Integer
                Dim mult As Integer

                ' For each number in checkNumbers, 
                ' add each digit in each number
                ' and add to sum.
                For i As Integer = 0 To checkNumbers.Count - 1

                    ' This will handle numbers with two digits.
                    mult = 0
                    If CInt(checkNumbers(i)) > 9 Then
                        count = CInt(checkNumbers(i)).ToString().Length
                        For j As Integer = 0 To count - 1
                            mult += Integer.Parse(CInt(checkNumbers(i)).ToString()(j).ToString())
                        Next j
                    Else
                        mult = CInt(checkNumbers(i))
                    End If
                    sum += mult
                Next i

                ' Add digits for digits in odd positions. Thet is why
                ' we started looping the for loop with length - 1 and
                ' incremented by -2.
                Dim sum2 As Integer = 0

                For i As Integer = length - 1 To 0 Step -2
                    sum2 += Integer.Parse(cardNumber(i).ToString())
                Next i

                ' Check to see if we have a number that is divisible by 10.
                ' Return true if the card number is valid.
                Return (((sum + sum2) Mod 10 = 0))
            Catch
                Return False
            End Try

        End Function
        Public Function IsValidCardType(cardNumber As String) As Boolean
            If Regex.IsMatch(cardNumber, "^(34|37)") AndAlso (_cardTypes And CardType.Amex) <> 0 Then
                Return (15 = cardNumber.Length)
            ElseIf Regex.IsMatch(cardNumber, "^(51|52|53|54|55)") AndAlso (_cardTypes And CardType.MasterCard) <> 0 Then
                Return (16 = cardNumber.Length)
            ElseIf Regex.IsMatch(cardNumber, "^(4)") AndAlso (_cardTypes And CardType.VISA) <> 0 Then
                Return (13 = cardNumber.Length) OrElse (16 = cardNumber.Length)
            ElseIf Regex.IsMatch(cardNumber, "^(300|301|302|303|304|305|36|38)") AndAlso (_cardTypes And CardType.DinersClub) <> 0 Then
                Return (14 = cardNumber.Length)
            ElseIf Regex.IsMatch(cardNumber, "^(2014|2149)") AndAlso (_cardTypes And CardType.enRoute) <> 0 Then
                Return (15 = cardNumber.Length)
            ElseIf Regex.IsMatch(cardNumber, "^(6011)") AndAlso (_cardTypes And CardType.Discover) <> 0 Then
                Return (16 = cardNumber.Length)
            ElseIf Regex.IsMatch(cardNumber, "^(3)") AndAlso (_cardTypes And CardType.JCB) <> 0 Then
                Return (16 = cardNumber.Length)
            ElseIf Regex.IsMatch(cardNumber, "^(2131|1800)") AndAlso (_cardTypes And CardType.JCB) <> 0 Then
                Return (15 = cardNumber.Length)
            ElseIf (_cardTypes And CardType.Unknown) <> 0 Then
                Return True
            Else
                Return False
            End If
        End Function
        Public Property ValidateCardType() As Boolean
            Get
                Return _validateCardType
            End Get
            Set(value As Boolean)
                _validateCardType = value
            End Set
        End Property
        Public Property AcceptedCardTypes() As String
            Get
                Return _cardTypes.ToString()
            End Get
            Set(value As String)
                _cardTypes = CType([Enum].Parse(GetType(CardType), value, False), CardType)
            End Set
        End Property
        Private _cardTypes As CardType
        Private _validateCardType As Boolean
    End Class
End Namespace
