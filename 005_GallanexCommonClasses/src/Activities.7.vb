#Region " Imports "

Imports System.ComponentModel
Imports System.Web
Imports Act.Framework
Imports Act.Framework.Activities
Imports Act.Framework.Groups
Imports Act.Framework.Companies
Imports Act.Framework.Users
Imports Act.Framework.Contacts
Imports Act.Framework.Histories
Imports Act.Framework.Notes
Imports Janus.Windows.GridEX
Imports Act.Shared.Collections
Imports Gallanex.Common.Utilities

#End Region

Partial Public Class Activities

#Region " Public Functions "

#Region " Add GetDataStringFromField "

    ''' <summary>
    ''' Builds the display text of one grid column for one contact, choosing the source from the
    ''' column Tag and then from its DataMember. Multiple values are joined with "," and no
    ''' leading separator.
    ''' </summary>
    Public Shared Function GetDataStringFromField(ByVal HostFramework As Act.Framework.ActFramework, ByRef cContact As Act.Framework.Contacts.Contact, ByRef cColumn As Janus.Windows.GridEX.GridEXColumn, ByRef cRowSchedule As System.Data.DataRow) As String


        Try

            Dim _DataString As String = String.Empty

            Select Case cColumn.Tag
                Case "FLD_CUSTOM"  'these are default ACT activities fields
                    Select Case cColumn.DataMember.ToUpper
                        Case "GROUPS"
                            'do the group logic
                            For Each _Group As Group In CType(HostFramework.Groups.GetGroupsByStaticContact(cContact, Nothing), Global.System.Collections.IEnumerable)
                                ' The comma is added only from the second entry on, so one
                                ' group gives "A" and three give "A,B,C".
                                _DataString = _DataString + IIf(_DataString = String.Empty, "", ",") + _Group.Name
                            Next
                        Case "COMPANIES"
                            'do the companies logic
                            For Each _Company As Company In CType(HostFramework.Companies.GetCompaniesByStaticContact(cContact, Nothing), Global.System.Collections.IEnumerable)
                                _DataString = _DataString + IIf(_DataString = String.Empty, "", ",") + _Company.Name
                            Next

                        Case "ACTIVITIES"

                            'do the histories logic
                        Case "HISTORIES"

                            'try to get the last 3 histories regarding and  create history string
                            Dim _History As History = Nothing
                            Dim _HistoryCounter As Integer = 0
                            ' The array has exactly one slot. ArrayList.CopyTo throws if
                            ' colsort ever holds more criteria than sorthist can take.
                            Dim sorthist(0) As HistorySortCriteria

                            Dim colsort As New ArrayList
                            Dim thistorydescriptor As HistoryFieldDescriptor = Histories.GetHistoryFieldDescriptorByANY("CREATE_DATE", HostFramework)
                            Dim htsc As New HistorySortCriteria(thistorydescriptor, ListSortDirection.Descending)
                            colsort.Add(htsc)
                            colsort.CopyTo(sorthist)


                            ' Histories come back descending by CREATE_DATE, so the three kept
                            ' are the latest created.
                            For Each _History In CType(HostFramework.Histories.GetHistories(sorthist, cContact), Global.System.Collections.IEnumerable)
                                _DataString = _DataString + IIf(_DataString = String.Empty, "", ",") + _History.Regarding
                                _HistoryCounter += 1
                                ' The loop stops at three entries, and fewer histories give a
                                ' shorter list.
                                If _HistoryCounter = 3 Then Exit For
                            Next

                            'do the notes logic
                        Case "NOTES"
                            'try to get the last 3 notes and create the notes string
                            Dim _Note As Note = Nothing
                            Dim _NoteCounter As Integer = 0
                            ' No sort criteria are passed, so the three notes kept follow the
                            ' order GetNotes returns.
                            For Each _Note In CType(HostFramework.Notes.GetNotes(Nothing, cContact), Global.System.Collections.IEnumerable)
                                _DataString = _DataString + IIf(_DataString = String.Empty, "", ",") + _Note.NoteText
                                _NoteCounter += 1
                                If _NoteCounter = 3 Then Exit For
                            Next

                        Case Else
                            'nothing to do

                    End Select

                Case "WEB_SERVICE"

                Case "TBL_CONTACT" 'these fields are stored either with contact record(company ,user) or with a related record (address, )
                    Dim cContactFieldDescriptor As Act.Framework.Contacts.ContactFieldDescriptor = _
                    Contacts.GetContactFieldDescriptorByDisplayName(HostFramework, cColumn.DataMember)

                    If Not cContactFieldDescriptor Is Nothing Then
                        ' A missing value adds nothing. _DataString is still empty in this
                        ' branch, so no separator is written either.
                        If cContactFieldDescriptor.GetValue(cContact) Is Nothing Then
                            _DataString = _DataString + IIf(_DataString = String.Empty, "", ",") + ""
                        Else
                            _DataString = _DataString + IIf(_DataString = String.Empty, "", ",") + cContactFieldDescriptor.GetValue(cContact).ToString
                        End If
                    End If

                ' The trailing space is part of the tag. It must match the text tested in
                ' PopulateDataRowFromActivityContacts, which skips these columns.
                Case "ACTIVITY " 'these fields are stored directly with the activity record(activity attributes)


            End Select

            ' Tags with no handling ("WEB_SERVICE", "ACTIVITY ", any other) and an unknown
            ' FLD_CUSTOM member return an empty string.
            Return _DataString

        Catch ex As Exception
            ' After logging, the function returns Nothing rather than an empty string.
            LogError.Write(ex, "GetDataStringFromField")
        End Try

    End Function

#End Region

#Region " PopulateDataRowFromActivityContacts "

    ''' <summary>
    ''' Fills cDataRow in place and always returns Nothing. A private activity is filled only
    ''' when the logged user is its organizer; otherwise the row is left untouched.
    ''' </summary>
    Friend Shared Function PopulateDataRowFromActivityContacts(ByRef HostApplication As Act.UI.ActApplication, _
                                                              ByVal HostFramework As Act.Framework.ActFramework, _
                                                              ByRef cDataRow As System.Data.DataRow, _
                                                              ByVal cActivity As Activity, _
                                                              ByRef mGridex As Janus.Windows.GridEX.GridEX, _
                                                              ByVal sDataMembers As String)

        Try

            'get data that is contact related for this activity.

            'only do this if it is a private record and the logged user is not the organizer of that activity
            Dim bLoggedOnUserIsActivityOrganizer As Boolean = True

            'if a activity is private then load it only if the logged user is the organizer of it
            If cActivity.IsPrivate = True Then
                If Not cActivity.IsLoggedUserOrganizer Then bLoggedOnUserIsActivityOrganizer = False
            End If

            If bLoggedOnUserIsActivityOrganizer Then

                Dim sCellData As String = String.Empty
                Dim _ActivityContact As ActivityContact

                'since there can be multiple contact attached to the same activity, must match the contacts from the activitycontact list
                'with the one of the relates listview
                For Each _ActivityContact In cActivity.ActivityContacts

                    ' The contact is matched by the attendee key against the contacts
                    ' currently resolved for this activity.
                    Dim mContact As Contact = Activities.GetContactFromActivitesContactList(HostApplication, HostFramework, _ActivityContact.Key.ToString, _
                                                                                 Activities.GetCurrentContacts(HostApplication, HostFramework, cActivity.ActivityContacts, False))

                    Dim cColumn As GridEXColumn

                    For Each cColumn In mGridex.RootTable.Columns

                        'don't do usual relation if this field is configured for advanced levels

                        If Not cColumn.Tag = "ACTIVITY " Then
                            ' IndexOf is a substring test, so a DataMember that is part of a
                            ' longer name in sDataMembers also matches, and an empty
                            ' DataMember always matches, because IndexOf("") is 0.
                            If sDataMembers.IndexOf(cColumn.DataMember) > -1 Then '(data member is not an activity defined field)
                                ' reset data string
                                sCellData = Activities.GetDataStringFromField(HostFramework, mContact, cColumn, cDataRow)

                                ' A failing GetDataStringFromField returns Nothing, and
                                ' Nothing compares equal to String.Empty in Visual Basic, so a
                                ' failed lookup is skipped here like an empty one.
                                If Not sCellData = String.Empty Then
                                    ' Errors on a single cell are swallowed so the remaining
                                    ' columns and attendees are still filled.
                                    Try
                                        'set the cell content
                                        If cDataRow(cColumn.DataMember) Is DBNull.Value Then
                                            cDataRow(cColumn.DataMember) = sCellData
                                        Else
                                            ' Each attendee adds its text to the same cell with
                                            ' " ; ", while the values of one attendee are joined
                                            ' with ",". For example, two attendees in groups
                                            ' "A,B" and "C" give "A,B ; C". A value already in
                                            ' the row is kept and appended to.
                                            cDataRow(cColumn.DataMember) = cDataRow(cColumn.DataMember) + " ; " + sCellData

                                        End If
                                    Catch ex As Exception
                                        'continue with the next column, do not
                                        'because part of the function errors when some other logic fails and causes the application to crash
                                    End Try

                                End If
                            End If
                        End If
                    Next
                Next
            End If

        Catch ex As Exception
            LogError.Write(ex, "PopulateDataRowFromActivityContacts")
        End Try
        Return Nothing
    End Function

#End Region

#Region "GetMultipleCompanyNames"

    ''' <summary>
    ''' Joins company names in ActivityContacts order. An empty first name drops out, but a
    ''' later empty name leaves a gap. For example, "A","","B" gives "A,,B" and "","B" gives
    ''' "B".
    ''' </summary>
    Friend Shared Function GetMultipleCompanyNames(ByVal HostFramework As Act.Framework.ActFramework, ByVal cActivity As Activity) As String

        Dim sCompany = String.Empty

        Try

            For Each xActCon As ActivityContact In cActivity.ActivityContacts

                If sCompany = String.Empty Then
                    sCompany = xActCon.CompanyName
                Else
                    sCompany += "," + xActCon.CompanyName
                End If

            Next

            Return sCompany


        Catch ex As Exception
            Throw ex
        End Try


    End Function

