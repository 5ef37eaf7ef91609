' Resolves one merge-field token to the value that goes into a merged document, for the
' MergeDocuments partial class. MergeACTField upper-cases the token, picks a branch by the prefix
' text it contains, and hands the rest of the name to a helper in Gallanex.Common.Classes for
' contacts, opportunities, activities, groups, companies or custom entities. It reads the class's
' current records (CurrentContact, CurrentOpportunity, CurrentActivity, CurrentGroup,
' CurrentCompany, Entity), caches the parent entity manager and parent item on the instance, and
' writes default display formats into the PreferencesDataSet. Exceptions are caught, and an empty
' or missing result becomes EmptyReturnString.
Imports Gallanex.Common.Classes
Imports ACTViews = Act.Framework.Database


Imports DP = DevExpress.Pdf
Imports Act.Shared
Imports Act.Shared.Enums
Imports CustomEntities = Act.Framework.CustomEntities
Imports Activities = Act.Framework.Activities
Imports Contacts = Act.Framework.Contacts
Imports Companies = Act.Framework.Companies
Imports Credentials = Act.Shared.Credentials
Imports opportunities = Act.Framework.Opportunities
Imports JanusGC = Janus.Windows.GridEX

Imports DevExpress.XtraEditors.LookUpEdit
Imports System.Net.Mail
Imports DevExpress.XtraEditors

Imports System.Linq.Expressions
Imports Act.Framework.CustomEntities

Imports GridEX = Janus.Windows.GridEX
Imports O = Act.Framework.Opportunities
Imports System.Text.RegularExpressions

Imports DevExpress.XtraPdfViewer

Imports PDFMeta = PdfMetamorphosis
Imports DevExpress.XtraBars

Imports Act.Framework
Imports Acts = Act.Framework.Activities

Imports Groups = Act.Framework.Groups


Partial Public Class MergeDocuments


#Region "New Code"

#End Region

