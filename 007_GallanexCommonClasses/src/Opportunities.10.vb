' Shared helpers of the partial Opportunities class describe opportunity data for document merges,
' DataTables and Janus GridEX grids. Merge fields for product line items come from a fixed list.
' Table and grid columns come from the host ActFramework's opportunity field descriptors, so those
' methods need a working HostFramework. DataTable and grid columns both carry the "OPPORTUNITY "
' prefix. Child grid tables get hidden columns built from the opportunity product manager's
' descriptors, and all but that child-table method pass failures on to the caller.
#Region " Imports "
Imports Act.Framework
Imports Act.Framework.AddressBook
Imports Act.Framework.Opportunities
Imports Act.Framework.Groups
Imports Act.Framework.CustomEntities
Imports Act.Framework.MutableEntities
Imports Act.Framework.Lookups
Imports Act.Framework.Reports
Imports Act.Framework.Database
Imports Gallanex.Common.Utilities

Imports Gallanex.Common.GridEx
Imports Janus.Windows.GridEX

#End Region


Partial Public Class Opportunities

#Region " Get merge fields "

	''' <summary>
	''' Delegates to the two-argument overload with lShowColumnNames set to False.
	''' </summary>
	Public Shared Function GetOpportunityLineItemsMergeFields(HostFramework As ActFramework) As ArrayList
		Try

			Return GetOpportunityLineItemsMergeFields(False, HostFramework)
		Catch ex As Exception
			Throw ex
		End Try
	End Function
	''' <summary>
	''' Returns the fields specific for the Opportunity.
	''' </summary>
	Public Shared Function GetOpportunityLineItemsMergeFields(lShowColumnNames As Boolean, ACTFM As ActFramework) As ArrayList

		Try
			Dim MergeFields As Object = New ArrayList

			' Nine line-item fields are listed. Each passes the same string for its four name
			' arguments and carries the "OBJ:Opportunity" tag, and the list keeps the order added
			' here.
			MergeFields.Add(New Objects.ObjectMergeField("Cost", "Cost", "Cost", "Cost", Nothing, "OBJ:Opportunity"))
			MergeFields.Add(New Objects.ObjectMergeField("Discount", "Discount", "Discount", "Discount", Nothing, "OBJ:Opportunity"))
			MergeFields.Add(New Objects.ObjectMergeField("ItemNumber", "ItemNumber", "ItemNumber", "ItemNumber", Nothing, "OBJ:Opportunity"))
			MergeFields.Add(New Objects.ObjectMergeField("Name", "Name", "Name", "Name", Nothing, "OBJ:Opportunity"))
			MergeFields.Add(New Objects.ObjectMergeField("Position", "Position", "Position", "Position", Nothing, "OBJ:Opportunity"))
			MergeFields.Add(New Objects.ObjectMergeField("Price", "Price", "Price", "Price", Nothing, "OBJ:Opportunity"))
			MergeFields.Add(New Objects.ObjectMergeField("ProductID", "ProductID", "ProductID", "ProductID", Nothing, "OBJ:Opportunity"))
			MergeFields.Add(New Objects.ObjectMergeField("Quantity", "Quantity", "Quantity", "Quantity", Nothing, "OBJ:Opportunity"))
			MergeFields.Add(New Objects.ObjectMergeField("SubTotal", "SubTotal", "SubTotal", "SubTotal", Nothing, "OBJ:Opportunity"))


			' A new list is built on every call, so a caller can change it without affecting later
			' calls.
			Return MergeFields

		Catch ex As Exception

			Throw ex
		End Try


	End Function

#End Region

