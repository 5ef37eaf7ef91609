''' <summary>
''' Makes key strings two ways: random keys drawn from a letter pool and a digit pool, and
''' sequential codes stepped forward like an odometer over digits and uppercase letters.
''' GetRandomKeys fills a RandomKeyGenerator with A–Z, 0–9 and a length, then calls Generate, which
''' reads all three, so they must be set first. GetNextNumber works alone on the ASCII bytes of its
''' input.
''' </summary>
Public Class Numbers
    Public Class RandomKeyGenerator

        Private Key_Letters As String
        Private Key_Numbers As String
        Private Key_Chars As Integer

        Private LettersArray As Char()
        Private NumbersArray As Char()

        Protected Friend WriteOnly Property KeyLetters() As String
            Set(ByVal value As String)
                Key_Letters = value
            End Set
        End Property

        Protected Friend WriteOnly Property KeyNumbers() As String
            Set(ByVal value As String)
                Key_Numbers = value
            End Set
        End Property

        Protected Friend WriteOnly Property KeyChars() As Integer
            Set(ByVal value As Integer)
                Key_Chars = value
            End Set
        End Property

        ''' <summary>
        ''' Gives a value in [0, 1) from 24 random bits; 24 bits fit a Single exactly, so the top
        ''' value 16777215/16777216 never rounds up to 1.
        ''' </summary>
        Private Shared Function SecureFraction() As Single
            Dim Bytes(3) As Byte
            Using Rng As System.Security.Cryptography.RandomNumberGenerator = System.Security.Cryptography.RandomNumberGenerator.Create()
                Rng.GetBytes(Bytes)
            End Using
            Return CSng((BitConverter.ToUInt32(Bytes, 0) And &HFFFFFFUI) / 16777216.0)
        End Function

        ''' <summary>
        ''' Each pass draws one fraction and reuses it to choose letter or digit, the pool index and
        ''' the letter's case; a length of zero or less gives an empty string.
        ''' </summary>
        Public Function Generate() As String

            Try
                Dim RandomPosition As Short
                Dim RandomFraction As Single
                Dim LetterLower As String
                Dim KeyValue As New System.Text.StringBuilder
                Dim i As Integer

                'Putting each character into an Array
                LettersArray = Key_Letters.ToCharArray
                NumbersArray = Key_Numbers.ToCharArray

                For i = 1 To Key_Chars
                    RandomFraction = SecureFraction()
                    RandomPosition = -1

                    ' Even picks a letter, odd a digit: with fraction 0.5, CInt(55.5) rounds to
                    ' 56, so a letter is taken.
                    If CInt(RandomFraction * 111) Mod 2 = 0 Then
                        ' The index is the fraction times the upper bound, rounded to nearest:
                        ' with 26 letters, 25 × 0.5 = 12.5 rounds to 12, giving M.
                        While RandomPosition < 0
                            'A random number that is multiplied by the array's upper bound and converted to a 16-bit integer
                            RandomPosition = Convert.ToInt16(LettersArray.GetUpperBound(0) * RandomFraction)
                        End While

                        'displaying upper and lowercase letters
                        LetterLower = CStr(LettersArray(RandomPosition))
                        ' For M, CInt(12 × 0.5 × 99) = 594 is even, so the letter stays as stored;
                        ' a pool that is already uppercase comes out the same either way.
                        If CInt(RandomPosition * RandomFraction * 99) Mod 2 <> 0 Then
                            LetterLower = LettersArray(RandomPosition).ToString
                            LetterLower = LetterLower.ToUpper
                        End If

                        KeyValue.Append(LetterLower)

                    Else
                        ' With fraction 0.3, CInt(33.3) = 33 is odd, so a digit is taken: 9 × 0.3
                        ' = 2.7 rounds to index 3.
                        While RandomPosition < 0
                            'A random number that is multiplied by the array's upper bound and converted to a 16-bit integer
                            RandomPosition = Convert.ToInt16(NumbersArray.GetUpperBound(0) * RandomFraction)
                        End While

                        KeyValue.Append(NumbersArray(RandomPosition))
                    End If
                Next

                Return KeyValue.ToString
            Catch Ex As Exception
                Throw Ex
            End Try
        End Function
    End Class

    ''' <summary>
    ''' Adds one to a code from the right: 9 rolls to 0 and Z to A, carrying left until a character
    ''' does not roll over. An empty or Nothing code gives 1; A9 gives B0 and AZ gives BA.
    ''' </summary>
    Public Shared Function GetNextNumber(ByVal KeyCode As String) As String
        Try
            Dim i As Integer
            Dim Src() As Byte
            Dim Length As Integer
            Dim Inc As Integer
            Dim Inc2 As Integer
            Dim Inc3 As Integer
            Dim Inc4 As Integer
            Dim Chars As Boolean = True
            Dim Letters As Boolean = True

            If KeyCode = String.Empty Then
                Return "1"
            End If

            Src = System.Text.Encoding.ASCII.GetBytes(KeyCode)

            '
            ' Get the source string length
            '
            Length = Src.Length
            ' ### Zs ###
            For i = 0 To Length - 1 - 1 Step Inc + 1
                ' Letters stays true when all characters before the last are Z; then a trailing 9
                ' becomes @, the byte before A, so the increment turns Z9 into ZA and 9 into A.
                If Src(i) <> 90 Then
                    Letters = False
                    Exit For
                End If
            Next
            '
            ' Set the last number to the character before "A"
            '
            If Letters And (Src(Length - 1) = 57) Then Src(Length - 1) = 64
            ' ### 9s ###
            For i = 0 To Length - 1 Step Inc2 + 1
                ' An all-9 code is rebuilt as A, then 0s, then /, the byte before 0, so 99 ends as
                ' A0 and 999 as A00.
                If Src(i) <> 57 Then
                    Chars = False
                    Exit For
                End If
            Next
            '
            ' Edit the src array
            '
            If Chars Then
                Src(Length - 1) = 47
                Src(0) = 65
                For i = 1 To Length - 1 - 1 Step Inc3 + 1
                    Src(i) = 48 ' = "0"
                Next
            End If
            '
            ' Increment Src array
            '
            For i = Length To -1 Step Inc4 - 1
                ' Only the first pass adds one; later passes test the byte that took the carry,
                ' and a carry out of the first byte is dropped, so the result keeps the input's
                ' length.
                If i - Length = 0 Then Src(i - 1) += CByte(1)
                If Src(i - 1) = 58 Then
                    Src(i - 1) = 48 ' ("0")
                    If i - 2 = -1 Then Exit For
                    Src(i - 2) += CByte(1)
                ElseIf Src(i - 1) = 91 Then
                    Src(i - 1) = 65 ' ("A")
                    If i - 2 = -1 Then Exit For
                    Src(i - 2) += CByte(1)
                Else
                    Exit For
                End If
            Next
            '
            ' Return the incremented string
            '
            KeyCode = System.Text.Encoding.ASCII.GetString(Src)
            Return KeyCode
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    Public Shared Function GetRandomKeys(ByVal NumKeysChars As Integer) As String
        Try
            Dim KeyValue As String = String.Empty
            Dim RandomGen As New RandomKeyGenerator

            RandomGen.KeyLetters = "ABCDEFGHIJKLMNOPQRSTUVWXYZ"
            RandomGen.KeyNumbers = "0123456789"
            RandomGen.KeyChars = NumKeysChars
            Return RandomGen.Generate
        Catch Ex As Exception
            Throw Ex
        End Try
    End Function

End Class
