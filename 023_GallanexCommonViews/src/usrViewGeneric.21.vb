' Turns rows of the Janus GridEX grid in usrGridExGeneric into ACT framework objects (opportunity,
' activity and custom sub-entity lists, single activities, Guids, DataSet copies) and moves the
' grid's current row to a record by Guid. The list getters count record rows first, size a Guid
' array to that count, then fill it and pass it to a framework lookup by IDs. The row getters
' branch on what a row's DataRow holds: a Guid, an Integer that is a 1-based index into
' CurrentActivityList, or a DataRowView read by column. Failures are written to LogError, and the
' caller gets Nothing or False instead of an exception. SetCustomEntityList must run before
' SetCustomEntityDataRowByID is used in virtual mode, because that path looks up row positions in
' the stored list.
Imports System.Data
Imports DevExpress.Data

Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Data

Imports Janus.Windows.GridEX
Imports Janus.Windows.GridEX.EditControls
Imports Janus.Windows.UI
Imports DevExpress.XtraEditors

Imports Act.Framework.Activities
Imports Act.Framework.BaseClasses
Imports Act.Framework.ActivityTypes
Imports Act.Framework.CustomEntities
Imports Act.Framework.Opportunities
Imports Act.Shared.Collections
Imports Act.Framework.Companies
Imports Act.Framework.MutableEntities
Imports Act.Framework
Imports Act.Shared
Imports Act.Shared.Enumerations
Imports System.ComponentModel

Imports DevExpress.XtraBars
Imports DevExpress.Utils.Menu
Imports DevExpress.Utils
Imports DevExpress.XtraCharts
Imports DevExpress.Utils.Drawing

Partial Public Class usrViewGeneric
	Inherits UserControl


#Region " Entity List Entities "

	''' <summary>
	''' Holds the list stored by SetCustomEntityList; in virtual mode SetCustomEntityDataRowByID
	''' uses its key positions as grid row indexes.
	''' </summary>
	Private Property EntityList As CustomEntityList(Of CustomSubEntityGallanex)
		Get
			Return _EntityList
		End Get
		Set(value As CustomEntityList(Of CustomSubEntityGallanex))
			_EntityList = value
		End Set
	End Property



#End Region

