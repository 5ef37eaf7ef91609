' Spells a numeric amount in English words and produces key strings. GetNumberWords splits the
' amount's text at the decimal point. It turns the first two fraction digits into cents through
' ConvertTens and walks the whole part in three-digit groups from the right through
' ConvertHundreds, which builds on ConvertTens and ConvertDigit. GetNextNumber advances a
' letter-and-digit code by one with carry. GetRandomKeys sets up the nested RandomKeyGenerator,
' which draws each character from a cryptographic random source.
Imports System.Text

Public Class Numbers

    Public Shared Function GetNumberWords(ByVal MyNumber As Double) As String
        ' With numeric cents and the words Dollars and Cents, 12.5 gives "Twelve Dollars 50/100".
        Return GetNumberWords(MyNumber, True, "Dollars", "Cents")
    End Function

    Public Shared Function GetNumberWords(ByVal MyNumber As Double, NumericCents As Boolean) As String
        Return GetNumberWords(MyNumber, NumericCents, "Dollars", "Cents")
    End Function

    Public Shared Function GetNumberWords(ByVal MyNumber As Double, NumericCents As Boolean, txtDollar As String, txtCents As String) As String

        Dim Temp As String

        Dim Dollars As String = ""
        Dim Cents As String = ""
        Dim CentsNumeric As String = "00"

        Dim DecimalPlace As Integer

        Dim Count As Integer = 0

        ' Place is indexed by the group counter. Index 1 is never set and joins as an empty string
        ' for the lowest group; indexes 2 to 5 name thousands through trillions.
        Dim Place(9) As String
        Place(2) = " Thousand "
        Place(3) = " Million "
        Place(4) = " Billion "
        Place(5) = " Trillion "


        ' String representation of amount
        Dim MyString As String = Trim(Str(MyNumber))

        ' Position of decimal place 0 if none

        DecimalPlace = InStr(MyString, ".")


        ' Convert cents
        If DecimalPlace > 0 Then
            ' Convert cents
            Temp = Left(Mid(MyString, DecimalPlace + 1) & "00", 2)
            ' Only two fraction digits are kept, padded on the right. For 1.5 Temp is "50"
            ' (Fifty), for 1.05 it is "05", which ConvertTens reads as "Five", and for 1.059 it is
            ' still "05".
            Cents = ConvertTens(Temp)
            CentsNumeric = Temp

            ' Strip off cents from remainder to convert
            MyString = Trim(Left(MyString, DecimalPlace - 1))

        End If
        Count = 1
        Do While MyString <> ""
            ' Right(MyString, 3) takes the lowest unconverted group. For "1234" the first pass
            ' converts "234" with no place word, and the second converts "1" with Place(2), giving
            ' "One Thousand Two Hundred Thirty Four".
            Temp = ConvertHundreds(Right(MyString, 3))

            ' An all-zero group returns Nothing from ConvertHundreds, which compares equal to ""
            ' here. That group and its place word are left out, so 1000000 reads as One Million.
            If Temp <> "" Then Dollars = Temp & Place(Count) & Dollars

            If Len(MyString) > 3 Then
                MyString = Left(MyString, Len(MyString) - 3)
            Else
                MyString = ""
            End If
            Count = Count + 1
        Loop

        If (Dollars <> "") Then
            If Dollars = "One" Then
                Dollars = "One " & txtDollar
            Else
                Dollars = Dollars & " " & txtDollar
            End If
        Else
            ' A whole part with no words, such as zero, gives a phrase such as "No Dollars".
            Dollars = "No " & txtDollar
        End If

        If (Cents <> "") Then
            If Cents = "One" Then
                Cents = " And One " & txtCents
            Else
                Cents = " And " & Cents & " " & txtCents
            End If
        Else
            Cents = " And No " & txtCents
        End If

        ' NumericCents chooses between the digits over 100 and the spelled-out Cents phrase.
        ' CentsNumeric stays "00" when the text has no decimal point.
        If NumericCents Then

            Return Dollars & " " & CentsNumeric & "/100"
        Else
            Return Dollars & Cents
        End If



    End Function

    ''' <summary>
    ''' Left-pads the digits to three and spells the hundreds digit, then the last two digits. "205"
    ''' gives "Two Hundred Five" and "017" gives "Seventeen". It returns Nothing when Val reads
    ''' zero.
    ''' </summary>
    Public Shared Function ConvertHundreds(ByVal MyNumber As String) As String
        Dim tempNumber As String = ""
        ' Exit if there is nothing to convert
        If Val(MyNumber) = 0 Then Return Nothing

        ' Append leading zeros to number
        MyNumber = Right("000" & MyNumber, 3)

        ' Do we have a hundreds place digit to convert?
        If Left(MyNumber, 1) <> "0" Then
            tempNumber = ConvertDigit(Left(MyNumber, 1)) & " Hundred "
        End If

        ' Do we have a tens place digit to convert?
        If Mid(MyNumber, 2, 1) <> "0" Then
            ' Mid from position 2 passes both remaining digits, so ConvertTens can handle the
            ' teens as well as tens plus ones.
            tempNumber = tempNumber & ConvertTens(Mid(MyNumber, 2))
        Else
            ' If not, then convert the ones place digit
            tempNumber = tempNumber & ConvertDigit(Mid(MyNumber, 3))
        End If
        ' Trim drops the trailing space that " Hundred " leaves when nothing follows it, so 200
        ' gives "Two Hundred".
        Return Trim(tempNumber)
    End Function

    ''' <summary>
    ''' Expects two digit characters. A leading 1 picks a teen word from the whole value. Otherwise
    ''' the first digit gives the tens word (none for 0) and the last digit is appended: "40" gives
    ''' "Forty " with a trailing space, and "07" gives "Seven".
    ''' </summary>
    Public Shared Function ConvertTens(ByVal MyTens As String) As String
        Dim Result As String = ""

        ' Is value between 10 and 19'?
        If Val(Left(MyTens, 1)) = 1 Then
            Select Case Val(MyTens)
                Case 10
                    Result = "Ten"
                Case 11
                    Result = "Eleven"
                Case 12
                    Result = "Twelve"
                Case 13
                    Result = "Thirteen"
                Case 14
                    Result = "Fourteen"
                Case 15
                    Result = "Fifteen"
                Case 16
                    Result = "Sixteen"
                Case 17
                    Result = "Seventeen"
                Case 18
                    Result = "Eighteen"
                Case 19
                    Result = "Nineteen"
            End Select
        Else
            ' .. otherwise it's between 20 and 99.
            Select Case Val(Left(MyTens, 1))
                Case 2
                    Result = "Twenty "
                Case 3
                    Result = "Thirty "
                Case 4
                    Result = "Forty "
                Case 5
                    Result = "Fifty "
                Case 6
                    Result = "Sixty "
                Case 7
                    Result = "Seventy "
                Case 8
                    Result = "Eighty "
                Case 9
                    Result = "Ninety "
            End Select

            ' Convert ones place digit
            Result = Result & ConvertDigit(Right(MyTens, 1))
        End If
        Return Result
    End Function

    Public Shared Function ConvertDigit(ByVal MyDigit As String) As String
        ' Val reads "0", an empty string or a non-numeric character as zero, so all of them fall
        ' to Case Else. The resulting empty string can be appended by callers without checks.
        Select Case Val(MyDigit)
            Case 1
                Return "One"
            Case 2
                Return "Two"
            Case 3
                Return "Three"
            Case 4
                Return "Four"
            Case 5
                Return "Five"
            Case 6
                Return "Six"
            Case 7
                Return "Seven"
            Case 8
                Return "Eight"
            Case 9
                Return "Nine"
            Case Else
                Return ""
        End Select
    End Function

    ''' <summary>
    ''' Returns the code after KeyCode, where digit positions wrap from 9 to 0 and letter positions
    ''' from Z to A, each carrying one to its left. An empty code starts at "1", and "A9" gives "B0"
    ''' by carry.
    ''' </summary>
    Public Shared Function GetNextNumber(KeyCode As String) As String

        Try
            If (KeyCode = String.Empty) Then
                Return "1"
            End If
            ' Encode the string into a byte array.
            Dim asciiBytes As [Byte]() = System.Text.Encoding.ASCII.GetBytes(KeyCode)

            Dim byt As Integer

            Dim nLen As Int32 = asciiBytes.GetLength(0)

            Dim zFlag As Boolean = True
            Dim nFlag As Boolean = True

            For byt = 0 To nLen - 1 - 1
                If asciiBytes(byt) <> 90 Then
                    zFlag = False
                    Exit For
                End If
            Next

            ' When every character except the last is Z (90) and the last is 9 (57), the last
            ' becomes 64, one below A. The increment below then turns "Z9" into "ZA" instead of
            ' carrying.
            If zFlag Then
                If asciiBytes(nLen - 1) = 57 Then
                    asciiBytes(nLen - 1) = 64
                End If
            End If
            For byt = 0 To nLen - 1
                If asciiBytes(byt) <> 57 Then
                    nFlag = False
                    Exit For
                End If
            Next

            ' An all-9 code is rewritten as A, then zeros, then 47 (one below 0) in the last
            ' place. After the increment, "99" becomes "A0" and "999" becomes "A00".
            If nFlag = True Then
                asciiBytes(nLen - 1) = 47
                asciiBytes(0) = 65
                For byt = 1 To nLen - 1 - 1
                    asciiBytes(byt) = 48
                Next
            End If

            ' Only the first pass, where byt equals nLen, adds the one; later passes only settle
            ' carries. 58 is one past 9 and wraps to 0, and 91 is one past Z and wraps to A. The
            ' loop leaves when a position needs no carry or the leftmost position wraps, so "ZZ"
            ' returns "AA".
            For byt = nLen To -1 Step -1
                If byt - nLen = 0 Then
                    asciiBytes(byt - 1) += 1
                End If

                If asciiBytes(byt - 1) = 58 Then
                    asciiBytes(byt - 1) = 48
                    If byt - 2 = -1 Then
                        Exit For
                    Else
                        asciiBytes(byt - 2) += 1
                    End If
                ElseIf asciiBytes(byt - 1) = 91 Then
                    asciiBytes(byt - 1) = 65
                    If byt - 2 = -1 Then
                        Exit For
                    Else
                        asciiBytes(byt - 2) += 1
                    End If
                Else
                    Exit For
                End If

            Next
            KeyCode = System.Text.Encoding.ASCII.GetString(asciiBytes)

            Return KeyCode
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Builds a key of NumKeysChars characters from uppercase A-Z and 0-9. A count of zero or less
    ''' gives an empty string, because Generate's loop then does not run.
    ''' </summary>
    Public Shared Function GetRandomKeys(NumKeysChars As Integer) As String
        Try
            Dim ReturnValue As String = String.Empty
            Dim keyObjLetters As RandomKeyGenerator = New RandomKeyGenerator
            keyObjLetters.KeyLetters = "ABCDEFGHIJKLMNOPQRSTUVWXYZ"
            keyObjLetters.KeyNumbers = "0123456789"
            keyObjLetters.KeyChars = NumKeysChars
            Return keyObjLetters.Generate()
        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ' Declare RandomKeyGenerator class
    Public Class RandomKeyGenerator
        ' Declare fields
        Private Key_Letters As String
        Private Key_Numbers As String
        Private Key_Chars As Integer
        ''' <summary>
        ''' Filled from Key_Letters and Key_Numbers on each Generate call. Both must be set through
        ''' KeyLetters and KeyNumbers first, since ToCharArray on Nothing throws.
        ''' </summary>
        Private LettersArray As Char()
        Private NumbersArray As Char()

        ' Declare properties
        Protected Friend WriteOnly Property KeyLetters() As String
            Set(ByVal Letters As String)
                Key_Letters = Letters
            End Set
        End Property

        Protected Friend WriteOnly Property KeyNumbers() As String
            Set(ByVal Numbers As String)
                Key_Numbers = Numbers
            End Set
        End Property

        Protected Friend WriteOnly Property KeyChars() As Integer
            Set(ByVal Chars As Integer)
                Key_Chars = Chars
            End Set
        End Property

        ' Returns a random value in the range [0, 1)
        Private Shared Function NextRandomSingle() As Single
            ' Four random bytes form a UInt32. Shifting right by 8 keeps 24 bits, and dividing by
            ' 16777216 (2^24) scales them below 1. Every result fits exactly in a Single's 24-bit
            ' significand.
            Dim buffer(3) As Byte
            Using rng As New System.Security.Cryptography.RNGCryptoServiceProvider()
                rng.GetBytes(buffer)
            End Using
            Return CSng((BitConverter.ToUInt32(buffer, 0) >> 8) / 16777216.0R)
        End Function

        ' Declare methods
        Public Function Generate() As String
            ' Each character uses one draw. An even CInt(keyBase * 111) picks a letter and an odd
            ' one a digit, and the same draw times the array's upper bound, rounded, gives the
            ' index. A draw of 0.2 gives 22, even, and index 5, "F"; a draw of 0.3 gives 33, odd,
            ' and index 3, "3".
            Try
                Dim keyBuilder As StringBuilder = New StringBuilder
                Dim buildBase As Integer
                Dim keyBase As Single
                Dim keyValue As Int16
                Dim chooseLetter As String

                ' Convert strings to character arrays
                LettersArray = Key_Letters.ToCharArray
                NumbersArray = Key_Numbers.ToCharArray

                ' Build the key
                For buildBase = 1 To Key_Chars
                    ' Generate random keys
                    keyBase = NextRandomSingle()
                    keyValue = -1
                    ' Randomly select array source (IsOdd)
                    If CInt(keyBase * 111) Mod 2 = 0 Then
                        ' keyBase is never negative, so this loop runs once. Because keyBase is
                        ' below 1, the rounded index stays between 0 and the upper bound.
                        Do While keyValue < 0
                            keyValue = Convert.ToInt16(LettersArray.GetUpperBound(0) * keyBase)
                        Loop
                        ' Randomly select character casing
                        chooseLetter = LettersArray(keyValue)
                        ' This branch can only apply ToUpper, so letters keep the case they were
                        ' given. With the A-Z set from GetRandomKeys, every letter comes out
                        ' uppercase.
                        If CInt(keyValue * keyBase * 99) Mod 2 <> 0 Then
                            chooseLetter = LettersArray(keyValue).ToString
                            chooseLetter = chooseLetter.ToUpper
                        End If
                        ' Random key characters are obtained from the LettersArray
                        keyBuilder.Append(chooseLetter)
                    Else
                        ' Random key characters are obtained from the NumbersArray
                        Do While keyValue < 0
                            keyValue = Convert.ToInt16(NumbersArray.GetUpperBound(0) * keyBase)
                        Loop
                        keyBuilder.Append(NumbersArray(keyValue))
                    End If
                Next buildBase

                Generate = keyBuilder.ToString
            Catch ex As Exception
                Throw ex
            End Try
        End Function
    End Class

End Class
