' Turns rows of the hosted Janus GridEX into Act framework companies, groups and opportunities,
' one record at a time or as a whole list. Each single-row property tests what the row's DataRow
' holds. A Guid is looked up directly. An Integer is a one-based position in a list kept in the
' host application's state. Any other object is read through its RecordGUIDColumnKey column, but
' only while the framework is logged on. The selection properties build their lists on top of the
' single-row ones: they count record rows, fill a Guid array with each record's ID, and then load
' the list by those IDs. Every failure is logged and comes back as Nothing rather than being
' thrown to the caller.
Imports System.Windows.Forms
Imports Janus.Windows.GridEX
Imports Act.Framework.MutableEntities.MutableEntity
Imports Act
Imports Gallanex.Common.Utilities

Partial Public Class usrViewGeneric
    Inherits System.Windows.Forms.UserControl

#Region " Layout "

#End Region

#Region " Method "

#Region " Company "

    ''' <summary>
    ''' Returns Nothing, without logging, for a missing row or any row that is not a record, such as
    ''' a group header. A record with no DataRow is logged before Nothing is returned. Any exception
    ''' raised while resolving the row is caught, logged under "GetCompany", and also gives Nothing.
    ''' </summary>
    Public ReadOnly Property GetCompany(ByVal cRow As GridEXRow) As Framework.Companies.Company
        Get
            If cRow Is Nothing OrElse cRow.RowType <> RowType.Record Then
                Return Nothing
            ElseIf cRow.DataRow Is Nothing Then
                LogError.Write(New Exception("GetCompany:cRow=Nothing"), "GetCompany:cRow=Nothing")
                Return Nothing
            Else
                Try
                    ' The TypeOf checks run in order, so a Guid DataRow never reaches the Integer
                    ' or column-lookup branches.
                    If TypeOf cRow.DataRow Is Guid Then
                        Return Classes.Companies.GetCompanyByGuid(Me.HostFramework, CType(cRow.DataRow, Guid))
                    ElseIf TypeOf cRow.DataRow Is Integer Then
                        ' For an integer row in the Contacts or Opportunities tables, the company
                        ' comes from the row's own contact or opportunity rather than the company list.
                        Select Case Me.HostTableName
                            Case Classes.ACTData.ACTTableName.Contacts
                                Return Classes.Companies.GetCompanyByGuid(Me.HostFramework, Me.GetContact(cRow).CompanyID)
                            Case Classes.ACTData.ACTTableName.Opportunities
                                ' Takes the first company linked to the opportunity. If the
                                ' opportunity has no companies, or GetOpportunity returned
                                ' Nothing, the exception is caught below and the result is
                                ' Nothing.
                                Return Me.GetOpportunity(cRow).GetCompanies(Nothing)(0)
                            Case Else
                                ' The integer is one-based, so a DataRow of 3 reads Item(2). A
                                ' value past the end of CurrentCompanyList throws and is caught,
                                ' giving Nothing.
                                Return Me.HostApplication.ApplicationState.CurrentCompanyList.Item(CInt(cRow.DataRow) - 1)
                        End Select
                    ElseIf Me.HostFramework.IsLoggedOn() Then
                        ' The DataRow is indexed late-bound by the key column's name, and the cell
                        ' must convert to a Guid or the cast fails into the Catch.
                        Return Classes.Companies.GetCompanyByGuid(Me.HostFramework, CType(cRow.DataRow(Me.RecordGUIDColumnKey), Guid))
                    Else
                        Return Nothing
                    End If
                Catch ex As Exception
                    LogError.Write(ex, "GetCompany")
                    Return Nothing
                End Try
            End If
        End Get
    End Property

    ''' <summary>
    ''' Follows the same branches as GetCompany but wraps the result as a CompanyList, and it always
    ''' uses the company list for integer rows, whatever HostTableName is.
    ''' </summary>
    Public ReadOnly Property GetCompanyList(ByVal cRow As GridEXRow) As Framework.Companies.CompanyList
        Get
            If cRow Is Nothing OrElse cRow.RowType <> RowType.Record Then
                Return Nothing
            ElseIf cRow.DataRow Is Nothing Then
                LogError.Write(New Exception("GetCompanyList:cRow=Nothing"), "GetCompanyList:cRow=Nothing")
                Return Nothing
            Else
                Try
                    If TypeOf cRow.DataRow Is Guid Then
                        ' A one-element ID array gives a list holding just this company.
                        Return Classes.Companies.GetCompanyListByIDs(Me.HostFramework, _
                         Nothing, _
                         New Guid() _
                         {CType(cRow.DataRow, Guid) _
                         })
                    ElseIf TypeOf cRow.DataRow Is Integer Then
                        ' Integer rows are one-based: a DataRow of 1 resolves to Item(0) of
                        ' CurrentCompanyList, and that company is then wrapped as a list.
                        Return Me.HostFramework.Companies.GetCompanyAsCompanyList(Me.HostApplication.ApplicationState.CurrentCompanyList.Item(CInt(cRow.DataRow) - 1))
                    ElseIf Me.HostFramework.IsLoggedOn() Then
                        Return Classes.Companies.GetCompanyListByIDs(Me.HostFramework, _
                         Nothing, _
                         New Guid() _
                         {CType(cRow.DataRow(Me.RecordGUIDColumnKey), Guid) _
                         })
                    Else
                        Return Nothing
                    End If
                Catch ex As Exception
                    LogError.Write(ex, "GetCompanyList:Row")
                    Return Nothing
                End Try
            End If
        End Get
    End Property

    ''' <summary>
    ''' Only the first selected item is used, and the Count check stops SelectedItems(0) from
    ''' throwing on an empty selection. If that item is not a record row, GetCompany returns
    ''' Nothing.
    ''' </summary>
    Public ReadOnly Property GetCompanySelected() As Framework.Companies.Company
        Get
            If Me.usrGridExGeneric.GridEX.SelectedItems.Count > 0 Then
                Return Me.GetCompany(Me.usrGridExGeneric.GridEX.SelectedItems(0).GetRow)
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' When OnlySelected is True, the list is built from the selected record rows; when it is
    ''' False, from every record row in the grid. Each row goes through GetCompany, so if any row
    ''' resolves to Nothing, reading .ID throws, and the whole result is logged and returned as
    ''' Nothing.
    ''' </summary>
    Public ReadOnly Property GetCompanyListSelected(ByVal OnlySelected As Boolean) As Framework.Companies.CompanyList
        Get
            Try
                If OnlySelected Then
                    Dim tCounter As Integer = 0

                    ' The first pass only counts record rows so that the array can be sized
                    ' exactly. Header and other non-record rows are skipped in both passes.
                    For Each dr As GridEXSelectedItem In Me.usrGridExGeneric.GridEX.SelectedItems
                        If dr.GetRow.RowType = RowType.Record Then
                            tCounter += 1
                        End If
                    Next dr

                    ' In Visual Basic the number in New Guid(n) {} is the upper bound, not the
                    ' length. Three record rows give indexes 0 through 2.
                    Dim tIDList As Guid() = New Guid(tCounter - 1) {}

                    ' The counter is reused as the write position. It must restart at zero or the
                    ' second pass would index past the array.
                    tCounter = 0

                    For Each dr As GridEXSelectedItem In Me.usrGridExGeneric.GridEX.SelectedItems
                        If dr.GetRow.RowType = RowType.Record Then
                            ' IDs are stored in selection order, and the position advances only
                            ' for record rows, so the array has no gaps.
                            tIDList(tCounter) = Me.GetCompany(dr.GetRow).ID
                            tCounter += 1
                        End If
                    Next dr

                    Return Classes.Companies.GetCompanyListByIDs(Me.HostFramework, Nothing, tIDList)
                Else
                    Dim tCounter As Integer = 0
                    Dim cRow As GridEXRow

                    ' GetRow(tIndex) walks every row the grid exposes, from 0 to RowCount - 1.
                    ' Only record rows are counted.
                    For tIndex As Integer = 0 To Me.usrGridExGeneric.GridEX.RowCount - 1
                        cRow = Me.usrGridExGeneric.GridEX.GetRow(tIndex)

                        If cRow.RowType = RowType.Record Then
                            tCounter += 1
                        End If
                    Next tIndex

                    ' With no record rows, tCounter is 0 and this gives an upper bound of -1,
                    ' which in Visual Basic is an empty array rather than an error.
                    Dim tIDList As Guid() = New Guid(tCounter - 1) {}

                    tCounter = 0

                    ' This pass must see the same rows as the counting pass. If it saw more record
                    ' rows, the write would overflow the array into the Catch.
                    For tIndex As Integer = 0 To Me.usrGridExGeneric.GridEX.RowCount - 1
                        cRow = Me.usrGridExGeneric.GridEX.GetRow(tIndex)

                        If cRow.RowType = RowType.Record Then
                            tIDList(tCounter) = Me.GetCompany(cRow).ID
                            tCounter += 1
                        End If
                    Next tIndex

                    ' Ends in the same ID-based load as the selected-only branch, so both modes
                    ' return lists built the same way.
                    Return Classes.Companies.GetCompanyListByIDs(Me.HostFramework, Nothing, tIDList)
                End If
            Catch ex As Exception
                LogError.Write(ex, "GetCompanyList:GridEx")
                Return Nothing
            End Try
        End Get
    End Property

