' Maps rows of the hosted GridEX grid back to framework records (opportunities, groups, companies
' and contacts), either as single objects or as lists. Each per-row getter inspects the row's
' DataRow: a Guid is looked up through the Classes helpers, an Integer is treated as a one-based
' position into a list cached in HostApplication.ApplicationState, and anything else is read
' through its RecordGUIDColumnKey column when the framework is logged on. The "Selected"
' properties resolve only the first selected grid item. The list properties gather IDs from the
' selection or from every row and resolve them in one GetXListByIDs call. Failures are logged
' through LogError and come back as Nothing rather than as exceptions.
Imports System.Data.SqlClient
Imports Janus.Windows.GridEX
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities
Imports Act.Framework
Imports Act.Shared.Collections
Imports Act.Framework.Contacts
Imports Act.Framework.Companies
Imports Act.Framework.Groups
Imports Act.UI.Prompts
Imports Act.UI
Imports Act.UI.Core
Imports DevExpress.XtraPivotGrid
Imports Act.Framework.Opportunities

Partial Public Class usrViewGeneric
	Inherits System.Windows.Forms.UserControl

#Region "Properties and Member Variables"

#End Region

#Region "Common Layout Public Methods"

	''' <summary>
	''' Only the first entry of SelectedItems is used, even when several rows are selected. With an
	''' empty selection the getter falls through without a Return, so the Object result is Nothing.
	''' </summary>
	Public ReadOnly Property GetOpportunitySelected() As Object
		Get
			If Me.usrGridExGeneric.GridEX.SelectedItems.Count > 0 Then
				Return GetOpportunity(Me.usrGridExGeneric.GridEX.SelectedItems(0).GetRow)
			End If
		End Get
	End Property
	''' <summary>
	''' Resolves one grid row to an Opportunity. The type of DataRow decides the lookup path, so the
	''' same grid code works whether it was bound to GUIDs, positions or data rows.
	''' </summary>
	Public ReadOnly Property GetOpportunity(ByVal cRow As GridEXRow) As Opportunity
		Get
			' Group-header, total and other non-record rows carry no single record, so they yield
			' Nothing without logging. A record row with no DataRow is unexpected and is logged
			' before returning Nothing.
			If cRow Is Nothing Then Return Nothing
			If cRow.RowType <> RowType.Record Then Return Nothing
			If cRow.DataRow Is Nothing Then LogError.Write(New Exception("GetOpportunity:cRow=Nothing"), "GetOpportunity:cRow=Nothing") : Return Nothing
			Try
				If TypeOf cRow.DataRow Is Guid Then
					Return Classes.Opportunities.GetOpportunityByGuid(Me.HostFramework, cRow.DataRow)
				End If


				' An Integer DataRow is a one-based position. For example, DataRow 3 reads Item(2)
				' of the cached CurrentOpportunities list, so the grid's numbering must match that
				' list's order.
				If TypeOf cRow.DataRow Is Integer Then
					Return Me.HostApplication.ApplicationState.CurrentOpportunities.Item(cRow.DataRow - 1)
				End If

				' DataRow is late-bound here and is indexed by the GUID column key at run time.
				' When not logged on, no lookup is tried and Nothing is returned.
				If Me.HostFramework.IsLoggedOn Then
					Return Classes.Opportunities.GetOpportunityByGuid(Me.HostFramework, cRow.DataRow(RecordGUIDColumnKey))
				End If
				Return Nothing
			Catch Ex As Exception
				LogError.Write(Ex, "GetOpportunity")
				Return Nothing
			End Try
		End Get
	End Property
	''' <summary>
	''' Same dispatch as GetOpportunity, but wraps the result in an OpportunityList so it can be
	''' passed to list-based framework calls.
	''' </summary>
	Public ReadOnly Property GetOpportunityList(ByVal cRow As GridEXRow) As OpportunityList
		Get
			If cRow Is Nothing Then Return Nothing
			If cRow.RowType <> RowType.Record Then Return Nothing
			If cRow.DataRow Is Nothing Then LogError.Write(New Exception("GetOpportunityList:cRow=Nothing"), "GetOpportunityList:cRow=Nothing") : Return Nothing
			Try
				If TypeOf cRow.DataRow Is Guid Then
					Return Classes.Opportunities.GetOpportunityListByIDs(Me.HostFramework, Nothing, New Guid() {cRow.DataRow})
				End If
				If TypeOf cRow.DataRow Is Integer Then
					' The cache is filled with the full opportunity list on first need. It is
					' stored in ApplicationState, so later Integer lookups here and in
					' GetOpportunity reuse it.
					If Me.HostApplication.ApplicationState.CurrentOpportunities Is Nothing Then
						Me.HostApplication.ApplicationState.CurrentOpportunities = Me.HostFramework.Opportunities.GetOpportunities(Nothing)
					End If
					Return Me.HostFramework.Opportunities.GetOpportunityAsOpportunityList(Me.HostApplication.ApplicationState.CurrentOpportunities.Item(cRow.DataRow - 1))
				End If
				If Me.HostFramework.IsLoggedOn Then
					Return Classes.Opportunities.GetOpportunityListByIDs(Me.HostFramework, Nothing, New Guid() {cRow.DataRow(RecordGUIDColumnKey)})
				End If
				Return Nothing
			Catch Ex As Exception
				LogError.Write(Ex, "GetOpportunityList")
				Return Nothing
			End Try
		End Get
	End Property

