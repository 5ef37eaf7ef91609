' Fills one DataTable row for an activity grid by visiting each visible GridEX column and choosing
' a data source from the upper-cased prefix of its DataMember. The prefixes are CONTACT, COMPANY,
' GROUP, OPPORTUNITY, NOTE, HISTORY, ACTIVITY, the project entity manager's name and
' TOOLKITEXTENDED_ACTV; any other non-empty DataMember is read from a parent custom entity. Field
' descriptors are resolved once and cached in each column's Tag, so later rows reuse them. Related
' contact, company, group and opportunity lists are fetched lazily and shared by the columns of a
' single call. Text holding RTF, HTML or span markup is turned into plain text through the RTF
' helper and the supplied RichTextBox, and each prefix branch logs its own failures so one bad
' column does not stop the rest.
Imports System.Drawing
Imports System.Globalization
Imports System.Windows.Forms
Imports ACTData
Imports Gallanex.Common.Utilities
Imports Act.Framework
Imports Act.Framework.Opportunities
Imports Act.Framework.Groups
Imports Act.Framework.Activities
Imports Act.Framework.ActivityResources
Imports Act.Framework.Security
Imports Act.Framework.Notes
Imports Act.Framework.Companies
Imports Act.Framework.Contacts
Imports Act.Framework.CustomEntities
Imports Act.Framework.Database
Imports Act.Framework.MutableEntities
Imports Janus.Windows.GridEX
Imports Act.Framework.History
Imports Gallanex.Common.Views

