' Fills bracket-delimited placeholders in template text with field values taken from a record, for
' use as message bodies. A template file is read whole into a string, and a scanning loop then
' finds each placeholder, looks up a value and replaces the placeholder throughout the text. The
' loop repeats until no left bracket is left or one has no matching right bracket. The overloads
' differ by record type: custom sub-entity, contact, company, group or opportunity. One overload
' formats the value by field type, using format strings kept in the preferences. Most failures are
' logged and an empty result is returned rather than thrown, so callers see an empty body instead
' of an exception.
Imports System.IO
Imports System.Text
Imports System.Data.OleDb
Imports Gallanex.Common.Classes
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Word
Imports Act.Utilities
Imports Act.Framework
Imports Act.Framework.Contacts
Imports Act.Framework.Database
Imports Gallanex.Common.Utilities

Partial Public Class MergeDocuments


#Region " Merging Methods"

#Region " Microsoft Word "

#Region "GetMessageBody "
    ''' <summary>
    ''' Checks whether a Word document has a variable with the given name. It returns True at the
    ''' first match. If nothing matches, the function ends without a Return and so gives the Boolean
    ''' default, False.
    ''' </summary>
    Function VariableExists(ByVal strVarName As String, ByVal wrdDoc As Microsoft.Office.Interop.Word.Document) As Boolean

        For Each wrdVar As Word.Variable In wrdDoc.Variables

            ' Both sides are lower-cased, so the match ignores case: "ClientName" matches a
            ' variable named "CLIENTNAME".
            If LCase(strVarName) = LCase(wrdVar.Name) Then

                Return True

            End If

        Next

    End Function

    ''' <summary>
    ''' Builds a message body from a template file, filling "&lt;&lt;...&gt;&gt;" placeholders from
    ''' the class's CurrentContact. If the merge throws, the exception is logged and "" is returned.
    ''' </summary>
    Public Function GetMessageBody( _
                    ByVal TemplatePath As String, _
                    ByVal PreferencesPrint As PreferencesDataSet _
                    ) As String

        Try

            Dim MessageBody As String = String.Empty
            ' A missing or unreadable template is handled inside MergeTemplateUsingBrackets, which
            ' logs the error and returns EmptyReturnString rather than throwing. Callers therefore
            ' get that value in that case, not the "" below.
            MessageBody = Me.MergeTemplateUsingBrackets(TemplatePath, "<<", ">>", CurrentContact, PreferencesPrint)

            Return MessageBody

        Catch exp As Exception

            LogError.Write(exp, "MergeTemplate:GetMessageBody")

        End Try

        Return ""

    End Function

    ''' <summary>
    ''' Builds an HTML message body from a template, resolving placeholders against the given custom
    ''' sub-entity instead of the current contact.
    ''' </summary>
    Public Function GetMessageBodyFromHTML(ByVal TemplatePath As String, ByVal cSubItem As CustomSubEntityGallanex, ByVal PreferencesPrint As PreferencesDataSet) As String

        Try

            Dim MessageBody As String = String.Empty
            ' The first pass matches HTML-encoded brackets, since "&lt;&lt;" is how "<<"
            ' appears in HTML text. The second pass then catches placeholders written with raw
            ' brackets. Values inserted by the first pass are scanned again by the second.
            MessageBody = Me.MergeTemplateUsingBrackets(TemplatePath, "&lt;&lt;", "&gt;&gt;", cSubItem, PreferencesPrint)

            ' The same sub-entity is passed again, so both bracket styles resolve against one
            ' record.
            MessageBody = Me.MergeStringUsingBrackets(MessageBody, "<<", ">>", cSubItem, PreferencesPrint)

            Return MessageBody

        Catch exp As Exception

            LogError.Write(exp, "MergeTemplate:GetMessageBodyFromHTML")

        End Try

        Return ""

    End Function


    ''' <summary>
    ''' Contact version of the HTML merge. It runs the same two passes, the encoded brackets first
    ''' and then the raw ones, against CurrentContact.
    ''' </summary>
    Public Function GetMessageBodyFromHTML(ByVal TemplatePath As String, ByVal PreferencesPrint As PreferencesDataSet) As String

        Try

            Dim MessageBody As String = String.Empty
            MessageBody = Me.MergeTemplateUsingBrackets(TemplatePath, "&lt;&lt;", "&gt;&gt;", CurrentContact, PreferencesPrint)


            MessageBody = Me.MergeStringUsingBrackets(MessageBody, "<<", ">>", CurrentContact, PreferencesPrint)

            Return MessageBody

        Catch exp As Exception

            LogError.Write(exp, "MergeTemplate:GetMessageBodyFromHTML")

        End Try

        Return ""

    End Function
#End Region

#Region " "

    ''' <summary>
    ''' Replaces placeholders with values from MergeACTFieldforMathFormula, looked up on the class's
    ''' Entity member rather than on a record passed in. An ACTFieldNotFound exception passes
    ''' through to the caller. Any other exception is logged and String.Empty is returned.
    ''' </summary>
    Public Function MergeStringforMathForumla( _
            ByVal RawTextString As String, _
            ByVal LeftBracket As String, _
            ByVal RightBracket As String, _
           ByVal PreferencesPrint As PreferencesDataSet) As String

        Try

            ' Each pass searches from the start of the current text, so text inserted by an
            ' earlier replacement is scanned again.
            Do Until RawTextString.IndexOf(LeftBracket) = -1


                Dim FieldNameStart As Integer = -1
                Dim FieldNameEnd As Integer = -1
                Dim FieldName As String

                FieldNameStart = RawTextString.IndexOf(LeftBracket)
                FieldNameEnd = RawTextString.IndexOf(RightBracket, FieldNameStart + LeftBracket.Length)
                ' A left bracket with no right bracket after it ends the loop and leaves the rest
                ' of the text unchanged. Without this exit the loop would never finish.
                If FieldNameStart <> -1 And FieldNameEnd <> -1 Then

                    ' The name's offset and length both use LeftBracket.Length, so the name is
                    ' exactly the text between the brackets. For "{x}" with "{" and "}", the start
                    ' is 0 and the close is at 2, giving a length of 2 - 0 - 1 = 1, which is "x".
                    FieldName = RawTextString.Substring(RawTextString.IndexOf(LeftBracket) + LeftBracket.Length, FieldNameEnd - RawTextString.IndexOf(LeftBracket) - LeftBracket.Length)
                    ' Replace swaps every copy of this placeholder at once, so a field used
                    ' several times is looked up only once.
                    RawTextString = RawTextString.Replace(LeftBracket & FieldName & RightBracket, MergeACTFieldforMathFormula(FieldName, Entity, PreferencesPrint))

                Else

                    Exit Do

                End If

            Loop


            Return RawTextString

        Catch ePrim As Gallanex.Common.Classes.ExceptionCustom.ACTFieldNotFound

            ' Rethrown so the caller can react to an unknown field name, unlike other errors,
            ' which are swallowed below.
            Throw ePrim


        Catch exp As Exception

            LogError.Write(exp, "MergeStringUsingBrackets:cSubItem")

        End Try

        Return String.Empty

    End Function
    ''' <summary>
    ''' Sub-entity overload. Each placeholder's value comes from MergeACTField for cSubItem, with
    ''' the preferences passed through for formatting.
    ''' </summary>
    Public Function MergeStringUsingBrackets( _
                     ByVal RawTextString As String, _
                     ByVal LeftBracket As String, _
                     ByVal RightBracket As String, _
                     ByVal cSubItem As CustomSubEntityGallanex, _
                    ByVal PreferencesPrint As PreferencesDataSet _
                     ) As String

        Try

            ' The loop runs until no left bracket is left. Each lap removes at least the first
            ' placeholder, because Replace covers the occurrence just found.
            Do Until RawTextString.IndexOf(LeftBracket) = -1

                Dim FieldNameStart As Integer = -1
                Dim FieldNameEnd As Integer = -1
                Dim FieldName As String

                FieldNameStart = RawTextString.IndexOf(LeftBracket)
                FieldNameEnd = RawTextString.IndexOf(RightBracket, FieldNameStart + LeftBracket.Length)
                ' The right bracket is searched for only after the first left bracket, so a
                ' right bracket earlier in the text is skipped.
                If FieldNameStart <> -1 And FieldNameEnd <> -1 Then

                    ' The length subtracts RightBracket.Length, not LeftBracket.Length, so the
                    ' name spans exactly the text between the brackets only when both brackets
                    ' are the same length, as with "<<"/">>" (2 each) and
                    ' "&lt;&lt;"/"&gt;&gt;" (8 each). For "<<Name>>" the start is 0 and the
                    ' close is at 6, giving a length of 6 - 0 - 2 = 4, which is "Name".
                    FieldName = RawTextString.Substring(FieldNameStart + LeftBracket.Length, FieldNameEnd - FieldNameStart - RightBracket.Length)

                    ' The field name is passed as both of MergeACTField's first two arguments.
                    RawTextString = RawTextString.Replace(LeftBracket & FieldName & RightBracket, MergeACTField(FieldName, FieldName, cSubItem, PreferencesPrint))

                Else

                    Exit Do

                End If

            Loop

            Return RawTextString

        Catch exp As Exception

            LogError.Write(exp, "MergeStringUsingBrackets:cSubItem")

        End Try

        Return String.Empty

    End Function


    ''' <summary>
    ''' Contact overload. Values come from Contacts.GetTableValue with the host framework, the
    ''' contact and the preferences.
    ''' </summary>
    Public Function MergeStringUsingBrackets( _
                 ByVal RawTextString As String, _
                 ByVal LeftBracket As String, _
                 ByVal RightBracket As String, _
                 ByVal cContact As Contact, _
                 ByVal PreferencesDataSet As PreferencesDataSet _
                 ) As String

        Try

            Do Until RawTextString.IndexOf(LeftBracket) = -1

                Dim FieldNameStart As Integer = -1
                Dim FieldNameEnd As Integer = -1
                Dim FieldName As String

                FieldNameStart = RawTextString.IndexOf(LeftBracket)
                FieldNameEnd = RawTextString.IndexOf(RightBracket, FieldNameStart + LeftBracket.Length)
                If FieldNameStart <> -1 And FieldNameEnd <> -1 Then

                    FieldName = RawTextString.Substring(FieldNameStart + LeftBracket.Length, FieldNameEnd - FieldNameStart - RightBracket.Length)

                    ' All copies of the placeholder are replaced with the looked-up value in one
                    ' call.
                    RawTextString = RawTextString.Replace(LeftBracket & FieldName & RightBracket, Gallanex.Common.Classes.Contacts.GetTableValue(Me.HostFramework, FieldName, cContact, "", PreferencesDataSet))


                Else

                    Exit Do

                End If

            Loop

            Return RawTextString

        Catch exp As Exception

            LogError.Write(exp, "MergeStringUsingBrackets")

        End Try

        Return String.Empty

    End Function
    ''' <summary>
    ''' Company overload. It follows the same scan-and-replace loop, with values from
    ''' Companies.GetTableValue.
    ''' </summary>
    Public Function MergeStringUsingBrackets( _
                         ByVal RawTextString As String, _
                         ByVal LeftBracket As String, _
                         ByVal RightBracket As String, _
                         ByVal cCompany As Act.Framework.Companies.Company, _
                         ByVal PreferencesDataSet As PreferencesDataSet _
                         ) As String

        Try

            Do Until RawTextString.IndexOf(LeftBracket) = -1

                Dim FieldNameStart As Integer = -1
                Dim FieldNameEnd As Integer = -1
                Dim FieldName As String

                FieldNameStart = RawTextString.IndexOf(LeftBracket)
                FieldNameEnd = RawTextString.IndexOf(RightBracket, FieldNameStart + LeftBracket.Length)
                If FieldNameStart <> -1 And FieldNameEnd <> -1 Then

                    FieldName = RawTextString.Substring(FieldNameStart + LeftBracket.Length, FieldNameEnd - FieldNameStart - RightBracket.Length)

                    ' Unlike the contact lookup, this GetTableValue call takes no preferences
                    ' argument.
                    RawTextString = RawTextString.Replace(LeftBracket & FieldName & RightBracket, Gallanex.Common.Classes.Companies.GetTableValue(Me.HostFramework, FieldName, cCompany, ""))


                Else

                    Exit Do

                End If

            Loop

            Return RawTextString

        Catch exp As Exception

            LogError.Write(exp, "MergeStringUsingBrackets")

        End Try

        Return String.Empty

    End Function
    ''' <summary>
    ''' Group overload. It follows the same loop, with values from Groups.GetTableValue for the
    ''' group.
    ''' </summary>
    Public Function MergeStringUsingBrackets( _
                 ByVal RawTextString As String, _
                 ByVal LeftBracket As String, _
                 ByVal RightBracket As String, _
                 ByVal cGroup As Act.Framework.Groups.Group, _
                 ByVal PreferencesDataSet As PreferencesDataSet _
                 ) As String

        Try

            Do Until RawTextString.IndexOf(LeftBracket) = -1

                Dim FieldNameStart As Integer = -1
                Dim FieldNameEnd As Integer = -1
                Dim FieldName As String

                FieldNameStart = RawTextString.IndexOf(LeftBracket)
                FieldNameEnd = RawTextString.IndexOf(RightBracket, FieldNameStart + LeftBracket.Length)
                If FieldNameStart <> -1 And FieldNameEnd <> -1 Then

                    FieldName = RawTextString.Substring(FieldNameStart + LeftBracket.Length, FieldNameEnd - FieldNameStart - RightBracket.Length)

                    RawTextString = RawTextString.Replace(LeftBracket & FieldName & RightBracket, Gallanex.Common.Classes.Groups.GetTableValue(Me.HostFramework, FieldName, cGroup, ""))


                Else

                    Exit Do

                End If

            Loop

            Return RawTextString

        Catch exp As Exception

            LogError.Write(exp, "MergeStringUsingBrackets")

        End Try

        Return String.Empty

    End Function

    ''' <summary>
    ''' Opportunity overload. It follows the same loop, with values from
    ''' Opportunities.GetTableValue.
    ''' </summary>
    Public Function MergeStringUsingBrackets( _
               ByVal RawTextString As String, _
               ByVal LeftBracket As String, _
               ByVal RightBracket As String, _
               ByVal cOpportunity As Act.Framework.Opportunities.Opportunity, _
               ByVal PreferencesDataSet As PreferencesDataSet _
               ) As String

        Try

            Do Until RawTextString.IndexOf(LeftBracket) = -1

                Dim FieldNameStart As Integer = -1
                Dim FieldNameEnd As Integer = -1
                Dim FieldName As String

                FieldNameStart = RawTextString.IndexOf(LeftBracket)
                FieldNameEnd = RawTextString.IndexOf(RightBracket, FieldNameStart + LeftBracket.Length)
                If FieldNameStart <> -1 And FieldNameEnd <> -1 Then

                    FieldName = RawTextString.Substring(FieldNameStart + LeftBracket.Length, FieldNameEnd - FieldNameStart - RightBracket.Length)

                    RawTextString = RawTextString.Replace(LeftBracket & FieldName & RightBracket, Gallanex.Common.Classes.Opportunities.GetTableValue(Me.HostFramework, FieldName, cOpportunity, ""))


                Else

                    Exit Do

                End If

            Loop

            Return RawTextString

        Catch exp As Exception

            LogError.Write(exp, "MergeStringUsingBrackets")

        End Try

        Return String.Empty

    End Function


    ''' <summary>
    ''' Resolves placeholders directly from a custom sub-entity's field descriptors and formats each
    ''' value by its field type. Formats come from the preferences, and a default is stored there
    ''' the first time a type is seen. If a name matches no descriptor, or a value is empty, the
    ''' placeholder is replaced with EmptyReturnString.
    ''' </summary>
    Public Function MergeStringUsingBrackets( _
                ByVal RawTextString As String, _
                ByVal LeftBracket As String, _
                ByVal RightBracket As String, _
                ByVal Contact As Contact, _
                ByVal SubEntityManager As CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex), _
                ByVal SubEntity As CustomSubEntityGallanex, _
                ByVal FilterFieldName As String, _
                ByVal FilterValue As String, _
                ByVal Preferences As PreferencesDataSet) As String


        Try

            Do Until RawTextString.IndexOf(LeftBracket) = -1

                Dim FieldNameStart As Integer = -1
                Dim FieldNameEnd As Integer = -1
                Dim FieldName As String

                FieldNameStart = RawTextString.IndexOf(LeftBracket)
                FieldNameEnd = RawTextString.IndexOf(RightBracket, FieldNameStart + LeftBracket.Length)
                If FieldNameStart <> -1 And FieldNameEnd <> -1 Then

                    FieldName = RawTextString.Substring(FieldNameStart + LeftBracket.Length, FieldNameEnd - FieldNameStart - RightBracket.Length)

                    Dim FieldValue As String = String.Empty

                    Dim FieldDescriptor As Act.Framework.CustomEntities.CustomEntityFieldDescriptor = Nothing

                    ' Only the text after the first "." is used to find the descriptor, so
                    ' "Order.Total" looks up "Total". A name with no dot gives IndexOf = -1, so
                    ' the start is 0 and the whole name is used.
                    FieldDescriptor = CustomSubEntity.GetFieldDescriptorByANYString(FieldName.Substring(FieldName.IndexOf(".") + 1), SubEntityManager)
                    ' An unknown field is not an error here. Its placeholder is blanked with
                    ' EmptyReturnString in the Else branch.
                    If FieldDescriptor Is Nothing = False Then

                        ' Each formatted case reads a composite format string from the
                        ' preferences. If none is stored, it writes a default back into the
                        ' preferences, so later merges reuse that value.
                        Select Case FieldDescriptor.ACTFieldType

                            Case ACTFieldType.Html


                                Try

                                    FieldValue = CStr(FieldDescriptor.GetValue(SubEntity))
                                    ' HTML-type values are passed through the RTF-to-text
                                    ' converter with a new RichTextBox. If either read or the
                                    ' conversion throws, EmptyReturnString is used instead.
                                    FieldValue = RTF.ConvertRTFtoTXT(CStr(FieldDescriptor.GetValue(SubEntity)), New System.Windows.Forms.RichTextBox)

                                Catch exp As Exception

                                    FieldValue = EmptyReturnString

                                End Try

                            Case ACTFieldType.TextArea

                                ' Text-area values are taken as they are, with no conversion.
                                Try

                                    FieldValue = CStr(FieldDescriptor.GetValue(SubEntity))

                                Catch exp As Exception

                                    FieldValue = EmptyReturnString

                                End Try

                            Case ACTFieldType.AnnualEvent
                                ' The default "{0:d}" gives the short date pattern of the current
                                ' culture.
                                Dim strDataType As String = Preferences.GetValue("FieldDataType.AnnualEvent")

                                If strDataType = String.Empty Then
                                    Preferences.SetValue("FieldDataType.AnnualEvent", "{0:d}")
                                    strDataType = "{0:d}"
                                End If

                                FieldValue = String.Format(strDataType, FieldDescriptor.GetValue(SubEntity))

                            Case ACTFieldType.Currency
                                ' The default "{0:c}" gives the current culture's currency format.
                                Dim strDataType As String = Preferences.GetValue("FieldDataType.Currency")

                                If strDataType = String.Empty Then
                                    Preferences.SetValue("FieldDataType.Currency", "{0:c}")
                                    strDataType = "{0:c}"
                                End If

                                FieldValue = String.Format(strDataType, FieldDescriptor.GetValue(SubEntity))


                            Case ACTFieldType.Date
                                ' A Date field also defaults to the short date pattern "{0:d}",
                                ' under its own preference key.
                                Dim strDataType As String = Preferences.GetValue("FieldDataType.Date")

                                If strDataType = String.Empty Then
                                    Preferences.SetValue("FieldDataType.Date", "{0:d}")
                                    strDataType = "{0:d}"
                                End If

                                FieldValue = String.Format(strDataType, FieldDescriptor.GetValue(SubEntity))


                            Case ACTFieldType.DateTime
                                ' The default "{0:G}" gives the general pattern, a short date
                                ' followed by a long time.
                                Dim strDataType As String = Preferences.GetValue("FieldDataType.DateTime")

                                If strDataType = String.Empty Then
                                    Preferences.SetValue("FieldDataType.DateTime", "{0:G}")
                                    strDataType = "{0:G}"
                                End If

                                FieldValue = String.Format(strDataType, FieldDescriptor.GetValue(SubEntity))

                            Case ACTFieldType.Time
                                ' The default "{0:t}" gives the short time pattern only.
                                Dim strDataType As String = Preferences.GetValue("FieldDataType.Time")

                                If strDataType = String.Empty Then
                                    Preferences.SetValue("FieldDataType.Time", "{0:t}")
                                    strDataType = "{0:t}"
                                End If

                                FieldValue = String.Format(strDataType, FieldDescriptor.GetValue(SubEntity))

                            Case ACTFieldType.Decimal
                                ' The default "{0:n}" gives group separators and the culture's
                                ' default number of decimal places.
                                Dim strDataType As String = Preferences.GetValue("FieldDataType.Decimal")

                                If strDataType = String.Empty Then
                                    Preferences.SetValue("FieldDataType.Decimal", "{0:n}")
                                    strDataType = "{0:n}"
                                End If

                                FieldValue = String.Format(strDataType, FieldDescriptor.GetValue(SubEntity))

                            Case ACTFieldType.Number
                                ' The default "{0:n0}" gives group separators and no decimals. In
                                ' en-US, 1234 becomes "1,234".
                                Dim strDataType As String = Preferences.GetValue("FieldDataType.Number")

                                If strDataType = String.Empty Then
                                    Preferences.SetValue("FieldDataType.Number", "{0:n0}")
                                    strDataType = "{0:n0}"
                                End If

                                FieldValue = String.Format(strDataType, FieldDescriptor.GetValue(SubEntity))

                            Case ACTFieldType.YesNo

                                Try
                                    ' The preference holds two labels separated by a colon: the
                                    ' true label first, then the false label. For example,
                                    ' "Yes:No" gives "Yes" or "No".
                                    Dim strDataType As String = Preferences.GetValue("FieldDataType.YesNo")

                                    If strDataType = String.Empty Then
                                        Preferences.SetValue("FieldDataType.YesNo", "TRUE:FALSE")
                                        strDataType = "TRUE:FALSE"
                                    End If


                                    If FieldDescriptor.GetValue(SubEntity) = True Then

                                        ' If the preference has no colon, IndexOf returns -1 and
                                        ' Substring(0, -1) throws. The catch below then falls back
                                        ' to the raw value's ToString.
                                        FieldValue = strDataType.Substring(0, strDataType.IndexOf(":"))

                                    Else

                                        ' With no colon, IndexOf + 1 is 0, so a false value gets
                                        ' the whole preference string.
                                        FieldValue = strDataType.Substring(strDataType.IndexOf(":") + 1)

                                    End If


                                Catch exp As Exception

                                    ' If the format can't be applied, the value's plain ToString
                                    ' is used, for example "True".
                                    FieldValue = FieldDescriptor.GetValue(SubEntity).ToString()

                                End Try

                            Case Else


                                Try

                                    ' For any other type, ToString is tried first. If that throws,
                                    ' for example on a null value, the raw value is assigned
                                    ' through implicit conversion.
                                    FieldValue = FieldDescriptor.GetValue(SubEntity).ToString()

                                Catch exp As Exception

                                    FieldValue = FieldDescriptor.GetValue(SubEntity)

                                End Try

                        End Select

                        ' In Visual Basic, = treats a Nothing string as equal to "", so both null
                        ' and empty values become EmptyReturnString.
                        If (FieldValue = String.Empty) Then

                            FieldValue = EmptyReturnString

                        End If

                        ' Every copy of this placeholder gets the formatted value in one call.
                        RawTextString = RawTextString.Replace(LeftBracket & FieldName & RightBracket, FieldValue)

                    Else

                        RawTextString = RawTextString.Replace(LeftBracket & FieldName & RightBracket, EmptyReturnString)

                    End If


                Else

                    Exit Do

                End If

            Loop

            Return RawTextString

        Catch exp As Exception

            LogError.Write(exp, "MergeStringUsingBrackets")

        End Try

        Return String.Empty


    End Function

    ''' <summary>
    ''' Reads a template file and merges it against a custom sub-entity. The file's text is read in
    ''' full and handed to the matching MergeStringUsingBrackets overload.
    ''' </summary>
    Public Function MergeTemplateUsingBrackets( _
                                   ByVal TemplateNameAndPath As String, _
                                   ByVal LeftBracket As String, _
                                   ByVal RightBracket As String, _
                                   ByVal cSubItem As CustomSubEntityGallanex, _
                                   ByVal PreferencesPrint As PreferencesDataSet _
                                   ) As String

        Try

            ' A missing file throws here, but the catch below also handles it. It is logged, and
            ' EmptyReturnString is returned instead of the exception reaching the caller.
            If (File.Exists(TemplateNameAndPath) = False) Then

                Throw New FileNotFoundException("File was not found.")

            End If


            ' Encoding.Default is the system code page. With detection switched on, a byte order
            ' mark in the file takes precedence over it.
            Dim objStreamReader As StreamReader = New StreamReader(TemplateNameAndPath, System.Text.Encoding.Default, True)
            Dim BodyString As String = objStreamReader.ReadToEnd

            'close file
            objStreamReader.Close()

            ' The reader is already closed here, so the file is not held open while the fields are
            ' looked up.
            BodyString = MergeStringUsingBrackets(BodyString, LeftBracket, RightBracket, cSubItem, PreferencesPrint)


            Return BodyString

        Catch exp As Exception

            LogError.Write(exp, "MergeTemplate:MergeUsingBrackets")

        End Try

        Return EmptyReturnString


    End Function
    ''' <summary>
    ''' Contact version of the template merge. It uses the same file checks and reading, then hands
    ''' off to the contact string merge.
    ''' </summary>
    Public Function MergeTemplateUsingBrackets( _
                                 ByVal TemplateNameAndPath As String, _
                                 ByVal LeftBracket As String, _
                                 ByVal RightBracket As String, _
                               ByVal cContact As Contact, _
                              ByVal PreferencesPrint As PreferencesDataSet _
                                 ) As String


        Try

            If (File.Exists(TemplateNameAndPath) = False) Then

                Throw New FileNotFoundException("File was not found.")

            End If


            Dim objStreamReader As StreamReader = New StreamReader(TemplateNameAndPath, System.Text.Encoding.Default, True)
            Dim BodyString As String = objStreamReader.ReadToEnd

            'close file
            objStreamReader.Close()

            ' Values come from Contacts.GetTableValue through the contact overload, with the
            ' preferences passed along.
            BodyString = MergeStringUsingBrackets(BodyString, LeftBracket, RightBracket, cContact, PreferencesPrint)

            Return BodyString

        Catch exp As Exception

            LogError.Write(exp, "MergeTemplate:MergeUsingBrackets")

        End Try

        Return EmptyReturnString


    End Function
    ''' <summary>
    ''' Company version of the template merge. It uses the same file checks and reading, then hands
    ''' off to the company string merge.
    ''' </summary>
    Public Function MergeTemplateUsingBrackets( _
                        ByVal TemplateNameAndPath As String, _
                        ByVal LeftBracket As String, _
                        ByVal RightBracket As String, _
                      ByVal cCompany As Act.Framework.Companies.Company, _
                     ByVal PreferencesPrint As PreferencesDataSet _
                        ) As String


        Try

            If (File.Exists(TemplateNameAndPath) = False) Then

                Throw New FileNotFoundException("File was not found.")

            End If

            Dim objStreamReader As StreamReader = New StreamReader(TemplateNameAndPath, System.Text.Encoding.Default, True)
            Dim BodyString As String = objStreamReader.ReadToEnd

            'close file
            objStreamReader.Close()

            ' The preferences are passed on to the company overload.
            BodyString = MergeStringUsingBrackets(BodyString, LeftBracket, RightBracket, cCompany, PreferencesPrint)

            Return BodyString

        Catch exp As Exception

            LogError.Write(exp, "MergeTemplate:MergeUsingBrackets")

        End Try

        Return EmptyReturnString


    End Function

#End Region


#End Region


#End Region


End Class