#Region " Application Datasource & Layouts "
	''' <summary>
	''' Brings dt up to date with a fixed set of computed columns plus the current opportunity field
	''' descriptors, adding missing columns and retyping existing ones.
	''' </summary>
	Public Shared Sub AddColumnsFromDescriptorsMutable(HostFramework As ActFramework, dt As DataTable)

		Try

			' Each fixed column is added only when no column of that name exists. Repeat calls on
			' the same table are therefore harmless, and an existing column keeps its type here.
			If dt.Columns("OpportunityID") Is Nothing Then dt.Columns.Add("OpportunityID", Type.GetType("System.Guid"))
			If dt.Columns("OPPORTUNITY AssociatedContacts") Is Nothing Then dt.Columns.Add("OPPORTUNITY AssociatedContacts", Type.GetType("System.String"))
			If dt.Columns("OPPORTUNITY AssociatedGroups") Is Nothing Then dt.Columns.Add("OPPORTUNITY AssociatedGroups", Type.GetType("System.String"))
			If dt.Columns("OPPORTUNITY AssociatedCompanies") Is Nothing Then dt.Columns.Add("OPPORTUNITY AssociatedCompanies", Type.GetType("System.String"))
			If dt.Columns("OPPORTUNITY ContactNames") Is Nothing Then dt.Columns.Add("OPPORTUNITY ContactNames", Type.GetType("System.String"))
			If dt.Columns("OPPORTUNITY CompanyNames") Is Nothing Then dt.Columns.Add("OPPORTUNITY CompanyNames", Type.GetType("System.String"))

			If dt.Columns("OPPORTUNITY TotalQuantity") Is Nothing Then dt.Columns.Add("OPPORTUNITY TotalQuantity", Type.GetType("System.Decimal"))
			If dt.Columns("OPPORTUNITY STATUS") Is Nothing Then dt.Columns.Add("OPPORTUNITY STATUS", Type.GetType("System.String"))
			If dt.Columns("OPPORTUNITY STATUSNUM") Is Nothing Then dt.Columns.Add("OPPORTUNITY STATUSNUM", Type.GetType("System.Int32"))

			If dt.Columns("OPPORTUNITY ProductNames") Is Nothing Then dt.Columns.Add("OPPORTUNITY ProductNames", Type.GetType("System.String"))
			If dt.Columns("OPPORTUNITY ProductItemNumbers") Is Nothing Then dt.Columns.Add("OPPORTUNITY ProductItemNumbers", Type.GetType("System.String"))

			If dt.Columns("OPPORTUNITY NAME") Is Nothing Then dt.Columns.Add("OPPORTUNITY NAME", Type.GetType("System.String"))
			If dt.Columns("OPPORTUNITY OPPORTUNITY NAME") Is Nothing Then dt.Columns.Add("OPPORTUNITY OPPORTUNITY NAME", Type.GetType("System.String"))
			If dt.Columns("OPPORTUNITY OPPORTUNITY_NAME") Is Nothing Then dt.Columns.Add("OPPORTUNITY OPPORTUNITY_NAME", Type.GetType("System.String"))

			If dt.Columns("OPPORTUNITY ActivitiesOpen") Is Nothing Then dt.Columns.Add("OPPORTUNITY ActivitiesOpen", Type.GetType("System.Int32"))
			If dt.Columns("OPPORTUNITY ActivitiesClosed") Is Nothing Then dt.Columns.Add("OPPORTUNITY ActivitiesClosed", Type.GetType("System.Int32"))
			If dt.Columns("OPPORTUNITY ActivitiesNext") Is Nothing Then dt.Columns.Add("OPPORTUNITY ActivitiesNext", Type.GetType("System.DateTime"))
			If dt.Columns("OPPORTUNITY ActivitiesLast") Is Nothing Then dt.Columns.Add("OPPORTUNITY ActivitiesLast", Type.GetType("System.DateTime"))

			If dt.Columns("OPPORTUNITY GROSSMARGINPERCENTAGE") Is Nothing Then dt.Columns.Add("OPPORTUNITY GROSSMARGINPERCENTAGE", Type.GetType("System.Decimal"))
			If dt.Columns("OPPORTUNITY ActivitiesClosedPercentage") Is Nothing Then dt.Columns.Add("OPPORTUNITY ActivitiesClosedPercentage", Type.GetType("System.Decimal"))
			If dt.Columns("OPPORTUNITY ActivitiesOpenDuration") Is Nothing Then dt.Columns.Add("OPPORTUNITY ActivitiesOpenDuration", Type.GetType("System.Int32"))
			If dt.Columns("OPPORTUNITY ActivitiesClosedDuration") Is Nothing Then dt.Columns.Add("OPPORTUNITY ActivitiesClosedDuration", Type.GetType("System.Int32"))
			If dt.Columns("OPPORTUNITY ActivitiesClosedPercentageDuration") Is Nothing Then dt.Columns.Add("OPPORTUNITY ActivitiesClosedPercentageDuration", Type.GetType("System.Decimal"))

			' Each descriptor is handled twice: first under its alias or column name, then under
			' its display name. One descriptor can therefore give one or two columns.
			Dim fieldDescriptors = HostFramework.Opportunities.GetFieldDescriptors
			Dim i As Integer
			For i = 0 To fieldDescriptors.Length - 1
				Dim oFieldDescriptor As MutableEntityFieldDescriptor = fieldDescriptors(i)

				' The alias wins when set. For example, ColumnName "X" with Alias "Y" gives
				' "OPPORTUNITY Y", and with no alias it gives "OPPORTUNITY X".
				Dim cName As String = "OPPORTUNITY " & oFieldDescriptor.ColumnName
				If oFieldDescriptor.Alias IsNot Nothing Then cName = "OPPORTUNITY " & oFieldDescriptor.Alias
				If dt.Columns(cName) Is Nothing Then
					' Type.GetType with only a full name resolves types from the core library and
					' the calling assembly. Any other property type falls back to an Object
					' column.
					If Type.GetType(oFieldDescriptor.PropertyType.FullName) Is Nothing Then
						dt.Columns.Add(cName, Type.GetType("System.Object"))
					Else
						dt.Columns.Add(cName, Type.GetType(oFieldDescriptor.PropertyType.FullName))
					End If
				Else
					' A column that already exists is left alone when the display name is
					' "Status". Otherwise its type is checked against the one implied by
					' ACTFieldType.
					Select Case oFieldDescriptor.DisplayName
						Case "Status"
						Case Else
							Dim typeName As String = String.Empty
							' The numeric field type code maps to a .NET type name. A code not
							' listed here leaves typeName empty.
							Select Case oFieldDescriptor.ACTFieldType
								Case 13
									typeName = "System.DateTime"
								Case 15
									typeName = "System.Decimal"
								Case 1
									typeName = "System.String"
								Case 8
									typeName = "System.Decimal"
								Case 10
									typeName = "System.DateTime"
								Case 12
									typeName = "System.DateTime"
								Case 9
									typeName = "System.Decimal"
								Case 16
									typeName = "System.String"
								Case 2
									typeName = "System.String"
								Case 3
									typeName = "System.String"
								Case 5
									typeName = "System.String"
								Case 7
									typeName = "System.Int32"
								Case 17
									typeName = "System.String"
								Case 14
									typeName = "System.Object"
								Case 11
									typeName = "System.DateTime"
								Case 4
									typeName = "System.String"
								Case 6
									typeName = "System.String"
								Case 0
									typeName = "System.Boolean"
							End Select

							' DataColumnCollection name lookup falls back to a case-insensitive
							' match, so the upper-cased name finds the same column. On a mismatch
							' the column is removed with all its row values and then re-added at
							' the end of the collection under cName's own casing.
							If typeName <> dt.Columns(cName.ToString.ToUpper).DataType.FullName Then
								' A column named "OPPORTUNITY OPPORTUNITYID", in any casing, is
								' never removed or retyped.
								If cName.ToUpper <> "OPPORTUNITY OPPORTUNITYID" Then
									dt.Columns.Remove(cName.ToString.ToUpper)
									dt.Columns.Add(cName, Type.GetType(typeName))
								End If
							End If
					End Select
				End If

				' Second pass under the display name, or the column name if there is none. When
				' the display name gives the same name as the first pass, the column now exists,
				' so only the type check below runs.
				If oFieldDescriptor.DisplayName Is Nothing Then
					cName = "OPPORTUNITY " & oFieldDescriptor.ColumnName
				Else
					cName = "OPPORTUNITY " & oFieldDescriptor.DisplayName
				End If
				If dt.Columns(cName) Is Nothing Then
					If Type.GetType(oFieldDescriptor.PropertyType.FullName) Is Nothing Then
						dt.Columns.Add(cName, Type.GetType("System.Object"))
					Else
						dt.Columns.Add(cName, Type.GetType(oFieldDescriptor.PropertyType.FullName))
					End If
				Else
					' Same "Status" exception and type-code mapping as the first pass.
					Select Case oFieldDescriptor.DisplayName
						Case "Status"
						Case Else
							Dim typeName As String = String.Empty
							Select Case oFieldDescriptor.ACTFieldType
								Case 13
									typeName = "System.DateTime"
								Case 15
									typeName = "System.Decimal"
								Case 1
									typeName = "System.String"
								Case 8
									typeName = "System.Decimal"
								Case 10
									typeName = "System.DateTime"
								Case 12
									typeName = "System.DateTime"
								Case 9
									typeName = "System.Decimal"
								Case 16
									typeName = "System.String"
								Case 2
									typeName = "System.String"
								Case 3
									typeName = "System.String"
								Case 5
									typeName = "System.String"
								Case 7
									typeName = "System.Int32"
								Case 17
									typeName = "System.String"
								Case 14
									typeName = "System.Object"
								Case 11
									typeName = "System.DateTime"
								Case 4
									typeName = "System.String"
								Case 6
									typeName = "System.String"
								Case 0
									typeName = "System.Boolean"
							End Select

							If typeName <> dt.Columns(cName.ToString.ToUpper).DataType.FullName Then
								If cName.ToUpper <> "OPPORTUNITY OPPORTUNITYID" Then
									dt.Columns.Remove(cName.ToString.ToUpper)
									dt.Columns.Add(cName, Type.GetType(typeName))
								End If
							End If
					End Select
				End If
			Next

		Catch ex As Exception
			Throw ex
		End Try

	End Sub

	''' <summary>
	''' Adds only the Created, Name and Stage columns, all with the same visibility.
	''' </summary>
	Public Shared Sub AddColumnsForDefaultLayout(HostFramework As ActFramework, GridEx As Janus.Windows.GridEX.GridEX, lVisible As Boolean)

		Try

			' The same string goes in the positions where descriptor-driven columns pass
			' ColumnName and Alias. The integer is passed through as the column's FieldDataType.
			GridExFunctions.GridExColumnCreate(GridEx, CType(12, FieldDataType), "OPPORTUNITY", "CREATE_DATE", "CREATE_DATE", "Created", lVisible)
			GridExFunctions.GridExColumnCreate(GridEx, CType(1, FieldDataType), "OPPORTUNITY", "Opportunity Name", "Opportunity Name", "Name", lVisible)
			GridExFunctions.GridExColumnCreate(GridEx, CType(1, FieldDataType), "OPPORTUNITY", "Stage", "Stage", "Stage", lVisible)
		Catch ex As Exception
			Throw ex
		End Try

	End Sub

	''' <summary>
	''' Delegates with lUpdateCaption set to False.
	''' </summary>
	Public Shared Sub AddColumnsFromFieldDescriptors(HostFramework As ActFramework, GridEx As Janus.Windows.GridEX.GridEX, lVisible As Boolean)
		AddColumnsFromFieldDescriptors(HostFramework, GridEx, lVisible, False)
	End Sub

	''' <summary>
	''' Builds one grid column per opportunity field descriptor, in descriptor order, after a hidden
	''' ID column.
	''' </summary>
	Public Shared Sub AddColumnsFromFieldDescriptors(HostFramework As ActFramework, GridEx As Janus.Windows.GridEX.GridEX, lVisible As Boolean, lUpdateCaption As Boolean)

		Dim MessageHeader As String

		Try
			' The OPPORTUNITYID column is always created hidden, whatever lVisible is.
			GridExFunctions.GridExColumnCreate(GridEx, CType(1, FieldDataType), "OPPORTUNITY", "OPPORTUNITYID", "OPPORTUNITYID", "OPPORTUNITYID", False)

			Dim fieldDescriptors = HostFramework.Opportunities.GetFieldDescriptors
			Dim i As Integer
			For i = 0 To fieldDescriptors.Length - 1

				Dim oFieldDescriptor As MutableEntityFieldDescriptor = fieldDescriptors(i)

				If oFieldDescriptor.DisplayName.ToUpper.Contains("CAD Designed By".ToUpper) Then MessageHeader = ""

				' Each descriptor supplies its type code, column name, alias and display name.
				' Every column gets the same visibility, and lUpdateCaption is forwarded
				' unchanged.
				GridExFunctions.GridExColumnCreate(GridEx, oFieldDescriptor.ACTFieldType, "OPPORTUNITY", oFieldDescriptor.ColumnName, oFieldDescriptor.Alias, oFieldDescriptor.DisplayName, lVisible, lUpdateCaption)

			Next
		Catch ex As Exception
			' Failures reach the caller with their original stack trace.
			Throw
		End Try

	End Sub

	''' <summary>
	''' Adds hidden columns for opportunity product line-item fields to a child grid table.
	''' </summary>
	Public Shared Sub AddColumnsChildFromFieldDescriptors(HostFramework As ActFramework, mGridChildTable As GridEXTable, lVisible As Boolean)

		' With no host framework the table is left unchanged.
		If HostFramework Is Nothing Then
		Else

			Try
				' These descriptors come from the opportunity product manager, so they describe
				' line items rather than the opportunity's own fields.
				Dim mOpportunityFieldDescriptors = HostFramework.Products.OpportunityProductManager.GetMutableEntityFieldDescriptors()

				Dim iFieldDescriptor As Integer
				For iFieldDescriptor = 0 To mOpportunityFieldDescriptors.Length - 1

					Dim mFieldDescriptor As MutableEntityFieldDescriptor = mOpportunityFieldDescriptors(iFieldDescriptor)

					' Columns are keyed by display name. A repeat call adds no duplicates, and a
					' column already present under that key is untouched, including its
					' visibility.
					If mGridChildTable.Columns(mFieldDescriptor.DisplayName) Is Nothing Then

						Dim gridColumn As New GridEXColumn

						gridColumn.Caption = mFieldDescriptor.DisplayName
						gridColumn.FilterEditType = CType(8, FilterEditType)
						If gridColumn.Caption = String.Empty Then gridColumn.Caption = mFieldDescriptor.DisplayName
						' Data binds through the descriptor's Name, while Key and caption use its
						' DisplayName.
						gridColumn.DataMember = mFieldDescriptor.Name
						gridColumn.Key = mFieldDescriptor.DisplayName
						gridColumn.ShowInFieldChooser = True

						' New columns always start hidden but appear in the field chooser, so the
						' user can turn them on.
						gridColumn.Visible = False
						mGridChildTable.Columns.Add(gridColumn)
					End If
				Next

				Dim iChildVisible As Integer = 0
				For Each col As GridEXColumn In mGridChildTable.Columns
					If col.Visible Then
						iChildVisible = 1
						Exit For
					End If
				Next

			Catch ex As Exception
				' Errors are logged and not rethrown, and any columns added before the failure
				' stay in the table.
				LogError.Write(ex, "AddColumnsChildFromFieldDescriptors")
			End Try
		End If
	End Sub

#End Region

End Class
