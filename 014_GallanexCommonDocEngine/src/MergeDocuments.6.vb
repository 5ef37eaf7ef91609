' Resolves one merge-field token to the value that replaces it in a document, reading from the
' current Act records and custom sub-entities that the partial class holds (HostFramework,
' CurrentContact, CurrentOpportunity, CurrentActivity, CurrentGroup, CurrentCompany, Entity,
' EntityManager, EntityParent, EntityDataRow). The uppercased token is matched by substring
' against a chain of prefixes, and the first match picks the lookup helper. Tokens matching no
' prefix are treated as custom sub-entity fields and formatted by field type using format strings
' kept in DocEngine.Preferences. Most lookup failures are caught and turned into
' EmptyReturnString.
Imports System.Windows.Forms
Imports Microsoft.VisualBasic
Imports System.net

Imports Microsoft.Office.Interop

Imports Act.Shared
Imports Act.Framework
Imports Act.Framework.ActExtensions
Imports Act.Framework.Database
Imports Act.Framework.Collections
Imports Act.Framework.Contacts
Imports Act.Shared.Collections
Imports Act.Framework.Companies
Imports Act.Framework.Groups
Imports Act.Framework.Opportunities
Imports Act.Framework.Activities
Imports Act.Framework.Reporting
Imports Act.Framework.MutableEntities
Imports Act.Framework.CustomEntities


Imports Gallanex.Common.Views
Imports Gallanex.Common.Classes


Partial Public Class MergeDocuments

