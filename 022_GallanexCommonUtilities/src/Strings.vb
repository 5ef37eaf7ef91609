Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Xml.Serialization

''' <summary>
''' Stateless helpers: every member is Shared and no field is kept between calls.
''' </summary>
Public Class Strings

    Public Shared Function ProperCase(ByVal sString As String) As String
        ' StrConv lowercases everything after each word's first letter, so "mcDONALD" becomes
        ' "Mcdonald".
        ProperCase = StrConv(sString, VbStrConv.ProperCase)
    End Function

    ''' <summary>
    ''' Only the first character of Delimiter and of Qualifier is used. The result is a 1-based
    ''' Collection of MySection, one per field. For example, a,"b,c",d with delimiter "," and
    ''' qualifier " gives a, b,c and d.
    ''' </summary>
    Public Shared Function SplitDelimitedLine(ByVal CurrentLine As String, _
                                       ByVal Delimiter As String, _
                                       ByVal Qualifier As String) As Microsoft.VisualBasic.Collection

        Dim CurrentChar As Char
        ' True means outside a qualified section. Each qualifier flips it and is never copied into
        ' the field, so "say ""hi""" collapses to say hi.
        Dim Quote As Boolean = True
        Dim Count As Integer = 0
        Dim CurrFieldValue As String = ""
        Dim cFields As New Collection

        For Position = 1 To Len(CurrentLine)
            CurrentChar = CChar(Mid(CurrentLine, Position, 1))
            Select Case CurrentChar
                ' The qualifier is tested before the delimiter, so if both are the same character
                ' it only toggles and never splits.
                Case CChar(Qualifier)
                    If Quote Then
                        Quote = False
                    Else : Quote = True
                    End If
                ' A delimiter inside a qualified section is kept as text by falling through
                ' without a split.
                Case CChar(Delimiter)
                    If Quote Then
                        cFields.Add(New MySection(CurrFieldValue))
                        CurrFieldValue = ""
                        Count += 1
                    Else
                        CurrFieldValue &= CurrentChar
                    End If
                Case Else
                    CurrFieldValue &= CurrentChar
            End Select
        Next Position
        ' If the line ends inside an open qualifier, the last field is not added. An empty line
        ' still yields one empty field.
        If Quote Then
            cFields.Add(New MySection(CurrFieldValue))
        End If
        Return cFields
    End Function

    ''' <summary>
    ''' Replaces characters found in sUnwanted with a space.
    ''' Used for extracting data, or to print
    ''' </summary>
    ''' <param name="strText">The string to clear</param>
    ''' <param name="strUnwanted">string containing the invalid characters</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function ReplaceCharacters(ByRef strText As String, _
                                             ByRef strUnwanted As String) As String
        Dim intCounter As Integer
        Dim strChr As String

        ' The Mid$ statement overwrites in place, so the length never changes and one space
        ' replaces each unwanted character. For example, "a-b" with "-" gives "a b". Because
        ' strText is ByRef, the caller's variable is changed as well as returned.
        For intCounter = 1 To Len(strText)
            strChr = Mid$(strText, intCounter, 1)
            If InStr(strUnwanted, strChr) Then
                Mid$(strText, intCounter, 1) = " "
            End If
        Next intCounter

        Return strText

    End Function

    ''' <summary>
    ''' Formats a string to honor a US phone number (ex: (888) 888-8888)
    ''' </summary>
    ''' <param name="dog">Number to format</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function FormatPhoneNumbers(ByVal dog As String) As String
        ' VB string equality treats Nothing as "", so a Nothing input also returns "".
        If dog = String.Empty Then Return ""
        Dim i As Integer
        i = 0
        If dog = "" Then dog = "0"
        Const paddingA As String = "   "

        Dim CleanNumber As String
        CleanNumber = dog.Replace("(", "")
        CleanNumber = CleanNumber.Replace(")", "")
        CleanNumber = CleanNumber.Replace("-", "")
        CleanNumber = CleanNumber.Replace(" ", "")
        Dim NewLen As Integer = CleanNumber.Length
        If NewLen = 0 Then Return dog

        Dim OutputNub As String
        Dim l As Integer

        ' This stops at the first non-digit. l then holds its zero-based index, which is the count
        ' of leading digits. If every character is a digit, OutputNub ends as the last digit.
        Do
            OutputNub = CleanNumber.Substring(i, 1)
            l = i
            i += 1
            If Not OutputNub Like "[0-9]" Then
                i = NewLen
            End If
        Loop Until i = NewLen

        Dim PhoneFormatted As String

        'add area code for x digit check
        If OutputNub Like "[0-9]" Then
            ' For all-digit input, 7 digits give a blank area code such as "(   ) 555-1234" and 10
            ' digits give "(555) 555-1234". Any other length returns the input unchanged.
            Select Case NewLen
                Case 7
                    PhoneFormatted = "(" & paddingA & ") " & CleanNumber.Substring(0, 3) & "-" & CleanNumber.Substring(3, 4)
                Case 10
                    PhoneFormatted = "(" & CleanNumber.Substring(0, 3) & ") " & CleanNumber.Substring(3, 3) & "-" & CleanNumber.Substring(6, 4)
                Case Else
                    PhoneFormatted = dog
            End Select
        Else
            ' This handles 7 or 10 leading digits followed by other text. Whatever in the original
            ' follows the last four digits is appended, so "(555) 555-1234 ext 9" keeps " ext 9".
            Select Case l
                Case 7
                    ' Seven leading digits get the literal area code shown here.
                    PhoneFormatted = "(614) " & CleanNumber.Substring(0, 3) & "-" & CleanNumber.Substring(3, 4) & dog.Substring(dog.IndexOf(CleanNumber.Substring(3, 4)) + 4, (dog.Length - dog.IndexOf(CleanNumber.Substring(3, 4))) - 4)
                Case 10
                    PhoneFormatted = "(" & CleanNumber.Substring(0, 3) & ") " & CleanNumber.Substring(3, 3) & "-" & CleanNumber.Substring(6, 4) & dog.Substring(dog.IndexOf(CleanNumber.Substring(6, 4)) + 4, (dog.Length - dog.IndexOf(CleanNumber.Substring(6, 4))) - 4)
                Case Else
                    PhoneFormatted = dog
            End Select
        End If
        Return PhoneFormatted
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

    Public Shared Function PluralToSingular(ByVal plural As String) As String
        Dim str1 As String = plural.ToLower
        Dim singular As String
        Select Case str1
            Case "feet" : singular = "Foot"
            Case "geese" : singular = "Goose"
            Case "men" : singular = "Man"
            Case "women" : singular = "Woman"
            Case "criteria" : singular = "Criterion"
            Case Else
                ' A consonant plus ies becomes y, as in "cities" to "city". Otherwise only the
                ' last character is dropped, as in "cats" to "cat".
                If str1.EndsWith("ies") AndAlso ("aeiou").IndexOf(str1.Substring(str1.Length - 4, 1)) < 0 Then
                    singular = plural.Substring(0, plural.Length - 3) + "y"
                Else
                    singular = plural.Substring(0, plural.Length - 1)
                End If
        End Select
        If plural = str1 Then
            Return singular.ToLower
        ElseIf plural = plural.ToUpper Then
            Return singular.ToUpper
        Else
            Return singular
        End If
    End Function

    ''' <summary>
    ''' Translates a time span into a string
    ''' </summary>
    ''' <param name="cTimeSpan"></param>
    ''' <param name="sFormatString">
    ''' "S"     -   Total Seconds (long number)
    ''' "s"     -   Total Seconds (long number without "secs")
    ''' "M"     -   Total Minutes (long number)
    ''' "m"     -   Total Minutes (long number without "mins")
    ''' "H"     -   Total Hours
    ''' "h"     -   Total Hours (without "hrs")
    ''' "D"     -   Total Days 
    ''' "d"     -   Total Days (without "days")
    ''' "HM"    -   Total Hours : Total Minutes
    ''' "HHMM"  -   Total Hours : Total Minutes (with leading 0s)
    ''' "DH"    -   Total Days : Total Hours
    ''' "DDHH"  -   Total Days : Total Hours (with leading 0s)
    ''' "DHM"   -   Total Days : Total Hours : Total Minutes
    ''' "DDHHMM"-   Total Days : Total Hours : Total Minutes (with leading 0s)
    ''' "H:M"   -   Hours : Minutes
    ''' "HH:MM" -   Hours : Minutes (with leading 0s)
    ''' "D:H"   -   Days : Hours
    ''' "DD:HH" -   Days : Hours (with leading 0s)
    ''' "D:H:M" -   Days : Hours : Minutes
    ''' "DD:HH:MM"- Days : Hours : Minutes (with leading 0s)
    ''' "D-HH:MM"-  Days - Hours : Minutes (with leading 0s)
    ''' "DD-HH:MM"-  Days - Hours : Minutes (with leading 0s)
    ''' "D-H"   -   Days - Hours (with leading 0s)
    ''' "DD-HH" -   Days - Hours (with leading 0s)
    ''' "D-H-M" -   Days - Hours - Minutes (with leading 0s)
    ''' "DD-HH-MM"-  Days - Hours - Minutes (with leading 0s)
    ''' </param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function TimeSpanToString(ByVal cTimeSpan As TimeSpan, _
                                            ByVal sFormatString As String) As String
        Try
            Dim sReturn As String = String.Empty

            ' Matching is case-sensitive, so "s" and "S" differ. Unlisted formats fall to Case
            ' Else.
            Select Case sFormatString
                Case "S"        'Total Seconds (long number)
                    ' n0 rounds and adds culture group separators. For example, 3725.6 seconds
                    ' gives "3,726 secs" under en-US.
                    Return cTimeSpan.TotalSeconds.ToString("n0") & " secs"
                Case "s"        'Total Seconds (long number without "secs")
                    Return cTimeSpan.TotalSeconds.ToString("n0")
                Case "M"        'Total Minutes (long number)
                    Return cTimeSpan.TotalMinutes.ToString("n0") & " mins"
                Case "m"        'Total Minutes (long number without "mins")
                    Return cTimeSpan.TotalMinutes.ToString("n0")
                Case "H"        'Total Hours
                    ' This rounds to two decimals, so 1.0347 hours gives "1.03 hrs".
                    Return Math.Round(cTimeSpan.TotalHours, 2).ToString & " hrs"
                Case "h"        'Total Hours (without "hrs")
                    Return Math.Round(cTimeSpan.TotalHours, 2).ToString
                Case "D"        'Total Days 
                    Return Math.Round(cTimeSpan.TotalDays, 2).ToString & " days"
                Case "d"        'Total Days (without "days")
                    Return Math.Round(cTimeSpan.TotalDays, 2).ToString
                Case "HM", "HHMM"   'Total Hours : Total Minutes
                    ' Whole total hours can exceed 24 while minutes are the 0-59 component. For
                    ' example, 1 day 2 h 5 m gives "26 hrs : 5 mins". HHMM renders exactly like
                    ' HM, with no padding.
                    Return Math.Floor(cTimeSpan.TotalHours).ToString & " hrs : " & cTimeSpan.Minutes.ToString & " mins"
                Case "DH", "DDHH"   'Total Days : Total Hours
                    ' Days and Hours are components, not totals, so hours stay in the range 0-23.
                    Return cTimeSpan.Days.ToString & " days : " & cTimeSpan.Hours.ToString & " hrs"
                Case "DHM", "DDHHMM"   'Total Days : Total Hours : Total Minutes
                    Return cTimeSpan.Days.ToString & " days : " & cTimeSpan.Hours.ToString & " hrs : " & cTimeSpan.Minutes.ToString & " mins"
                Case "H:M", "HH:MM"    'Total Hours : Total Minutes
                    ' The pad width is how many times the letter appears in the format. "HH:MM"
                    ' for 90 minutes gives "01:30", and "H:M" gives "1:30".
                    Return Math.Floor(cTimeSpan.TotalHours).ToString.PadLeft(GetStringCount(sFormatString.ToUpper, "H"), "0"c) & ":" & cTimeSpan.Minutes.ToString.PadLeft(GetStringCount(sFormatString.ToUpper, "M"), "0"c)
                Case "D:H", "DD:HH", "DDD:HHH"
                    Return cTimeSpan.Days.ToString.PadLeft(GetStringCount(sFormatString.ToUpper, "D"), "0"c) & ":" & cTimeSpan.Hours.ToString.PadLeft(GetStringCount(sFormatString.ToUpper, "H"), "0"c)
                Case "D:H:M", "DD:HH:MM", "DDD:HHH:MMM"
                    Return cTimeSpan.Days.ToString.PadLeft(GetStringCount(sFormatString.ToUpper, "D"), "0"c) & ":" & cTimeSpan.Hours.ToString.PadLeft(GetStringCount(sFormatString.ToUpper, "H"), "0"c) & ":" & cTimeSpan.Minutes.ToString.PadLeft(GetStringCount(sFormatString.ToUpper, "M"), "0"c)

                Case "D-HH:MM", "DD-HH:MM", "DD-HHH:MMM"     'Total Days - Total Hours : Total Minutes
                    Return cTimeSpan.Days.ToString.PadLeft(GetStringCount(sFormatString.ToUpper, "D"), "0"c) & "-" & cTimeSpan.Hours.ToString.PadLeft(GetStringCount(sFormatString.ToUpper, "H"), "0"c) & ":" & cTimeSpan.Minutes.ToString.PadLeft(GetStringCount(sFormatString.ToUpper, "M"), "0"c)
                Case "D-H", "DD-HH"    'Total Days - Total Hours
                    Return cTimeSpan.Days.ToString.PadLeft(GetStringCount(sFormatString.ToUpper, "D"), "0"c) & " days - " & cTimeSpan.Hours.ToString.PadLeft(GetStringCount(sFormatString.ToUpper, "H"), "0"c) & " hrs"
                Case "D-H-M", "DD-HH-MM"   'Total Days - Total Hours - Total Minutes
                    Return cTimeSpan.Days.ToString.PadLeft(GetStringCount(sFormatString.ToUpper, "D"), "0"c) & " days - " & cTimeSpan.Hours.ToString.PadLeft(GetStringCount(sFormatString.ToUpper, "H"), "0"c) & " hrs - " & cTimeSpan.Minutes.ToString.PadLeft(GetStringCount(sFormatString.ToUpper, "M"), "0"c) & " mins"
                ' This covers unlisted formats, including lowercase spellings of the ones above.
                Case Else       'default: Hours : Minutes
                    Dim x As Double = Math.Floor(cTimeSpan.TotalHours)
                    Return x.ToString & " hrs : " & cTimeSpan.Minutes.ToString & " mins"
            End Select
            Return sReturn

        Catch ex As Exception
            ' Callers must handle Nothing when formatting fails.
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' This counts occurrences in a case-sensitive way. The search restarts one character past each
    ''' match start, so overlaps count: "HHH" holds "HH" twice. A Nothing OriginalString gives 0.
    ''' </summary>
    Public Shared Function GetStringCount(ByVal OriginalString As String, ByVal StringToLookFor As String) As Integer
        Try
            GetStringCount = 0
            Dim i As Integer = 1
            While Not i = 0
                i = InStr(i, OriginalString, StringToLookFor)
                If Not i = 0 Then
                    i = i + 1
                    GetStringCount = GetStringCount + 1
                End If
            End While
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Replaces all non-numeric characters in a string with "".
    ''' </summary>
    ''' <param name="szInput">Text to be cleaned.</param>
    ''' <returns>Returns a string containing the cleaned text.</returns>
    ''' <remarks>
    ''' </remarks>
    Public Shared Function StripNonNumeric(ByVal szInput As String) As String

        Dim intCnt As Int32 = 0
        Dim strOutput As String = String.Empty
        Dim intDecCnt As Int32 = 0
        intDecCnt = 0

        For intCnt = 1 To Len(szInput)
            ' Only ASCII digits, a "-" in first position and the first "." survive. For example,
            ' "-$1,234.56.7" gives "-1234.567". Nothing or empty input gives "".
            If Asc(Mid(szInput, intCnt, 1)) >= 48 And Asc(Mid(szInput, intCnt, 1)) <= 57 Then
                'Number is 0 to 9, include it
                strOutput = strOutput & Mid(szInput, intCnt, 1)
            ElseIf Asc(Mid(szInput, intCnt, 1)) = 45 And intCnt = 1 Then
                'Number is a leading - sign, include it
                strOutput = strOutput & Mid(szInput, intCnt, 1)
            ElseIf Asc(Mid(szInput, intCnt, 1)) = 46 And intDecCnt = 0 Then
                'Number is decimal, only include the first one
                strOutput = strOutput & Mid(szInput, intCnt, 1)
                ' This flag shuts out every later decimal point.
                intDecCnt = -1
            End If
        Next

        Return strOutput
    End Function

    ''' <summary>
    ''' Removes all invalid windows file chars
    ''' </summary>
    ''' <param name="TextString">Text to be cleaned</param>
    ''' <returns>Returns a string containing the cleaned text</returns>
    ''' <remarks>Calls public shared function StripInvalidCharacters(ByVal TextString As String, ByVal ReplacmentCharacter As String) As String</remarks>
    Public Shared Function StripInvalidCharacters(ByVal TextString As String) As String
        Return StripInvalidCharacters(TextString, String.Empty)
    End Function

    ''' <summary>
    ''' Removes all invalid windows file chars
    ''' </summary>
    ''' <param name="TextString">Text to be cleaned</param>
    ''' <returns>Returns a string containing the cleaned text</returns>
    ''' <remarks></remarks>
    Public Shared Function StripInvalidCharacters(ByVal TextString As String, _
                                                  ByVal ReplacmentCharacter As String) As String
        ' A Nothing replacement removes the characters instead of failing. TextString itself must
        ' not be Nothing, because Replace is called on it.
        If ReplacmentCharacter Is Nothing Then ReplacmentCharacter = String.Empty
        Dim szOutput As String = String.Empty
        szOutput = TextString
        ' The explicit list also strips punctuation that file names allow, such as "." and ",". So
        ' "Q1 report: v2.docx" with "_" gives "Q1 report_ v2_docx", with spaces kept.
        szOutput = szOutput.Replace("/", ReplacmentCharacter)
        szOutput = szOutput.Replace("\", ReplacmentCharacter)
        szOutput = szOutput.Replace(":", ReplacmentCharacter)
        szOutput = szOutput.Replace("?", ReplacmentCharacter)
        szOutput = szOutput.Replace("'", ReplacmentCharacter)
        szOutput = szOutput.Replace(">", ReplacmentCharacter)
        szOutput = szOutput.Replace("<", ReplacmentCharacter)
        szOutput = szOutput.Replace("|", ReplacmentCharacter)
        szOutput = szOutput.Replace("~", ReplacmentCharacter)
        szOutput = szOutput.Replace("!", ReplacmentCharacter)
        szOutput = szOutput.Replace("@", ReplacmentCharacter)
        szOutput = szOutput.Replace("#", ReplacmentCharacter)
        szOutput = szOutput.Replace("$", ReplacmentCharacter)
        szOutput = szOutput.Replace("%", ReplacmentCharacter)
        szOutput = szOutput.Replace("^", ReplacmentCharacter)
        szOutput = szOutput.Replace("&", ReplacmentCharacter)
        szOutput = szOutput.Replace("*", ReplacmentCharacter)
        szOutput = szOutput.Replace("(", ReplacmentCharacter)
        szOutput = szOutput.Replace(")", ReplacmentCharacter)
        szOutput = szOutput.Replace("+", ReplacmentCharacter)
        szOutput = szOutput.Replace("-", ReplacmentCharacter)
        szOutput = szOutput.Replace("`", ReplacmentCharacter)
        szOutput = szOutput.Replace("=", ReplacmentCharacter)
        szOutput = szOutput.Replace(",", ReplacmentCharacter)
        szOutput = szOutput.Replace(".", ReplacmentCharacter)
        szOutput = szOutput.Replace("|", ReplacmentCharacter)
        ' The platform's own lists catch control and other invalid characters not named above.
        For Each c As Char In System.IO.Path.GetInvalidFileNameChars
            szOutput = szOutput.Replace(c, ReplacmentCharacter)
        Next
        For Each c As Char In System.IO.Path.GetInvalidPathChars
            szOutput = szOutput.Replace(c, ReplacmentCharacter)
        Next
        Return szOutput
    End Function

End Class

''' <summary>
''' This holds the text of one field produced by SplitDelimitedLine.
''' </summary>
Public Class MySection
    Public Section As String
    Public Sub New(ByVal newName As String)
        Section = newName
    End Sub
End Class