#End Region

#Region " Group "

    ''' <summary>
    ''' Has the same guard and branch order as GetCompany, except that integer rows always index
    ''' CurrentGroupList, with no special case for the host table.
    ''' </summary>
    Public ReadOnly Property GetGroup(ByVal cRow As GridEXRow) As Framework.Groups.Group
        Get
            If cRow Is Nothing OrElse cRow.RowType <> RowType.Record Then
                Return Nothing
            ElseIf cRow.DataRow Is Nothing Then
                LogError.Write(New Exception("GetGroup:cRow=Nothing"), "GetGroup:cRow=Nothing")
                Return Nothing
            Else
                Try
                    If TypeOf cRow.DataRow Is Guid Then
                        Return Classes.Groups.GetGroupByGuid(Me.HostFramework, CType(cRow.DataRow, Guid))
                    ElseIf TypeOf cRow.DataRow Is Integer Then
                        ' A one-based index into the group list in application state, so a DataRow
                        ' of 2 reads Item(1).
                        Return Me.HostApplication.ApplicationState.CurrentGroupList.Item(CInt(cRow.DataRow) - 1)
                    ElseIf Me.HostFramework.IsLoggedOn() Then
                        Return Classes.Groups.GetGroupByGuid(Me.HostFramework, CType(cRow.DataRow(Me.RecordGUIDColumnKey), Guid))
                    Else
                        Return Nothing
                    End If
                Catch ex As Exception
                    LogError.Write(ex, "GetGroup")
                    Return Nothing
                End Try
            End If
        End Get
    End Property

    ''' <summary>
    ''' Builds a one-group GroupList from the row. It uses the same Guid, Integer and key-column
    ''' branches as GetGroup, and logs under "GetGroupList".
    ''' </summary>
    Public ReadOnly Property GetGroupList(ByVal cRow As GridEXRow) As Framework.Groups.GroupList
        Get
            If cRow Is Nothing OrElse cRow.RowType <> RowType.Record Then
                Return Nothing
            ElseIf cRow.DataRow Is Nothing Then
                LogError.Write(New Exception("GetGroupList:cRow=Nothing"), "GetGroupList:cRow=Nothing")
                Return Nothing
            Else
                Try
                    If TypeOf cRow.DataRow Is Guid Then
                        Return Classes.Groups.GetGroupListByIDs(Me.HostFramework, _
                         Nothing, _
                         New Guid() _
                         {CType(cRow.DataRow, Guid) _
                         })
                    ElseIf TypeOf cRow.DataRow Is Integer Then
                        ' The group found by its one-based position is wrapped as a list through
                        ' the framework's group manager.
                        Return Me.HostFramework.Groups.GetGroupAsGroupList(Me.HostApplication.ApplicationState.CurrentGroupList.Item(CInt(cRow.DataRow) - 1))
                    ElseIf Me.HostFramework.IsLoggedOn() Then
                        Return Classes.Groups.GetGroupListByIDs(Me.HostFramework, _
                         Nothing, _
                         New Guid() _
                         {CType(cRow.DataRow(Me.RecordGUIDColumnKey), Guid) _
                         })
                    Else
                        Return Nothing
                    End If
                Catch ex As Exception
                    LogError.Write(ex, "GetGroupList")
                    Return Nothing
                End Try
            End If
        End Get
    End Property

    ''' <summary>
    ''' Resolves only the first selected item. An empty selection returns Nothing before any index
    ''' is read.
    ''' </summary>
    Public ReadOnly Property GetGroupSelected() As Framework.Groups.Group
        Get
            If Me.usrGridExGeneric.GridEX.SelectedItems.Count > 0 Then
                Return Me.GetGroup(Me.usrGridExGeneric.GridEX.SelectedItems(0).GetRow)
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Uses the same two-pass count-then-fill scheme as GetCompanyListSelected. Any selected or
    ''' visible record whose group cannot be resolved makes the whole call return Nothing.
    ''' </summary>
    Public ReadOnly Property GetGroupListSelected(ByVal OnlySelected As Boolean) As Framework.Groups.GroupList
        Get
            Try
                If OnlySelected Then
                    Dim tCounter As Integer = 0

                    For Each dr As GridEXSelectedItem In Me.usrGridExGeneric.GridEX.SelectedItems
                        If dr.GetRow.RowType = RowType.Record Then
                            tCounter += 1
                        End If
                    Next dr

                    ' The upper bound is one less than the record count, so the array holds
                    ' exactly one slot per record row.
                    Dim tIDList As Guid() = New Guid(tCounter - 1) {}

                    tCounter = 0

                    For Each dr As GridEXSelectedItem In Me.usrGridExGeneric.GridEX.SelectedItems
                        If dr.GetRow.RowType = RowType.Record Then
                            tIDList(tCounter) = Me.GetGroup(dr.GetRow).ID
                            tCounter += 1
                        End If
                    Next dr

                    Return Classes.Groups.GetGroupListByIDs(Me.HostFramework, Nothing, tIDList)
                Else
                    Dim tCounter As Integer = 0
                    Dim cRow As GridEXRow

                    For tIndex As Integer = 0 To Me.usrGridExGeneric.GridEX.RowCount - 1
                        cRow = Me.usrGridExGeneric.GridEX.GetRow(tIndex)

                        If cRow.RowType = RowType.Record Then
                            tCounter += 1
                        End If
                    Next tIndex

                    ' Sized from the count over all grid rows. The next loop must find the same
                    ' record rows to fill it without overflow.
                    Dim tIDList As Guid() = New Guid(tCounter - 1) {}

                    tCounter = 0

                    For tIndex As Integer = 0 To Me.usrGridExGeneric.GridEX.RowCount - 1
                        cRow = Me.usrGridExGeneric.GridEX.GetRow(tIndex)

                        If cRow.RowType = RowType.Record Then
                            tIDList(tCounter) = Me.GetGroup(cRow).ID
                            tCounter += 1
                        End If
                    Next tIndex

                    Return Classes.Groups.GetGroupListByIDs(Me.HostFramework, Nothing, tIDList)
                End If
            Catch ex As Exception
                LogError.Write(ex, "GetGroupList:GridEx")
                Return Nothing
            End Try
        End Get
    End Property

