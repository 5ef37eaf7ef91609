' Fills placeholders in template text with values from a contact or a custom sub-entity record,
' and checks whether a Word document holds a named variable. The public entry points,
' GetMessageBody and GetMessageBodyFromHTML, call MergeTemplateUsingBrackets to read a template
' file from disk. It passes the text to a MergeStringUsingBrackets overload, which scans for a
' left and right bracket pair and replaces each placeholder with a looked-up value. Several
' results rely on class members such as CurrentContact, Entity, HostFramework and
' EmptyReturnString. Failures are logged with LogError and become an empty result. The formula
' merge is the exception: it passes ACTFieldNotFound on to its caller.
Imports Microsoft.Office.Interop

Imports System.IO

Imports Act.Framework.Global
Imports Act.Framework.Contacts
Imports Act.Framework.ScriptLibrary
Imports Act.Framework.Items
Imports Act.Framework.Database
Imports Act.Framework.CustomEntities

Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.Outlook
Imports Gallanex.Common.Classes


Partial Public Class MergeDocuments

#Region "Shared Functions"

    ''' <summary>
    ''' Checks if variable exists in word doc
    ''' </summary>
    ''' <param name="strVarName">Variable name</param>
    ''' <param name="wrdDoc">Word Document</param>
    ''' <returns>True /  False</returns>
    Function VariableExists(ByVal strVarName As String, ByVal wrdDoc As Word.Document) As Boolean

        ' Names are compared after both sides are lowercased, so "Total" matches "TOTAL", and the
        ' loop stops at the first match. If no variable matches, or the document has none, the
        ' return value is never assigned and keeps VB's default of False.
        Dim Var As Word.Variable
        For Each Var In wrdDoc.Variables
            If LCase(strVarName) = LCase(Var.Name) Then
                VariableExists = True
                Exit For
            End If
        Next

    End Function

    ''' <summary>
    ''' For Standard Letters populates the mail body text box
    ''' </summary>
    ''' <param name="TemplatePath"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetMessageBody(ByVal TemplatePath As String) As String
        ' The template file is merged against CurrentContact using literal "<<" and ">>" brackets.
        ' A missing file or a merge error is logged by the inner calls, which return an empty
        ' value, so this method does not throw to its caller.
        Try
            Dim mergedString As String = String.Empty

            mergedString = MergeTemplateUsingBrackets(TemplatePath, "<<", ">>", CurrentContact)
            Return mergedString

        Catch ex As Exception
            LogError.Write(ex, "MergeTemplate:GetMessageBody")
        End Try
        Return ""
    End Function

    ''' <summary>
    ''' Merging runs in two passes because placeholders in HTML text may be entity-encoded as
    ''' "&amp;lt;&amp;lt;Name&amp;gt;&amp;gt;" or written literally as "&lt;&lt;Name&gt;&gt;". The
    ''' first pass reads the file and fills the encoded form. The second works only on the merged
    ''' string and fills any literal brackets that remain. Both passes resolve fields against the
    ''' given sub-entity.
    ''' </summary>
    Public Function GetMessageBodyFromHTML(ByVal TemplatePath As String, ByVal cSubItem As CustomSubEntityGallanex) As String
        Try
            Dim mergedString As String = String.Empty

            ' This pass must come first because only MergeTemplateUsingBrackets reads the file;
            ' the second pass needs its output as input.
            mergedString = MergeTemplateUsingBrackets(TemplatePath, "&lt;&lt;", "&gt;&gt;", cSubItem)
            mergedString = MergeStringUsingBrackets(mergedString, "<<", ">>", cSubItem)
            Return mergedString

        Catch ex As Exception
            LogError.Write(ex, "MergeTemplate:GetMessageBodyFromHTML")
        End Try
        Return ""
    End Function

    ''' <summary>
    ''' Uses the same two-pass scheme as the sub-entity overload, but each field is resolved against
    ''' CurrentContact.
    ''' </summary>
    Public Function GetMessageBodyFromHTML(ByVal TemplatePath As String) As String
        Try
            Dim mergedString As String = String.Empty

            mergedString = MergeTemplateUsingBrackets(TemplatePath, "&lt;&lt;", "&gt;&gt;", CurrentContact)
            mergedString = MergeStringUsingBrackets(mergedString, "<<", ">>", CurrentContact)
            Return mergedString

        Catch ex As Exception
            LogError.Write(ex, "MergeTemplate:GetMessageBodyFromHTML")
        End Try
        Return ""
    End Function

    ''' <summary>
    ''' Values come from MergeACTFieldforMathFormula, resolved against the class member Entity
    ''' rather than a parameter. ACTFieldNotFound is rethrown so a caller can tell a missing field
    ''' apart from an empty value. Any other error is logged, and the whole result becomes
    ''' String.Empty.
    ''' </summary>
    Public Function MergeStringforMathForumla(ByVal RawTextString As String, ByVal LeftBracket As String, ByVal RightBracket As String) As String
        Try
            Dim l, r As Integer

            ' Each pass takes the first left bracket and the right bracket after it. Replace then removes
            ' every copy of that placeholder at once, so a field that repeats is looked up
            ' only once. A left bracket with no right bracket ends the loop and leaves the
            ' rest of the text as it is.
            While RawTextString.IndexOf(LeftBracket) <> -1
                l = -1 : r = -1
                l = RawTextString.IndexOf(LeftBracket)
                r = RawTextString.IndexOf(RightBracket, l + LeftBracket.Length)
                ' The loop condition guarantees that the left bracket was found, so only a missing
                ' right bracket leads to the Exit While.
                If (l <> -1 And r <> -1) Then
                    Dim strACTField As String = RawTextString.Substring(RawTextString.IndexOf(LeftBracket) + LeftBracket.Length, r - RawTextString.IndexOf(LeftBracket) - LeftBracket.Length)
                    RawTextString = RawTextString.Replace(LeftBracket & strACTField & RightBracket, MergeACTFieldforMathFormula(strACTField, Entity))
                Else
                    Exit While
                End If
            End While
            Return RawTextString
        Catch ex As ExceptionCustom.ACTFieldNotFound
            Throw ex
        Catch ex As Exception
            LogError.Write(ex, "MergeStringUsingBrackets:cSubItem")
            Return String.Empty
        End Try
    End Function

    ''' <summary>
    ''' Each placeholder is resolved through MergeACTField, with the raw text between the brackets
    ''' passed as the field name. Spaces inside the brackets therefore become part of the name:
    ''' "&lt;&lt; Name &gt;&gt;" looks up " Name ". Because Replace fills every copy at once, a
    ''' field that repeats is resolved only once.
    ''' </summary>
    Public Function MergeStringUsingBrackets(ByVal RawTextString As String, ByVal LeftBracket As String, ByVal RightBracket As String, ByVal cSubItem As CustomSubEntityGallanex) As String
        Try
            Dim l, r As Integer

            While RawTextString.IndexOf(LeftBracket) <> -1
                l = -1 : r = -1
                l = RawTextString.IndexOf(LeftBracket)
                r = RawTextString.IndexOf(RightBracket, l + LeftBracket.Length)
                If (l <> -1 And r <> -1) Then
                    ' The right bracket is searched for after the left one. For example, "Hi <<Name>>"
                    ' gives l=3 and r=9, so the length is 9-3-2=4 and the field is "Name".
                    Dim strACTField As String = RawTextString.Substring(l + LeftBracket.Length, r - l - LeftBracket.Length)
                    RawTextString = RawTextString.Replace(LeftBracket & strACTField & RightBracket, MergeACTField(strACTField, strACTField, cSubItem))
                Else
                    Exit While
                End If
            End While
            Return RawTextString
        Catch ex As Exception
            LogError.Write(ex, "MergeStringUsingBrackets:cSubItem")
            Return String.Empty
        End Try
    End Function

    ''' <summary>
    ''' Field values come from Contacts.GetTableValue with HostFramework and the text between the
    ''' brackets as the field name. The scan, replace and exit rules match the sub-entity overload.
    ''' </summary>
    Public Function MergeStringUsingBrackets(ByVal RawTextString As String, ByVal LeftBracket As String, ByVal RightBracket As String, ByVal cContact As Contact) As String
        Try
            Dim l, r As Integer

            While RawTextString.IndexOf(LeftBracket) <> -1
                l = -1 : r = -1
                l = RawTextString.IndexOf(LeftBracket)
                r = RawTextString.IndexOf(RightBracket, l + LeftBracket.Length)
                If (l <> -1 And r <> -1) Then
                    Dim strACTField As String = RawTextString.Substring(l + LeftBracket.Length, r - l - RightBracket.Length)
                    RawTextString = RawTextString.Replace(LeftBracket & strACTField & RightBracket, Contacts.GetTableValue(HostFramework, strACTField, CurrentContact, ""))
                Else
                    Exit While
                End If
            End While
            Return RawTextString
        Catch ex As Exception
            LogError.Write(ex, "MergeStringUsingBrackets")
            Return String.Empty
        End Try
    End Function

    ''' <summary>
    ''' Each placeholder is resolved to a field descriptor of the sub-entity manager, then formatted
    ''' according to the field's type. Number, date, currency and yes/no values are shaped by format
    ''' strings stored in Preferences.
    ''' </summary>
    Public Function MergeStringUsingBrackets(ByVal RawTextString As String, ByVal LeftBracket As String, ByVal RightBracket As String, ByVal Contact As Contact, ByVal SubEntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex), ByVal SubEntity As CustomSubEntityGallanex, ByVal FilterFieldName As String, ByVal FilterValue As String) As String
        Try
            Dim bracketLeftPosition, bracketRightPosition As Integer

            While RawTextString.IndexOf(LeftBracket) <> -1
                bracketLeftPosition = -1 : bracketRightPosition = -1
                bracketLeftPosition = RawTextString.IndexOf(LeftBracket)
                bracketRightPosition = RawTextString.IndexOf(RightBracket, bracketLeftPosition + LeftBracket.Length)
                If (bracketLeftPosition <> -1 And bracketRightPosition <> -1) Then
                    Dim strACTField As String = RawTextString.Substring(bracketLeftPosition + LeftBracket.Length, bracketRightPosition - bracketLeftPosition - RightBracket.Length)
                    Dim strNewValue As String = String.Empty

                    Dim fieldDescriptor As CustomEntityFieldDescriptor = Nothing
                    ' Only the text after the first dot is used to find the descriptor, so
                    ' "Project.Status" looks up "Status". A name without a dot gives IndexOf = -1,
                    ' so +1 = 0 and the whole name is used.
                    fieldDescriptor = CustomSubEntity.GetFieldDescriptorByANYString(strACTField.Substring(strACTField.IndexOf(".") + 1), SubEntityManager)

                    If Not fieldDescriptor Is Nothing Then
                        Select Case fieldDescriptor.ACTFieldType

                            ' RTF content is converted to plain text through a new RichTextBox. If
                            ' the value cannot be read or converted, EmptyReturnString is used
                            ' instead.
                            Case FieldDataType.RTF
                                Try
                                    strNewValue = CType(fieldDescriptor.GetValue(SubEntity), String)
                                    strNewValue = RTF.ConvertRTFtoTXT(CType(fieldDescriptor.GetValue(SubEntity), String), New Windows.Forms.RichTextBox)
                                Catch ex As Exception
                                    strNewValue = EmptyReturnString
                                End Try

                            Case FieldDataType.Calculated
                                Try
                                    strNewValue = CType(fieldDescriptor.GetValue(SubEntity), String)
                                Catch ex As Exception
                                    strNewValue = EmptyReturnString
                                End Try

                            ' Each typed case reads a composite format string from Preferences
                            ' under "FieldDataType.<type>". If that entry is empty, the default is
                            ' written back to Preferences before use, so later merges read it from
                            ' there. Because the preference is a full composite string, it may add
                            ' literal text around {0}.
                            Case FieldDataType.AnnualEvent
                                Dim formatString As String = Preferences.GetValue("FieldDataType.AnnualEvent")
                                If formatString = String.Empty Then : Preferences.SetValue("FieldDataType.AnnualEvent", "{0:d}") : formatString = "{0:d}"
                                End If
                                strNewValue = String.Format(formatString, fieldDescriptor.GetValue(SubEntity))

                            ' With the default "{0:c}", a value of 1234.5 is formatted as the
                            ' current culture's currency, for example "$1,234.50" under en-US.
                            Case FieldDataType.Currency
                                Dim formatString As String = Preferences.GetValue("FieldDataType.Currency")
                                If formatString = String.Empty Then : Preferences.SetValue("FieldDataType.Currency", "{0:c}") : formatString = "{0:c}"
                                End If
                                strNewValue = String.Format(formatString, fieldDescriptor.GetValue(SubEntity))

                            Case FieldDataType.Date
                                Dim formatString As String = Preferences.GetValue("FieldDataType.Date")
                                If formatString = String.Empty Then : Preferences.SetValue("FieldDataType.Date", "{0:d}") : formatString = "{0:d}"
                                End If
                                strNewValue = String.Format(formatString, fieldDescriptor.GetValue(SubEntity))

                            Case FieldDataType.DateTime
                                Dim formatString As String = Preferences.GetValue("FieldDataType.DateTime")
                                If formatString = String.Empty Then : Preferences.SetValue("FieldDataType.DateTime", "{0:d}") : formatString = "{0:d}"
                                End If
                                strNewValue = String.Format(formatString, fieldDescriptor.GetValue(SubEntity))

                            Case FieldDataType.Time
                                Dim formatString As String = Preferences.GetValue("FieldDataType.Time")
                                If formatString = String.Empty Then : Preferences.SetValue("FieldDataType.Time", "{0:t}") : formatString = "{0:t}"
                                End If
                                strNewValue = String.Format(formatString, fieldDescriptor.GetValue(SubEntity))

                            Case FieldDataType.Decimal
                                Dim formatString As String = Preferences.GetValue("FieldDataType.Decimal")
                                If formatString = String.Empty Then : Preferences.SetValue("FieldDataType.Decimal", "{0:n}") : formatString = "{0:n}"
                                End If
                                strNewValue = String.Format(formatString, fieldDescriptor.GetValue(SubEntity))

                            ' The default "{0:n0}" uses group separators and no decimals, so 12345
                            ' becomes "12,345" under en-US.
                            Case FieldDataType.Number
                                Dim formatString As String = Preferences.GetValue("FieldDataType.Number")
                                If formatString = String.Empty Then : Preferences.SetValue("FieldDataType.Number", "{0:n0}") : formatString = "{0:n0}"
                                End If
                                strNewValue = String.Format(formatString, fieldDescriptor.GetValue(SubEntity))

                            ' The preference holds "true text:false text". Text before the first
                            ' colon is used for True and text after it for False, so "TRUE:FALSE"
                            ' gives "TRUE" for True. If the string has no colon, Substring(0, -1)
                            ' throws for a True value, and the catch falls back to the raw value's
                            ' ToString.
                            Case FieldDataType.YesNo
                                Try
                                    Dim formatString As String = Preferences.GetValue("FieldDataType.YesNo") 'yes:no
                                    If formatString = String.Empty Then : Preferences.SetValue("FieldDataType.YesNo", "TRUE:FALSE") : formatString = "TRUE:FALSE"
                                    End If
                                    If fieldDescriptor.GetValue(SubEntity) = True Then
                                        strNewValue = formatString.Substring(0, formatString.IndexOf(":"))
                                    Else
                                        strNewValue = formatString.Substring(formatString.IndexOf(":") + 1)
                                    End If
                                Catch ex As Exception
                                    strNewValue = fieldDescriptor.GetValue(SubEntity).ToString
                                End Try

                            ' Other types use ToString on the value. If that throws, for example
                            ' on a null value, CType gives Nothing, and Replace treats Nothing as
                            ' an empty replacement, so the placeholder is removed.
                            Case Else
                                Try
                                    strNewValue = fieldDescriptor.GetValue(SubEntity).ToString
                                Catch ex As Exception
                                    strNewValue = CType(fieldDescriptor.GetValue(SubEntity), String)
                                End Try
                        End Select
                        ' Replace fills every copy of this placeholder at once, so the next pass
                        ' begins at a different left bracket.
                        RawTextString = RawTextString.Replace(LeftBracket & strACTField & RightBracket, strNewValue)
                    Else
                        ' A name with no matching descriptor is still replaced with
                        ' EmptyReturnString. Without this, IndexOf would find the same placeholder
                        ' on every pass and the loop would never end.
                        RawTextString = RawTextString.Replace(LeftBracket & strACTField & RightBracket, EmptyReturnString)
                    End If

                Else
                    Exit While
                End If
            End While
            Return RawTextString
        Catch ex As Exception
            LogError.Write(ex, "MergeStringUsingBrackets")
            Return String.Empty
        End Try
    End Function

    ''' <summary>
    ''' A missing file raises FileNotFoundException inside this Try. It is logged under the same
    ''' label as other errors, and the caller receives EmptyReturnString rather than an exception.
    ''' </summary>
    Public Function MergeTemplateUsingBrackets(ByVal TemplateNameAndPath As String, ByVal LeftBracket As String, ByVal RightBracket As String, ByVal cSubItem As CustomSubEntityGallanex) As String
        Try
            'check if the file / template exists
            If Not File.Exists(TemplateNameAndPath) Then
                Throw New FileNotFoundException("File was not found.")
            End If
            'read in the template
            Dim sr As New StreamReader(TemplateNameAndPath, System.Text.Encoding.Default, True)
            ' The reader uses Encoding.Default with byte-order-mark detection turned on. A file
            ' with a BOM is read in the encoding the mark names, and any other file is read in the
            ' system default code page. The whole template is loaded into one string.
            Dim rawstring As String = sr.ReadToEnd()
            sr.Close()

            Dim mergedString As String
            mergedString = MergeStringUsingBrackets(rawstring, LeftBracket, RightBracket, cSubItem)

            Return mergedString

        Catch ex As Exception
            LogError.Write(ex, "MergeTemplate:MergeUsingBrackets")
        End Try
        Return EmptyReturnString
    End Function

    ''' <summary>
    ''' Reads and checks the file the same way as the sub-entity overload, but merges the text with
    ''' the contact overload of MergeStringUsingBrackets.
    ''' </summary>
    Public Function MergeTemplateUsingBrackets(ByVal TemplateNameAndPath As String, ByVal LeftBracket As String, ByVal RightBracket As String, ByVal cContact As Contact) As String

        Try
            If Not File.Exists(TemplateNameAndPath) Then
                Throw New FileNotFoundException("File was not found.")
            End If
            ' As in the other overload, a byte-order mark overrides Encoding.Default when the file
            ' is read.
            Dim sr As New StreamReader(TemplateNameAndPath, System.Text.Encoding.Default, True)
            Dim rawstring As String = sr.ReadToEnd()
            sr.Close()

            Dim mergedString As String
            mergedString = MergeStringUsingBrackets(rawstring, LeftBracket, RightBracket, cContact)

            Return mergedString
        Catch ex As Exception
            LogError.Write(ex, "MergeTemplate:MergeUsingBrackets")
        End Try
        Return EmptyReturnString
    End Function

#End Region

End Class