#End Region
#Region "Common Layout Public Methods"

	Public ReadOnly Property GetGroupSelected() As Object
		Get
			If Me.usrGridExGeneric.GridEX.SelectedItems.Count > 0 Then
				Return GetGroup(Me.usrGridExGeneric.GridEX.SelectedItems(0).GetRow)
			End If
		End Get
	End Property
	''' <summary>
	''' Same row-to-record dispatch as GetOpportunity, using CurrentGroupList for one-based Integer
	''' positions.
	''' </summary>
	Public ReadOnly Property GetGroup(ByVal cRow As GridEXRow) As Group
		Get
			If cRow Is Nothing Then Return Nothing
			If cRow.RowType <> RowType.Record Then Return Nothing
			If cRow.DataRow Is Nothing Then LogError.Write(New Exception("GetGroup:cRow=Nothing"), "GetGroup:cRow=Nothing") : Return Nothing
			Try
				If TypeOf cRow.DataRow Is Guid Then
					Return Classes.Groups.GetGroupByGuid(Me.HostFramework, cRow.DataRow)
				End If


				If TypeOf cRow.DataRow Is Integer Then
					Return Me.HostApplication.ApplicationState.CurrentGroupList.Item(cRow.DataRow - 1)
				End If

				If Me.HostFramework.IsLoggedOn Then
					Return Classes.Groups.GetGroupByGuid(Me.HostFramework, cRow.DataRow(RecordGUIDColumnKey))
				End If
				Return Nothing
			Catch Ex As Exception
				LogError.Write(Ex, "GetGroup")
				Return Nothing
			End Try
		End Get
	End Property
	Public ReadOnly Property GetGroupList(ByVal cRow As GridEXRow) As GroupList
		Get
			If cRow Is Nothing Then Return Nothing
			If cRow.RowType <> RowType.Record Then Return Nothing
			If cRow.DataRow Is Nothing Then LogError.Write(New Exception("GetGroupList:cRow=Nothing"), "GetGroupList:cRow=Nothing") : Return Nothing
			Try
				If TypeOf cRow.DataRow Is Guid Then
					Return Classes.Groups.GetGroupListByIDs(Me.HostFramework, Nothing, New Guid() {cRow.DataRow})
				End If
				If TypeOf cRow.DataRow Is Integer Then
					' Unlike the opportunity path, the cached group list is read as is, so it must
					' already be loaded in ApplicationState.
					Return Me.HostFramework.Groups.GetGroupAsGroupList(Me.HostApplication.ApplicationState.CurrentGroupList.Item(cRow.DataRow - 1))
				End If
				If Me.HostFramework.IsLoggedOn Then
					Return Classes.Groups.GetGroupListByIDs(Me.HostFramework, Nothing, New Guid() {cRow.DataRow(RecordGUIDColumnKey)})
				End If
				Return Nothing
			Catch Ex As Exception
				LogError.Write(Ex, "GetGroupList")
				Return Nothing
			End Try
		End Get
	End Property
	''' <summary>
	''' Builds a GroupList either from the selected rows (OnlySelected True) or from every row in
	''' the grid, counting record rows in a first pass so the ID array has exactly the right size.
	''' </summary>
	Public ReadOnly Property GetGroupListSelected(ByVal OnlySelected As Boolean) As GroupList
		Get
			Try
				If OnlySelected Then
					Dim counter As Integer = 0
					Dim cSelectedItem As Integer = 0
					' First pass counts only record rows. For example, five selected items with
					' two group headers give cSelectedItem = 3, so iDs spans indices 0 to 2.
					For Each cRow As GridEXSelectedItem In Me.usrGridExGeneric.GridEX.SelectedItems
						If cRow.GetRow.RowType = RowType.Record Then
							cSelectedItem += 1
						End If
					Next
					' With no record rows the bound is -1, which gives an empty array, and an
					' empty ID set is passed on to the lookup.
					Dim iDs(cSelectedItem - 1) As Guid
					For Each cRow As GridEXSelectedItem In Me.usrGridExGeneric.GridEX.SelectedItems
						If cRow.GetRow.RowType = RowType.Record Then
							' If GetGroup returns Nothing for a row, reading .ID throws, and the
							' Catch below turns the whole call into Nothing.
							iDs(counter) = GetGroup(cRow.GetRow).ID
							counter += 1
						End If
					Next

					Return Classes.Groups.GetGroupListByIDs(Me.HostFramework, Nothing, iDs)
				Else
					' Walks rows by index from 0 to RowCount - 1. Both passes must see the same
					' rows for counter to end exactly at aCount.
					Dim aCount As Integer = 0
					For i As Integer = 0 To Me.usrGridExGeneric.GridEX.RowCount - 1
						With Me.usrGridExGeneric.GridEX.GetRow(i)
							If .RowType = RowType.Record Then
								aCount += 1
							End If
						End With
					Next
					Dim iDs(aCount - 1) As Guid
					Dim counter As Integer = 0
					For i As Integer = 0 To Me.usrGridExGeneric.GridEX.RowCount - 1
						Dim cRow As GridEXRow = Me.usrGridExGeneric.GridEX.GetRow(i)
						With cRow
							If .RowType = RowType.Record Then
								iDs(counter) = GetGroup(cRow).ID
								counter += 1
							End If
						End With
					Next
					Return Classes.Groups.GetGroupListByIDs(Me.HostFramework, Nothing, iDs)
				End If
			Catch Ex As Exception
				LogError.Write(Ex, "GetGroupList:GridEx")
				Return Nothing
			End Try
		End Get
	End Property
	''' <summary>
	''' Returns the company behind the first selected item, or Nothing when nothing is selected.
	''' </summary>
	Public ReadOnly Property GetCompanySelected() As Object
		Get
			If Me.usrGridExGeneric.GridEX.SelectedItems.Count > 0 Then
				Return GetCompany(Me.usrGridExGeneric.GridEX.SelectedItems(0).GetRow)
			End If
		End Get
	End Property
	''' <summary>
	''' Same dispatch as GetOpportunity, using CurrentCompanyList for one-based Integer positions.
	''' </summary>
	Public ReadOnly Property GetCompany(ByVal cRow As GridEXRow) As Company
		Get
			If cRow Is Nothing Then Return Nothing
			If cRow.RowType <> RowType.Record Then Return Nothing
			If cRow.DataRow Is Nothing Then LogError.Write(New Exception("GetCompany:cRow=Nothing"), "GetCompany:cRow=Nothing") : Return Nothing
			Try
				If TypeOf cRow.DataRow Is Guid Then
					Return Classes.Companies.GetCompanyByGuid(Me.HostFramework, cRow.DataRow)
				End If


				If TypeOf cRow.DataRow Is Integer Then
					Return Me.HostApplication.ApplicationState.CurrentCompanyList.Item(cRow.DataRow - 1)
				End If

				If Me.HostFramework.IsLoggedOn Then
					Return Classes.Companies.GetCompanyByGuid(Me.HostFramework, cRow.DataRow(RecordGUIDColumnKey))
				End If
				Return Nothing
			Catch Ex As Exception
				LogError.Write(Ex, "GetCompany")
				Return Nothing
			End Try
		End Get
	End Property
	''' <summary>
	''' Wraps the row's company in a CompanyList, using the same Guid, Integer and column-key paths
	''' as GetCompany.
	''' </summary>
	Public ReadOnly Property GetCompanyList(ByVal cRow As GridEXRow) As CompanyList
		Get
			If cRow Is Nothing Then Return Nothing
			If cRow.RowType <> RowType.Record Then Return Nothing
			If cRow.DataRow Is Nothing Then LogError.Write(New Exception("GetCompanyList:cRow=Nothing"), "GetCompanyList:cRow=Nothing") : Return Nothing
			Try
				If TypeOf cRow.DataRow Is Guid Then
					Return Classes.Companies.GetCompanyListByIDs(Me.HostFramework, Nothing, New Guid() {cRow.DataRow})
				End If
				If TypeOf cRow.DataRow Is Integer Then
					Return Me.HostFramework.Companies.GetCompanyAsCompanyList(Me.HostApplication.ApplicationState.CurrentCompanyList.Item(cRow.DataRow - 1))
				End If
				If Me.HostFramework.IsLoggedOn Then
					Return Classes.Companies.GetCompanyListByIDs(Me.HostFramework, Nothing, New Guid() {cRow.DataRow(RecordGUIDColumnKey)})
				End If
				Return Nothing
			Catch Ex As Exception
				LogError.Write(Ex, "GetCompanyList:Row")
				Return Nothing
			End Try
		End Get
	End Property
	''' <summary>
	''' Mirrors GetGroupListSelected: it counts record rows first, then collects company IDs from
	''' the selection or from all rows.
	''' </summary>
	Public ReadOnly Property GetCompanyListSelected(ByVal OnlySelected As Boolean) As CompanyList
		Get
			Try
				If OnlySelected Then
					Dim counter As Integer = 0
					Dim cSelectedItem As Integer = 0
					For Each cRow As GridEXSelectedItem In Me.usrGridExGeneric.GridEX.SelectedItems
						If cRow.GetRow.RowType = RowType.Record Then
							cSelectedItem += 1
						End If
					Next
					Dim iDs(cSelectedItem - 1) As Guid
					For Each cRow As GridEXSelectedItem In Me.usrGridExGeneric.GridEX.SelectedItems
						If cRow.GetRow.RowType = RowType.Record Then
							iDs(counter) = GetCompany(cRow.GetRow).ID
							counter += 1
						End If
					Next

					Return Classes.Companies.GetCompanyListByIDs(Me.HostFramework, Nothing, iDs)
				Else
					Dim aCount As Integer = 0
					For i As Integer = 0 To Me.usrGridExGeneric.GridEX.RowCount - 1
						With Me.usrGridExGeneric.GridEX.GetRow(i)
							If .RowType = RowType.Record Then
								aCount += 1
							End If
						End With
					Next
					Dim iDs(aCount - 1) As Guid
					Dim counter As Integer = 0
					For i As Integer = 0 To Me.usrGridExGeneric.GridEX.RowCount - 1
						Dim cRow As GridEXRow = Me.usrGridExGeneric.GridEX.GetRow(i)
						With cRow
							If .RowType = RowType.Record Then
								iDs(counter) = GetCompany(cRow).ID
								counter += 1
							End If
						End With
					Next
					Return Classes.Companies.GetCompanyListByIDs(Me.HostFramework, Nothing, iDs)
				End If
			Catch Ex As Exception
				LogError.Write(Ex, "GetCompanyList:GridEx")
				Return Nothing
			End Try
		End Get
	End Property
	''' <summary>
	''' Mirrors the group and company versions for contacts. Each row's ID comes from GetContact, so
	''' a row that does not resolve to a contact aborts the list and yields Nothing.
	''' </summary>
	Public ReadOnly Property GetContactListSelected(ByVal OnlySelected As Boolean) As ContactList
		Get
			Try
				If OnlySelected Then
					Dim counter As Integer = 0
					Dim cSelectedItem As Integer = 0
					For Each cRow As GridEXSelectedItem In Me.usrGridExGeneric.GridEX.SelectedItems
						If cRow.GetRow.RowType = RowType.Record Then
							cSelectedItem += 1
						End If
					Next
					Dim iDs(cSelectedItem - 1) As Guid
					For Each cRow As GridEXSelectedItem In Me.usrGridExGeneric.GridEX.SelectedItems
						If cRow.GetRow.RowType = RowType.Record Then
							iDs(counter) = GetContact(cRow.GetRow).ID
							counter += 1
						End If
					Next

					Return Classes.Contacts.GetContactListByIDs(Me.HostFramework, Nothing, iDs)
				Else
					Dim aCount As Integer = 0
					For i As Integer = 0 To Me.usrGridExGeneric.GridEX.RowCount - 1
						With Me.usrGridExGeneric.GridEX.GetRow(i)
							If .RowType = RowType.Record Then
								aCount += 1
							End If
						End With
					Next
					Dim iDs(aCount - 1) As Guid
					Dim counter As Integer = 0
					For i As Integer = 0 To Me.usrGridExGeneric.GridEX.RowCount - 1
						Dim cRow As GridEXRow = Me.usrGridExGeneric.GridEX.GetRow(i)
						With cRow
							If .RowType = RowType.Record Then
								iDs(counter) = GetContact(cRow).ID
								counter += 1
							End If
						End With
					Next
					Return Classes.Contacts.GetContactListByIDs(Me.HostFramework, Nothing, iDs)
				End If
			Catch Ex As Exception
				LogError.Write(Ex, "GetContactList:GridEx")
				Return Nothing
			End Try
		End Get
	End Property

#End Region


End Class
