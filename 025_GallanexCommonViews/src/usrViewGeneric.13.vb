' Turns rows of the control's Janus GridEX into host records (opportunities, activities and custom
' subentities), ID-based lists and filtered DataSets, finds grid rows by record GUID, and exposes
' view settings such as sort criteria, toolbar file paths and cached subentity managers. Each
' single-row lookup starts from a GridEXRow and branches on what the row's DataRow holds: a Guid,
' an Integer index into CurrentActivityList, or a DataRowView whose columns carry the record or
' its GUID. The list builders collect IDs from the grid in display order and reload the records
' through the Classes helpers with HostFramework. Errors are logged through LogError.Write and
' turned into a Nothing or False result rather than thrown.
Imports System.Windows.Forms
Imports Janus.Windows.GridEX
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports Gallanex.Common.Utilities.GridEXUtilities
Imports Act.Shared.Collections
Imports Act.Framework.Opportunities
Imports Act.Framework.Companies
Imports Act.Framework.Groups
Imports Act.Framework.Activities
Imports Act.Framework.Resources
Imports Act.Framework.Addresses
Imports Act.Framework.Contacts
Imports Gallanex.Common.Classes
Imports Act.Framework.CustomEntities
Imports System.Data

Partial Public Class usrViewGeneric
    Inherits UserControl


    ' Custom Subentity

#Region " Fields / Properties "


#Region "Support Properties"

#End Region

#Region "CurrentDataSet"

#End Region

#Region "Current Entity List"

#Region "Get Current List"

    ''' <summary>
    ''' Builds an OpportunityList from the grid; OnlySelected limits it to the selected items,
    ''' otherwise every record row of the grid is used. Group headers, totals and other non-record
    ''' rows are skipped in both cases. Any exception is logged and the property returns Nothing.
    ''' </summary>
    Public ReadOnly Property GetOpportunityListSelected(ByVal OnlySelected As Boolean) As OpportunityList
        Get
            Dim SelectedIDs() As Guid
            Dim SelectedIndex, SelectedCount As Integer
            Dim CountItem, FillItem As GridEXSelectedItem
            Dim oRow As GridEXRow
            Dim RowIDs() As Guid
            Dim RowIndex, RowCount, CountRow, FillRow As Integer

            Try
                ' Two passes are needed: the first counts record rows so the array can be sized
                ' exactly, and the second fills it.
                If OnlySelected Then
                    SelectedCount = 0
                    For Each CountItem In Me.usrGridExGeneric.GridEX.SelectedItems
                        If CountItem.GetRow().RowType = RowType.Record Then SelectedCount += 1
                    Next

                    ' With no selected record rows this is ReDim SelectedIDs(-1), which in VB
                    ' gives an empty array rather than an error.
                    ReDim SelectedIDs(SelectedCount - 1)
                    SelectedIndex = 0
                    For Each FillItem In Me.usrGridExGeneric.GridEX.SelectedItems
                        If FillItem.GetRow().RowType = RowType.Record Then
                            ' SelectedIndex only advances on record rows, so the IDs stay packed
                            ' in selection order, e.g. selecting a group header and two records
                            ' yields a two-element array.
                            SelectedIDs(SelectedIndex) = GetOpportunity(FillItem.GetRow()).ID
                            SelectedIndex += 1
                        End If
                    Next

                    ' The second argument is passed as Nothing and the records are fetched again
                    ' by ID, so the list reflects the stored records and not the grid's cells.
                    Return Classes.Opportunities.GetOpportunityListByIDs(HostFramework, Nothing, SelectedIDs)
                End If

                RowCount = 0
                ' GetRow(index) walks the grid's visible row sequence from 0 to RowCount - 1, so
                ' the resulting IDs follow the on-screen order.
                For CountRow = 0 To Me.usrGridExGeneric.GridEX.RowCount - 1
                    oRow = Me.usrGridExGeneric.GridEX.GetRow(CountRow)
                    If oRow.RowType = RowType.Record Then RowCount += 1
                Next

                ReDim RowIDs(RowCount - 1)
                RowIndex = 0
                For FillRow = 0 To Me.usrGridExGeneric.GridEX.RowCount - 1
                    oRow = Me.usrGridExGeneric.GridEX.GetRow(FillRow)
                    If oRow.RowType = RowType.Record Then
                        RowIDs(RowIndex) = GetOpportunity(oRow).ID
                        RowIndex += 1
                    End If
                Next

                Return Classes.Opportunities.GetOpportunityListByIDs(HostFramework, Nothing, RowIDs)
            Catch ex As Exception
                LogError.Write(ex, "GetOpportunityList:GridEx")
            End Try
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Resolves one grid row to an Activity. Nothing, non-record rows and rows without a DataRow
    ''' return Nothing, and the last of these is also logged.
    ''' </summary>
    Public ReadOnly Property GetActivity(ByVal cRow As GridEXRow) As Activity
        Get
            If cRow Is Nothing Then
                Return Nothing
            ElseIf cRow.RowType <> RowType.Record Then
                Return Nothing
            ElseIf cRow.DataRow Is Nothing Then
                LogError.Write(New Exception("GetActivity:cRow=Nothing"), "GetActivity:cRow=Nothing")
                Return Nothing
            Else
                Try
                    ' A Guid bound directly to the row is looked up through the helper; the
                    ' restriction value 1 and the True flag are passed unchanged.
                    If TypeOf cRow.DataRow Is Guid Then
                        Return Classes.Activities.GetActivityByGuid(HostFramework, CType(cRow.DataRow, Guid), CType(1, FirstInstanceRestriction), True)
                    End If

                    ' An Integer DataRow is a 1-based position in CurrentActivityList, so DataRow
                    ' 3 returns list item 2.
                    If TypeOf cRow.DataRow Is Integer Then
                        Return CurrentActivityList.Item(cRow.DataRow - 1)
                    End If

                    ' The DataRowView branch only runs while the host framework is logged on;
                    ' otherwise the property returns Nothing.
                    If HostFramework.IsLoggedOn Then
                        ' A table that stores the Activity object in an "ACTActivity" column
                        ' returns it directly, with no framework lookup; otherwise the GUID in
                        ' RecordGUIDColumnKey is used.
                        If CType(cRow.DataRow, DataRowView).Row.Table.Columns.Contains("ACTActivity") Then
                            Return cRow.DataRow("ACTActivity")
                        End If
                        Return Classes.Activities.GetActivityByGuid(HostFramework, CType(cRow.DataRow(RecordGUIDColumnKey), Guid), CType(1, FirstInstanceRestriction), True)
                    End If

                    Return Nothing
                Catch ex As Exception
                    LogError.Write(ex, "GetActivity")
                End Try
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Resolves the same way as GetActivity but wraps the single result in a one-element
    ''' ActivityList, loaded by GUID with True as the last argument.
    ''' </summary>
    Public ReadOnly Property GetActivityList(ByVal cRow As GridEXRow) As ActivityList
        Get
            If cRow Is Nothing Then
                Return Nothing
            ElseIf cRow.RowType <> RowType.Record Then
                Return Nothing
            ElseIf cRow.DataRow Is Nothing Then
                LogError.Write(New Exception("GetActivityList:cRow=Nothing"), "GetActivityList:cRow=Nothing")
                Return Nothing
            Else
                Try
                    If TypeOf cRow.DataRow Is Guid Then
                        Return Classes.Activities.GetActivityListByGuids(HostFramework, New Guid() {CType(cRow.DataRow, Guid)}, True)
                    End If

                    If TypeOf cRow.DataRow Is Integer Then
                        ' For an Integer DataRow the Activity is taken from CurrentActivityList
                        ' (1-based, as in GetActivity) only to read its ActivityId, then reloaded
                        ' as a list.
                        Return Classes.Activities.GetActivityListByGuids(HostFramework, New Guid() {CType(CurrentActivityList.Item(cRow.DataRow - 1), Activity).ActivityId}, True)
                    End If

                    If HostFramework.IsLoggedOn Then
                        If CType(cRow.DataRow, DataRowView).Row.Table.Columns.Contains("ACTActivity") Then
                            Return Classes.Activities.GetActivityListByGuids(HostFramework, New Guid() {CType(cRow.DataRow("ACTActivity"), Activity).ActivityId}, True)
                        End If
                        Return Classes.Activities.GetActivityListByGuids(HostFramework, New Guid() {CType(cRow.DataRow(RecordGUIDColumnKey), Guid)}, True)
                    End If

                    Return Nothing
                Catch ex As Exception
                    LogError.Write(ex, "GetActivityList")
                End Try
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Uses only the first entry of SelectedItems, and returns it typed as Object. A first
    ''' selection that is not a record row returns Nothing, even when records are selected after it.
    ''' </summary>
    Public ReadOnly Property GetActivitySelected() As Object
        Get
            If Me.usrGridExGeneric.GridEX.SelectedItems.Count > 0 Then
                Return GetActivity(Me.usrGridExGeneric.GridEX.SelectedItems(0).GetRow())
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Follows the same count-then-fill pattern as GetOpportunityListSelected, with activities
    ''' resolved through GetActivity and loaded with False as the last argument.
    ''' </summary>
    Public ReadOnly Property GetActivityListSelected(ByVal OnlySelected As Boolean) As ActivityList
        Get
            Dim SelectedIDs() As Guid
            Dim SelectedIndex, SelectedCount As Integer
            Dim CountItem, FillItem As GridEXSelectedItem
            Dim oRow As GridEXRow
            Dim RowIDs() As Guid
            Dim RowIndex, RowCount, CountRow, FillRow As Integer

            Try
                If OnlySelected Then
                    SelectedCount = 0
                    For Each CountItem In Me.usrGridExGeneric.GridEX.SelectedItems
                        If CountItem.GetRow().RowType = RowType.Record Then SelectedCount += 1
                    Next

                    ReDim SelectedIDs(SelectedCount - 1)
                    SelectedIndex = 0
                    For Each FillItem In Me.usrGridExGeneric.GridEX.SelectedItems
                        If FillItem.GetRow().RowType = RowType.Record Then
                            ' In the selected branch a row whose activity cannot be resolved still
                            ' advances SelectedIndex, so the array length always equals the number
                            ' of selected record rows.
                            Dim oActivity As Activity = GetActivity(FillItem.GetRow())
                            If oActivity IsNot Nothing Then SelectedIDs(SelectedIndex) = oActivity.ActivityId
                            SelectedIndex += 1
                        End If
                    Next

                    Return Classes.Activities.GetActivityListByGuids(HostFramework, SelectedIDs, False)
                End If

                RowCount = 0
                For CountRow = 0 To Me.usrGridExGeneric.GridEX.RowCount - 1
                    oRow = Me.usrGridExGeneric.GridEX.GetRow(CountRow)
                    If oRow.RowType = RowType.Record Then RowCount += 1
                Next

                ReDim RowIDs(RowCount - 1)
                RowIndex = 0
                For FillRow = 0 To Me.usrGridExGeneric.GridEX.RowCount - 1
                    oRow = Me.usrGridExGeneric.GridEX.GetRow(FillRow)
                    If oRow.RowType = RowType.Record Then
                        ' In the all-rows branch a row that resolves to Nothing raises a
                        ' NullReferenceException here, which the Catch logs before the property
                        ' returns Nothing.
                        RowIDs(RowIndex) = GetActivity(oRow).ActivityId
                        RowIndex += 1
                    End If
                Next

                Return Classes.Activities.GetActivityListByGuids(HostFramework, RowIDs, False)
            Catch ex As Exception
                LogError.Write(ex, "GetOpportunityList:GridEx")
            End Try
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Returns the record GUID of a row. Because the property type is the Guid structure, each
    ''' Return Nothing yields Guid's default value rather than a null reference, so callers cannot
    ''' test the result with Is Nothing.
    ''' </summary>
    Public ReadOnly Property GetSubEntityItemID(ByVal cRow As GridEXRow) As Guid
        Get
            If cRow Is Nothing Then
                Return Nothing
            ElseIf cRow.RowType <> RowType.Record Then
                Return Nothing
            ElseIf cRow.DataRow Is Nothing Then
                LogError.Write(New Exception("GetSubEntityItemID:cRow=Nothing"), "GetSubEntityItemID:cRow=Nothing")
                Return Nothing
            Else
                Try
                    If TypeOf cRow.DataRow Is Guid Then
                        Return CType(cRow.DataRow, Guid)
                    End If

                    ' An Integer DataRow refers to an activity list position, not to a subentity,
                    ' so no ID is read from it.
                    If TypeOf cRow.DataRow Is Integer Then
                        Return Nothing
                    End If

                    ' The column value is turned into text and parsed again, which accepts either
                    ' a Guid or a GUID string; an unparsable value throws and is logged.
                    Dim ItemID As Guid = New Guid(cRow.DataRow(RecordGUIDColumnKey).ToString())
                    Return ItemID
                Catch ex As Exception
                    LogError.Write(ex, "CurrentSubEntityItem")
                End Try
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns the control's own oDSEntityItems instance, so changes made by the caller show up in
    ''' the control's data.
    ''' </summary>
    Public ReadOnly Property GetCustomEntityDataSet() As DataSet
        Get
            Return oDSEntityItems
        End Get
    End Property

    ''' <summary>
    ''' Returns a new DataSet holding a copy of the "EntityItems" table reduced to the rows of the
    ''' selected custom subentities. The original table is left unchanged.
    ''' </summary>
    Public Function GetCustomEntityDataSetSelected() As DataSet
        Try
            Dim oDSSelected As DataSet
            Dim SelectedCount As Integer = Me.usrGridExGeneric.GridEX.SelectedItems.Count
            Dim SelectedIDs As New ArrayList

            For Each oItem As GridEXSelectedItem In Me.usrGridExGeneric.GridEX.SelectedItems
                ' Selected items are filtered by their own RowType, and rows that
                ' GetCustomSubEntity cannot resolve are left out of the ID set.
                If oItem.RowType = RowType.Record Then
                    Dim oEntity As CustomSubEntityGallanex = GetCustomSubEntity(oItem.GetRow())
                    If oEntity IsNot Nothing Then SelectedIDs.Add(oEntity.ID)
                End If
            Next

            oDSSelected = New DataSet
            ' Copy() gives the new DataSet its own table, which avoids the error raised when a
            ' table that already belongs to oDSEntityItems is added to a second DataSet.
            oDSSelected.Tables.Add(oDSEntityItems.Tables("EntityItems").Copy())

            For Each oDataRow As DataRow In oDSSelected.Tables(0).Rows
                ' The key column name repeats the entity name, e.g. EntityName "Project" gives
                ' "Project ProjectID". ArrayList.Contains compares with Equals, so the column must
                ' hold boxed Guid values for a match.
                If Not SelectedIDs.Contains(oDataRow(EntityName & " " & EntityName & "ID")) Then oDataRow.Delete()
            Next

            ' Deleted rows stay in the table with the Deleted state until AcceptChanges removes
            ' them, so only the selected rows remain in the returned copy.
            oDSSelected.Tables(0).AcceptChanges()
            Return oDSSelected
        Catch ex As Exception
            LogError.Write(ex, "GetCustomEntityDataSetSelected")
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Moves the grid's current row to the record with the given GUID and returns its underlying
    ''' DataRow. If no row matches, it returns Nothing.
    ''' </summary>
    Public Function GetCustomEntityDataRowByID(ByVal Guid As System.Guid, ByVal EnsureVisible As Boolean) As DataRow
        Try
            If Me.usrGridExGeneric.GridEX.RootTable.Columns(RecordGUIDColumnKey) IsNot Nothing Then
                ' Find changes the grid's current row when it succeeds, which is why the
                ' parameterless GetRow() below returns the matched row.
                If Me.usrGridExGeneric.GridEX.Find(Me.usrGridExGeneric.GridEX.RootTable.Columns(RecordGUIDColumnKey), ConditionOperator.Equal, Guid, -1, 1) Then
                    If EnsureVisible Then Me.usrGridExGeneric.GridEX.EnsureVisible()
                    Return CType(Me.usrGridExGeneric.GridEX.GetRow().DataRow, DataRowView).Row
                End If
                Return Nothing
            End If
            ' A root table without the GUID column is treated as an error: it is thrown here,
            ' caught and logged, and the call returns Nothing.
            Throw New Exception("RecordGUIDColumnKey Column is not in the RootTable.")
        Catch ex As Exception
            LogError.Write(ex, "GetCustomEntityDataRowByID")
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Makes the row for the given GUID the grid's current row and reports whether it was found. In
    ''' virtual mode the grid is positioned through EntityList, and otherwise through a column
    ''' search.
    ''' </summary>
    Public Function SetCustomEntityDataRowByID(ByVal Guid As System.Guid, ByVal EnsureVisible As Boolean) As Boolean
        Try
            ' In virtual mode the grid rows follow EntityList order, so the key's index in the
            ' list is also the row index.
            If VirtualMode Then
                If EntityList.IndexOfKey(Guid) <> -1 Then
                    Me.usrGridExGeneric.GridEX.Row = EntityList.IndexOfKey(Guid)
                    If EnsureVisible Then Me.usrGridExGeneric.GridEX.EnsureVisible()
                    Return True
                End If
            ElseIf Me.usrGridExGeneric.GridEX.RootTable.Columns(RecordGUIDColumnKey) IsNot Nothing Then
                ' The same Find call as GetCustomEntityDataRowByID, but only the success flag is
                ' returned, with no DataRow.
                If Me.usrGridExGeneric.GridEX.Find(Me.usrGridExGeneric.GridEX.RootTable.Columns(RecordGUIDColumnKey), ConditionOperator.Equal, Guid, -1, 1) Then
                    If EnsureVisible Then Me.usrGridExGeneric.GridEX.EnsureVisible()
                    Return True
                End If
                Return False
            End If
        Catch ex As Exception
            LogError.Write(ex, "SetCustomEntityDataRowByID")
        End Try
        Return False
    End Function

    ''' <summary>
    ''' A Nothing list is ignored and the previous EntityList is kept. The call still returns True,
    ''' boxed as Object.
    ''' </summary>
    Public Function SetCustomEntityList(ByVal EntityList As CustomEntityList(Of CustomSubEntityGallanex), ByVal EntitySortCriteria As Object) As Object
        Try
            If EntityList IsNot Nothing Then Me.EntityList = EntityList
            Return True
        Catch ex As Exception
            LogError.Write(ex, "SetCurrentCustomList")
        End Try
        Return False
    End Function

    Private Property EntityList() As CustomEntityList(Of CustomSubEntityGallanex)
        Get
            Return _EntityList
        End Get
        Set(ByVal value As CustomEntityList(Of CustomSubEntityGallanex))
            _EntityList = value
        End Set
    End Property

    Public ReadOnly Property GetCustomSubEntityListSelected(ByVal OnlySelected As Boolean) As CustomEntityList(Of CustomSubEntityGallanex)
        Get
            Dim SelectedIDs() As Guid
            Dim SelectedIndex, SelectedCount As Integer
            Dim CountItem, FillItem As GridEXSelectedItem
            Dim oRow As GridEXRow
            Dim RowIDs() As Guid
            Dim RowIndex, RowCount, CountRow, FillRow As Integer

            Try
                If OnlySelected Then
                    SelectedCount = 0
                    For Each CountItem In Me.usrGridExGeneric.GridEX.SelectedItems
                        If CountItem.GetRow().RowType = RowType.Record Then SelectedCount += 1
                    Next

                    ReDim SelectedIDs(SelectedCount - 1)
                    SelectedIndex = 0
                    For Each FillItem In Me.usrGridExGeneric.GridEX.SelectedItems
                        If FillItem.GetRow().RowType = RowType.Record Then
                            SelectedIDs(SelectedIndex) = GetCustomSubEntity(FillItem.GetRow()).ID
                            SelectedIndex += 1
                        End If
                    Next

                    Return Classes.CustomSubEntity.GetCustomSubEntityListByGuids(HostFramework, EntityName, Nothing, SelectedIDs)
                End If

                RowCount = 0
                For CountRow = 0 To Me.usrGridExGeneric.GridEX.RowCount - 1
                    oRow = Me.usrGridExGeneric.GridEX.GetRow(CountRow)
                    If oRow.RowType = RowType.Record Then RowCount += 1
                Next

                ReDim RowIDs(RowCount - 1)
                RowIndex = 0
                For FillRow = 0 To Me.usrGridExGeneric.GridEX.RowCount - 1
                    oRow = Me.usrGridExGeneric.GridEX.GetRow(FillRow)
                    If oRow.RowType = RowType.Record Then
                        RowIDs(RowIndex) = GetCustomSubEntity(oRow).ID
                        RowIndex += 1
                    End If
                Next

                Return Classes.CustomSubEntity.GetCustomSubEntityListByGuids(HostFramework, EntityName, Nothing, RowIDs)
            Catch ex As Exception
                LogError.Write(ex, "GetCustomSubEntityListSelected:GridEx")
            End Try
            Return Nothing
        End Get
    End Property

#End Region

#End Region

#Region "Get SortCriteria"

    ''' <summary>
    ''' For Contact, Company, Group and Opportunity hosts the getter reads the sort criteria of the
    ''' host application's current list and ignores the stored field, so a value set here may not be
    ''' the one read back. Activity, Log and both custom entity kinds return the stored field, and
    ''' any other table returns Nothing.
    ''' </summary>
    Private Property EntitySortCriteria() As Object
        Get
            Select Case HostTableName
                Case ACTData.ACTTableName.Contact
                    If Me.HostApplication.ApplicationState.CurrentContactList IsNot Nothing Then
                        Return Me.HostApplication.ApplicationState.CurrentContactList.SortCriteria
                    Else
                        Return Nothing
                    End If
                Case ACTData.ACTTableName.Company
                    If Me.HostApplication.ApplicationState.CurrentCompanyList IsNot Nothing Then
                        Return Me.HostApplication.ApplicationState.CurrentCompanyList.SortCriteria
                    Else
                        Return Nothing
                    End If
                Case ACTData.ACTTableName.Group
                    If Me.HostApplication.ApplicationState.CurrentGroupList IsNot Nothing Then
                        Return Me.HostApplication.ApplicationState.CurrentGroupList.SortCriteria
                    Else
                        Return Nothing
                    End If
                Case ACTData.ACTTableName.Opportunity
                    If Me.HostApplication.ApplicationState.CurrentOpportunities IsNot Nothing Then
                        Return Me.HostApplication.ApplicationState.CurrentOpportunities.SortCriteria
                    Else
                        Return Nothing
                    End If
                Case ACTData.ACTTableName.Activity
                    Return _EntitySortCriteria
                Case ACTData.ACTTableName.Log
                    Return _EntitySortCriteria
                Case ACTData.ACTTableName.CustomSubEntity
                    'CUSTOM ENTITIES
                    Return _EntitySortCriteria
                Case ACTData.ACTTableName.CustomEntity
                    Return _EntitySortCriteria
            End Select
            Return Nothing

        End Get
        Set(ByVal value As Object)
            ' The test compares references with Is, so assigning the same object again does not
            ' call SetSortCriteriaForACT, while an equal but different array does.
            Dim ChangeDetected = Not (_EntitySortCriteria Is value)

            _EntitySortCriteria = value


            If ChangeDetected Then
                ' The value must be a SortCriteria array or Nothing; any other object makes this
                ' CType throw InvalidCastException.
                SetSortCriteriaForACT(CType(value, SortCriteria()))
            End If

        End Set
    End Property

#End Region

#Region "Entity Management"


    Private Property EntityBindingSource() As System.Windows.Forms.BindingSource
        Get
            Return _EntityBindingSource
        End Get
        Set(ByVal value As System.Windows.Forms.BindingSource)
            _EntityBindingSource = value
        End Set
    End Property

    Private ReadOnly Property ShowActColorRules() As Boolean
        Get
            Return False
        End Get
    End Property

    Private ReadOnly Property ColorRulesFields() As String
        Get
            Return ""
        End Get
    End Property

    ''' <summary>
    ''' Picks a toolbar layout file for the current view and tab mode and builds its full path under
    ''' the preference folders, separated per entity name. The picklist view and the four detail tab
    ''' modes have their own files; every other case keeps the ListView file set in the initialiser.
    ''' </summary>
    Public ReadOnly Property ToolbarFileName() As String
        Get
            Dim fileResult As String = "ListView.Toolbar.V5.9.xml"

            Select Case EntityViewMode
                Case EntityViewMode.PickList
                    fileResult = "PickList.Toolbar.V5.9.xml"
                Case EntityViewMode.ListView
                    fileResult = "ListView.Toolbar.V5.9.xml"
                Case EntityViewMode.Details
                    ' Detail views with a tab mode other than the four listed keep the ListView
                    ' default.
                    Select Case EntityTabMode
                        Case EntityTabMode.Contact
                            fileResult = "ContactDetails.Toolbar.V5.9.xml"
                        Case EntityTabMode.Company
                            fileResult = "CompanyDetails.Toolbar.V5.9.xml"
                        Case EntityTabMode.Group
                            fileResult = "GroupDetails.Toolbar.V5.9.xml"
                        Case EntityTabMode.Opportunity
                            fileResult = "OppDetails.Toolbar.V5.9.xml"
                    End Select
                Case EntityViewMode.PreView
                    'no detailsYet
                    fileResult = "ListView.Toolbar.V5.9.xml"
                Case EntityViewMode.Profile
                    'no detailsYet
                    fileResult = "ListView.Toolbar.V5.9.xml"
                Case Else
                    fileResult = "ListView.Toolbar.V5.9.xml"
            End Select

            ' With shared preferences the path is shared folder + EntityName + "\" + file;
            ' otherwise it sits under "CurrentDatabase\" + the current database name, so each
            ' database keeps its own toolbar layout.
            If Preferences.SharedPreferences Then
                Return Preferences.PreferenceFolderShared & Me.EntityName & "\" & fileResult
            Else
                Return Preferences.PreferenceFolder & "CurrentDatabase\" & Preferences.CurrentDatabaseName & "\" & Me.EntityName & "\" & fileResult
            End If

        End Get
    End Property

    ''' <summary>
    ''' Creates the manager on first access and caches it in _EntityManagerExtended, so
    ''' HostFramework must be ready the first time this is read. Later reads return the same
    ''' instance.
    ''' </summary>
    Private ReadOnly Property EntityManagerExtended() As CustomSubEntityManager(Of CustomSubEntityGallanex)
        Get
            If _EntityManagerExtended Is Nothing Then
                _EntityManagerExtended = Classes.CustomSubEntity.GetEntityManager(Me.HostFramework, ACTData.GALLANEX_EXTENDED_ACTIVITY)
            End If
            Return _EntityManagerExtended
        End Get
    End Property
    ''' <summary>
    ''' Uses the same lazy caching as EntityManagerExtended, but for the relation subentity name and
    ''' with its own field.
    ''' </summary>
    Private ReadOnly Property EntityManagerRelation() As CustomSubEntityManager(Of CustomSubEntityGallanex)
        Get
            If _EntityManagerRelation Is Nothing Then
                _EntityManagerRelation = Classes.CustomSubEntity.GetEntityManager(Me.HostFramework, ACTData.GALLANEX_RELATION_ENTITY_NAME)
            End If
            Return _EntityManagerRelation
        End Get
    End Property

#End Region

#End Region

End Class