#Region " Opportunity List Entities "


	''' <summary>
	''' True uses only the grid's selected items; False uses every row index. Non-record rows, such
	''' as group rows, are skipped in both cases. The result is assigned to the property name, so if
	''' an exception is raised before that assignment, the Return at the end gives Nothing.
	''' </summary>
	Public ReadOnly Property GetOpportunityListSelected(ByVal OnlySelected As Boolean) As OpportunityList
		Get
			Try
#Region " Consolidate Vs Standard "

				If OnlySelected = True Then

					' The rows are counted in a first pass because the Guid array has a fixed
					' size. With no record rows the bound is -1, which gives an empty array.
					Dim lInt_Count As Integer = 0

					For Each oGridItem As GridEXSelectedItem In Me.usrGridExGeneric.GridEX.SelectedItems
						If oGridItem.GetRow.RowType = RowType.Record Then
							lInt_Count += 1
						End If
					Next

					' A VB array bound is the upper index, so this array has lInt_Count slots.
					' With 3 record rows the indexes run 0 to 2.
					Dim lGuid_SelectedOpportunites(lInt_Count - 1) As Guid

					Dim lInt_Pos As Integer = 0

					For Each oGridItem As GridEXSelectedItem In Me.usrGridExGeneric.GridEX.SelectedItems
						If oGridItem.GetRow.RowType = RowType.Record Then
							lGuid_SelectedOpportunites(lInt_Pos) = GetOpportunity(oGridItem.GetRow).ID
							lInt_Pos += 1
						End If
					Next

					GetOpportunityListSelected = GetOpportunityListByIDs(Me.HostFramework, Nothing, lGuid_SelectedOpportunites)

				Else

					Dim lInt_Count As Integer = 0
					' Row indexes run from 0 to RowCount - 1, and GetRow(index) is checked for
					' RowType so that only record rows are counted.
					For lInt_Looper As Integer = 0 To Me.usrGridExGeneric.GridEX.RowCount - 1
						Dim lRow As GridEXRow = Me.usrGridExGeneric.GridEX.GetRow(lInt_Looper)
						If lRow.RowType = RowType.Record Then
							lInt_Count += 1
						End If
					Next

					Dim lGuid_Opportunites(lInt_Count - 1) As Guid

					' The fill pass applies the same RowType filter as the counting pass, so
					' lInt_Pos ends exactly at lInt_Count.
					Dim lInt_Pos As Integer = 0
					For lInt_Looper As Integer = 0 To Me.usrGridExGeneric.GridEX.RowCount - 1
						Dim lRow As GridEXRow = Me.usrGridExGeneric.GridEX.GetRow(lInt_Looper)
						If lRow.RowType = RowType.Record Then
							lGuid_Opportunites(lInt_Pos) = GetOpportunity(lRow).ID
							lInt_Pos += 1
						End If
					Next
					GetOpportunityListSelected = GetOpportunityListByIDs(Me.HostFramework, Nothing, lGuid_Opportunites)
				End If

#End Region
			Catch ex As Exception

				LogError.Write(ex, "GetOpportunityList:GridEx")
			End Try

			Return GetOpportunityListSelected

		End Get
	End Property

#End Region

#Region " Activity Entities "

	''' <summary>
	''' Resolves one activity from a row. A Guid DataRow is fetched from the framework. An Integer
	''' is a 1-based position in CurrentActivityList, so a value of 3 returns item index 2. A
	''' DataRowView returns the Activity cached in its ACTActivity column when the table has one,
	''' and otherwise fetches by the RecordGUIDColumnKey column.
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
					If TypeOf cRow.DataRow Is Guid Then
						Return Activities.GetActivityByGuid(Me.HostFramework, CType(cRow.DataRow, Guid), FirstInstanceRestriction.TodoOrRunning, True)
					ElseIf TypeOf cRow.DataRow Is Integer Then

						' With CurrentActivityList holding 2 items and a DataRow of 3, the check 2
						' > 2 fails, and control falls through to the Return Nothing after the
						' Try.
						If Not Me.CurrentActivityList Is Nothing Then
							If Me.CurrentActivityList.Count > CInt(cRow.DataRow) - 1 Then
								Return Me.CurrentActivityList(CInt(cRow.DataRow) - 1)
							End If
						End If

					Else
						' When the host framework is not logged on, no lookup is attempted and
						' Nothing is returned.
						If Me.HostFramework.IsLoggedOn Then
							If CType(cRow.DataRow, DataRowView).Row.Table.Columns.Contains("ACTActivity") = True Then
								Return CType(cRow.DataRow("ACTActivity"), Activity)
							Else
								Return Activities.GetActivityByGuid(Me.HostFramework, CType(cRow.DataRow(RecordGUIDColumnKey), Guid), FirstInstanceRestriction.TodoOrRunning, True)
							End If
						Else
							Return Nothing
						End If
					End If
				Catch ex As Exception

					LogError.Write(ex, "GetActivity")
				End Try

				Return Nothing
			End If

		End Get
	End Property

	''' <summary>
	''' Uses the same three-way dispatch as GetActivity, but always wraps the single Guid in a
	''' one-element ActivityList. The Integer path has no range check, so an out-of-range index
	''' raises an exception, which is logged, and Nothing is returned.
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
						Return Activities.GetActivityListByGuids(Me.HostFramework, New Guid() {CType(cRow.DataRow, Guid)}, True)

					ElseIf TypeOf cRow.DataRow Is Integer Then
						Return Activities.GetActivityListByGuids(Me.HostFramework, New Guid() {Me.CurrentActivityList(CInt(cRow.DataRow) - 1).ActivityId}, True)

					Else
						If Me.HostFramework.IsLoggedOn Then
							If CType(cRow.DataRow, DataRowView).Row.Table.Columns.Contains("ACTActivity") = True Then
								Return Activities.GetActivityListByGuids(Me.HostFramework, New Guid() {CType(cRow.DataRow("ACTActivity"), Activity).ActivityId}, True)
							Else
								Return Activities.GetActivityListByGuids(Me.HostFramework, New Guid() {CType(cRow.DataRow(RecordGUIDColumnKey), Guid)}, True)
							End If
						Else
							Return Nothing
						End If
					End If
				Catch ex As Exception

					LogError.Write(ex, "GetActivityList")
				End Try

				Return Nothing
			End If

		End Get
	End Property


	''' <summary>
	''' Looks only at the first selected item. If that item is a group row, GetActivity returns
	''' Nothing.
	''' </summary>
	Public ReadOnly Property GetActivitySelected() As Activity
		Get
			If Me.usrGridExGeneric.GridEX.SelectedItems.Count > 0 Then
				Return Me.GetActivity(Me.usrGridExGeneric.GridEX.SelectedItems(0).GetRow)
			Else
				Return Nothing
			End If

		End Get
	End Property

	''' <summary>
	''' Builds an ActivityList from the selected record rows or from all record rows. The selected
	''' path passes True as the last argument to GetActivityListByGuids, and the all-rows path
	''' passes False.
	''' </summary>
	Public ReadOnly Property GetActivityListSelected(ByVal OnlySelected As Boolean) As ActivityList
		Get
			Try

				If OnlySelected = True Then

					Dim lInt_Count As Integer = 0

					For Each oGridItem As GridEXSelectedItem In Me.usrGridExGeneric.GridEX.SelectedItems
						If oGridItem.GetRow.RowType = RowType.Record Then
							lInt_Count += 1
						End If
					Next

					Dim lGuid_SelectedOpportunites(lInt_Count - 1) As Guid

					Dim lInt_Pos As Integer = 0

					For Each oGridItem As GridEXSelectedItem In Me.usrGridExGeneric.GridEX.SelectedItems
						If oGridItem.GetRow.RowType = RowType.Record Then
							' If no activity resolves for the row, its slot keeps the default Guid
							' (Guid.Empty). The position still advances so that the slots stay
							' aligned with the count.
							Dim oActivity As Activity = GetActivity(oGridItem.GetRow)
							If Not oActivity Is Nothing Then
								lGuid_SelectedOpportunites(lInt_Pos) = oActivity.ActivityId
							End If
							lInt_Pos += 1
						End If
					Next

					Return Activities.GetActivityListByGuids(Me.HostFramework, lGuid_SelectedOpportunites, True)

				Else

					Dim lInt_Count As Integer = 0
					For lInt_Looper As Integer = 0 To Me.usrGridExGeneric.GridEX.RowCount - 1
						Dim lRow As GridEXRow = Me.usrGridExGeneric.GridEX.GetRow(lInt_Looper)
						If lRow.RowType = RowType.Record Then
							lInt_Count += 1
						End If
					Next

					Dim lGuid_Opportunites(lInt_Count - 1) As Guid

					Dim lInt_Pos As Integer = 0
					For lInt_Looper As Integer = 0 To Me.usrGridExGeneric.GridEX.RowCount - 1
						Dim lRow As GridEXRow = Me.usrGridExGeneric.GridEX.GetRow(lInt_Looper)
						If lRow.RowType = RowType.Record Then
							' Here a row for which GetActivity returns Nothing raises an exception
							' on ActivityId. It is caught below, and the property returns Nothing.
							lGuid_Opportunites(lInt_Pos) = GetActivity(cRow:=lRow).ActivityId
							lInt_Pos += 1
						End If
					Next
					Return Activities.GetActivityListByGuids(Me.HostFramework, lGuid_Opportunites, False)
				End If


			Catch ex As Exception

				LogError.Write(ex, "GetOpportunityList:GridEx")
			End Try

		End Get
	End Property

#End Region

#Region " Subentity Guid "

	''' <summary>
	''' Uses GridEX.GetRow() with no index, which is the grid's current row.
	''' </summary>
	Public ReadOnly Property GetSubEntityItemID() As Guid
		Get
			Return Me.GetSubEntityItemID(cRow:=Me.usrGridExGeneric.GridEX.GetRow)
		End Get
	End Property

	''' <summary>
	''' Returns Nothing, which for a Guid is Guid.Empty, for a missing or non-record row, for an
	''' Integer DataRow, or on error. Otherwise it returns a Guid DataRow as it is, or parses the
	''' string form of the RecordGUIDColumnKey column with New Guid.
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
					ElseIf TypeOf cRow.DataRow Is Integer Then

						Return Nothing
					Else
						Return New Guid(cRow.DataRow(RecordGUIDColumnKey).ToString)
					End If
				Catch ex As Exception

					LogError.Write(ex, "CurrentSubEntityItem")
				End Try
				Return Nothing
			End If
		End Get
	End Property

