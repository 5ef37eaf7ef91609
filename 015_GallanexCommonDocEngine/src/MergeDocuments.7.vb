' Resolves one merge-field name to the value written into a merged Word document. The upper-cased
' name is matched by substring against a fixed sequence of prefixes, and the first match picks a
' lookup: the user's own contact record, the current opportunity, activity, group, company or
' contact, or the managed custom entity and its parent. Every lookup reads shared class members
' such as HostFramework, the Current* records, Entity, EntityParent, their managers,
' AttachedContactList and EntityDataRow, so these must already point at the record being merged
' before the call. Any lookup failure, and any empty or missing result, becomes EmptyReturnString
' rather than an exception.
Imports System.Data.OleDb
Imports System.Text.RegularExpressions
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Word
Imports Act.Framework
Imports Act.Framework.Activities
Imports Act.Framework.Documents
Imports Act.Framework.Companies
Imports Act.Framework.Contacts
Imports Act.Framework.Groups
Imports Act.Framework.Email
Imports Act.Framework.Opportunities
Imports Act.Framework.Users
Imports Act.Framework.Database
Imports Act.Framework.Tickets
Imports Act.Framework.CustomEntities

Partial Public Class MergeDocuments

#Region "Document Merge!"


#Region "Used for actual MERGE"

    ''' <summary>
    ''' Returns Object rather than String because blob fields are passed back raw, while every other
    ''' field type comes back as text or EmptyReturnString. FieldValue is only used to decide
    ''' whether the contact branch treats the name as a parenthesised lookup.
    ''' </summary>
    Private Function MergeACTField(ByVal FieldName As String, ByVal FieldValue As String, ByVal EntityToMerge As Classes.CustomSubEntityGallanex, ByVal PreferencesDataSet As PreferencesDataSet) As Object
        Dim FinalReturnValue As Object = Nothing

        ' Trimming and upper-casing makes every prefix test case-insensitive, and it also means
        ' every field path handed on to the lookup helpers is upper-case.
        FieldName = FieldName.ToString.Trim.ToUpper
        ' The tests use IndexOf, so a prefix can appear anywhere in the name, and earlier tests
        ' win over later ones. For example, any name containing "MY:" is routed here, and
        ' "MY:EMAIL" passes "EMAIL" to a lookup on the user's own record.
        If FieldName.IndexOf("MY:") <> -1 Or FieldName.IndexOf("[ACTFIELD]MY:") <> -1 Then

            Try
                FinalReturnValue = Classes.Contacts.GetTableValue(HostFramework, FieldName.Substring(FieldName.IndexOf(":") + 1), HostFramework.Contacts.GetMyRecord, EmptyReturnString, PreferencesDataSet)
            Catch ex As Exception
                ' Each branch swallows its own exception, so one bad field yields the placeholder
                ' without stopping the rest of the merge.
                FinalReturnValue = EmptyReturnString
            End Try

        ElseIf FieldName.IndexOf("L:") <> -1 Or FieldName.IndexOf("[ACTFIELD]L:") <> -1 Then
            'Don't handle LINEITEMS here.. do it with table commands instead..
            'Also, these DON'T trigger progress updates
        ElseIf FieldName.IndexOf("[ACTFIELD]OBJ:OPPORTUNITYLINEITEM") <> -1 Then
            'Don't handle LINEITEMS here.. do it with table commands instead..
            'Also, these DON'T trigger progress updates
        ElseIf FieldName.IndexOf("[ACTFIELD]OBJ:OPPORTUNITY.") <> -1 Or FieldName.IndexOf("[ACTFIELD]TBL_OPPORTUNITY.") <> -1 Or FieldName.IndexOf("[ACTFIELD]CUST_OPPORTUNITYTABLE") <> -1 Or FieldName.IndexOf("[ACTFIELD]CUST_OPPORTUNITYTABLE") <> -1 Then
            ' For a name such as "[ACTFIELD]CUST_OPPORTUNITYTABLE" with no "." after "]", IndexOf
            ' returns -1, and Substring(0) passes the whole name through unchanged.
            Try
                ' The field part is cut after the first "." following "]", so it is cut out
                ' cleanly when the name starts with one of the prefixes, e.g.
                ' "[ACTFIELD]OBJ:OPPORTUNITY.NAME" gives "NAME".
                FinalReturnValue = Classes.Opportunities.GetValueMutable(HostFramework, FieldName.Substring(FieldName.IndexOf(".", FieldName.IndexOf("]")) + 1), CurrentOpportunity, CurrentContact, EmptyReturnString, PreferencesDataSet)
            Catch ex As Exception
                FinalReturnValue = EmptyReturnString
            End Try
        ElseIf FieldName.IndexOf("[ACTFIELD]OBJ:ACTIVITY.") <> -1 Then
            Try
                ' The cut is taken after the first ":", so the entity prefix is kept.
                ' "[ACTFIELD]OBJ:ACTIVITY.REGARDING" becomes "ACTIVITY.REGARDING", unlike the
                ' opportunity branch, which drops it.
                FinalReturnValue = Classes.Activities.GetValue(FieldName.Substring(FieldName.IndexOf(":") + 1), CurrentActivity, EmptyReturnString)
            Catch ex As Exception
                FinalReturnValue = EmptyReturnString
            End Try

        ElseIf FieldName.IndexOf("[ACTFIELD]TBL_ACTIVITY.") <> -1 Or FieldName.IndexOf("[ACTFIELD]ACTIVITY.") <> -1 Then
            Try
                ' Cutting after "]" keeps the table prefix, so "[ACTFIELD]TBL_ACTIVITY.X" reaches
                ' the helper as "TBL_ACTIVITY.X". The group, company and plain contact branches
                ' below cut the name the same way.
                FinalReturnValue = Classes.Activities.GetTableValue(HostFramework, FieldName.Substring(FieldName.IndexOf("]") + 1), CurrentActivity, EmptyReturnString)
            Catch ex As Exception
                FinalReturnValue = EmptyReturnString
            End Try
        ElseIf FieldName.IndexOf("[ACTFIELD]TBL_GROUP.") <> -1 Or FieldName.IndexOf("[ACTFIELD]GROUP.") <> -1 Or FieldName.IndexOf("[ACTFIELD]CUST_GROUPSTABLE") <> -1 Or FieldName.IndexOf("[ACTFIELD]CUST_GROUPTABLE") <> -1 Then
            Try
                FinalReturnValue = Classes.Groups.GetTableValue(HostFramework, FieldName.Substring(FieldName.IndexOf("]") + 1), CurrentGroup, EmptyReturnString)
            Catch ex As Exception
                FinalReturnValue = EmptyReturnString
            End Try
        ElseIf FieldName.IndexOf("[ACTFIELD]TBL_COMPANY.") <> -1 Or FieldName.IndexOf("[ACTFIELD]COMPANY.") <> -1 Or FieldName.IndexOf("[ACTFIELD]CUST_COMPANIESTABLE") <> -1 Or FieldName.IndexOf("[ACTFIELD]CUST_COMPANYTABLE") <> -1 Then
            Try
                FinalReturnValue = Classes.Companies.GetTableValue(HostFramework, FieldName.Substring(FieldName.IndexOf("]") + 1), CurrentCompany, EmptyReturnString)
            Catch ex As Exception
                FinalReturnValue = EmptyReturnString
            End Try
        ElseIf FieldName.IndexOf("[ACTFIELD]TBL_CONTACT.") <> -1 Or FieldName.IndexOf("[ACTFIELD]CONTACT.") <> -1 Or FieldName.IndexOf("[ACTFIELD]CONTACT ") <> -1 Or FieldName.IndexOf("[ACTFIELD]CUST_CONTACTSTABLE") <> -1 Or FieldName.IndexOf("[ACTFIELD]CUST_CUSTOMTABLE") <> -1 Or FieldName.IndexOf("[ACTFIELD]CUST_CONTACTTABLE") <> -1 Then
            Try
                ' Only the presence of both brackets in FieldValue is checked here; the text
                ' inside the brackets is parsed from FieldName.
                If (FieldValue.Contains("(") And FieldValue.Contains(")")) Then
                    Dim ContactListToSearch As ContactList = Nothing

                    'If CurrentOpportunity is set, pick contact off of here!
                    If Not CurrentOpportunity Is Nothing Then
                        ' Opportunity contacts are taken first, but the block below replaces them
                        ' with AttachedContactList whenever Entity is set. If neither source is
                        ' set, the list stays Nothing, the For Each throws, and the catch yields
                        ' EmptyReturnString.
                        ContactListToSearch = CurrentOpportunity.GetContacts(Nothing)
                    End If

                    'If Entity Setup, use values from here!
                    If Not Entity Is Nothing Then
                        ContactListToSearch = AttachedContactList
                    End If

                    'Determine Contact context, and give back Company CONTACT is connected to!

                    'Then we REQ Contact.datafield here (because does not exist in derived Entity!)
                    Dim ContactCompantyContextString As String
                    ' Given "[ACTFIELD]CONTACT.PHONE(TITLE=CEO)", this context string is
                    ' "[ACTFIELD]CONTACT.PHONE" and the candidate below is "TITLE=CEO". Every ")"
                    ' is removed from the candidate, not just the closing one.
                    ContactCompantyContextString = FieldName.Substring(0, FieldName.IndexOf("("))
                    Dim ContactCompanyLookupStringCandidate As String
                    ContactCompanyLookupStringCandidate = FieldName.Substring(FieldName.IndexOf("(") + 1).Replace(")", "")

                    'IF WE are checking in the contact list, then..
                    'parse this against list values.. until found (or not)!
                    If ContactCompanyLookupStringCandidate.Contains(":") Then
                        'This indicates that as we loop through the contact list
                        'if we find the entity contact, then use this string as the path to get back company name

                        Dim ReturnCompanyFieldDescriptorToSearchOn As String
                        ' With the candidate "NAME:TITLE=CEO", the company field is "NAME". The
                        ' contact field is the text between ":" and the next "=", here "TITLE"
                        ' with a length of 5. The lookup value is everything after the first "=",
                        ' here "CEO".
                        ReturnCompanyFieldDescriptorToSearchOn = ContactCompanyLookupStringCandidate.Substring(0, ContactCompanyLookupStringCandidate.IndexOf(":"))
                        Dim CurrentContactToMatchOn As String
                        CurrentContactToMatchOn = ContactCompanyLookupStringCandidate.Substring(ContactCompanyLookupStringCandidate.IndexOf(":") + 1, ContactCompanyLookupStringCandidate.Substring(ContactCompanyLookupStringCandidate.IndexOf(":") + 1).IndexOf("="))
                        Dim LookupValue As String
                        LookupValue = ContactCompanyLookupStringCandidate.Substring(ContactCompanyLookupStringCandidate.IndexOf("=") + 1)

                        ' If either the contact or the company descriptor cannot be resolved,
                        ' nothing is assigned and the final checks turn the result into
                        ' EmptyReturnString.
                        Dim ContactFieldDescriptor As ContactFieldDescriptor = Classes.Contacts.GetContactFieldDescriptorByANY(CurrentContactToMatchOn, HostFramework)
                        If Not ContactFieldDescriptor Is Nothing Then
                            For Each LoopContact As Contact In ContactListToSearch
                                ' The comparison is case-insensitive. A contact whose field value
                                ' is Nothing makes ToString throw, which ends the whole lookup in
                                ' the catch rather than skipping that contact.
                                If ContactFieldDescriptor.GetValue(LoopContact).ToString.ToUpper = LookupValue.ToString.ToUpper Then

                                    'NOW get back Company!
                                    Dim LoopCompany As Company = Classes.Companies.GetCompanyByGuid(HostFramework, LoopContact.CompanyID)
                                    ' If a matching contact has no resolvable company, the loop
                                    ' moves on to the next contact that matches.
                                    If Not LoopCompany Is Nothing Then
                                        Dim CompanyFieldDescriptor As CompanyFieldDescriptor = Classes.Companies.GetCompanyFieldDescriptorByANY(ReturnCompanyFieldDescriptorToSearchOn, HostFramework)
                                        If Not CompanyFieldDescriptor Is Nothing Then
                                            If Not CompanyFieldDescriptor.GetValue(LoopCompany) Is Nothing Then
                                                FinalReturnValue = CompanyFieldDescriptor.GetValue(LoopCompany).ToString
                                            End If
                                            ' The loop stops at the first match whose company
                                            ' descriptor resolves, even when that company's value
                                            ' is Nothing. In that case the later checks turn the
                                            ' result into EmptyReturnString.
                                            Exit For
                                        End If
                                    End If
                                End If
                            Next
                        End If
                    Else

                        'This case represents the case where instead of ContactGroup, we have just 1 item.. ie FIRST NAME!

                        Dim ReturnContactFieldDescriptorToSearchOn As String
                        Dim LookupValue As String
                        ' With no ":" the candidate is a single "field=value" test, such as
                        ' "TITLE=CEO". The field named before the brackets is then read from the
                        ' first contact that matches.
                        ReturnContactFieldDescriptorToSearchOn = ContactCompanyLookupStringCandidate.Substring(0, ContactCompanyLookupStringCandidate.IndexOf("="))
                        LookupValue = ContactCompanyLookupStringCandidate.Substring(ContactCompanyLookupStringCandidate.IndexOf("=") + 1)
                        Dim ContactFieldDescriptor As ContactFieldDescriptor = Classes.Contacts.GetContactFieldDescriptorByANY(ReturnContactFieldDescriptorToSearchOn, HostFramework)
                        If Not ContactFieldDescriptor Is Nothing Then
                            For Each LoopContact As Contact In ContactListToSearch
                                If ContactFieldDescriptor.GetValue(LoopContact).ToString.ToUpper = LookupValue.ToString.ToUpper Then
                                    ' The context string still carries its "[ACTFIELD]" prefix,
                                    ' for example "[ACTFIELD]CONTACT.PHONE", when it is passed to
                                    ' the contact table lookup.
                                    FinalReturnValue = Classes.Contacts.GetTableValue(HostFramework, ContactCompantyContextString, LoopContact, EmptyReturnString, PreferencesDataSet)
                                    Exit For
                                End If
                            Next

                        End If
                    End If
                Else
                    ' Without brackets, the field is read from CurrentContact alone, with no
                    ' search through a contact list.
                    FinalReturnValue = Classes.Contacts.GetTableValue(HostFramework, FieldName.Substring(FieldName.IndexOf("]") + 1), CurrentContact, EmptyReturnString, PreferencesDataSet)
                End If
            Catch ex As Exception
                FinalReturnValue = EmptyReturnString
            End Try

        Else
            Try
                Dim ACTFieldDescriptor As CustomEntityFieldDescriptor = Nothing
                Dim FieldNameToCheck As String
                ' Strips "[ACTFIELD]" and keeps the text after the first ".". "[ACTFIELD]X.NAME"
                ' gives "NAME", and a name with no "." is kept whole because IndexOf returns -1.
                FieldNameToCheck = FieldName.Replace("[ACTFIELD]", "").Substring(FieldName.Replace("[ACTFIELD]", "").IndexOf(".") + 1)
                ' A name equal to the managed entity's name plus "ID" returns the entity's ID at
                ' once, which bypasses all formatting and the final empty checks.
                If EntityManager.ManagedEntity.Name.ToUpper + "ID" = FieldNameToCheck.ToUpper Then
                    Return Entity.ID.ToString
                End If

                ' The managed entity's fields are searched first, then the parent's. EntityToMerge
                ' is ByVal, so switching it to EntityParent only changes which record the
                ' descriptor reads within this call.
                ACTFieldDescriptor = Classes.CustomSubEntity.GetFieldDescriptorByANYString(FieldNameToCheck, EntityManager)

                If ACTFieldDescriptor Is Nothing Then
                    ACTFieldDescriptor = Classes.CustomSubEntity.GetFieldDescriptorByANYString(FieldNameToCheck, EntityParentManager)
                    EntityToMerge = EntityParent
                End If
                If Not ACTFieldDescriptor Is Nothing Then
                    Select Case ACTFieldDescriptor.ACTFieldType
                        Case Database.FieldDataType.HTML
                            Try
                                FinalReturnValue = ACTFieldDescriptor.GetValue(EntityToMerge)

                                ' HTML fields are run through RTF-to-text conversion using a new
                                ' RichTextBox, so the merged text carries no markup.
                                FinalReturnValue = Classes.RTF.ConvertRTFtoTXT(FinalReturnValue, New RichTextBox)
                            Catch ex As Exception
                                FinalReturnValue = EmptyReturnString
                            End Try
                        Case Database.FieldDataType.Blob
                            Try
                                ' The blob value is returned as stored, and the empty-string check
                                ' below skips this type as well.
                                FinalReturnValue = ACTFieldDescriptor.GetValue(EntityToMerge)
                                'Don't convert Blobs to Strings in MERGEs!
                            Catch ex As Exception
                                FinalReturnValue = EmptyReturnString
                            End Try
                        Case FieldDataType.AnnualEvent
                            ' Each formatted type reads a composite format from preferences under
                            ' "FieldDataType.<type>". When the preference is empty, the default is
                            ' written back, so later calls and anything else reading the
                            ' preferences see it. With "{0:c}" and en-US culture, 1234.5 formats
                            ' as "$1,234.50".
                            Dim PreferenceDateFormat As String = PreferencesDataSet.GetValue("FieldDataType.AnnualEvent")
                            If PreferenceDateFormat = String.Empty Then
                                PreferencesDataSet.SetValue("FieldDataType.AnnualEvent", "{0:d}")
                                PreferenceDateFormat = "{0:d}"
                            End If
                            FinalReturnValue = String.Format(PreferenceDateFormat, ACTFieldDescriptor.GetValue(EntityToMerge))
                        Case FieldDataType.Currency
                            Dim PreferenceDateFormat As String = PreferencesDataSet.GetValue("FieldDataType.Currency")
                            If PreferenceDateFormat = String.Empty Then
                                PreferencesDataSet.SetValue("FieldDataType.Currency", "{0:c}")
                                PreferenceDateFormat = "{0:c}"
                            End If
                            FinalReturnValue = String.Format(PreferenceDateFormat, ACTFieldDescriptor.GetValue(EntityToMerge))
                        Case FieldDataType.Date
                            Dim PreferenceDateFormat As String = PreferencesDataSet.GetValue("FieldDataType.Date")
                            If PreferenceDateFormat = String.Empty Then
                                PreferencesDataSet.SetValue("FieldDataType.Date", "{0:d}")
                                PreferenceDateFormat = "{0:d}"
                            End If
                            ' Date, DateTime and Time use the standard "d", "G" and "t" patterns,
                            ' so the output follows the current culture.
                            FinalReturnValue = String.Format(PreferenceDateFormat, ACTFieldDescriptor.GetValue(EntityToMerge))
                        Case FieldDataType.DateTime
                            Dim PreferenceDateFormat As String = PreferencesDataSet.GetValue("FieldDataType.DateTime")
                            If PreferenceDateFormat = String.Empty Then
                                PreferencesDataSet.SetValue("FieldDataType.DateTime", "{0:G}")
                                PreferenceDateFormat = "{0:G}"
                            End If
                            FinalReturnValue = String.Format(PreferenceDateFormat, ACTFieldDescriptor.GetValue(EntityToMerge))
                        Case FieldDataType.Time
                            Dim PreferenceDateFormat As String = PreferencesDataSet.GetValue("FieldDataType.Time")
                            If PreferenceDateFormat = String.Empty Then
                                PreferencesDataSet.SetValue("FieldDataType.Time", "{0:t}")
                                PreferenceDateFormat = "{0:t}"
                            End If
                            FinalReturnValue = String.Format(PreferenceDateFormat, ACTFieldDescriptor.GetValue(EntityToMerge))

                        Case FieldDataType.Decimal
                            Dim PreferenceDateFormat As String = PreferencesDataSet.GetValue("FieldDataType.Decimal")
                            If PreferenceDateFormat = String.Empty Then
                                PreferencesDataSet.SetValue("FieldDataType.Decimal", "{0:n}")
                                PreferenceDateFormat = "{0:n}"
                            End If
                            ' The "{0:n}" default gives group separators and two decimals, so
                            ' 12345.678 becomes "12,345.68" under en-US culture.
                            FinalReturnValue = String.Format(PreferenceDateFormat, ACTFieldDescriptor.GetValue(EntityToMerge))

                        Case FieldDataType.Number
                            Dim PreferenceDateFormat As String = PreferencesDataSet.GetValue("FieldDataType.Number")
                            If PreferenceDateFormat = String.Empty Then
                                PreferencesDataSet.SetValue("FieldDataType.Number", "{0:n0}")
                                PreferenceDateFormat = "{0:n0}"
                            End If
                            ' The "{0:n0}" default drops decimals and adds separators, so 12345
                            ' becomes "12,345".
                            FinalReturnValue = String.Format(PreferenceDateFormat, ACTFieldDescriptor.GetValue(EntityToMerge))

                        Case FieldDataType.YesNo
                            Try
                                ' The preference holds true and false text split at the first ":".
                                ' With "Yes:No", True returns "Yes" and False returns "No", and
                                ' either result is returned directly, skipping the final checks.
                                Dim PreferenceYesNoFormat As String = PreferencesDataSet.GetValue("FieldDataType.YesNo")
                                If PreferenceYesNoFormat = String.Empty Then
                                    PreferencesDataSet.SetValue("FieldDataType.YesNo", "TRUE:FALSE")
                                    PreferenceYesNoFormat = "TRUE:FALSE"
                                End If
                                If ACTFieldDescriptor.GetValue(EntityToMerge) = True Then
                                    Return PreferenceYesNoFormat.Substring(0, PreferenceYesNoFormat.IndexOf(":"))
                                Else
                                    Return PreferenceYesNoFormat.Substring(PreferenceYesNoFormat.IndexOf(":") + 1)
                                End If

                            Catch ex As Exception
                                ' This runs when the value cannot be compared with True, or when
                                ' the preference has no ":" (Substring(0, -1) throws). The raw
                                ' value's text is then used instead.
                                FinalReturnValue = ACTFieldDescriptor.GetValue(EntityToMerge).ToString
                            End Try
                        Case Else
                            Try
                                FinalReturnValue = ACTFieldDescriptor.GetValue(EntityToMerge).ToString
                            Catch ex As Exception
                                ' If ToString fails, for example on a Nothing value, the raw value
                                ' is kept, and the check below replaces Nothing.
                                FinalReturnValue = ACTFieldDescriptor.GetValue(EntityToMerge)
                            End Try
                    End Select

                    If FinalReturnValue Is Nothing Then
                        FinalReturnValue = EmptyReturnString
                    End If

                    'OK.. but leave Blobs ALONE!
                    If Not ACTFieldDescriptor.ACTFieldType = FieldDataType.Blob Then
                        ' Blobs are excluded, so binary data is never compared with String.Empty.
                        If FinalReturnValue = String.Empty Then
                            FinalReturnValue = EmptyReturnString
                        End If
                    End If

                Else
                    If Not EntityDataRow Is Nothing Then
                        ' Looking up a missing column by name in a DataColumnCollection returns
                        ' Nothing. An unknown name therefore leaves the result unassigned, and the
                        ' final checks turn it into the placeholder.
                        If Not EntityDataRow.Table.Columns(FieldName.Replace("[ACTFIELD]", "")) Is Nothing Then
                            FinalReturnValue = Classes.CustomSubEntity.GetTableValue(FieldName.Replace("[ACTFIELD]", ""), EntityDataRow, EmptyReturnString)
                        End If
                    Else
                        ' With no data row available, an unrecognised name falls back to a field
                        ' lookup on CurrentContact.
                        FinalReturnValue = Classes.Contacts.GetTableValue(HostFramework, FieldName.Substring(FieldName.IndexOf("]") + 1), CurrentContact, EmptyReturnString, PreferencesDataSet)
                    End If

                End If
            Catch ex As Exception
                FinalReturnValue = EmptyReturnString
            End Try
        End If

        ' These final checks cover branches that assign nothing, such as line-item names and
        ' failed searches, so callers get EmptyReturnString in place of Nothing or an empty
        ' string.
        If TypeOf FinalReturnValue Is String Then
            If FinalReturnValue.ToString = String.Empty Then
                FinalReturnValue = EmptyReturnString
            End If
        End If
        If TypeOf FinalReturnValue Is Object Then
            If FinalReturnValue Is Nothing Then
                FinalReturnValue = EmptyReturnString
            End If

        End If
        If FinalReturnValue Is Nothing Then
            FinalReturnValue = EmptyReturnString
        End If

        ' The returned value is text, EmptyReturnString or a raw blob object, and callers must
        ' handle all three.
        Return FinalReturnValue

    End Function


#End Region

#End Region


End Class
