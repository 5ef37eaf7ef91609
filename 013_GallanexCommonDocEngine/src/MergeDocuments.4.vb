Imports Microsoft.Office.Interop

Imports Act.Framework.Contacts
Imports Act.Framework.Groups
Imports Act.Framework.Companies
Imports Act.Framework.Activities
Imports Act.Framework.Opportunities
Imports Act.Framework.Campaigns
Imports Act.Framework.Policies.Policy
Imports Act.Framework.CustomEntities
Imports Act.Framework.Attachments
Imports Act.Framework


Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Classes.ExceptionCustom

Imports System.Text

Partial Public Class MergeDocuments

    ''' <summary>
    ''' Scans the document's Variables collection one by one and reports whether any variable has
    ''' the given name, ignoring case. VarExists starts as the Boolean default False, so a document
    ''' with no variables, or with no match, returns False.
    ''' </summary>
    Public Function VariableExists(ByVal strVarName As String, ByVal wrdDoc As Word.Document) As Boolean
        Dim VarExists As Boolean
        Dim wrdVar As Word.Variable

        For Each wrdVar In wrdDoc.Variables
            ' Both sides go through LCase, so "ClientName" matches a variable stored as
            ' "clientname". The loop stops at the first match because one hit settles the answer.
            If LCase(strVarName) = LCase(wrdVar.Name) Then
                VarExists = True
                Exit For
            End If
        Next

        Return VarExists
    End Function

#Region "Properties"
    ''' <summary>
    ''' This property will return the source code body text.  It will not include any sources code merged fields
    ''' </summary>
    ''' <param name="TemplatePath"></param>
    ''' <param name="PreferencesPrint"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetMessageBody(ByVal TemplatePath As String, ByVal PreferencesPrint As PreferencesDataSet) As String
        ' Merges the template file with literal << >> placeholders against CurrentContact, so the
        ' contact overloads of MergeTemplateUsingBrackets and MergeStringUsingBrackets do the
        ' lookups.
        Try
            Dim RawMessageBody As String = String.Empty


            ' MergeTemplateUsingBrackets catches its own errors, including a missing file, and
            ' returns EmptyReturnString. In those cases this method returns that value, not the ""
            ' below.
            RawMessageBody = MergeTemplateUsingBrackets(TemplatePath, "<<", ">>", CurrentContact, PreferencesPrint)


            Return RawMessageBody

        Catch ex As Exception
            ' Only exceptions that escape the merge call reach this handler. The method then logs
            ' and falls through to return "".
            Gallanex.Common.Utilities.LogError.Write(ex, "MergeTemplate:GetMessageBody")
        End Try
        Return ""

    End Function
    ''' <summary>
    ''' This property will return the source code body text.  It will not include any sources code merged fields
    ''' </summary>
    ''' <param name="TemplatePath"></param>
    ''' <param name="PreferencesPrint"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetMessageBodyFromHTML(ByVal TemplatePath As String, ByVal cSubItem As CustomSubEntityGallanex, ByVal PreferencesPrint As PreferencesDataSet) As String
        ' Merges against a custom sub-entity item rather than CurrentContact. Both passes below
        ' reach the sub-entity overloads, which resolve values through MergeACTField.
        Try
            Dim RawMessageBody As String = String.Empty


            ' In HTML source a typed << and >> are normally saved as &lt;&lt; and &gt;&gt;, so the
            ' encoded form is merged from the file first. The second pass then merges any
            ' placeholders still written with literal brackets.
            RawMessageBody = MergeTemplateUsingBrackets(TemplatePath, "&lt;&lt;", "&gt;&gt;", cSubItem, PreferencesPrint)

            ' This pass runs on text that the first pass has already merged. A value inserted by
            ' the first pass that itself contains << and >> is therefore treated as a placeholder
            ' here. If the first pass failed, this pass runs on the EmptyReturnString it returned.
            RawMessageBody = MergeStringUsingBrackets(RawMessageBody, "<<", ">>", cSubItem, PreferencesPrint)

            Return RawMessageBody

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "MergeTemplate:GetMessageBodyFromHTML")
        End Try
        Return ""

    End Function
    'Original GetMessageBodyFromHTML 4 Security
    Public Function GetMessageBodyFromHTML(ByVal TemplatePath As String, ByVal PreferencesPrint As PreferencesDataSet) As String
        ' Runs the same two passes as the sub-entity overload, encoded brackets first and then
        ' literal brackets, but merges against CurrentContact. Within placeholders, ContactID
        ' becomes the contact's ID and failing lookups become EmptyReturnString.
        Try
            Dim RawMessageBody As String = String.Empty
            RawMessageBody = MergeTemplateUsingBrackets(TemplatePath, "&lt;&lt;", "&gt;&gt;", CurrentContact, PreferencesPrint)
            RawMessageBody = MergeStringUsingBrackets(RawMessageBody, "<<", ">>", CurrentContact, PreferencesPrint)
            Return RawMessageBody
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "MergeTemplate:GetMessageBodyFromHTML")
        End Try
        Return ""
    End Function
    ''' <summary>
    ''' This function will look for the text between the left and right brackets
    ''' </summary>
    ''' <param name="RawTextString"></param>
    ''' <param name="LeftBracket"></param>
    ''' <param name="RightBracket"></param>
    ''' <param name="PreferencesPrint"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function MergeStringforMathForumla(ByVal RawTextString As String, _
                                        ByVal LeftBracket As String, _
                                        ByVal RightBracket As String, _
                                        ByVal PreferencesPrint As PreferencesDataSet) As String

        Try
            ' Each pass takes the leftmost placeholder and replaces every occurrence of it at
            ' once. The loop ends when no left bracket remains, or when no right bracket follows
            ' it; in that case the rest stays unmerged.
            While RawTextString.IndexOf(LeftBracket) <> -1


                Dim intRBrackPosition As Integer = -1
                Dim intLBrackPosition As Integer = -1


                ' The left-bracket search always succeeds here because the While condition has
                ' just found one, so only the right-bracket result can be -1.
                intLBrackPosition = RawTextString.IndexOf(LeftBracket)
                ' The right bracket is searched for only after the end of the left bracket. This
                ' keeps an overlapping bracket, such as the second character of a doubled bracket,
                ' from closing the placeholder.
                intRBrackPosition = RawTextString.IndexOf(RightBracket, intLBrackPosition + LeftBracket.Length)

                If intLBrackPosition <> -1 And intRBrackPosition <> -1 Then

                    ' Unlike the other overloads, this one computes the length with
                    ' LeftBracket.Length, so the two brackets need not be the same length. For
                    ' "{Qty}*2" with brackets "{" and "}", the left bracket is at 0 and the right
                    ' at 4, giving Substring(1, 4 - 0 - 1) = "Qty".
                    Dim strFieldName As String = RawTextString.Substring(RawTextString.IndexOf(LeftBracket) + LeftBracket.Length, intRBrackPosition - RawTextString.IndexOf(LeftBracket) - LeftBracket.Length)

                    Dim varFieldName As Object


                    ' The value is looked up against Me.Entity, the entity held by this instance,
                    ' rather than against an argument. PreferencesPrint is passed on for
                    ' formatting.
                    varFieldName = MergeACTFieldforMathFormula(strFieldName, Me.Entity, PreferencesPrint)


                    ' The Object result is converted to a string for Replace. Every copy of the
                    ' same placeholder is replaced in this one pass, so repeated uses of a field
                    ' cost only one lookup.
                    RawTextString = RawTextString.Replace(LeftBracket & strFieldName & RightBracket, varFieldName)




                Else
                    Exit While
                End If
            End While

            Return RawTextString


        Catch en As ACTFieldNotFound
            ' ACTFieldNotFound goes back to the caller, so a formula that names an unknown field
            ' fails visibly instead of being evaluated with the field missing. Any other exception
            ' is logged and String.Empty is returned.
            Throw en
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "MergeStringUsingBrackets:cSubItem")
        End Try
        Return String.Empty


    End Function