#End Region

#Region " DataSet/DataRow Entities "

	''' <summary>
	''' Returns the control's own DataSet reference, so changes made by the caller affect the grid's
	''' data.
	''' </summary>
	Public ReadOnly Property GetCustomEntityDataSet() As DataSet
		Get
			Return Me.oDSEntityItems
		End Get
	End Property

	''' <summary>
	''' Collects the IDs of the selected record rows, copies the EntityItems table into a new
	''' DataSet, and deletes every row whose ID is not among them. The control's dataset is left
	''' unchanged.
	''' </summary>
	Public Function GetCustomEntityDataSetSelected() As DataSet
		Try
			Dim lInt_Count As Integer = Me.usrGridExGeneric.GridEX.SelectedItems.Count
			Dim lList_Selected As New ArrayList
			For Each oGridItem As GridEXSelectedItem In Me.usrGridExGeneric.GridEX.SelectedItems
				If oGridItem.RowType = RowType.Record Then

					Dim oCustomSubEntity As CustomSubEntityGallanex = GetCustomSubEntity(oGridItem.GetRow)
					If Not oCustomSubEntity Is Nothing Then
						lList_Selected.Add(CType(oCustomSubEntity, MutableEntity).ID)
					End If
				End If
			Next
			Dim oReturnDataSet As New DataSet
			oReturnDataSet.Tables.Add(Me.oDSEntityItems.Tables("EntityItems").Copy)
			For Each oDataRow As DataRow In oReturnDataSet.Tables(0).Rows
				' The ID column name is built as EntityName, a space, EntityName and "ID"; for an
				' EntityName of "Task" it reads "Task TaskID". ArrayList.Contains compares with
				' Equals, so the cell must hold a Guid to match.
				If Not lList_Selected.Contains(oDataRow(Me.EntityName & " " & Me.EntityName & "ID")) Then
					oDataRow.Delete()
				End If
			Next
			' Commits the deletions, so the returned table holds only the matched rows.
			oReturnDataSet.Tables(0).AcceptChanges()
			Return oReturnDataSet
		Catch ex As Exception

			LogError.Write(ex, ("GetCustomEntityDataSetSelected"))
		End Try


		Return Nothing
	End Function

	''' <summary>
	''' GridEX.Find with an Equal condition on the RecordGUIDColumnKey column makes the matching row
	''' current, which is why GetRow() afterwards returns that match. The current row therefore
	''' moves as a side effect. If the column is missing, the exception thrown below is logged and
	''' Nothing is returned.
	''' </summary>
	Public Function GetCustomEntityDataRowByID(ByVal Guid As Guid, ByVal EnsureVisible As Boolean) As DataRow

		Try
			If Not Me.usrGridExGeneric.GridEX.RootTable.Columns(Me.RecordGUIDColumnKey) Is Nothing Then

				If Me.usrGridExGeneric.GridEX.Find(Me.usrGridExGeneric.GridEX.RootTable.Columns(Me.RecordGUIDColumnKey), ConditionOperator.Equal, Guid, -1, 1) Then
					If EnsureVisible = True Then
						Me.usrGridExGeneric.GridEX.EnsureVisible()
					End If

					Return CType(Me.usrGridExGeneric.GridEX.GetRow.DataRow, DataRowView).Row

				End If

				Return Nothing
			Else
				Throw New Exception("RecordGUIDColumnKey Column is not in the RootTable.")
			End If
		Catch ex As Exception
			LogError.Write(ex, "GetCustomEntityDataRowByID")
		End Try
		Return Nothing
	End Function

	''' <summary>
	''' In virtual mode the code relies on grid row N matching the entity at position N of
	''' EntityList, so the list must be kept in grid order. If EntityList was never set, the
	''' exception is logged and False is returned.
	''' </summary>
	Public Function SetCustomEntityDataRowByID(ByVal Guid As Guid, ByVal EnsureVisible As Boolean) As Boolean

		Try
			If Me.VirtualMode = True Then
				If Not Me.EntityList.IndexOfKey(Guid) = -1 Then
					Me.usrGridExGeneric.GridEX.Row = Me.EntityList.IndexOfKey(Guid)
					If EnsureVisible = True Then
						Me.usrGridExGeneric.GridEX.EnsureVisible()
					End If
					Return True
				End If

			Else
				' If the GUID column is missing in non-virtual mode, the method returns False
				' without logging anything.
				If Not Me.usrGridExGeneric.GridEX.RootTable.Columns(Me.RecordGUIDColumnKey) Is Nothing Then

					If Me.usrGridExGeneric.GridEX.Find(Me.usrGridExGeneric.GridEX.RootTable.Columns(Me.RecordGUIDColumnKey), ConditionOperator.Equal, Guid, -1, 1) Then

						If EnsureVisible = True Then
							Me.usrGridExGeneric.GridEX.EnsureVisible()
						End If

						Return True

					End If

					Return False

				End If

			End If

		Catch ex As Exception
			LogError.Write(ex, "SetCustomEntityDataRowByID")
		End Try
		Return False

	End Function