#Region "MergeACTField"

    ''' <summary>
    ''' Returns the merged value as Object, usually a String. Branches are tested in order with
    ''' IndexOf, so a prefix matches anywhere in the name, not only at the start. A name that
    ''' matches no branch is treated as a custom-entity field. The caller's FieldValue is used only
    ''' to decide whether a contact-table field carries a (criteria) suffix.
    ''' </summary>
    Private Function MergeACTField(ByVal FieldName As String,
                                   ByVal FieldValue As String,
                                   ByVal EntityToMerge As CustomSubEntityGallanex,
                                   ByVal PreferencesDataSet As PreferencesDataSet) As Object

        Dim ReturnValue As Object = Nothing
        ' Every test below compares against upper-case literals, so case in the template does not
        ' matter. Values parsed out of the name, such as match criteria, are upper-case from here
        ' on.
        FieldName = FieldName.ToString.Trim.ToUpper

        ' Any name containing "MY:" lands here first. Names containing "L:" or
        ' "[ACTFIELD]OBJ:OPPORTUNITYLINEITEM" reach the next two branches, which set nothing, so
        ' they end as EmptyReturnString.
        If (FieldName.IndexOf("MY:") <> -1) Or (FieldName.IndexOf("[ACTFIELD]MY:") <> -1) Then

            Try
                ' The text after the first ":" is looked up on the record from GetMyRecord. For
                ' example, "[ACTFIELD]MY:FIRSTNAME" passes "FIRSTNAME".
                ReturnValue = Gallanex.Common.Classes.Contacts.GetTableValue(HostFramework, FieldName.Substring(FieldName.IndexOf(":") + 1), HostFramework.Contacts.GetMyRecord, Me.EmptyReturnString, PreferencesDataSet)
            Catch ex As Exception
                ReturnValue = Me.EmptyReturnString
            End Try

        ElseIf ((FieldName.IndexOf("L:") <> -1) Or (FieldName.IndexOf("[ACTFIELD]L:") <> -1)) Then

        ElseIf FieldName.IndexOf("[ACTFIELD]OBJ:OPPORTUNITYLINEITEM") <> -1 Then

        ElseIf ((FieldName.IndexOf("[ACTFIELD]OBJ:OPPORTUNITY.") <> -1) Or (FieldName.IndexOf("[ACTFIELD]TBL_OPPORTUNITY.") <> -1) Or (FieldName.IndexOf("[ACTFIELD]CUST_OPPORTUNITYTABLE") <> -1) Or (FieldName.IndexOf("[ACTFIELD]CUST_OPPORTUNITYTABLE") <> -1)) Then

            ' The opportunity helper gets both the current opportunity and the current contact.
            ' Any failure inside it yields EmptyReturnString.
            Try
                ' The text after the first "." is passed, so what remains is the field name
                ' after the table prefix.
                ReturnValue = Gallanex.Common.Classes.Opportunities.GetValueMutable(HostFramework, FieldName.Substring(FieldName.IndexOf(".") + 1), CurrentOpportunity, CurrentContact, Me.EmptyReturnString, PreferencesDataSet)
            Catch ex As Exception
                ReturnValue = Me.EmptyReturnString
            End Try

        ElseIf FieldName.IndexOf("[ACTFIELD]PRODUCT_SERVICE") <> -1 Then

            Try
                ' The offset is fixed: "[ACTFIELD]PRODUCT_SERVICE" is 25 characters, so 26 also
                ' skips one separator. "[ACTFIELD]PRODUCT_SERVICE.QTY" passes "QTY". This works
                ' only when the prefix starts at index 0. A 25-character name throws, which the
                ' Catch turns into EmptyReturnString.
                ReturnValue = MergeWordVariableOpportunityLineItemsObjectMutable(FieldName.Substring(26), PreferencesDataSet)
            Catch ex As Exception
                ReturnValue = Me.EmptyReturnString
            End Try

        ElseIf FieldName.IndexOf("[ACTFIELD]OBJ:ACTIVITY.") <> -1 Then

            Try
                ' Cuts at the first ":", so the "ACTIVITY." prefix is kept.
                ' "[ACTFIELD]OBJ:ACTIVITY.REGARDING" passes "ACTIVITY.REGARDING".
                ReturnValue = Gallanex.Common.Classes.Activities.GetValue(FieldName.Substring(FieldName.IndexOf(":") + 1), CurrentActivity, Me.EmptyReturnString)
            Catch ex As Exception
                ReturnValue = Me.EmptyReturnString
            End Try

        ElseIf ((FieldName.IndexOf("[ACTFIELD]TBL_ACTIVITY.") <> -1) Or (FieldName.IndexOf("[ACTFIELD]ACTIVITY.") <> -1)) Then

            Try
                ' Cuts after "]", so the table prefix is kept. For example,
                ' "[ACTFIELD]TBL_ACTIVITY.REGARDING" passes "TBL_ACTIVITY.REGARDING".
                ReturnValue = Gallanex.Common.Classes.Activities.GetTableValue(HostFramework, FieldName.Substring(FieldName.IndexOf("]") + 1), CurrentActivity, Me.EmptyReturnString)
            Catch ex As Exception
                ReturnValue = Me.EmptyReturnString
            End Try

        ElseIf ((FieldName.IndexOf("[ACTFIELD]TBL_GROUP.") <> -1) Or (FieldName.IndexOf("[ACTFIELD]GROUP.") <> -1) Or (FieldName.IndexOf("[ACTFIELD]CUST_GROUPSTABLE") <> -1) Or (FieldName.IndexOf("[ACTFIELD]CUST_GROUPTABLE") <> -1)) Then

            Try
                ' Same cut as the activity table branch: everything after "]" goes to the group
                ' helper with CurrentGroup.
                ReturnValue = Gallanex.Common.Classes.Groups.GetTableValue(HostFramework, FieldName.Substring(FieldName.IndexOf("]") + 1), CurrentGroup, Me.EmptyReturnString)
            Catch ex As Exception
                ReturnValue = Me.EmptyReturnString
            End Try


        ElseIf ((FieldName.IndexOf("[ACTFIELD]TBL_COMPANY.") <> -1) Or (FieldName.IndexOf("[ACTFIELD]COMPANY.") <> -1) Or (FieldName.IndexOf("[ACTFIELD]CUST_COMPANIESTABLE") <> -1) Or (FieldName.IndexOf("[ACTFIELD]CUST_COMPANYTABLE") <> -1)) Then

            Try
                ' Same cut again, resolved against CurrentCompany.
                ReturnValue = Gallanex.Common.Classes.Companies.GetTableValue(HostFramework, FieldName.Substring(FieldName.IndexOf("]") + 1), CurrentCompany, Me.EmptyReturnString)
            Catch ex As Exception
                ReturnValue = Me.EmptyReturnString
            End Try

        ElseIf ((FieldName.IndexOf("[ACTFIELD]TBL_CONTACT.") <> -1) Or (FieldName.IndexOf("[ACTFIELD]CONTACT.") <> -1) Or (FieldName.IndexOf("[ACTFIELD]CONTACT ") <> -1) Or
                (FieldName.IndexOf("[ACTFIELD]CUST_CONTACTSTABLE") <> -1) Or (FieldName.IndexOf("[ACTFIELD]CUST_CUSTOMTABLE") <> -1) Or (FieldName.IndexOf("[ACTFIELD]CUST_CONTACTTABLE") <> -1)) Then

            Try
                ' Parentheses in FieldValue choose a lookup among attached contacts instead of the
                ' current contact. The criteria themselves are parsed from the upper-cased
                ' FieldName.
                If ((FieldValue.Contains("(")) And (FieldValue.Contains(")"))) Then
                    'OK, we have a Contact
                    Dim AttachedContacts As Contacts.ContactList
                    ' Contacts attached to the current opportunity are the first candidate list.
                    If Not (Me.CurrentOpportunity Is Nothing) Then
                        AttachedContacts = Me.CurrentOpportunity.GetContacts(Nothing)
                    End If
                    ' When an Entity is set, its AttachedContactList replaces the opportunity
                    ' list. If neither is set, the list stays Nothing, the For Each throws, and
                    ' the Catch returns EmptyReturnString.
                    If Not (Me.Entity Is Nothing) Then
                        AttachedContacts = Me.AttachedContactList
                    End If

                    'Retrieve The Value
                    Dim FieldToRetrieve As String = FieldName.Substring(0, FieldName.IndexOf("("))
                    ' Everything inside the parentheses is kept. For
                    ' "[ACTFIELD]CONTACT.EMAIL(TITLE=CEO)", FieldToRetrieve is
                    ' "[ACTFIELD]CONTACT.EMAIL" and FieldCriteria is "TITLE=CEO".
                    Dim FieldCriteria As String = FieldName.Substring(FieldName.IndexOf("(") + 1).Replace(")", "")

                    ' A ":" in the criteria means the form COMPANYFIELD:CONTACTFIELD=VALUE. The
                    ' company of the first matching contact supplies the value.
                    If FieldCriteria.Contains(":") Then
                        'We are using a Company Table

                        Dim CompanyFieldToRetrieve As String = FieldCriteria.Substring(0, FieldCriteria.IndexOf(":"))
                        ' The length is the position of "=" within the text after ":". For
                        ' "PHONE:TITLE=CEO", the remainder is "TITLE=CEO", "=" is at 5, and the
                        ' result is "TITLE". A missing "=" gives length -1, which throws.
                        Dim ContactFieldToMatch As String = FieldCriteria.Substring(FieldCriteria.IndexOf(":") + 1, FieldCriteria.Substring(FieldCriteria.IndexOf(":") + 1).IndexOf("="))
                        ' Takes the text after the first "=", for example "CEO". Matching compares
                        ' both sides upper-cased.
                        Dim ContactFieldValueToMatch As String = FieldCriteria.Substring(FieldCriteria.IndexOf("=") + 1)

                        ' Looks up the contact field to match by any of its known names. If none
                        ' is found, the loop is skipped and the result ends as EmptyReturnString.
                        Dim ThisContactFieldDescriptor As Contacts.ContactFieldDescriptor = Gallanex.Common.Classes.Contacts.GetContactFieldDescriptorByANY(ContactFieldToMatch, Me.HostFramework)

                        If Not ThisContactFieldDescriptor Is Nothing Then

                            For Each ThisContact As Contacts.Contact In AttachedContacts

                                ' A contact whose field value is Nothing throws on ToString here.
                                ' That ends the whole lookup in the Catch with EmptyReturnString,
                                ' not just this contact.
                                If ThisContactFieldDescriptor.GetValue(ThisContact).ToString.ToUpper = ContactFieldValueToMatch.ToString.ToUpper Then
                                    'We have the contact, let's get the company
                                    Dim ThisCompany As Act.Framework.Companies.Company = Gallanex.Common.Classes.Companies.GetCompanyByGuid(Me.HostFramework, ThisContact.CompanyID)
                                    ' If the matching contact has no company, the loop moves on to
                                    ' the next contact.
                                    If Not ThisCompany Is Nothing Then
                                        Dim ThisCompanyFieldDescriptor As Companies.CompanyFieldDescriptor = Gallanex.Common.Classes.Companies.GetCompanyFieldDescriptorByANY(CompanyFieldToRetrieve, Me.HostFramework)
                                        If Not ThisCompanyFieldDescriptor Is Nothing Then
                                            ' GetValue is called twice: once for the Nothing
                                            ' check, once for the text.
                                            If Not ThisCompanyFieldDescriptor.GetValue(ThisCompany) Is Nothing Then
                                                ReturnValue = ThisCompanyFieldDescriptor.GetValue(ThisCompany).ToString
                                            End If
                                            ' Stops at the first matching contact that has a
                                            ' company and a resolvable company field, even when
                                            ' that field's value was Nothing.
                                            Exit For
                                        End If
                                    End If
                                End If


                            Next

                        End If

                    Else
                        'We are using a Contact Table

                        Dim ContactFieldToRetrieve As String = FieldCriteria.Substring(0, FieldCriteria.IndexOf("="))
                        ' Contact-table form is FIELD=VALUE. The descriptor built from the text
                        ' before "=" is the field compared, while FieldToRetrieve (before the
                        ' parenthesis) is the field returned.
                        Dim ContactFieldValueToMatch As String = FieldCriteria.Substring(FieldCriteria.IndexOf("=") + 1)

                        Dim ThisContactFieldDescriptor As Contacts.ContactFieldDescriptor = Gallanex.Common.Classes.Contacts.GetContactFieldDescriptorByANY(ContactFieldToRetrieve, Me.HostFramework)

                        If Not ThisContactFieldDescriptor Is Nothing Then

                            For Each ThisContact As Contacts.Contact In AttachedContacts

                                If ThisContactFieldDescriptor.GetValue(ThisContact).ToString.ToUpper = ContactFieldValueToMatch.ToString.ToUpper Then

                                    ' FieldToRetrieve still carries the "[ACTFIELD]" prefix here,
                                    ' unlike the plain path below, which strips through "]". The
                                    ' first matching contact wins.
                                    ReturnValue = Gallanex.Common.Classes.Contacts.GetTableValue(HostFramework, FieldToRetrieve, ThisContact, EmptyReturnString, PreferencesDataSet)
                                    Exit For

                                End If

                            Next

                        End If

                    End If

                Else
                    ' Without criteria, the text after "]" is read from the current contact.
                    ReturnValue = Gallanex.Common.Classes.Contacts.GetTableValue(HostFramework, FieldName.Substring(FieldName.IndexOf("]") + 1), CurrentContact, Me.EmptyReturnString, PreferencesDataSet)
                End If

            Catch ex As Exception
                ReturnValue = Me.EmptyReturnString
            End Try

        Else

            'OK, if we made it into here, then we have a Custom Entity requested.

            Try

                ' Returns "" directly, so the EmptyReturnString substitution at the end does not
                ' run for this path.
                If Me.EntityManager Is Nothing Then
                    Return ""
                End If

                Dim ThisCustomEntityFieldDescriptor As CustomEntities.CustomEntityFieldDescriptor = Nothing

                ' Drops "[ACTFIELD]" and keeps the text after the first ".".
                ' "[ACTFIELD]INVOICE.TOTAL" gives "TOTAL". With no ".", IndexOf gives -1, so the
                ' whole name is kept.
                Dim FieldToMerge As String = FieldName.Replace("[ACTFIELD]", "").Substring(FieldName.Replace("[ACTFIELD]", "").IndexOf(".") + 1)

                'Test to see if it's the Entity GUID
                If Me.EntityManager.ManagedEntity.Name.ToUpper & "ID" = FieldToMerge.ToUpper Then
                    ' A field named after the managed entity plus "ID", such as "INVOICEID" for an
                    ' entity named Invoice, returns the entity's ID text at once.
                    Return Me.Entity.ID.ToString

                Else
                    ThisCustomEntityFieldDescriptor = Gallanex.Common.Classes.CustomSubEntity.GetFieldDescriptorByANYString(FieldToMerge, Me.EntityManager)
                End If

                If ThisCustomEntityFieldDescriptor Is Nothing Then

                    'Set the Parent Manager if it isn't set.
                    If Me.EntityParentManager Is Nothing Then
                        ' The parent manager is derived from Me.Entity and cached on the instance,
                        ' so later calls reuse it.
                        Me.EntityParentManager = Gallanex.Common.Classes.CustomSubEntity.GetParentEntityManager(Me.HostFramework, Me.Entity, Me.EntityManager)
                    End If

                    ' When the field is not on the entity itself, it is looked for on the parent
                    ' entity.
                    ThisCustomEntityFieldDescriptor = Gallanex.Common.Classes.CustomSubEntity.GetFieldDescriptorByANYString(FieldToMerge, Me.EntityParentManager)

                    If Me.EntityParent Is Nothing Then
                        ' The parent item is cached on first use from this call's EntityToMerge.
                        ' Later calls reuse it whatever EntityToMerge they pass.
                        Me.EntityParent = Gallanex.Common.Classes.CustomSubEntity.GetParentEntityItem(Me.HostFramework, EntityToMerge, Me.EntityManager)
                    End If

                    ' From here on, values are read from the parent, even if the parent lookup
                    ' also found no descriptor.
                    EntityToMerge = Me.EntityParent

                End If

                If Not ThisCustomEntityFieldDescriptor Is Nothing Then

                    ' The ACT field type decides how the raw value is turned into text.
                    Select Case ThisCustomEntityFieldDescriptor.ACTFieldType

                        Case ACTViews.FieldDataType.HTML

                            Try

                                ReturnValue = Gallanex.Common.Classes.RTF.ConvertRTFtoTXT(ThisCustomEntityFieldDescriptor.GetValue(EntityToMerge), New RichTextBox)

                                ' The raw value is read again and converted according to how it
                                ' starts. Because ReturnValue is an Object, ToUpper and StartsWith
                                ' are late-bound, and a non-string value throws into the Catch.
                                ReturnValue = ThisCustomEntityFieldDescriptor.GetValue(EntityToMerge)
                                If ReturnValue Is Nothing = False Then

                                    ' A value starting with "{\RTF1" is treated as RTF. Values
                                    ' starting with one of the listed HTML tags go to the HTML
                                    ' converter. Anything else is kept as it is.
                                    If ReturnValue.ToUpper.StartsWith("{\RTF1") Then

                                        ReturnValue = Gallanex.Common.Classes.RTF.ConvertRTFtoTXT(ThisCustomEntityFieldDescriptor.GetValue(EntityToMerge), New RichTextBox)

                                    ElseIf ReturnValue.ToUpper.StartsWith("<SPAN ") _
                                    Or ReturnValue.ToUpper.StartsWith("<!DOCTYPE ") _
                                    Or ReturnValue.ToUpper.StartsWith("<P ") _
                                    Or ReturnValue.ToUpper.StartsWith("<TABLE ") _
                                    Or ReturnValue.ToUpper.StartsWith("<OL ") _
                                    Or ReturnValue.ToUpper.StartsWith("<A ") _
                                    Or ReturnValue.ToUpper.StartsWith("<UL ") Then

                                        'HTML Legacy
                                        ReturnValue = Gallanex.Common.Classes.RTF.ConvertHtmlToPlainText(ThisCustomEntityFieldDescriptor.GetValue(EntityToMerge))

                                    End If

                                    ' CRLF is replaced before LF so each pair becomes one CR, not
                                    ' two. "a\r\nb\nc" becomes "a\rb\rc".
                                    ReturnValue = ReturnValue.Replace(vbCrLf, vbCr).Replace(vbLf, vbCr)

                                End If

                            Catch ex As Exception
                                ReturnValue = Me.EmptyReturnString
                            End Try


                        Case ACTViews.FieldDataType.LookupList

                            Try
                                ' Lookup-list values are returned raw, with no formatting.
                                ReturnValue = ThisCustomEntityFieldDescriptor.GetValue(EntityToMerge)
                            Catch ex As Exception
                                ReturnValue = Me.EmptyReturnString
                            End Try

                        Case ACTViews.FieldDataType.AnnualEvent

                            Dim DateFormat As String
                            ' Each typed case reads a composite format from preferences. When the
                            ' preference is empty, the default is stored back so later calls find
                            ' it.
                            DateFormat = PreferencesDataSet.GetValue("FieldDataType.AnnualEvent")

                            If DateFormat = String.Empty Then
                                PreferencesDataSet.SetValue("FieldDataType.AnnualEvent", "{0:d}")
                                DateFormat = "{0:d}"
                            End If

                            ' String.Format applies the stored pattern. "{0:d}" gives the
                            ' culture's short date. These typed cases have no own Try, so a bad
                            ' pattern falls to the outer Catch and gives EmptyReturnString.
                            ReturnValue = String.Format(DateFormat, ThisCustomEntityFieldDescriptor.GetValue(EntityToMerge))


                        Case ACTViews.FieldDataType.Currency

                            Dim CurrencyFormat As String
                            CurrencyFormat = PreferencesDataSet.GetValue("FieldDataType.Currency")

                            If CurrencyFormat = String.Empty Then
                                PreferencesDataSet.SetValue("FieldDataType.Currency", "{0:c}")
                                CurrencyFormat = "{0:c}"
                            End If

                            ' The default "{0:c}" renders the value in the current culture's
                            ' currency format.
                            ReturnValue = String.Format(CurrencyFormat, ThisCustomEntityFieldDescriptor.GetValue(EntityToMerge))

                        Case ACTViews.FieldDataType.Date

                            Dim DateFormat As String
                            DateFormat = PreferencesDataSet.GetValue("FieldDataType.Date")

                            If DateFormat = String.Empty Then
                                PreferencesDataSet.SetValue("FieldDataType.Date", "{0:d}")
                                DateFormat = "{0:d}"
                            End If

                            ' Same pattern as annual events, under its own preference key.
                            ReturnValue = String.Format(DateFormat, ThisCustomEntityFieldDescriptor.GetValue(EntityToMerge))

                        Case ACTViews.FieldDataType.DateTime

                            Dim DateTimeFormat As String
                            DateTimeFormat = PreferencesDataSet.GetValue("FieldDataType.DateTime")

                            If DateTimeFormat = String.Empty Then
                                PreferencesDataSet.SetValue("FieldDataType.DateTime", "{0:G}")
                                DateTimeFormat = "{0:G}"
                            End If

                            ' The default "{0:G}" gives the general date plus long time.
                            ReturnValue = String.Format(DateTimeFormat, ThisCustomEntityFieldDescriptor.GetValue(EntityToMerge))

                        Case ACTViews.FieldDataType.Time

                            Dim TimeFormat As String
                            TimeFormat = PreferencesDataSet.GetValue("FieldDataType.Time")

                            If TimeFormat = String.Empty Then
                                PreferencesDataSet.SetValue("FieldDataType.Time", "{0:t}")
                                TimeFormat = "{0:t}"
                            End If

                            ' The default "{0:t}" gives the short time.
                            ReturnValue = String.Format(TimeFormat, ThisCustomEntityFieldDescriptor.GetValue(EntityToMerge))

                        Case ACTViews.FieldDataType.Decimal

                            Dim DecimalFormat As String
                            DecimalFormat = PreferencesDataSet.GetValue("FieldDataType.Decimal")

                            If DecimalFormat = String.Empty Then
                                PreferencesDataSet.SetValue("FieldDataType.Decimal", "{0:n}")
                                DecimalFormat = "{0:n}"
                            End If

                            ' The default "{0:n}" uses group separators with the culture's default
                            ' decimals.
                            ReturnValue = String.Format(DecimalFormat, ThisCustomEntityFieldDescriptor.GetValue(EntityToMerge))

                        Case ACTViews.FieldDataType.Number

                            Dim NumberFormat As String
                            NumberFormat = PreferencesDataSet.GetValue("FieldDataType.Number")

                            If NumberFormat = String.Empty Then
                                PreferencesDataSet.SetValue("FieldDataType.Number", "{0:n0}")
                                NumberFormat = "{0:n0}"
                            End If

                            ' The default "{0:n0}" rounds to whole numbers with group separators.
                            ' For example, 1234.6 gives "1,235" in a US culture.
                            ReturnValue = String.Format(NumberFormat, ThisCustomEntityFieldDescriptor.GetValue(EntityToMerge))

                        Case ACTViews.FieldDataType.CheckBox

                            Dim YesNoFormat As String

                            Try
                                ' The preference holds "TRUEWORD:FALSEWORD". The text before the
                                ' first ":" is used for checked, the text after for unchecked.
                                YesNoFormat = PreferencesDataSet.GetValue("FieldDataType.YesNo")

                                If YesNoFormat = String.Empty Then
                                    PreferencesDataSet.SetValue("FieldDataType.YesNo", "TRUE:FALSE")
                                    YesNoFormat = "TRUE:FALSE"
                                End If

                                ' Returns directly, skipping the final substitutions. With
                                ' "YES:NO", True gives "YES" and False gives "NO".
                                If ThisCustomEntityFieldDescriptor.GetValue(EntityToMerge) = True Then
                                    Return YesNoFormat.Substring(0, YesNoFormat.IndexOf(":"))
                                Else
                                    Return YesNoFormat.Substring(YesNoFormat.IndexOf(":") + 1)
                                End If

                            Catch ex As Exception
                                ' A preference with no ":" makes the checked path throw (length
                                ' -1), so the raw value's text is returned instead. The unchecked
                                ' path returns the whole preference.
                                ReturnValue = ThisCustomEntityFieldDescriptor.GetValue(EntityToMerge).ToString
                            End Try

                        Case Else

                            Try

                                ' Other field types are returned as text, with Nothing turned into
                                ' an empty string.
                                If Not ThisCustomEntityFieldDescriptor.GetValue(EntityToMerge) Is Nothing Then
                                    ReturnValue = ThisCustomEntityFieldDescriptor.GetValue(EntityToMerge).ToString
                                Else
                                    ReturnValue = String.Empty
                                End If

                            Catch ex As Exception
                                ' If ToString fails, the raw object is returned.
                                ReturnValue = ThisCustomEntityFieldDescriptor.GetValue(EntityToMerge)
                            End Try

                    End Select

                    ' Nothing becomes the configured placeholder for every type.
                    If ReturnValue Is Nothing Then
                        ReturnValue = Me.EmptyReturnString
                    End If

                    If Not ThisCustomEntityFieldDescriptor.ACTFieldType = ACTViews.FieldDataType.LookupList Then

                        If ReturnValue = String.Empty Then
                            ReturnValue = Me.EmptyReturnString
                        End If

                    End If

                Else

                    ' With no descriptor even on the parent, the value comes from the entity's
                    ' data row. The column name keeps any table prefix and only drops
                    ' "[ACTFIELD]".
                    If Not Me.EntityDataRow Is Nothing Then

                        ' DataColumnCollection returns Nothing for an unknown column name, so a
                        ' missing column leaves ReturnValue Nothing.
                        If Not Me.EntityDataRow.Table.Columns(FieldName.Replace("[ACTFIELD]", "")) Is Nothing Then
                            ReturnValue = Gallanex.Common.Classes.CustomSubEntity.GetTableValue(FieldName.Replace("[ACTFIELD]", ""), Me.EntityDataRow, Me.EmptyReturnString)
                        End If

                    Else
                        ' With no data row, the name after "]" is read from the current contact
                        ' instead.
                        ReturnValue = Gallanex.Common.Classes.Contacts.GetTableValue(HostFramework, FieldName.Substring(FieldName.IndexOf("]") + 1), CurrentContact, EmptyReturnString, PreferencesDataSet)
                    End If

                End If

            Catch ex As Exception
                ReturnValue = Me.EmptyReturnString
            End Try

        End If

        ' Applies to every branch that did not return early, so an empty string from any branch
        ' becomes EmptyReturnString, lookup lists included.
        If TypeOf ReturnValue Is String Then
            If ReturnValue.ToString = String.Empty Then
                ReturnValue = Me.EmptyReturnString
            End If
        End If
        If TypeOf ReturnValue Is Object Then
            If ReturnValue Is Nothing Then
                ReturnValue = Me.EmptyReturnString
            End If
        End If

        ' Catches any result still Nothing, such as a loop with no match or an empty branch.
        If ReturnValue Is Nothing Then
            ReturnValue = Me.EmptyReturnString
        End If

        ' The caller may receive a non-string object, for example a raw value from the Case Else
        ' fallback.
        Return ReturnValue

    End Function

#End Region

End Class
