' Maps a row of the Janus GridEX grid in usrGridExGeneric to the ACT framework object behind it: a
' note, a history or document, a contact, or a contact list. Each property that takes a row first
' turns away a missing row, a non-record row and a row with no DataRow. It then branches on what
' DataRow holds: a Guid used as a record key, an Integer that the history and contact properties
' read as a 1-based list position, or a data row whose GUID column is read only while
' HostFramework is logged on. The selection properties build on GetContact, so any change to its
' row handling reaches them too. GetHistory replaces the shared CurrentHistoryList when its lookup
' misses, so later Integer rows index into whichever list it fetched last.
Imports System.ComponentModel
Imports DevExpress.XtraPivotGrid
Imports DevExpress.Utils.Menu
Imports Gallanex.Common.Views.usrGridActionPanelGeneric
Imports DevExpress.PivotGrid.Criteria
Imports DevExpress.XtraPivotGrid.PivotGridFieldBase
Imports DevExpress.XtraPivotGrid.Data
Imports DevExpress.XtraEditors.Controls
Imports Gallanex.Common.GridEx.usrGridEx
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.Utilities

Imports Act.Framework.Consts
Imports Gallanex.Common.Classes.ACTData


Imports DevExpress.XtraCharts
Imports DevExpress.XtraCharts.Native

Partial Public Class usrViewGeneric
    Inherits System.Windows.Forms.UserControl

#Region "Form Class Variables"