''' <summary>
'''     Activities class handles all actions for Activities
''' </summary>
Partial Public Class Activities

#Region "ActivtyRow Format"

    ''' <summary>
    ''' Writes the cell values for one activity into cRow, one cell per visible column of GridEx,
    ''' and returns nothing. It also changes the grid itself: each column's Tag receives its cached
    ''' field descriptor, NOTE and HISTORY columns are set unbound, and image columns from a parent
    ''' entity get an image button style. HourFormat goes to DateString.GetFormattedTime, RTFTextBox
    ''' to the RTF-to-text conversion, and IsUseDynamicMemberships chooses between dynamic and
    ''' static membership lookups.
    ''' </summary>
    Public Shared Sub PopulateActivityRowGridExV5(HostFramework As ActFramework,
                                                  ByRef cRow As DataRow,
                                                  ByRef CurrentActivity As Activity,
                                                  GridEx As GridEX,
                                                  ProjectSubEntity As CustomSubEntityGallanex,
                                                  ProjectEntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex),
                                                  ActivityEntendedSubEntity As CustomSubEntityGallanex,
                                                  EntityManagerActivityEntended As CustomSubEntityManager(Of CustomSubEntityGallanex),
                                                  RTFTextBox As RichTextBox,
                                                  HourFormat As Integer,
                                                  IncludeUserData As Boolean,
                                                  IsUseDynamicMemberships As Boolean)
        Try

            ' Holds the project entity's name, which is the DataMember prefix the project-entity
            ' branch further down recognises. With no ProjectEntityManager it stays empty, and
            ' that branch then matches any DataMember whose upper-cased text starts with a single
            ' space. Columns whose prefix is tested earlier in the ElseIf chain never reach it.
            Dim strProjectEntityManagerName As String = String.Empty
            If ProjectEntityManager IsNot Nothing Then
                strProjectEntityManagerName = ProjectEntityManager.ManagedEntity.Name
            End If

            ' The related-record lists below start as Nothing and are filled lazily, the first
            ' time a column of the matching kind needs one, then reused by every later column in
            ' this same call. Ten visible CONTACT columns therefore cost one contact fetch per
            ' row, while a fetch that yields Nothing is simply attempted again by the next column.
            Dim cSubEntity As CustomSubEntityGallanex = Nothing
            Dim cContactList As ContactList = Nothing
            Dim cCompanyList As CompanyList = Nothing
            Dim cGroupList As GroupList = Nothing
            Dim cOpportunityList As OpportunityList = Nothing
            Dim cActivityList As ActivityList = Nothing
            Dim CurrentHistoryItem As DataRow = Nothing
            Dim CurrentNote As DataRow = Nothing

            ' The host kind steers every Select Case that fetches a related list. It is set here
            ' to TBL_ACTIVITY and is not reassigned anywhere in the method, so each of those
            ' selections takes its TBL_ACTIVITY arm, and contacts, companies, groups and
            ' opportunities are taken from CurrentActivity.
            Dim HostTableType As ACTTableName = ACTTableName.TBL_ACTIVITY

            ' Cache for the final fallback branch: the parent entity's manager and the parent
            ' sub-entity are resolved by the first column that needs them. Later columns of the
            ' same row then share them, so once the lookup by name and Guid succeeds it does not
            ' run again in this call.
            Dim CustomEntityManagerGridexColumn As CustomSubEntityManager(Of CustomSubEntityGallanex) = Nothing
            Dim CustomSubEntityGridexColumn As CustomSubEntityGallanex = Nothing

            ' One variable per entity kind holds the descriptor for the column being processed. It
            ' is reassigned for each column from that column's Tag or from a fresh lookup before
            ' it is read, so a descriptor left over from an earlier column is not used for the
            ' next one.
            Dim ContactFieldDescriptor As ContactFieldDescriptor = Nothing
            Dim CompanyFieldDescriptor As CompanyFieldDescriptor = Nothing
            Dim GroupFieldDescriptor As GroupFieldDescriptor = Nothing
            Dim OpportunityFieldDescriptor As MutableEntityFieldDescriptor = Nothing
            Dim ActivityFieldDescriptor As ActivityFieldDescriptor = Nothing
            Dim CustomEntityFieldDescriptor As CustomEntityFieldDescriptor = Nothing

            Dim CurrentHistoryItems As ArrayList = Nothing
            Dim CurrentNotes As ArrayList = Nothing

            ' BeginEdit holds the row in edit mode, so the many single-cell writes below are
            ' staged as proposed values. EndEdit after the loop commits them together, instead of
            ' each assignment being committed and raising row-change events on its own.
            cRow.BeginEdit()
            ' Columns are visited in RootTable order. A later column can reuse lists or parent
            ' entities fetched by an earlier one, and the LocalTime case replaces the shared
            ' contact list for every column after it.
            For Each GridexColumn As GridEXColumn In GridEx.RootTable.Columns
                ' Hidden columns are skipped, so their descriptors and related lists are not
                ' loaded and their cells keep what the row already held. The extended-entity copy
                ' further down is the exception, because it writes columns by name, visible or
                ' not.
                If GridexColumn.Visible Then
                    ' strValue is declared inside the loop, so every column starts its
                    ' comma-separated list from an empty string and nothing carries over from one
                    ' column into the next.
                    Dim strValue As String = String.Empty
                    ' The prefix tests upper-case the DataMember, so 'Contact Name' and 'CONTACT
                    ' Name' both land here. The branches are tried in order, so a project entity
                    ' whose name matched one of these fixed prefixes would be claimed by the
                    ' earlier fixed branch.
                    If GridexColumn.DataMember.ToUpper.StartsWith("CONTACT ") Then
                        Try
                            ' These three DataMembers are list columns. Instead of one contact's
                            ' field, they gather one field from every linked contact: all of them,
                            ' only standard contacts, or only user contacts. Any other CONTACT
                            ' column goes to the field-descriptor path in the Else below.
                            If GridexColumn.DataMember = "CONTACT Contacts - All" Or
                        GridexColumn.DataMember = "CONTACT Contacts - No Users" Or
                        GridexColumn.DataMember = "CONTACT Contacts - User Only" Then

                                Try
                                    ' The descriptor is looked up once per column and kept in its
                                    ' Tag, so later rows skip the lookup. If the lookup returns
                                    ' Nothing, the Tag is set to Nothing, the TypeOf test fails
                                    ' again on the next row, and the lookup is retried then.
                                    If TypeOf GridexColumn.Tag Is ContactFieldDescriptor Then
                                        ContactFieldDescriptor = CType(GridexColumn.Tag, ContactFieldDescriptor)
                                    Else
                                        ' List columns read the 'CONTACT Contact' field of each
                                        ' linked contact, whatever their own DataMember says.
                                        ContactFieldDescriptor = Contacts.GetContactFieldDescriptorByANY("CONTACT Contact", HostFramework)
                                        GridexColumn.Tag = ContactFieldDescriptor
                                    End If

                                    If GridexColumn.DataMember = "CONTACT Contacts - All" Then
                                        ' The contact list is fetched only if no earlier column in
                                        ' this row has fetched it. With the host fixed to
                                        ' TBL_ACTIVITY, it comes from GetContacts for
                                        ' CurrentActivity, with IncludeUserData passed for both of
                                        ' its flag arguments.
                                        If cContactList Is Nothing Then
                                            Select Case HostTableType
                                                Case ACTTableName.TBL_OPPORTUNITY
                                                    cContactList = cOpportunityList(0).GetContacts(Nothing)
                                                Case ACTTableName.TBL_CONTACT
                                                Case ACTTableName.TBL_COMPANY
                                                    cContactList = cCompanyList(0).GetContacts(Nothing)
                                                Case ACTTableName.TBL_GROUP
                                                    cContactList = cGroupList(0).GetContacts(Nothing)
                                                Case ACTTableName.TBL_NOTE
                                                    cContactList = CurrentNotes(0).GetContacts(Nothing)
                                                Case ACTTableName.TBL_HISTORY
                                                    cContactList = CurrentHistoryItems(0).GetContacts(Nothing)
                                                Case ACTTableName.TBL_ACTIVITY
                                                    cContactList = GetContacts(HostFramework, CurrentActivity,
                                                                               IncludeUserData, IncludeUserData)
                                                Case Else
                                                    ' Code to use Current Parent (Activity)
                                                    cContactList = cSubEntity.GetContacts(Nothing)
                                            End Select
                                        End If
                                        ' If no contact list could be obtained, For Each over
                                        ' Nothing raises a NullReferenceException. The Catch for
                                        ' these list columns logs it under the CONTACT tag, and
                                        ' the cell keeps its earlier value.
                                        For Each ctacts As Contact In cContactList
                                            ' Under Visual Basic's comparison rules an empty
                                            ' string compares equal to Nothing, so both missing
                                            ' and blank values take the Else path instead of
                                            ' adding a value.
                                            If Not ContactFieldDescriptor.GetValue(ctacts) = Nothing Then
                                                ' Builds the comma list: values 'Red' then 'Blue'
                                                ' give 'Red' and then 'Red, Blue', because the
                                                ' separator is added only once strValue already
                                                ' holds text.
                                                strValue = CStr(
                                                    IIf(strValue = String.Empty, "", strValue & ", ") +
                                                    ContactFieldDescriptor.GetValue(ctacts).ToString)
                                                ' The cell itself receives only the first non-blank
                                                ' value. Once it has left DBNull, later contacts no
                                                ' longer overwrite it.
                                                If cRow.Item(GridexColumn.DataMember) Is DBNull.Value Then _
                                            cRow.Item(GridexColumn.DataMember) =
                                            ContactFieldDescriptor.GetValue(ctacts)
                                            Else
                                                ' A blank value still adds a separator: values
                                                ' 'Red', blank, 'Blue' build 'Red', then 'Red, ',
                                                ' then 'Red, , Blue'.
                                                strValue = CStr(IIf(strValue = String.Empty, "", strValue & ", ") +
                                                   String.Empty)
                                            End If
                                        Next
                                    End If

                                    If GridexColumn.DataMember = "CONTACT Contacts - No Users" Then

                                        ' The Tag check at the top of this block already ran for
                                        ' this column and stored the descriptor found for 'CONTACT
                                        ' Contact'. This test therefore succeeds whenever that
                                        ' lookup did, and the 'ISUSER' lookup here runs only when
                                        ' the first lookup came back Nothing.
                                        If TypeOf GridexColumn.Tag Is ContactFieldDescriptor Then
                                            ContactFieldDescriptor = CType(GridexColumn.Tag, ContactFieldDescriptor)
                                        Else
                                            ContactFieldDescriptor = Contacts.GetContactFieldDescriptorByANY("ISUSER", HostFramework)
                                            GridexColumn.Tag = ContactFieldDescriptor
                                        End If

                                        If cContactList Is Nothing Then
                                            Select Case HostTableType
                                                Case ACTTableName.TBL_OPPORTUNITY
                                                    cContactList = cOpportunityList(0).GetContacts(Nothing)
                                                Case ACTTableName.TBL_CONTACT
                                                Case ACTTableName.TBL_COMPANY
                                                    cContactList = cCompanyList(0).GetContacts(Nothing)
                                                Case ACTTableName.TBL_GROUP
                                                    cContactList = cGroupList(0).GetContacts(Nothing)
                                                Case ACTTableName.TBL_NOTE
                                                    cContactList = CurrentNotes(0).GetContacts(Nothing)
                                                Case ACTTableName.TBL_HISTORY
                                                    cContactList = CurrentHistoryItems(0).GetContacts(Nothing)
                                                Case ACTTableName.TBL_ACTIVITY
                                                    cContactList = GetContacts(HostFramework, CurrentActivity,
                                                                               IncludeUserData, IncludeUserData)
                                                Case Else
                                                    ' Code to use Current Parent (Activity)
                                                    cContactList = cSubEntity.GetContacts(Nothing)
                                            End Select
                                        End If
                                        For Each ctacts As Contact In cContactList
                                            ' Only contacts whose ContactType is Standard
                                            ' contribute, so user contacts are left out of this
                                            ' list column.
                                            If ctacts.ContactType = ContactType.Standard Then
                                                If Not ContactFieldDescriptor.GetValue(ctacts) = Nothing Then
                                                    strValue = CStr(IIf(strValue = String.Empty, "", strValue & ", ") +
                                                  ContactFieldDescriptor.GetValue(ctacts).ToString)
                                                    If cRow.Item(GridexColumn.DataMember) Is DBNull.Value Then _
                                                cRow.Item(GridexColumn.DataMember) =
                                                ContactFieldDescriptor.GetValue(ctacts)
                                                Else
                                                    strValue = CStr(IIf(strValue = String.Empty, "", strValue & ", ") +
                                                  String.Empty)
                                                End If

                                            End If
                                        Next
                                    End If

                                    If GridexColumn.DataMember = "CONTACT Contacts - User Only" Then

                                        If TypeOf GridexColumn.Tag Is ContactFieldDescriptor Then
                                            ContactFieldDescriptor = CType(GridexColumn.Tag, ContactFieldDescriptor)
                                        Else
                                            ContactFieldDescriptor = Contacts.GetContactFieldDescriptorByANY("ISUSER", HostFramework)
                                            GridexColumn.Tag = ContactFieldDescriptor
                                        End If

                                        If cContactList Is Nothing Then
                                            Select Case HostTableType
                                                Case ACTTableName.TBL_OPPORTUNITY
                                                    cContactList = cOpportunityList(0).GetContacts(Nothing)
                                                Case ACTTableName.TBL_CONTACT
                                                Case ACTTableName.TBL_COMPANY
                                                    cContactList = cCompanyList(0).GetContacts(Nothing)
                                                Case ACTTableName.TBL_GROUP
                                                    cContactList = cGroupList(0).GetContacts(Nothing)
                                                Case ACTTableName.TBL_NOTE
                                                    cContactList = CurrentNotes(0).GetContacts(Nothing)
                                                Case ACTTableName.TBL_HISTORY
                                                    cContactList = CurrentHistoryItems(0).GetContacts(Nothing)
                                                Case ACTTableName.TBL_ACTIVITY
                                                    cContactList = GetContacts(HostFramework, CurrentActivity,
                                                                               IncludeUserData, IncludeUserData)
                                                Case Else
                                                    ' Code to use Current Parent (Activity)
                                                    cContactList = cSubEntity.GetContacts(Nothing)
                                            End Select
                                        End If
                                        For Each ctacts As Contact In cContactList
                                            ' The reverse filter: only UserContact entries
                                            ' contribute, so a list with no user contacts leaves
                                            ' the cell unchanged and strValue empty.
                                            If ctacts.ContactType = ContactType.UserContact Then
                                                If Not ContactFieldDescriptor.GetValue(ctacts) = Nothing Then
                                                    strValue = CStr(IIf(strValue = String.Empty, "", strValue & ", ") +
                                                  ContactFieldDescriptor.GetValue(ctacts).ToString)
                                                    If cRow.Item(GridexColumn.DataMember) Is DBNull.Value Then _
                                                cRow.Item(GridexColumn.DataMember) =
                                                ContactFieldDescriptor.GetValue(ctacts)
                                                Else
                                                    strValue = CStr(IIf(strValue = String.Empty, "", strValue & ", ") +
                                                  String.Empty)
                                                End If

                                            End If
                                        Next
                                    End If

                                Catch ex As Exception
                                    LogError.Write(ex, "FormatRow:Visible:CONTACT")
                                End Try

                            Else
                                ' A field-based CONTACT column uses a descriptor only if its Tag
                                ' already holds one. This branch does no lookup of its own, so a
                                ' column whose Tag was never given a ContactFieldDescriptor falls
                                ' to the Else and can only be filled as the contact ID column.
                                If TypeOf GridexColumn.Tag Is ContactFieldDescriptor Then
                                    ContactFieldDescriptor = CType(GridexColumn.Tag, ContactFieldDescriptor)
                                    If cContactList Is Nothing Then
                                        Select Case HostTableType
                                            Case ACTTableName.TBL_OPPORTUNITY
                                                cContactList = cOpportunityList(0).GetContacts(Nothing)
                                            Case ACTTableName.TBL_CONTACT
                                            Case ACTTableName.TBL_COMPANY
                                                cContactList = cCompanyList(0).GetContacts(Nothing)
                                            Case ACTTableName.TBL_GROUP
                                                cContactList = cGroupList(0).GetContacts(Nothing)
                                            Case ACTTableName.TBL_NOTE
                                                cContactList = CurrentNotes(0).GetContacts(Nothing)
                                            Case ACTTableName.TBL_HISTORY
                                                cContactList = CurrentHistoryItems(0).GetContacts(Nothing)
                                            Case ACTTableName.TBL_ACTIVITY
                                                cContactList = GetContacts(HostFramework, CurrentActivity,
                                                                           IncludeUserData, IncludeUserData)

                                            Case Else
                                                ' Code to use Current Parent (Activity)
                                                cContactList = cSubEntity.GetContacts(Nothing)
                                        End Select
                                    End If
                                    ' A missing or empty contact list leaves the cell untouched,
                                    ' so the value paths below can index the first contact safely.
                                    If cContactList IsNot Nothing AndAlso cContactList.Count > 0 Then
                                        Dim val As String
                                        ' BinaryBLOB fields get no value here, so image fields of
                                        ' contacts leave the cell as it was. SmallText fields are
                                        ' read from the first contact only, and every other type
                                        ' is handled by how many contacts are linked.
                                        Select Case ContactFieldDescriptor.ACTFieldType
                                            Case FieldDataType.BinaryBLOB
                                            Case FieldDataType.SmallText

                                                ' SmallText values come from the first contact
                                                ' alone, even when several are linked, and pass
                                                ' through the markup conversion before they are
                                                ' stored.
                                                If ContactFieldDescriptor.GetValue(cContactList(0)) IsNot Nothing Then
                                                    val = CStr(ContactFieldDescriptor.GetValue(cContactList(0)))

                                                    ' The tests are ordered. Text starting with '{\rtf'
                                                    ' is converted as RTF through the RichTextBox;
                                                    ' otherwise a leading '<!DOCTYPE html' selects the
                                                    ' HTML conversion; only then is text containing
                                                    ' '</span>' treated as span markup. Plain text
                                                    ' passes through unchanged.
                                                    If val.StartsWith("{\rtf") Then
                                                        val = RTF.ConvertRTFtoTXT(val, RTFTextBox)
                                                    ElseIf val.StartsWith("<!DOCTYPE html") Then
                                                        val = RTF.ConvertHTMLtoTXT(val)
                                                    ElseIf val.ToString.Contains("</span>") Then
                                                        val = RTF.ConvertSpantoTXT(val)
                                                    End If

                                                    cRow.Item(GridexColumn.DataMember) = val
                                                End If

                                            Case Else
                                                Try

                                                    ' With exactly one contact, the descriptor's raw
                                                    ' value is stored and keeps its own type, such as a
                                                    ' date or number, instead of being turned into text.
                                                    If cContactList.Count = 1 Then
                                                        cRow.Item(GridexColumn.DataMember) =
                                                        ContactFieldDescriptor.GetValue(cContactList(0))
                                                    Else
                                                        ' Multiple 
                                                        For Each ctacts As Contact In cContactList
                                                            ' With several contacts, each non-blank value joins
                                                            ' strValue. A blank one adds only a separator, as in
                                                            ' the list columns above.
                                                            If Not ContactFieldDescriptor.GetValue(ctacts) = Nothing Then
                                                                If cRow.Item(GridexColumn.DataMember) Is Nothing Then
                                                                    cRow.Item(GridexColumn.DataMember) =
                                                                ContactFieldDescriptor.GetValue(ctacts)
                                                                End If
                                                                If cContactList.Count > 1 Then _
                                                                strValue = CStr(IIf(strValue = String.Empty, "", strValue & ", ") +
                                                                ContactFieldDescriptor.GetValue(ctacts).ToString)
                                                            Else
                                                                If cContactList.Count > 1 Then _
                                                                strValue = CStr(IIf(strValue = String.Empty, "", strValue & ", ") +
                                                                String.Empty)
                                                            End If
                                                        Next
                                                        ' The Count check above means at least two contacts
                                                        ' reach this point, so the cell ends up holding the
                                                        ' joined text, for example 'Red, Blue'.
                                                        cRow.Item(GridexColumn.DataMember) = strValue
                                                    End If
                                                Catch ex As Exception
                                                End Try
                                        End Select
                                    End If

                                Else
                                    ' Without a cached descriptor the contact list is still
                                    ' loaded, and the only column this path can fill is the
                                    ' contact ID.
                                    If cContactList Is Nothing Then
                                        Select Case HostTableType
                                            Case ACTTableName.TBL_OPPORTUNITY
                                                cContactList = cOpportunityList(0).GetContacts(Nothing)
                                            Case ACTTableName.TBL_CONTACT
                                            Case ACTTableName.TBL_COMPANY
                                                cContactList = cCompanyList(0).GetContacts(Nothing)
                                            Case ACTTableName.TBL_GROUP
                                                cContactList = cGroupList(0).GetContacts(Nothing)
                                            Case ACTTableName.TBL_NOTE
                                                cContactList = CurrentNotes(0).GetContacts(Nothing)
                                            Case ACTTableName.TBL_HISTORY
                                                cContactList = CurrentHistoryItems(0).GetContacts(Nothing)
                                            Case ACTTableName.TBL_ACTIVITY
                                                cContactList = GetContacts(HostFramework, CurrentActivity,
                                                                           IncludeUserData, IncludeUserData)

                                            Case Else
                                                ' Code to use Current Parent (Activity)
                                                cContactList = cSubEntity.GetContacts(Nothing)
                                        End Select
                                    End If
                                    If cContactList IsNot Nothing Then
                                        If cContactList.Count > 0 Then
                                            ' The comparison is upper-cased, so 'CONTACT
                                            ' ContactID' and 'Contact ContactId' both match and
                                            ' receive the Id of the first contact in the list.
                                            If GridexColumn.DataMember.ToUpper = "CONTACT CONTACTID" Then _
                                        cRow.Item(GridexColumn.DataMember) = cContactList(0).Id
                                        End If
                                    End If
                                End If
                            End If
                        Catch ex As Exception
                            ' Only failures in the field-based CONTACT columns reach this log. The
                            ' inner Catch around the three contact-list columns logs their
                            ' failures itself.
                            LogError.Write(ex, "FormatRow:Visible:CONTACT")
                        End Try

                    ElseIf GridexColumn.DataMember.ToUpper.StartsWith("COMPANY ") Then
                        Try
                            ' Unlike the opportunity branch, the company lookup is given the full
                            ' DataMember, prefix included. The descriptor it finds, or Nothing, is
                            ' cached in the Tag.
                            If TypeOf GridexColumn.Tag Is CompanyFieldDescriptor Then
                                CompanyFieldDescriptor = CType(GridexColumn.Tag, CompanyFieldDescriptor)
                            Else
                                CompanyFieldDescriptor =
                                Companies.GetCompanyFieldDescriptorByANY(GridexColumn.DataMember, HostFramework)
                                GridexColumn.Tag = CompanyFieldDescriptor
                            End If

                            ' If no descriptor matches the column, the cell is left untouched and
                            ' no company list is fetched for it.
                            If CompanyFieldDescriptor IsNot Nothing Then
                                If cCompanyList Is Nothing Then
                                    Select Case HostTableType
                                        Case ACTTableName.TBL_OPPORTUNITY
                                            cCompanyList = cOpportunityList(0).GetCompanies(Nothing)
                                        Case ACTTableName.TBL_CONTACT
                                            ' For a contact host, IsUseDynamicMemberships selects
                                            ' between the dynamic-membership query and the
                                            ' static-contact query, both run against the first
                                            ' contact in cContactList.
                                            If IsUseDynamicMemberships Then
                                                cCompanyList = HostFramework.Companies.GetContactDynamicCompanyMembership _
                                            (cContactList(0), Nothing)
                                            Else
                                                cCompanyList = HostFramework.Companies.GetCompaniesByStaticContact _
                                               (cContactList(0), Nothing)
                                            End If

                                            cCompanyList = HostFramework.Companies.GetContactDynamicCompanyMembership _
                                      (cContactList(0), Nothing)
                                        Case ACTTableName.TBL_COMPANY
                                        Case ACTTableName.TBL_GROUP
                                        Case ACTTableName.TBL_NOTE
                                            cCompanyList = CurrentNotes(0).GetCompanies(Nothing)
                                        Case ACTTableName.TBL_HISTORY
                                            cCompanyList = CurrentHistoryItems(0).GetCompanies(Nothing)
                                        Case ACTTableName.TBL_ACTIVITY
                                            ' For an activity host, the companies are those
                                            ' attached to CurrentActivity itself.
                                            cCompanyList = CurrentActivity.GetCompanies()
                                        Case Else
                                            ' Code to use Current Parent (Activity)
                                            cCompanyList = cSubEntity.GetCompanies(Nothing)
                                    End Select
                                End If
                                If cCompanyList IsNot Nothing Then
                                    ' BinaryBLOB company fields are left unset. SmallText fields
                                    ' show the first company's value converted from markup, and
                                    ' other types depend on how many companies are linked.
                                    Select Case CompanyFieldDescriptor.ACTFieldType
                                        Case FieldDataType.BinaryBLOB
                                        Case FieldDataType.SmallText
                                            ' Here the Count check sits on the SmallText path
                                            ' itself, so an empty company list leaves the cell
                                            ' untouched.
                                            If cCompanyList.Count > 0 AndAlso CompanyFieldDescriptor.GetValue(cCompanyList(0)) _
                                        IsNot Nothing Then
                                                Dim val As String = CStr(CompanyFieldDescriptor.GetValue(cCompanyList(0)))

                                                ' Uses the same ordered markup detection as for
                                                ' contacts: RTF first, then an HTML doctype, then
                                                ' span tags.
                                                If val.StartsWith("{\rtf") Then
                                                    val = RTF.ConvertRTFtoTXT(val, RTFTextBox)
                                                ElseIf val.StartsWith("<!DOCTYPE html") Then
                                                    val = RTF.ConvertHTMLtoTXT(val)
                                                ElseIf val.ToString.Contains("</span>") Then
                                                    val = RTF.ConvertSpantoTXT(val)
                                                End If

                                                cRow.Item(GridexColumn.DataMember) = val
                                            End If
                                        Case Else
                                            Try
                                                ' One company stores the raw typed value. Otherwise
                                                ' the loop builds a joined string, and with zero
                                                ' companies that string, and so the cell, is empty.
                                                If cCompanyList.Count = 1 Then
                                                    cRow.Item(GridexColumn.DataMember) =
                                                CompanyFieldDescriptor.GetValue(cCompanyList(0))
                                                Else
                                                    ' Multiple 
                                                    For Each cpny As Company In cCompanyList
                                                        ' CStr turns Nothing into Nothing and other values
                                                        ' into their text, so the comparison on the next
                                                        ' line skips both missing and blank names. A value
                                                        ' that CStr cannot convert throws, and the
                                                        ' surrounding Try swallows it, which ends this
                                                        ' column's handling.
                                                        Dim companyValue As String = CStr(CompanyFieldDescriptor.GetValue(cpny))
                                                        If Not companyValue = Nothing Then
                                                            strValue = CStr(
                                                            IIf(strValue = String.Empty, "", strValue & ", ") +
                                                            companyValue)
                                                            If cRow.Item(GridexColumn.DataMember) Is DBNull.Value Then _
                                                    cRow.Item(GridexColumn.DataMember) = companyValue
                                                        Else
                                                            strValue = CStr(IIf(strValue = String.Empty, "", strValue & ", ") +
                                                  String.Empty)
                                                        End If
                                                    Next
                                                    ' The joined text overwrites the first value stored
                                                    ' during the loop, so a cell for two companies ends
                                                    ' as 'North, South' rather than just 'North'.
                                                    cRow.Item(GridexColumn.DataMember) = strValue
                                                End If
                                            Catch ex As Exception
                                            End Try
                                    End Select
                                End If
                            End If


                        Catch ex As Exception
                            LogError.Write(ex, "FormatRow:Visible:COMPANY")
                        End Try
                    ElseIf GridexColumn.DataMember.ToUpper.StartsWith("GROUP ") Then
                        Try
                            ' Group descriptors follow the company pattern: they are looked up by
                            ' the full DataMember and cached in the Tag, Nothing included.
                            If TypeOf GridexColumn.Tag Is GroupFieldDescriptor Then
                                GroupFieldDescriptor = CType(GridexColumn.Tag, GroupFieldDescriptor)
                            Else
                                GroupFieldDescriptor =
                                Groups.GetGroupFieldDescriptorByANY(GridexColumn.DataMember, HostFramework)
                                GridexColumn.Tag = GroupFieldDescriptor
                            End If

                            If GroupFieldDescriptor IsNot Nothing Then

                                If cGroupList Is Nothing Then
                                    Select Case HostTableType

                                        Case ACTTableName.TBL_OPPORTUNITY
                                            cGroupList = cOpportunityList(0).GetGroups(Nothing)
                                        Case ACTTableName.TBL_CONTACT
                                            ' For a contact host, the same IsUseDynamicMemberships
                                            ' switch picks dynamic or static group membership for
                                            ' the first contact.
                                            If IsUseDynamicMemberships Then
                                                cGroupList = HostFramework.Groups.GetContactDynamicGroupMembership _
                                            (cContactList(0), Nothing)
                                            Else
                                                cGroupList = HostFramework.Groups.GetGroupsByStaticContact _
                                            (cContactList(0), Nothing)
                                            End If
                                        Case ACTTableName.TBL_COMPANY
                                        Case ACTTableName.TBL_GROUP
                                        Case ACTTableName.TBL_NOTE
                                            cGroupList = CurrentNotes(0).GetGroups(Nothing)
                                        Case ACTTableName.TBL_HISTORY

                                            cGroupList = CurrentHistoryItems(0).GetGroups(Nothing)
                                        Case ACTTableName.TBL_ACTIVITY
                                            ' For an activity host, the groups are the ones linked
                                            ' to CurrentActivity.
                                            cGroupList = CurrentActivity.GetGroups()
                                        Case Else
                                            ' Code to use Current Parent (Activity)
                                            cGroupList = cSubEntity.GetGroups(Nothing)
                                    End Select
                                End If
                                If cGroupList IsNot Nothing Then
                                    Select Case GroupFieldDescriptor.ACTFieldType
                                        Case FieldDataType.BinaryBLOB
                                        Case FieldDataType.SmallText
                                            ' Only the first group supplies a SmallText value, and
                                            ' an empty list leaves the cell untouched.
                                            If cGroupList.Count > 0 AndAlso GroupFieldDescriptor.GetValue(cGroupList(0)) IsNot Nothing Then
                                                Dim val As String = CStr(GroupFieldDescriptor.GetValue(cGroupList(0)))

                                                If val.StartsWith("{\rtf") Then
                                                    val = RTF.ConvertRTFtoTXT(val, RTFTextBox)
                                                ElseIf val.StartsWith("<!DOCTYPE html") Then
                                                    val = RTF.ConvertHTMLtoTXT(val)
                                                ElseIf val.ToString.Contains("</span>") Then
                                                    val = RTF.ConvertSpantoTXT(val)
                                                End If

                                                cRow.Item(GridexColumn.DataMember) = val
                                            End If
                                        Case Else
                                            Try
                                                ' One group stores the typed value. Several groups
                                                ' are joined, with a blank value contributing only a
                                                ' separator.
                                                If cGroupList.Count = 1 Then
                                                    cRow.Item(GridexColumn.DataMember) =
                                                GroupFieldDescriptor.GetValue(cGroupList(0))
                                                Else
                                                    ' Multiple 
                                                    For Each GrpItem As Group In cGroupList
                                                        If Not GroupFieldDescriptor.GetValue(GrpItem) = Nothing Then
                                                            strValue = CStr(
                                                           IIf(strValue = String.Empty, "", strValue & ", ") +
                                                           GroupFieldDescriptor.GetValue(GrpItem).ToString)
                                                            If cRow.Item(GridexColumn.DataMember) Is DBNull.Value Then _
                                                    cRow.Item(GridexColumn.DataMember) =
                                                    GroupFieldDescriptor.GetValue(GrpItem)
                                                        Else
                                                            strValue = CStr(IIf(strValue = String.Empty, "", strValue & ", ") +
                                                  String.Empty)
                                                        End If
                                                    Next
                                                    ' The joined group values replace the first value
                                                    ' stored during the loop.
                                                    cRow.Item(GridexColumn.DataMember) = strValue
                                                End If
                                            Catch ex As Exception
                                            End Try
                                    End Select
                                End If
                            End If
                        Catch ex As Exception
                            LogError.Write(ex, "FormatRow:Visible:GROUP")
                        End Try

                    ElseIf GridexColumn.DataMember.ToUpper.StartsWith("OPPORTUNITY ") Then
                        Try
                            ' Opportunity columns use the mutable-entity descriptor type, so the
                            ' cached Tag is tested against MutableEntityFieldDescriptor.
                            If TypeOf GridexColumn.Tag Is MutableEntityFieldDescriptor Then
                                OpportunityFieldDescriptor = CType(GridexColumn.Tag, MutableEntityFieldDescriptor)
                            Else
                                ' Unlike companies and groups, the opportunity lookup gets the
                                ' DataMember with 'OPPORTUNITY ' removed, so 'OPPORTUNITY Stage'
                                ' is looked up as 'Stage'.
                                OpportunityFieldDescriptor =
                                Opportunities.GetOpportunityFieldDescriptorByANYMutable _
                                (HostFramework, GridexColumn.DataMember.Replace("OPPORTUNITY ", ""))
                                GridexColumn.Tag = OpportunityFieldDescriptor
                            End If

                            If OpportunityFieldDescriptor IsNot Nothing Then
                                If cOpportunityList Is Nothing Then
                                    Select Case HostTableType
                                        Case ACTTableName.TBL_OPPORTUNITY
                                        Case ACTTableName.TBL_CONTACT
                                            cOpportunityList = cContactList(0).GetOpportunities(Nothing, Nothing)
                                        Case ACTTableName.TBL_COMPANY
                                            cOpportunityList = cCompanyList(0).GetOpportunities(Nothing)
                                        Case ACTTableName.TBL_GROUP
                                            cOpportunityList = cGroupList(0).GetOpportunities(Nothing)
                                        Case ACTTableName.TBL_NOTE
                                            cOpportunityList = CurrentNotes(0).GetOpportunities(Nothing)
                                        Case ACTTableName.TBL_HISTORY
                                            cOpportunityList = CurrentHistoryItems(0).GetOpportunities(Nothing)
                                        Case ACTTableName.TBL_ACTIVITY
                                            ' For an activity host, the opportunities come from
                                            ' CurrentActivity.GetOpportunities.
                                            cOpportunityList = CurrentActivity.GetOpportunities()
                                        Case Else
                                            ' Code to use Current Parent (Activity)
                                            cOpportunityList = cSubEntity.GetOpportunities(Nothing)
                                    End Select
                                End If
                                If cOpportunityList IsNot Nothing Then
                                    Select Case OpportunityFieldDescriptor.ACTFieldType
                                        Case FieldDataType.BinaryBLOB
                                        Case FieldDataType.SmallText
                                            ' SmallText reads the first opportunity only and needs
                                            ' a non-empty list; other types follow the
                                            ' one-versus-many rule used for companies and groups.
                                            If cOpportunityList.Count > 0 AndAlso OpportunityFieldDescriptor.GetValue(cOpportunityList(0)) IsNot Nothing _
                                        Then
                                                Dim val As String =
                                                    CStr(OpportunityFieldDescriptor.GetValue(cOpportunityList(0)))

                                                If val.StartsWith("{\rtf") Then
                                                    val = RTF.ConvertRTFtoTXT(val, RTFTextBox)
                                                ElseIf val.StartsWith("<!DOCTYPE html") Then
                                                    val = RTF.ConvertHTMLtoTXT(val)
                                                ElseIf val.ToString.Contains("</span>") Then
                                                    val = RTF.ConvertSpantoTXT(val)
                                                End If

                                                cRow.Item(GridexColumn.DataMember) = val
                                            End If

                                        Case Else
                                            Try
                                                If cOpportunityList.Count = 1 Then
                                                    cRow.Item(GridexColumn.DataMember) =
                                                    OpportunityFieldDescriptor.GetValue(cOpportunityList(0))
                                                Else
                                                    ' Multiple 
                                                    For Each Opp As Opportunity In cOpportunityList
                                                        If Not OpportunityFieldDescriptor.GetValue(Opp) = Nothing Then
                                                            strValue = CStr(
                                                            IIf(strValue = String.Empty, "", strValue & ", ") +
                                                            OpportunityFieldDescriptor.GetValue(Opp).ToString)
                                                            If cRow.Item(GridexColumn.DataMember) Is DBNull.Value Then _
                                                    cRow.Item(GridexColumn.DataMember) =
                                                    OpportunityFieldDescriptor.GetValue(Opp)
                                                        Else
                                                            strValue = CStr(IIf(strValue = String.Empty, "", strValue & ", ") +
                                                  String.Empty)
                                                        End If
                                                    Next
                                                    ' For two or more opportunities the cell ends with
                                                    ' the joined text, replacing the first value stored
                                                    ' in the loop.
                                                    cRow.Item(GridexColumn.DataMember) = strValue
                                                End If
                                            Catch ex As Exception

                                            End Try
                                    End Select
                                End If
                            End If
                        Catch ex As Exception
                            LogError.Write(ex, "FormatRow:Visible:OPPORTUNITY")
                        End Try
                    ElseIf GridexColumn.DataMember.ToUpper.StartsWith("NOTE ") Then
                        ' NOTE columns are switched to unbound mode on every visit, before any
                        ' value is written. A value is copied only when CurrentNote is set: 'NOTE
                        ' Regarding' reads that row's 'Regarding' column as text.
                        GridexColumn.BoundMode = ColumnBoundMode.UnBound
                        If Not CurrentNote Is Nothing Then
                            cRow.Item(GridexColumn.DataMember) =
                                CurrentNote(GridexColumn.DataMember.Replace("NOTE ", "")).ToString()
                        End If

                    ElseIf GridexColumn.DataMember.ToUpper.StartsWith("HISTORY ") Then
                        ' HISTORY columns follow the NOTE rule, reading from CurrentHistoryItem by
                        ' the DataMember with 'HISTORY ' removed.
                        GridexColumn.BoundMode = ColumnBoundMode.UnBound
                        If Not CurrentHistoryItem Is Nothing Then
                            cRow.Item(GridexColumn.DataMember) =
                                CurrentHistoryItem(GridexColumn.DataMember.Replace("HISTORY ", "")).ToString()
                        End If

                    ElseIf GridexColumn.DataMember.ToUpper.StartsWith("ACTIVITY ") Then
                        ' Every ACTIVITY column is dispatched on its exact DataMember. Names not
                        ' listed fall to Case Else, which resolves a generic activity field
                        ' descriptor.
                        Try
                            Select Case GridexColumn.DataMember
                                Case "ACTIVITY LocalTime"

                                    ' This case fetches the contacts again and replaces the shared
                                    ' cContactList, so later columns in this row reuse this list.
                                    ' An empty list leaves the cell unset.
                                    cContactList = GetContacts(HostFramework, CurrentActivity, IncludeUserData,
                                                               IncludeUserData)
                                    If cContactList.Count > 0 Then
                                        ' The time-zone descriptor is not cached in the Tag, so it
                                        ' is looked up again on every row in which this column is
                                        ' visible.
                                        Dim ContactTimeZoneFD _
                                            As ContactFieldDescriptor =
                                                Contacts.GetContactFieldDescriptorByANY("UniversalTimeCoordinate",
                                                                                        HostFramework)
                                        If ContactTimeZoneFD IsNot Nothing Then
                                            ' The shift is the first linked contact's stored
                                            ' offset minus this machine's UTC offset at the
                                            ' activity's time, in hours. A contact value of 2 on a +1
                                            ' machine moves the time forward one hour; a value of
                                            ' -5 on the same machine moves it back six.
                                            ' Minutes count too, so a +5:30 machine
                                            ' offset counts as 5.5. If the stored value can't be
                                            ' converted by Convert.ToInt32, the ACTIVITY handler
                                            ' logs it and the cell stays unset.
                                            cRow.Item(GridexColumn.DataMember) =
                                                CurrentActivity.OccurTime.AddHours(
                                                    (Convert.ToInt32(ContactTimeZoneFD.GetValue(cContactList(0))) -
                                                     TimeZone.CurrentTimeZone.GetUtcOffset(CurrentActivity.OccurTime).TotalHours))

                                        End If
                                    End If

                                Case "ACTIVITY ActivityId"
                                    ' Most cases below copy one property of CurrentActivity
                                    ' straight into the cell with no conversion. Only cases with a
                                    ' test or a computation carry their own notes.
                                    cRow.Item(GridexColumn.DataMember) = CurrentActivity.ActivityId
                                Case "ACTIVITY AssociatedWith"
                                    cRow.Item(GridexColumn.DataMember) = CurrentActivity.AssociatedWith
                                Case "ACTIVITY TimeZone"
                                    ' This column always receives the literal text 'TimeZone', not
                                    ' a value from the activity.
                                    cRow.Item(GridexColumn.DataMember) = "TimeZone"
                                Case "ACTIVITY AlarmDue"
                                    cRow.Item(GridexColumn.DataMember) = CurrentActivity.AlarmDue
                                Case "ACTIVITY CreateDate"
                                    cRow.Item(GridexColumn.DataMember) = CurrentActivity.CreateDate
                                Case "ACTIVITY ContactCount"
                                    cRow.Item(GridexColumn.DataMember) = CurrentActivity.ContactCount
                                Case "ACTIVITY Date"
                                    cRow.Item(GridexColumn.DataMember) = CurrentActivity.OccurTime
                                Case "ACTIVITY Details"
                                    ' An empty Details string leaves the cell untouched. Otherwise
                                    ' the same ordered RTF, HTML and span detection turns markup
                                    ' into plain text before it is stored.
                                    If Not CurrentActivity.Details = String.Empty Then
                                        If CurrentActivity.Details.StartsWith("{\rtf") Then
                                            cRow.Item(GridexColumn.DataMember) = RTF.ConvertRTFtoTXT(
                                            CurrentActivity.Details,
                                            RTFTextBox)
                                        ElseIf CurrentActivity.Details.StartsWith("<!DOCTYPE html") Then
                                            cRow.Item(GridexColumn.DataMember) =
                                            RTF.ConvertHTMLtoTXT(CurrentActivity.Details)
                                        ElseIf CurrentActivity.Details.ToString.Contains("</span>") Then
                                            cRow.Item(GridexColumn.DataMember) =
                                            RTF.ConvertSpantoTXT(CurrentActivity.Details)
                                        Else
                                            cRow.Item(GridexColumn.DataMember) = CurrentActivity.Details
                                        End If
                                    End If

                                Case "ACTIVITY DetailsIcon"
                                    ' The icon flag is True for any non-empty Details. Visual
                                    ' Basic treats a Nothing string as equal to String.Empty, so
                                    ' missing details also give False.
                                    If Not CurrentActivity.Details = String.Empty Then
                                        cRow.Item(GridexColumn.DataMember) = True
                                    Else
                                        cRow.Item(GridexColumn.DataMember) = False
                                    End If
                                Case "ACTIVITY Duration"
                                    cRow.Item(GridexColumn.DataMember) = CurrentActivity.Duration
                                Case "ACTIVITY DurationValue"
                                    ' Two divisions turn DurationValue into the shown figure:
                                    ' first by 1000 * 10000, which is 10,000,000, then by 60. A
                                    ' value of 18,000,000,000 gives 1,800 and then 30.
                                    cRow.Item(GridexColumn.DataMember) = CurrentActivity.DurationValue / (1000 * 10000) / 60
                                Case "ACTIVITY DurationValueHours"
                                    ' This is one more division by 60 than the DurationValue case:
                                    ' 36,000,000,000 gives 3,600, then 60, then 1. Visual Basic's
                                    ' / operator always yields a Double, so 27,000,000,000 gives
                                    ' 0.75 rather than 0.
                                    cRow.Item(GridexColumn.DataMember) = CurrentActivity.DurationValue / (1000 * 10000) / 60 /
                                                                60
                                Case "ACTIVITY DurationDaysUp"
                                    cRow.Item(GridexColumn.DataMember) = CurrentActivity.DurationDaysUp
                                Case "ACTIVITY EditDate"
                                    cRow.Item(GridexColumn.DataMember) = CurrentActivity.EditDate
                                Case "ACTIVITY EndTime"
                                    cRow.Item(GridexColumn.DataMember) = CurrentActivity.EndTime
                                Case "ACTIVITY HasAttachment"
                                    cRow.Item(GridexColumn.DataMember) = CurrentActivity.HasAttachment
                                Case "ACTIVITY AttachmentFile"
                                    ' Attachment is read only when HasAttachment is True;
                                    ' otherwise the cell keeps its earlier value.
                                    If CurrentActivity.HasAttachment Then
                                        cRow.Item(GridexColumn.DataMember) = CurrentActivity.Attachment.FileName
                                    End If
                                Case "ACTIVITY InvitationStatus"
                                    ' ToString stores the status as its name in text rather than
                                    ' as a number.
                                    cRow.Item(GridexColumn.DataMember) = CurrentActivity.InvitationStatus.ToString
                                ' IsAlarmed and Alarmed are two column names for the same flag, as
                                ' are IsCleared, 'Is Cleared' and Cleared, and IsPrivate and
                                ' Private, so any of these spellings is filled.
                                Case "ACTIVITY IsAlarmed"
                                    cRow.Item(GridexColumn.DataMember) = CurrentActivity.IsAlarmed
                                Case "ACTIVITY Alarmed"
                                    cRow.Item(GridexColumn.DataMember) = CurrentActivity.IsAlarmed
                                Case "ACTIVITY IsCleared"
                                    cRow.Item(GridexColumn.DataMember) = CurrentActivity.IsCleared
                                Case "ACTIVITY Is Cleared"
                                    cRow.Item(GridexColumn.DataMember) = CurrentActivity.IsCleared
                                Case "ACTIVITY Cleared"
                                    cRow.Item(GridexColumn.DataMember) = CurrentActivity.IsCleared
                                Case "ACTIVITY IsTimeless"
                                    cRow.Item(GridexColumn.DataMember) = CurrentActivity.IsTimeless
                                Case "ACTIVITY IsInvitationAcknowledged"
                                    cRow.Item(GridexColumn.DataMember) = CurrentActivity.IsInvitationAcknowledged
                                Case "ACTIVITY IsPrivate"
                                    cRow.Item(GridexColumn.DataMember) = CurrentActivity.IsPrivate
                                Case "ACTIVITY Private"
                                    cRow.Item(GridexColumn.DataMember) = CurrentActivity.IsPrivate
                                Case "ACTIVITY LeadMinutes"
                                    cRow.Item(GridexColumn.DataMember) = CurrentActivity.LeadMinutes
                                Case "ACTIVITY Location"
                                    cRow.Item(GridexColumn.DataMember) = CurrentActivity.Location
                                Case "ACTIVITY OccurTime"
                                    ' For a timeless activity, OccurTime, OccurEndTime, StartTime
                                    ' and Time are left unset, so those cells show nothing instead
                                    ' of a time of day.
                                    If CurrentActivity.IsTimeless Then
                                    Else
                                        cRow.Item(GridexColumn.DataMember) = CurrentActivity.OccurTime
                                    End If
                                Case "ACTIVITY OccurEndTime"
                                    If CurrentActivity.IsTimeless Then
                                    Else
                                        cRow.Item(GridexColumn.DataMember) = CurrentActivity.OccurEndTime
                                    End If
                                Case "ACTIVITY OriginalTime"
                                    cRow.Item(GridexColumn.DataMember) = CurrentActivity.OriginalTime
                                Case "ACTIVITY Organizer"
                                    ' A Nothing Organizer makes .Name throw; the ACTIVITY Catch
                                    ' logs it and this cell stays unset.
                                    cRow.Item(GridexColumn.DataMember) = CurrentActivity.Organizer.Name
                                Case "ACTIVITY PriorityName"
                                    cRow.Item(GridexColumn.DataMember) = CurrentActivity.PriorityName
                                Case "ACTIVITY PrioritySortId"
                                    cRow.Item(GridexColumn.DataMember) = CurrentActivity.PrioritySortId
                                Case "ACTIVITY Regarding"
                                    cRow.Item(GridexColumn.DataMember) = CurrentActivity.Regarding
                                Case "ACTIVITY Recurringspec"
                                    ' Only a RecurSpec with a non-zero Period is written as text.
                                    ' The Recurring column below stores the same test as a
                                    ' Boolean.
                                    If CurrentActivity.RecurSpec.Period <> 0 Then
                                        cRow.Item(GridexColumn.DataMember) = CurrentActivity.RecurSpec.ToString
                                    End If
                                Case "ACTIVITY Recurring"
                                    cRow.Item(GridexColumn.DataMember) = CurrentActivity.RecurSpec.Period <> 0
                                Case "ACTIVITY Resources"
                                    ' Names are joined with a bare comma and no space, unlike the
                                    ' other list columns. The placeholder stands until the first
                                    ' resource replaces it: no resources leave
                                    ' UnAssignedResourceText, and resources 'Room' and 'Screen'
                                    ' give 'Room,Screen'.
                                    Dim resources As String = UnAssignedResourceText
                                    For Each actR As ActivityResource In CurrentActivity.GetActivityResourcesFromDB()
                                        If resources = UnAssignedResourceText Then
                                            resources = actR.Name

                                        Else
                                            resources = resources & "," & actR.Name
                                        End If
                                    Next
                                    cRow.Item(GridexColumn.DataMember) = resources
                                Case "ACTIVITY ScheduledBy"
                                    cRow.Item(GridexColumn.DataMember) = CurrentActivity.ScheduledBy
                                Case "ACTIVITY ScheduledFor"
                                    cRow.Item(GridexColumn.DataMember) = CurrentActivity.ScheduledFor
                                Case "ACTIVITY ScheduledWith"
                                    ' With exactly one linked contact, the activity's own
                                    ' ScheduledWith text is used. With none or several, the
                                    ' display names of ActivityContacts are joined with ', ', so
                                    ' zero contacts yield an empty string.
                                    If CurrentActivity.ContactCount = 1 Then
                                        cRow.Item(GridexColumn.DataMember) = CurrentActivity.ScheduledWith
                                    Else
                                        Dim val As String = String.Empty
                                        For Each actCnt As ActivityContact In CurrentActivity.ActivityContacts
                                            ' The test is for an empty val rather than a count, so
                                            ' a blank first name is replaced by the next one:
                                            ' names '' and 'Red' give 'Red', not ', Red'.
                                            If val = String.Empty Then
                                                val = actCnt.DisplayName
                                            Else
                                                val = val & ", " & actCnt.DisplayName
                                            End If
                                        Next

                                        cRow.Item(GridexColumn.DataMember) = val
                                    End If

                                Case "ACTIVITY ScheduledWithCompany"
                                    ' Uses the same rule as ScheduledWith, joining each contact's
                                    ' CompanyName.
                                    If CurrentActivity.ContactCount = 1 Then
                                        cRow.Item(GridexColumn.DataMember) = CurrentActivity.ScheduledWithCompany
                                    Else
                                        Dim val As String = String.Empty
                                        For Each actCnt As ActivityContact In CurrentActivity.ActivityContacts
                                            If val = String.Empty Then
                                                val = actCnt.CompanyName
                                            Else
                                                val = val & ", " & actCnt.CompanyName
                                            End If
                                        Next

                                        cRow.Item(GridexColumn.DataMember) = val
                                    End If
                                Case "ACTIVITY ScheduledWithEmail"

                                    ' Uses the same rule again, joining EmailAddress values.
                                    If CurrentActivity.ContactCount = 1 Then
                                        cRow.Item(GridexColumn.DataMember) = CurrentActivity.ScheduledWithEmail
                                    Else
                                        Dim val As String = String.Empty
                                        For Each actCnt As ActivityContact In CurrentActivity.ActivityContacts
                                            If val = String.Empty Then
                                                val = actCnt.EmailAddress
                                            Else
                                                val = val & ", " & actCnt.EmailAddress
                                            End If
                                        Next

                                        cRow.Item(GridexColumn.DataMember) = val
                                    End If
                                Case "ACTIVITY ScheduledWithPhone"
                                    ' Phone and extension come straight from the activity, with no
                                    ' joining across contacts.
                                    cRow.Item(GridexColumn.DataMember) = CurrentActivity.ScheduledWithPhone
                                Case "ACTIVITY ScheduledWithPhoneExt"
                                    cRow.Item(GridexColumn.DataMember) = CurrentActivity.ScheduledWithPhoneExt
                                Case "ACTIVITY StartTimeWeek"
                                    ' Week numbers use the GregorianCalendar with the FirstDay
                                    ' rule and Monday as the first weekday. Week 1 starts on
                                    ' January 1, whatever weekday that is, and each later week
                                    ' starts on a Monday; when January 1 is a Wednesday, January 1
                                    ' to 5 form week 1 and Monday January 6 starts week 2.
                                    Dim gCalendar As Calendar = New GregorianCalendar()
                                    cRow.Item(GridexColumn.DataMember) = gCalendar.GetWeekOfYear(CurrentActivity.OccurTime,
                                                                                                 CalendarWeekRule.
                                                                                                    FirstDay,
                                                                                                 DayOfWeek.Monday)
                                Case "ACTIVITY StartTimeMonth"
                                    Dim gCalendar As Calendar = New GregorianCalendar()
                                    ' The month is taken straight from OccurTime as a number from
                                    ' 1 to 12.
                                    cRow.Item(GridexColumn.DataMember) = CurrentActivity.OccurTime.Month
                                Case "ACTIVITY StartTime"
                                    If CurrentActivity.IsTimeless Then
                                    Else
                                        cRow.Item(GridexColumn.DataMember) = CurrentActivity.StartTime
                                    End If
                                Case "ACTIVITY Time"
                                    If CurrentActivity.IsTimeless Then
                                    Else
                                        cRow.Item(GridexColumn.DataMember) = CurrentActivity.StartTime
                                    End If
                                Case "ACTIVITY TimeAndDurationString"
                                    ' Produces text of the form '<start> - <end> [<Duration>]'.
                                    ' Each time is first rendered by ToShortTimeString and then
                                    ' reformatted by DateString.GetFormattedTime under HourFormat;
                                    ' timeless activities show 'Timeless' instead.
                                    If CurrentActivity.IsTimeless Then
                                        cRow.Item(GridexColumn.DataMember) = "Timeless"
                                    Else
                                        cRow.Item(GridexColumn.DataMember) =
                                            DateString.GetFormattedTime(CurrentActivity.StartTime.ToShortTimeString(),
                                                                        HourFormat) & " - " &
                                            DateString.GetFormattedTime(CurrentActivity.EndTime.ToShortTimeString(),
                                                                        HourFormat) & " [" & CurrentActivity.Duration &
                                            "]"
                                    End If

                                Case "ACTIVITY TimeString"
                                    ' Same as TimeAndDurationString but without the bracketed
                                    ' duration.
                                    If CurrentActivity.IsTimeless Then
                                        cRow.Item(GridexColumn.DataMember) = "Timeless"
                                    Else
                                        cRow.Item(GridexColumn.DataMember) =
                                            DateString.GetFormattedTime(CurrentActivity.StartTime.ToShortTimeString(),
                                                                        HourFormat) & " - " &
                                            DateString.GetFormattedTime(CurrentActivity.EndTime.ToShortTimeString(),
                                                                        HourFormat)
                                    End If


                                Case "ACTIVITY TypeName"
                                    cRow.Item(GridexColumn.DataMember) = CurrentActivity.TypeName
                                Case "ACTIVITY Type"
                                    cRow.Item(GridexColumn.DataMember) = CurrentActivity.TypeName
                                Case Else
                                    ' Generic activity fields are resolved first by the localized
                                    ' lookup on the DataMember and, if that finds nothing, by the
                                    ' column Caption. Whatever results, Nothing included, is
                                    ' cached in the Tag.
                                    If TypeOf GridexColumn.Tag Is ActivityFieldDescriptor Then
                                        ActivityFieldDescriptor = CType(GridexColumn.Tag, ActivityFieldDescriptor)
                                    Else
                                        ActivityFieldDescriptor =
                                           GetActivityFieldDescriptorLocalized(HostFramework, GridexColumn.DataMember)
                                        If ActivityFieldDescriptor Is Nothing Then _
                                            ActivityFieldDescriptor =
                                                GetActivityFieldDescriptorByANY(HostFramework, GridexColumn.Caption)
                                        GridexColumn.Tag = ActivityFieldDescriptor
                                    End If
                                    If ActivityFieldDescriptor IsNot Nothing Then
                                        ' The activity list is fetched by host kind only when no
                                        ' earlier column filled it. The contact, company and
                                        ' opportunity hosts query a window from one year before
                                        ' today to one year after.
                                        If cActivityList Is Nothing Then
                                            Select Case HostTableType
                                                Case ACTTableName.TBL_OPPORTUNITY
                                                    cActivityList =
                                                        HostFramework.Activities.GetActivitiesForOpportunities(Nothing, Nothing,
                                                                                                      cOpportunityList(0),
                                                                                                      Now.Date.AddYears(-1),
                                                                                                      Now.Date.AddYears(1),
                                                                                                      FirstInstanceRestriction.
                                                                                                          IncludeFirst,
                                                                                                      False)
                                                Case ACTTableName.TBL_CONTACT
                                                    cActivityList = HostFramework.Activities.GetActivitiesForContact(Nothing, Nothing,
                                                                                                          cContactList(0),
                                                                                                          Now.Date.AddYears(
                                                                                                              -1),
                                                                                                          Now.Date.AddYears(
                                                                                                              1),
                                                                                                          FirstInstanceRestriction.
                                                                                                              IncludeFirst,
                                                                                                          False)
                                                Case ACTTableName.TBL_COMPANY
                                                    cActivityList = HostFramework.Activities.GetActivitiesForCompany(Nothing, Nothing,
                                                                                                          cCompanyList(0),
                                                                                                          Now.Date.AddYears(
                                                                                                              -1),
                                                                                                          Now.Date.AddYears(
                                                                                                              1),
                                                                                                          FirstInstanceRestriction.
                                                                                                              IncludeFirst,
                                                                                                          False)
                                                Case ACTTableName.TBL_GROUP
                                                    cActivityList = HostFramework.Activities.GetActivitiesForGroups(cGroupList(0),
                                                   FirstInstanceRestriction.IncludeFirst)
                                                Case ACTTableName.TBL_NOTE
                                                    cActivityList = CurrentNotes(0).GetOpportunities(Nothing)
                                                Case ACTTableName.TBL_HISTORY
                                                    cActivityList = CurrentHistoryItems(0).GetOpportunities(Nothing)
                                                Case ACTTableName.TBL_ACTIVITY
                                                Case Else
                                                    ' Code to use Current Parent (Activity)
                                                    cOpportunityList = cSubEntity.GetOpportunities(Nothing)
                                            End Select
                                        End If
                                        ' With a list available, SmallText values come from the
                                        ' first activity, and other types follow the
                                        ' one-versus-many rule used for companies and groups.
                                        If cActivityList IsNot Nothing Then
                                            Select Case ActivityFieldDescriptor.ACTFieldType
                                                Case FieldDataType.BinaryBLOB
                                                Case FieldDataType.SmallText
                                                    If ActivityFieldDescriptor.GetValue(cActivityList(0)) IsNot Nothing _
                                                Then
                                                        Dim val As String =
                                                            CStr(ActivityFieldDescriptor.GetValue(cActivityList(0)))

                                                        If val.StartsWith("{\rtf") Then
                                                            val = RTF.ConvertRTFtoTXT(val, RTFTextBox)
                                                        ElseIf val.StartsWith("<!DOCTYPE html") Then
                                                            val = RTF.ConvertHTMLtoTXT(val)
                                                        ElseIf val.ToString.Contains("</span>") Then
                                                            val = RTF.ConvertSpantoTXT(val)
                                                        End If

                                                        cRow.Item(GridexColumn.DataMember) = val
                                                    End If
                                                Case Else
                                                    Try
                                                        If cActivityList.Count = 1 Then
                                                            cRow.Item(GridexColumn.DataMember) =
                                                            ActivityFieldDescriptor.GetValue(cActivityList(0))
                                                        Else
                                                            ' Multiple 
                                                            For Each Act As Activity In cActivityList
                                                                If Not ActivityFieldDescriptor.GetValue(CurrentActivity) _
                                            = Nothing _
                                           Then
                                                                    strValue = CStr(
                                                                IIf(strValue = String.Empty, "", strValue & ", ") +
                                                                ActivityFieldDescriptor.GetValue(Act).ToString)
                                                                    If cRow.Item(GridexColumn.DataMember) Is DBNull.Value _
                                                            Then _
cRow.Item(GridexColumn.DataMember) = ActivityFieldDescriptor.GetValue(Act)
                                                                Else
                                                                    strValue = CStr(IIf(strValue = String.Empty, "", strValue & ", ") +
                                                  String.Empty)
                                                                End If

                                                            Next
                                                            ' The joined text overwrites whatever the loop
                                                            ' stored first.
                                                            cRow.Item(GridexColumn.DataMember) = strValue
                                                        End If
                                                    Catch ex As Exception
                                                    End Try
                                            End Select
                                        End If
                                    End If

                            End Select
                        Catch ex As Exception
                            LogError.Write(ex, "FormatRow:Visible:ACTIVITY")
                        End Try
                    ElseIf GridexColumn.DataMember.ToUpper.StartsWith(strProjectEntityManagerName.ToUpper & " ") Then

                        Try

                            ' Descriptors are resolved against ProjectEntityManager by the full
                            ' DataMember and cached in the Tag, Nothing included.
                            If TypeOf GridexColumn.Tag Is CustomEntityFieldDescriptor Then
                                CustomEntityFieldDescriptor = CType(GridexColumn.Tag, CustomEntityFieldDescriptor)
                            Else
                                CustomEntityFieldDescriptor =
                                    CustomSubEntity.GetFieldDescriptorByANYString(GridexColumn.DataMember,
                                                                                  ProjectEntityManager)
                                GridexColumn.Tag = CustomEntityFieldDescriptor
                            End If
                            If CustomEntityFieldDescriptor IsNot Nothing Then
                                ' Values are read from ProjectSubEntity only. BinaryBLOB fields
                                ' are skipped, SmallText fields are converted from markup, and
                                ' other types are stored only when not Nothing.
                                Select Case CustomEntityFieldDescriptor.ACTFieldType
                                    Case FieldDataType.BinaryBLOB
                                    Case FieldDataType.SmallText
                                        If CustomEntityFieldDescriptor.GetValue(ProjectSubEntity) IsNot Nothing Then
                                            Dim val As String =
                                                CStr(CustomEntityFieldDescriptor.GetValue(ProjectSubEntity))

                                            If val.StartsWith("{\rtf") Then
                                                val = RTF.ConvertRTFtoTXT(val, RTFTextBox)
                                            ElseIf val.StartsWith("<!DOCTYPE html") Then
                                                val = RTF.ConvertHTMLtoTXT(val)
                                            ElseIf val.ToString.Contains("</span>") Then
                                                val = RTF.ConvertSpantoTXT(val)
                                            End If

                                            cRow.Item(GridexColumn.DataMember) = val
                                        End If
                                    Case Else
                                        If CustomEntityFieldDescriptor.GetValue(ProjectSubEntity) IsNot Nothing Then _
                                            cRow.Item(GridexColumn.DataMember) =
                                            CustomEntityFieldDescriptor.GetValue(ProjectSubEntity)
                                End Select

                            Else
                                ' When no descriptor matches, the ID column is the only one
                                ' filled. Its name is built from the manager's name as '<NAME>
                                ' <NAME>ID', so for a manager named 'Job' it is 'JOB JOBID',
                                ' compared upper-cased, and it receives ProjectSubEntity.Id as
                                ' text.
                                If GridexColumn.DataMember.ToUpper() =
                                   strProjectEntityManagerName.ToUpper() & " " & strProjectEntityManagerName.ToUpper() &
                                   "ID" Then
                                    cRow.Item(GridexColumn.DataMember) = ProjectSubEntity.Id.ToString
                                End If
                            End If
                        Catch ex As Exception
                            LogError.Write(ex, "FormatRow:Visible:ENTITY:UnBound")
                        End Try

                    ElseIf GridexColumn.DataMember.ToUpper.StartsWith("TOOLKITEXTENDED_ACTV") Then

                        Try

                            ' Extended columns are looked up in EntityManagerActivityEntended using
                            ' the full data member, and the result is cached in the Tag.
                            If TypeOf GridexColumn.Tag Is CustomEntityFieldDescriptor Then
                                CustomEntityFieldDescriptor = CType(GridexColumn.Tag, CustomEntityFieldDescriptor)
                            Else
                                CustomEntityFieldDescriptor =
                                    CustomSubEntity.GetFieldDescriptorByANYString(GridexColumn.DataMember,
                                                                                  EntityManagerActivityEntended)
                                GridexColumn.Tag = CustomEntityFieldDescriptor
                            End If
                            If ActivityEntendedSubEntity Is Nothing Then
                                Dim tempVal As String = ""
                            End If
                            ' Values come from ActivityEntendedSubEntity with the same per-type
                            ' handling as the project branch: BLOBs are skipped, SmallText is
                            ' converted, and other types are stored when not Nothing.
                            If CustomEntityFieldDescriptor IsNot Nothing Then
                                Select Case CustomEntityFieldDescriptor.ACTFieldType
                                    Case FieldDataType.BinaryBLOB
                                    Case FieldDataType.SmallText
                                        If CustomEntityFieldDescriptor.GetValue(ActivityEntendedSubEntity) _
                                            IsNot Nothing Then
                                            Dim val As String =
                                                CStr(CustomEntityFieldDescriptor.GetValue(ActivityEntendedSubEntity))

                                            If val.StartsWith("{\rtf") Then
                                                val = RTF.ConvertRTFtoTXT(val, RTFTextBox)
                                            ElseIf val.StartsWith("<!DOCTYPE html") Then
                                                val = RTF.ConvertHTMLtoTXT(val)
                                            ElseIf val.ToString.Contains("</span>") Then
                                                val = RTF.ConvertSpantoTXT(val)
                                            End If

                                            cRow.Item(GridexColumn.DataMember) = val
                                        End If
                                    Case Else
                                        If CustomEntityFieldDescriptor.GetValue(ActivityEntendedSubEntity) _
                                            IsNot Nothing Then _
                                       cRow.Item(GridexColumn.DataMember) =
                                                CustomEntityFieldDescriptor.GetValue(ActivityEntendedSubEntity)

                                End Select
                            Else
                                If GridexColumn.DataMember.ToUpper() =
                                   strProjectEntityManagerName.ToUpper() & " " & strProjectEntityManagerName.ToUpper() &
                                   "ID" Then
                                    cRow.Item(GridexColumn.DataMember) = ActivityEntendedSubEntity.Id.ToString
                                End If
                            End If
                        Catch ex As Exception
                            LogError.Write(ex, "FormatRow:Visible:ENTITY:UnBound")
                        End Try

                        ' After the single column above, every field of the extended entity is
                        ' also copied into any row column named '<ManagedEntity.Name>
                        ' <DisplayName>', visible or not. This runs again for each visible
                        ' extended column, so with three such columns the same values are written
                        ' three times.
                        Try
                            If ActivityEntendedSubEntity IsNot Nothing And
                            EntityManagerActivityEntended IsNot Nothing Then
                                For Each cfd As CustomEntityFieldDescriptor In _
                                                                        EntityManagerActivityEntended.GetCustomEntityFieldDescriptors
                                    ' Fields whose value is Nothing are skipped, and their cells
                                    ' keep what they held.
                                    If cfd.GetValue(ActivityEntendedSubEntity) IsNot Nothing Then

                                        Try

                                            ' The name lookup on the table's column collection
                                            ' returns Nothing for a missing column, so fields with
                                            ' no matching row column are passed over without an
                                            ' exception.
                                            If Not _
                                                cRow.Table.Columns(
                                                                        EntityManagerActivityEntended.ManagedEntity.Name &
                                                                        " " & cfd.DisplayName) Is _
                                                Nothing Then
                                                ' SmallText goes through the ordered markup
                                                ' conversion and other types are stored raw. A
                                                ' failure on one field is swallowed, so the
                                                ' remaining fields are still copied.
                                                If cfd.ACTFieldType = FieldDataType.SmallText Then
                                                    Dim val As String =
                                                                        CStr(cfd.GetValue(
                                                                            ActivityEntendedSubEntity))

                                                    If val.StartsWith("{\rtf") Then
                                                        val = RTF.ConvertRTFtoTXT(val, RTFTextBox)
                                                    ElseIf val.StartsWith("<!DOCTYPE html") Then
                                                        val = RTF.ConvertHTMLtoTXT(val)
                                                    ElseIf val.ToString.Contains("</span>") Then
                                                        val = RTF.ConvertSpantoTXT(val)
                                                    End If

                                                    ' The target column name is rebuilt from
                                                    ' ManagedEntity.Name and DisplayName, the same key
                                                    ' the existence check used.
                                                    cRow.Item(EntityManagerActivityEntended.ManagedEntity.Name & " " &
                                                                              cfd.DisplayName) = val
                                                Else
                                                    cRow.Item(EntityManagerActivityEntended.ManagedEntity.Name & " " &
                                                                              cfd.DisplayName) =
                                                        cfd.GetValue(
                                                            ActivityEntendedSubEntity)
                                                End If
                                            End If
                                        Catch ex As Exception
                                        End Try
                                    End If
                                Next ' cfd
                            End If

                        Catch ex As Exception
                        End Try


                    Else
                        ' Any other non-empty DataMember is treated as a field of a parent custom
                        ' entity, reached through the current sub-entity's ParentEntityID and
                        ' ParentEntityName values. Empty DataMembers are skipped.
                        If Not GridexColumn.DataMember = String.Empty Then

                            If cSubEntity IsNot Nothing Then

                                Dim CustomEntityManagerSpouseName As String = String.Empty
                                Dim CustomSubEntityGridexColumnSpouseName As String = String.Empty

                                ' ParentEntityID, read through its alias on ProjectEntityManager,
                                ' supplies the parent's Guid as text.
                                If _
                                    CustomSubEntity _
                                    .GetFieldDescriptorByAlias("ParentEntityID", ProjectEntityManager).GetValue(
                                        cSubEntity) _
                                    IsNot Nothing Then
                                    CustomEntityManagerSpouseName =
                                        CustomSubEntity _
                                        .GetFieldDescriptorByAlias(
                                            "ParentEntityID", ProjectEntityManager).GetValue(cSubEntity) _
                                        .ToString()
                                End If


                                ' ParentEntityName supplies the name used to find the parent's
                                ' entity manager.
                                If _
                                    CustomSubEntity _
                                    .GetFieldDescriptorByAlias("ParentEntityName", ProjectEntityManager).GetValue(
                                        cSubEntity) _
                                    IsNot Nothing Then
                                    CustomSubEntityGridexColumnSpouseName = _
                                        CStr(CustomSubEntity _
                                        .GetFieldDescriptorByAlias("ParentEntityName", ProjectEntityManager).GetValue(
                                            cSubEntity))
                                End If

                                ' Both values must be present; if either is empty, nothing is
                                ' written for this column.
                                If CustomEntityManagerSpouseName = String.Empty Or
                                   CustomSubEntityGridexColumnSpouseName = String.Empty Then

                                Else
                                    ' The parent manager is looked up by name at most once per
                                    ' call and reused by later columns of this row.
                                    If CustomEntityManagerGridexColumn Is Nothing Then _
                                    CustomEntityManagerGridexColumn =
                                    CustomSubEntity.GetEntityManager(HostFramework,
                                                                     CustomSubEntityGridexColumnSpouseName)

                                    If CustomEntityManagerGridexColumn IsNot Nothing Then
                                        If CustomSubEntityGridexColumn Is Nothing Then
                                            ' The parent sub-entity is fetched by Guid once per
                                            ' call. New Guid throws a FormatException if
                                            ' ParentEntityID is not in a Guid format; this branch
                                            ' has no Try, so the outer Catch logs it and the rest
                                            ' of the row is skipped.
                                            CustomSubEntityGridexColumn =
                                            CustomSubEntity _
                                            .GetCustomSubEntityByGuid(
                                                New Guid(CustomEntityManagerSpouseName),
                                                CustomEntityManagerGridexColumn
                                            )
                                        End If
                                        If CustomSubEntityGridexColumn IsNot Nothing Then
                                            ' Unlike the other branches, this descriptor is not
                                            ' cached in the Tag, so it is looked up again on every
                                            ' row.
                                            Dim childCustomEntityFieldDescriptor As CustomEntityFieldDescriptor =
                                                    CustomSubEntity.
                                                GetFieldDescriptorByANYString(GridexColumn.DataMember,
                                                                              CustomEntityManagerGridexColumn)

                                            If childCustomEntityFieldDescriptor IsNot Nothing Then

                                                Select Case childCustomEntityFieldDescriptor.ACTFieldType
                                                    Case FieldDataType.BinaryBLOB
                                                        ' BLOB values are treated as images and copied into
                                                        ' a new Bitmap scaled to the column's
                                                        ' BoundImageSize, so the cell holds a bitmap of that
                                                        ' size rather than the stored image itself.
                                                        If childCustomEntityFieldDescriptor.GetValue(
                                                            CustomSubEntityGridexColumn) _
                                                            IsNot Nothing Then
                                                            cRow.Item(GridexColumn.DataMember) = _
                                                                New Bitmap(
                                                                    CType(
                                                                        childCustomEntityFieldDescriptor.GetValue(
                                                                            CustomSubEntityGridexColumn), Image),
                                                                    GridexColumn.BoundImageSize)
                                                            ' Setting the button style changes the whole column,
                                                            ' not just this cell, so once any row shows an image
                                                            ' the column keeps an image button visible while
                                                            ' editing.
                                                            GridexColumn.ButtonStyle = ButtonStyle.Image
                                                            GridexColumn.ButtonDisplayMode =
                                                                CellButtonDisplayMode.EditingVisible
                                                        End If
                                                    ' SmallText parent fields use the same ordered RTF,
                                                    ' HTML and span conversion as every other branch.
                                                    Case FieldDataType.SmallText
                                                        If childCustomEntityFieldDescriptor.GetValue(
                                                            CustomSubEntityGridexColumn) _
                                                            IsNot Nothing Then

                                                            Dim val As String =
                                                                CStr(childCustomEntityFieldDescriptor.GetValue(
                                                                    CustomSubEntityGridexColumn))

                                                            If val.StartsWith("{\rtf") Then
                                                                val = RTF.ConvertRTFtoTXT(val, RTFTextBox)
                                                            ElseIf val.StartsWith("<!DOCTYPE html") Then
                                                                val = RTF.ConvertHTMLtoTXT(val)
                                                            ElseIf val.ToString.Contains("</span>") Then
                                                                val = RTF.ConvertSpantoTXT(val)
                                                            End If

                                                            cRow.Item(GridexColumn.DataMember) = val
                                                        End If
                                                    ' Other types are stored as returned, without the
                                                    ' Nothing check used by the project and extended
                                                    ' branches.
                                                    Case Else
                                                        cRow.Item(GridexColumn.DataMember) =
                                                            childCustomEntityFieldDescriptor.GetValue(
                                                                CustomSubEntityGridexColumn)
                                                End Select
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If

            Next
            ' Commits the staged cell values in one step. It is reached only if no exception
            ' escaped the per-branch handlers.
            cRow.EndEdit()
        Catch ex As Exception

            ' Only errors outside the per-branch handlers reach here, such as those from the NOTE,
            ' HISTORY or parent-entity branches, which have no Try of their own. The loop then
            ' stops, and the remaining columns are left unfilled.
            LogError.Write(ex, "PopulateGridExRow")
        End Try
    End Sub

#End Region

End Class
