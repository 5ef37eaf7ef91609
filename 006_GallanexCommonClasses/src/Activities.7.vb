' Turns an activity's linked contacts into display text for grid rows. The text comes from groups,
' companies, histories, notes or contact fields for each column, plus joined lists of company
' names, e-mails, business phones and sorted contact names. PopulateDataRowFromActivityContacts
' walks each contact of a visible activity and, for each matching grid column, asks
' GetDataStringFromField for that contact's text, then appends it to the row cell. Within one
' contact's value, items are separated by commas; separate contacts are separated by " ; ". The
' two grid-facing methods log errors and return Nothing, while the list helpers let exceptions
' reach the caller.
#Region "Imports"

Imports Act.Framework
Imports Act.Framework.Activities
Imports Act.Framework.Contacts
Imports Act.Shared.Collections

Imports Act.UI

Imports Janus.Windows.GridEX

Imports System.Collections

Imports System.ComponentModel


#End Region

Partial Public Class Activities
#Region "Declarations"

#End Region

    ''' <summary>
    ''' The column's Tag picks the data source, compared as exact strings including case and the
    ''' trailing space of "ACTIVITY ". The tags "ACTIVITY ", "WEB_SERVICE", the custom "ACTIVITIES"
    ''' member and any unknown tag or member all return an empty string. cRowSchedule is not read.
    ''' </summary>
    Public Shared Function GetDataStringFromField(ByVal HostFramework As Act.Framework.ActFramework, ByRef cContact As Act.Framework.Contacts.Contact, ByRef cColumn As Janus.Windows.GridEX.GridEXColumn, ByRef cRowSchedule As DataRow) As String
        Try
            Dim Val As String = String.Empty
            Select Case cColumn.Tag
                Case "FLD_CUSTOM"
                    Select Case cColumn.DataMember.ToUpper()
                        Case "GROUPS"

                            For Each Groupx As Act.Framework.Groups.Group In HostFramework.Groups.GetGroupsByStaticContact(cContact, Nothing)
                                ' A comma is added only before the second and later items, so
                                ' groups "A" and "B" give "A,B" and no groups give "".
                                Val += IIf(Val = String.Empty, "", ",") & Groupx.Name
                            Next

                        Case "COMPANIES"

                            For Each Companyx As Act.Framework.Companies.Company In HostFramework.Companies.GetCompaniesByStaticContact(cContact, Nothing)
                                Val += IIf(Val = String.Empty, "", ",") & Companyx.Name
                            Next

                        Case "ACTIVITIES"

                        Case "HISTORIES"

                            Dim HistoryFieldDescriptor1 As Act.Framework.Histories.HistoryFieldDescriptor
                            Dim intcount As Integer = 0
                            ' Sort(0) declares a one-slot array that the single create-date
                            ' criterion is copied into below.
                            Dim Sort(0) As Act.Framework.Histories.HistorySortCriteria
                            Dim ListOfSorts As New ArrayList

                            HistoryFieldDescriptor1 = Histories.GetHistoryFieldDescriptorByANY("CREATE_DATE", HostFramework)

                            Dim Sort1 As New Act.Framework.Histories.HistorySortCriteria(HistoryFieldDescriptor1, ListSortDirection.Descending)

                            ListOfSorts.Add(Sort1)

                            ' CopyTo needs the destination to hold every list entry, so adding a
                            ' second criterion to ListOfSorts would also need a larger Sort array.
                            ListOfSorts.CopyTo(Sort)

                            ' Only the three latest histories by create date are joined.
                            For Each Historyx As Act.Framework.Histories.History In HostFramework.Histories.GetHistories(Sort, cContact)

                                Val += IIf(Val = String.Empty, "", ",") & Historyx.Regarding
                                intcount += 1
                                If intcount = 3 Then Exit For

                            Next

                        Case "NOTES"

                            Dim xcount As Integer = 0
                            ' No sort criteria are passed, so the three notes taken are the first
                            ' three in whatever order GetNotes returns them.
                            For Each Notex As Act.Framework.Notes.Note In HostFramework.Notes.GetNotes(Nothing, cContact)

                                Val += IIf(Val = String.Empty, "", ",") & Notex.NoteText
                                xcount += 1
                                If xcount = 3 Then Exit For

                            Next

                        Case Else

                    End Select

                Case "WEB_SERVICE"
                Case "TBL_CONTACT"

                    ' Here DataMember is treated as the field's display name; if no descriptor
                    ' matches, the result stays empty. Val is still empty at this point, so the
                    ' IIf never adds a comma, and a field holding Nothing yields "".
                    Dim FieldDescriptor As Act.Framework.Contacts.ContactFieldDescriptor = Contacts.GetContactFieldDescriptorByDisplayName(HostFramework, cColumn.DataMember)

                    If Not FieldDescriptor Is Nothing Then
                        If (FieldDescriptor.GetValue(cContact) Is Nothing) Then
                            Val += IIf(Val = String.Empty, "", ",") & ""
                        Else
                            Val += IIf(Val = String.Empty, "", ",") & FieldDescriptor.GetValue(cContact).ToString()
                        End If
                    End If

                Case "ACTIVITY "

            End Select

            Return Val

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "GetDataStringFromField")
        End Try

        ' Reached only after a logged exception. Callers comparing the result with String.Empty
        ' treat this Nothing as an empty string, because VB string comparison equates Nothing with
        ' "".
        Return Nothing

    End Function

    ''' <summary>
    ''' A private activity is skipped, leaving the row untouched, unless the logged-in user
    ''' organized it. The function has no declared type and always returns Nothing.
    ''' </summary>
    Friend Shared Function PopulateDataRowFromActivityContacts(ByRef HostApplication As ActApplication, ByVal HostFramework As Act.Framework.ActFramework, ByRef cDataRow As DataRow, ByVal cActivity As Activity, ByRef mGridex As Janus.Windows.GridEX.GridEX, ByVal sDataMembers As String)
        Try
            Dim blnShow As Boolean = True
            If cActivity.IsPrivate = True Then
                If cActivity.IsLoggedUserOrganizer = False Then
                    blnShow = False
                End If
            End If

            If blnShow = True Then

                Dim sVal As String = String.Empty
                Dim cContact As Contact
                For Each ActContact As Act.Framework.Activities.ActivityContact In cActivity.ActivityContacts
                    ' The activity's full current contact list is fetched again for every activity
                    ' contact, then searched by that contact's key string.
                    cContact = GetContactFromActivitesContactList(HostApplication, HostFramework, ActContact.Key.ToString(), Classes.Activities.GetCurrentContacts(HostApplication, HostFramework, cActivity.ActivityContacts, False))
                    For Each cColumn As GridEXColumn In mGridex.RootTable.Columns
                        If cColumn.Tag <> "ACTIVITY " Then
                            ' This is a substring test on sDataMembers, so "NAME" matches inside
                            ' "COMPANYNAME", and an empty DataMember matches because IndexOf("")
                            ' returns 0.
                            If sDataMembers.IndexOf(cColumn.DataMember) > -1 Then
                                sVal = Classes.Activities.GetDataStringFromField(HostFramework, cContact, cColumn, cDataRow)
                                If sVal <> String.Empty Then
                                    Try
                                        ' The first contact's text fills an empty cell, and later
                                        ' contacts are appended, e.g. "A,B" then "C" gives "A,B ;
                                        ' C". The inner Catch discards failures such as a
                                        ' DataMember that is not a column of the row, so the
                                        ' remaining columns are still filled.
                                        If cDataRow(cColumn.DataMember) Is DBNull.Value Then
                                            cDataRow(cColumn.DataMember) = sVal
                                        Else
                                            cDataRow(cColumn.DataMember) = cDataRow(cColumn.DataMember) + " ; " + sVal
                                        End If
                                    Catch ex As Exception
                                    End Try

                                End If
                            End If
                        End If
                    Next
                Next

            End If

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "PopulateDataRowFromActivityContacts")
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Joins the CompanyName of each activity contact with commas, keeping duplicates; "Acme" and
    ''' "Beta" give "Acme,Beta", and no contacts give "". If the first name is empty the text stays
    ''' empty, so the next name starts without a comma.
    ''' </summary>
    Friend Shared Function GetMultipleCompanyNames(ByVal HostFramework As Act.Framework.ActFramework, ByVal cActivity As Activity) As String

        Try
            Dim strCompanies As New Object
            strCompanies = String.Empty
            For Each ActContact As Act.Framework.Activities.ActivityContact In cActivity.ActivityContacts

                If strCompanies = String.Empty Then
                    strCompanies = ActContact.CompanyName
                Else
                    strCompanies = strCompanies & "," & ActContact.CompanyName
                End If

            Next
            Return CType(strCompanies, String)
        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Joins each activity contact's e-mail address with commas in the same way as the company
    ''' names, with the same handling of empty first values.
    ''' </summary>
    Friend Shared Function GetMultipleContactEmail(ByVal HostFramework As Act.Framework.ActFramework, ByVal cActivity As Activity) As String

        Try
            Dim strContacts As New Object
            strContacts = String.Empty
            For Each ActContact As Act.Framework.Activities.ActivityContact In cActivity.ActivityContacts
                If strContacts = String.Empty Then
                    strContacts = ActContact.EmailAddress
                Else
                    strContacts = strContacts & "," & ActContact.EmailAddress
                End If
            Next
            Return CType(strContacts, String)
        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Unlike the two helpers above, this one reads full Contact records from GetCurrentContacts.
    ''' It takes the business phone field from each one and returns "" when that field descriptor
    ''' cannot be found.
    ''' </summary>
    Friend Shared Function GetMultipleContactPhone(ByRef HostApplication As ActApplication, ByVal HostFramework As Act.Framework.ActFramework, ByVal cActivity As Activity) As String

        Try
            Dim strPhones As New Object
            strPhones = String.Empty
            Dim cField As Act.Framework.Contacts.ContactFieldDescriptor = Nothing
            Dim cList As Act.Framework.Contacts.ContactList = Nothing

            cList = GetCurrentContacts(HostApplication, HostFramework, cActivity.ActivityContacts, False)

            For Each cContact As Act.Framework.Contacts.Contact In cList

                cField = HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_PHONE", True)

                If Not cField Is Nothing Then
                    If strPhones = String.Empty Then
                        strPhones = cField.GetValue(cContact)
                    Else
                        strPhones = strPhones + "," + cField.GetValue(cContact)
                    End If
                End If

            Next

            Return CType(strPhones, String)
        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' A single contact returns ScheduledWith as it stands, with no divider. Otherwise the contacts
    ''' are fetched by key, sorted according to the display type and order field, filtered, joined
    ''' with " ; ", and followed by sDividerCharacter.
    ''' </summary>
    Public Shared Function GetMultipleContactNames(ByVal HostFramework As Act.Framework.ActFramework, ByVal cActivity As Act.Framework.Activities.Activity, ByVal sDividerCharacter As String, ByVal sContactsDisplayType As String, ByVal sContactsDisplayOrder As String) As String

        Try

            If cActivity.ActivityContacts.Count = 1 Then
                Return cActivity.ScheduledWith
            End If

            Dim sReturn As String = String.Empty

            ' With zero contacts, the upper bound is -1, which makes an empty array, so the lookup
            ' below receives no IDs.
            Dim cIDs(cActivity.ActivityContacts.Count - 1) As Guid
            Dim X As Integer = 0
            For Each cActivityContact As Act.Framework.Activities.ActivityContact In cActivity.ActivityContacts
                cIDs(X) = cActivityContact.Key
                X += 1
            Next

            Dim cListOfContacts As Act.Framework.Contacts.ContactList = Nothing
            ' Both sides are upper-cased, so the match ignores case. In the two "first then"
            ' modes, the primary sort is on ISUSER: ascending for contacts first, descending for
            ' users first.
            If sContactsDisplayType.ToUpper = "Contacts First Then Users".ToString.ToUpper Or sContactsDisplayType.ToUpper = "Users First Then Contacts".ToString.ToUpper Then

                Dim cFieldName As Act.Framework.Contacts.ContactFieldDescriptor = Nothing

                cFieldName = Classes.Contacts.GetContactFieldDescriptorByANY("ISUSER", HostFramework)

                Dim cDirection As System.ComponentModel.ListSortDirection = System.ComponentModel.ListSortDirection.Ascending

                If sContactsDisplayType.ToString.ToUpper = "Contacts First Then Users".ToString.ToUpper Then
                    cDirection = System.ComponentModel.ListSortDirection.Ascending
                Else
                    cDirection = System.ComponentModel.ListSortDirection.Descending
                End If

                Dim cSort1 As Act.Shared.Collections.SortCriteria() = New Act.Shared.Collections.SortCriteria() {New Act.Shared.Collections.SortCriteria(cFieldName, cDirection)}

                Dim cFieldName2 As Act.Framework.Contacts.ContactFieldDescriptor = Nothing
                cFieldName2 = Classes.Contacts.GetContactFieldDescriptorByANY(sContactsDisplayOrder, HostFramework)

                ' An unknown display-order field falls back to LASTNAME as the secondary sort key.
                If cFieldName2 Is Nothing Then cFieldName2 = Classes.Contacts.GetContactFieldDescriptorByANY("LASTNAME", HostFramework)

                If Not cFieldName2 Is Nothing Then
                    ' ReDim Preserve grows the array to two slots and keeps the ISUSER criterion
                    ' first, so the name order applies only within each group.
                    ReDim Preserve cSort1(1)
                    cSort1(1) = New Act.Shared.Collections.SortCriteria(cFieldName2, System.ComponentModel.ListSortDirection.Ascending)
                    cListOfContacts = HostFramework.Contacts.GetContactsByID(cSort1, cIDs)
                Else
                    cListOfContacts = HostFramework.Contacts.GetContactsByID(cSort1, cIDs)
                End If

            Else

                Dim cFieldName2 As Act.Framework.Contacts.ContactFieldDescriptor = Nothing
                cFieldName2 = Classes.Contacts.GetContactFieldDescriptorByANY(sContactsDisplayOrder, HostFramework)

                If cFieldName2 Is Nothing Then cFieldName2 = Classes.Contacts.GetContactFieldDescriptorByANY("LASTNAME", HostFramework)

                If Not cFieldName2 Is Nothing Then
                    Dim cSort1 As Act.Shared.Collections.SortCriteria() = New Act.Shared.Collections.SortCriteria() {New Act.Shared.Collections.SortCriteria(cFieldName2, System.ComponentModel.ListSortDirection.Ascending)}
                    cListOfContacts = HostFramework.Contacts.GetContactsByID(cSort1, cIDs)
                Else
                    ' With no usable field, no sort is passed and contacts come back in the order
                    ' GetContactsByID returns them.
                    cListOfContacts = HostFramework.Contacts.GetContactsByID(Nothing, cIDs)
                End If

            End If

            For Each cContact As Act.Framework.Contacts.Contact In cListOfContacts
                Dim strText As String = String.Empty
                ' Besides the default mode, an empty display type also lists every contact's name.
                ' The "Contacts Only " and "Users Only " cases include a trailing space, so only a
                ' setting with that space filters by ContactType (0 for contacts, 1 for users);
                ' any other text falls to Case Else and lists everyone.
                If sContactsDisplayType.ToString.ToUpper = "Contacts and Users ( ACT! default)".ToString.ToUpper Or sContactsDisplayType = String.Empty Then
                    strText = cContact.FullName
                Else
                    Select Case sContactsDisplayType.ToString.ToUpper
                        Case "Contacts First Then Users".ToString.ToUpper
                            strText = cContact.FullName
                        Case "Contacts Only ".ToString.ToUpper
                            If cContact.ContactType = 0 Then
                                strText = cContact.FullName
                            Else
                            End If
                        Case "Users First Then Contacts".ToString.ToUpper
                            strText = cContact.FullName
                        Case "Users Only ".ToString.ToUpper
                            If cContact.ContactType = 1 Then
                                strText = cContact.FullName
                            Else
                            End If
                        Case Else
                            strText = cContact.FullName
                    End Select
                End If
                ' Filtered-out contacts leave strText empty. A skipped first contact keeps sReturn
                ' empty, so the next name starts without a separator; later empty entries are not
                ' appended. For example, Users Only over [contact, user A, user B] gives "A ; B".
                If sReturn = String.Empty Then
                    sReturn = strText
                Else
                    If strText <> String.Empty Then sReturn = sReturn & " ; " & strText
                End If
            Next

            ' The single-contact case has already returned, so the divider is always appended
            ' here; with zero contacts the result is just the divider.
            If cActivity.ActivityContacts.Count <> 1 Then sReturn = sReturn & sDividerCharacter

            Return sReturn

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "GetMultipleContactNames")
        End Try

        Return Nothing

    End Function

#Region "Public Methods"

#End Region

#Region "Private Methods"

#End Region

End Class