#End Region

    ''' <summary>
    ''' 	Gets the note with the Id specified.
    ''' </summary>
    Public ReadOnly Property GetNoteasDataRow(ByVal cRow As Janus.Windows.GridEX.GridEXRow) As DataRow
        Get
            ' A missing row, or a non-record row such as a group header, returns Nothing quietly
            ' without logging. Only a record row that has no DataRow is treated as worth a log
            ' entry.
            If cRow Is Nothing Then
                Return Nothing
            Else
                If cRow.RowType <> Janus.Windows.GridEX.RowType.Record Then Return Nothing
            End If

            ' The log text here is the same one GetNotes and GetNote use, so an entry under this
            ' tag may come from any of the three note properties.
            If cRow.DataRow Is Nothing Then
                Gallanex.Common.Utilities.LogError.Write(New Exception("GetNote:cRow=Nothing"), "GetNote:cRow=Nothing")
                Return Nothing
            End If
            Try
                ' A bound Guid is passed straight to GetNoteByGuidDataRow as the note's key, with
                ' no check of the logon state.
                If TypeOf (cRow.DataRow) Is System.Guid Then
                    Return Gallanex.Common.Classes.Notes.GetNoteByGuidDataRow(HostFramework, CType(cRow.DataRow, System.Guid))
                ElseIf TypeOf (cRow.DataRow) Is Integer Then
                    ' This is an ACT 6 record
                Else
                    ' Any other DataRow is indexed by RecordGUIDColumnKey, and that column's text
                    ' is parsed with New Guid. Text that is not a GUID throws, and the Catch below
                    ' logs it before the final Return Nothing.
                    If HostFramework.IsLoggedOn = True Then
                        Return Gallanex.Common.Classes.Notes.GetNoteByGuidDataRow(HostFramework, New Guid(cRow.DataRow(RecordGUIDColumnKey).ToString))
                    Else
                        Return Nothing
                    End If
                End If
            Catch ex As Exception
                LogError.Write(ex, "GetNote")
            End Try
            ' This is also the result for an Integer DataRow, whose branch above does no lookup.
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' 	Gets the note with the Id specified.
    ''' </summary>
    Public ReadOnly Property GetNotes(ByVal cRow As Janus.Windows.GridEX.GridEXRow) As Act.Framework.Notes.NoteList
        Get
            ' Uses the same row guards, logging text and DataRow branching as GetNoteasDataRow.
            If cRow Is Nothing Then
                Return Nothing
            Else
                If cRow.RowType <> Janus.Windows.GridEX.RowType.Record Then Return Nothing
            End If

            If cRow.DataRow Is Nothing Then
                Gallanex.Common.Utilities.LogError.Write(New Exception("GetNote:cRow=Nothing"), "GetNote:cRow=Nothing")
                Return Nothing
            End If
            Try
                If TypeOf (cRow.DataRow) Is System.Guid Then
                ElseIf TypeOf (cRow.DataRow) Is Integer Then
                    ' This is an ACT 6 record
                Else
                    If HostFramework.IsLoggedOn = True Then
                    Else
                        Return Nothing
                    End If
                End If
            Catch ex As Exception
                LogError.Write(ex, "GetNote")
            End Try
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Returns the note that is relevant to the specified row.
    ''' </summary>
    Public ReadOnly Property GetNote(ByVal cRow As Janus.Windows.GridEX.GridEXRow) As Act.Framework.Notes.Note
        Get
            ' Uses the same guards and DataRow branching as GetNoteasDataRow, but resolves to a
            ' Note object through GetNoteByGuid instead of a data row.
            If cRow Is Nothing Then
                Return Nothing
            Else
                If cRow.RowType <> Janus.Windows.GridEX.RowType.Record Then Return Nothing
            End If

            If cRow.DataRow Is Nothing Then
                Gallanex.Common.Utilities.LogError.Write(New Exception("GetNote:cRow=Nothing"), "GetNote:cRow=Nothing")
                Return Nothing
            End If
            Try
                If TypeOf (cRow.DataRow) Is System.Guid Then
                    Return Gallanex.Common.Classes.Notes.GetNoteByGuid(HostFramework, CType(cRow.DataRow, System.Guid))
                ElseIf TypeOf (cRow.DataRow) Is Integer Then
                    ' This is an ACT 6 record
                Else
                    If HostFramework.IsLoggedOn = True Then
                        ' The logon check comes first, so when HostFramework is logged off the
                        ' GUID column is never read and the row yields Nothing.
                        Return Gallanex.Common.Classes.Notes.GetNoteByGuid(HostFramework, New Guid(cRow.DataRow(RecordGUIDColumnKey).ToString))
                    Else
                        Return Nothing
                    End If
                End If
            Catch ex As Exception
                LogError.Write(ex, "GetNote")
            End Try
            ' This is also the result for an Integer DataRow, which has no note lookup.
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Returns the document that is relevant to the specified row.
    ''' </summary>
    Public ReadOnly Property GetDocument(ByVal cRow As Janus.Windows.GridEX.GridEXRow) As Act.Framework.Histories.History
        Get


            ' Resolves a row to its history entry by the DOCUMENT DOCUMENTSID column rather than
            ' RecordGUIDColumnKey. Every list it fetches is held in locals, so unlike GetHistory
            ' it leaves CurrentHistoryList as it was.
            If cRow Is Nothing Then
                Return Nothing
            Else
                If cRow.RowType <> Janus.Windows.GridEX.RowType.Record Then Return Nothing
            End If

            If cRow.DataRow Is Nothing Then
                Gallanex.Common.Utilities.LogError.Write(New Exception("GetHistory:cRow=Nothing"), "GetHistory:cRow=Nothing")
                Return Nothing
            End If
            Try
                If TypeOf (cRow.DataRow) Is System.Guid Then
                    'May need to handle calls or meeting types here
                    Return Nothing
                ElseIf TypeOf (cRow.DataRow) Is Integer Then
                    ' This is an ACT 6 record: a 1-based position in CurrentHistoryList, as in GetContact.
                    Return CurrentHistoryList.Item(CInt(cRow.DataRow) - 1)
                Else
                    ' The data-row path tries three sources in turn and stops at the first hit.
                    ' First come the current contact's histories, then the histories of the entity
                    ' the tab shows, and last all histories created within a fixed window around
                    ' today.
                    If HostFramework.IsLoggedOn = True Then

                        Dim cHistoryList As Act.Framework.Histories.HistoryList
                        Dim cHistory As Act.Framework.Histories.History = Nothing
                        ' The first source is the current contact's histories whatever
                        ' EntityTabMode is. On a company or group tab this pass may therefore find
                        ' nothing and fall through.
                        cHistoryList = HostFramework.Histories.GetHistories(Nothing, HostApplication.ApplicationState.CurrentContact)
                        Try
                            For Each cItem As Act.Framework.Histories.History In cHistoryList
                                Dim G1 As Guid = cItem.ID
                                ' The column value is converted to Guid implicitly on every pass
                                ' of the loop. DBNull, or a value that does not convert, throws,
                                ' and the inner Catch logs it and returns Nothing.
                                Dim G2 As Guid = cRow.DataRow("DOCUMENT DOCUMENTSID")
                                If G1 = G2 Then
                                    Return cItem
                                End If
                            Next
                            Dim cRowIndex As Integer
                            ' Get the Global index
                            cRowIndex = cHistoryList.IndexOfKey(New Guid(cRow.DataRow("DOCUMENT DOCUMENTSID").ToString))
                            ' IndexOfKey returns -1 when the key is absent from the list, which
                            ' moves the search on to the second source.
                            If cRowIndex > -1 Then

                                Return cHistoryList.Item(cRowIndex)
                            Else
                                ' Try refreshing the list again this time geting all the records
                                Select Case EntityTabMode
                                    ' Picks the list for the current tab's entity from the host's
                                    ' application state. For GroupMembers, or any mode not listed,
                                    ' cHistoryList keeps the current contact's list, so the scan
                                    ' below repeats the first one.
                                    Case GallanexEnumorators.EntityTabMode.Contacts
                                        cHistoryList = HostFramework.Histories.GetHistories(Nothing, HostApplication.ApplicationState.CurrentContact)
                                    Case GallanexEnumorators.EntityTabMode.Companys
                                        cHistoryList = HostFramework.Histories.GetHistories(Nothing, HostApplication.ApplicationState.CurrentCompany)
                                    Case GallanexEnumorators.EntityTabMode.Groups
                                        cHistoryList = HostFramework.Histories.GetHistories(Nothing, HostApplication.ApplicationState.CurrentGroup)
                                    Case GallanexEnumorators.EntityTabMode.Opportunity
                                        cHistoryList = HostFramework.Histories.GetHistories(Nothing, HostApplication.ApplicationState.CurrentOpportunity)
                                    Case GallanexEnumorators.EntityTabMode.GroupMembers
                                        ' Do nothing
                                End Select
                                For Each cItem As Act.Framework.Histories.History In cHistoryList
                                    Dim G1 As Guid = cItem.ID
                                    Dim G2 As Guid = cRow.DataRow("DOCUMENT DOCUMENTSID")
                                    If G1 = G2 Then
                                        Return cItem
                                    End If
                                Next
                                ' The last source ignores the current entity and asks
                                ' HostFramework for all histories sorted ascending by CREATE_DATE.
                                ' The single criterion is built in an ArrayList and then copied
                                ' into the one-element array that GetHistories takes.
                                Dim cHistorySortCriteria(0) As Act.Framework.Histories.HistorySortCriteria
                                Dim cIHistorySortCriteriaArray As New ArrayList
                                Dim cHistoryFieldDescriptor As Act.Framework.Histories.HistoryFieldDescriptor
                                cHistoryFieldDescriptor = Classes.Histories.GetHistoryFieldDescriptorByANY("CREATE_DATE", HostFramework)
                                Dim c1stHistorySortCriteria As New Act.Framework.Histories.HistorySortCriteria(cHistoryFieldDescriptor, ListSortDirection.Ascending)
                                cIHistorySortCriteriaArray.Add(c1stHistorySortCriteria)
                                cIHistorySortCriteriaArray.CopyTo(cHistorySortCriteria)
                                ' The window is measured from today's date: it opens 30 years
                                ' before and closes 3 years after. A history created 31 years ago,
                                ' or one dated 4 years ahead, falls outside the window and yields
                                ' Nothing.
                                Dim DateFrom As Date = Now.Date.AddYears(-30)
                                Dim DateTo As Date = Now.Date.AddYears(3)

                                Dim cDateFilterCriteria As Act.Framework.DateFilterCriteria = New Act.Framework.DateFilterCriteria(DirectCast(Classes.Histories.GetHistoryFieldDescriptorByANY("CREATE_DATE", HostFramework), System.ComponentModel.PropertyDescriptor), DateFrom.Date, DateTo.Date)
                                cDateFilterCriteria.UseShortDateTime = False
                                Dim cIFilterCriteriaArray(0) As Act.Framework.IFilterCriteria
                                ' The date criterion is wrapped in a FilterClause and passed as
                                ' the only filter.
                                cIFilterCriteriaArray(0) = New Act.Framework.FilterClause(cDateFilterCriteria)
                                cHistoryList = HostFramework.Histories.GetHistories(cHistorySortCriteria, cIFilterCriteriaArray)
                                ' The index is taken from the date-window list itself, by the
                                ' same DOCUMENT DOCUMENTSID column as above.
                                cRowIndex = cHistoryList.IndexOfKey(New Guid(cRow.DataRow("DOCUMENT DOCUMENTSID").ToString))
                                ' On a miss here, cHistory, still Nothing, is returned below.
                                If cRowIndex > -1 Then Return cHistoryList.Item(cRowIndex)
                            End If
                        Catch ex As Exception
                            Gallanex.Common.Utilities.LogError.Write(ex, "GetHistory")
                        End Try
                        ' Any exception inside the lookup is logged and ends here as Nothing.
                        Return cHistory ' Return nothing as this is not in the collection

                    Else
                        Return Nothing
                    End If
                End If
            Catch ex As Exception
                Gallanex.Common.Utilities.LogError.Write(ex, "GetHistory")
            End Try
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Returns the history that is relevant to the specified row.
    ''' </summary>
    Public ReadOnly Property GetHistory(ByVal cRow As Janus.Windows.GridEX.GridEXRow) As Act.Framework.Histories.History
        Get
            ' Works like GetDocument but keys rows by RecordGUIDColumnKey and searches the shared
            ' CurrentHistoryList. On a miss it replaces that list, so the Integer branch and later
            ' calls read whichever list was fetched last.
            If cRow Is Nothing Then
                Return Nothing
            Else
                If cRow.RowType <> Janus.Windows.GridEX.RowType.Record Then Return Nothing
            End If

            If cRow.DataRow Is Nothing Then
                Gallanex.Common.Utilities.LogError.Write(New Exception("GetHistory:cRow=Nothing"), "GetHistory:cRow=Nothing")
                Return Nothing
            End If
            Try
                If TypeOf (cRow.DataRow) Is System.Guid Then
                    'May need to handle calls or meeting types here
                    Return Nothing
                ElseIf TypeOf (cRow.DataRow) Is Integer Then
                    ' This is an ACT 6 record: a 1-based position in CurrentHistoryList, as in GetContact.
                    Return CurrentHistoryList.Item(CInt(cRow.DataRow) - 1)
                Else
                    If HostFramework.IsLoggedOn = True Then

                        Dim cHistory As Act.Framework.Histories.History = Nothing
                        ' A HostApplicationType of None ends the lookup before CurrentHistoryList
                        ' is read or replaced.
                        If Me.HostApplicationType = GallanexEnumorators.HostApplicationType.None Then Return cHistory
                        Try
                            Dim cRowIndex As Integer
                            ' Get the Global index
                            cRowIndex = CurrentHistoryList.IndexOfKey(New Guid(cRow.DataRow(RecordGUIDColumnKey).ToString))
                            If cRowIndex > -1 Then
                                Return CurrentHistoryList.Item(cRowIndex)
                            Else
                                ' Try refreshing the list again this time geting all the records
                                Select Case EntityTabMode
                                    ' Each case reassigns the shared CurrentHistoryList from the
                                    ' tab's current entity. The date-window query below then
                                    ' assigns it once more before the second search, and
                                    ' GroupMembers leaves it unchanged here.
                                    Case GallanexEnumorators.EntityTabMode.Contacts
                                        CurrentHistoryList = HostFramework.Histories.GetHistories(Nothing, HostApplication.ApplicationState.CurrentContact)
                                    Case GallanexEnumorators.EntityTabMode.Companys
                                        CurrentHistoryList = HostFramework.Histories.GetHistories(Nothing, HostApplication.ApplicationState.CurrentCompany)
                                    Case GallanexEnumorators.EntityTabMode.Groups
                                        CurrentHistoryList = HostFramework.Histories.GetHistories(Nothing, HostApplication.ApplicationState.CurrentGroup)
                                    Case GallanexEnumorators.EntityTabMode.Opportunity
                                        CurrentHistoryList = HostFramework.Histories.GetHistories(Nothing, HostApplication.ApplicationState.CurrentOpportunity)
                                    Case GallanexEnumorators.EntityTabMode.GroupMembers
                                        ' Do nothing
                                End Select
                                ' This is the same all-histories query as in GetDocument:
                                ' ascending by CREATE_DATE, with created dates from 30 years
                                ' before today to 3 years after. The result stays in
                                ' CurrentHistoryList even when the key is not found, so from then
                                ' on the shared list is the date-window list rather than the
                                ' entity's.
                                Dim cHistorySortCriteria(0) As Act.Framework.Histories.HistorySortCriteria
                                Dim cIHistorySortCriteriaArray As New ArrayList
                                Dim cHistoryFieldDescriptor As Act.Framework.Histories.HistoryFieldDescriptor
                                cHistoryFieldDescriptor = Classes.Histories.GetHistoryFieldDescriptorByANY("CREATE_DATE", HostFramework)
                                Dim c1stHistorySortCriteria As New Act.Framework.Histories.HistorySortCriteria(cHistoryFieldDescriptor, ListSortDirection.Ascending)
                                cIHistorySortCriteriaArray.Add(c1stHistorySortCriteria)
                                cIHistorySortCriteriaArray.CopyTo(cHistorySortCriteria)
                                Dim DateFrom As Date = Now.Date.AddYears(-30)
                                Dim DateTo As Date = Now.Date.AddYears(3)

                                Dim cDateFilterCriteria As Act.Framework.DateFilterCriteria = New Act.Framework.DateFilterCriteria(DirectCast(Classes.Histories.GetHistoryFieldDescriptorByANY("CREATE_DATE", HostFramework), System.ComponentModel.PropertyDescriptor), DateFrom.Date, DateTo.Date)
                                cDateFilterCriteria.UseShortDateTime = False
                                Dim cIFilterCriteriaArray(0) As Act.Framework.IFilterCriteria
                                cIFilterCriteriaArray(0) = New Act.Framework.FilterClause(cDateFilterCriteria)
                                CurrentHistoryList = HostFramework.Histories.GetHistories(cHistorySortCriteria, cIFilterCriteriaArray)
                                ' The index is taken from the date-window list itself.
                                cRowIndex = CurrentHistoryList.IndexOfKey(New Guid(cRow.DataRow(RecordGUIDColumnKey).ToString))
                                If cRowIndex > -1 Then Return CurrentHistoryList.Item(cRowIndex)
                            End If

                        Catch ex As Exception
                            Dim cError As String = ""
                            Gallanex.Common.Utilities.LogError.Write(ex, "GetHistory")
                        End Try
                        ' Exceptions from the lookup are logged and end here as Nothing.
                        Return cHistory ' Return nothing as this is not in the collection

                    Else
                        Return Nothing
                    End If
                End If
            Catch ex As Exception
                Gallanex.Common.Utilities.LogError.Write(ex, "GetHistory")
            End Try
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Returns the contact that is relevant to the specified row.
    ''' </summary>
    Public ReadOnly Property GetContact(ByVal cRow As Janus.Windows.GridEX.GridEXRow) As Act.Framework.Contacts.Contact
        Get
            ' Resolves a row to a contact. A Guid DataRow is the contact ID itself, and an Integer
            ' is a 1-based position in the host's CurrentContactList.
            If cRow Is Nothing Then
                Return Nothing
            Else
                If cRow.RowType <> Janus.Windows.GridEX.RowType.Record Then Return Nothing
            End If

            If cRow.DataRow Is Nothing Then
                Gallanex.Common.Utilities.LogError.Write(New Exception("GetContact:cRow=Nothing"), "GetContact:cRow=Nothing")
                Return Nothing
            End If
            Try
                If TypeOf (cRow.DataRow) Is System.Guid Then
                    Return Gallanex.Common.Classes.Contacts.GetContactByGuid(HostFramework, CType(cRow.DataRow, System.Guid))
                ElseIf TypeOf (cRow.DataRow) Is Integer Then
                    ' This is an ACT 6 record
                    If CType(cRow.DataRow, Integer) - 1 >= HostApplication.ApplicationState.CurrentContactList.Count Then Return Nothing
                    ' With a 2-contact list, DataRow 2 reads Item(1), the second contact. DataRow
                    ' 3 gives 3 - 1 = 2, which is not below the count, so the check above returns
                    ' Nothing.
                    Return HostApplication.ApplicationState.CurrentContactList.Item(cRow.DataRow - 1)
                Else
                    If HostFramework.IsLoggedOn = True Then
                        ' Get Contacts for the Opportunity
                        Select Case Me.HostTableName
                            ' On an opportunity table the contact comes from the opportunity of
                            ' the grid's current row, fetched by GetOpportunity with GetRow(), not
                            ' from cRow. The first of its contacts is returned, and an opportunity
                            ' with no contacts falls through to the final Return Nothing.
                            Case ACTTableName.Opportunity
                                If Me.GetOpportunity(usrGridExGeneric.GridEX.GetRow).GetContacts(Nothing).Count > 0 Then
                                    Return Me.GetOpportunity(usrGridExGeneric.GridEX.GetRow).GetContacts(Nothing).Item(0)
                                End If
                            Case Else
                                ' A row whose contact GUID is DBNull falls back to the host's
                                ' current contact instead of Nothing.
                                If Not cRow.DataRow(RecordGUIDColumnKey) Is DBNull.Value Then
                                    Return Gallanex.Common.Classes.Contacts.GetContactByGuid(HostFramework, New Guid(cRow.DataRow(RecordGUIDColumnKey).ToString))
                                Else
                                    Return HostApplication.ApplicationState.CurrentContact
                                End If

                        End Select
                    Else
                        Return Nothing
                    End If
                End If
            Catch ex As Exception
                Gallanex.Common.Utilities.LogError.Write(ex, "GetContact")
            End Try
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' 	Gets the contact list that is relevant to the specified row.
    ''' </summary>
    Public ReadOnly Property GetContactList(ByVal cRow As Janus.Windows.GridEX.GridEXRow) As Act.Framework.Contacts.ContactList
        Get
            ' Builds a contact list from the same DataRow cases as GetContact, so callers get a
            ' list even when the row stands for a single contact.
            If cRow Is Nothing Then
                Return Nothing
            Else
                If cRow.RowType <> Janus.Windows.GridEX.RowType.Record Then Return Nothing
            End If

            If cRow.DataRow Is Nothing Then
                Gallanex.Common.Utilities.LogError.Write(New Exception("GetContactList:cRow=Nothing"), "GetContactList:cRow=Nothing")
                Return Nothing
            End If
            Try
                If TypeOf (cRow.DataRow) Is System.Guid Then
                    ' The Guid is wrapped in a one-element array for GetContactListByIDs.
                    Return Gallanex.Common.Classes.Contacts.GetContactListByIDs(HostFramework, Nothing, New Guid() {cRow.DataRow})
                ElseIf TypeOf (cRow.DataRow) Is Integer Then
                    ' This is an ACT 6 record
                    If CType(cRow.DataRow, Integer) - 1 >= HostApplication.ApplicationState.CurrentContactList.Count Then Return Nothing
                    ' An Integer is read as a 1-based position, as in GetContact. The contact
                    ' found is turned into a one-contact list by GetContactAsContactList.
                    Return HostFramework.Contacts.GetContactAsContactList(HostApplication.ApplicationState.CurrentContactList.Item(CType(cRow.DataRow, Integer) - 1))
                Else
                    If HostFramework.IsLoggedOn = True Then
                        Select Case Me.HostTableName
                            Case ACTTableName.Opportunity
                                ' On an opportunity table this returns every contact of the
                                ' opportunity on the grid's current row, not only the first one as
                                ' GetContact does.
                                Return Me.GetOpportunity(usrGridExGeneric.GridEX.GetRow).GetContacts(Nothing)
                            Case Else

                                ' Unlike GetContact, a DBNull GUID here has no fallback to the
                                ' current contact. The value goes into the Guid array as it is,
                                ' and a failed conversion is logged by the Catch.
                                Return Gallanex.Common.Classes.Contacts.GetContactListByIDs(HostFramework, Nothing, New Guid() {cRow.DataRow(RecordGUIDColumnKey)})

                        End Select
                    Else
                        Return Nothing
                    End If
                End If
            Catch ex As Exception
                Gallanex.Common.Utilities.LogError.Write(ex, "GetContactList")
            End Try
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Returns the contact for the first entry of the grid's selection, or Nothing when nothing is
    ''' selected. If that first entry is not a record row, GetContact also returns Nothing.
    ''' </summary>
    Public ReadOnly Property GetContactSelected() As Act.Framework.Contacts.Contact
        Get
            If Me.usrGridExGeneric.GridEX.SelectedItems.Count > 0 Then
                Return GetContact(usrGridExGeneric.GridEX.SelectedItems.Item(0).GetRow)
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    '''Returns a contact list of a selected rows 
    ''' </summary>
    ''' <param name="OnlySelected">Only the Selected Items</param>
    Public ReadOnly Property GetContactListSelected(ByVal OnlySelected As Boolean) As Act.Framework.Contacts.ContactList
        Get
            ' Collects contact IDs into an array and fetches them all in one GetContactListByIDs
            ' call. OnlySelected chooses between the grid's selection and every row the grid
            ' holds.
            Try
                If OnlySelected = True Then
                    ' Counting first sizes the array exactly, because group rows and other
                    ' non-record rows in the selection get no slot.
                    Dim selectedCount As Integer = 0
                    For Each selectedItem As Janus.Windows.GridEX.GridEXSelectedItem In usrGridExGeneric.GridEX.SelectedItems
                        If selectedItem.GetRow.RowType = Janus.Windows.GridEX.RowType.Record Then
                            selectedCount += 1
                        End If
                    Next

                    ' Math.Max keeps at least one slot. With 3 record rows and 1 group row
                    ' selected, selectedCount is 3 and the bounds are 0 to 2. With nothing
                    ' selected, selectedCount is 0 and only slot 0 is made.
                    Dim cGuids(Math.Max(selectedCount - 1, 0)) As Guid
                    ' Handle a single row selection
                    If usrGridExGeneric.GridEX.SelectedItems.Count = 0 Then
                        ' An empty selection falls back to the host's current contact, filling the
                        ' one slot made above.
                        cGuids(0) = HostApplication.ApplicationState.CurrentContact.ID
                    Else
                        Dim index As Integer = 0
                        For Each selectedItem As Janus.Windows.GridEX.GridEXSelectedItem In usrGridExGeneric.GridEX.SelectedItems
                            If selectedItem.GetRow.RowType = Janus.Windows.GridEX.RowType.Record Then
                                ' If GetContact returns Nothing for a row, reading ID throws, and
                                ' the Catch below ends the whole property with Nothing rather than
                                ' a shorter list.
                                cGuids(index) = GetContact(selectedItem.GetRow()).ID
                                index += 1
                            End If
                        Next
                    End If
                    Return Gallanex.Common.Classes.Contacts.GetContactListByIDs(HostFramework, Nothing, cGuids)
                Else
                    ' Every row of the grid counts here, selected or not. GetRow(i) walks
                    ' positions 0 to RowCount - 1, and only record rows are kept.
                    Dim rowcount As Integer = 0
                    For i As Integer = 0 To usrGridExGeneric.GridEX.RowCount - 1
                        Dim LRow As Janus.Windows.GridEX.GridEXRow = usrGridExGeneric.GridEX.GetRow(i)
                        If LRow.RowType = Janus.Windows.GridEX.RowType.Record Then
                            rowcount += 1
                        End If
                    Next

                    ' There is no Math.Max here, so a grid with no record rows gives bounds 0 to
                    ' -1, which makes a zero-length array.
                    Dim cGuids(rowcount - 1) As Guid
                    Dim mlbIndex As Integer = 0
                    For i As Integer = 0 To usrGridExGeneric.GridEX.RowCount - 1
                        Dim LRow As Janus.Windows.GridEX.GridEXRow = usrGridExGeneric.GridEX.GetRow(i)
                        If LRow.RowType = Janus.Windows.GridEX.RowType.Record Then
                            ' mlbIndex advances only on record rows, so the IDs stay packed in
                            ' grid order with no gaps.
                            cGuids(mlbIndex) = GetContact(LRow).ID
                            mlbIndex += 1
                        End If
                    Next
                    Return Gallanex.Common.Classes.Contacts.GetContactListByIDs(HostFramework, Nothing, cGuids)
                End If
            Catch ex As Exception
                ' Both branches end here on any exception, returning Nothing, so callers must
                ' handle a missing list.
                LogError.Write(ex, "GetContactList:GridEx")
                Return Nothing
            End Try
        End Get
    End Property

End Class