#End Region

#Region " Sub Entity Classes/List "

	''' <summary>
	''' A Nothing list is ignored and the previous list is kept. The method still returns True in
	''' that case.
	''' </summary>
	Public Function SetCustomEntityList(ByVal EntityList As CustomEntityList(Of CustomSubEntityGallanex), ByVal EntitySortCriteria As Object) As Boolean
		Try
			If Not EntityList Is Nothing Then
				Me.EntityList = EntityList
			End If
			Return True
		Catch ex As Exception
			LogError.Write(ex, "SetCurrentCustomList")
		End Try

		Return False

	End Function

	''' <summary>
	''' Builds a sub-entity list for EntityName from the selected record rows or from all record
	''' rows.
	''' </summary>
	Public ReadOnly Property GetCustomSubEntityListSelected(ByVal OnlySelected As Boolean) As CustomEntityList(Of CustomSubEntityGallanex)
		Get

			Try

				If OnlySelected = True Then

					Dim lInt_Count As Integer = 0

					For Each oGridItem As GridEXSelectedItem In Me.usrGridExGeneric.GridEX.SelectedItems
						If oGridItem.GetRow.RowType = RowType.Record Then
							lInt_Count += 1
						End If
					Next

					Dim lGuid_Selected(lInt_Count - 1) As Guid

					Dim lInt_Pos As Integer = 0
					For Each oGridItem As GridEXSelectedItem In Me.usrGridExGeneric.GridEX.SelectedItems
						If oGridItem.GetRow.RowType = RowType.Record Then
							' First reads the Guid from the RecordGUIDColumnKey column. If that
							' cast or lookup throws, it falls back to the ID of the entity that
							' GetCustomSubEntity returns for the row.
							Try
								lGuid_Selected(lInt_Pos) = CType(oGridItem.GetRow.DataRow(RecordGUIDColumnKey), Guid)
							Catch ex As Exception

								lGuid_Selected(lInt_Pos) = GetCustomSubEntity(oGridItem.GetRow).ID
							End Try

							lInt_Pos += 1
						End If
					Next

					Return CustomSubEntity.GetCustomSubEntityListByGuids(Me.HostFramework, Me.EntityName, Nothing, lGuid_Selected)

				Else

					Dim lInt_Count As Integer = 0
					For lInt_Looper As Integer = 0 To Me.usrGridExGeneric.GridEX.RowCount - 1
						Dim lRow As GridEXRow = Me.usrGridExGeneric.GridEX.GetRow(lInt_Looper)
						If lRow.RowType = RowType.Record Then
							lInt_Count += 1
						End If
					Next

					Dim lGuid_Entities(lInt_Count - 1) As Guid

					Dim lInt_Pos As Integer = 0
					For lInt_Looper As Integer = 0 To Me.usrGridExGeneric.GridEX.RowCount - 1
						Dim lRow As GridEXRow = Me.usrGridExGeneric.GridEX.GetRow(lInt_Looper)
						If lRow.RowType = RowType.Record Then
							lGuid_Entities(lInt_Pos) = GetCustomSubEntity(lRow).ID
							lInt_Pos += 1
						End If
					Next
					' The all-rows path has no column fallback and always takes IDs from
					' GetCustomSubEntity. Any exception is logged, and the property returns
					' Nothing.
					Return CustomSubEntity.GetCustomSubEntityListByGuids(Me.HostFramework, Me.EntityName, Nothing, lGuid_Entities)
				End If


			Catch ex As Exception

				LogError.Write(ex, "GetCustomSubEntityListSelected:GridEx")
			End Try

		End Get
	End Property

#End Region

End Class