#End Region

#Region "GetMultipleContactEmail"

    ''' <summary>
    ''' Joins e-mail addresses with the same rules as GetMultipleCompanyNames, including the
    ''' ",," gap for an empty address after the first.
    ''' </summary>
    Friend Shared Function GetMultipleContactEmail(ByVal HostFramework As Act.Framework.ActFramework, ByVal cActivity As Activity) As String

        Dim sEmail = String.Empty

        Try

            For Each xActCon As ActivityContact In cActivity.ActivityContacts

                If sEmail = String.Empty Then
                    sEmail = xActCon.EmailAddress
                Else
                    sEmail += "," + xActCon.EmailAddress
                End If

            Next

            Return sEmail
        Catch ex As Exception
            Throw ex
        End Try

    End Function

#End Region

#Region "GetMultipleContactPhone"

    Friend Shared Function GetMultipleContactPhone(ByRef HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework, ByVal cActivity As Activity) As String

        Dim sPhone = String.Empty
        Dim cContactFieldDescriptor As Act.Framework.Contacts.ContactFieldDescriptor = Nothing
        Dim oContactsList As Act.Framework.Contacts.ContactList = Nothing

        Try

            'get all contacts (company/user) related to this activity
            oContactsList = Activities.GetCurrentContacts(HostApplication, HostFramework, cActivity.ActivityContacts, False)

            For Each _contact As Act.Framework.Contacts.Contact In oContactsList
                ' If the BUSINESS_PHONE descriptor is not found, every contact is skipped and
                ' an empty string is returned.
                cContactFieldDescriptor = HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_PHONE", True)
                If Not cContactFieldDescriptor Is Nothing Then
                    If sPhone = String.Empty Then
                        sPhone = cContactFieldDescriptor.GetValue(_contact)
                    Else
                        sPhone = sPhone + "," + cContactFieldDescriptor.GetValue(_contact)
                    End If
                End If
            Next

            Return sPhone

        Catch ex As Exception
            Throw ex
        End Try

    End Function

