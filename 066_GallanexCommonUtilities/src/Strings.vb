Public Class Strings

    ''' <summary>
    ''' StrConv capitalizes the first letter of each word and lowercases the rest: "NEW york" gives
    ''' "New York".
    ''' </summary>
    Public Shared Function ProperCase(ByVal sString As String) As String
        Return StrConv(sString, VbStrConv.ProperCase)
    End Function


    Shared Function SplitDelimitedLine(ByVal CurrentLine As String, ByVal Delimiter As String, ByVal Qualifier As String) As Collection
        'used to strip out delimited line... needs delimiter char and qualifier char
        Dim i As Integer
        Dim Section As New Collection
        Dim QualifierFound As Boolean = True
        Dim SectionCount As Integer = 0
        Dim cCharacter As Char
        Dim sCurrentSection As String = ""
        For i = 1 To Len(CurrentLine)
            cCharacter = Mid(CurrentLine, i, 1)
            Select Case cCharacter
                ' A qualifier character is never copied into the section. Each one flips
                ' QualifierFound, which is False only while inside a qualified run.
                Case Qualifier
                    If QualifierFound Then
                        QualifierFound = False
                    Else
                        QualifierFound = True
                    End If
                ' A delimiter ends a section only outside qualifiers. For `a,"b,c",d` with "," and
                ' `"` the sections are a, b,c and d.
                Case Delimiter
                    If QualifierFound Then
                        Section.Add(New MySection(sCurrentSection))
                        sCurrentSection = ""
                        SectionCount = SectionCount + 1
                    Else
                        sCurrentSection = sCurrentSection & cCharacter
                    End If
                Case Else
                    sCurrentSection = sCurrentSection & cCharacter
            End Select
        Next
        ' A line that ends inside an unmatched qualifier drops its last section. An empty line
        ' yields one empty section.
        If QualifierFound Then
            Section.Add(New MySection(sCurrentSection))
        End If
        Return Section
    End Function

    ''' <summary>
    ''' strText is ByRef and Mid$ writes into it, so the caller's variable is changed as well as
    ''' returned. The length never changes, because each unwanted character becomes one space.
    ''' </summary>
    Shared Function ReplaceCharacters(ByRef strText As String, ByRef strUnwanted As String) As String
        'This function will search through strText (Text to search)
        'looking for any characters in strUnwanted.
        'Any bad characters will be replaced with a blank space
        Dim strCharacter As String
        Dim intLength As Integer
        Dim i As Integer
        intLength = Len(strText)
        For i = 1 To intLength
            strCharacter = Mid$(strText, i, 1)
            'check if character is bad
            If InStr(strUnwanted, strCharacter) Then
                'its bad replace with blank space
                Mid$(strText, i, 1) = " "
            End If
        Next i
        ReplaceCharacters = strText
    End Function

    ''' <summary>
    ''' Spaces, dashes and parentheses are removed before the digits are counted, so "(123)
    ''' 456-7890" and "1234567890" both come out as "(123) 456-7890". Any other digit count returns
    ''' the input unchanged.
    ''' </summary>
    Shared Function FormatPhoneNumbers(ByVal dog As String) As String

        If dog = String.Empty Then
            Return ""
        End If

        Dim ReturnString As String
        Dim Goat As String
        Dim i As Integer = 0
        If dog = "" Then
            dog = "0"
        End If
        Dim ExtensionPos As Integer

        Dim Test As String = "   "

        Goat = dog.Replace("(", "")
        Goat = Goat.Replace(")", "")
        Goat = Goat.Replace("-", "")
        Goat = Goat.Replace(" ", "")

        Dim Goatlength As Integer = Goat.Length
        If Goatlength = 0 Then Return dog
        Dim lastpos As Integer
        Dim curchar As String

        ' This scans Goat up to the first non-digit. When one is found, i jumps to Goatlength to
        ' end the loop. lastpos is then that character's index, which equals the number of digits
        ' before it.
        Do
            curchar = Goat.Substring(i, 1)
            lastpos = i
            i += 1
            If Not curchar Like "[0-9]" Then
                i = Goatlength
            End If
        Loop Until i = Goatlength

        ' curchar holds the last character examined, so this branch is taken only when every
        ' character of Goat is a digit.
        If curchar Like "[0-9]" Then
            If Goatlength = 7 Then
                ' Exactly seven digits get a blank three-space area code, e.g. "5551234" gives "(
                ' ) 555-1234".
                ReturnString = "(" & Test & ") " & Goat.Substring(0, 3) & "-" & Goat.Substring(3, 4)
            ElseIf Goatlength = 10 Then
                ReturnString = "(" & Goat.Substring(0, 3) & ") " & Goat.Substring(3, 3) & "-" & Goat.Substring(6, 4)
            Else
                ReturnString = dog
            End If
        Else
            ' Seven or ten digits followed by other text keep that text as a suffix. The
            ' seven-digit form gets a fixed 614 area code.
            If lastpos = 7 Then
                ' ExtensionPos points just past the first place the last four digits occur in the
                ' original text. Everything after that point is appended unchanged.
                ExtensionPos = dog.IndexOf(Goat.Substring(3, 4)) + 4
                ReturnString = "(614) " & Goat.Substring(0, 3) & "-" & Goat.Substring(3, 4) & dog.Substring(ExtensionPos, dog.Length - ExtensionPos)
            ElseIf lastpos = 10 Then
                ExtensionPos = dog.IndexOf(Goat.Substring(6, 4)) + 4
                ReturnString = "(" & Goat.Substring(0, 3) & ") " & Goat.Substring(3, 3) & "-" & Goat.Substring(6, 4) & dog.Substring(ExtensionPos, dog.Length - ExtensionPos)
            Else
                ReturnString = dog
            End If
        End If

        Return ReturnString
    End Function

    Public Shared Function SingularToPlural(ByVal singular As String) As String
        Dim str1 As String = singular.ToLower
        Dim plural As String
        ' Special cases are matched in lowercase and written in title case. Case is restored from
        ' the input at the end.
        Select Case str1
            Case "foot" : plural = "Feet"
            Case "child" : plural = "Children"
            Case "man" : plural = "Men"
            Case "person" : plural = "Personnel"
            Case "mouse" : plural = "Mice"
            Case "nucleus" : plural = "Nuclei"
            Case "deer" : plural = "Deer"
            Case "syllabus" : plural = "Syllabi"
            Case "focus" : plural = "Foci"
            Case "fungus" : plural = "Fungi"
            Case "thesis" : plural = "Theses"
            Case "index" : plural = "Indices"
            Case "appendix" : plural = "Appendices"
            Case "criterion" : plural = "Criteria"
            Case "memo" : plural = "Memos"
            Case "cello" : plural = "Cellos"
            Case "xxxxxxxxxxxxxx" : plural = "xxxxxxxxxxxxxxxx"
            Case "woman" : plural = "Women"
            Case "criterion" : plural = "Criteria"
            Case Else

                ' A consonant plus y becomes ies, as in "city" to "cities". A vowel plus y, as in
                ' "day", falls to the plain s rule.
                If str1.EndsWith("y") AndAlso ("aeiou").IndexOf(str1.Substring(str1.Length - 2, 1)) < 0 Then
                    plural = singular.Substring(0, singular.Length - 1) + "ies"
                ElseIf str1.EndsWith("s") Or str1.EndsWith("x") Or str1.EndsWith("x") Or str1.EndsWith("sh") Or str1.EndsWith("ch") Then
                    plural = singular + "es"
                ElseIf str1.EndsWith("s") Then
                    plural = singular.Substring(0, singular.Length - 1) + "es"
                Else
                    plural = singular + "s"
                End If
        End Select

        ' Input in all lowercase returns lowercase, and input in all caps returns caps. Anything
        ' else returns the table's title case or the rule's result built on the original text. For
        ' example, "CHILD" gives "CHILDREN".
        If singular = str1 Then
            Return plural.ToLower
        ElseIf singular = singular.ToUpper Then
            Return plural.ToUpper
        Else
            Return plural
        End If

    End Function

    ''' <summary>
    ''' Irregular words come back capitalized. The case rules below then make an all-lowercase input
    ''' lowercase and an all-uppercase input uppercase.
    ''' </summary>
    Public Shared Function PluralToSingular(ByVal plural As String) As String
        Dim word As String = plural.ToLower()
        Dim singular As String

        ' Handle irregular plurals
        Select Case word
            Case "feet"
                singular = "Foot"
            Case "geese"
                singular = "Goose"
            Case "men"
                singular = "Man"
            Case "women"
                singular = "Woman"
            Case "criteria"
                singular = "Criterion"
            Case Else
                ' A consonant before "ies" turns it into "y", so "Companies" gives "Company". Any
                ' other word just loses its last character.
                If word.EndsWith("ies") AndAlso "aeiou".IndexOf(word.Substring(word.Length - 4, 1)) < 0 Then
                    singular = plural.Substring(0, plural.Length - 3) & "y"
                Else
                    singular = plural.Substring(0, plural.Length - 1)
                End If
        End Select

        ' HANDLES case for original string
        If plural = word Then
            Return singular.ToLower()
        ElseIf plural = plural.ToUpper() Then
            Return singular.ToUpper()
        End If
        Return singular
    End Function

    ''' <summary>
    ''' This function takes a delta time span and translates it into the proper
    ''' string format (hours, minuites, seconds) according to the form string passed
    ''' into the procedure
    ''' The format string is case sensitive and must follow a template to work.
    ''' Here are how the different letters must be represented to get the wanted time part and will
    ''' define what information to display
    ''' </summary>
    ''' 
    ''' <param name="cTimeSpan">The timespan to be formatted</param>
    ''' <param name="sFormatString">the template used to format the string
    ''' H represents hours
    ''' HH represents hours
    ''' M represents minuites
    ''' MM represents minuites
    ''' S represnts seconds
    ''' SS represents seconds
    ''' D represets Days
    ''' DD represents Days
    ''' </param>
    ''' 
    ''' <returns>A string fomated according to the fields passed in ie HH:MM </returns>
    Public Shared Function TimeSpanToString(ByVal cTimeSpan As TimeSpan, ByVal sFormatString As String) As String
        Try
            TimeSpanToString = String.Empty
            ' The match is exact and case-sensitive. Any format not listed falls through to the
            ' hours and minutes text of Case Else.
            Select Case sFormatString
                Case "S"
                    ' "n0" rounds to a whole number and adds the current culture's group
                    ' separators, e.g. "3,600 secs".
                    TimeSpanToString = cTimeSpan.TotalSeconds.ToString("n0") & " secs"
                Case "s"
                    TimeSpanToString = cTimeSpan.TotalSeconds.ToString("n0")
                Case "M"
                    TimeSpanToString = cTimeSpan.TotalMinutes.ToString("n0") & " mins"
                Case "m"
                    TimeSpanToString = cTimeSpan.TotalMinutes.ToString("n0")
                Case "H"
                    TimeSpanToString = Math.Round(cTimeSpan.TotalHours, 2).ToString() & " hrs"
                Case "h"
                    TimeSpanToString = Math.Round(cTimeSpan.TotalHours, 2).ToString()
                Case "D"
                    TimeSpanToString = Math.Round(cTimeSpan.TotalDays, 2).ToString() & " days"
                Case "d"
                    TimeSpanToString = Math.Round(cTimeSpan.TotalDays, 2).ToString()
                ' Hours come from TotalHours, so whole days are folded in, while minutes are the
                ' 0-59 component. For 1 day 2 h 5 m this gives "26 hrs : 5 mins".
                Case "HM", "HHMM"
                    TimeSpanToString = Math.Floor(cTimeSpan.TotalHours).ToString() & " hrs : " & _
                     cTimeSpan.Minutes.ToString() & " mins"
                ' The D formats use the Days and Hours components, so hours stay within 0-23 and
                ' are not totalled.
                Case "DH", "DDHH"
                    TimeSpanToString = cTimeSpan.Days.ToString() & " days : " & _
                    cTimeSpan.Hours.ToString() & " hrs"
                Case "DHM", "DDHHMM"
                    TimeSpanToString = cTimeSpan.Days.ToString() & " days : " & _
                   cTimeSpan.Hours.ToString() & " hrs : " & _
                   cTimeSpan.Minutes.ToString() & " mins"
                ' Each part is padded with zeros to the number of times its letter appears in the
                ' format. For 90 minutes, "HH:MM" gives "01:30" and "H:M" gives "1:30".
                Case "H:M", "HH:MM"
                    TimeSpanToString = Math.Floor(cTimeSpan.TotalHours).ToString().PadLeft(GetStringCount(sFormatString.ToUpper(), "H"), "0") & ":" & _
                    cTimeSpan.Minutes.ToString().PadLeft(GetStringCount(sFormatString.ToUpper(), "M"), "0")
                Case "D:H", "DD:HH", "DDD:HHH"
                    TimeSpanToString = cTimeSpan.Days.ToString().PadLeft(GetStringCount(sFormatString.ToUpper(), "D"), "0") & ":" & _
                    cTimeSpan.Hours.ToString().PadLeft(GetStringCount(sFormatString.ToUpper(), "H"), "0")
                Case "D:H:M", "DD:HH:MM", "DDD:HHH:MMM"
                    TimeSpanToString = cTimeSpan.Days.ToString().PadLeft(GetStringCount(sFormatString.ToUpper(), "D"), "0") & ":" & _
                    cTimeSpan.Hours.ToString().PadLeft(GetStringCount(sFormatString.ToUpper(), "H"), "0") & ":" & _
                    cTimeSpan.Minutes.ToString().PadLeft(GetStringCount(sFormatString.ToUpper(), "M"), "0")
                Case "D-HH:MM", "DD-HH:MM", "DD-HHH:MMM"
                    TimeSpanToString = cTimeSpan.Days.ToString().PadLeft(GetStringCount(sFormatString.ToUpper(), "D"), "0") & "-" & _
                    cTimeSpan.Hours.ToString().PadLeft(GetStringCount(sFormatString.ToUpper(), "H"), "0") & ":" & _
                    cTimeSpan.Minutes.ToString().PadLeft(GetStringCount(sFormatString.ToUpper(), "M"), "0")
                Case "D-H", "DD-HH"
                    TimeSpanToString = cTimeSpan.Days.ToString().PadLeft(GetStringCount(sFormatString.ToUpper(), "D"), "0") & " days - " & _
                    cTimeSpan.Hours.ToString().PadLeft(GetStringCount(sFormatString.ToUpper(), "H"), "0") & " hrs"
                Case "D-H-M", "DD-HH-MM"
                    TimeSpanToString = cTimeSpan.Days.ToString().PadLeft(GetStringCount(sFormatString.ToUpper(), "D"), "0") & " days - " & _
                    cTimeSpan.Hours.ToString().PadLeft(GetStringCount(sFormatString.ToUpper(), "H"), "0") & " hrs - " & _
                    cTimeSpan.Minutes.ToString().PadLeft(GetStringCount(sFormatString.ToUpper(), "M"), "0") & " mins"
                Case Else
                    TimeSpanToString = Math.Floor(cTimeSpan.TotalHours).ToString() & " hrs : " & _
                    cTimeSpan.Minutes.ToString() & " mins"
            End Select

        Catch ex As Exception
            Return Nothing
        End Try


    End Function

    ''' <summary>
    ''' This function will take a long document string and count how many times a short 
    ''' character string occures in that string.... ie search long string, "this is is a test" 
    ''' for how many characters "is" there were 
    ''' </summary>
    ''' <param name="OriginalString">Long string to be checked for the occurancies of the subset string (ie the "haystack in which to look for the needle")</param>
    ''' <param name="StringToLookFor">Short string that will be used to count how many times it occurs in the long string</param>
    ''' <returns>the number of times the subset string occured in the long string</returns>
    Public Shared Function GetStringCount(ByVal OriginalString As String, ByVal StringToLookFor As String) As Integer
        Try
            Dim Count As Integer = 0
            Dim ThisLoop As Integer = 1
            ' The search restarts one character past each match, so overlapping matches count:
            ' "aa" occurs twice in "aaa", and "is" three times in "this is is a test".
            While ThisLoop <> 0
                ThisLoop = InStr(ThisLoop, OriginalString, StringToLookFor)
                If ThisLoop Then
                    ThisLoop += 1
                    Count += 1
                End If
            End While
            Return Count
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Shared Function StripNonNumeric(ByVal szInput As String) As String
        ' Removes the spaces, text, etc from a
        ' number string entry.  Will allow - . and , in valid string

        ' Remove unwanted characters.
        Dim Count As Integer = 0
        Dim szTemp As String = String.Empty
        Dim NodeCount As Integer = 0


        NodeCount = 0
        For Count = 1 To Len(szInput)
            ' Digits are always kept. A minus sign is kept only as the first character.
            If Asc(Mid(szInput, Count, 1)) >= 48 And Asc(Mid(szInput, Count, 1)) <= 57 Then
                ' found a number - add it
                szTemp = szTemp & Mid(szInput, Count, 1)
            ElseIf Asc(Mid(szInput, Count, 1)) = 45 And Count = 1 Then
                ' found a minus sign - it is ok
                szTemp = szTemp & Mid(szInput, Count, 1)
            ElseIf Asc(Mid(szInput, Count, 1)) = 46 And NodeCount <> -1 Then
                ' found a decimal
                szTemp = szTemp & Mid(szInput, Count, 1)
                NodeCount = -1
            ElseIf Asc(Mid(szInput, Count, 1)) = 44 And NodeCount = 0 Then
                ' found a comma
                szTemp = szTemp & Mid(szInput, Count, 1)
                NodeCount = 1
            End If
        Next Count

        Return szTemp

    End Function

    Shared Function ContainsInvalidCharacters(ByVal strTextString As String) As String
        ''Purpose: A string that cantains invalid characters passed into the function
        ''         the first invalid charcter is returned from the function
        ''         invalid charcters will not allow a file to be created in a directory
        ''Assumption: none

        Dim ReturnValue As String = ""
        ' Returns the first character, in input order, that the platform forbids in file names, or
        ' an empty string when there is none.
        Dim ArrayOfCharacters() As Char = strTextString.ToCharArray()
        Dim SubArrayOfCharacters() As Char
        For Each MyChar As Char In ArrayOfCharacters
            SubArrayOfCharacters = System.IO.Path.GetInvalidFileNameChars()
            For Each Bob As Char In SubArrayOfCharacters
                If MyChar = Bob Then
                    Return Bob
                End If
            Next
        Next
        Return String.Empty

    End Function

    Shared Function StripInvalidCharacters(ByVal TextString As String) As String

        ' This overload maps Nothing to "" and removes the matched characters.
        If TextString Is Nothing Then Return ""

        Return StripInvalidCharacters(TextString, String.Empty)
    End Function

    Shared Function StripInvalidCharacters(ByVal TextString As String, ByVal ReplacmentCharacter As String) As String
        ''Purpose: A string of text that contains invalid characters passed into the function
        ''         all invalid characters will be removed and a new string returned to the calling function
        ''         invalid charcters will not allow a file to be created in a directory
        ''Assumption: Invalid character will be discarded

        If ReplacmentCharacter Is Nothing Then
            ReplacmentCharacter = String.Empty
        End If

        Dim ReturnString As String = String.Empty
        ReturnString = TextString
        ' This fixed list covers more than the platform's invalid set and includes ".", "-", "'"
        ' and ",", so "my-file.txt" gives "myfiletxt".
        ReturnString = ReturnString.Replace("/", ReplacmentCharacter)
        ReturnString = ReturnString.Replace("\", ReplacmentCharacter)
        ReturnString = ReturnString.Replace(":", ReplacmentCharacter)
        ReturnString = ReturnString.Replace("?", ReplacmentCharacter)
        ReturnString = ReturnString.Replace("'", ReplacmentCharacter)
        ReturnString = ReturnString.Replace(">", ReplacmentCharacter)
        ReturnString = ReturnString.Replace("<", ReplacmentCharacter)
        ReturnString = ReturnString.Replace("|", ReplacmentCharacter)
        ReturnString = ReturnString.Replace("~", ReplacmentCharacter)
        ReturnString = ReturnString.Replace("!", ReplacmentCharacter)
        ReturnString = ReturnString.Replace("@", ReplacmentCharacter)
        ReturnString = ReturnString.Replace("#", ReplacmentCharacter)
        ReturnString = ReturnString.Replace("$", ReplacmentCharacter)
        ReturnString = ReturnString.Replace("%", ReplacmentCharacter)
        ReturnString = ReturnString.Replace("^", ReplacmentCharacter)
        ReturnString = ReturnString.Replace("&", ReplacmentCharacter)
        ReturnString = ReturnString.Replace("*", ReplacmentCharacter)
        ReturnString = ReturnString.Replace("(", ReplacmentCharacter)
        ReturnString = ReturnString.Replace(")", ReplacmentCharacter)
        ReturnString = ReturnString.Replace("+", ReplacmentCharacter)
        ReturnString = ReturnString.Replace("-", ReplacmentCharacter)
        ReturnString = ReturnString.Replace("`", ReplacmentCharacter)
        ReturnString = ReturnString.Replace("=", ReplacmentCharacter)
        ReturnString = ReturnString.Replace(",", ReplacmentCharacter)
        ReturnString = ReturnString.Replace(".", ReplacmentCharacter)
        ReturnString = ReturnString.Replace("|", ReplacmentCharacter)

        For Each MyChar As Char In System.IO.Path.GetInvalidFileNameChars()
            ReturnString = ReturnString.Replace(MyChar, ReplacmentCharacter)
        Next
        For Each MyChar As Char In System.IO.Path.GetInvalidPathChars()
            ReturnString = ReturnString.Replace(MyChar, ReplacmentCharacter)
        Next

        Return ReturnString
    End Function

    Shared Function StripInvalidFileNameChars(ByVal TextString As String, ByVal ReplacmentCharacter As String) As String
        ''Purpose: A string of text that contains invalid characters passed into the function
        ''         all invalid characters will be removed and a new string returned to the calling function
        ''         invalid charcters will not allow a file to be created in a directory
        ''Assumption: Invalid character will be discarded
        If TextString Is Nothing Then Return String.Empty
        ' Only the platform's invalid file-name and path characters are replaced, so ".", "-" and
        ' spaces are kept, unlike in StripInvalidCharacters.
        If String.IsNullOrEmpty(TextString) Then Return String.Empty

        If ReplacmentCharacter Is Nothing Then ReplacmentCharacter = String.Empty

        Dim ReturnString As String = TextString

        For Each MyChar As Char In System.IO.Path.GetInvalidFileNameChars()
            ReturnString = ReturnString.Replace(MyChar, ReplacmentCharacter)
        Next
        For Each MyChar As Char In System.IO.Path.GetInvalidPathChars()
            ReturnString = ReturnString.Replace(MyChar, ReplacmentCharacter)
        Next

        Return ReturnString
    End Function

End Class

''' <summary>
''' Holds the text of one field produced by SplitDelimitedLine.
''' </summary>
Public Class MySection
    Public Section As String
    Public Sub New(ByVal newName As String)
        Section = newName
    End Sub
End Class
