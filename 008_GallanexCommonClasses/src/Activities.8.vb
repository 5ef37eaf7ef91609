' Fills one DataRow behind a Janus GridEX grid with the data of one Activity, so that each visible
' grid column shows the matching value. One shared routine walks the grid's root-table columns and
' routes each column by its DataMember prefix. The sources are the contacts, companies, groups or
' opportunities linked to the activity, the activity's own properties, a custom project record, an
' extended activity record, or the project record's parent record. Field descriptors are cached in
' each column's Tag across calls, while the related lists are fetched lazily and shared only
' within one call. Rich text is flattened through a caller-supplied RichTextBox, and every write
' happens between BeginEdit and EndEdit on the row.
Imports System.Runtime.InteropServices
Imports Act.Framework
Imports Act.Framework.Companies
Imports Act.Framework.Contacts
Imports Act.Framework.Activities
Imports Act.Framework.Groups
Imports Act.Framework.Opportunities
Imports Act.Shared
Imports Act.Framework.CustomEntities
Imports Act.Shared.Collections
Imports Janus.Windows.GridEX
Imports Act.Framework.MutableEntities
Imports Act.Framework.ActivityResources
Imports Act.Framework.Activities.Recurrence
Imports Act.Shared.UI
Imports Janus.Windows.Schedule
Imports Act.Shared.Extensions
Imports System.ComponentModel
Imports System.Globalization

Partial Public Class Activities


#Region " FormatRow "

