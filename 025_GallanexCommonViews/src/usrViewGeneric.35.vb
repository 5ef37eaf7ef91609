' Fills the visible cells of one Janus GridEX record row for a view whose host is a contact,
' company, group, opportunity, note, history, activity or custom entity record. The prefix of each
' cell's column DataMember routes it to a section. That section loads the host's related records
' on demand and resolves a field descriptor, which it caches in the column Tag for later rows. It
' then writes a raw value, comma-joined text, a thumbnail or RTF-converted text. Lists loaded for
' one cell stay in the method's parameters, so later cells of the row reuse them, while
' class-level descriptors and the parent-entity cache are cleared for each row.
#Region "Imports"
Imports System.ComponentModel
Imports System.Globalization

Imports Janus.Windows.GridEX
Imports Janus.Windows.GridEX.EditControls

Imports DevExpress.XtraCharts
Imports DevExpress.XtraGauges.Win

Imports Act.Shared
Imports Act.Shared.Collections
Imports Act.Framework
Imports Act.Framework.Database
Imports Act.Framework.MutableEntities
Imports Act.Framework.Activities
Imports Act.Framework.ActivityResources
Imports Act.Framework.Contact_Companies
Imports Act.Framework.Contacts
Imports Act.Framework.Companies
Imports Act.Framework.Groups
Imports Act.Framework.Opportunities
Imports Act.Framework.Histories
Imports Act.Framework.Notes
Imports Act.Framework.CustomEntities
Imports Act.Framework.DocAssociations
Imports Act.Framework.DocLibraries
Imports Act.Framework.Documents
Imports Act.Framework.Security.AccessControlEntities
Imports Act.Framework.Security.AccessControlScope

Imports Gallanex.Common.Classes
Imports Gallanex.Common.Classes.ACTData

#End Region

Partial Public Class usrViewGeneric
    Inherits System.Windows.Forms.UserControl

#Region "Variables"

#End Region

#Region "Form Events"

