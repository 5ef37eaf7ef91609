' Part of the usrViewGeneric user control. It chooses the saved grid layout file name for the
' current view and tab mode, stored in Preferences under the entity name. It also builds the
' column keys used to read grid data rows and turns a Janus GridEX row into an ACT record: a
' custom sub-entity, note, history, contact or contact list. Every row lookup follows one pattern:
' Nothing and non-record rows give Nothing, a Guid DataRow is looked up directly, an Int32 DataRow
' is a 1-based index into an in-memory list, and any other DataRow is read by column, taking the
' record GUID from RecordGUIDColumnKey. EntityName comes from EntityManager once one is set, so
' the layout slots and column keys follow that manager's entity. Exceptions inside each lookup are
' written to LogError and reported as Nothing.
Imports Act.Framework
Imports Gallanex.Common.Forms
Imports Act.Framework.CustomEntities
Imports Gallanex.Common.Classes
Imports Act.Framework.Groups
Imports Janus.Windows.GridEX
Imports Act.Shared.Collections
Imports Gallanex.Common.Utilities

Partial Public Class usrViewGeneric
    Inherits System.Windows.Forms.UserControl

#Region "Properties"

    ''' <summary>
    ''' Maps the current modes to a Preferences slot named by view key. In Both mode the tab selects
    ''' the key ("CompanyView", "ContactView", "GroupsView" or "OpportunitiesView"), and an unlisted
    ''' tab falls back to "GroupsView". ListView mode and any other view mode use "ListView". For
    ''' example, EntityViewMode.Both with EntityTabMode.Contact reads
    ''' Preferences.CurrentGridExLayoutFileName(EntityName, "ContactView").
    ''' </summary>
    Public Property CurrentGridExLayoutFileNameListView() As String
        Get
            Select Case EntityViewMode
                Case Gallanex.Common.Utilities.GallanexEnumorators.EntityViewMode.Both
                    Select Case EntityTabMode
                        Case Gallanex.Common.Utilities.GallanexEnumorators.EntityTabMode.Company
                            Return Preferences.CurrentGridExLayoutFileName(EntityName, "CompanyView")
                        Case Gallanex.Common.Utilities.GallanexEnumorators.EntityTabMode.Contact
                            Return Preferences.CurrentGridExLayoutFileName(EntityName, "ContactView")
                        Case Gallanex.Common.Utilities.GallanexEnumorators.EntityTabMode.Groups
                            Return Preferences.CurrentGridExLayoutFileName(EntityName, "GroupsView")
                        Case Gallanex.Common.Utilities.GallanexEnumorators.EntityTabMode.Opportunities
                            Return Preferences.CurrentGridExLayoutFileName(EntityName, "OpportunitiesView")
                        Case Else
                            Return Preferences.CurrentGridExLayoutFileName(EntityName, "GroupsView")
                    End Select
                Case Gallanex.Common.Utilities.GallanexEnumorators.EntityViewMode.ListView
                    Return Preferences.CurrentGridExLayoutFileName(EntityName, "ListView")
                Case Else
                    Return Preferences.CurrentGridExLayoutFileName(EntityName, "ListView")
            End Select
        End Get
        Set(ByVal Value As String)
            ' Writes to the same slot the getter reads under the same modes, so a value set here
            ' reads back unchanged until EntityViewMode, EntityTabMode or EntityName changes.
            Select Case EntityViewMode
                Case Gallanex.Common.Utilities.GallanexEnumorators.EntityViewMode.Both
                    Select Case EntityTabMode
                        Case Gallanex.Common.Utilities.GallanexEnumorators.EntityTabMode.Company
                            Preferences.CurrentGridExLayoutFileName(EntityName, "CompanyView") = Value
                        Case Gallanex.Common.Utilities.GallanexEnumorators.EntityTabMode.Contact
                            Preferences.CurrentGridExLayoutFileName(EntityName, "ContactView") = Value
                        Case Gallanex.Common.Utilities.GallanexEnumorators.EntityTabMode.Groups
                            Preferences.CurrentGridExLayoutFileName(EntityName, "GroupsView") = Value
                        Case Gallanex.Common.Utilities.GallanexEnumorators.EntityTabMode.Opportunities
                            Preferences.CurrentGridExLayoutFileName(EntityName, "OpportunitiesView") = Value
                        Case Else
                            Preferences.CurrentGridExLayoutFileName(EntityName, "GroupsView") = Value
                    End Select
                Case Gallanex.Common.Utilities.GallanexEnumorators.EntityViewMode.ListView
                    Preferences.CurrentGridExLayoutFileName(EntityName, "ListView") = Value
                Case Else
                    Preferences.CurrentGridExLayoutFileName(EntityName, "ListView") = Value
            End Select
        End Set
    End Property

    ''' <summary>
    ''' Uses exactly the same mode-to-key mapping as CurrentGridExLayoutFileNameListView. Under any
    ''' given modes both properties address one Preferences slot, so writing through either one
    ''' changes what the other returns.
    ''' </summary>
    Public Property CurrentGridExLayoutFileNameBothView() As String
        Get
            Select Case EntityViewMode
                Case Gallanex.Common.Utilities.GallanexEnumorators.EntityViewMode.Both
                    Select Case EntityTabMode
                        Case Gallanex.Common.Utilities.GallanexEnumorators.EntityTabMode.Company
                            Return Preferences.CurrentGridExLayoutFileName(EntityName, "CompanyView")
                        Case Gallanex.Common.Utilities.GallanexEnumorators.EntityTabMode.Contact
                            Return Preferences.CurrentGridExLayoutFileName(EntityName, "ContactView")
                        Case Gallanex.Common.Utilities.GallanexEnumorators.EntityTabMode.Groups
                            Return Preferences.CurrentGridExLayoutFileName(EntityName, "GroupsView")
                        Case Gallanex.Common.Utilities.GallanexEnumorators.EntityTabMode.Opportunities
                            Return Preferences.CurrentGridExLayoutFileName(EntityName, "OpportunitiesView")
                        Case Else
                            Return Preferences.CurrentGridExLayoutFileName(EntityName, "GroupsView")
                    End Select
                Case Gallanex.Common.Utilities.GallanexEnumorators.EntityViewMode.ListView
                    Return Preferences.CurrentGridExLayoutFileName(EntityName, "ListView")
                Case Else
                    Return Preferences.CurrentGridExLayoutFileName(EntityName, "ListView")
            End Select
        End Get
        Set(ByVal Value As String)
            Select Case EntityViewMode
                Case Gallanex.Common.Utilities.GallanexEnumorators.EntityViewMode.Both
                    Select Case EntityTabMode
                        Case Gallanex.Common.Utilities.GallanexEnumorators.EntityTabMode.Company
                            Preferences.CurrentGridExLayoutFileName(EntityName, "CompanyView") = Value
                        Case Gallanex.Common.Utilities.GallanexEnumorators.EntityTabMode.Contact
                            Preferences.CurrentGridExLayoutFileName(EntityName, "ContactView") = Value
                        Case Gallanex.Common.Utilities.GallanexEnumorators.EntityTabMode.Groups
                            Preferences.CurrentGridExLayoutFileName(EntityName, "GroupsView") = Value
                        Case Gallanex.Common.Utilities.GallanexEnumorators.EntityTabMode.Opportunities
                            Preferences.CurrentGridExLayoutFileName(EntityName, "OpportunitiesView") = Value
                        Case Else
                            Preferences.CurrentGridExLayoutFileName(EntityName, "GroupsView") = Value
                    End Select
                Case Gallanex.Common.Utilities.GallanexEnumorators.EntityViewMode.ListView
                    Preferences.CurrentGridExLayoutFileName(EntityName, "ListView") = Value
                Case Else
                    Preferences.CurrentGridExLayoutFileName(EntityName, "ListView") = Value
            End Select
        End Set
    End Property

    ''' <summary>
    ''' Rebuilt on every read and cached in _ColorInListColumnKey, so it tracks the current
    ''' EntityName. For example, EntityName "Task" gives "Task ColorInList".
    ''' </summary>
    Private ReadOnly Property ColorInListColumnKey() As String
        Get
            _ColorInListColumnKey = EntityName & " " & "ColorInList"
            Return _ColorInListColumnKey
        End Get
    End Property

    ''' <summary>
    ''' Resolved once and then cached: the lookup runs only while the field is still String.Empty.
    ''' It prefers the real column name of the field whose alias is "PositionInList" in
    ''' EntityManager and otherwise uses the literal alias. A later change of EntityManager does not
    ''' refresh the cached key.
    ''' </summary>
    Private ReadOnly Property PositionInListColumnKey() As String
        Get
            If _PositionInListColumnKey = String.Empty Then
                Dim cFieldDescriptor As CustomEntityFieldDescriptor = Gallanex.Common.Classes.CustomSubEntity.GetFieldDescriptorByAlias("PositionInList", EntityManager)
                If Not cFieldDescriptor Is Nothing Then
                    _PositionInListColumnKey = Gallanex.Common.Classes.CustomSubEntity.GetColumnNameFromDescriptor(cFieldDescriptor)
                Else
                    _PositionInListColumnKey = "PositionInList"
                End If
            End If
            Return _PositionInListColumnKey
        End Get
    End Property

    ''' <summary>
    ''' Data-row column that holds the record GUID, formed as the entity name, a space, then the
    ''' entity name plus "ID". For example, EntityName "Task" gives "Task TaskID". Every lookup
    ''' below reads this column when DataRow is neither a Guid nor an Int32.
    ''' </summary>
    Private ReadOnly Property RecordGUIDColumnKey() As String
        Get
            Return EntityName & " " & EntityName & "ID"
        End Get
    End Property

    ''' <summary>
    ''' With no EntityManager set, the raw name assigned through EntityName also serves as the
    ''' display name.
    ''' </summary>
    Friend Overloads ReadOnly Property EntityDisplayName() As String
        Get
            If Not EntityManager Is Nothing Then
                Return EntityManager.ManagedEntity.DisplayName
            Else
                Return _EntityName
            End If
        End Get
    End Property

    ''' <summary>
    ''' The getter prefers the managed entity's name. The setter only stores _EntityName, so an
    ''' assigned value takes effect only while EntityManager is Nothing.
    ''' </summary>
    Public Property EntityName() As String
        Get
            If Not EntityManager Is Nothing Then
                Return EntityManager.ManagedEntity.Name
            Else
                Return _EntityName
            End If
        End Get
        Set(ByVal Value As String)
            _EntityName = Value
        End Set
    End Property

    ''' <summary>
    ''' Source of EntityName, EntityDisplayName, the PositionInList column lookup and the sub-entity
    ''' fetches. While it is Nothing, GetCustomSubEntityList returns Nothing.
    ''' </summary>
    Private Property EntityManager() As CustomSubEntityManager(Of CustomSubEntityGallanex)
        Get
            Return _EntityManager
        End Get
        Set(ByVal Value As CustomSubEntityManager(Of CustomSubEntityGallanex))
            _EntityManager = Value
        End Set
    End Property

    Private Property EntityDescriptor() As CustomEntityDescriptor
        Get
            Return _EntityDescriptor
        End Get
        Set(ByVal Value As CustomEntityDescriptor)
            _EntityDescriptor = Value
        End Set
    End Property

#End Region

#Region "GridEX"

    ''' <summary>
    ''' Resolves one grid row to a sub-entity. A Guid DataRow is fetched through EntityManager, an
    ''' Int32 is a 1-based position in EntityList, and any other DataRow is parsed for its GUID
    ''' column. Any exception is logged and the result is Nothing.
    ''' </summary>
    Public ReadOnly Property GetCustomSubEntity(ByVal cRow As GridEXRow) As Gallanex.Common.Classes.CustomSubEntityGallanex
        Get
            If cRow Is Nothing Then Return Nothing
            ' Group headers, totals and other non-record rows carry no entity, so they return
            ' Nothing before any lookup runs.
            If cRow.RowType <> RowType.Record Then Return Nothing
            If cRow.DataRow Is Nothing Then
                LogError.Write(New Exception("GetContact:cRow=Nothing"), "GetContact:cRow=Nothing")
                Return Nothing
            Else
                Try
                    If TypeOf cRow.DataRow Is Guid Then
                        Return Gallanex.Common.Classes.CustomSubEntity.GetCustomSubEntityByGuid(cRow.DataRow, EntityManager)
                    ElseIf TypeOf cRow.DataRow Is Int32 Then
                        ' The grid numbers rows from 1 and EntityList is zero-based: a DataRow of
                        ' 3 returns EntityList(2).
                        Return EntityList(CInt(cRow.DataRow - 1))
                    Else
                        ' The column value is converted through its string form. A missing column
                        ' or a malformed GUID throws here, and the Catch below logs it and returns
                        ' Nothing.
                        Dim cGuid As Guid = New Guid(cRow.DataRow(RecordGUIDColumnKey).ToString)
                        Return Gallanex.Common.Classes.CustomSubEntity.GetCustomSubEntityByGuid(cGuid, EntityManager)
                    End If
                Catch ex As Exception
                    LogError.Write(ex, "GetCustomSubEntityGallanex")
                End Try
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Builds an entity list either from the selected record rows or from every record row in the
    ''' grid. Each side makes two passes: the first counts record rows so the GUID array can be
    ''' sized exactly, and the second fills it. If any row fails to resolve, GetCustomSubEntity
    ''' returns Nothing and reading .ID throws. The Catch then logs it, and the whole result becomes
    ''' Nothing.
    ''' </summary>
    Public ReadOnly Property GetCustomSubEntityList(ByVal OnlySelected As Boolean) As Act.Framework.CustomEntities.CustomEntityList(Of Gallanex.Common.Classes.CustomSubEntityGallanex)
        Get
            Try
                If EntityManager Is Nothing Then Return Nothing
                If OnlySelected = True Then
                    Dim lCount As Integer = 0

                    For Each selection As GridEXSelectedItem In usrGridExGeneric.GridEX.SelectedItems
                        If selection.GetRow.RowType = RowType.Record Then
                            lCount += 1
                        End If
                    Next

                    ' An array declared with upper bound lCount - 1 holds exactly lCount items.
                    ' With three selected record rows the indices run 0 to 2. With none the bound
                    ' is -1, giving an empty array that is still passed on to the list fetch.
                    Dim IDs(lCount - 1) As Guid
                    Dim lCount2 As Integer = 0

                    For Each selection As GridEXSelectedItem In usrGridExGeneric.GridEX.SelectedItems
                        If selection.GetRow.RowType = RowType.Record Then
                            ' Fill order follows SelectedItems order, and non-record selections
                            ' are skipped in both passes so the count and the fill agree.
                            IDs(lCount2) = GetCustomSubEntity(selection.GetRow).ID
                            lCount2 += 1
                        End If
                    Next

                    Return Gallanex.Common.Classes.CustomSubEntity.GetCustomSubEntityListByGuids(HostFramework, EntityName, Nothing, IDs)
                Else
                    Dim lCount As Integer = 0
                    Dim cGridRow As GridEXRow
                    ' Walks every row index the grid reports through RowCount and GetRow(i),
                    ' counting only record rows. The second loop must apply the same filter or the
                    ' array index would overrun.
                    For i As Integer = 0 To usrGridExGeneric.GridEX.RowCount - 1
                        cGridRow = usrGridExGeneric.GridEX.GetRow(i)
                        If cGridRow.RowType = RowType.Record Then lCount += 1
                    Next

                    Dim IDs(lCount - 1) As Guid
                    Dim lCount2 As Integer = 0

                    For i As Integer = 0 To usrGridExGeneric.GridEX.RowCount - 1
                        cGridRow = usrGridExGeneric.GridEX.GetRow(i)
                        If cGridRow.RowType = RowType.Record Then
                            IDs(lCount2) = GetCustomSubEntity(cGridRow).ID
                            lCount2 += 1
                        End If
                    Next

                    Return Gallanex.Common.Classes.CustomSubEntity.GetCustomSubEntityListByGuids(HostFramework, EntityName, Nothing, IDs)
                End If
            Catch ex As Exception
                LogError.Write(ex, "GetCustomSubEntityList:GridEx")
            End Try
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Same routing as GetNote but returns the note as a DataRow. An Int32 DataRow indexes
    ''' CurrentNoteListArray, whose entries are cast to Guid.
    ''' </summary>
    Public ReadOnly Property GetNoteasDataRow(ByVal cRow As GridEXRow) As DataRow
        Get
            If cRow Is Nothing Then Return Nothing
            If cRow.RowType <> RowType.Record Then Return Nothing
            If cRow.DataRow Is Nothing Then
                LogError.Write(New Exception("GetNote:cRow=Nothing"), "GetNote:cRow=Nothing")
                Return Nothing
            Else
                Try
                    If TypeOf cRow.DataRow Is Guid Then
                        Return Gallanex.Common.Classes.Notes.GetNoteByGuidDataRow(HostFramework, cRow.DataRow)
                    ElseIf TypeOf cRow.DataRow Is Int32 Then
                        Return Gallanex.Common.Classes.Notes.GetNoteByGuidDataRow(HostFramework, DirectCast(Me.CurrentNoteListArray(CInt(cRow.DataRow - 1)), Guid))
                    Else
                        ' The column-based path runs only while HostFramework is logged on.
                        ' Otherwise it returns Nothing without logging anything.
                        If HostFramework.IsLoggedOn Then
                            Return Gallanex.Common.Classes.Notes.GetNoteByGuidDataRow(HostFramework, New Guid(cRow.DataRow(RecordGUIDColumnKey).ToString))
                        Else
                            Return Nothing
                        End If
                    End If

                Catch ex As Exception
                    LogError.Write(ex, "GetNote")
                End Try
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Note lookup. A Guid is fetched directly, an Int32 n uses CurrentNoteListArray(n - 1), and
    ''' other rows read the GUID column, which is still keyed by EntityName through
    ''' RecordGUIDColumnKey.
    ''' </summary>
    Public ReadOnly Property GetNote(ByVal cRow As GridEXRow) As Act.Framework.Notes.Note
        Get
            If cRow Is Nothing Then Return Nothing
            If cRow.RowType <> RowType.Record Then Return Nothing
            If cRow.DataRow Is Nothing Then
                LogError.Write(New Exception("GetNote:cRow=Nothing"), "GetNote:cRow=Nothing")
                Return Nothing
            Else
                Try
                    If TypeOf cRow.DataRow Is Guid Then
                        Return Gallanex.Common.Classes.Notes.GetNoteByGuid(HostFramework, cRow.DataRow)
                    ElseIf TypeOf cRow.DataRow Is Int32 Then
                        ' DirectCast needs the array element to already be a Guid. Any other type
                        ' throws, and the Catch logs it and returns Nothing.
                        Return Gallanex.Common.Classes.Notes.GetNoteByGuid(HostFramework, DirectCast(Me.CurrentNoteListArray(CInt(cRow.DataRow - 1)), Guid))
                    Else
                        If HostFramework.IsLoggedOn Then
                            Return Gallanex.Common.Classes.Notes.GetNoteByGuid(HostFramework, New Guid(cRow.DataRow(RecordGUIDColumnKey).ToString))
                        Else
                            Return Nothing
                        End If
                    End If

                Catch ex As Exception
                    LogError.Write(ex, "GetNote")
                End Try
                Return Nothing
            End If
        End Get
    End Property


    ''' <summary>
    ''' History counterpart of GetNoteasDataRow. It returns a DataRow, and Int32 rows index
    ''' CurrentHistoryListArray from 1.
    ''' </summary>
    Public ReadOnly Property GetHistoryAsDataRow(ByVal cRow As GridEXRow) As DataRow
        Get
            If cRow Is Nothing Then Return Nothing
            If cRow.RowType <> RowType.Record Then Return Nothing
            If cRow.DataRow Is Nothing Then
                LogError.Write(New Exception("GetHistory:cRow=Nothing"), "GetHistory:cRow=Nothing")
                Return Nothing
            Else
                Try
                    If TypeOf cRow.DataRow Is Guid Then
                        Return Gallanex.Common.Classes.Histories.GetHistoryByGuidDataRow(HostFramework, cRow.DataRow)
                    ElseIf TypeOf cRow.DataRow Is Int32 Then
                        Return Gallanex.Common.Classes.Histories.GetHistoryByGuidDataRow(HostFramework, DirectCast(Me.CurrentHistoryListArray(CInt(cRow.DataRow - 1)), Guid))
                    Else
                        If HostFramework.IsLoggedOn Then
                            Return Gallanex.Common.Classes.Histories.GetHistoryByGuidDataRow(HostFramework, New Guid(cRow.DataRow(RecordGUIDColumnKey).ToString))
                        Else
                            Return Nothing
                        End If
                    End If

                Catch ex As Exception
                    LogError.Write(ex, "GetNote")
                End Try
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns the History object. The routing matches GetHistoryAsDataRow, and an Int32 n maps to
    ''' CurrentHistoryListArray(n - 1).
    ''' </summary>
    Public ReadOnly Property GetHistory(ByVal cRow As GridEXRow) As Act.Framework.Histories.History
        Get
            If cRow Is Nothing Then Return Nothing
            If cRow.RowType <> RowType.Record Then Return Nothing
            If cRow.DataRow Is Nothing Then
                LogError.Write(New Exception("GetHistory:cRow=Nothing"), "GetHistory:cRow=Nothing")
                Return Nothing
            Else
                Try
                    If TypeOf cRow.DataRow Is Guid Then
                        Return Gallanex.Common.Classes.Histories.GetHistoryByGuid(HostFramework, cRow.DataRow)
                    ElseIf TypeOf cRow.DataRow Is Int32 Then
                        Return Gallanex.Common.Classes.Histories.GetHistoryByGuid(HostFramework, DirectCast(Me.CurrentHistoryListArray(CInt(cRow.DataRow - 1)), Guid))
                    Else
                        If HostFramework.IsLoggedOn Then
                            Return Gallanex.Common.Classes.Histories.GetHistoryByGuid(HostFramework, New Guid(cRow.DataRow(RecordGUIDColumnKey).ToString))
                        Else
                            Return Nothing
                        End If
                    End If

                Catch ex As Exception
                    LogError.Write(ex, "GetHistory")
                End Try
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Contact lookup. A Guid is fetched directly, and an Int32 n returns
    ''' ApplicationState.CurrentContactList(n - 1) with no bounds check, so an out-of-range index
    ''' throws and is logged. Other rows depend on HostTableName and the logon state.
    ''' </summary>
    Public ReadOnly Property GetContact(ByVal cRow As GridEXRow) As Act.Framework.Contacts.Contact
        Get
            If cRow Is Nothing Then Return Nothing
            If cRow.RowType <> RowType.Record Then Return Nothing
            If cRow.DataRow Is Nothing Then
                LogError.Write(New Exception("GetContact:cRow=Nothing"), "GetContact:cRow=Nothing")
                Return Nothing
            Else
                Try
                    If TypeOf cRow.DataRow Is Guid Then
                        Return Gallanex.Common.Classes.Contacts.GetContactByGuid(HostFramework, cRow.DataRow)
                    ElseIf TypeOf cRow.DataRow Is Int32 Then
                        Return HostApplication.ApplicationState.CurrentContactList(CInt(cRow.DataRow - 1))
                    Else
                        If HostFramework.IsLoggedOn Then

                            ' For the Opportunities table, cRow is not used. The grid's current
                            ' row is resolved to an opportunity, and its first contact is
                            ' returned.
                            Select Case HostTableName
                                Case ACTData.ACTTableName.Opportunities
                                    ' GetOpportunity and GetContacts run twice, once for the count
                                    ' and once for the item. An opportunity with no contacts
                                    ' leaves the Select without returning and ends at the Return
                                    ' Nothing below.
                                    If Me.GetOpportunity(usrGridExGeneric.GridEX.GetRow()).GetContacts(Nothing).Count > 0 Then
                                        Return Me.GetOpportunity(usrGridExGeneric.GridEX.GetRow()).GetContacts(Nothing)(0)
                                    End If
                                Case Else
                                    ' For every other table, the row's GUID column is parsed and
                                    ' the contact is fetched by that GUID.
                                    Return Gallanex.Common.Classes.Contacts.GetContactByGuid(HostFramework, New Guid(cRow.DataRow(RecordGUIDColumnKey).ToString))
                            End Select

                        Else
                            Return Nothing
                        End If
                    End If

                Catch ex As Exception
                    LogError.Write(ex, "GetContact")
                End Try
                Return Nothing
            End If

        End Get
    End Property

    ''' <summary>
    ''' Like GetContact, but returns a ContactList: a single contact wrapped as a list, or all of an
    ''' opportunity's contacts.
    ''' </summary>
    Public ReadOnly Property GetContactList(ByVal cRow As GridEXRow) As Act.Framework.Contacts.ContactList
        Get
            If cRow Is Nothing Then Return Nothing
            If cRow.RowType <> RowType.Record Then Return Nothing
            If cRow.DataRow Is Nothing Then
                LogError.Write(New Exception("GetContactList:cRow=Nothing"), "GetContactList:cRow=Nothing")
                Return Nothing
            Else
                Try
                    If TypeOf cRow.DataRow Is Guid Then
                        Return Gallanex.Common.Classes.Contacts.GetContactListByIDs(HostFramework, Nothing, New Guid() {cRow.DataRow})
                    ElseIf TypeOf cRow.DataRow Is Int32 Then
                        ' Guards the 1-based index against the list size. For example, with 4
                        ' contacts a DataRow of 5 gives 4 >= 4, and Nothing is returned instead of
                        ' an index error.
                        If cRow.DataRow - 1 >= HostApplication.ApplicationState.CurrentContactList.Count Then
                            Return Nothing
                        Else
                            Return HostFramework.Contacts.GetContactAsContactList(HostApplication.ApplicationState.CurrentContactList(CInt(cRow.DataRow - 1)))
                        End If
                    Else
                        If HostFramework.IsLoggedOn Then
                            Select Case HostTableName
                                Case ACTData.ACTTableName.Opportunities
                                    ' Returns the whole contact list of the opportunity under the
                                    ' grid's current row, not of cRow.
                                    Return Me.GetOpportunity(usrGridExGeneric.GridEX.GetRow()).GetContacts(Nothing)

                                Case Else
                                    ' Unlike GetContact, the column value is placed in the Guid
                                    ' array directly instead of being parsed from text. A value
                                    ' that cannot convert to Guid throws and is logged.
                                    Return Gallanex.Common.Classes.Contacts.GetContactListByIDs(HostFramework, Nothing, New Guid() {cRow.DataRow(RecordGUIDColumnKey)})
                            End Select
                        Else
                            Return Nothing
                        End If
                    End If
                Catch ex As Exception
                    LogError.Write(ex, "GetContactList")
                End Try
                Return Nothing
            End If

        End Get
    End Property

    ''' <summary>
    ''' Uses only the first selected item. If that item is a group or other non-record row,
    ''' GetContact returns Nothing. The result is typed as Object, so callers must cast it to
    ''' Contact.
    ''' </summary>
    Public ReadOnly Property GetContactSelected() As Object
        Get
            If Me.usrGridExGeneric.GridEX.SelectedItems.Count > 0 Then
                Return GetContact(usrGridExGeneric.GridEX.SelectedItems.Item(0).GetRow())
            Else
                Return Nothing
            End If
        End Get
    End Property

#End Region

End Class