#Region " PopulateGridEXrow "

    ''' <summary>
    ''' Fills cRow for CurrentActivity one visible column of GridEx at a time, choosing the source
    ''' by DataMember prefix. RTFTextBox is handed to the RTF converter for every rich-text field,
    ''' and HourFormat only shapes the time-range text. A failure inside a branch with its own
    ''' handler is logged with that branch's tag, and the next column proceeds. A failure in a
    ''' column without its own handler ends the row.
    ''' </summary>
    Public Shared Sub PopulateActivityRowGridExV5(ByVal HostFramework As ActFramework, _
     ByRef cRow As DataRow, _
     ByRef CurrentActivity As Activity, _
     ByVal GridEx As GridEX, _
     ByVal ProjectSubEntity As CustomSubEntityGallanex, _
     ByVal ProjectEntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex), _
     ByVal ActivityEntendedSubEntity As CustomSubEntityGallanex, _
     ByVal EntityManagerActivityEntended As CustomSubEntityManager(Of CustomSubEntityGallanex), _
     ByVal RTFTextBox As RichTextBox, _
     ByVal HourFormat As Integer, _
     ByVal IncludeUserData As Boolean)
        ' Handlers are nested in three layers: silent catches around single reads or joins, a
        ' logging catch for each branch, and this outer one. The CONTACT, COMPANY, GROUP,
        ' OPPORTUNITY and ACTIVITY branches each have a logging catch, as do both custom-entity
        ' branches. The NOTE, HISTORY and parent-record branches have no handler of their own, so
        ' their failures land here.
        Try
            Dim cved As DataRow
            Dim cHistoryRow As DataRow
            Dim cEntities As ArrayList
            Dim cNotes As ArrayList
            Dim cace As ActivityList
            Dim cCons As ContactList
            Dim cCom As CompanyList
            Dim cGroups As GroupList
            Dim cOpps As OpportunityList
            ' The related-list lookups in the Case Else arms and the ParentEntityID and
            ' ParentEntityName reads go through this variable. The project table's own field
            ' columns read ProjectSubEntity directly.
            Dim ProjectSubEntityClone As CustomSubEntityGallanex = ProjectSubEntity
            ' Both parent-link values are filled from the project record for each fallback column.
            ' Both are tested for emptiness before any parent lookup is attempted.
            Dim ParentEntityName As String
            Dim ParentEntityID As String
            ' Working buffer for the ', '-joined text of a multi-valued column. It is written to
            ' the cell only after the loop over the related list has finished.
            Dim sFieldValue As String
            Dim sTableName As String

            ' Starting empty lets the .ToUpper call in the custom-table prefix test run even when
            ' no project manager is given.
            sTableName = String.Empty
            ' sTableName stays empty when there is no project manager, and that changes the
            ' generic prefix test below.
            If Not ProjectEntityManager Is Nothing Then
                ' The custom table's name becomes both the column prefix it owns, '<name> ', and
                ' the stem of its ID column name, '<name> <name>ID'.
                sTableName = ProjectEntityManager.ManagedEntity.Name
            End If

            ' BaseTable is set only here, so for the whole call every lazy lookup below takes its
            ' TBL_ACTIVITY branch and draws its lists from CurrentActivity.
            Dim BaseTable As ACTData.ACTTableName = ACTData.ACTTableName.TBL_ACTIVITY
            ' The parent-record manager and record start empty and are filled on the first
            ' fallback column that carries valid link values. Being locals, they make each call
            ' resolve the parent again for its own row.
            Dim PEMng As CustomSubEntityManager(Of CustomSubEntityGallanex) = Nothing
            Dim PESubEntity As CustomSubEntityGallanex = Nothing
            ' These locals hold only the descriptor of the column being processed, and the lasting
            ' cache is the column Tag. Each branch checks the Tag's type before using it, so a Tag
            ' of another kind is replaced by a fresh lookup.
            Dim cCon As ContactFieldDescriptor = Nothing
            Dim cCompany As CompanyFieldDescriptor = Nothing
            Dim cGroup As GroupFieldDescriptor = Nothing
            Dim cMe As MutableEntityFieldDescriptor = Nothing
            Dim cDescriptor As ActivityFieldDescriptor = Nothing
            Dim cEntDescriptor As CustomEntityFieldDescriptor = Nothing
            ' Edits are buffered on cRow between BeginEdit and EndEdit. An exception that reaches
            ' the outer handler ends the edit there too, keeping the cells filled before it.
            cRow.BeginEdit()
            ' The contact, company, group and opportunity lists are locals. Each is filled on
            ' first use and then shared by every later column of the same row, so it is fetched at
            ' most once per call. Descriptors are cached in the column Tag, which outlives the
            ' call, so each grid column looks up its descriptor once, not once per row.
            For Each GridExcolumn As GridEXColumn In GridEx.RootTable.Columns
                ' Hidden columns are skipped entirely and keep whatever the row held before.
                If GridExcolumn.Visible Then
                    ' sFieldValue is reset for each column, so joined text never carries over from
                    ' one column to the next.
                    sFieldValue = String.Empty

                    ' Prefix tests are case-insensitive and need the trailing space, so "Contact
                    ' Name" lands here but "CONTACTS Name" does not.
                    If GridExcolumn.DataMember.ToUpper.StartsWith("CONTACT ") Then
                        ' Anything thrown in the CONTACT branch is logged, including a failure
                        ' while fetching the shared contact list, and the loop then moves on to
                        ' the next column.
                        Try
                            ' These three names are matched exactly and case-sensitively, unlike
                            ' the prefix test. A name with different casing falls through to the
                            ' descriptor path below.
                            If GridExcolumn.DataMember = "CONTACT Contacts - All" Or _
                               GridExcolumn.DataMember = "CONTACT Contacts - No Users" Or _
                               GridExcolumn.DataMember = "CONTACT Contacts - User Only" Then
                                ' Exceptions inside these three columns are swallowed without
                                ' logging.
                                Try
                                    ' On the first row the Tag is not yet a
                                    ' ContactFieldDescriptor, so the lookup runs and its result is
                                    ' stored. Later rows, and later calls with the same grid, take
                                    ' this fast path.
                                    If TypeOf GridExcolumn.Tag Is ContactFieldDescriptor Then
                                        cCon = GridExcolumn.Tag
                                    Else
                                        ' The three contact-list columns read the field resolved
                                        ' from "CONTACT Contact", and that descriptor is then
                                        ' cached in the Tag.
                                        cCon = Contacts.GetContactFieldDescriptorByANY("CONTACT Contact", HostFramework)
                                        GridExcolumn.Tag = cCon
                                    End If

                                    ' Only one of the three exact names can match a column, so at
                                    ' most one of these three blocks does any work per column.
                                    If GridExcolumn.DataMember = "CONTACT Contacts - All" Then

                                        ' The list is fetched only if no earlier contact column of
                                        ' this row has fetched it already. All contact columns of
                                        ' the row then see the same contacts in the same order.
                                        If cCons Is Nothing Then
                                            Select Case BaseTable
                                                Case ACTData.ACTTableName.TBL_OPPORTUNITY
                                                    cCons = cOpps(0).GetContacts(Nothing)
                                                Case ACTData.ACTTableName.TBL_CONTACT
                                                Case ACTData.ACTTableName.TBL_COMPANY
                                                    cCons = cCom(0).GetContacts(Nothing)
                                                Case ACTData.ACTTableName.TBL_GROUP
                                                    cCons = cGroups(0).GetContacts(Nothing)
                                                Case ACTData.ACTTableName.TBL_NOTE
                                                    cCons = cNotes(0).GetContacts(Nothing)
                                                Case ACTData.ACTTableName.TBL_HISTORY
                                                    cCons = cEntities(0).GetContacts(Nothing)
                                                Case ACTData.ACTTableName.TBL_ACTIVITY
                                                    ' The module's GetContacts receives IncludeUserData
                                                    ' as both of its flag arguments, so a single caller
                                                    ' setting decides both.
                                                    cCons = GetContacts(HostFramework, CurrentActivity, IncludeUserData, IncludeUserData)
                                                Case Else
                                                    cCons = ProjectSubEntityClone.GetContacts(Nothing)
                                            End Select
                                        End If

                                        ' The cell receives the first non-empty value, and only
                                        ' while it is still DBNull.
                                        For Each cCon2 As Contact In cCons
                                            ' GetValue returns Object, and VB's late-bound =
                                            ' treats Nothing as the empty value of the other
                                            ' operand. An empty string therefore also counts as
                                            ' missing here and takes the Else arm.
                                            If Not cCon.GetValue(cCon2) = Nothing Then
                                                ' Joining rule used throughout. Once the text is
                                                ' non-empty, a missing value still adds a ", " slot,
                                                ' so "A", missing, "C" gives "A, , C". Missing
                                                ' values before the first real one leave no trace,
                                                ' so missing, "B" gives "B".
                                                sFieldValue = IIf(sFieldValue = String.Empty, "", sFieldValue & ", ") + cCon.GetValue(cCon2).ToString
                                                ' The DBNull test keeps the first value written. A
                                                ' row that already holds a value, for example from
                                                ' an earlier call on the same row, is not
                                                ' overwritten by this column.
                                                If cRow(GridExcolumn.DataMember) Is DBNull.Value Then
                                                    cRow(GridExcolumn.DataMember) = cCon.GetValue(cCon2)
                                                End If
                                            Else
                                                sFieldValue = IIf(sFieldValue = String.Empty, "", sFieldValue & ", ") + String.Empty
                                            End If
                                        Next
                                    End If

                                    If GridExcolumn.DataMember = "CONTACT Contacts - No Users" Then
                                        If TypeOf GridExcolumn.Tag Is ContactFieldDescriptor Then
                                            cCon = GridExcolumn.Tag
                                        Else
                                            cCon = Contacts.GetContactFieldDescriptorByANY("ISUSER", HostFramework)
                                            GridExcolumn.Tag = cCon
                                        End If

                                        If cCons Is Nothing Then
                                            Select Case BaseTable
                                                Case ACTData.ACTTableName.TBL_OPPORTUNITY
                                                    cCons = cOpps(0).GetContacts(Nothing)
                                                Case ACTData.ACTTableName.TBL_CONTACT
                                                Case ACTData.ACTTableName.TBL_COMPANY
                                                    cCons = cCom(0).GetContacts(Nothing)
                                                Case ACTData.ACTTableName.TBL_GROUP
                                                    cCons = cGroups(0).GetContacts(Nothing)
                                                Case ACTData.ACTTableName.TBL_NOTE
                                                    cCons = cNotes(0).GetContacts(Nothing)
                                                Case ACTData.ACTTableName.TBL_HISTORY
                                                    cCons = cEntities(0).GetContacts(Nothing)
                                                Case ACTData.ACTTableName.TBL_ACTIVITY
                                                    cCons = GetContacts(HostFramework, CurrentActivity, IncludeUserData, IncludeUserData)
                                                Case Else
                                                    cCons = ProjectSubEntityClone.GetContacts(Nothing)
                                            End Select
                                        End If

                                        For Each cCon2 As Contact In cCons
                                            ' Only contacts of type Contact are counted, so users
                                            ' are skipped. The User Only column below applies the
                                            ' reverse filter.
                                            If cCon2.ContactType = ContactType.Contact Then
                                                If Not cCon.GetValue(cCon2) = Nothing Then
                                                    sFieldValue = IIf(sFieldValue = String.Empty, "", sFieldValue & ", ") + cCon.GetValue(cCon2).ToString
                                                    If cRow(GridExcolumn.DataMember) Is DBNull.Value Then
                                                        cRow(GridExcolumn.DataMember) = cCon.GetValue(cCon2)
                                                    End If
                                                Else
                                                    sFieldValue = IIf(sFieldValue = String.Empty, "", sFieldValue & ", ") + String.Empty
                                                End If
                                            End If
                                        Next
                                    End If

                                    ' The user-only column shares cCons with the other contact
                                    ' columns, so it reflects whatever contacts GetContacts
                                    ' returned under the IncludeUserData setting.
                                    If GridExcolumn.DataMember = "CONTACT Contacts - User Only" Then
                                        If TypeOf GridExcolumn.Tag Is ContactFieldDescriptor Then
                                            cCon = GridExcolumn.Tag
                                        Else
                                            cCon = Contacts.GetContactFieldDescriptorByANY("ISUSER", HostFramework)
                                            GridExcolumn.Tag = cCon
                                        End If

                                        If cCons Is Nothing Then
                                            Select Case BaseTable
                                                Case ACTData.ACTTableName.TBL_OPPORTUNITY
                                                    cCons = cOpps(0).GetContacts(Nothing)
                                                Case ACTData.ACTTableName.TBL_CONTACT
                                                Case ACTData.ACTTableName.TBL_COMPANY
                                                    cCons = cCom(0).GetContacts(Nothing)
                                                Case ACTData.ACTTableName.TBL_GROUP
                                                    cCons = cGroups(0).GetContacts(Nothing)
                                                Case ACTData.ACTTableName.TBL_NOTE
                                                    cCons = cNotes(0).GetContacts(Nothing)
                                                Case ACTData.ACTTableName.TBL_HISTORY
                                                    cCons = cEntities(0).GetContacts(Nothing)
                                                Case ACTData.ACTTableName.TBL_ACTIVITY
                                                    cCons = GetContacts(HostFramework, CurrentActivity, IncludeUserData, IncludeUserData)
                                                Case Else
                                                    cCons = ProjectSubEntityClone.GetContacts(Nothing)
                                            End Select

                                        End If

                                        For Each cCon2 As Contact In cCons
                                            ' Only ContactType.User entries contribute. If the
                                            ' list holds none, the cell keeps its DBNull or
                                            ' earlier value.
                                            If cCon2.ContactType = ContactType.User Then
                                                If Not cCon.GetValue(cCon2) = Nothing Then
                                                    sFieldValue = IIf(sFieldValue = String.Empty, "", sFieldValue & ", ") + cCon.GetValue(cCon2).ToString
                                                    If cRow(GridExcolumn.DataMember) Is DBNull.Value Then
                                                        cRow(GridExcolumn.DataMember) = cCon.GetValue(cCon2)
                                                    End If
                                                Else
                                                    sFieldValue = IIf(sFieldValue = String.Empty, "", sFieldValue & ", ") + String.Empty
                                                End If
                                            End If
                                        Next

                                    End If
                                Catch ex As Exception

                                End Try
                            ElseIf TypeOf GridExcolumn.Tag Is ContactFieldDescriptor Then
                                ' This path is taken only when the column's Tag already holds a
                                ' ContactFieldDescriptor before the call. Within this method a
                                ' descriptor is stored only for the three list columns, so any
                                ' other contact field column is filled only if its Tag was set
                                ' beforehand.
                                cCon = GridExcolumn.Tag
                                If cCons Is Nothing Then
                                    Select Case BaseTable
                                        Case ACTData.ACTTableName.TBL_OPPORTUNITY
                                            cCons = cOpps(0).GetContacts(Nothing)
                                        Case ACTData.ACTTableName.TBL_CONTACT
                                        Case ACTData.ACTTableName.TBL_COMPANY
                                            cCons = cCom(0).GetContacts(Nothing)
                                        Case ACTData.ACTTableName.TBL_GROUP
                                            cCons = cGroups(0).GetContacts(Nothing)
                                        Case ACTData.ACTTableName.TBL_NOTE
                                            cCons = cNotes(0).GetContacts(Nothing)
                                        Case ACTData.ACTTableName.TBL_HISTORY
                                            cCons = cEntities(0).GetContacts(Nothing)
                                        Case ACTData.ACTTableName.TBL_ACTIVITY
                                            cCons = GetContacts(HostFramework, CurrentActivity, IncludeUserData, IncludeUserData)
                                        Case Else
                                            cCons = ProjectSubEntityClone.GetContacts(Nothing)
                                    End Select
                                End If

                                ' With no contacts the cell is left untouched.
                                If Not cCons Is Nothing Then
                                    ' The Count check guards every Item(0) read below, so an
                                    ' activity without contacts leaves the cell as it was.
                                    If cCons.Count > 0 Then
                                        Select Case cCon.ACTFieldType
                                            ' Picture fields are not filled here. For a rich-text
                                            ' field only the first contact's value is shown,
                                            ' converted to plain text.
                                            Case Database.FieldDataType.GIF
                                            Case Database.FieldDataType.MEMO_RTF
                                                If Not cCon.GetValue(cCons.Item(0)) Is Nothing Then
                                                    cRow(GridExcolumn.DataMember) = RTF.ConvertRTFtoTXT(cCon.GetValue(cCons.Item(0)), RTFTextBox)
                                                End If
                                            Case Else
                                                ' Failures while reading or joining are swallowed
                                                ' without logging, and any value already written
                                                ' stays.
                                                Try
                                                    ' One contact stores the field's typed value. Two or
                                                    ' more store the joined text, so this column has to
                                                    ' accept a string.
                                                    If cCons.Count = 1 Then
                                                        ' Example: for a single contact whose field holds a
                                                        ' date, the cell gets that DateTime. For two
                                                        ' contacts holding 'A' and 'B', the loop builds 'A,
                                                        ' B' and that string is stored.
                                                        cRow(GridExcolumn.DataMember) = cCon.GetValue(cCons.Item(0))
                                                    Else
                                                        For Each cCon2 As Contact In cCons
                                                            If Not cCon.GetValue(cCon2) = Nothing Then
                                                                If cRow(GridExcolumn.DataMember) Is Nothing Then
                                                                    cRow(GridExcolumn.DataMember) = cCon.GetValue(cCon2)
                                                                End If
                                                                If cCons.Count > 1 Then
                                                                    sFieldValue = IIf(sFieldValue = String.Empty, "", sFieldValue & ", ") + cCon.GetValue(cCon2).ToString
                                                                End If
                                                            Else
                                                                If cCons.Count > 1 Then
                                                                    sFieldValue = IIf(sFieldValue = String.Empty, "", sFieldValue & ", ") + String.Empty
                                                                End If
                                                            End If
                                                        Next
                                                        ' With several contacts the joined text overwrites
                                                        ' whatever the loop stored, so the cell ends up
                                                        ' holding the full list.
                                                        cRow(GridExcolumn.DataMember) = sFieldValue
                                                    End If
                                                Catch ex As Exception

                                                End Try


                                        End Select
                                    End If
                                End If
                            Else
                                ' Without a Tag descriptor the contact list is still fetched,
                                ' because the CONTACTID test below needs the first contact.
                                If cCons Is Nothing Then
                                    Select Case BaseTable
                                        Case ACTData.ACTTableName.TBL_OPPORTUNITY
                                            cCons = cOpps(0).GetContacts(Nothing)
                                        Case ACTData.ACTTableName.TBL_CONTACT
                                        Case ACTData.ACTTableName.TBL_COMPANY
                                            cCons = cCom(0).GetContacts(Nothing)
                                        Case ACTData.ACTTableName.TBL_GROUP
                                            cCons = cGroups(0).GetContacts(Nothing)
                                        Case ACTData.ACTTableName.TBL_NOTE
                                            cCons = cNotes(0).GetContacts(Nothing)
                                        Case ACTData.ACTTableName.TBL_HISTORY
                                            cCons = cEntities(0).GetContacts(Nothing)
                                        Case ACTData.ACTTableName.TBL_ACTIVITY
                                            cCons = GetContacts(HostFramework, CurrentActivity, IncludeUserData, IncludeUserData)
                                        Case Else
                                            cCons = ProjectSubEntityClone.GetContacts(Nothing)
                                    End Select
                                End If
                                ' A Nothing or empty list leaves the CONTACTID cell as it was.
                                If Not cCons Is Nothing Then
                                    If cCons.Count > 0 Then
                                        ' A column without a contact descriptor in its Tag is
                                        ' filled only if it is the CONTACTID column, matched
                                        ' case-insensitively, and it gets the first contact's ID.
                                        If GridExcolumn.DataMember.ToUpper = "CONTACT CONTACTID" Then
                                            ' The Contact's ID is stored as the framework returns
                                            ' it. Unlike the custom-entity ID columns, it is not
                                            ' converted to text.
                                            cRow(GridExcolumn.DataMember) = cCons.Item(0).ID
                                        End If
                                    End If
                                End If
                            End If
                        Catch ex As Exception
                            ' If the list fetch failed, cCons is still Nothing, so the next
                            ' contact column of this row tries the fetch again.
                            Gallanex.Common.Utilities.LogError.Write(ex, "FormatRow:Visible:CONTACT")
                        End Try

                    ElseIf GridExcolumn.DataMember.ToUpper.StartsWith("COMPANY ") Then
                        ' Company columns follow the contact field pattern, but here the
                        ' descriptor is resolved and cached for any DataMember carrying the
                        ' prefix.
                        Try
                            If TypeOf GridExcolumn.Tag Is CompanyFieldDescriptor Then
                                cCompany = GridExcolumn.Tag
                            Else
                                ' Company and group descriptors are resolved from the full
                                ' DataMember, prefix included. Opportunity descriptors strip the
                                ' prefix first.
                                cCompany = Companies.GetCompanyFieldDescriptorByANY(GridExcolumn.DataMember, HostFramework)
                                ' A failed lookup caches Nothing, which fails the TypeOf test on
                                ' the next row, so an unknown company field is looked up again for
                                ' every row. The group, opportunity, activity and custom-entity
                                ' caches behave the same way.
                                GridExcolumn.Tag = cCompany
                            End If
                            If Not cCompany Is Nothing Then
                                ' The list is fetched once per call, from the activity's own
                                ' GetCompanies, and shared by every company column of the row. A
                                ' column whose descriptor lookup fails never triggers the fetch.
                                If cCom Is Nothing Then
                                    Select Case BaseTable
                                        Case ACTData.ACTTableName.TBL_OPPORTUNITY
                                            cCom = cOpps(0).GetCompanies(Nothing)
                                        Case ACTData.ACTTableName.TBL_CONTACT
                                            cCom = HostFramework.Companies.GetContactDynamicCompanyMembership(cCons(0), Nothing)
                                        Case ACTData.ACTTableName.TBL_COMPANY
                                        Case ACTData.ACTTableName.TBL_GROUP
                                        Case ACTData.ACTTableName.TBL_NOTE
                                            cCom = cNotes(0).GetCompanies(Nothing)
                                        Case ACTData.ACTTableName.TBL_HISTORY
                                            cCom = cEntities(0).GetCompanies(Nothing)
                                        Case ACTData.ACTTableName.TBL_ACTIVITY
                                            cCom = CurrentActivity.GetCompanies()
                                        Case Else
                                            cCom = ProjectSubEntityClone.GetCompanies(Nothing)
                                    End Select
                                End If
                                ' A Nothing list leaves every company column of the row untouched.
                                If Not cCom Is Nothing Then
                                    Select Case cCompany.ACTFieldType
                                        Case Database.FieldDataType.GIF
                                        Case Database.FieldDataType.MEMO_RTF
                                            ' Only the first company's rich text is shown.
                                            If Not cCompany.GetValue(cCom(0)) Is Nothing Then
                                                cRow(GridExcolumn.DataMember) = RTF.ConvertRTFtoTXT(cCompany.GetValue(cCom(0)), RTFTextBox)
                                            End If
                                        Case Else
                                            Try
                                                ' One company stores the typed value. Otherwise the
                                                ' cell gets the joined text, so an empty list stores
                                                ' "".
                                                If cCom.Count = 1 Then
                                                    ' The single-company value keeps its field type. The
                                                    ' same column may therefore receive a typed value on
                                                    ' one row and joined text on another.
                                                    cRow(GridExcolumn.DataMember) = cCompany.GetValue(cCom(0))
                                                Else
                                                    For Each sFieldComValue As Act.Framework.Companies.Company In cCom
                                                        ' The Object returned by GetValue is converted to
                                                        ' String on assignment. A value that cannot convert
                                                        ' throws into the silent catch below, leaving the
                                                        ' cell as the loop left it.
                                                        Dim sCompanyValue As String = cCompany.GetValue(sFieldComValue)
                                                        ' sCompanyValue is a String, so VB treats an empty
                                                        ' value as equal to Nothing and it counts as
                                                        ' missing.
                                                        If sCompanyValue <> Nothing Then
                                                            sFieldValue = IIf(sFieldValue = String.Empty, "", sFieldValue & ", ") + sCompanyValue.ToString
                                                            If cRow(GridExcolumn.DataMember) Is DBNull.Value Then
                                                                cRow(GridExcolumn.DataMember) = sCompanyValue
                                                            End If
                                                        Else
                                                            sFieldValue = IIf(sFieldValue = String.Empty, "", sFieldValue & ", ") + String.Empty
                                                        End If
                                                    Next
                                                    ' This write happens after the loop, so the
                                                    ' first-value write inside the loop only remains if
                                                    ' the loop throws part way through.
                                                    cRow(GridExcolumn.DataMember) = sFieldValue
                                                End If
                                            Catch ex As Exception

                                            End Try
                                    End Select
                                End If
                            End If
                        Catch ex As Exception
                            Gallanex.Common.Utilities.LogError.Write(ex, "FormatRow:Visible:COMPANY")
                        End Try
                    ElseIf GridExcolumn.DataMember.ToUpper.StartsWith("GROUP ") Then
                        ' Group columns follow the company pattern. The descriptor comes from the
                        ' full DataMember, the list is fetched once per call, one group stores its
                        ' typed value, and any other count stores joined text.
                        Try
                            If TypeOf GridExcolumn.Tag Is GroupFieldDescriptor Then
                                cGroup = GridExcolumn.Tag
                            Else
                                cGroup = Groups.GetGroupFieldDescriptorByANY(GridExcolumn.DataMember, HostFramework)
                                GridExcolumn.Tag = cGroup
                            End If
                            If Not cGroup Is Nothing Then
                                If cGroups Is Nothing Then
                                    Select Case BaseTable
                                        Case ACTData.ACTTableName.TBL_OPPORTUNITY
                                            cGroups = cOpps(0).GetGroups(Nothing)
                                        Case ACTData.ACTTableName.TBL_CONTACT
                                            cGroups = HostFramework.Groups.GetContactDynamicGroupMembership(cCons(0), Nothing)
                                        Case ACTData.ACTTableName.TBL_COMPANY
                                        Case ACTData.ACTTableName.TBL_GROUP
                                        Case ACTData.ACTTableName.TBL_NOTE
                                            cGroups = cNotes(0).GetGroups(Nothing)
                                        Case ACTData.ACTTableName.TBL_HISTORY
                                            cGroups = cEntities(0).GetGroups(Nothing)
                                        Case ACTData.ACTTableName.TBL_ACTIVITY
                                            ' The activity's groups are fetched on the first group
                                            ' column that resolves a descriptor. A column whose
                                            ' lookup returns Nothing does not trigger the fetch.
                                            cGroups = CurrentActivity.GetGroups()
                                        Case Else
                                            cGroups = ProjectSubEntityClone.GetGroups(Nothing)
                                    End Select
                                End If

                                If Not cGroups Is Nothing Then
                                    Select Case cGroup.ACTFieldType
                                        Case Database.FieldDataType.GIF
                                        Case Database.FieldDataType.MEMO_RTF
                                            ' As with companies, an empty group list makes
                                            ' cGroups(0) throw here, and the GROUP handler logs
                                            ' it.
                                            If Not cGroup.GetValue(cGroups(0)) Is Nothing Then
                                                cRow(GridExcolumn.DataMember) = RTF.ConvertRTFtoTXT(cGroup.GetValue(cGroups(0)), RTFTextBox)
                                            End If
                                        Case Else
                                            Try
                                                ' One group stores the typed value. Several, or
                                                ' none, store the joined text.
                                                If cGroups.Count = 1 Then
                                                    ' Example: one group whose field holds 'East' stores
                                                    ' 'East'. Two groups holding 'East' and 'West' store
                                                    ' 'East, West'.
                                                    cRow(GridExcolumn.DataMember) = cGroup.GetValue(cGroups(0))
                                                Else
                                                    For Each cGroup2 As Act.Framework.Groups.Group In cGroups
                                                        If Not cGroup.GetValue(cGroup2) = Nothing Then
                                                            sFieldValue = IIf(sFieldValue = String.Empty, "", sFieldValue & ", ") + cGroup.GetValue(cGroup2).ToString
                                                            If cRow(GridExcolumn.DataMember) Is DBNull.Value Then
                                                                cRow(GridExcolumn.DataMember) = cGroup.GetValue(cGroup2)
                                                            End If
                                                        Else
                                                            sFieldValue = IIf(sFieldValue = String.Empty, "", sFieldValue & ", ") + String.Empty
                                                        End If
                                                    Next
                                                    cRow(GridExcolumn.DataMember) = sFieldValue
                                                End If
                                            Catch ex As Exception

                                            End Try

                                    End Select
                                End If
                            End If
                        Catch ex As Exception
                            Gallanex.Common.Utilities.LogError.Write(ex, "FormatRow:Visible:GROUP")
                        End Try
                    ElseIf GridExcolumn.DataMember.ToUpper.StartsWith("OPPORTUNITY ") Then
                        ' Opportunity descriptors are resolved as mutable-entity descriptors,
                        ' after the prefix has been stripped.
                        Try
                            If TypeOf GridExcolumn.Tag Is MutableEntityFieldDescriptor Then
                                cMe = GridExcolumn.Tag
                            Else
                                ' Replace removes every "OPPORTUNITY " and is case-sensitive, so
                                ' "OPPORTUNITY Stage" is looked up as "Stage".
                                cMe = Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, GridExcolumn.DataMember.Replace("OPPORTUNITY ", ""))
                                GridExcolumn.Tag = cMe
                            End If
                            If Not cMe Is Nothing Then
                                ' The activity's opportunities are fetched on the first
                                ' opportunity column with a known field and reused for the rest of
                                ' the row.
                                If cOpps Is Nothing Then
                                    Select Case BaseTable
                                        Case ACTData.ACTTableName.TBL_OPPORTUNITY
                                        Case ACTData.ACTTableName.TBL_CONTACT
                                            cOpps = cCons(0).GetOpportunities(Nothing, Nothing)
                                        Case ACTData.ACTTableName.TBL_COMPANY
                                            cOpps = cCom(0).GetOpportunities(Nothing)
                                        Case ACTData.ACTTableName.TBL_GROUP
                                            cOpps = cGroups(0).GetOpportunities(Nothing)
                                        Case ACTData.ACTTableName.TBL_NOTE
                                            cOpps = cNotes(0).GetOpportunities(Nothing)
                                        Case ACTData.ACTTableName.TBL_HISTORY
                                            cOpps = cEntities(0).GetOpportunities(Nothing)
                                        Case ACTData.ACTTableName.TBL_ACTIVITY
                                            cOpps = CurrentActivity.GetOpportunities()
                                        Case Else
                                            cOpps = ProjectSubEntityClone.GetOpportunities(Nothing)
                                    End Select
                                End If

                                If Not cOpps Is Nothing Then
                                    Select Case cMe.ACTFieldType
                                        Case Database.FieldDataType.GIF
                                        Case Database.FieldDataType.MEMO_RTF
                                            ' The rich-text read uses Item(0) without a Count
                                            ' check. An activity with no opportunities makes it
                                            ' throw here, and the OPPORTUNITY handler logs it.
                                            If Not cMe.GetValue(cOpps.Item(0)) Is Nothing Then
                                                cRow(GridExcolumn.DataMember) = RTF.ConvertRTFtoTXT(cMe.GetValue(cOpps.Item(0)), RTFTextBox)
                                            End If
                                        Case Else
                                            Try
                                                ' One opportunity stores the typed value. Several,
                                                ' or none, store the joined text.
                                                If cOpps.Count = 1 Then
                                                    cRow(GridExcolumn.DataMember) = cMe.GetValue(cOpps.Item(0))
                                                Else
                                                    For Each cOpp As Opportunity In cOpps
                                                        If Not cMe.GetValue(cOpp) = Nothing Then
                                                            sFieldValue = IIf(sFieldValue = String.Empty, "", sFieldValue & ", ") + cMe.GetValue(cOpp).ToString
                                                            If cRow(GridExcolumn.DataMember) Is DBNull.Value Then
                                                                cRow(GridExcolumn.DataMember) = cMe.GetValue(cOpp)
                                                            End If
                                                        Else
                                                            sFieldValue = IIf(sFieldValue = String.Empty, "", sFieldValue & ", ") + String.Empty
                                                        End If
                                                    Next
                                                    cRow(GridExcolumn.DataMember) = sFieldValue
                                                End If
                                            Catch ex As Exception

                                            End Try
                                    End Select
                                End If
                            End If
                        Catch ex As Exception
                            Gallanex.Common.Utilities.LogError.Write(ex, "FormatRow:Visible:OPPORTUNITY")
                        End Try

                    ElseIf GridExcolumn.DataMember.ToUpper.StartsWith("NOTE ") Then
                        ' BoundMode is a property of the grid column, so switching it to UnBound
                        ' here persists for every later row and call, not just this one.
                        GridExcolumn.BoundMode = ColumnBoundMode.UnBound
                        ' The prefix test is case-insensitive but Replace is case-sensitive, so
                        ' only an exact 'NOTE ' prefix is stripped from the name used to read the
                        ' source row. ToString turns the source value into text.
                        If Not cved Is Nothing Then cRow(GridExcolumn.DataMember) = cved(GridExcolumn.DataMember.Replace("NOTE ", "")).ToString()
                    ElseIf GridExcolumn.DataMember.ToUpper.StartsWith("HISTORY ") Then
                        GridExcolumn.BoundMode = ColumnBoundMode.UnBound
                        ' Same pattern as NOTE, with 'HISTORY ' stripped from the name used to
                        ' read the source row.
                        If Not cHistoryRow Is Nothing Then cRow(GridExcolumn.DataMember) = cHistoryRow(GridExcolumn.DataMember.Replace("HISTORY ", "")).ToString()
                    ElseIf GridExcolumn.DataMember.ToUpper.StartsWith("ACTIVITY ") Then
                        ' Activity columns are matched by exact, case-sensitive names. Any other
                        ' spelling, including a different casing of a known name, falls to the
                        ' descriptor lookup in Case Else.
                        Try


                            Select Case GridExcolumn.DataMember
                                Case "ACTIVITY ActivityId"
                                    cRow(GridExcolumn.DataMember) = CurrentActivity.ActivityId
                                Case "ACTIVITY AssociatedWith"
                                    cRow(GridExcolumn.DataMember) = CurrentActivity.AssociatedWith
                                Case "ACTIVITY TimeZone"
                                    cRow(GridExcolumn.DataMember) = "TimeZone"
                                Case "ACTIVITY AlarmDue"
                                    cRow(GridExcolumn.DataMember) = CurrentActivity.AlarmDue
                                Case "ACTIVITY CreateDate"
                                    cRow(GridExcolumn.DataMember) = CurrentActivity.CreateDate
                                Case "ACTIVITY ContactCount"
                                    cRow(GridExcolumn.DataMember) = CurrentActivity.ContactCount
                                Case "ACTIVITY Date"
                                    ' ACTIVITY Date stores the full OccurTime, time part included,
                                    ' even for timeless activities. The OccurTime, StartTime and
                                    ' Time columns skip timeless activities instead.
                                    cRow(GridExcolumn.DataMember) = CurrentActivity.OccurTime
                                Case "ACTIVITY Details"
                                    If CurrentActivity.Details <> String.Empty Then
                                        ' Details that begin with the RTF header are converted to
                                        ' plain text through RTFTextBox. Anything else is stored
                                        ' as written. Empty or Nothing Details leave the cell
                                        ' untouched.
                                        If CurrentActivity.Details.StartsWith("{\rtf") Then
                                            cRow(GridExcolumn.DataMember) = RTF.ConvertRTFtoTXT(CurrentActivity.Details, RTFTextBox)

                                        Else
                                            cRow(GridExcolumn.DataMember) = CurrentActivity.Details
                                        End If
                                    End If
                                Case "ACTIVITY DetailsIcon"
                                    ' In VB a Nothing string compares equal to String.Empty, so
                                    ' Nothing Details also count as no details.
                                    If CurrentActivity.Details <> String.Empty Then
                                        cRow(GridExcolumn.DataMember) = True
                                    Else
                                        cRow(GridExcolumn.DataMember) = False
                                    End If
                                Case "ACTIVITY Duration"
                                    ' Duration is also the value appended in square brackets by
                                    ' TimeAndDurationString.
                                    cRow(GridExcolumn.DataMember) = CurrentActivity.Duration
                                Case "ACTIVITY DurationValue"
                                    ' There are 10,000,000 ticks in a second. For example,
                                    ' 18,000,000,000 ticks / 10,000,000 = 1,800 s, and / 60 = 30
                                    ' minutes. The result can be fractional.
                                    cRow(GridExcolumn.DataMember) = CurrentActivity.DurationValue / 10000000.0 / 60.0 ' Convert ticks into minutes
                                Case "ACTIVITY DurationDaysUp"
                                    cRow(GridExcolumn.DataMember) = CurrentActivity.DurationDaysUp
                                Case "ACTIVITY EditDate"
                                    cRow(GridExcolumn.DataMember) = CurrentActivity.EditDate
                                Case "ACTIVITY EndTime"
                                    cRow(GridExcolumn.DataMember) = CurrentActivity.EndTime
                                Case "ACTIVITY HasAttachment"
                                    cRow(GridExcolumn.DataMember) = CurrentActivity.HasAttachment
                                Case "ACTIVITY AttachmentFile"
                                    ' Without an attachment the cell is left untouched.
                                    If CurrentActivity.HasAttachment Then
                                        ' Attachment is read only once HasAttachment is True, so
                                        ' an activity without an attachment never dereferences it.
                                        cRow(GridExcolumn.DataMember) = CurrentActivity.Attachment.FileName
                                    End If
                                Case "ACTIVITY InvitationStatus"
                                    ' The enum is stored by name through ToString, so the column
                                    ' holds text rather than a number.
                                    cRow(GridExcolumn.DataMember) = CurrentActivity.InvitationStatus.ToString
                                Case "ACTIVITY IsAlarmed"
                                    cRow(GridExcolumn.DataMember) = CurrentActivity.IsAlarmed
                                Case "ACTIVITY Alarmed"
                                    cRow(GridExcolumn.DataMember) = CurrentActivity.IsAlarmed
                                ' Three spellings of the cleared flag map to the same value, as do
                                ' the Alarmed/IsAlarmed, Private/IsPrivate and Type/TypeName
                                ' pairs.
                                Case "ACTIVITY IsCleared", "ACTIVITY Is Cleared", "ACTIVITY Cleared"
                                    cRow(GridExcolumn.DataMember) = CurrentActivity.IsCleared
                                Case "ACTIVITY IsTimeless"
                                    cRow(GridExcolumn.DataMember) = CurrentActivity.IsTimeless
                                Case "ACTIVITY IsInvitationAcknowledged"
                                    cRow(GridExcolumn.DataMember) = CurrentActivity.IsInvitationAcknowledged
                                Case "ACTIVITY IsPrivate"
                                    cRow(GridExcolumn.DataMember) = CurrentActivity.IsPrivate
                                Case "ACTIVITY Private"
                                    cRow(GridExcolumn.DataMember) = CurrentActivity.IsPrivate
                                Case "ACTIVITY LeadMinutes"
                                    cRow(GridExcolumn.DataMember) = CurrentActivity.LeadMinutes
                                Case "ACTIVITY Location"
                                    cRow(GridExcolumn.DataMember) = CurrentActivity.Location
                                Case "ACTIVITY OccurTime"
                                    ' Timeless activities leave this cell unset, so the grid shows
                                    ' no clock time. OccurEndTime, StartTime and Time follow the
                                    ' same rule.
                                    If CurrentActivity.IsTimeless() Then
                                    Else
                                        cRow(GridExcolumn.DataMember) = CurrentActivity.OccurTime
                                    End If
                                Case "ACTIVITY OccurEndTime"
                                    If CurrentActivity.IsTimeless() Then
                                    Else
                                        cRow(GridExcolumn.DataMember) = CurrentActivity.OccurEndTime
                                    End If
                                Case "ACTIVITY OriginalTime"
                                    cRow(GridExcolumn.DataMember) = CurrentActivity.OriginalTime
                                Case "ACTIVITY Organizer"
                                    ' Organizer is dereferenced without a Nothing check. If it is
                                    ' Nothing, the ACTIVITY handler logs the exception and this
                                    ' cell stays as it was.
                                    cRow(GridExcolumn.DataMember) = CurrentActivity.Organizer.Name
                                Case "ACTIVITY PriorityName"
                                    cRow(GridExcolumn.DataMember) = CurrentActivity.PriorityName
                                Case "ACTIVITY PrioritySortId"
                                    cRow(GridExcolumn.DataMember) = CurrentActivity.PrioritySortId
                                Case "ACTIVITY Regarding"
                                    cRow(GridExcolumn.DataMember) = CurrentActivity.Regarding
                                Case "ACTIVITY Recurringspec"
                                    ' A non-recurring activity leaves this cell untouched. Only
                                    ' the Recurring flag column is written for it.
                                    If CurrentActivity.RecurSpec.Period <> ActivityRecurPeriod.None Then
                                        ' RecurSpec.ToString supplies the text form of the
                                        ' recurrence rule.
                                        cRow(GridExcolumn.DataMember) = CurrentActivity.RecurSpec.ToString()
                                    End If
                                Case "ACTIVITY Recurring"
                                    ' Stores a Boolean that is True for any period other than
                                    ' None. It pairs with the Recurringspec column, which is
                                    ' filled only when this flag is True.
                                    cRow(GridExcolumn.DataMember) = CurrentActivity.RecurSpec.Period <> ActivityRecurPeriod.None
                                Case "ACTIVITY Resources"
                                    ' UnAssignedResourceText is both the text shown when there are
                                    ' no resources and the marker for "nothing added yet". The
                                    ' first name replaces it, and later names follow a bare comma,
                                    ' e.g. "Room A,Projector", unlike the ", " used elsewhere. The
                                    ' test compares text, so if a resource's name equals the
                                    ' marker, the next name replaces it.
                                    Dim ResourcesText As String = UnAssignedResourceText
                                    ' Resources are read through GetActivityResourcesFromDB for
                                    ' every row that shows this column, not shared across rows.
                                    For Each cResource As ActivityResource In CurrentActivity.GetActivityResourcesFromDB()
                                        If ResourcesText = UnAssignedResourceText Then
                                            ResourcesText = cResource.Name
                                        Else
                                            ResourcesText = ResourcesText & "," & cResource.Name
                                        End If
                                    Next
                                    cRow(GridExcolumn.DataMember) = ResourcesText
                                Case "ACTIVITY ScheduledBy"
                                    cRow(GridExcolumn.DataMember) = CurrentActivity.ScheduledBy
                                Case "ACTIVITY ScheduledFor"
                                    cRow(GridExcolumn.DataMember) = CurrentActivity.ScheduledFor
                                Case "ACTIVITY ScheduledWith"
                                    ' With exactly one contact, the activity's own summary field
                                    ' is used. With zero or several, the names are joined from
                                    ' ActivityContacts with ", ", so zero contacts give an empty
                                    ' string.
                                    If CurrentActivity.ContactCount = 1 Then
                                        ' With one contact, the activity's summary field is stored
                                        ' as the framework supplies it. The joined branch uses
                                        ' each ActivityContact's DisplayName instead.
                                        cRow(GridExcolumn.DataMember) = CurrentActivity.ScheduledWith
                                    Else
                                        Dim ScheduledWith As String = String.Empty
                                        ' ActivityContacts, not the shared cCons list, supplies
                                        ' these names, so the IncludeUserData setting does not
                                        ' affect this column.
                                        For Each cace2 As ActivityContact In CurrentActivity.ActivityContacts
                                            ' An empty first name leaves the text empty, so the
                                            ' next name starts the list without a leading
                                            ' separator. The company and e-mail columns below
                                            ' behave the same way.
                                            If ScheduledWith = String.Empty Then
                                                ScheduledWith = cace2.DisplayName
                                            Else
                                                ScheduledWith += ", " & cace2.DisplayName
                                            End If
                                        Next
                                        cRow(GridExcolumn.DataMember) = ScheduledWith
                                    End If

                                Case "ACTIVITY ScheduledWithCompany"
                                    If CurrentActivity.ContactCount = 1 Then
                                        ' Company names follow the ScheduledWith rule: the summary
                                        ' field for one contact, otherwise the joined CompanyName
                                        ' of each ActivityContact.
                                        cRow(GridExcolumn.DataMember) = CurrentActivity.ScheduledWithCompany
                                    Else
                                        Dim ScheduledWithCompany As String = String.Empty
                                        For Each cace2 As ActivityContact In CurrentActivity.ActivityContacts
                                            If ScheduledWithCompany = String.Empty Then
                                                ScheduledWithCompany = cace2.CompanyName
                                            Else
                                                ScheduledWithCompany += ", " & cace2.CompanyName
                                            End If
                                        Next
                                        cRow(GridExcolumn.DataMember) = ScheduledWithCompany
                                    End If
                                Case "ACTIVITY ScheduledWithEmail"
                                    If CurrentActivity.ContactCount = 1 Then
                                        ' E-mail addresses follow the same rule. Once the text is
                                        ' non-empty, a contact with an empty address still adds ',
                                        ' ' followed by nothing.
                                        cRow(GridExcolumn.DataMember) = CurrentActivity.ScheduledWithEmail
                                    Else
                                        Dim ScheduledWithEmail As String = String.Empty
                                        For Each cace2 As ActivityContact In CurrentActivity.ActivityContacts
                                            If ScheduledWithEmail = String.Empty Then
                                                ScheduledWithEmail = cace2.EmailAddress
                                            Else
                                                ScheduledWithEmail += ", " & cace2.EmailAddress
                                            End If
                                        Next
                                        cRow(GridExcolumn.DataMember) = ScheduledWithEmail
                                    End If
                                Case "ACTIVITY ScheduledWithPhone"
                                    ' Phone and extension always come from the activity's summary
                                    ' fields, even with several contacts. ScheduledWith and its
                                    ' company and e-mail columns behave differently.
                                    cRow(GridExcolumn.DataMember) = CurrentActivity.ScheduledWithPhone
                                Case "ACTIVITY ScheduledWithPhoneExt"
                                    cRow(GridExcolumn.DataMember) = CurrentActivity.ScheduledWithPhoneExt
                                Case "ACTIVITY StartTimeWeek"
                                    ' A new GregorianCalendar is used, and the week rule and first
                                    ' day are passed explicitly, so the week number does not
                                    ' depend on the current culture's calendar settings.
                                    Dim cc As Calendar = New GregorianCalendar
                                    ' With FirstDay, week 1 is the week that holds 1 January,
                                    ' whatever weekday that is, and a new week starts each Monday.
                                    ' If 1 January is a Sunday, Monday 2 January is already week
                                    ' 2.
                                    cRow(GridExcolumn.DataMember) = cc.GetWeekOfYear(CurrentActivity.OccurTime, Globalization.CalendarWeekRule.FirstDay, DayOfWeek.Monday)
                                Case "ACTIVITY StartTimeMonth"
                                    Dim cc As Calendar = New GregorianCalendar
                                    ' Month number from 1 to 12, read directly from OccurTime.
                                    cRow(GridExcolumn.DataMember) = CurrentActivity.OccurTime.Month
                                Case "ACTIVITY StartTime"
                                    If CurrentActivity.IsTimeless() Then
                                    Else
                                        cRow(GridExcolumn.DataMember) = CurrentActivity.StartTime
                                    End If
                                Case "ACTIVITY Time"
                                    If CurrentActivity.IsTimeless() Then
                                    Else
                                        ' ACTIVITY Time stores the same StartTime value as
                                        ' ACTIVITY StartTime.
                                        cRow(GridExcolumn.DataMember) = CurrentActivity.StartTime
                                    End If
                                Case "ACTIVITY TimeAndDurationString"
                                    ' Timeless activities show the word Timeless. Otherwise the
                                    ' text has the shape "start - end [duration]", with each time
                                    ' passed through GetFormattedTime using HourFormat.
                                    If CurrentActivity.IsTimeless Then
                                        cRow(GridExcolumn.DataMember) = "Timeless"
                                    Else
                                        ' ToShortTimeString first formats each time in the current
                                        ' culture, and GetFormattedTime then reshapes that text
                                        ' according to HourFormat. The two times are joined by ' -
                                        ' ', and Duration follows in square brackets.
                                        cRow(GridExcolumn.DataMember) = DateString.GetFormattedTime(CurrentActivity.StartTime.ToShortTimeString, HourFormat) + " - " + DateString.GetFormattedTime(CurrentActivity.EndTime.ToShortTimeString, HourFormat) + " [" + CurrentActivity.Duration + "]"
                                    End If
                                Case "ACTIVITY TimeString"
                                    If CurrentActivity.IsTimeless Then
                                        cRow(GridExcolumn.DataMember) = "Timeless"
                                    Else
                                        ' Same text as TimeAndDurationString, without the
                                        ' bracketed duration.
                                        cRow(GridExcolumn.DataMember) = DateString.GetFormattedTime(CurrentActivity.StartTime.ToShortTimeString, HourFormat) + " - " + DateString.GetFormattedTime(CurrentActivity.EndTime.ToShortTimeString, HourFormat)
                                    End If
                                Case "ACTIVITY TypeName"
                                    cRow(GridExcolumn.DataMember) = CurrentActivity.TypeName
                                Case "ACTIVITY Type"
                                    cRow(GridExcolumn.DataMember) = CurrentActivity.TypeName
                                Case Else
                                    ' Any other ACTIVITY column is treated as an activity field.
                                    ' Its descriptor is looked up by localized name once and
                                    ' cached in the Tag.
                                    If TypeOf GridExcolumn.Tag Is ActivityFieldDescriptor Then
                                        cDescriptor = GridExcolumn.Tag
                                    Else
                                        ' The lookup receives the whole DataMember, ACTIVITY
                                        ' prefix included, and its result is cached in the Tag
                                        ' whether it is Nothing or not.
                                        cDescriptor = GetActivityFieldDescriptorLocalized(HostFramework, GridExcolumn.DataMember)
                                        GridExcolumn.Tag = cDescriptor
                                    End If
                                    If Not cDescriptor Is Nothing Then
                                        ' Under TBL_ACTIVITY, the arm below writes the cell
                                        ' straight from CurrentActivity and leaves cace Nothing.
                                        ' The list block after it is therefore skipped, and this
                                        ' Select runs again for the next descriptor column.
                                        If cace Is Nothing Then
                                            Select Case BaseTable
                                                Case ACTData.ACTTableName.TBL_OPPORTUNITY
                                                    cace = HostFramework.Activities.GetActivitiesForOpportunities(Nothing, Nothing, cOpps(0), Now.Date.AddYears(-1), Now.Date.AddYears(1), FirstInstanceRestriction.FirstFutureInstance, False)
                                                Case ACTData.ACTTableName.TBL_CONTACT
                                                    cace = HostFramework.Activities.GetActivitiesForContact(Nothing, Nothing, cCons(0), Now.Date.AddYears(-1), Now.Date.AddYears(1), FirstInstanceRestriction.FirstFutureInstance, False)
                                                Case ACTData.ACTTableName.TBL_COMPANY
                                                    cace = HostFramework.Activities.GetActivitiesForCompany(Nothing, Nothing, cCom(0), Now.Date.AddYears(-1), Now.Date.AddYears(1), FirstInstanceRestriction.FirstFutureInstance, False)
                                                Case ACTData.ACTTableName.TBL_GROUP
                                                    cace = HostFramework.Activities.GetActivitiesForGroups(cGroups(0), FirstInstanceRestriction.FirstFutureInstance)
                                                Case ACTData.ACTTableName.TBL_NOTE
                                                    cace = cNotes(0).GetOpportunities(Nothing)
                                                Case ACTData.ACTTableName.TBL_HISTORY
                                                    cace = cEntities(0).GetOpportunities(Nothing)
                                                Case ACTData.ACTTableName.TBL_ACTIVITY
                                                    ' Picture fields are skipped, rich text becomes
                                                    ' plain text through RTFTextBox, and any other
                                                    ' non-Nothing value is stored with its field type.
                                                    If cDescriptor.ACTFieldType = Database.FieldDataType.MEMO_RTF Then
                                                        If Not cDescriptor.GetValue(CurrentActivity) Is Nothing Then
                                                            cRow(GridExcolumn.DataMember) = RTF.ConvertRTFtoTXT(cDescriptor.GetValue(CurrentActivity), RTFTextBox)
                                                        End If
                                                    ElseIf cDescriptor.ACTFieldType <> Database.FieldDataType.GIF Then
                                                        If Not cDescriptor.GetValue(CurrentActivity) Is Nothing Then
                                                            cRow(GridExcolumn.DataMember) = cDescriptor.GetValue(CurrentActivity)
                                                        End If
                                                    End If
                                                Case Else
                                                    cOpps = ProjectSubEntityClone.GetOpportunities(Nothing)
                                            End Select
                                        End If

                                        If Not cace Is Nothing Then
                                            Select Case cDescriptor.ACTFieldType
                                                Case Database.FieldDataType.GIF
                                                Case Database.FieldDataType.MEMO_RTF
                                                    If Not cDescriptor.GetValue(cace(0)) Is Nothing Then
                                                        cRow(GridExcolumn.DataMember) = RTF.ConvertRTFtoTXT(cDescriptor.GetValue(cace(0)), RTFTextBox)
                                                    End If
                                                Case Else
                                                    Try
                                                        If cace.Count = 1 Then
                                                            cRow(GridExcolumn.DataMember) = cDescriptor.GetValue(cace(0))
                                                        Else

                                                            For Each cEntity As Act.Framework.Activities.Activity In cace
                                                                If Not cDescriptor.GetValue(CurrentActivity) = Nothing Then
                                                                    sFieldValue = IIf(sFieldValue = String.Empty, "", sFieldValue & ", ") + cDescriptor.GetValue(cEntity).ToString
                                                                    If cRow(GridExcolumn.DataMember) Is DBNull.Value Then
                                                                        cRow(GridExcolumn.DataMember) = cDescriptor.GetValue(cEntity)
                                                                    End If
                                                                Else
                                                                    sFieldValue = IIf(sFieldValue = String.Empty, "", sFieldValue & ", ") + String.Empty
                                                                End If
                                                            Next
                                                            cRow(GridExcolumn.DataMember) = sFieldValue
                                                        End If
                                                    Catch ex As Exception

                                                    End Try
                                            End Select
                                        End If

                                    End If
                            End Select

                        Catch ex As Exception
                            Gallanex.Common.Utilities.LogError.Write(ex, "FormatRow:Visible:ACTIVITY")
                        End Try


                    ElseIf GridExcolumn.DataMember.ToUpper.StartsWith(sTableName.ToUpper & " ") Then
                        ' Columns reach this branch only after the fixed CONTACT, COMPANY, GROUP,
                        ' OPPORTUNITY, NOTE, HISTORY and ACTIVITY prefixes have been tested. A
                        ' custom table named after one of those words never gets here. With no
                        ' ProjectEntityManager, sTableName is empty and the prefix is a single
                        ' space.
                        Try
                            ' The extended-activity branch uses the same Tag type, but each cache
                            ' belongs to its own column.
                            If TypeOf GridExcolumn.Tag Is CustomEntityFieldDescriptor Then
                                cEntDescriptor = GridExcolumn.Tag
                            Else
                                ' Resolved from the full DataMember against ProjectEntityManager.
                                cEntDescriptor = CustomSubEntity.GetFieldDescriptorByANYString(GridExcolumn.DataMember, ProjectEntityManager)
                                GridExcolumn.Tag = cEntDescriptor
                            End If
                            If Not cEntDescriptor Is Nothing Then
                                ' Picture fields are not filled. A Nothing value leaves the cell
                                ' untouched.
                                Select Case cEntDescriptor.ACTFieldType
                                    Case Database.FieldDataType.GIF
                                    Case Database.FieldDataType.MEMO_RTF
                                        ' Field values come from ProjectSubEntity itself, while
                                        ' the related-list and parent-link reads go through
                                        ' ProjectSubEntityClone.
                                        If Not cEntDescriptor.GetValue(ProjectSubEntity) Is Nothing Then
                                            cRow(GridExcolumn.DataMember) = RTF.ConvertRTFtoTXT(cEntDescriptor.GetValue(ProjectSubEntity), RTFTextBox)
                                        End If
                                    Case Else
                                        ' Any non-Nothing value is stored with its field type, so
                                        ' a numeric field stays numeric in the cell.
                                        If Not cEntDescriptor.GetValue(ProjectSubEntity) Is Nothing Then
                                            cRow(GridExcolumn.DataMember) = cEntDescriptor.GetValue(ProjectSubEntity)
                                        End If
                                End Select

                            Else
                                ' The entity's ID column is recognised by the name "<table>
                                ' <table>ID" in any casing. For example, with table Project it
                                ' matches "Project ProjectID". The ID is stored as text.
                                If GridExcolumn.DataMember.ToUpper = sTableName.ToUpper & " " & sTableName.ToUpper & "ID" Then
                                    ' If ProjectSubEntity is Nothing, the ID read throws and the
                                    ' ENTITY:UnBound handler logs it.
                                    cRow(GridExcolumn.DataMember) = ProjectSubEntity.ID.ToString
                                End If
                            End If
                        Catch ex As Exception
                            ' This tag is shared with the extended-activity branch, so a log entry
                            ' alone does not tell the two apart.
                            Gallanex.Common.Utilities.LogError.Write(ex, "FormatRow:Visible:ENTITY:UnBound")
                        End Try
                    ElseIf GridExcolumn.DataMember.ToUpper.StartsWith("TOOLKITEXTENDED_ACTV") Then
                        Dim ctempstring As String
                        Try
                            If TypeOf GridExcolumn.Tag Is CustomEntityFieldDescriptor Then
                                cEntDescriptor = GridExcolumn.Tag
                            Else
                                ' Resolved from the full DataMember against
                                ' EntityManagerActivityEntended.
                                cEntDescriptor = CustomSubEntity.GetFieldDescriptorByANYString(GridExcolumn.DataMember, EntityManagerActivityEntended)
                                GridExcolumn.Tag = cEntDescriptor
                            End If
                            If ActivityEntendedSubEntity Is Nothing Then ctempstring = ""
                            If Not cEntDescriptor Is Nothing Then
                                Select Case cEntDescriptor.ACTFieldType
                                    Case Database.FieldDataType.GIF
                                    Case Database.FieldDataType.MEMO_RTF
                                        If Not cEntDescriptor.GetValue(ActivityEntendedSubEntity) Is Nothing Then
                                            cRow(GridExcolumn.DataMember) = RTF.ConvertRTFtoTXT(cEntDescriptor.GetValue(ActivityEntendedSubEntity), RTFTextBox)
                                        End If
                                    Case Else
                                        If Not cEntDescriptor.GetValue(ActivityEntendedSubEntity) Is Nothing Then
                                            cRow(GridExcolumn.DataMember) = cEntDescriptor.GetValue(ActivityEntendedSubEntity)
                                        End If
                                End Select

                            Else
                                ' The ID column is recognised by '<entity> <entity>ID' in any
                                ' casing, as for the project table, and it stores the extended
                                ' record's ID as text.
                                If GridExcolumn.DataMember.ToUpper = EntityManagerActivityEntended.ManagedEntity.Name.ToUpper & " " & EntityManagerActivityEntended.ManagedEntity.Name.ToUpper & "ID" Then
                                    cRow(GridExcolumn.DataMember) = ActivityEntendedSubEntity.ID.ToString
                                End If
                            End If
                        Catch ex As Exception
                            ' A failure logged here does not skip the copy block that follows,
                            ' because that block has its own Try.
                            Gallanex.Common.Utilities.LogError.Write(ex, "FormatRow:Visible:ENTITY:UnBound")
                        End Try
                        Try
                            ' Every field of the extended activity record is copied into the
                            ' column named "<entity name> <display name>" when the table has one,
                            ' whether or not that column is visible. This block runs again for
                            ' each visible TOOLKITEXTENDED_ACTV column and rewrites the same
                            ' cells.
                            If Not ActivityEntendedSubEntity Is Nothing And Not EntityManagerActivityEntended Is Nothing Then
                                ' For Each reuses cEntDescriptor as its loop variable, so after
                                ' the loop it holds the last field's descriptor. The next extended
                                ' column reads its own descriptor again from the Tag.
                                For Each cEntDescriptor In EntityManagerActivityEntended.GetCustomEntityFieldDescriptors()

                                    ' Fields whose value is Nothing are skipped, so a cell that is
                                    ' already filled is not cleared.
                                    If Not cEntDescriptor.GetValue(ActivityEntendedSubEntity) Is Nothing Then
                                        ' This inner Try limits a failed copy to that one field,
                                        ' and the remaining fields still copy.
                                        Try
                                            ' DataColumnCollection returns Nothing for an unknown
                                            ' name, so a field without a matching column is
                                            ' skipped instead of throwing.
                                            If Not cRow.Table.Columns(EntityManagerActivityEntended.ManagedEntity.Name & " " & cEntDescriptor.DisplayName) Is Nothing Then
                                                ' Rich-text fields are stored as plain text. Other
                                                ' fields keep their typed value.
                                                If cEntDescriptor.ACTFieldType = Database.FieldDataType.MEMO_RTF Then
                                                    cRow(EntityManagerActivityEntended.ManagedEntity.Name & " " & cEntDescriptor.DisplayName) = RTF.ConvertRTFtoTXT(cEntDescriptor.GetValue(ActivityEntendedSubEntity), RTFTextBox)
                                                Else
                                                    cRow(EntityManagerActivityEntended.ManagedEntity.Name & " " & cEntDescriptor.DisplayName) = cEntDescriptor.GetValue(ActivityEntendedSubEntity)
                                                End If
                                            End If
                                        Catch ex As Exception

                                        End Try
                                    End If
                                Next
                            End If
                        Catch ex As Exception

                        End Try


                    Else
                        ' Any other non-empty DataMember is read from the parent record of the
                        ' project sub-entity, which is found through its ParentEntityID and
                        ' ParentEntityName fields. A column with an empty DataMember gets nothing.
                        If GridExcolumn.DataMember <> String.Empty Then
                            ' Both are reset for each fallback column, so an earlier column's
                            ' values cannot pass the empty test.
                            ParentEntityID = String.Empty
                            ParentEntityName = String.Empty
                            ' The alias lookup runs twice per field, once for the test and once
                            ' for the read. If it returns Nothing, GetValue throws into the outer
                            ' handler and the rest of the row is abandoned.
                            If Not CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityID", ProjectEntityManager).GetValue(ProjectSubEntityClone) Is Nothing Then
                                ParentEntityID = CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityID", ProjectEntityManager).GetValue(ProjectSubEntityClone).ToString
                            End If
                            If Not CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityName", ProjectEntityManager).GetValue(ProjectSubEntityClone) Is Nothing Then
                                ' The Object value is converted to String implicitly on
                                ' assignment.
                                ParentEntityName = CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityName", ProjectEntityManager).GetValue(ProjectSubEntityClone)
                            End If
                            ' A record missing either link field skips only this column, not the
                            ' rest of the row.
                            If ParentEntityID = String.Empty Or ParentEntityName = String.Empty Then
                                Continue For
                            End If
                            ' PEMng and PESubEntity are resolved for the first parent column and
                            ' reused for the rest, so every parent column of one row comes from
                            ' the same parent record.
                            If PEMng Is Nothing Then
                                ' If no manager is found, PEMng stays Nothing and the lookup is
                                ' repeated for each later fallback column of the row.
                                PEMng = CustomSubEntity.GetEntityManager(HostFramework, ParentEntityName)
                            End If
                            If Not PEMng Is Nothing Then
                                If PESubEntity Is Nothing Then
                                    ' A ParentEntityID that is not in GUID format makes the Guid
                                    ' constructor throw. The outer handler logs it under
                                    ' PopulateGridExRow, and no further columns of this row are
                                    ' filled.
                                    PESubEntity = CustomSubEntity.GetCustomSubEntityByGuid(New Guid(ParentEntityID), PEMng)
                                End If
                                ' A parent GUID that matches no record leaves PESubEntity Nothing,
                                ' so the lookup is repeated on the next fallback column.
                                If Not PESubEntity Is Nothing Then
                                    ' Parent field descriptors are not cached in the Tag, so this
                                    ' lookup runs for every fallback column on every row.
                                    Dim cPEDesc As CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByANYString(GridExcolumn.DataMember, PEMng)
                                    If Not cPEDesc Is Nothing Then
                                        Select Case cPEDesc.ACTFieldType
                                            Case Database.FieldDataType.GIF
                                                If Not cPEDesc.GetValue(PESubEntity) Is Nothing Then
                                                    ' The picture is scaled into a new Bitmap of the
                                                    ' column's BoundImageSize. ButtonStyle and
                                                    ' ButtonDisplayMode are set on the column, not the
                                                    ' cell, so they stay in effect for later rows.
                                                    cRow(GridExcolumn.DataMember) = New Bitmap(CType(cPEDesc.GetValue(PESubEntity), System.Drawing.Image), GridExcolumn.BoundImageSize)
                                                    GridExcolumn.ButtonStyle = Janus.Windows.GridEX.ButtonStyle.Image
                                                    GridExcolumn.ButtonDisplayMode = Janus.Windows.GridEX.CellButtonDisplayMode.ThisCell
                                                End If
                                            Case Database.FieldDataType.MEMO_RTF
                                                If Not cPEDesc.GetValue(PESubEntity) Is Nothing Then
                                                    cRow(GridExcolumn.DataMember) = RTF.ConvertRTFtoTXT(cPEDesc.GetValue(PESubEntity), RTFTextBox)
                                                End If
                                            Case Else
                                                ' As in the picture and rich-text cases, a Nothing
                                                ' value leaves the cell untouched.
                                                If Not cPEDesc.GetValue(PESubEntity) Is Nothing Then
                                                    cRow(GridExcolumn.DataMember) = cPEDesc.GetValue(PESubEntity)
                                                End If
                                        End Select
                                    End If
                                End If
                            End If
                        End If
                    End If

                End If
            Next
            ' EndEdit commits all buffered cell values together.
            cRow.EndEdit()

        Catch ex As Exception
            ' EndEdit has its own Try so that a failure while committing does not stop the
            ' original exception from being logged.
            Try
                If Not cRow Is Nothing Then cRow.EndEdit()
            Catch
            End Try
            ' The PopulateGridExRow tag differs from the per-branch FormatRow:Visible tags, so the
            ' log shows whether one column failed or the rest of the row was abandoned.
            Gallanex.Common.Utilities.LogError.Write(ex, "PopulateGridExRow")
        End Try
    End Sub

#End Region

#End Region

End Class