#End Region

#Region " Opportunity "

    ''' <summary>
    ''' Resolves one record row to an opportunity by the same branch order as GetCompany. Rows that
    ''' are not records, or that have no DataRow, return Nothing.
    ''' </summary>
    Public ReadOnly Property GetOpportunity(ByVal cRow As GridEXRow) As Framework.Opportunities.Opportunity
        Get
            If cRow Is Nothing OrElse cRow.RowType <> RowType.Record Then
                Return Nothing
            ElseIf cRow.DataRow Is Nothing Then
                LogError.Write(New Exception("GetOpportunity:cRow=Nothing"), "GetOpportunity:cRow=Nothing")
                Return Nothing
            Else
                Try
                    If TypeOf cRow.DataRow Is Guid Then
                        Return Classes.Opportunities.GetOpportunityByGuid(Me.HostFramework, CType(cRow.DataRow, Guid))
                    ElseIf TypeOf cRow.DataRow Is Integer Then
                        ' CurrentOpportunities is read here without loading it first.
                        ' GetOpportunityList fills it when it is Nothing, so a call there first
                        ' makes this branch usable.
                        Return Me.HostApplication.ApplicationState.CurrentOpportunities.Item(CInt(cRow.DataRow) - 1)
                    ElseIf Me.HostFramework.IsLoggedOn() Then
                        ' The column value is passed without a cast, so its conversion to the
                        ' lookup's parameter type happens late-bound at run time. A value that
                        ' cannot convert is caught below.
                        Return Classes.Opportunities.GetOpportunityByGuid( _
                         Me.HostFramework, _
                         cRow.DataRow(Me.RecordGUIDColumnKey))
                    Else
                        Return Nothing
                    End If
                Catch ex As Exception
                    LogError.Write(ex, "GetOpportunity")
                    Return Nothing
                End Try
            End If
        End Get
    End Property

    ''' <summary>
    ''' Wraps a single row's opportunity as an OpportunityList. Unlike the single-item getter, its
    ''' integer branch loads the opportunity list on demand.
    ''' </summary>
    Public ReadOnly Property GetOpportunityList(ByVal cRow As GridEXRow) As Framework.Opportunities.OpportunityList
        Get
            If cRow Is Nothing OrElse cRow.RowType <> RowType.Record Then
                Return Nothing
            ElseIf cRow.DataRow Is Nothing Then
                LogError.Write(New Exception("GetOpportunityList:cRow=Nothing"), "GetOpportunityList:cRow=Nothing")
                Return Nothing
            Else
                Try
                    If TypeOf cRow.DataRow Is Guid Then
                        Return Classes.Opportunities.GetOpportunityListByIDs(Me.HostFramework, _
                         Nothing, _
                         New Guid() _
                         {CType(cRow.DataRow, Guid) _
                         })
                    ElseIf TypeOf cRow.DataRow Is Integer Then
                        ' The list is loaded once and kept in the shared application state, so
                        ' later integer rows, in this property and in GetOpportunity, reuse it
                        ' without another fetch.
                        If Me.HostApplication.ApplicationState.CurrentOpportunities Is Nothing Then
                            Me.HostApplication.ApplicationState.CurrentOpportunities = Me.HostFramework.Opportunities.GetOpportunities(Nothing)
                        End If

                        ' A DataRow of 1 maps to Item(0) of the cached list, and the result is
                        ' then wrapped as a one-element list.
                        Return Me.HostFramework.Opportunities.GetOpportunityAsOpportunityList(Me.HostApplication.ApplicationState.CurrentOpportunities.Item(CInt(cRow.DataRow) - 1))
                    ElseIf Me.HostFramework.IsLoggedOn() Then
                        Return Classes.Opportunities.GetOpportunityListByIDs(Me.HostFramework, _
                         Nothing, _
                         New Guid() _
                         {CType(cRow.DataRow(Me.RecordGUIDColumnKey), Guid) _
                         })
                    Else
                        Return Nothing
                    End If
                Catch ex As Exception
                    LogError.Write(ex, "GetOpportunityList")
                    Return Nothing
                End Try
            End If
        End Get
    End Property

    ''' <summary>
    ''' Looks at only the first selected item and passes it to GetOpportunity. With no selection,
    ''' Nothing is returned without touching the grid rows.
    ''' </summary>
    Public ReadOnly Property GetOpportunitySelected() As Framework.Opportunities.Opportunity
        Get
            If Me.usrGridExGeneric.GridEX.SelectedItems.Count > 0 Then
                Return Me.GetOpportunity(Me.usrGridExGeneric.GridEX.SelectedItems(0).GetRow)
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Builds an OpportunityList from the selected record rows, or from all record rows when
    ''' OnlySelected is False. It uses the same two-pass count-then-fill pattern as the company and
    ''' group list properties.
    ''' </summary>
    Public ReadOnly Property GetOpportunityByProductListSelected(ByVal OnlySelected As Boolean) As Framework.Opportunities.OpportunityList
        Get
            Try
                If OnlySelected Then
                    Dim tCounter As Integer = 0

                    For Each dr As GridEXSelectedItem In Me.usrGridExGeneric.GridEX.SelectedItems
                        If dr.GetRow.RowType = RowType.Record Then
                            tCounter += 1
                        End If
                    Next dr

                    ' Five selected records give an upper bound of 4, which means five slots.
                    Dim tIDList As Guid() = New Guid(tCounter - 1) {}

                    tCounter = 0

                    For Each dr As GridEXSelectedItem In Me.usrGridExGeneric.GridEX.SelectedItems
                        If dr.GetRow.RowType = RowType.Record Then
                            ' A selected row whose opportunity cannot be resolved makes .ID throw,
                            ' so the whole list falls through to the Catch and is returned as
                            ' Nothing.
                            tIDList(tCounter) = Me.GetOpportunity(dr.GetRow).ID
                            tCounter += 1
                        End If
                    Next dr

                    Return Classes.Opportunities.GetOpportunityListByIDs(Me.HostFramework, Nothing, tIDList)
                Else
                    Dim tCounter As Integer = 0
                    Dim cRow As GridEXRow

                    For tIndex As Integer = 0 To Me.usrGridExGeneric.GridEX.RowCount - 1
                        cRow = Me.usrGridExGeneric.GridEX.GetRow(tIndex)

                        If cRow.RowType = RowType.Record Then
                            tCounter += 1
                        End If
                    Next tIndex

                    Dim tIDList As Guid() = New Guid(tCounter - 1) {}

                    tCounter = 0

                    For tIndex As Integer = 0 To Me.usrGridExGeneric.GridEX.RowCount - 1
                        cRow = Me.usrGridExGeneric.GridEX.GetRow(tIndex)

                        If cRow.RowType = RowType.Record Then
                            tIDList(tCounter) = Me.GetOpportunity(cRow).ID
                            tCounter += 1
                        End If
                    Next tIndex

                    ' Loads all collected opportunity IDs in one call. An error here or in either
                    ' pass is logged under "GetOpportunityList:GridEx".
                    Return Classes.Opportunities.GetOpportunityListByIDs(Me.HostFramework, Nothing, tIDList)
                End If
            Catch ex As Exception
                LogError.Write(ex, "GetOpportunityList:GridEx")
                Return Nothing
            End Try
        End Get
    End Property

#End Region

#End Region

End Class