#End Region
#Region "Copy from DocEngine_HTMLRichTextMerging_Functions.vb"
    ''' <summary>
    ''' This function will look for the text between the left and right brackets
    ''' </summary>
    ''' <param name="RawTextString"></param>
    ''' <param name="LeftBracket"></param>
    ''' <param name="RightBracket"></param>
    ''' <param name="cRow"></param>
    ''' <param name="PreferencesPrint"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overloads Shared Function MergeStringUsingBrackets(ByVal RawTextString As String, _
                                                    ByVal LeftBracket As String, _
                                                    ByVal RightBracket As String, _
                                                    ByVal cRow As System.Data.DataRow, _
                                                    ByVal PreferencesPrint As PreferencesDataSet) As String

        ' Shared overload that fills placeholders from the columns of a DataRow instead of an Act
        ' entity. It uses no instance state, so an unknown column merges as "" rather than
        ' EmptyReturnString.
        Try

            While RawTextString.IndexOf(LeftBracket) <> -1


                Dim intRBrackPosition As Integer = -1
                Dim intLBrackPosition As Integer = -1


                intLBrackPosition = RawTextString.IndexOf(LeftBracket)
                ' As in the other overloads, the right bracket is searched for only after the left
                ' bracket. Text without a closing bracket ends the loop, and that text stays as it
                ' is.
                intRBrackPosition = RawTextString.IndexOf(RightBracket, intLBrackPosition + LeftBracket.Length)

                If intLBrackPosition <> -1 And intRBrackPosition <> -1 Then

                    ' The column lookup uses the name with &nbsp; turned into spaces.
                    ' strFieldNameFull keeps the entity so that Replace still matches the
                    ' placeholder as it is written in the HTML.
                    Dim strFieldName As String = RawTextString.Substring(intLBrackPosition + LeftBracket.Length, intRBrackPosition - intLBrackPosition - RightBracket.Length).Replace("&nbsp;", " ")
                    Dim strFieldNameFull As String = RawTextString.Substring(intLBrackPosition + LeftBracket.Length, intRBrackPosition - intLBrackPosition - RightBracket.Length)

                    ' DataColumnCollection returns Nothing for a name that is not a column, which
                    ' selects the removal branch. For "<<First&nbsp;Name>>", the lookup uses
                    ' "First Name" while the Replace matches the encoded form.
                    If Not cRow.Table.Columns(strFieldName) Is Nothing Then
                        ' The cell value is an Object that is converted to a string for Replace.
                        ' All copies of this placeholder take the same value of the row.
                        RawTextString = RawTextString.Replace(LeftBracket & strFieldNameFull & RightBracket, cRow(strFieldName))
                    Else
                        ' A placeholder without a matching column is deleted from the text rather
                        ' than left in it, so the loop moves on to the next placeholder.
                        RawTextString = RawTextString.Replace(LeftBracket & strFieldNameFull & RightBracket, "")

                    End If


                Else
                    Exit While
                End If
            End While

            Return RawTextString


        Catch ex As Exception
            ' On any exception the partly merged text is thrown away, and the caller receives
            ' String.Empty after the error is logged.
            Gallanex.Common.Utilities.LogError.Write(ex, "MergeStringUsingBrackets:cRow")
        End Try
        Return String.Empty


    End Function

    ''' <summary>
    ''' This function will look for the text between the left and right brackets
    ''' </summary>
    ''' <param name="RawTextString"></param>
    ''' <param name="LeftBracket"></param>
    ''' <param name="RightBracket"></param>
    ''' <param name="cSubItem"></param>
    ''' <param name="PreferencesPrint"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overloads Function MergeStringUsingBrackets(ByVal RawTextString As String, _
                                            ByVal LeftBracket As String, _
                                            ByVal RightBracket As String, _
                                            ByVal cSubItem As CustomSubEntityGallanex, _
                                            ByVal PreferencesPrint As PreferencesDataSet) As String

        ' Resolves each placeholder through MergeACTField against the given sub-entity item. The
        ' placeholder text is passed as both of its first two arguments.
        Try

            While RawTextString.IndexOf(LeftBracket) <> -1


                Dim intRBrackPosition As Integer = -1
                Dim intLBrackPosition As Integer = -1


                intLBrackPosition = RawTextString.IndexOf(LeftBracket)
                intRBrackPosition = RawTextString.IndexOf(RightBracket, intLBrackPosition + LeftBracket.Length)

                If intLBrackPosition <> -1 And intRBrackPosition <> -1 Then

                    ' The length subtracts RightBracket.Length, so both brackets must be the same
                    ' length. For "<<Name>>" the brackets sit at 0 and 6, giving Substring(2, 6 -
                    ' 0 - 2) = "Name". The right bracket is searched for after the left one, so a
                    ' right bracket earlier in the text is skipped.
                    Dim strFieldName As String = RawTextString.Substring(intLBrackPosition + LeftBracket.Length, intRBrackPosition - intLBrackPosition - RightBracket.Length)

                    ' MergeACTField has no local Try around it. If it throws, control goes to the
                    ' outer handler, and the whole text comes back as String.Empty instead of one
                    ' placeholder merging empty.
                    Dim strfieldValue As String = MergeACTField(strFieldName, strFieldName, cSubItem, PreferencesPrint)


                    ' The placeholder is rebuilt from the extracted name, so Replace matches
                    ' exactly the text found and also every later copy of it.
                    RawTextString = RawTextString.Replace(LeftBracket & strFieldName & RightBracket, strfieldValue)




                Else
                    Exit While
                End If
            End While

            Return RawTextString


        Catch ex As Exception
            ' This handler logs under the tag "MergeStringUsingBrackets:cSubItem", which sets this
            ' overload apart from the others in the log.
            Gallanex.Common.Utilities.LogError.Write(ex, "MergeStringUsingBrackets:cSubItem")
        End Try
        Return String.Empty


    End Function
    Public Overloads Function MergeStringUsingBrackets(ByVal RawTextString As String,
                                                    ByVal LeftBracket As String,
                                                    ByVal RightBracket As String,
                                                    ByVal cActivity As Activity,
                                                    ByVal PreferencesDataSet As PreferencesDataSet) As String

        ' Activity values come from Activities.GetTableValue with HostFramework and String.Empty
        ' as its last argument. Unlike the contact overload, there is no special case for IDs, and
        ' the preferences argument is not passed on.
        Try

            While RawTextString.IndexOf(LeftBracket) <> -1


                Dim intRBrackPosition As Integer = -1
                Dim intLBrackPosition As Integer = -1


                intLBrackPosition = RawTextString.IndexOf(LeftBracket)
                intRBrackPosition = RawTextString.IndexOf(RightBracket, intLBrackPosition + LeftBracket.Length)

                If intLBrackPosition <> -1 And intRBrackPosition <> -1 Then
                    Dim strFieldName As String = RawTextString.Substring(intLBrackPosition + LeftBracket.Length, intRBrackPosition - intLBrackPosition - RightBracket.Length)
                    ' As in the contact overload, a failing lookup merges as EmptyReturnString
                    ' instead of emptying the whole result.
                    Try
                        If Not strFieldName.Contains("/") Then RawTextString = RawTextString.Replace(LeftBracket & strFieldName & RightBracket, Gallanex.Common.Classes.Activities.GetTableValue(HostFramework, strFieldName, cActivity, String.Empty))
                    Catch ex As Exception
                        RawTextString = RawTextString.Replace(LeftBracket & strFieldName & RightBracket, EmptyReturnString)
                    End Try
                Else
                    Exit While
                End If
            End While 'merge field is still found
            Return RawTextString
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "MergeStringUsingBrackets")
        End Try
        Return String.Empty
    End Function
    Public Overloads Function MergeStringUsingBrackets(ByVal RawTextString As String,
                                                        ByVal LeftBracket As String,
                                                        ByVal RightBracket As String,
                                                        ByVal cContact As Contact,
                                                        ByVal PreferencesDataSet As PreferencesDataSet) As String

        Try

            While RawTextString.IndexOf(LeftBracket) <> -1


                Dim intRBrackPosition As Integer = -1
                Dim intLBrackPosition As Integer = -1


                intLBrackPosition = RawTextString.IndexOf(LeftBracket)
                intRBrackPosition = RawTextString.IndexOf(RightBracket, intLBrackPosition + LeftBracket.Length)

                If intLBrackPosition <> -1 And intRBrackPosition <> -1 Then
                    Dim strFieldName As String = RawTextString.Substring(intLBrackPosition + LeftBracket.Length, intRBrackPosition - intLBrackPosition - RightBracket.Length)
                    ' The comparison is made in upper case, so "contactid", "ContactID" and
                    ' "Contact.ContactID" all take this branch and never reach the table lookup.
                    If strFieldName.ToUpper = "CONTACT.CONTACTID" Or
                        strFieldName.ToUpper = "CONTACTID" Then
                        ' Only the spelling found in this pass is replaced. A differently cased
                        ' copy elsewhere in the text is found and replaced in a later pass.
                        RawTextString = RawTextString.Replace(LeftBracket & strFieldName & RightBracket, cContact.ID.ToString)
                    Else
                        ' A lookup that throws (an unknown field) merges as EmptyReturnString, so it
                        ' does not reach the outer handler, which would discard the whole text.
                        Try
                            If Not strFieldName.Contains("/") Then RawTextString = RawTextString.Replace(LeftBracket & strFieldName & RightBracket, Gallanex.Common.Classes.Contacts.GetTableValue(HostFramework, strFieldName, cContact, String.Empty, PreferencesDataSet))
                        Catch ex As Exception
                            RawTextString = RawTextString.Replace(LeftBracket & strFieldName & RightBracket, EmptyReturnString)
                        End Try
                    End If


                Else
                    Exit While
                End If
            End While 'merge field is still found


            Return RawTextString


        Catch ex As Exception
            ' Reached only by exceptions outside the inner Try, such as a null RawTextString. The
            ' caller then gets String.Empty rather than the partly merged text.
            Gallanex.Common.Utilities.LogError.Write(ex, "MergeStringUsingBrackets")
        End Try
        Return String.Empty
    End Function
    ''' <summary>
    ''' Overloaded MergeStringUsingBrackets function for companies
    ''' </summary>
    ''' <param name="RawTextString"></param>
    ''' <param name="LeftBracket"></param>
    ''' <param name="RightBracket"></param>
    ''' <param name="cCompany"></param>
    ''' <param name="PreferencesDataSet"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overloads Function MergeStringUsingBrackets(ByVal RawTextString As String,
                                                        ByVal LeftBracket As String,
                                                        ByVal RightBracket As String,
                                                        ByVal cCompany As Company,
                                                        ByVal PreferencesDataSet As PreferencesDataSet) As String

        ' Company overload: the same leftmost-placeholder loop, with values from
        ' Companies.GetTableValue. There is no inner Try, so one failing lookup ends the whole
        ' merge.
        Try

            While RawTextString.IndexOf(LeftBracket) <> -1


                Dim intRBrackPosition As Integer = -1
                Dim intLBrackPosition As Integer = -1


                intLBrackPosition = RawTextString.IndexOf(LeftBracket)
                intRBrackPosition = RawTextString.IndexOf(RightBracket, intLBrackPosition + LeftBracket.Length)

                If intLBrackPosition <> -1 And intRBrackPosition <> -1 Then
                    Dim strFieldName As String = RawTextString.Substring(intLBrackPosition + LeftBracket.Length, intRBrackPosition - intLBrackPosition - RightBracket.Length)
                    ' Any exception from GetTableValue here goes straight to the outer handler.
                    ' The result is then String.Empty for the whole text, not EmptyReturnString
                    ' for one placeholder as in the contact and activity overloads.
                    RawTextString = RawTextString.Replace(LeftBracket & strFieldName & RightBracket, Gallanex.Common.Classes.Companies.GetTableValue(HostFramework, strFieldName, cCompany, String.Empty))

                Else
                    Exit While
                End If
            End While 'merge field is still found


            Return RawTextString


        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "MergeStringUsingBrackets")
        End Try
        Return String.Empty
    End Function

    Public Overloads Function MergeStringUsingBrackets(ByVal RawTextString As String, _
                                                        ByVal LeftBracket As String, _
                                                        ByVal RightBracket As String, _
                                                        ByVal cGroup As Group, _
                                                        ByVal PreferencesDataSet As PreferencesDataSet) As String

        ' Group overload: the same loop as the company overload, with values from
        ' Groups.GetTableValue. A failing lookup likewise empties the whole result.
        Try

            While RawTextString.IndexOf(LeftBracket) <> -1


                Dim intRBrackPosition As Integer = -1
                Dim intLBrackPosition As Integer = -1


                intLBrackPosition = RawTextString.IndexOf(LeftBracket)
                intRBrackPosition = RawTextString.IndexOf(RightBracket, intLBrackPosition + LeftBracket.Length)

                If intLBrackPosition <> -1 And intRBrackPosition <> -1 Then
                    Dim strFieldName As String = RawTextString.Substring(intLBrackPosition + LeftBracket.Length, intRBrackPosition - intLBrackPosition - RightBracket.Length)
                    ' Every copy of the placeholder gets the group's value in one Replace, so
                    ' later passes see only placeholders not yet merged.
                    RawTextString = RawTextString.Replace(LeftBracket & strFieldName & RightBracket, Gallanex.Common.Classes.Groups.GetTableValue(HostFramework, strFieldName, cGroup, String.Empty))

                Else
                    Exit While
                End If
            End While 'merge field is still found


            Return RawTextString


        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "MergeStringUsingBrackets")

        End Try
        Return String.Empty
    End Function
    Public Overloads Function MergeStringUsingBrackets(ByVal RawTextString As String, _
                                                ByVal LeftBracket As String, _
                                                ByVal RightBracket As String, _
                                                ByVal cOpportunity As Opportunity, _
                                                ByVal PreferencesDataSet As PreferencesDataSet) As String

        ' Opportunity overload: the same loop, with values from Opportunities.GetTableValue and no
        ' per-field error handling, so any lookup exception returns String.Empty for the whole
        ' text.
        Try

            While RawTextString.IndexOf(LeftBracket) <> -1


                Dim intRBrackPosition As Integer = -1
                Dim intLBrackPosition As Integer = -1


                intLBrackPosition = RawTextString.IndexOf(LeftBracket)
                intRBrackPosition = RawTextString.IndexOf(RightBracket, intLBrackPosition + LeftBracket.Length)

                If intLBrackPosition <> -1 And intRBrackPosition <> -1 Then
                    Dim strFieldName As String = RawTextString.Substring(intLBrackPosition + LeftBracket.Length, intRBrackPosition - intLBrackPosition - RightBracket.Length)
                    ' The preferences argument is not passed to GetTableValue here, so any
                    ' formatting of the value is left to that method.
                    RawTextString = RawTextString.Replace(LeftBracket & strFieldName & RightBracket, Gallanex.Common.Classes.Opportunities.GetTableValue(HostFramework, strFieldName, cOpportunity, String.Empty))

                Else
                    Exit While
                End If
            End While 'merge field is still found


            Return RawTextString


        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "MergeStringUsingBrackets")
        End Try
        Return String.Empty
    End Function

    ''' <summary>
    ''' Function will take all of the values in memo and replace any text between the LeftBracket and RightBracket with 
    ''' the formatted value of the matching field of SubEntity
    ''' </summary>
    ''' <param name="RawTextString"></param>
    ''' <param name="LeftBracket"></param>
    ''' <param name="RightBracket"></param>
    ''' <param name="Contact"></param>
    ''' <param name="SubEntityManager"></param>
    ''' <param name="SubEntity"></param>
    ''' <param name="FilterFieldName"></param>
    ''' <param name="FilterValue"></param>
    ''' <param name="Preferences"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overloads Function MergeStringUsingBrackets(ByVal RawTextString As String, _
                                      ByVal LeftBracket As String, _
                                      ByVal RightBracket As String, _
                                      ByVal Contact As Contact, _
                                      ByVal SubEntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex), _
                                      ByVal SubEntity As CustomSubEntityGallanex, _
                                      ByVal FilterFieldName As [String], _
                                      ByVal FilterValue As [String], _
                                      ByVal Preferences As PreferencesDataSet) As String

        ' Resolves each placeholder to a field descriptor of the sub-entity manager, reads the
        ' value from SubEntity, and formats it by the field's data type. The type formats come
        ' from Preferences, and a default is stored when none is set.
        Try

            While RawTextString.IndexOf(LeftBracket) <> -1


                Dim intRBrackPosition As Integer = -1
                Dim intLBrackPosition As Integer = -1


                intLBrackPosition = RawTextString.IndexOf(LeftBracket)
                intRBrackPosition = RawTextString.IndexOf(RightBracket, intLBrackPosition + LeftBracket.Length)

                If intLBrackPosition <> -1 And intRBrackPosition <> -1 Then

                    ' The substring length subtracts RightBracket.Length, so the left and right
                    ' brackets are assumed to be the same length, as in the other sub-entity
                    ' overload.
                    Dim strFieldName As String = RawTextString.Substring(intLBrackPosition + LeftBracket.Length, intRBrackPosition - intLBrackPosition - RightBracket.Length)

                    Dim strFieldValueRaw As String = String.Empty
                    Dim cfd As CustomEntityFieldDescriptor = Nothing


                    ' Only the text after the first "." names the field. "<<Order.Amount>>" looks
                    ' up "Amount", and a name with no "." is used whole because IndexOf returns -1
                    ' and -1 + 1 = 0.
                    cfd = Gallanex.Common.Classes.CustomSubEntity.GetFieldDescriptorByANYString(strFieldName.Substring(strFieldName.IndexOf(".") + 1), SubEntityManager)

                    ' When no descriptor matches, the placeholder merges as EmptyReturnString
                    ' through the Else branch below, so an unknown field never stops the loop.
                    If Not cfd Is Nothing Then

                        ' The data type of the descriptor picks the formatting. Memo, lookup,
                        ' YesNo and Case Else catch their own errors, while the date and number
                        ' cases do not; their failures reach the outer handler.
                        Select Case cfd.ACTFieldType
                            Case Database.FieldDataType.Memo
                                ' Memo text can be stored as HTML, span markup or RTF. The
                                ' branches check the leading markers and convert the text to plain
                                ' text with the RTF helpers, and any failure merges
                                ' EmptyReturnString.
                                Try
                                    strFieldValueRaw = cfd.GetValue(SubEntity)

                                    If strFieldValueRaw.StartsWith("<!DOCTYPE html") Then
                                        strFieldValueRaw = RTF.ConvertHTMLtoTXT(strFieldValueRaw)
                                    End If
                                    If strFieldValueRaw.ToString.Contains("</span>") Then
                                        strFieldValueRaw = RTF.ConvertSpantoTXT(strFieldValueRaw)
                                    End If
                                    strFieldValueRaw = RTF.ConvertRTFtoTXT(cfd.GetValue(SubEntity), New System.Windows.Forms.RichTextBox)

                                    ' The value is upper-cased before each StartsWith check, so
                                    ' "{\rtf1" and "<span " match the same as their upper-case
                                    ' forms.
                                    If strFieldValueRaw.ToUpper.StartsWith("{\RTF1") Then
                                        strFieldValueRaw = RTF.ConvertRTFtoTXT(cfd.GetValue(SubEntity), New System.Windows.Forms.RichTextBox)
                                    ElseIf strFieldValueRaw.ToUpper.StartsWith("<SPAN ") Or
                                        strFieldValueRaw.ToUpper.StartsWith("<!DOCTYPE ") Or
                                        strFieldValueRaw.ToUpper.StartsWith("<P ") Or
                                        strFieldValueRaw.ToUpper.StartsWith("<TABLE ") Or
                                        strFieldValueRaw.ToUpper.StartsWith("<OL ") Or
                                        strFieldValueRaw.ToUpper.StartsWith("<A ") Or
                                        strFieldValueRaw.ToUpper.StartsWith("<UL ") Then
                                        strFieldValueRaw = RTF.ConvertHtmlToPlainText(cfd.GetValue(SubEntity))
                                    ElseIf strFieldValueRaw.ToUpper.StartsWith("<") Then
                                        strFieldValueRaw = RTF.ConvertHtmlToPlainText(cfd.GetValue(SubEntity))
                                        If strFieldValueRaw Is String.Empty Then
                                            strFieldValueRaw = cfd.GetValue(SubEntity)
                                        End If

                                    End If
                                Catch ex As Exception
                                    strFieldValueRaw = EmptyReturnString
                                End Try
                            ' A lookup field's value is used as GetValue returns it, without a
                            ' format from Preferences.
                            Case Database.FieldDataType.CustomFieldDefLookup
                                Try
                                    strFieldValueRaw = cfd.GetValue(SubEntity)
                                Catch ex As Exception
                                    strFieldValueRaw = EmptyReturnString
                                End Try

                            Case Database.FieldDataType.AnnualEvent

                                Dim FormatDefaultAnnualEvent As String


                                ' Each formatted type follows the same pattern: read a composite
                                ' format string from Preferences under "FieldDataType.<type>".
                                ' When it is empty, store a default so that later fields and calls
                                ' use it too.
                                FormatDefaultAnnualEvent = Preferences.GetValue("FieldDataType.AnnualEvent")

                                If FormatDefaultAnnualEvent = String.Empty Then
                                    Preferences.SetValue("FieldDataType.AnnualEvent", "{0:d}")
                                    FormatDefaultAnnualEvent = "{0:d}"

                                End If

                                ' String.Format applies the format to argument {0}. With the
                                ' default "{0:d}" a date prints in the current culture's short
                                ' date form.
                                strFieldValueRaw = String.Format(FormatDefaultAnnualEvent, cfd.GetValue(SubEntity))

                            Case Database.FieldDataType.Currency

                                Dim FormatDefaultCurrency As String


                                FormatDefaultCurrency = Preferences.GetValue("FieldDataType.Currency")

                                If FormatDefaultCurrency = String.Empty Then
                                    Preferences.SetValue("FieldDataType.Currency", "{0:c}")
                                    FormatDefaultCurrency = "{0:c}"

                                End If

                                ' With the default "{0:c}", a value of 12.5 prints as "$12.50"
                                ' under the en-US culture; the symbol and separators follow the
                                ' current culture.
                                strFieldValueRaw = String.Format(FormatDefaultCurrency, cfd.GetValue(SubEntity))
                            Case Database.FieldDataType.Date

                                Dim FormatDefaultDate As String

                                FormatDefaultDate = Preferences.GetValue("FieldDataType.Date")

                                If FormatDefaultDate = String.Empty Then
                                    Preferences.SetValue("FieldDataType.Date", "{0:d}")
                                    FormatDefaultDate = "{0:d}"

                                End If

                                ' "{0:d}" gives the short date pattern of the current culture,
                                ' with no time part.
                                strFieldValueRaw = String.Format(FormatDefaultDate, cfd.GetValue(SubEntity))
                            Case Database.FieldDataType.DateTime

                                Dim FormatDefaultDateTime As String


                                FormatDefaultDateTime = Preferences.GetValue("FieldDataType.DateTime")

                                If FormatDefaultDateTime = String.Empty Then
                                    Preferences.SetValue("FieldDataType.DateTime", "{0:G}")
                                    FormatDefaultDateTime = "{0:G}"

                                End If

                                ' The default "{0:G}" gives the general date with long time, so
                                ' the seconds are included.
                                strFieldValueRaw = String.Format(FormatDefaultDateTime, cfd.GetValue(SubEntity))
                            Case Database.FieldDataType.Time

                                Dim FormatDefaultTime As String


                                FormatDefaultTime = Preferences.GetValue("FieldDataType.Time")

                                If FormatDefaultTime = String.Empty Then
                                    Preferences.SetValue("FieldDataType.Time", "{0:t}")
                                    FormatDefaultTime = "{0:t}"

                                End If

                                ' The default "{0:t}" gives only the short time, hours and minutes
                                ' in the current culture.
                                strFieldValueRaw = String.Format(FormatDefaultTime, cfd.GetValue(SubEntity))
                            Case Database.FieldDataType.[Decimal]

                                Dim FormatDefaultDecimal As String


                                FormatDefaultDecimal = Preferences.GetValue("FieldDataType.Decimal")

                                If FormatDefaultDecimal = String.Empty Then
                                    Preferences.SetValue("FieldDataType.Decimal", "{0:n}")
                                    FormatDefaultDecimal = "{0:n}"

                                End If

                                ' With the default "{0:n}", 1234.5 prints as "1,234.50" under
                                ' en-US: group separators and two decimals.
                                strFieldValueRaw = String.Format(FormatDefaultDecimal, cfd.GetValue(SubEntity))

                            Case Database.FieldDataType.Number

                                Dim FormatDefaultInteger As String


                                FormatDefaultInteger = Preferences.GetValue("FieldDataType.Number")

                                If FormatDefaultInteger = String.Empty Then
                                    Preferences.SetValue("FieldDataType.Number", "{0:n0}")
                                    FormatDefaultInteger = "{0:n0}"

                                End If

                                ' With the default "{0:n0}", 1234 prints as "1,234", and fractions
                                ' are rounded away.
                                strFieldValueRaw = String.Format(FormatDefaultInteger, cfd.GetValue(SubEntity))

                            Case Database.FieldDataType.YesNo

                                Dim FormatDefaultYesNo As String
                                Try


                                    ' The YesNo preference holds the text for true and false
                                    ' separated by the first colon. With "Yes:No", a true value
                                    ' merges as "Yes" and any other value as "No".
                                    FormatDefaultYesNo = Preferences.GetValue("FieldDataType.YesNo")

                                    If FormatDefaultYesNo = String.Empty Then
                                        Preferences.SetValue("FieldDataType.YesNo", "TRUE:FALSE")
                                        FormatDefaultYesNo = "TRUE:FALSE"

                                    End If


                                    ' If the preference contains no colon, the true branch calls
                                    ' Substring(0, -1), which throws, and the catch below merges
                                    ' the raw value instead. The false branch starts at -1 + 1 = 0
                                    ' and returns the whole preference.
                                    If cfd.GetValue(SubEntity) = True Then
                                        strFieldValueRaw = FormatDefaultYesNo.Substring(0, FormatDefaultYesNo.IndexOf(":"))
                                    Else
                                        strFieldValueRaw = FormatDefaultYesNo.Substring(FormatDefaultYesNo.IndexOf(":") + 1)
                                    End If

                                Catch ex As Exception
                                    ' This fallback merges the stored Boolean as its ToString
                                    ' text, so the output is independent of the preference.
                                    strFieldValueRaw = cfd.GetValue(SubEntity).ToString
                                End Try
                            Case Else

                                ' Other types are merged as their ToString text, and a Nothing
                                ' value becomes String.Empty, which the check below turns into
                                ' EmptyReturnString.
                                Try
                                    If Not cfd.GetValue(SubEntity) Is Nothing Then
                                        strFieldValueRaw = cfd.GetValue(SubEntity).ToString
                                    Else
                                        strFieldValueRaw = String.Empty
                                    End If
                                Catch ex As Exception
                                    strFieldValueRaw = cfd.GetValue(SubEntity)
                                End Try
                        End Select

                        ' An empty result from any case, for example an empty memo or a Nothing
                        ' value, merges as EmptyReturnString, so empty fields look the same as
                        ' unknown ones.
                        If strFieldValueRaw = String.Empty Then strFieldValueRaw = EmptyReturnString
                        ' All copies of this placeholder get the same formatted value, so each
                        ' distinct field is looked up and formatted once per call.
                        RawTextString = RawTextString.Replace(LeftBracket & strFieldName & RightBracket, strFieldValueRaw)
                    Else
                        RawTextString = RawTextString.Replace(LeftBracket & strFieldName & RightBracket, EmptyReturnString)
                    End If

                Else
                    Exit While
                End If
            End While

            Return RawTextString


        Catch ex As Exception
            ' Any exception not caught inside a case, such as a format that String.Format rejects,
            ' ends the merge. The method then returns String.Empty, not the partly merged text.
            Gallanex.Common.Utilities.LogError.Write(ex, "MergeStringUsingBrackets")
        End Try
        Return String.Empty


    End Function
#End Region

#Region "Copy from Merge Template"

    ''' <summary>
    ''' Function will read the template file and replace the values in brackets with the value from the Database
    ''' </summary>
    ''' <param name="templateNameAndPath"></param>
    ''' <param name="LeftBracket"></param>
    ''' <param name="RightBracket"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function MergeTemplateUsingBrackets(ByVal TemplateNameAndPath As String,
                                                ByVal LeftBracket As String,
                                                ByVal RightBracket As String,
                                                ByVal cSubItem As CustomSubEntityGallanex,
                                                ByVal PreferencesPrint As PreferencesDataSet) As String
        ' Reads the whole template into memory and hands it to the sub-entity
        ' MergeStringUsingBrackets overload. Errors while reading or merging are logged here, and
        ' EmptyReturnString is returned.
        Try

            ' If there is no template file then exit
            If System.IO.File.Exists(TemplateNameAndPath) = False Then
                ' A missing file is turned into an exception, so it is logged under this method's
                ' tag like any other failure and gives EmptyReturnString.
                Throw New IO.FileNotFoundException("File was not found.")
            End If

            ' Encoding.Default is used unless the file begins with a byte order mark. Passing True
            ' lets such a mark choose the encoding.
            Dim sr As New System.IO.StreamReader(TemplateNameAndPath, System.Text.Encoding.Default, True)
            Dim templateText As String = sr.ReadToEnd()
            sr.Close()


            ' The merge overload catches its own errors and returns String.Empty. A merge failure
            ' therefore gives String.Empty, while a read failure gives EmptyReturnString.
            Return MergeStringUsingBrackets(templateText, LeftBracket, RightBracket, cSubItem, PreferencesPrint)



        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "MergeTemplate:MergeUsingBrackets")
        End Try
        Return EmptyReturnString

    End Function
    Public Function MergeTemplateUsingBrackets(ByVal TemplateNameAndPath As String,
                                                ByVal LeftBracket As String,
                                                ByVal RightBracket As String,
                                                ByVal cContact As Contact,
                                                ByVal PreferencesPrint As PreferencesDataSet) As String
        ' Same file handling as the sub-entity version, but the text goes to the contact overload.
        ' There, ContactID placeholders get the contact's ID, and fields that fail to look up
        ' merge as EmptyReturnString.
        Try

            ' If there is no template file then exit
            If System.IO.File.Exists(TemplateNameAndPath) = False Then
                Throw New IO.FileNotFoundException("File was not found.")
            End If

            Dim sr As New System.IO.StreamReader(TemplateNameAndPath, System.Text.Encoding.Default, True)
            Dim templateText As String = sr.ReadToEnd()
            sr.Close()

            Return MergeStringUsingBrackets(templateText, LeftBracket, RightBracket, cContact, PreferencesPrint)


        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "MergeTemplate:MergeUsingBrackets")
        End Try
        Return EmptyReturnString

    End Function

    Public Function MergeTemplateUsingBrackets(ByVal TemplateNameAndPath As String,
                                                ByVal LeftBracket As String,
                                                ByVal RightBracket As String,
                                                ByVal cCompany As Company,
                                                ByVal PreferencesPrint As PreferencesDataSet) As String
        ' Same file handling, dispatching to the company overload. In that overload, one failing
        ' field lookup turns the whole result into String.Empty.
        Try

            ' If there is no template file then exit
            If System.IO.File.Exists(TemplateNameAndPath) = False Then
                Throw New IO.FileNotFoundException("File was not found.")
            End If

            Dim sr As New System.IO.StreamReader(TemplateNameAndPath, System.Text.Encoding.Default, True)
            Dim templateText As String = sr.ReadToEnd()
            sr.Close()

            Return MergeStringUsingBrackets(templateText, LeftBracket, RightBracket, cCompany, PreferencesPrint)


        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "MergeTemplate:MergeUsingBrackets")
        End Try
        Return EmptyReturnString

    End Function

#End Region

End Class