#Region "subroutine MergeACTField"
    ''' <summary>
    ''' Returns the merge value, or EmptyReturnString in its place. FieldValue is only tested for
    ''' parentheses to choose the contact lookup form; every table name and criterion is parsed from
    ''' FieldName. EntityToMerge is ByVal, so switching it to the parent entity below does not
    ''' affect the caller.
    ''' </summary>
    Private Function MergeACTField(ByVal FieldName As String, ByVal FieldValue As String, ByVal EntityToMerge As CustomSubEntityGallanex) As Object
        Dim MergeValue As Object = Nothing

        ' Uppercasing makes every prefix test case-insensitive, and the uppercased text is what
        ' the helpers receive. A Nothing FieldName throws here, outside any Try.
        FieldName = FieldName.ToString.Trim.ToUpper

        ' IndexOf matches anywhere in the token, so branch order decides the outcome. Text after
        ' the first colon is read from the current user's own contact record, e.g.
        ' "[ACTFIELD]MY:CONTACT" gives "CONTACT".
        If FieldName.IndexOf("MY:") <> -1 Or FieldName.IndexOf("[ACTFIELD]MY:") <> -1 Then
            Try
                MergeValue = Classes.Contacts.GetTableValue(HostFramework, FieldName.Substring(FieldName.IndexOf(":") + 1), HostFramework.Contacts.GetMyRecord, EmptyReturnString)

            Catch exMy As Exception
                MergeValue = EmptyReturnString
            End Try

            '----------------------------------------------------------------------------------------------------------

        ElseIf FieldName.IndexOf("L:") <> -1 Or FieldName.IndexOf("[ACTFIELD]L:") <> -1 Then
            'Ignore Opportunity linked listview for line items
        ElseIf FieldName.IndexOf("[ACTFIELD]OBJ:OPPORTUNITYLINEITEM") <> -1 Then

            '----------------------------------------------------------------------------------------------------------
        ElseIf FieldName.IndexOf("[ACTFIELD]OBJ:OPPORTUNITY.") <> -1 Then
            Try
                ' 26 is the length of "[ACTFIELD]OBJ:OPPORTUNITY.", so this assumes the prefix
                ' starts the token: "[ACTFIELD]OBJ:OPPORTUNITY.NAME" gives "NAME".
                MergeValue = Classes.Opportunities.GetValueMutable(HostFramework, FieldName.Substring(26), CurrentOpportunity, CurrentContact, EmptyReturnString)
            Catch exAct As Exception
                MergeValue = EmptyReturnString
            End Try
            '--------------------------------------------------------------------------

        ElseIf FieldName.IndexOf("[ACTFIELD]TBL_OPPORTUNITY.") <> -1 Then
            Try
                ' "[ACTFIELD]TBL_OPPORTUNITY." is also 26 characters long, so the same offset
                ' removes it.
                MergeValue = Classes.Opportunities.GetValueMutable(HostFramework, FieldName.Substring(26), CurrentOpportunity, CurrentContact, EmptyReturnString)
            Catch exAct As Exception
                MergeValue = EmptyReturnString
            End Try
            '----------------------------------------------------------------------------------------------------------
        ElseIf FieldName.IndexOf("[ACTFIELD]OBJ:ACTIVITY.") <> -1 Then
            Try
                ' Only the text before the first colon is dropped, so the object name stays:
                ' "[ACTFIELD]OBJ:ACTIVITY.REGARDING" gives "ACTIVITY.REGARDING".
                MergeValue = Classes.Activities.GetValue(FieldName.Substring(FieldName.IndexOf(":") + 1), CurrentActivity, EmptyReturnString)
            Catch exAct As Exception
                MergeValue = EmptyReturnString
            End Try

            '----------------------------------------------------------------------------------------------------------
        ElseIf FieldName.IndexOf("[ACTFIELD]TBL_ACTIVITY.") <> -1 Or FieldName.IndexOf("[ACTFIELD]ACTIVITY.") <> -1 Then
            Try
                ' Cutting after "]" keeps the table prefix, e.g. "TBL_ACTIVITY.X", which is passed
                ' on as written; the group, company and contact branches below do the same.
                MergeValue = Classes.Activities.GetTableValue(HostFramework, FieldName.Substring(FieldName.IndexOf("]") + 1), CurrentActivity, EmptyReturnString)
            Catch exAct As Exception
                MergeValue = EmptyReturnString
            End Try
            '----------------------------------------------------------------------------------------------------------
        ElseIf FieldName.IndexOf("[ACTFIELD]TBL_GROUP.") <> -1 Or _
               FieldName.IndexOf("[ACTFIELD]GROUP.") <> -1 Or _
               FieldName.IndexOf("[ACTFIELD]CUST_GROUPSTABLE") <> -1 Or _
               FieldName.IndexOf("[ACTFIELD]CUST_GROUPTABLE") <> -1 Then
            Try
                MergeValue = Classes.Groups.GetTableValue(HostFramework, FieldName.Substring(FieldName.IndexOf("]") + 1), CurrentGroup, EmptyReturnString)
            Catch exAct As Exception
                MergeValue = EmptyReturnString
            End Try
            '----------------------------------------------------------------------------------------------------------
        ElseIf FieldName.IndexOf("[ACTFIELD]TBL_COMPANY.") <> -1 Or _
               FieldName.IndexOf("[ACTFIELD]COMPANY.") <> -1 Or _
               FieldName.IndexOf("[ACTFIELD]CUST_COMPANIESTABLE") <> -1 Or _
               FieldName.IndexOf("[ACTFIELD]CUST_COMPANYTABLE") <> -1 Then
            Try
                MergeValue = Classes.Companies.GetTableValue(HostFramework, FieldName.Substring(FieldName.IndexOf("]") + 1), CurrentCompany, EmptyReturnString)
            Catch exAct As Exception
                MergeValue = EmptyReturnString
            End Try
            '----------------------------------------------------------------------------------------------------------
        ElseIf FieldName.IndexOf("[ACTFIELD]TBL_CONTACT.") <> -1 Or _
               FieldName.IndexOf("[ACTFIELD]CONTACT.") <> -1 Or _
               FieldName.IndexOf("[ACTFIELD]CONTACT ") <> -1 Or _
               FieldName.IndexOf("[ACTFIELD]CUST_CONTACTSTABLE") <> -1 Or _
               FieldName.IndexOf("[ACTFIELD]CUST_CUSTOMTABLE") <> -1 Or _
               FieldName.IndexOf("[ACTFIELD]CUST_CONTACTTABLE") <> -1 Then
            Try

                ' Parenthesized form: picks a contact by criteria. The candidates are the
                ' opportunity's contacts, replaced by AttachedContactList when an Entity is set.
                ' If neither exists, conList stays Nothing, the For Each throws, and the Catch
                ' yields EmptyReturnString.
                If FieldValue.Contains("(") And FieldValue.Contains(")") Then
                    Dim conList As ContactList
                    If CurrentOpportunity Is Nothing = False Then conList = CurrentOpportunity.GetContacts(Nothing)
                    If Entity Is Nothing = False Then conList = AttachedContactList
                    ' tableT keeps the "[ACTFIELD]" prefix. "[ACTFIELD]CONTACT.EMAIL(TITLE=BUYER)"
                    ' gives tableT "[ACTFIELD]CONTACT.EMAIL" and conFind "TITLE=BUYER".
                    Dim tableT As String = FieldName.Substring(0, FieldName.IndexOf("("))
                    Dim conFind As String = FieldName.Substring(FieldName.IndexOf("(") + 1).Replace(")", "")

                    ' "COMPANYFIELD:CONTACTFIELD=VALUE" reads a field from the company of the
                    ' first matching contact instead of from the contact.
                    If conFind.Contains(":") Then

                        Dim compField As String = conFind.Substring(0, conFind.IndexOf(":"))
                        Dim conField As String = conFind.Substring(conFind.IndexOf(":") + 1, conFind.Substring(conFind.IndexOf(":") + 1).IndexOf("="))
                        Dim Value As String = conFind.Substring(conFind.IndexOf("=") + 1)
                        Dim conF As Act.Framework.Contacts.ContactFieldDescriptor = Classes.Contacts.GetContactFieldDescriptorByANY(conField, HostFramework)
                        If conF Is Nothing = False Then
                            For Each con As Contact In conList
                                ' Comparison is case-insensitive. A contact whose field value is
                                ' Nothing throws on ToString, which ends the whole lookup with
                                ' EmptyReturnString.
                                If conF.GetValue(con).ToString.ToUpper = Value.ToString.ToUpper Then
                                    Dim c = Gallanex.Common.Classes.Companies.GetCompanyByGuid(HostFramework, con.CompanyID)
                                    If c Is Nothing = False Then
                                        Dim comF As Act.Framework.Companies.CompanyFieldDescriptor = Classes.Companies.GetCompanyFieldDescriptorByANY(compField, HostFramework)
                                        If comF Is Nothing = False Then
                                            ' The loop exits once the company field descriptor
                                            ' resolves, even if the value is Nothing. A contact
                                            ' with no resolvable company lets the loop go on to
                                            ' the next contact.
                                            If comF.GetValue(c) Is Nothing = False Then MergeValue = comF.GetValue(c).ToString
                                            Exit For
                                        End If
                                    End If
                                End If
                            Next
                        End If

                    Else
                        ' Without "=", IndexOf returns -1 and Substring(0, -1) throws, so
                        ' malformed criteria produce EmptyReturnString.
                        Dim conField As String = conFind.Substring(0, conFind.IndexOf("="))
                        Dim Value As String = conFind.Substring(conFind.IndexOf("=") + 1)
                        Dim conF As Act.Framework.Contacts.ContactFieldDescriptor = Classes.Contacts.GetContactFieldDescriptorByANY(conField, HostFramework)

                        If conF Is Nothing = False Then
                            For Each con As Contact In conList
                                If conF.GetValue(con).ToString.ToUpper = Value.ToString.ToUpper Then
                                    ' Only the first contact whose field matches is used. If none
                                    ' matches, MergeValue stays Nothing until the final
                                    ' normalization.
                                    MergeValue = Classes.Contacts.GetTableValue(HostFramework, tableT, con, EmptyReturnString)
                                    Exit For
                                End If
                            Next
                        End If
                    End If

                Else
                    ' Without parentheses the field is read from CurrentContact.
                    MergeValue = Classes.Contacts.GetTableValue(HostFramework, FieldName.Substring(FieldName.IndexOf("]") + 1), CurrentContact, EmptyReturnString)
                End If

            Catch exAct As Exception
                MergeValue = EmptyReturnString
            End Try
            '----------------------------------------------------------------------------------------------------------
        Else
            Try
                Dim FieldDescriptor As CustomEntities.CustomEntityFieldDescriptor = Nothing
                ' Strips "[ACTFIELD]" and keeps the text after the first dot:
                ' "[ACTFIELD]PROJECT.STATUS" gives "STATUS". With no dot, IndexOf gives -1, so the
                ' whole name is kept.
                Dim SubFieldName As String = FieldName.Replace("[ACTFIELD]", "").Substring(FieldName.Replace("[ACTFIELD]", "").IndexOf(".") + 1)

                ' A token naming the managed entity plus "ID" (entity "PROJECT", field
                ' "PROJECTID") returns the record's ID directly and skips the empty-value handling
                ' below.
                If EntityManager.ManagedEntity.Name.ToUpper & "ID" = SubFieldName.ToUpper Then
                    Return Entity.ID.ToString
                End If

                ' The managed entity's fields are searched first. Only on a miss is the parent
                ' manager searched and the parent record merged instead. EntityToMerge is switched
                ' even if the parent search also misses; the fallback path below does not use it.
                FieldDescriptor = Classes.CustomSubEntity.GetFieldDescriptorByANYString(SubFieldName, EntityManager)

                If FieldDescriptor Is Nothing Then
                    FieldDescriptor = Classes.CustomSubEntity.GetFieldDescriptorByANYString(SubFieldName, EntityParentManager)
                    EntityToMerge = EntityParent
                End If

                If FieldDescriptor Is Nothing = False Then
                    ' Each formatting case reads a composite format string from preferences. On
                    ' the first use with no stored value, the default is written back, so later
                    ' merges reuse the stored string.
                    Select Case FieldDescriptor.ACTFieldType
                        Case FieldDataType.Memo
                            '11273 Rich Text Changes
                            Try
                                MergeValue = FieldDescriptor.GetValue(EntityToMerge)
                                ' Memo fields can hold rich text. A fresh RichTextBox converts the
                                ' RTF to plain text before merging.
                                MergeValue = Gallanex.Common.Classes.RTF.ConvertRTFtoTXT(MergeValue, New System.Windows.Forms.RichTextBox)

                            Catch exNote As Exception
                                MergeValue = EmptyReturnString
                            End Try
                            '/11273 Rich Text Changes

                        Case FieldDataType.Picture
                            Try
                                ' Pictures are returned as the raw object. They are excluded from
                                ' the empty-string check at the end of this Select.
                                MergeValue = FieldDescriptor.GetValue(EntityToMerge)
                            Catch ex As Exception
                                MergeValue = EmptyReturnString
                            End Try
                        Case FieldDataType.AnnualEvent
                            ' The preference is used as a full format string, so it must contain
                            ' {0} for the value to appear.
                            Dim DateRO As String = DocEngine.Preferences.GetValue("FieldDataType.AnnualEvent")
                            If DateRO = String.Empty Then
                                DocEngine.Preferences.SetValue("FieldDataType.AnnualEvent", "{0:d}")
                                DateRO = "{0:d}"
                            End If

                            MergeValue = String.Format(DateRO, FieldDescriptor.GetValue(EntityToMerge))
                        Case FieldDataType.Currency
                            Dim CurrencyRO As String = DocEngine.Preferences.GetValue("FieldDataType.Currency")
                            If CurrencyRO = String.Empty Then
                                DocEngine.Preferences.SetValue("FieldDataType.Currency", "{0:c}")
                                CurrencyRO = "{0:c}"
                            End If
                            MergeValue = String.Format(CurrencyRO, FieldDescriptor.GetValue(EntityToMerge))
                        Case FieldDataType.Date
                            Dim DateRO As String = DocEngine.Preferences.GetValue("FieldDataType.Date")
                            If DateRO = String.Empty Then
                                DocEngine.Preferences.SetValue("FieldDataType.Date", "{0:d}")
                                DateRO = "{0:d}"
                            End If
                            MergeValue = String.Format(DateRO, FieldDescriptor.GetValue(EntityToMerge))
                        Case FieldDataType.DateTime
                            Dim DateRO As String = DocEngine.Preferences.GetValue("FieldDataType.DateTime")
                            If DateRO = String.Empty Then
                                ' The default "{0:d}" is the short date pattern, so a DateTime
                                ' field merges without its time unless the preference is changed.
                                DocEngine.Preferences.SetValue("FieldDataType.DateTime", "{0:d}")
                                DateRO = "{0:d}"
                            End If
                            MergeValue = String.Format(DateRO, FieldDescriptor.GetValue(EntityToMerge))
                        Case FieldDataType.Time
                            Dim DateRO As String = DocEngine.Preferences.GetValue("FieldDataType.Time")
                            If DateRO = String.Empty Then
                                DocEngine.Preferences.SetValue("FieldDataType.Time", "{0:t}")
                                DateRO = "{0:t}"
                            End If
                            MergeValue = String.Format(DateRO, FieldDescriptor.GetValue(EntityToMerge))
                        Case FieldDataType.Decimal
                            Dim DateRO As String = DocEngine.Preferences.GetValue("FieldDataType.Decimal")
                            If DateRO = String.Empty Then
                                DocEngine.Preferences.SetValue("FieldDataType.Decimal", "{0:n}")
                                DateRO = "{0:n}"
                            End If
                            MergeValue = String.Format(DateRO, FieldDescriptor.GetValue(EntityToMerge))
                        Case FieldDataType.Number
                            Dim DateRO As String = DocEngine.Preferences.GetValue("FieldDataType.Number")
                            If DateRO = String.Empty Then
                                ' "{0:n0}" groups digits with no decimals; 1234.6 becomes "1,235"
                                ' under an en-US culture.
                                DocEngine.Preferences.SetValue("FieldDataType.Number", "{0:n0}")
                                DateRO = "{0:n0}"
                            End If
                            MergeValue = String.Format(DateRO, FieldDescriptor.GetValue(EntityToMerge))
                        Case FieldDataType.YesNo
                            Try
                                ' The preference holds "TRUE-TEXT:FALSE-TEXT", split at the first
                                ' colon. "YES:NO" yields "YES" for True and "NO" otherwise. Both
                                ' results return immediately.
                                Dim DateRO As String = DocEngine.Preferences.GetValue("FieldDataType.YesNo")
                                If DateRO = String.Empty Then
                                    DocEngine.Preferences.SetValue("FieldDataType.YesNo", "TRUE:FALSE")
                                    DateRO = "TRUE:FALSE"
                                End If

                                If FieldDescriptor.GetValue(EntityToMerge) = True Then
                                    ' If the preference has no colon, Substring(0, -1) throws here
                                    ' for True values and the Catch falls back to the value's own
                                    ' ToString. For False, IndexOf -1 + 1 gives 0, so the whole
                                    ' preference string is returned.
                                    Return DateRO.Substring(0, DateRO.IndexOf(":"))
                                Else
                                    Return DateRO.Substring(DateRO.IndexOf(":") + 1)
                                End If
                            Catch ex As Exception
                                MergeValue = FieldDescriptor.GetValue(EntityToMerge).ToString
                            End Try
                        Case Else
                            Try
                                ' A Nothing value throws on ToString. The Catch then stores that
                                ' Nothing, which the next lines turn into EmptyReturnString.
                                MergeValue = FieldDescriptor.GetValue(EntityToMerge).ToString
                            Catch ex As Exception
                                MergeValue = FieldDescriptor.GetValue(EntityToMerge)
                            End Try
                    End Select
                    ' Nothing becomes EmptyReturnString for every type. Empty strings are replaced
                    ' too, except for pictures.
                    If MergeValue Is Nothing Then MergeValue = EmptyReturnString
                    If FieldDescriptor.ACTFieldType <> FieldDataType.Picture Then
                        If MergeValue = String.Empty Then MergeValue = EmptyReturnString
                    End If


                Else
                    ' When neither manager knows the field, the data row column named by the token
                    ' minus "[ACTFIELD]" (e.g. "PROJECT.STATUS") is tried. A missing column leaves
                    ' MergeValue Nothing. Without a data row, the current contact is used instead.
                    If EntityDataRow Is Nothing = False Then
                        If EntityDataRow.Table.Columns(FieldName.Replace("[ACTFIELD]", "")) Is Nothing = False Then
                            MergeValue = Classes.CustomSubEntity.GetTableValue(FieldName.Replace("[ACTFIELD]", ""), EntityDataRow, EmptyReturnString)
                        End If
                    Else
                        MergeValue = Classes.Contacts.GetTableValue(HostFramework, FieldName.Substring(FieldName.IndexOf("]") + 1), CurrentContact, EmptyReturnString)
                    End If
                End If
            Catch exAct As Exception
                MergeValue = EmptyReturnString
            End Try
        End If

        If TypeOf MergeValue Is String Then If MergeValue.ToString = String.Empty Then MergeValue = EmptyReturnString
        If TypeOf MergeValue Is Object Then If MergeValue Is Nothing Then MergeValue = EmptyReturnString

        If MergeValue Is Nothing = True Then MergeValue = EmptyReturnString

        Return MergeValue
    End Function
#End Region


End Class