#Region " Populate GridEx Row "

    ''' <summary>
    ''' Writes display values into the cells of one grid row. The caller passes whatever related
    ''' data it already holds for the row's source record, and any argument left as Nothing is
    ''' loaded on demand from the record that HostTableName points to. The parameters are ByVal, so
    ''' a list loaded here is seen by the later cells of the same row but never reaches the caller.
    ''' Sections that index a list with (0) need the host's list to hold at least one item, and the
    ''' note and history branches need the matching DataRow.
    ''' </summary>
    Private Sub PopulateGridExRow(ByRef cRow As Janus.Windows.GridEX.GridEXRow, _
                                  ByVal CurrentSubEntityItem As CustomSubEntityGallanex, _
                                  ByVal CurrentContactList As Act.Framework.Contacts.ContactList, _
                                  ByVal CurrentCompanyList As Act.Framework.Companies.CompanyList, _
                                  ByVal CurrentGroupList As Act.Framework.Groups.GroupList, _
                                  ByVal CurrentOpportunityList As Act.Framework.Opportunities.OpportunityList, _
                                  ByVal CurrentActivityList As Act.Framework.Activities.ActivityList, _
                                  ByVal CurrentActivity As Act.Framework.Activities.Activity, _
                                  ByVal CurrentHistories As System.Data.DataRow, _
                                  ByVal CurrentNotes As System.Data.DataRow, _
                                  ByVal CurrentRelation As System.Data.DataRow)


        ' Returns at once when every tested source argument is Nothing, because no section then
        ' has a record to read. CurrentRelation is not part of this test, and any one non-Nothing
        ' argument is enough to continue. The plain And evaluates every operand, which costs
        ' nothing here because each is only compared with Nothing.
        If CurrentSubEntityItem Is Nothing And CurrentContactList Is Nothing And CurrentCompanyList Is Nothing And _
            CurrentGroupList Is Nothing And CurrentOpportunityList Is Nothing And CurrentHistories Is Nothing And _
            CurrentNotes Is Nothing And CurrentActivityList Is Nothing And CurrentActivity Is Nothing Then Exit Sub

        ' Only failures that no section handles reach this Try's Catch. The note, history and
        ' parent-entity branches have no Try of their own, and neither do the field resets or the
        ' BeginEdit call.
        Try

            ' The parent entity manager and item form a cache used by the parent-field branch at
            ' the end of the cell loop. Clearing them here limits that cache to one row, so a row
            ' never reads the parent record resolved for the row before it.
            vCustomParentSubEntityItem = Nothing
            vCustomParentEntityManager = Nothing
            vCustomParentSubEntityItem = Nothing

            ' Each section sets its descriptor field from the Tag or from a lookup before reading
            ' it. They are also cleared here, so no field starts this row holding a descriptor
            ' from the previous one.
            vContactFieldDescriptor = Nothing
            vCompanyFieldDescriptor = Nothing
            vGroupFieldDescriptor = Nothing
            vOppFieldDescriptor = Nothing
            vActivityFieldDescriptor = Nothing
            vCustomFieldDescriptor = Nothing

            If cRow.RowType = Janus.Windows.GridEX.RowType.Record Then 'Do NOT format totals here
                ' This BeginEdit is paired with the EndEdit after the cell loop and with the
                ' guarded EndEdit in the Catch, so every path out of the record branch tries to
                ' end the edit it began.
                cRow.BeginEdit()
                Dim xx As Janus.Windows.GridEX.GridEXCell

                Dim xData As String
                Dim xValue As Object
                Dim xSort() As Act.Shared.Collections.SortCriteria


                ' Cells are routed by the upper-cased DataMember prefix, tested in this order:
                ' CONTACT, COMPANY, GROUP, OPPORTUNITY, NOTE, HISTORY, ACTIVITY, then the custom
                ' entity name. The first match wins, so an entity whose name equals one of the
                ' built-in prefixes is handled by the built-in branch. Any other non-empty
                ' DataMember is read as a field of the entity's parent record.
                For Each xx In cRow.Cells
                    ' Hidden columns are skipped completely. Their cells are neither loaded nor
                    ' changed, and no related list is fetched on their account.
                    If xx.Column.Visible Then

                        ' xValue and xData are scratch values for one cell. xData gathers the
                        ' comma-joined text for columns that draw on several related records, so
                        ' it has to start empty for every cell.
                        xValue = Nothing
                        xData = String.Empty

                        ' The prefix test is case-insensitive. The checks for the three
                        ' multi-contact column names below compare the DataMember exactly as it
                        ' stands, however, so those columns must use exactly that spelling and
                        ' casing.
                        If xx.Column.DataMember.ToUpper.StartsWith("CONTACT ") Then

                            Try
                                'PREVENT MULTIPLE CONTACTS FOR CONTACT RECORDS IN SAME COLUMN!!!!!!!!!!!!!!

                                If xx.Column.DataMember = "CONTACT Contacts - All" Or xx.Column.DataMember = "CONTACT Contacts - No Users" Or xx.Column.DataMember = "CONTACT Contacts - User Only" Then
                                    'This could be multiple contacts
                                    Try

                                        ' The column Tag caches the descriptor: the first row that
                                        ' reaches this column does the lookup and stores the
                                        ' result, and every later row reuses it. A lookup that
                                        ' returns Nothing stores Nothing, so the TypeOf test fails
                                        ' again and the lookup is repeated on the next row.
                                        If TypeOf (xx.Column.Tag) Is ContactFieldDescriptor Then
                                            vContactFieldDescriptor = CType(xx.Column.Tag, ContactFieldDescriptor)
                                        Else
                                            ' All three multi-contact columns share the descriptor
                                            ' found for the fixed name CONTACT Contact, whatever
                                            ' their own DataMember says, and the values they write
                                            ' come from it.
                                            vContactFieldDescriptor = Gallanex.Common.Classes.Contacts.GetContactFieldDescriptorByANY("CONTACT Contact", HostFramework)
                                            xx.Column.Tag = vContactFieldDescriptor
                                        End If

                                        ' The All column takes every contact in the list, whatever
                                        ' its ContactType.
                                        If xx.Column.DataMember = "CONTACT Contacts - All" Then
                                            ' The contact list is fetched only when the caller did
                                            ' not pass one and no earlier cell in this row has
                                            ' loaded it. Once set, it is shared by every later
                                            ' CONTACT cell of the row. For a contact host this
                                            ' Select loads nothing, so the list must come from the
                                            ' caller.
                                            If CurrentContactList Is Nothing Then
                                                ReDim xSort(0)
                                                ' There is one sort key, full name ascending, so a
                                                ' one-element array is enough. The requested order
                                                ' decides which contact counts as the first and the
                                                ' order in which values are visited.
                                                xSort(0) = New Act.Shared.Collections.SortCriteria(HostFramework.Contacts.GetMutableEntityFieldDescriptor("TBL_CONTACT.FULLNAME", True), System.ComponentModel.ListSortDirection.Ascending)
                                                ' The host type picks the source of the contacts.
                                                ' Opportunity, company and group hosts use the first
                                                ' record in the caller's list, and note and history
                                                ' hosts use the record whose GUID sits in the NOTEID
                                                ' or HISTORYID column of the passed DataRow.
                                                ' Activity hosts use the first activity, and any
                                                ' other host uses the custom entity item itself.
                                                Select Case HostTableName
                                                    Case ACTTableName.Opportunity
                                                        CurrentContactList = CurrentOpportunityList(0).GetContacts(xSort)

                                                    Case ACTTableName.Contact
                                                        'do nothing..

                                                    Case ACTTableName.Company
                                                        CurrentContactList = CurrentCompanyList(0).GetContacts(xSort)

                                                    Case ACTTableName.Group
                                                        CurrentContactList = CurrentGroupList(0).GetContacts(xSort)

                                                    Case ACTTableName.Note
                                                        ' The note is looked up from the framework by the
                                                        ' GUID in the DataRow's NOTEID column, and its
                                                        ' ContactList becomes the row's contact list.
                                                        CurrentContactList = Gallanex.Common.Classes.Notes.GetNoteByGuid(HostFramework, CType(CurrentNotes.Item("NOTEID"), System.Guid)).ContactList

                                                    Case ACTTableName.History
                                                        CurrentContactList = Gallanex.Common.Classes.Histories.GetHistoryByGuid(HostFramework, CType(CurrentHistories.Item("HISTORYID"), System.Guid)).ContactList

                                                    Case ACTTableName.Activity
                                                        ' For an activity host these multi-contact columns
                                                        ' read the first entry of CurrentActivityList,
                                                        ' whereas the single-field contact columns further
                                                        ' down use CurrentActivity instead.
                                                        CurrentContactList = Gallanex.Common.Classes.Activities.GetContacts(HostFramework, CurrentActivityList(0), False, True)

                                                    ' Custom entity hosts fall to Case Else and read the
                                                    ' contacts linked to CurrentSubEntityItem.
                                                    Case Else
                                                        CurrentContactList = CurrentSubEntityItem.GetContacts(xSort)
                                                End Select

                                            End If
                                            ' Every contact in the list is visited. A contact with
                                            ' a present value writes it into the cell only while
                                            ' the cell still holds DBNull. A cell that starts as
                                            ' DBNull therefore ends with the first present value
                                            ' in full-name order, and later contacts do not
                                            ' replace it. For contacts whose values are none, A
                                            ' and B, the cell ends as A.
                                            For Each vContact As Act.Framework.Contacts.Contact In CurrentContactList
                                                If Not vContactFieldDescriptor.GetValue(vContact) = Nothing Then
                                                    xData = IIf(xData = String.Empty, "", xData & ", ") + vContactFieldDescriptor.GetValue(vContact).ToString()
                                                    If xx.Value Is System.DBNull.Value Then
                                                        xx.Value = vContactFieldDescriptor.GetValue(vContact)
                                                    End If
                                                Else
                                                    xData = IIf(xData = String.Empty, "", xData & ", ") + String.Empty
                                                End If
                                            Next
                                        End If
                                        ' This column considers only contacts whose ContactType is
                                        ' 0. Otherwise its load and fill steps are those of the
                                        ' column above, and it reuses the contact list if an
                                        ' earlier cell has loaded it.
                                        If xx.Column.DataMember = "CONTACT Contacts - No Users" Then


                                            ' The block at the top of this Try has already stored
                                            ' a descriptor in the Tag for all three multi-contact
                                            ' columns. The ISUSER lookup therefore runs only when
                                            ' that earlier lookup produced no
                                            ' ContactFieldDescriptor.
                                            If TypeOf (xx.Column.Tag) Is ContactFieldDescriptor Then
                                                vContactFieldDescriptor = CType(xx.Column.Tag, ContactFieldDescriptor)
                                            Else
                                                vContactFieldDescriptor = Gallanex.Common.Classes.Contacts.GetContactFieldDescriptorByANY("ISUSER", HostFramework)
                                                xx.Column.Tag = vContactFieldDescriptor
                                            End If


                                            ' The list is loaded as for the All column, unless the
                                            ' All column or another cell of this row has already
                                            ' done so.
                                            If CurrentContactList Is Nothing Then
                                                ReDim xSort(0)
                                                xSort(0) = New Act.Shared.Collections.SortCriteria(HostFramework.Contacts.GetMutableEntityFieldDescriptor("TBL_CONTACT.FULLNAME", True), System.ComponentModel.ListSortDirection.Ascending)
                                                Select Case HostTableName
                                                    Case ACTTableName.Opportunity
                                                        CurrentContactList = CurrentOpportunityList(0).GetContacts(xSort)

                                                    Case ACTTableName.Contact
                                                        'do nothing..

                                                    Case ACTTableName.Company
                                                        CurrentContactList = CurrentCompanyList(0).GetContacts(xSort)

                                                    Case ACTTableName.Group
                                                        CurrentContactList = CurrentGroupList(0).GetContacts(xSort)

                                                    Case ACTTableName.Note
                                                        CurrentContactList = Gallanex.Common.Classes.Notes.GetNoteByGuid(HostFramework, CType(CurrentNotes.Item("NOTEID"), System.Guid)).ContactList

                                                    Case ACTTableName.History
                                                        CurrentContactList = Gallanex.Common.Classes.Histories.GetHistoryByGuid(HostFramework, CType(CurrentHistories.Item("HISTORYID"), System.Guid)).ContactList

                                                    Case ACTTableName.Activity
                                                        CurrentContactList = Gallanex.Common.Classes.Activities.GetContacts(HostFramework, CurrentActivityList(0), False, True)

                                                    Case Else
                                                        CurrentContactList = CurrentSubEntityItem.GetContacts(xSort)
                                                End Select
                                            End If
                                            ' Contacts of any other type are passed over without
                                            ' adding anything to the cell.
                                            For Each vContact As Act.Framework.Contacts.Contact In CurrentContactList
                                                If vContact.ContactType = 0 Then
                                                    If Not vContactFieldDescriptor.GetValue(vContact) = Nothing Then
                                                        xData = IIf(xData = String.Empty, "", xData & ", ") + vContactFieldDescriptor.GetValue(vContact).ToString()
                                                        If xx.Value Is System.DBNull.Value Then
                                                            xx.Value = vContactFieldDescriptor.GetValue(vContact)
                                                        End If
                                                    Else
                                                        xData = IIf(xData = String.Empty, "", xData & ", ") + String.Empty
                                                    End If
                                                End If
                                            Next
                                        End If
                                        ' This is the counterpart of the previous column: only
                                        ' contacts whose ContactType is 1 are visited, and the
                                        ' cell again keeps the first present value among them.
                                        If xx.Column.DataMember = "CONTACT Contacts - User Only" Then

                                            If TypeOf (xx.Column.Tag) Is ContactFieldDescriptor Then
                                                vContactFieldDescriptor = CType(xx.Column.Tag, ContactFieldDescriptor)
                                            Else
                                                vContactFieldDescriptor = Gallanex.Common.Classes.Contacts.GetContactFieldDescriptorByANY("ISUSER", HostFramework)
                                                xx.Column.Tag = vContactFieldDescriptor
                                            End If

                                            If CurrentContactList Is Nothing Then
                                                ReDim xSort(0)
                                                xSort(0) = New Act.Shared.Collections.SortCriteria(HostFramework.Contacts.GetMutableEntityFieldDescriptor("TBL_CONTACT.FULLNAME", True), System.ComponentModel.ListSortDirection.Ascending)
                                                Select Case HostTableName
                                                    Case ACTTableName.Opportunity
                                                        CurrentContactList = CurrentOpportunityList(0).GetContacts(xSort)

                                                    Case ACTTableName.Contact
                                                        'do nothing..

                                                    Case ACTTableName.Company
                                                        CurrentContactList = CurrentCompanyList(0).GetContacts(xSort)

                                                    Case ACTTableName.Group
                                                        CurrentContactList = CurrentGroupList(0).GetContacts(xSort)

                                                    Case ACTTableName.Note
                                                        CurrentContactList = Gallanex.Common.Classes.Notes.GetNoteByGuid(HostFramework, CType(CurrentNotes.Item("NOTEID"), System.Guid)).ContactList

                                                    Case ACTTableName.History
                                                        CurrentContactList = Gallanex.Common.Classes.Histories.GetHistoryByGuid(HostFramework, CType(CurrentHistories.Item("HISTORYID"), System.Guid)).ContactList

                                                    Case ACTTableName.Activity
                                                        CurrentContactList = Gallanex.Common.Classes.Activities.GetContacts(HostFramework, CurrentActivityList(0), False, True)

                                                    Case Else
                                                        CurrentContactList = CurrentSubEntityItem.GetContacts(xSort)
                                                End Select

                                            End If
                                            For Each vContact As Act.Framework.Contacts.Contact In CurrentContactList
                                                If vContact.ContactType = 1 Then
                                                    If Not vContactFieldDescriptor.GetValue(vContact) = Nothing Then
                                                        xData = IIf(xData = String.Empty, "", xData & ", ") + vContactFieldDescriptor.GetValue(vContact).ToString()
                                                        If xx.Value Is System.DBNull.Value Then
                                                            xx.Value = vContactFieldDescriptor.GetValue(vContact)
                                                        End If
                                                    Else
                                                        xData = IIf(xData = String.Empty, "", xData & ", ") + String.Empty
                                                    End If
                                                End If
                                            Next
                                        End If

                                    Catch ex As Exception

                                    End Try


                                Else

                                    ' Other CONTACT columns are read through a descriptor only
                                    ' when the Tag already holds a ContactFieldDescriptor. This
                                    ' branch never looks one up itself, so a column whose Tag was
                                    ' not set that way goes to the Else branch, which fills only
                                    ' the contact ID column.
                                    If TypeOf (xx.Column.Tag) Is ContactFieldDescriptor Then
                                        vContactFieldDescriptor = CType(xx.Column.Tag, ContactFieldDescriptor)
                                        ' The single-field path shares the same per-row contact
                                        ' list, so a row with several CONTACT columns fetches its
                                        ' contacts only once if the first fetch returns a list.
                                        If CurrentContactList Is Nothing Then
                                            ReDim xSort(0)
                                            xSort(0) = New Act.Shared.Collections.SortCriteria(HostFramework.Contacts.GetMutableEntityFieldDescriptor("TBL_CONTACT.FULLNAME", True), System.ComponentModel.ListSortDirection.Ascending)
                                            Select Case HostTableName
                                                Case ACTTableName.Opportunity
                                                    CurrentContactList = CurrentOpportunityList(0).GetContacts(xSort)

                                                Case ACTTableName.Contact
                                                    'do nothing..

                                                Case ACTTableName.Company
                                                    CurrentContactList = CurrentCompanyList(0).GetContacts(xSort)

                                                Case ACTTableName.Group
                                                    CurrentContactList = CurrentGroupList(0).GetContacts(xSort)

                                                Case ACTTableName.Note
                                                    CurrentContactList = Gallanex.Common.Classes.Notes.GetNoteByGuid(HostFramework, CType(CurrentNotes.Item("NOTEID"), System.Guid)).ContactList

                                                Case ACTTableName.History
                                                    CurrentContactList = Gallanex.Common.Classes.Histories.GetHistoryByGuid(HostFramework, CType(CurrentHistories.Item("HISTORYID"), System.Guid)).ContactList

                                                Case ACTTableName.Activity
                                                    ' Here an activity host reads the contacts of
                                                    ' CurrentActivity rather than the first entry of
                                                    ' CurrentActivityList used by the multi-contact
                                                    ' columns, so CurrentActivity must be set for
                                                    ' activity hosts.
                                                    CurrentContactList = Gallanex.Common.Classes.Activities.GetContacts(HostFramework, CurrentActivity, False, True)

                                                Case Else
                                                    CurrentContactList = CurrentSubEntityItem.GetContacts(xSort)
                                            End Select

                                        End If

                                        ' A list that is Nothing or empty leaves the cell
                                        ' unchanged, which also keeps the (0) reads below in
                                        ' range.
                                        If Not CurrentContactList Is Nothing AndAlso CurrentContactList.Count > 0 Then
                                            ' The field's data type picks the rendering. A Bitmap
                                            ' becomes a thumbnail with an ellipsis button shown on
                                            ' the current cell. A Memo is converted from RTF to
                                            ' plain text through the RTFTextBox control. Any other
                                            ' type gets the raw value or joined text. Bitmap and
                                            ' Memo read only the first contact in the list.
                                            Select Case vContactFieldDescriptor.ACTFieldType
                                                Case FieldDataType.Bitmap
                                                    If Not vContactFieldDescriptor.GetValue(CurrentContactList(0)) Is Nothing Then
                                                        Dim vbmpThumb As Bitmap = vContactFieldDescriptor.GetValue(CurrentContactList(0))
                                                        ' Only the height of the column's BoundImageSize is
                                                        ' passed to CreateThumbNail. A Nothing value leaves
                                                        ' the cell's image unchanged.
                                                        vbmpThumb = Gallanex.Common.Utilities.Images.CreateThumbNail(vbmpThumb, xx.Column.BoundImageSize.Height)
                                                        xx.Image = vbmpThumb
                                                        xx.Column.ButtonStyle = ButtonStyle.Ellipsis
                                                        xx.Column.ButtonDisplayMode = CellButtonDisplayMode.CurrentCell
                                                    End If

                                                Case FieldDataType.Memo

                                                    If Not vContactFieldDescriptor.GetValue(CurrentContactList(0)) Is Nothing Then
                                                        ' Memo values are converted on every row that is
                                                        ' filled, and a Nothing memo leaves the cell
                                                        ' unchanged.
                                                        xx.Value = Gallanex.Common.Classes.RTF.ConvertRTFtoTXT(vContactFieldDescriptor.GetValue(CurrentContactList(0)), RTFTextBox)
                                                    End If

                                                Case Else
                                                    Try
                                                        ' One contact stores the raw value, keeping whatever
                                                        ' type GetValue returns, and several contacts store
                                                        ' comma-joined text. Any error here is swallowed by
                                                        ' the empty Catch, so the cell keeps whatever it
                                                        ' held when the failure happened.
                                                        If CurrentContactList.Count = 1 Then
                                                            xx.Value = vContactFieldDescriptor.GetValue(CurrentContactList(0))

                                                        Else


                                                            For Each vContact As Act.Framework.Contacts.Contact In CurrentContactList
                                                                If Not vContactFieldDescriptor.GetValue(vContact) = Nothing Then

                                                                    ' The first present value is written only while the
                                                                    ' cell value is Nothing, and the joined text set
                                                                    ' after the loop replaces it anyway.
                                                                    If xx.Value Is Nothing Then
                                                                        xx.Value = vContactFieldDescriptor.GetValue(vContact)
                                                                    End If
                                                                    If CurrentContactList.Count > 1 Then
                                                                        xData = IIf(xData = String.Empty, "", xData & ", ") + vContactFieldDescriptor.GetValue(vContact).ToString()
                                                                    End If
                                                                Else
                                                                    If CurrentContactList.Count > 1 Then
                                                                        xData = IIf(xData = String.Empty, "", xData & ", ") + String.Empty
                                                                    End If
                                                                End If
                                                            Next
                                                            ' The joined text keeps one slot per contact,
                                                            ' because an empty value still adds the separator.
                                                            ' With values A, none and B the text grows from A to
                                                            ' "A, " and then to "A, , B".
                                                            xx.Value = xData
                                                        End If
                                                    Catch ex As Exception
                                                    End Try
                                            End Select
                                        End If
                                    Else
                                        'This may well be a UserData column
                                        If CurrentContactList Is Nothing Then
                                            ' Only the CONTACT CONTACTID column gets a value on
                                            ' this path, the first contact's ID as a string. The
                                            ' list is still loaded for any column that reaches
                                            ' here and stays available to later cells of the row.
                                            ' When the list is loaded here, the full-name sort
                                            ' decides which contact's ID is shown.
                                            ReDim xSort(0)
                                            xSort(0) = New Act.Shared.Collections.SortCriteria(HostFramework.Contacts.GetMutableEntityFieldDescriptor("TBL_CONTACT.FULLNAME", True), System.ComponentModel.ListSortDirection.Ascending)

                                            Select Case HostTableName
                                                Case ACTTableName.Opportunity
                                                    CurrentContactList = CurrentOpportunityList(0).GetContacts(xSort)

                                                Case ACTTableName.Contact
                                                    'do nothing..

                                                Case ACTTableName.Company
                                                    CurrentContactList = CurrentCompanyList(0).GetContacts(xSort)

                                                Case ACTTableName.Group
                                                    CurrentContactList = CurrentGroupList(0).GetContacts(xSort)

                                                Case ACTTableName.Note
                                                    CurrentContactList = Gallanex.Common.Classes.Notes.GetNoteByGuid(HostFramework, CType(CurrentNotes.Item("NOTEID"), System.Guid)).ContactList

                                                Case ACTTableName.History
                                                    CurrentContactList = Gallanex.Common.Classes.Histories.GetHistoryByGuid(HostFramework, CType(CurrentHistories.Item("HISTORYID"), System.Guid)).ContactList

                                                Case ACTTableName.Activity
                                                    CurrentContactList = Gallanex.Common.Classes.Activities.GetContacts(HostFramework, CurrentActivity, False, True)

                                                Case Else
                                                    CurrentContactList = CurrentSubEntityItem.GetContacts(xSort)
                                            End Select
                                        End If
                                        'For contactid
                                        If Not CurrentContactList Is Nothing AndAlso CurrentContactList.Count > 0 Then
                                            ' The ToUpper comparison makes this match
                                            ' case-insensitive, unlike the multi-contact names
                                            ' above.
                                            If xx.Column.DataMember.ToUpper = "CONTACT CONTACTID" Then
                                                xx.Value = CurrentContactList(0).ID.ToString
                                            End If
                                        End If

                                    End If

                                End If


                            Catch ex As Exception
                                ' A failure anywhere in the CONTACT section is logged with this
                                ' tag and ends only this cell. The cell keeps what was written
                                ' before the failure, and the loop moves on.
                                Gallanex.Common.Utilities.LogError.Write(ex, "FormatRow:Visible:CONTACT")
                            End Try


                        ElseIf xx.Column.DataMember.ToUpper.StartsWith("COMPANY ") Then
                            Try

                                ' Company columns always resolve their descriptor by the full
                                ' DataMember when the Tag does not hold one yet, and cache the
                                ' result in the Tag, unlike the single-field contact path.
                                If TypeOf (xx.Column.Tag) Is CompanyFieldDescriptor Then
                                    vCompanyFieldDescriptor = CType(xx.Column.Tag, CompanyFieldDescriptor)
                                Else
                                    ' The lookup receives the whole DataMember, COMPANY prefix
                                    ' included, unlike the opportunity section, which strips its
                                    ' prefix first.
                                    vCompanyFieldDescriptor = Gallanex.Common.Classes.Companies.GetCompanyFieldDescriptorByANY(xx.Column.DataMember, HostFramework)
                                    xx.Column.Tag = vCompanyFieldDescriptor
                                End If

                                ' The section runs when a descriptor was found or when the column
                                ' is COMPANY COMPANYID, which needs none. The ID column takes its
                                ' own branch below, so the descriptor used in the field branch is
                                ' never Nothing.
                                If Not vCompanyFieldDescriptor Is Nothing Or xx.Column.DataMember.ToUpper = "COMPANY COMPANYID" Then

                                    ' As with contacts, the company list is loaded only once per
                                    ' row and shared by every COMPANY cell that follows.
                                    If CurrentCompanyList Is Nothing Then
                                        ReDim xSort(0)
                                        ' Companies are sorted ascending by TBL_COMPANY.NAME,
                                        ' which sets the order of joined values and decides which
                                        ' company counts as the first.
                                        xSort(0) = New Act.Shared.Collections.SortCriteria(Gallanex.Common.Classes.Companies.GetCompanyFieldDescriptorByDataMember(HostFramework, "TBL_COMPANY.NAME"), System.ComponentModel.ListSortDirection.Ascending)

                                        Select Case HostTableName
                                            Case ACTTableName.Opportunity
                                                CurrentCompanyList = CurrentOpportunityList(0).GetCompanies(xSort)

                                            Case ACTTableName.Contact
                                                ' A contact host uses the dynamic company membership
                                                ' of the first contact, so CurrentContactList must
                                                ' hold at least one item; the contact section loads
                                                ' nothing for this host. Company and group hosts
                                                ' load nothing either and use only a list the caller
                                                ' passed.
                                                CurrentCompanyList = HostFramework.Companies.GetContactDynamicCompanyMembership(CurrentContactList(0), xSort)

                                            Case ACTTableName.Company


                                            Case ACTTableName.Group

                                            Case ACTTableName.Note
                                                CurrentCompanyList = Gallanex.Common.Classes.Notes.GetNoteByGuid(HostFramework, CType(CurrentNotes.Item("NOTEID"), System.Guid)).CompanyList

                                            Case ACTTableName.History
                                                CurrentCompanyList = Gallanex.Common.Classes.Histories.GetHistoryByGuid(HostFramework, CType(CurrentHistories.Item("HISTORYID"), System.Guid)).CompanyList

                                            Case ACTTableName.Activity
                                                ' Activity hosts take the companies of
                                                ' CurrentActivity without the name sort, so
                                                ' CurrentActivity must be set here.
                                                CurrentCompanyList = CurrentActivity.GetCompanies

                                            Case Else
                                                CurrentCompanyList = CurrentSubEntityItem.GetCompanies(xSort)
                                        End Select
                                    End If

                                    If Not CurrentCompanyList Is Nothing Then
                                        ' The ID column shows the first company's ID as text and
                                        ' is left unchanged when the list is empty. Both the ID
                                        ' and field branches need a list, and without one the cell
                                        ' is left unchanged.
                                        If xx.Column.DataMember.ToUpper = "COMPANY COMPANYID" Then
                                            If CurrentCompanyList.Count > 0 Then
                                                xx.Value = CurrentCompanyList(0).ID.ToString
                                            End If
                                        Else
                                            Select Case vCompanyFieldDescriptor.ACTFieldType
                                                Case FieldDataType.Bitmap
                                                    ' Bitmap and Memo read only the first company, so an
                                                    ' empty list makes this index fail and the section's
                                                    ' Catch logs it.
                                                    If Not vCompanyFieldDescriptor.GetValue(CurrentCompanyList(0)) Is Nothing Then
                                                        Dim vbmpThumb As Bitmap = vCompanyFieldDescriptor.GetValue(CurrentCompanyList(0))
                                                        vbmpThumb = Gallanex.Common.Utilities.Images.CreateThumbNail(vbmpThumb, xx.Column.BoundImageSize.Height)
                                                        xx.Image = vbmpThumb
                                                        xx.Column.ButtonStyle = ButtonStyle.Ellipsis
                                                        xx.Column.ButtonDisplayMode = CellButtonDisplayMode.CurrentCell
                                                    End If

                                                Case FieldDataType.Memo
                                                    If Not vCompanyFieldDescriptor.GetValue(CurrentCompanyList(0)) Is Nothing Then
                                                        xx.Value = Gallanex.Common.Classes.RTF.ConvertRTFtoTXT(vCompanyFieldDescriptor.GetValue(CurrentCompanyList(0)), RTFTextBox)
                                                    End If

                                                Case Else
                                                    Try
                                                        ' One company stores its raw value and several store
                                                        ' comma-joined text. An empty list skips the loop
                                                        ' and stores empty text. Errors are swallowed by the
                                                        ' empty Catch.
                                                        If CurrentCompanyList.Count = 1 Then
                                                            xx.Value = vCompanyFieldDescriptor.GetValue(CurrentCompanyList(0))
                                                        Else
                                                            ' Each company's value is read once into xValue and
                                                            ' used for both the joined text and the first-value
                                                            ' check.
                                                            For Each vCompany As Company In CurrentCompanyList
                                                                xValue = vCompanyFieldDescriptor.GetValue(vCompany)
                                                                If Not xValue = Nothing Then
                                                                    xData = IIf(xData = String.Empty, "", xData & ", ") + xValue.ToString()
                                                                    ' The first present value is copied only while the
                                                                    ' cell holds DBNull, and the joined text set after
                                                                    ' the loop replaces it.
                                                                    If xx.Value Is System.DBNull.Value Then
                                                                        xx.Value = xValue
                                                                    End If
                                                                Else
                                                                    xData = IIf(xData = String.Empty, "", xData & ", ") + String.Empty
                                                                End If
                                                            Next
                                                            ' The joined text replaces any value set in the
                                                            ' loop, so three companies with values X, Y and Z
                                                            ' give "X, Y, Z".
                                                            xx.Value = xData
                                                        End If
                                                    Catch ex As Exception
                                                    End Try
                                            End Select
                                        End If
                                    End If
                                End If

                            Catch ex As Exception
                                ' Company failures are logged under their own tag and end only
                                ' this cell. The other sections log with their own tags in the
                                ' same way.
                                Gallanex.Common.Utilities.LogError.Write(ex, "FormatRow:Visible:COMPANY")
                            End Try

                        ElseIf xx.Column.DataMember.ToUpper.StartsWith("GROUP ") Then
                            Try

                                ' Group columns follow the company pattern: the descriptor is
                                ' resolved by the full DataMember and cached in the Tag, and GROUP
                                ' GROUPID is handled without one.
                                If TypeOf (xx.Column.Tag) Is GroupFieldDescriptor Then
                                    vGroupFieldDescriptor = CType(xx.Column.Tag, GroupFieldDescriptor)
                                Else
                                    vGroupFieldDescriptor = Gallanex.Common.Classes.Groups.GetGroupFieldDescriptorByANY(xx.Column.DataMember, HostFramework)
                                    xx.Column.Tag = vGroupFieldDescriptor
                                End If

                                If Not vGroupFieldDescriptor Is Nothing Or xx.Column.DataMember.ToUpper = "GROUP GROUPID" Then

                                    ' Groups are sorted ascending by TBL_GROUP.NAME, and the list,
                                    ' once loaded, serves every later GROUP cell in the row.
                                    If CurrentGroupList Is Nothing Then
                                        ReDim xSort(0)
                                        xSort(0) = New Act.Shared.Collections.SortCriteria(Gallanex.Common.Classes.Groups.GetGroupFieldDescriptorByDataMember(HostFramework, "TBL_GROUP.NAME"), System.ComponentModel.ListSortDirection.Ascending)

                                        Select Case HostTableName
                                            Case ACTTableName.Opportunity
                                                CurrentGroupList = CurrentOpportunityList(0).GetGroups(xSort)

                                            Case ACTTableName.Contact
                                                ' A contact host uses the first contact's dynamic
                                                ' group membership, which again needs a non-empty
                                                ' CurrentContactList. Company and group hosts load
                                                ' nothing and use only a list the caller supplied.
                                                ' Activity hosts take the unsorted groups of
                                                ' CurrentActivity.
                                                CurrentGroupList = HostFramework.Groups.GetContactDynamicGroupMembership(CurrentContactList(0), xSort)

                                            Case ACTTableName.Company


                                            Case ACTTableName.Group


                                            Case ACTTableName.Note
                                                CurrentGroupList = Gallanex.Common.Classes.Notes.GetNoteByGuid(HostFramework, CType(CurrentNotes.Item("NOTEID"), System.Guid)).GroupList

                                            Case ACTTableName.History
                                                CurrentGroupList = Gallanex.Common.Classes.Histories.GetHistoryByGuid(HostFramework, CType(CurrentHistories.Item("HISTORYID"), System.Guid)).GroupList

                                            Case ACTTableName.Activity
                                                CurrentGroupList = CurrentActivity.GetGroups

                                            Case Else
                                                CurrentGroupList = CurrentSubEntityItem.GetGroups(xSort)
                                        End Select
                                    End If


                                    If Not CurrentGroupList Is Nothing Then
                                        ' The ID column gets the first group's ID as text, and
                                        ' only when the list is non-empty.
                                        If xx.Column.DataMember.ToUpper = "GROUP GROUPID" Then
                                            If CurrentGroupList.Count > 0 Then
                                                xx.Value = CurrentGroupList(0).ID.ToString
                                            End If
                                        Else

                                            ' Bitmap, Memo and single-group values come from the
                                            ' first group. Several groups give comma-joined text
                                            ' with one slot per group, an empty value included.
                                            Select Case vGroupFieldDescriptor.ACTFieldType
                                                Case FieldDataType.Bitmap
                                                    If Not vGroupFieldDescriptor.GetValue(CurrentGroupList(0)) Is Nothing Then
                                                        Dim vbmpThumb As Bitmap = vGroupFieldDescriptor.GetValue(CurrentGroupList(0))
                                                        vbmpThumb = Gallanex.Common.Utilities.Images.CreateThumbNail(vbmpThumb, xx.Column.BoundImageSize.Height)
                                                        xx.Image = vbmpThumb
                                                        xx.Column.ButtonStyle = ButtonStyle.Ellipsis
                                                        xx.Column.ButtonDisplayMode = CellButtonDisplayMode.CurrentCell
                                                    End If

                                                Case FieldDataType.Memo
                                                    If Not vGroupFieldDescriptor.GetValue(CurrentGroupList(0)) Is Nothing Then
                                                        xx.Value = Gallanex.Common.Classes.RTF.ConvertRTFtoTXT(vGroupFieldDescriptor.GetValue(CurrentGroupList(0)), RTFTextBox)
                                                    End If

                                                Case Else
                                                    Try
                                                        If CurrentGroupList.Count = 1 Then
                                                            xx.Value = vGroupFieldDescriptor.GetValue(CurrentGroupList(0))
                                                        Else
                                                            For Each vGroup As Group In CurrentGroupList
                                                                If Not vGroupFieldDescriptor.GetValue(vGroup) = Nothing Then
                                                                    xData = IIf(xData = String.Empty, "", xData & ", ") + vGroupFieldDescriptor.GetValue(vGroup).ToString()
                                                                    If xx.Value Is System.DBNull.Value Then
                                                                        xx.Value = vGroupFieldDescriptor.GetValue(vGroup)
                                                                    End If
                                                                Else
                                                                    xData = IIf(xData = String.Empty, "", xData & ", ") + String.Empty
                                                                End If
                                                            Next
                                                            xx.Value = xData
                                                        End If
                                                    Catch ex As Exception
                                                    End Try
                                            End Select
                                        End If
                                    End If
                                End If

                            Catch ex As Exception
                                Gallanex.Common.Utilities.LogError.Write(ex, "FormatRow:Visible:GROUP")
                            End Try

                        ElseIf xx.Column.DataMember.ToUpper.StartsWith("OPPORTUNITY ") Then
                            Try

                                If TypeOf (xx.Column.Tag) Is MutableEntityFieldDescriptor Then
                                    vOppFieldDescriptor = CType(xx.Column.Tag, MutableEntityFieldDescriptor)
                                Else
                                    ' The descriptor is looked up with the prefix removed, so
                                    ' OPPORTUNITY Stage is resolved by the name Stage. Replace is
                                    ' case-sensitive, so only an upper-case OPPORTUNITY prefix is
                                    ' removed, even though the section is entered
                                    ' case-insensitively.
                                    vOppFieldDescriptor = Gallanex.Common.Classes.Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, xx.Column.DataMember.Replace("OPPORTUNITY ", ""))
                                    xx.Column.Tag = vOppFieldDescriptor
                                End If

                                ' As with companies, the ID column needs no descriptor, so the
                                ' field branch below always has one.
                                If Not vOppFieldDescriptor Is Nothing Or xx.Column.DataMember.ToUpper = "OPPORTUNITY OPPORTUNITYID" Then

                                    ' The opportunity list is loaded once per row, and the
                                    ' ACTIVITY section reads its first entry for opportunity
                                    ' hosts.
                                    If CurrentOpportunityList Is Nothing Then
                                        ReDim xSort(0)
                                        ' Opportunities are sorted ascending by the field whose
                                        ' display name is OPPORTUNITY NAME.
                                        xSort(0) = New Act.Shared.Collections.SortCriteria(Gallanex.Common.Classes.Opportunities.GetOpportunityFieldDescriptorByDisplayNameMutable(HostFramework, "OPPORTUNITY NAME"), System.ComponentModel.ListSortDirection.Ascending)
                                        Select Case HostTableName
                                            ' An opportunity host loads nothing and uses the
                                            ' caller's list. Note and history hosts read the first
                                            ' entry of the class-level CurrentNoteListArray and
                                            ' CurrentHistoryListArray. They do not look up the
                                            ' record named in the DataRow, as the contact and
                                            ' company sections do.
                                            Case ACTTableName.Opportunity

                                            Case ACTTableName.Contact
                                                CurrentOpportunityList = CurrentContactList(0).GetOpportunities(xSort, Nothing)

                                            Case ACTTableName.Company
                                                CurrentOpportunityList = CurrentCompanyList(0).GetOpportunities(xSort)

                                            Case ACTTableName.Group
                                                CurrentOpportunityList = CurrentGroupList(0).GetOpportunities(xSort)

                                            Case ACTTableName.Note
                                                CurrentOpportunityList = CurrentNoteListArray(0).GetOpportunities(xSort)

                                            Case ACTTableName.History
                                                CurrentOpportunityList = CurrentHistoryListArray(0).GetOpportunities(xSort)

                                            Case ACTTableName.Activity
                                                CurrentOpportunityList = CurrentActivity.GetOpportunities

                                            Case Else
                                                CurrentOpportunityList = CurrentSubEntityItem.GetOpportunities(xSort)
                                        End Select
                                    End If


                                    If Not CurrentOpportunityList Is Nothing Then
                                        ' The ID column shows the first opportunity's ID as text,
                                        ' and only when the list is non-empty.
                                        If xx.Column.DataMember.ToUpper = "OPPORTUNITY OPPORTUNITYID" Then
                                            If CurrentOpportunityList.Count > 0 Then
                                                xx.Value = CurrentOpportunityList(0).ID.ToString
                                            End If
                                        Else

                                            ' Bitmap and Memo are rendered as in the other
                                            ' sections and read only the first opportunity.
                                            Select Case vOppFieldDescriptor.ACTFieldType
                                                Case FieldDataType.Bitmap

                                                    If Not vOppFieldDescriptor.GetValue(CurrentOpportunityList(0)) Is Nothing Then
                                                        Dim vbmpThumb As Bitmap = vOppFieldDescriptor.GetValue(CurrentOpportunityList(0))
                                                        vbmpThumb = Gallanex.Common.Utilities.Images.CreateThumbNail(vbmpThumb, xx.Column.BoundImageSize.Height)
                                                        xx.Image = vbmpThumb
                                                        xx.Column.ButtonStyle = ButtonStyle.Ellipsis
                                                        xx.Column.ButtonDisplayMode = CellButtonDisplayMode.CurrentCell
                                                    End If

                                                Case FieldDataType.Memo


                                                    If Not vOppFieldDescriptor.GetValue(CurrentOpportunityList(0)) Is Nothing Then
                                                        xx.Value = Gallanex.Common.Classes.RTF.ConvertRTFtoTXT(vOppFieldDescriptor.GetValue(CurrentOpportunityList(0)), RTFTextBox)
                                                    End If

                                                Case Else
                                                    Try

                                                        ' A PRODUCT column lists the product names of the
                                                        ' first opportunity only, joined with commas:
                                                        ' products P1 and P2 give "P1, P2". Other
                                                        ' opportunities are not consulted, and a Nothing
                                                        ' product list leaves the cell unchanged. The test
                                                        ' is on the descriptor's ColumnName, not on the
                                                        ' DataMember.
                                                        If vOppFieldDescriptor.ColumnName = "PRODUCT" Then
                                                            If Not CurrentOpportunityList(0).GetProducts(Nothing) Is Nothing Then

                                                                ' GetProducts is called twice, once for the Nothing
                                                                ' test and once for the loop.
                                                                For Each vProd As OpportunityProduct In CurrentOpportunityList(0).GetProducts(Nothing)
                                                                    xData = IIf(xData = String.Empty, "", xData & ", ") + vProd.Name
                                                                    If xx.Value Is System.DBNull.Value Then
                                                                        xx.Value = vProd.Name
                                                                    End If
                                                                Next
                                                                xx.Value = xData
                                                            End If

                                                        ElseIf CurrentOpportunityList.Count = 1 Then
                                                            ' For other fields, one opportunity stores its raw
                                                            ' value, and several store comma-joined text with
                                                            ' one slot per opportunity.
                                                            xx.Value = vOppFieldDescriptor.GetValue(CurrentOpportunityList(0))
                                                        Else
                                                            For Each vOpp As Opportunity In CurrentOpportunityList
                                                                If Not vOppFieldDescriptor.GetValue(vOpp) = Nothing Then
                                                                    xData = IIf(xData = String.Empty, "", xData & ", ") + vOppFieldDescriptor.GetValue(vOpp).ToString()
                                                                    If xx.Value Is System.DBNull.Value Then
                                                                        xx.Value = vOppFieldDescriptor.GetValue(vOpp)
                                                                    End If
                                                                Else
                                                                    xData = IIf(xData = String.Empty, "", xData & ", ") + String.Empty
                                                                End If
                                                            Next
                                                            xx.Value = xData
                                                        End If

                                                    Catch ex As Exception
                                                    End Try
                                            End Select

                                        End If
                                    End If
                                End If

                            Catch ex As Exception
                                Gallanex.Common.Utilities.LogError.Write(ex, "FormatRow:Visible:OPPORTUNITY")
                            End Try

                        ElseIf xx.Column.DataMember.ToUpper.StartsWith("NOTE ") Then

                            ' Note columns are switched to unbound mode and filled straight from
                            ' the note DataRow. The DataMember minus the NOTE prefix is used as
                            ' the column name, so NOTE Regarding reads a Regarding column. There
                            ' is no Try here, so a missing column or a Nothing CurrentNotes raises
                            ' to the outer Catch and stops the rest of the row.
                            xx.Column.BoundMode = ColumnBoundMode.UnBound

                            ' The PRIVATE match is on the exact text NOTE PRIVATE, even though the
                            ' branch was entered case-insensitively.
                            If xx.Column.DataMember = "NOTE PRIVATE" Then
                                ' The private flag is False only when the stored text is NO in any
                                ' casing. YES, an empty value or any other text gives True.
                                If CurrentNotes.Item(xx.Column.DataMember.Replace("NOTE ", "")).ToString.ToUpper = "NO" Then
                                    xx.Value = False
                                Else
                                    xx.Value = True
                                End If
                            Else
                                ' Every other note field is stored as a string through ToString,
                                ' so the cell holds text even for dates and numbers.
                                xx.Value = CurrentNotes.Item(xx.Column.DataMember.Replace("NOTE ", "")).ToString
                            End If

                        ElseIf xx.Column.DataMember.ToUpper.StartsWith("HISTORY ") Then

                            ' History columns mirror the note branch: they read from the history
                            ' DataRow, switch the column to unbound mode and map HISTORY PRIVATE
                            ' in the same way.
                            xx.Column.BoundMode = ColumnBoundMode.UnBound
                            If xx.Column.DataMember = "HISTORY PRIVATE" Then
                                If CurrentHistories.Item(xx.Column.DataMember.Replace("HISTORY ", "")).ToString.ToUpper = "NO" Then
                                    xx.Value = False
                                Else
                                    xx.Value = True
                                End If
                            Else
                                xx.Value = CurrentHistories.Item(xx.Column.DataMember.Replace("HISTORY ", "")).ToString
                            End If

                        ElseIf xx.Column.DataMember.ToUpper.StartsWith("ACTIVITY ") Then
                            Try
                                ' When no activity was passed, one is chosen: the host's
                                ' activities are loaded, and the first one not cleared becomes
                                ' CurrentActivity, which every later ACTIVITY cell of this row
                                ' reuses. The search is skipped entirely when the caller passes an
                                ' activity.
                                If CurrentActivity Is Nothing Then
                                    'Get the sort order from CustomSortActivity tag in the main grid parent
                                    Dim vSortField As Act.Framework.Activities.ActivityFieldDescriptor = New Act.Framework.Activities.ActivityFieldDescriptor(Act.Framework.Activities.ActivityField.StartTime)
                                    ' Start time ascending is the default order. When the
                                    ' class-level CurrentActivitySort is set, its first entry
                                    ' supplies both the field and the direction.
                                    Dim vSortDirection As System.ComponentModel.ListSortDirection = System.ComponentModel.ListSortDirection.Ascending
                                    ' Only the first entry of CurrentActivitySort is used, and its
                                    ' Property must be an ActivityFieldDescriptor for the CType to
                                    ' succeed.
                                    If Not CurrentActivitySort Is Nothing Then
                                        vSortField = CType(CurrentActivitySort(0).Property, Act.Framework.Activities.ActivityFieldDescriptor)
                                        vSortDirection = CurrentActivitySort(0).Order
                                    End If

                                    Dim vIncludeContactActivities As Boolean = True
                                    Dim vIncludeUserActivities As Boolean = True
                                    Dim vIncludeGroupActivities As Boolean = True

                                    Dim vExcludeRules As New Gallanex.Common.GridEx.Rules
                                    Dim vIncludeRules As New Gallanex.Common.GridEx.Rules
                                    Select Case HostTableName
                                        Case ACTTableName.Opportunity

                                            Dim vList As New ArrayList
                                            ' The filter array has room for exactly one criterion,
                                            ' the IsCleared-equals-0 test that the ArrayList
                                            ' copies into it. A second criterion added to the list
                                            ' would need a larger array for CopyTo to succeed.
                                            Dim vFilter(0) As Act.Framework.Activities.IActivityFilterCriteria

                                            Dim vIsCleared As New Act.Framework.Activities.ActivityComparisonFilterCriteria(New ActivityFieldDescriptor(ActivityField.IsCleared), ComparisonFilterCriteria.Operation.Equals, 0)
                                            vList.Add(vIsCleared)

                                            vList.CopyTo(vFilter)

                                            Dim vActivitySort As New Act.Framework.Activities.ActivitySortCriteria(vSortField, vSortDirection)

                                            ' Opportunity hosts search between MIN_SMALL_DATE_TIME
                                            ' and MAX_SMALL_DATE_TIME and pass True as the last
                                            ' argument. Contact and company hosts search from one
                                            ' year before today to one year after and pass False.
                                            ' All three request only activities whose IsCleared
                                            ' equals 0.
                                            CurrentActivityList = HostFramework.Activities.GetActivitiesForOpportunities(vActivitySort, vFilter, CurrentOpportunityList(0), _
                                                                                                                         HostFramework.Activities.MIN_SMALL_DATE_TIME, HostFramework.Activities.MAX_SMALL_DATE_TIME, _
                                                                                                                         Act.Framework.Activities.FirstInstanceRestriction.CorrectToMatchFilter, True)


                                        Case ACTTableName.Contact


                                            Dim vList As New ArrayList
                                            Dim vFilter(0) As Act.Framework.Activities.IActivityFilterCriteria

                                            Dim vIsCleared As New Act.Framework.Activities.ActivityComparisonFilterCriteria(New ActivityFieldDescriptor(ActivityField.IsCleared), ComparisonFilterCriteria.Operation.Equals, 0)
                                            vList.Add(vIsCleared)

                                            vList.CopyTo(vFilter)

                                            Dim vActivitySort As New Act.Framework.Activities.ActivitySortCriteria(vSortField, vSortDirection)

                                            ' Contact and company hosts use the first record of
                                            ' the list the caller passed, because no section loads
                                            ' contacts or companies for their own host type, so
                                            ' that list needs an item.
                                            CurrentActivityList = HostFramework.Activities.GetActivitiesForContact(vActivitySort, vFilter, CurrentContactList(0), _
                                                                                                                   Now.Date.AddYears(-1), Now.Date.AddYears(1), _
                                                                                                                   Act.Framework.Activities.FirstInstanceRestriction.CorrectToMatchFilter, False)

                                        Case ACTTableName.Company

                                            Dim vList As New ArrayList
                                            Dim vFilter(0) As Act.Framework.Activities.IActivityFilterCriteria

                                            Dim vIsCleared As New Act.Framework.Activities.ActivityComparisonFilterCriteria(New ActivityFieldDescriptor(ActivityField.IsCleared), ComparisonFilterCriteria.Operation.Equals, 0)
                                            vList.Add(vIsCleared)

                                            vList.CopyTo(vFilter)

                                            Dim vActivitySort As New Act.Framework.Activities.ActivitySortCriteria(vSortField, vSortDirection)

                                            CurrentActivityList = HostFramework.Activities.GetActivitiesForCompany(vActivitySort, vFilter, CurrentCompanyList(0), _
                                                                                                                   Now.Date.AddYears(-1), Now.Date.AddYears(1), _
                                                                                                                   Act.Framework.Activities.FirstInstanceRestriction.CorrectToMatchFilter, False)

                                        Case ACTTableName.Group
                                            ' Group hosts load activities for the first group
                                            ' without a sort, a filter or a date window.
                                            CurrentActivityList = HostFramework.Activities.GetActivitiesForGroups(CurrentGroupList(0), Act.Framework.Activities.FirstInstanceRestriction.CorrectToMatchFilter)

                                        Case ACTTableName.Note
                                            CurrentActivityList = CurrentNoteListArray(0).GetOpportunities(Nothing)

                                        Case ACTTableName.History
                                            CurrentActivityList = CurrentHistoryListArray(0).GetOpportunities(Nothing)

                                        Case ACTTableName.Activity
                                            ' Activity hosts take the row's own activities from
                                            ' GetActivityList, which is passed the row itself.
                                            CurrentActivityList = GetActivityList(cRow)

                                        Case Else
                                            CurrentOpportunityList = CurrentSubEntityItem.GetOpportunities(Nothing)

                                    End Select
                                    ' For the opportunity, contact and company loads, the sort
                                    ' is the custom activity sort, start time ascending by
                                    ' default, so the first uncleared entry is the first open
                                    ' activity in the window in that order.
                                    If Not CurrentActivityList Is Nothing Then
                                        For Each vActivity As Activity In CurrentActivityList
                                            If Not vActivity.IsCleared Then
                                                CurrentActivity = vActivity
                                                Exit For
                                            End If
                                        Next
                                    End If
                                End If
                                ' When no activity was passed or found, every ACTIVITY cell of the
                                ' row is left unchanged.
                                If Not CurrentActivity Is Nothing Then

                                    Dim xMember As String = xx.Column.DataMember

                                    ' Columns match on the exact DataMember text, casing included.
                                    ' Several aliases share one property: IsAlarmed and Alarmed;
                                    ' IsCleared, Is Cleared and Cleared; IsPrivate and Private;
                                    ' TypeName and Type; StartTime and Time. Names not listed fall
                                    ' to the descriptor lookup in Case Else.
                                    Select Case xMember
                                        Case "ACTIVITY ActivityId"
                                            ' The activity ID is stored as text, like the IDs in
                                            ' the other sections.
                                            xx.Value = CurrentActivity.ActivityId.ToString

                                        Case "ACTIVITY AssociatedWith"
                                            xx.Value = CurrentActivity.AssociatedWith

                                        Case "ACTIVITY TimeZone"
                                            ' This column always shows the literal text TimeZone,
                                            ' whatever the activity.
                                            xx.Value = "TimeZone"

                                        Case "ACTIVITY AlarmDue"
                                            xx.Value = CurrentActivity.AlarmDue

                                        Case "ACTIVITY CreateDate"
                                            xx.Value = CurrentActivity.CreateDate

                                        Case "ACTIVITY ContactCount"
                                            xx.Value = CurrentActivity.ContactCount

                                        ' ACTIVITY Date always shows OccurTime, timeless
                                        ' activities included, while ACTIVITY OccurTime shows
                                        ' Timeless for them.
                                        Case "ACTIVITY Date"
                                            xx.Value = CurrentActivity.OccurTime

                                        ' An empty Details leaves the cell unchanged. Text
                                        ' beginning with {\rtf is converted to plain text, and
                                        ' anything else is stored as is.
                                        Case "ACTIVITY Details"
                                            If CurrentActivity.Details <> String.Empty Then
                                                If CurrentActivity.Details.StartsWith("{\rtf") Then
                                                    xx.Value = Gallanex.Common.Classes.RTF.ConvertRTFtoTXT(CurrentActivity.Details, RTFTextBox)
                                                Else
                                                    xx.Value = CurrentActivity.Details
                                                End If
                                            End If

                                        Case "ACTIVITY DetailsIcon"
                                            ' The icon column is a True or False flag for
                                            ' non-empty Details.
                                            If CurrentActivity.Details <> String.Empty Then
                                                xx.Value = True
                                            Else
                                                xx.Value = False
                                            End If

                                        Case "ACTIVITY Duration"
                                            ' Duration goes into the cell's Text, not its Value,
                                            ' so only the displayed text is set.
                                            xx.Text = CurrentActivity.Duration

                                        Case "ACTIVITY DurationValue"
                                            ' DurationValue is divided by 10,000,000 and then by
                                            ' 60, so a stored 18,000,000,000 becomes 1,800 and
                                            ' then 30.
                                            xx.Value = (CurrentActivity.DurationValue / 10000000) / 60

                                        Case "ACTIVITY DurationDaysUp"
                                            xx.Value = CurrentActivity.DurationDaysUp

                                        Case "ACTIVITY EditDate"
                                            xx.Value = CurrentActivity.EditDate

                                        Case "ACTIVITY EndTime"
                                            xx.Value = CurrentActivity.EndTime

                                        Case "ACTIVITY HasAttachment"
                                            xx.Value = CurrentActivity.HasAttachment

                                        Case "ACTIVITY InvitationStatus"
                                            xx.Value = CurrentActivity.InvitationStatus.ToString

                                        Case "ACTIVITY IsAlarmed"
                                            xx.Value = CurrentActivity.IsAlarmed

                                        Case "ACTIVITY Alarmed"
                                            xx.Value = CurrentActivity.IsAlarmed

                                        Case "ACTIVITY IsCleared"
                                            xx.Value = CurrentActivity.IsCleared

                                        Case "ACTIVITY Is Cleared"
                                            xx.Value = CurrentActivity.IsCleared

                                        Case "ACTIVITY Cleared"
                                            xx.Value = CurrentActivity.IsCleared

                                        Case "ACTIVITY IsInvitationAcknowledged"
                                            xx.Value = CurrentActivity.IsInvitationAcknowledged

                                        Case "ACTIVITY IsPrivate"
                                            xx.Value = CurrentActivity.IsPrivate

                                        Case "ACTIVITY Private"
                                            xx.Value = CurrentActivity.IsPrivate

                                        Case "ACTIVITY LeadMinutes"
                                            xx.Value = CurrentActivity.LeadMinutes

                                        Case "ACTIVITY Location"
                                            xx.Value = CurrentActivity.Location

                                        Case "ACTIVITY ListDisplayOccurTime"
                                            ' Timeless activities get the word Timeless in Value
                                            ' instead of a time, in this column and the next three
                                            ' occurrence columns.
                                            If CurrentActivity.IsTimeless Then
                                                xx.Value = "Timeless"
                                            Else
                                                xx.Value = CurrentActivity.ListDisplayOccurTime
                                            End If

                                        Case "ACTIVITY ListDisplayOccurEndTime"
                                            If CurrentActivity.IsTimeless Then
                                                xx.Value = "Timeless"
                                            Else
                                                xx.Value = CurrentActivity.ListDisplayOccurEndTime
                                            End If

                                        Case "ACTIVITY OccurTime"
                                            If CurrentActivity.IsTimeless Then
                                                xx.Value = "Timeless"
                                            Else
                                                xx.Value = CurrentActivity.OccurTime
                                            End If

                                        Case "ACTIVITY OccurEndTime"
                                            If CurrentActivity.IsTimeless Then
                                                xx.Value = "Timeless"
                                            Else
                                                xx.Value = CurrentActivity.OccurEndTime
                                            End If

                                        Case "ACTIVITY OriginalTime"
                                            xx.Value = CurrentActivity.OriginalTime

                                        Case "ACTIVITY PriorityName"
                                            xx.Value = CurrentActivity.PriorityName

                                        Case "ACTIVITY PrioritySortId"
                                            xx.Value = CurrentActivity.PrioritySortId

                                        Case "ACTIVITY Regarding"
                                            xx.Value = CurrentActivity.Regarding

                                        Case "ACTIVITY Recurringspec"
                                            ' The recurrence text is filled only when
                                            ' RecurSpec.Period is not 0, and ACTIVITY Recurring
                                            ' turns the same test into False or True.
                                            If CurrentActivity.RecurSpec.Period <> 0 Then
                                                xx.Value = CurrentActivity.RecurSpec.ToString
                                            End If

                                        Case "ACTIVITY Recurring"
                                            If CurrentActivity.RecurSpec.Period = 0 Then
                                                xx.Value = False
                                            Else
                                                xx.Value = True
                                            End If
                                        Case "ACTIVITY Resources"

                                            ' Resource names are joined with a bare comma and no
                                            ' space: no resources give "(None)", and resources R1
                                            ' and R2 give "R1,R2". GetActivityResourcesFromDB is
                                            ' called for this column on every row.
                                            Dim vSearch As String = "(None)"

                                            Dim vResources As ActivityResourceList = CurrentActivity.GetActivityResourcesFromDB
                                            For Each r As ActivityResource In vResources
                                                If vSearch = "(None)" Then
                                                    vSearch = r.Name
                                                Else
                                                    vSearch = vSearch & "," & r.Name
                                                End If

                                            Next
                                            xx.Value = vSearch

                                        Case "ACTIVITY ScheduledBy"
                                            xx.Value = CurrentActivity.ScheduledBy

                                        Case "ACTIVITY ScheduledFor"
                                            xx.Value = CurrentActivity.ScheduledFor

                                        Case "ACTIVITY ScheduledWith"
                                            xx.Value = CurrentActivity.ScheduledWith

                                        Case "ACTIVITY ScheduledWithCompany"
                                            xx.Value = CurrentActivity.ScheduledWithCompany

                                        Case "ACTIVITY ScheduledWithEmail"
                                            xx.Value = CurrentActivity.ScheduledWithEmail

                                        Case "ACTIVITY ScheduledWithPhone"
                                            xx.Value = CurrentActivity.ScheduledWithPhone

                                        Case "ACTIVITY ScheduledWithPhoneExt"
                                            xx.Value = CurrentActivity.ScheduledWithPhoneExt

                                        Case "ACTIVITY StartTimeWeek"
                                            Dim vC As New GregorianCalendar
                                            ' The week number uses the Gregorian calendar with the
                                            ' FirstDay rule and Monday as the first day of the
                                            ' week. Week 1 is the week that holds the first day of
                                            ' the year, and each Monday after it starts the next
                                            ' number.
                                            xx.Value = vC.GetWeekOfYear(CurrentActivity.OccurTime, CalendarWeekRule.FirstDay, DayOfWeek.Monday)

                                        Case "ACTIVITY StartTimeMonth"
                                            Dim vC As New GregorianCalendar
                                            ' The cell gets the month number of OccurTime, from 1
                                            ' to 12.
                                            xx.Value = CurrentActivity.OccurTime.Month

                                        Case "ACTIVITY StartTime"
                                            If CurrentActivity.IsTimeless Then
                                                ' For timeless activities, StartTime and Time put
                                                ' Timeless into Text, whereas the occurrence columns
                                                ' put it into Value.
                                                xx.Text = "Timeless"
                                            Else
                                                xx.Value = CurrentActivity.StartTime
                                            End If

                                        Case "ACTIVITY Time"
                                            If CurrentActivity.IsTimeless Then
                                                xx.Text = "Timeless"
                                            Else
                                                xx.Value = CurrentActivity.StartTime
                                            End If

                                        Case "ACTIVITY TimeAndDurationString"
                                            If CurrentActivity.IsTimeless Then
                                                xx.Value = "Timeless"
                                            Else

                                                Dim intFrom As Integer = 0

                                                ' The text reads start - end [duration]. Both times
                                                ' go through GetFormattedTime with the same intFrom
                                                ' variable, which starts at 0 for each cell.
                                                xx.Value = Gallanex.Common.Classes.DateString.GetFormattedTime(CurrentActivity.StartTime.ToShortTimeString, intFrom) & " - " & _
                                                           Gallanex.Common.Classes.DateString.GetFormattedTime(CurrentActivity.EndTime.ToShortTimeString, intFrom) & "" & _
                                                           " [" & CurrentActivity.Duration & "]"
                                            End If

                                        Case "ACTIVITY TimeString"
                                            If CurrentActivity.IsTimeless Then
                                                xx.Value = "Timeless"
                                            Else
                                                Dim intFrom As Integer = 0
                                                xx.Value = Gallanex.Common.Classes.DateString.GetFormattedTime(CurrentActivity.StartTime.ToShortTimeString, intFrom) & " - " & _
                                                           Gallanex.Common.Classes.DateString.GetFormattedTime(CurrentActivity.EndTime.ToShortTimeString, intFrom)
                                            End If

                                        Case "ACTIVITY TypeName"
                                            xx.Value = CurrentActivity.TypeName

                                        Case "ACTIVITY Type"
                                            xx.Value = CurrentActivity.TypeName

                                        Case Else
                                            ' Unlisted ACTIVITY columns resolve a localized
                                            ' descriptor by DataMember, cached in the Tag as in
                                            ' the other sections. A Nothing result leaves the cell
                                            ' unchanged.
                                            If TypeOf (xx.Column.Tag) Is ActivityFieldDescriptor Then
                                                vActivityFieldDescriptor = CType(xx.Column.Tag, ActivityFieldDescriptor)
                                            Else
                                                vActivityFieldDescriptor = Gallanex.Common.Classes.Activities.GetActivityFieldDescriptorLocalized(HostFramework, xx.Column.DataMember)
                                                xx.Column.Tag = vActivityFieldDescriptor
                                            End If

                                            If Not vActivityFieldDescriptor Is Nothing Then

                                                ' A list is loaded here only when neither the caller
                                                ' nor the earlier block supplied one, which happens
                                                ' when the caller passed an activity but no list. It
                                                ' uses no sort or filter, and for opportunity,
                                                ' contact and company hosts a window from one year
                                                ' before today to one year after.
                                                If CurrentActivityList Is Nothing Then

                                                    Select Case HostTableName
                                                        Case ACTTableName.Opportunity
                                                            ' Unlike the uncleared search above, an opportunity
                                                            ' host here uses the one-year window and passes
                                                            ' False as the last argument.
                                                            CurrentActivityList = HostFramework.Activities.GetActivitiesForOpportunities(Nothing, Nothing, CurrentOpportunityList(0), _
                                                                                                                                         Now.Date.AddYears(-1), Now.Date.AddYears(1), _
                                                                                                                                         Act.Framework.Activities.FirstInstanceRestriction.CorrectToMatchFilter, False)

                                                        Case ACTTableName.Contact
                                                            CurrentActivityList = HostFramework.Activities.GetActivitiesForContact(Nothing, Nothing, CurrentContactList(0), _
                                                                  Now.Date.AddYears(-1), Now.Date.AddYears(1), _
                                                                  Act.Framework.Activities.FirstInstanceRestriction.CorrectToMatchFilter, False)

                                                        Case ACTTableName.Company
                                                            CurrentActivityList = HostFramework.Activities.GetActivitiesForCompany(Nothing, Nothing, CurrentCompanyList(0), _
                                                                                                                                   Now.Date.AddYears(-1), Now.Date.AddYears(1), _
                                                                                                                                   Act.Framework.Activities.FirstInstanceRestriction.CorrectToMatchFilter, False)

                                                        Case ACTTableName.Group
                                                            CurrentActivityList = HostFramework.Activities.GetActivitiesForGroups(CurrentGroupList(0), Act.Framework.Activities.FirstInstanceRestriction.CorrectToMatchFilter)

                                                        Case ACTTableName.Note
                                                            CurrentActivityList = CurrentNoteListArray(0).GetOpportunities(Nothing)

                                                        Case ACTTableName.History
                                                            CurrentActivityList = CurrentHistoryListArray(0).GetOpportunities(Nothing)

                                                        Case ACTTableName.Activity
                                                            CurrentActivityList = GetActivityList(cRow)

                                                        Case Else
                                                            CurrentOpportunityList = CurrentSubEntityItem.GetOpportunities(Nothing)

                                                    End Select
                                                End If

                                                ' A Nothing list leaves the cell unchanged. For an
                                                ' empty list, ordinary fields get empty text because
                                                ' the loop adds nothing, while Bitmap and Memo fail
                                                ' on the (0) read and the section's Catch logs it.
                                                If Not CurrentActivityList Is Nothing Then
                                                    ' This generic path reads CurrentActivityList, not
                                                    ' CurrentActivity. Bitmap, Memo and single values
                                                    ' use its first activity, and several activities
                                                    ' give comma-joined text over the whole list,
                                                    ' cleared ones included.
                                                    Select Case vActivityFieldDescriptor.ACTFieldType
                                                        Case FieldDataType.Bitmap
                                                            If Not vActivityFieldDescriptor.GetValue(CurrentActivityList(0)) Is Nothing Then
                                                                Dim vbmpThumb As Bitmap = vActivityFieldDescriptor.GetValue(CurrentActivityList(0))
                                                                vbmpThumb = Gallanex.Common.Utilities.Images.CreateThumbNail(vbmpThumb, xx.Column.BoundImageSize.Height)
                                                                xx.Image = vbmpThumb
                                                                xx.Column.ButtonStyle = ButtonStyle.Ellipsis
                                                                xx.Column.ButtonDisplayMode = CellButtonDisplayMode.CurrentCell
                                                            End If

                                                        Case FieldDataType.Memo

                                                            If Not vActivityFieldDescriptor.GetValue(CurrentActivityList(0)) Is Nothing Then
                                                                xx.Value = Gallanex.Common.Classes.RTF.ConvertRTFtoTXT(vActivityFieldDescriptor.GetValue(CurrentActivityList(0)), RTFTextBox)
                                                            End If

                                                        Case Else
                                                            Try
                                                                If CurrentActivityList.Count = 1 Then
                                                                    xx.Value = vActivityFieldDescriptor.GetValue(CurrentActivityList(0))
                                                                Else
                                                                    ' Several activities give comma-joined text with one
                                                                    ' slot per activity, and the joined text replaces
                                                                    ' any first value copied in during the loop.
                                                                    For Each vAct As Activity In CurrentActivityList
                                                                        If Not vActivityFieldDescriptor.GetValue(vAct) = Nothing Then
                                                                            xData = IIf(xData = String.Empty, "", xData & ", ") + vActivityFieldDescriptor.GetValue(vAct).ToString()
                                                                            If xx.Value Is System.DBNull.Value Then
                                                                                xx.Value = vActivityFieldDescriptor.GetValue(vAct)
                                                                            End If
                                                                        Else
                                                                            xData = IIf(xData = String.Empty, "", xData & ", ") + String.Empty
                                                                        End If
                                                                    Next
                                                                    xx.Value = xData
                                                                End If
                                                            Catch ex As Exception
                                                            End Try
                                                    End Select
                                                End If
                                            End If
                                    End Select
                                End If

                            Catch ex As Exception
                                ' Activity failures, including a host list with no first record,
                                ' are logged here and end only this cell.
                                Gallanex.Common.Utilities.LogError.Write(ex, "FormatRow:Visible:ACTIVITY")
                            End Try


                        ElseIf xx.Column.DataMember.ToUpper.StartsWith(EntityName.ToUpper & " ") Then
                            Try

                                ' Fields of the grid's own custom entity are resolved through
                                ' EntityManager, cached in the Tag and read from
                                ' CurrentSubEntityItem.
                                If TypeOf (xx.Column.Tag) Is CustomEntityFieldDescriptor Then
                                    vCustomFieldDescriptor = CType(xx.Column.Tag, CustomEntityFieldDescriptor)
                                Else
                                    vCustomFieldDescriptor = Gallanex.Common.Classes.CustomSubEntity.GetFieldDescriptorByANYString(xx.Column.DataMember, EntityManager)
                                    xx.Column.Tag = vCustomFieldDescriptor
                                End If

                                ' A field descriptor takes precedence, and the column is tested as
                                ' the entity's ID column only when none is found.
                                If Not vCustomFieldDescriptor Is Nothing Then
                                    'Entity field
                                    Select Case vCustomFieldDescriptor.ACTFieldType
                                        Case FieldDataType.Bitmap
                                            If Not vCustomFieldDescriptor.GetValue(CurrentSubEntityItem) Is Nothing Then
                                                ' Entity images are scaled to the full
                                                ' BoundImageSize, width and height, rather than to a
                                                ' height-based thumbnail. They get an AutoEdit
                                                ' button that is always shown.
                                                xx.Image = New Bitmap(CType(vCustomFieldDescriptor.GetValue(CurrentSubEntityItem), Image), xx.Column.BoundImageSize)
                                                xx.Column.ButtonStyle = ButtonStyle.AutoEdit
                                                xx.Column.ButtonDisplayMode = CellButtonDisplayMode.Always
                                            End If

                                        Case FieldDataType.Memo
                                            ' A missing memo is written as DBNull, so the cell is
                                            ' cleared instead of left unchanged.
                                            xValue = vCustomFieldDescriptor.GetValue(CurrentSubEntityItem)
                                            If Not xValue Is Nothing Then
                                                xx.Value = Gallanex.Common.Classes.RTF.ConvertRTFtoTXT(xValue, RTFTextBox)
                                            Else
                                                xx.Value = DBNull.Value
                                            End If

                                        Case FieldDataType.Boolean
                                            xValue = vCustomFieldDescriptor.GetValue(CurrentSubEntityItem)
                                            ' A Boolean field is treated as a record reference
                                            ' when its value is a 36-character string that IsGUID
                                            ' accepts and the column is a Text column. The GUID is
                                            ' tried as a contact, opportunity, company, group,
                                            ' history and note, in that order. The first match
                                            ' wins, and its name, read through the matching
                                            ' class-level name descriptor, goes into Text.
                                            If Not xValue Is Nothing AndAlso TypeOf xValue Is String AndAlso xValue.length = 36 _
                                            AndAlso Gallanex.Common.Data.SQL.IsGUID(xValue) _
                                            AndAlso xx.Column.ColumnType = Janus.Windows.GridEX.ColumnType.Text Then
                                                ' xfound stops the chain after the first record type
                                                ' that resolves, so the later lookups are skipped.
                                                Dim xfound As Boolean = False
                                                ' Each lookup builds a new Guid from the same
                                                ' string, which IsGUID has already accepted.
                                                Dim xcontact As Act.Framework.Contacts.Contact = Gallanex.Common.Classes.Contacts.GetContactByGuid(HostFramework, New System.Guid(xValue.ToString))
                                                If Not xcontact Is Nothing Then
                                                    xx.Text = vContactNameFieldDescriptor.GetValue(xcontact)
                                                    xx.Value = xValue
                                                    If Not xx.Column.ColumnType = Janus.Windows.GridEX.ColumnType.Text Then xx.Column.ColumnType = Janus.Windows.GridEX.ColumnType.Text
                                                    xfound = True
                                                End If
                                                If Not xfound Then
                                                    Dim xopp As Act.Framework.Opportunities.Opportunity = Gallanex.Common.Classes.Opportunities.GetOpportunityByGuid(HostFramework, New System.Guid(xValue.ToString))
                                                    If Not xopp Is Nothing Then
                                                        xx.Text = vOpportunityNameFieldDescriptor.GetValue(xopp)
                                                        xx.Value = xValue
                                                        If Not xx.Column.ColumnType = Janus.Windows.GridEX.ColumnType.Text Then xx.Column.ColumnType = Janus.Windows.GridEX.ColumnType.Text
                                                        xfound = True
                                                    End If
                                                End If
                                                If Not xfound Then
                                                    Dim xcomp As Act.Framework.Companies.Company = Gallanex.Common.Classes.Companies.GetCompanyByGuid(HostFramework, New System.Guid(xValue.ToString))
                                                    If Not xcomp Is Nothing Then
                                                        xx.Text = vCompanyNameFieldDescriptor.GetValue(xcomp)
                                                        xx.Value = xValue
                                                        If Not xx.Column.ColumnType = Janus.Windows.GridEX.ColumnType.Text Then xx.Column.ColumnType = Janus.Windows.GridEX.ColumnType.Text
                                                        xfound = True
                                                    End If
                                                End If
                                                If Not xfound Then
                                                    Dim xgroup As Act.Framework.Groups.Group = Gallanex.Common.Classes.Groups.GetGroupByGuid(HostFramework, New System.Guid(xValue.ToString))
                                                    If Not xgroup Is Nothing Then
                                                        xx.Text = vGroupNameFieldDescriptor.GetValue(xgroup)
                                                        xx.Value = xValue
                                                        If Not xx.Column.ColumnType = Janus.Windows.GridEX.ColumnType.Text Then xx.Column.ColumnType = Janus.Windows.GridEX.ColumnType.Text
                                                        xfound = True
                                                    End If
                                                End If
                                                If Not xfound Then
                                                    ' History and note matches set only Text and leave
                                                    ' Value as it was, whereas the four earlier matches
                                                    ' also store the GUID in Value.
                                                    Dim xhist As Act.Framework.Histories.History = Gallanex.Common.Classes.Histories.GetHistoryByGuid(HostFramework, New System.Guid(xValue.ToString))
                                                    If Not xhist Is Nothing Then
                                                        xx.Text = vHistoryNameFieldDescriptor.GetValue(xhist)
                                                        If Not xx.Column.ColumnType = Janus.Windows.GridEX.ColumnType.Text Then xx.Column.ColumnType = Janus.Windows.GridEX.ColumnType.Text
                                                        xfound = True
                                                    End If
                                                End If
                                                If Not xfound Then
                                                    Dim xnote As Act.Framework.Notes.Note = Gallanex.Common.Classes.Notes.GetNoteByGuid(HostFramework, New System.Guid(xValue.ToString))
                                                    If Not xnote Is Nothing Then
                                                        xx.Text = vNoteNameFieldDescriptor.GetValue(xnote)
                                                        If Not xx.Column.ColumnType = Janus.Windows.GridEX.ColumnType.Text Then xx.Column.ColumnType = Janus.Windows.GridEX.ColumnType.Text
                                                        xfound = True
                                                    End If
                                                End If
                                            ElseIf Not xValue Is Nothing Then
                                                ' Other values are stored as they are, and Nothing
                                                ' becomes DBNull. A GUID string that matches no
                                                ' record leaves the cell unchanged.
                                                xx.Value = xValue
                                            Else
                                                xx.Value = DBNull.Value
                                            End If


                                        ' All other types store the raw value, or DBNull when it
                                        ' is Nothing.
                                        Case Else
                                            xValue = vCustomFieldDescriptor.GetValue(CurrentSubEntityItem)
                                            If Not xValue Is Nothing Then
                                                xx.Value = xValue
                                            Else
                                                xx.Value = DBNull.Value
                                            End If
                                    End Select
                                Else
                                    ' Without a descriptor, only the entity's own ID column is
                                    ' filled. For an entity named Asset that column is ASSET
                                    ' ASSETID after upper-casing, and it gets the item's ID as
                                    ' text.
                                    If xx.Column.DataMember.ToUpper = EntityName.ToUpper & " " & EntityName.ToUpper & "ID" Then
                                        xx.Value = CurrentSubEntityItem.ID.ToString
                                    End If

                                End If
                            Catch ex As Exception
                                ' Failures in the custom entity branch are logged with this tag
                                ' and end only this cell.
                                Gallanex.Common.Utilities.LogError.Write(ex, "FormatRow:Visible:ENTITY:UnBound")
                            End Try

                        Else
                            ' Any other non-empty DataMember is read as a field of the parent
                            ' record this entity item points to, and only when an EntityManager is
                            ' set.
                            If xx.Column.DataMember <> String.Empty Then
                                ' EntityManager supplies the alias descriptors that read the
                                ' parent ID and name from CurrentSubEntityItem.
                                If Not EntityManager Is Nothing Then


                                    Dim vTempEntityID As String = String.Empty
                                    Dim vTempEntityName As String = String.Empty


                                    ' ParentEntityID and ParentEntityName are read from the item
                                    ' through alias descriptors, and each stays an empty string
                                    ' when its value is Nothing. Each alias descriptor is looked
                                    ' up twice, once to test the value for Nothing and once to
                                    ' read it.
                                    If Not Gallanex.Common.Classes.CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityID", EntityManager).GetValue(CurrentSubEntityItem) Is Nothing Then vTempEntityID = Gallanex.Common.Classes.CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityID", EntityManager).GetValue(CurrentSubEntityItem).ToString
                                    If Not Gallanex.Common.Classes.CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityName", EntityManager).GetValue(CurrentSubEntityItem) Is Nothing Then vTempEntityName = Gallanex.Common.Classes.CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityName", EntityManager).GetValue(CurrentSubEntityItem)

                                    ' Without both the ID and the entity name there is no parent
                                    ' to read, and the cell is left unchanged.
                                    If vTempEntityID = String.Empty Or vTempEntityName = String.Empty Then


                                    Else

                                        ' The parent's manager and record are resolved by the
                                        ' first parent-field cell of the row and reused by the
                                        ' rest. The reset at the top of the method limits this to
                                        ' one row.
                                        If vCustomParentEntityManager Is Nothing Then
                                            vCustomParentEntityManager = Gallanex.Common.Classes.CustomSubEntity.GetEntityManager(HostFramework, vTempEntityName)
                                        End If

                                        If Not vCustomParentEntityManager Is Nothing Then
                                            If vCustomParentSubEntityItem Is Nothing Then
                                                ' ParentEntityID must be text that New Guid accepts.
                                                ' This branch has no Try of its own, so any other
                                                ' text raises to the method's outer Catch.
                                                vCustomParentSubEntityItem = Gallanex.Common.Classes.CustomSubEntity.GetCustomSubEntityByGuid(New System.Guid(vTempEntityID), vCustomParentEntityManager)
                                            End If

                                            ' A parent record that cannot be found leaves the cell
                                            ' unchanged.
                                            If Not vCustomParentSubEntityItem Is Nothing Then


                                                ' Parent field descriptors are looked up on every
                                                ' cell through the parent's manager and are not
                                                ' cached in the Tag.
                                                Dim vFieldDescriptor As CustomEntityFieldDescriptor = Gallanex.Common.Classes.CustomSubEntity.GetFieldDescriptorByANYString(xx.Column.DataMember, vCustomParentEntityManager)
                                                If Not vFieldDescriptor Is Nothing Then
                                                    ' Parent images use the full BoundImageSize with an
                                                    ' ellipsis button on the current cell. Memos are
                                                    ' converted from RTF, and all other types are stored
                                                    ' raw, Nothing included.
                                                    Select Case vFieldDescriptor.ACTFieldType
                                                        Case FieldDataType.Bitmap
                                                            If Not vFieldDescriptor.GetValue(vCustomParentSubEntityItem) Is Nothing Then
                                                                xx.Image = New Bitmap(CType(vFieldDescriptor.GetValue(vCustomParentSubEntityItem), Image), xx.Column.BoundImageSize)
                                                                xx.Column.ButtonStyle = ButtonStyle.Ellipsis
                                                                xx.Column.ButtonDisplayMode = CellButtonDisplayMode.CurrentCell
                                                            End If

                                                        Case FieldDataType.Memo
                                                            If Not vFieldDescriptor.GetValue(vCustomParentSubEntityItem) Is Nothing Then
                                                                xx.Value = Gallanex.Common.Classes.RTF.ConvertRTFtoTXT(vFieldDescriptor.GetValue(vCustomParentSubEntityItem), RTFTextBox)
                                                            End If

                                                        Case Else
                                                            xx.Value = vFieldDescriptor.GetValue(vCustomParentSubEntityItem)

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
                ' EndEdit closes the edit opened before the loop once every visible cell has been
                ' visited.
                cRow.EndEdit()
            End If

        Catch ex As Exception
            ' Errors outside the per-section handlers end the filling of the current row and
            ' are logged here; the row edit is ended here.
            Gallanex.Common.Utilities.LogError.Write(ex, "PopulateGridExRow")
            Try
                ' The record-row test repeats the condition under which BeginEdit ran, so EndEdit
                ' is only tried on the kind of row for which an edit was begun.
                If cRow IsNot Nothing AndAlso cRow.RowType = Janus.Windows.GridEX.RowType.Record Then cRow.EndEdit()
            Catch exEnd As Exception
                ' A failure while ending the edit is logged under its own tag instead of escaping
                ' the Catch.
                Gallanex.Common.Utilities.LogError.Write(exEnd, "PopulateGridExRow:EndEdit")
            End Try
        End Try

    End Sub

#End Region

#End Region

End Class