#End Region

#Region " GetMultipleContactNames "

    ''' <summary>
    ''' For any count other than one, the attendees are loaded by key and joined with " ; " in
    ''' the order set by sContactsDisplayType and sContactsDisplayOrder.
    ''' </summary>
    Public Shared Function GetMultipleContactNames(ByVal HostFramework As Act.Framework.ActFramework, ByVal cActivity As Activity, ByVal sDividerCharacter As String, ByVal sContactsDisplayType As String, ByVal sContactsDisplayOrder As String) As String

        Try

            If Not cActivity.ActivityContacts.Count = 1 Then
                'set the return value
                Dim sMultipleContacts As String = String.Empty

                'put the contact keys into an array
                Dim iKeys(cActivity.ActivityContacts.Count - 1) As System.Guid
                Dim iKeyCounter As Integer = 0
                For Each xContact As Act.Framework.Activities.ActivityContact In cActivity.ActivityContacts
                    iKeys(iKeyCounter) = xContact.Key
                    iKeyCounter += 1
                Next

                'get the contact list collection
                Dim oContactList As Act.Framework.Contacts.ContactList = Nothing


                'add the contacts to a collection
                If sContactsDisplayType.ToUpper = "Contacts First Then Users".ToString.ToUpper _
                Or sContactsDisplayType.ToUpper = "Users First Then Contacts".ToString.ToUpper Then


                    'get contact field descriptor to determine if the contact is a user or a contact

                    Dim cISUserFieldDescriptor As ContactFieldDescriptor = Contacts.GetContactFieldDescriptorByANY("ISUSER", HostFramework)
                    ' ISUSER is the primary sort key, so its direction alone decides whether
                    ' contacts or users come first. The name order is then applied within each
                    ' group.
                    Dim cListSortdirection As ListSortDirection = ListSortDirection.Ascending

                    'determine whether to use ascending or descending order for sorting
                    If sContactsDisplayType.ToString.ToUpper = "Contacts First Then Users".ToString.ToUpper Then
                        cListSortdirection = ListSortDirection.Ascending
                    Else
                        cListSortdirection = ListSortDirection.Descending
                    End If

                    'define sort criteria
                    Dim oISUserSortCriteria As Act.Shared.Collections.SortCriteria() = New Act.Shared.Collections.SortCriteria() _
                    {New Act.Shared.Collections.SortCriteria(CType(cISUserFieldDescriptor, PropertyDescriptor), cListSortdirection)}

                    'get the second sort descriptor from ini else default to lastname.firstname if the first one fails

                    Dim cDescriptor As ContactFieldDescriptor = Contacts.GetContactFieldDescriptorByANY(sContactsDisplayOrder, HostFramework)
                    ' If the configured display order is not a known field, LASTNAME is used.
                    ' If neither is found, only the ISUSER sort applies.
                    If cDescriptor Is Nothing Then cDescriptor = Contacts.GetContactFieldDescriptorByANY("LASTNAME", HostFramework)

                    If Not cDescriptor Is Nothing Then
                        ' Resize keeps the ISUSER criterion at index 0, so it stays primary
                        ' and the name criterion only breaks ties.
                        System.Array.Resize(oISUserSortCriteria, 2)
                        oISUserSortCriteria(1) = New Act.Shared.Collections.SortCriteria(CType(cDescriptor, PropertyDescriptor), ListSortDirection.Ascending)

                        'get the collection of contacts
                        oContactList = HostFramework.Contacts.GetContactsByID(oISUserSortCriteria, iKeys)

                    Else

                        'get the collection of contacts
                        oContactList = HostFramework.Contacts.GetContactsByID(oISUserSortCriteria, iKeys)

                    End If



                Else

                    'get the multiple contacts display order
                    Dim cDescriptor As ContactFieldDescriptor = Contacts.GetContactFieldDescriptorByANY(sContactsDisplayOrder, HostFramework)
                    ' Without ISUSER sorting, the fallback is the same. If both lookups fail,
                    ' no sort is passed and the framework order is used.
                    If cDescriptor Is Nothing Then cDescriptor = Contacts.GetContactFieldDescriptorByANY("LASTNAME", HostFramework)

                    If Not cDescriptor Is Nothing Then
                        Dim oNameSortCriteria As Act.Shared.Collections.SortCriteria() = New Act.Shared.Collections.SortCriteria() _
                        {New Act.Shared.Collections.SortCriteria(CType(cDescriptor, PropertyDescriptor), ListSortDirection.Ascending)}

                        'get the collection of contacts
                        oContactList = HostFramework.Contacts.GetContactsByID(oNameSortCriteria, iKeys)

                    Else

                        'leave the existing sort criteria

                        'get the collection of contacts
                        oContactList = HostFramework.Contacts.GetContactsByID(Nothing, iKeys)
                    End If

                End If

                Dim sContactDisplayString As String = String.Empty

                For Each _Contact As Act.Framework.Contacts.Contact In oContactList
                    'clear the contact display string
                    sContactDisplayString = String.Empty

                    'determine which contact type display we need to use
                    If sContactsDisplayType.ToString.ToUpper = "Contacts and Users ( ACT! default)".ToString.ToUpper _
                    Or sContactsDisplayType = String.Empty Then
                        ' An empty or default display type lists every attendee with no
                        ' filtering.
                        sContactDisplayString = _Contact.FullName
                    Else
                        Select Case sContactsDisplayType.ToString.ToUpper

                            Case "Contacts First Then Users".ToString.ToUpper
                                sContactDisplayString = _Contact.FullName

                            ' The match needs the trailing space in "Contacts Only ". A
                            ' setting without it falls to Case Else and shows every type. The
                            ' same applies to "Users Only ".
                            Case "Contacts Only ".ToString.ToUpper
                                If _Contact.ContactType = ContactType.Contact Then sContactDisplayString = _Contact.FullName

                            Case "Users First Then Contacts".ToString.ToUpper
                                sContactDisplayString = _Contact.FullName

                            Case "Users Only ".ToString.ToUpper
                                If _Contact.ContactType = ContactType.User Then sContactDisplayString = _Contact.FullName

                            Case Else  'does not match anything, so default it to display all types
                                sContactDisplayString = _Contact.FullName
                        End Select

                    End If

                    ' A name left empty by the "Only" filters is never joined, so no " ; " is
                    ' doubled. An empty first entry leaves the string empty, and the next name
                    ' starts it. For example, "Users Only" over [contact, user U1, user U2]
                    ' gives "U1 ; U2".
                    If sMultipleContacts = String.Empty Then
                        sMultipleContacts = sContactDisplayString
                    Else
                        If sContactDisplayString = String.Empty Then
                        Else
                            sMultipleContacts += " ; " + sContactDisplayString
                        End If
                    End If

                Next

                ' This test is always true inside this branch, so the divider always follows
                ' the last name. For example, with ";" as the divider you get "X ; Y;".
                If Not cActivity.ActivityContacts.Count = 1 Then sMultipleContacts += sDividerCharacter

                'return the scheduled with
                Return sMultipleContacts
            Else
                ' A single attendee returns ScheduledWith as it is, with no type filter, no
                ' sort and no divider.
                Return cActivity.ScheduledWith
            End If

        Catch ex As Exception
            ' After logging, the function returns Nothing.
            LogError.Write(ex, "GetMultipleContactNames")
        End Try
    End Function

#End Region


#End Region

End Class
