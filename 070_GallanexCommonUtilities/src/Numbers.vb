Imports System.Text
Public Class Numbers
    ''' <summary>
    ''' Steps an uppercase A-Z/0-9 code to its next value without changing its length. Empty or
    ''' Nothing returns "1". Examples: "A19" -&gt; "A20", "AZ" -&gt; "BA", "9" -&gt; "A", "Z9" -&gt;
    ''' "ZA", "99" -&gt; "A0", "ZZ" -&gt; "AA". Non-ASCII characters become "?" in the encoding.
    ''' Other characters are just raised by one code, with no carry.
    ''' </summary>
    Public Shared Function GetNextNumber(ByVal KeyCode As String) As String
        Try
            Dim ByteArray() As Byte
            Dim FoundChanged As Boolean = True
            Dim FoundZero As Boolean = True
            Dim Len, i, n As Integer

            If KeyCode = String.Empty Then
                Return "1"
            End If

            'get the byte array from the ASCII string (AZ09)
            ByteArray = Encoding.ASCII.GetBytes(KeyCode)
            Len = ByteArray.Length

            'this first loop checks to see if a 9 needs to move to a Z.  (89 - 0Z) ASCII code
            For i = 0 To (Len - 1) - 1
                If ByteArray(i) <> 90 Then  'Not a Z
                    FoundChanged = False
                    Exit For
                End If
            Next

            ' When every earlier character is Z and the last is 9, the last becomes the code just
            ' below A, so the increment below makes it A rather than carrying.
            If FoundChanged = True And ByteArray((Len - 1)) = 57 Then    '9
                ByteArray((Len - 1)) = 64   'ASCII code for an @ which is 1 down from a "A"
            End If

            'this will check whether every character is a 9
            For n = 0 To Len - 1
                If ByteArray(n) <> 57 Then  'not a 9
                    FoundZero = False
                    Exit For
                End If
            Next

            ' An all-9 code restarts as A followed by zeros ("999" -> "A00"). The last byte is set
            ' one below 0 so the increment below lands on 0.
            If FoundZero = True Then    'all 9's
                ByteArray((Len - 1)) = 47   'ASCII for a '/' which is 1 down from a "0"
                ByteArray(0) = 65
                For i = 1 To (Len - 1) - 1
                    ByteArray(i) = 48
                Next
            End If

            ' Walks right to left. Only the last byte is incremented, and a wrap carries one to
            ' the left. Every branch exits by i = 1, so the index never goes below 0.
            For i = Len To -1 Step -1
                If (i - Len = 0) Then
                    ByteArray(i - 1) += 1
                End If

                If ByteArray(i - 1) = 58 Then
                    ByteArray(i - 1) = 48

                    ' A carry past the leftmost character is dropped, so the code wraps around
                    ' instead of growing.
                    If (i - 2 = -1) Then
                        Exit For
                    Else
                        ByteArray(i - 2) += 1
                    End If
                ElseIf ByteArray(i - 1) = 91 Then
                    ByteArray(i - 1) = 65

                    If (i - 2 = -1) Then
                        Exit For
                    Else
                        ByteArray((i - 2)) += 1
                    End If
                Else
                    Exit For
                End If
            Next

            'convert the array back to a string an send it back
            KeyCode = Encoding.ASCII.GetString(ByteArray)
            Return KeyCode
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ' Create a function that will return a unique string based
    ' upon the parameters that are selected.
    Public Shared Function GetRandomKeys(ByVal NumKeysChars As Integer) As String
        ' DIM all variables and objects as necessary.
        Dim RandomKey As String = String.Empty
        Try
            Dim KeyGen As New RandomKeyGenerator
            KeyGen.KeyLetters = "ABCDEFGHIJKLMNOPQRSTUVWXYZ"
            KeyGen.KeyNumbers = "0123456789"
            KeyGen.KeyChars = NumKeysChars
            Return KeyGen.Generate
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ' Create a custom object that will generate the
    ' random strings.  The combination of letters/numbers
    ' will be minimized by the number of times that this
    ' function is called to generate strings.
    Public Class RandomKeyGenerator

        ' Create variables that will hold the property values
        ' when they are set by the calling application.
        Private Key_Letters As String
        Private Key_Numbers As String
        Private Key_Chars As Integer

        ' Create array objects that will hold the actual values
        ' that will be used when generating the keys.
        Private LettersArray() As Char
        Private NumbersArray() As Char

        ' These values will be set by the calling application
        ' and control what will be used to generate the keys.
        Protected Friend WriteOnly Property KeyLetters() As String
            Set(ByVal Value As String)
                Key_Letters = Value
            End Set
        End Property

        Protected Friend WriteOnly Property KeyNumbers() As String
            Set(ByVal Value As String)
                Key_Numbers = Value
            End Set
        End Property

        Protected Friend WriteOnly Property KeyChars() As Integer
            Set(ByVal Value As Integer)
                Key_Chars = Value
            End Set
        End Property


        Private Shared Function SecureFraction() As Single
            Dim Bytes(3) As Byte
            Using Rng As System.Security.Cryptography.RandomNumberGenerator = System.Security.Cryptography.RandomNumberGenerator.Create()
                Rng.GetBytes(Bytes)
            End Using
            Return CSng((BitConverter.ToUInt32(Bytes, 0) And &HFFFFFFUI) / 16777216.0)
        End Function

        ' This function is responsible for generating the
        ' random keys based on the KeyChars value.
        Public Function Generate() As String
            Try
                ' Create the string that will be returned.
                Dim MasterString As New StringBuilder

                ' First, fill the array objects with the values
                ' that will be used to generate the string.
                LettersArray = Key_Letters.ToCharArray
                NumbersArray = Key_Numbers.ToCharArray

                ' For each character requested, generate a single
                ' random number within the range of the arrays
                ' above and use it to build the string.
                For i As Integer = 1 To Key_Chars
                    ' Create some local variables that will hold the
                    ' data that is needed to generate this character.
                    Dim RandNum As Short
                    Dim LetChar As String
                    Dim RandDouble As Single

                    RandDouble = SecureFraction()
                    RandNum = -1

                    ' Now decide whether to use a number or a character for the
                    ' current position in the string.  If a letter is selected,
                    ' it will be UPPER or lower case, completely randomly as well.
                    If CInt(RandDouble * 111) Mod 2 = 0 Then
                        ' Use a Letter for this set of characters..
                        Do While RandNum < 0
                            ' RandDouble is in [0, 1), so the rounded index falls in 0..UpperBound
                            ' and is never negative. The loop therefore runs once. Example: 25 *
                            ' 0.5 = 12.5, which rounds to 12.
                            RandNum = Convert.ToInt16(LettersArray.GetUpperBound(0) * RandDouble)
                        Loop
                        ' Retrieve the Character from the array and randomly
                        ' convert the Letter to be UPPER or lower case.
                        LetChar = LettersArray(RandNum)
                        ' This branch only ever uppercases, so case follows the supplied letters.
                        If CInt(RandNum * RandDouble * 99) Mod 2 <> 0 Then
                            LetChar = LettersArray(RandNum).ToString
                            LetChar = LetChar.ToUpper
                        End If
                        ' After all the determinations and conversions, append
                        ' the newly generated character to the string being returned.
                        MasterString.Append(LetChar)
                    Else
                        ' Use a Number for this set of numbers.
                        Do While RandNum < 0
                            RandNum = Convert.ToInt16(NumbersArray.GetUpperBound(0) * RandDouble)
                        Loop
                        ' Append the number to the return string.
                        MasterString.Append(NumbersArray(RandNum))
                    End If
                Next
                Return MasterString.ToString
            Catch ex As Exception
                Throw ex
            End Try
        End Function

    End Class ' End Of RandomKeyGenerator Class

End Class
