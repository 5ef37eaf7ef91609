' Describes the fields of opportunities, and of their product line items, to three consumers:
' mail-merge field lists, DataTable schemas and Janus GridEX layouts. All members are Shared and
' keep no state between calls. The link between a DataTable and a grid is the naming rule
' "OPPORTUNITY " plus a field's alias, column name or display name, which the table builder and
' the grid builders both use. Every grid builder that can produce an "OPPORTUNITY StatusNum"
' column then attaches the same four-item status value list, so the numeric status shows as the
' framework's preferred status text.
#Region "Imports"

Imports System.Windows.Forms
Imports Gallanex.Common.Classes.Objects
Imports Gallanex.Common.GridEx.GridExFunctions
Imports Gallanex.Common.Utilities
Imports Act.Framework.Database
Imports Janus.Windows.GridEX
#End Region

Partial Public Class Opportunities

	''' <summary>
	''' Builds a fixed list of nine merge fields, one per line-item property, in alphabetical order.
	''' Each entry repeats the property name in its first four arguments and is tagged
	''' "OBJ:Opportunity". Neither argument changes what is returned.
	''' </summary>
	Public Shared Function GetOpportunityLineItemsMergeFields(ByVal lShowColumnNames As Boolean, ByVal ACTFM As Act.Framework.ActFramework) As System.Collections.ArrayList
		Try
			' The list is held in an Object variable, so each Add below is bound at run time and
			' not checked at compile time.
			Dim mMergeFieldsObject As Object = New System.Collections.ArrayList
			mMergeFieldsObject.Add(New ObjectMergeField("Cost", "Cost", "Cost", "Cost", Nothing, "OBJ:Opportunity"))
			mMergeFieldsObject.Add(New ObjectMergeField("Discount", "Discount", "Discount", "Discount", Nothing, "OBJ:Opportunity"))
			mMergeFieldsObject.Add(New ObjectMergeField("ItemNumber", "ItemNumber", "ItemNumber", "ItemNumber", Nothing, "OBJ:Opportunity"))
			mMergeFieldsObject.Add(New ObjectMergeField("Name", "Name", "Name", "Name", Nothing, "OBJ:Opportunity"))
			mMergeFieldsObject.Add(New ObjectMergeField("Position", "Position", "Position", "Position", Nothing, "OBJ:Opportunity"))
			mMergeFieldsObject.Add(New ObjectMergeField("Price", "Price", "Price", "Price", Nothing, "OBJ:Opportunity"))
			mMergeFieldsObject.Add(New ObjectMergeField("ProductID", "ProductID", "ProductID", "ProductID", Nothing, "OBJ:Opportunity"))
			mMergeFieldsObject.Add(New ObjectMergeField("Quantity", "Quantity", "Quantity", "Quantity", Nothing, "OBJ:Opportunity"))
			mMergeFieldsObject.Add(New ObjectMergeField("SubTotal", "SubTotal", "SubTotal", "SubTotal", Nothing, "OBJ:Opportunity"))
			Return mMergeFieldsObject
		Catch ex As Exception
			Throw ex
		End Try
	End Function

	''' <summary>
	''' Adds the opportunity columns to the data table, matching each column's data type
	''' to the field type.
	''' </summary>
	''' <param name="HostFramework">Parent act framework.</param>
	''' <param name="dt">datatable to add too</param>
	Public Shared Sub AddColumnsFromDescriptorsMutable(ByVal HostFramework As Act.Framework.ActFramework, ByVal dt As System.Data.DataTable)
		' Shapes the table in two stages. First it adds a fixed set of computed and summary
		' columns. Then it adds or retypes one or two columns for every opportunity field
		' descriptor. Each fixed column is added only when its name is missing, so calling this
		' again on the same table adds no duplicates.
		Try
			' Add initial columns if not already present
			If dt.Columns("OpportunityID") Is Nothing Then dt.Columns.Add("OpportunityID", Type.GetType("System.Guid"))
			If dt.Columns("OPPORTUNITY AssociatedContacts") Is Nothing Then
				dt.Columns.Add("OPPORTUNITY AssociatedContacts", Type.GetType("System.String"))
			End If
			If dt.Columns("OPPORTUNITY AssociatedGroups") Is Nothing Then dt.Columns.Add("OPPORTUNITY AssociatedGroups", Type.GetType("System.String"))
			If dt.Columns("OPPORTUNITY AssociatedCompanies") Is Nothing Then dt.Columns.Add("OPPORTUNITY AssociatedCompanies", Type.GetType("System.String"))
			If dt.Columns("OPPORTUNITY ContactNames") Is Nothing Then dt.Columns.Add("OPPORTUNITY ContactNames", Type.GetType("System.String"))
			If dt.Columns("OPPORTUNITY CompanyNames") Is Nothing Then dt.Columns.Add("OPPORTUNITY CompanyNames", Type.GetType("System.String"))
			' Quantity totals and the percentage columns below are Decimal, and the activity
			' counts and durations are Int32, so sorting and arithmetic on them are numeric rather
			' than textual.
			If dt.Columns("OPPORTUNITY TotalQuantity") Is Nothing Then dt.Columns.Add("OPPORTUNITY TotalQuantity", Type.GetType("System.Decimal"))
			' STATUS is a String and STATUSNUM an Int32. A descriptor whose display name is
			' "Status" is never retyped below, so this String column keeps its type.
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

			' Each descriptor is handled twice: first under its alias, or its column name when
			' there is no alias, and then under its display name. A grid can therefore bind to
			' either spelling of the same field.
			For Each lField As Act.Framework.MutableEntities.MutableEntityFieldDescriptor In HostFramework.Opportunities.GetFieldDescriptors()
				Dim mColumnName As String = "OPPORTUNITY " & lField.ColumnName
				' Alias wins over ColumnName. For example, a field with alias "Total" produces
				' "OPPORTUNITY Total" whatever its column name is.
				If lField.Alias IsNot Nothing Then mColumnName = "OPPORTUNITY " & lField.Alias
				If dt.Columns(mColumnName) Is Nothing Then
					' Type.GetType with a bare full name only resolves types in the core library
					' or the calling assembly. Any other property type comes back as Nothing, and
					' the column falls back to Object.
					If System.Type.GetType(lField.PropertyType.FullName) Is Nothing Then
						dt.Columns.Add(mColumnName, System.Type.GetType("System.Object"))
					Else
						dt.Columns.Add(mColumnName, System.Type.GetType(lField.PropertyType.FullName))
					End If
				Else
					'NOTE: if status/statusnum then don't add the field - status and status# are treated as a special case and get used twice by grids
					' status is a varchar, statusnum is an int, but both are numeric in our code - so use both names and treat them both the same
					' so that the ACTField can create both via the common GridExColumnCreate/GetFieldFunctionality methods
					Select Case lField.DisplayName
						' A "Status" field is left as it is, because the fixed STATUS and
						' STATUSNUM columns already exist and grids use both names for the same
						' value.
						Case "Status"
							' SKIP - already added
						Case Else
							' Converts the Act field type into a .NET type name for the existing
							' column. Text-like kinds become String, money and decimals become
							' Decimal, dates and timers become DateTime, Integer becomes Int32,
							' Flag becomes Boolean, Binary becomes Object, and any unlisted kind
							' falls back to String.
							Dim mNewDataType As String = String.Empty
							Select Case lField.ACTFieldType
								Case FieldDataType.DateTime : mNewDataType = "System.DateTime"
								Case FieldDataType.Decimal : mNewDataType = "System.Decimal"
								Case FieldDataType.Text : mNewDataType = "System.String"
								Case FieldDataType.CurrencyExchangeRate : mNewDataType = "System.Decimal"
								Case FieldDataType.DateTimeTimeless : mNewDataType = "System.DateTime"
								Case FieldDataType.TimeCreated : mNewDataType = "System.DateTime"
								Case FieldDataType.Currency : mNewDataType = "System.Decimal"
								Case FieldDataType.AutoProgram : mNewDataType = "System.String"
								Case FieldDataType.VarChar : mNewDataType = "System.String"
								Case FieldDataType.AutoTypeAhead : mNewDataType = "System.String"
								Case FieldDataType.AutoIncrement : mNewDataType = "System.String"
								Case FieldDataType.Integer : mNewDataType = "System.Int32"
								Case FieldDataType.CountryPhone : mNewDataType = "System.String"
								Case FieldDataType.Binary : mNewDataType = "System.Object"
								Case FieldDataType.Timer : mNewDataType = "System.DateTime"
								Case FieldDataType.Group : mNewDataType = "System.String"
								Case FieldDataType.AutoTypeAheadList : mNewDataType = "System.String"
								Case FieldDataType.Flag : mNewDataType = "System.Boolean"
								Case Else : mNewDataType = "System.String"
							End Select
							'NOTE: in the Union code of the parent plugin - cGridTotalUnion - we assume everything is a string - so allowing Date formatting (not string)
							' cannot be done for Unions, so transforming to the original string datatype (the original method used in the ColumnCreate in the union)
							If mNewDataType = dt.Columns(mColumnName.ToString.ToUpper).DataType.FullName Then
								'SKIP - same data type
							Else
								' When the mapped type differs from the column's current type, the
								' column is dropped and re-added with the mapped type. The lookup
								' works with the upper-cased name because DataTable column names
								' match without regard to case. Re-adding moves the column to the
								' end of the table and loses any values it held, so call this
								' before filling rows. Example: an existing String column for a
								' Currency field maps to "System.Decimal", which does not equal
								' "System.String", so it is replaced by a Decimal column. The ID
								' column is exempt.
								If mColumnName.ToUpper <> "OPPORTUNITY OPPORTUNITYID" Then
									Debug.Print("***DATATYPETRANS2:" & mColumnName)
									dt.Columns.Remove(mColumnName.ToString.ToUpper)
									dt.Columns.Add(mColumnName, System.Type.GetType(mNewDataType))
								End If
							End If
					End Select
				End If

				' The second name uses the display name, or the column name when there is none. If
				' that name equals the one used in the first pass, the column already has the
				' mapped type and the type comparison skips it.
				If lField.DisplayName Is Nothing Then
					mColumnName = "OPPORTUNITY " & lField.ColumnName
				Else
					mColumnName = "OPPORTUNITY " & lField.DisplayName
				End If
				' The same add-or-retype rules as the first pass apply here, so a field reached
				' under two names ends up with matching types on both columns, except for the
				' "Status" case.
				If dt.Columns(mColumnName) Is Nothing Then
					If System.Type.GetType(lField.PropertyType.FullName) Is Nothing Then
						dt.Columns.Add(mColumnName, System.Type.GetType("System.Object"))
					Else
						dt.Columns.Add(mColumnName, System.Type.GetType(lField.PropertyType.FullName))
					End If
				Else
					'NOTE: if status/statusnum then don't add the field - status and status# are treated as a special case and get used twice by grids
					' status is a varchar, statusnum is an int, but both are numeric in our code - so use both names and treat them both the same
					' so that the ACTField can create both via the common GridExColumnCreate/GetFieldFunctionality methods
					Select Case lField.DisplayName
						Case "Status"
							' SKIP - already added
						Case Else
							Dim mNewDataType As String = String.Empty
							Select Case lField.ACTFieldType
								Case FieldDataType.DateTime : mNewDataType = "System.DateTime"
								Case FieldDataType.Decimal : mNewDataType = "System.Decimal"
								Case FieldDataType.Text : mNewDataType = "System.String"
								Case FieldDataType.CurrencyExchangeRate : mNewDataType = "System.Decimal"
								Case FieldDataType.DateTimeTimeless : mNewDataType = "System.DateTime"
								Case FieldDataType.TimeCreated : mNewDataType = "System.DateTime"
								Case FieldDataType.Currency : mNewDataType = "System.Decimal"
								Case FieldDataType.AutoProgram : mNewDataType = "System.String"
								Case FieldDataType.VarChar : mNewDataType = "System.String"
								Case FieldDataType.AutoTypeAhead : mNewDataType = "System.String"
								Case FieldDataType.AutoIncrement : mNewDataType = "System.String"
								Case FieldDataType.Integer : mNewDataType = "System.Int32"
								Case FieldDataType.CountryPhone : mNewDataType = "System.String"
								Case FieldDataType.Binary : mNewDataType = "System.Object"
								Case FieldDataType.Timer : mNewDataType = "System.DateTime"
								Case FieldDataType.Group : mNewDataType = "System.String"
								Case FieldDataType.AutoTypeAheadList : mNewDataType = "System.String"
								Case FieldDataType.Flag : mNewDataType = "System.Boolean"
								Case Else : mNewDataType = "System.String"
							End Select
							'NOTE: in the Union code of the parent plugin - cGridTotalUnion - we assume everything is a string - so allowing Date formatting (not string)
							' cannot be done for Unions, so transforming to the original string datatype (the original method used in the ColumnCreate in the union)
							If mNewDataType = dt.Columns(mColumnName.ToString.ToUpper).DataType.FullName Then
								'SKIP - same data type
							Else
								If mColumnName.ToUpper <> "OPPORTUNITY OPPORTUNITYID" Then
									Debug.Print("***DATATYPETRANS2:" & mColumnName)
									dt.Columns.Remove(mColumnName.ToString.ToUpper)
									dt.Columns.Add(mColumnName, System.Type.GetType(mNewDataType))
								End If
							End If
					End Select
				End If
			Next

		Catch ex As Exception
			' Any failure, including a retype whose mapped type cannot be resolved, is passed back
			' to the caller. Columns added before the failure stay in the table.
			Throw ex
		End Try
	End Sub
	''' <summary>
	''' Provides a default layout for the opportunity object.
	''' </summary>
	''' <param name="HostFramework">Parent act framework.</param>
	''' <param name="GridEx">Parent grid.</param>
	''' <param name="lVisible">Whether the columns are visible.</param>
	Public Shared Sub AddColumnsForDefaultLayout(ByVal HostFramework As Act.Framework.ActFramework,
			  ByVal GridEx As Janus.Windows.GridEX.GridEX,
			  ByVal lVisible As Boolean)
		' Builds a fixed starter layout of ten columns: contact, company, record manager, name,
		' stage, status and the two totals. All of them get the same visibility flag. The
		' framework is read only to get the status captions.
		Try
			GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.VarChar, "OPPORTUNITY", "OPPORTUNITY Contact", "Contact", "Contact", lVisible)
			' Contact is widened to 150 pixels and shown as a link. This happens only if
			' GridExColumnCreate actually produced a column with this key.
			If Not GridEx.RootTable.Columns("OPPORTUNITY Contact") Is Nothing Then
				GridEx.RootTable.Columns("OPPORTUNITY Contact").Width = 150
				GridEx.RootTable.Columns("OPPORTUNITY Contact").ColumnType = ColumnType.Link
			End If
			GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.VarChar, "OPPORTUNITY", "OPPORTUNITY Company", "Company", "Company", lVisible)
			GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.VarChar, "OPPORTUNITY", "OPPORTUNITY Record Manager", "Record Manager", "Record Manager", lVisible)
			GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.VarChar, "OPPORTUNITY", "OPPORTUNITY Opportunity_Name", "Opportunity Name", "Name", lVisible)
			' The ellipsis button and link styling apply only when the root table holds a column
			' keyed "OPPORTUNITY Name". If no such key exists, this block does nothing.
			If Not GridEx.RootTable.Columns("OPPORTUNITY Name") Is Nothing Then
				GridEx.RootTable.Columns("OPPORTUNITY Name").ButtonDisplayMode = Janus.Windows.GridEX.CellButtonDisplayMode.AlwaysVisibleOnMouseOver
				GridEx.RootTable.Columns("OPPORTUNITY Name").ButtonStyle = Janus.Windows.GridEX.ButtonStyle.Ellipsis
				GridEx.RootTable.Columns("OPPORTUNITY Name").ColumnType = ColumnType.Link
			End If
			GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.VarChar, "OPPORTUNITY", "OPPORTUNITY Stage", "Stage", "Stage", lVisible)
			' Status is created as a VarChar column, but the value list below maps the stored enum
			' values to display text.
			GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.VarChar, "OPPORTUNITY", "OPPORTUNITY StatusNum", "StatusNum", "Status", lVisible)
			If Not GridEx.RootTable.Columns("OPPORTUNITY StatusNum") Is Nothing Then
				GridEx.RootTable.Columns("OPPORTUNITY StatusNum").HasValueList = True
				' The list is cleared first, so calling this again on the same grid does not leave
				' duplicate status entries.
				GridEx.RootTable.Columns("OPPORTUNITY StatusNum").ValueList.Clear()
				' The captions come from the framework's preferred status strings, so they follow
				' the database's own wording for Pending, Won, Lost and Cancelled.
				Dim mStatusOpen As String = HostFramework.Opportunities.GetPreferredStatusString(Act.Framework.Opportunities.OpportunityStatus.Pending)
				Dim mStatusClosedWon As String = HostFramework.Opportunities.GetPreferredStatusString(Act.Framework.Opportunities.OpportunityStatus.Won)
				Dim mStatusClosedLost As String = HostFramework.Opportunities.GetPreferredStatusString(Act.Framework.Opportunities.OpportunityStatus.Lost)
				Dim mStatusClosedCanceled As String = HostFramework.Opportunities.GetPreferredStatusString(Act.Framework.Opportunities.OpportunityStatus.Cancelled)
				' Each item pairs an OpportunityStatus enum value with its caption. A cell holding
				' the Won value therefore shows the Won caption.
				Dim mStatusOpenItem As New GridEXValueListItem(Act.Framework.Opportunities.OpportunityStatus.Pending, mStatusOpen)
				Dim mStatusClosedWonItem As New GridEXValueListItem(Act.Framework.Opportunities.OpportunityStatus.Won, mStatusClosedWon)
				Dim mStatusClosedLostItem As New GridEXValueListItem(Act.Framework.Opportunities.OpportunityStatus.Lost, mStatusClosedLost)
				Dim mStatusClosedCanceledItem As New GridEXValueListItem(Act.Framework.Opportunities.OpportunityStatus.Cancelled, mStatusClosedCanceled)
				GridEx.RootTable.Columns("OPPORTUNITY StatusNum").ValueList.Add(mStatusOpenItem)
				GridEx.RootTable.Columns("OPPORTUNITY StatusNum").ValueList.Add(mStatusClosedWonItem)
				GridEx.RootTable.Columns("OPPORTUNITY StatusNum").ValueList.Add(mStatusClosedLostItem)
				GridEx.RootTable.Columns("OPPORTUNITY StatusNum").ValueList.Add(mStatusClosedCanceledItem)
			End If
			' Both totals are created as Currency, which lets GridExColumnCreate apply money
			' handling rather than text.
			GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.Currency, "OPPORTUNITY", "OPPORTUNITY Total", "Total", "Total", lVisible)
			GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.Currency, "OPPORTUNITY", "OPPORTUNITY Weighted_Total", "Weighted_Total", "Weighted", lVisible)
		Catch ex As Exception
			Throw ex
		End Try
	End Sub
	''' <summary>
	''' Keeps the grid's existing captions by passing False for the caption-update flag.
	''' </summary>
	Public Shared Sub AddColumnsFromFieldDescriptors(ByVal HostFramework As Act.Framework.ActFramework,
										ByVal GridEx As Janus.Windows.GridEX.GridEX,
										ByVal lVisible As Boolean)
		AddColumnsFromFieldDescriptors(HostFramework, GridEx, lVisible, False)

	End Sub
	''' <summary>
	''' Adds one grid column for each opportunity field descriptor, plus a hidden ID column. Each
	''' column is named from the field's column name, alias and display name, so the grid lines up
	''' with tables built by AddColumnsFromDescriptorsMutable. The lUpdateCaption flag is passed
	''' through to GridExColumnCreate for every field.
	''' </summary>
	Public Shared Sub AddColumnsFromFieldDescriptors(ByVal HostFramework As Act.Framework.ActFramework,
										ByVal GridEx As Janus.Windows.GridEX.GridEX,
										ByVal lVisible As Boolean,
										ByVal lUpdateCaption As Boolean)
		Try
			' The ID column is always created hidden, whatever lVisible says, so rows can be
			' identified without showing the key.
			GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.VarChar, "OPPORTUNITY", "OPPORTUNITYID", "OPPORTUNITYID", "OPPORTUNITYID", False)
			For Each lField As Act.Framework.MutableEntities.MutableEntityFieldDescriptor In HostFramework.Opportunities.GetFieldDescriptors()
				GridExColumnCreate(GridEx, lField.ACTFieldType, "OPPORTUNITY", lField.ColumnName, lField.Alias, lField.DisplayName, lVisible, lUpdateCaption)
			Next
			' This check runs after the loop, so the value list is attached only if some
			' descriptor produced the StatusNum key. Clearing first stops items piling up when the
			' layout is rebuilt.
			If Not GridEx.RootTable.Columns("OPPORTUNITY StatusNum") Is Nothing Then
				GridEx.RootTable.Columns("OPPORTUNITY StatusNum").HasValueList = True
				GridEx.RootTable.Columns("OPPORTUNITY StatusNum").ValueList.Clear()
				Dim mStatusOpen As String = HostFramework.Opportunities.GetPreferredStatusString(Act.Framework.Opportunities.OpportunityStatus.Pending)
				Dim mStatusClosedWon As String = HostFramework.Opportunities.GetPreferredStatusString(Act.Framework.Opportunities.OpportunityStatus.Won)
				Dim mStatusClosedLost As String = HostFramework.Opportunities.GetPreferredStatusString(Act.Framework.Opportunities.OpportunityStatus.Lost)
				Dim mStatusClosedCanceled As String = HostFramework.Opportunities.GetPreferredStatusString(Act.Framework.Opportunities.OpportunityStatus.Cancelled)
				Dim mStatusOpenItem As New GridEXValueListItem(Act.Framework.Opportunities.OpportunityStatus.Pending, mStatusOpen)
				Dim mStatusClosedWonItem As New GridEXValueListItem(Act.Framework.Opportunities.OpportunityStatus.Won, mStatusClosedWon)
				Dim mStatusClosedLostItem As New GridEXValueListItem(Act.Framework.Opportunities.OpportunityStatus.Lost, mStatusClosedLost)
				Dim mStatusClosedCanceledItem As New GridEXValueListItem(Act.Framework.Opportunities.OpportunityStatus.Cancelled, mStatusClosedCanceled)
				GridEx.RootTable.Columns("OPPORTUNITY StatusNum").ValueList.Add(mStatusOpenItem)
				GridEx.RootTable.Columns("OPPORTUNITY StatusNum").ValueList.Add(mStatusClosedWonItem)
				GridEx.RootTable.Columns("OPPORTUNITY StatusNum").ValueList.Add(mStatusClosedLostItem)
				GridEx.RootTable.Columns("OPPORTUNITY StatusNum").ValueList.Add(mStatusClosedCanceledItem)
			End If


		Catch ex As Exception
			' A bare Throw passes the exception on with its original stack trace.
			Throw
		End Try
	End Sub
	''' <summary>
	''' Adds hidden columns to a child table for every product line-item field the grid does not
	''' already have. Each column is keyed and captioned by display name and bound to the field's
	''' Name. It is offered in the field chooser with a checked-combo filter, so users can show it
	''' when they want it.
	''' </summary>
	Public Shared Sub AddColumnsChildFromFieldDescriptors(ByVal HostFramework As Act.Framework.ActFramework,
										ByVal mGridChildTable As Janus.Windows.GridEX.GridEXTable,
										ByVal lVisible As Boolean)

		' With no framework there are no descriptors to read, so the table is left untouched.
		If HostFramework Is Nothing Then Exit Sub

		Try

			For Each lField As Act.Framework.MutableEntities.MutableEntityFieldDescriptor In HostFramework.Products.OpportunityProductManager.GetMutableEntityFieldDescriptors
				' The key is the display name. A column with that key is never replaced, which
				' makes repeated calls add only fields that are new.
				If mGridChildTable.Columns(lField.DisplayName) Is Nothing Then
					Dim mColumn As New GridEXColumn
					mColumn.Caption = lField.DisplayName
					mColumn.FilterEditType = FilterEditType.CheckedComboBox
					If mColumn.Caption = String.Empty Then mColumn.Caption = lField.DisplayName
					' Binding uses the field's Name rather than its display name, so the data
					' source must expose members under those names.
					mColumn.DataMember = lField.Name
					mColumn.Key = lField.DisplayName
					mColumn.ShowInFieldChooser = True
					mColumn.Visible = False
					mGridChildTable.Columns.Add(mColumn)
				End If
			Next

		Catch ex As Exception
			' Unlike the other builders, this one logs errors and swallows them. Columns added
			' before the failure remain, and the caller sees no exception.
			LogError.Write(ex, "AddColumnsChildFromFieldDescriptors")
		End Try

	End Sub
	''' <summary>
	''' Adds columns for all opportunity fields to the grid.
	''' </summary>
	''' <param name="HostFramework">Parent act framework.</param>
	''' <param name="GridEx">Parent grid.</param>
	Public Shared Sub AddColumnsFromACTFieldDefinitions(ByVal HostFramework As Act.Framework.ActFramework, _
			  ByVal GridEx As Janus.Windows.GridEX.GridEX)
		' Like AddColumnsFromFieldDescriptors, but each field is named from its Name with an empty
		' table prefix and no alias, and the visibility and caption arguments are left to
		' GridExColumnCreate's defaults.
		Try
			' The hidden ID column is created before the field loop, with the same arguments as in
			' AddColumnsFromFieldDescriptors.
			GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.VarChar, "OPPORTUNITY", "OPPORTUNITYID", "OPPORTUNITYID", "OPPORTUNITYID", False)
			For Each lField As Act.Framework.MutableEntities.MutableEntityFieldDescriptor In HostFramework.Opportunities.GetFieldDescriptors()
				GridExColumnCreate(GridEx, lField.ACTFieldType, "", lField.Name, Nothing, lField.DisplayName)
			Next
			' The value list is attached only if a column keyed "OPPORTUNITY StatusNum" exists
			' after the loop. Otherwise the status captions are never requested.
			If Not GridEx.RootTable.Columns("OPPORTUNITY StatusNum") Is Nothing Then
				GridEx.RootTable.Columns("OPPORTUNITY StatusNum").HasValueList = True
				GridEx.RootTable.Columns("OPPORTUNITY StatusNum").ValueList.Clear()
				Dim mStatusOpen As String = HostFramework.Opportunities.GetPreferredStatusString(Act.Framework.Opportunities.OpportunityStatus.Pending)
				Dim mStatusClosedWon As String = HostFramework.Opportunities.GetPreferredStatusString(Act.Framework.Opportunities.OpportunityStatus.Won)
				Dim mStatusClosedLost As String = HostFramework.Opportunities.GetPreferredStatusString(Act.Framework.Opportunities.OpportunityStatus.Lost)
				Dim mStatusClosedCanceled As String = HostFramework.Opportunities.GetPreferredStatusString(Act.Framework.Opportunities.OpportunityStatus.Cancelled)
				Dim mStatusOpenItem As New GridEXValueListItem(Act.Framework.Opportunities.OpportunityStatus.Pending, mStatusOpen)
				Dim mStatusClosedWonItem As New GridEXValueListItem(Act.Framework.Opportunities.OpportunityStatus.Won, mStatusClosedWon)
				Dim mStatusClosedLostItem As New GridEXValueListItem(Act.Framework.Opportunities.OpportunityStatus.Lost, mStatusClosedLost)
				Dim mStatusClosedCanceledItem As New GridEXValueListItem(Act.Framework.Opportunities.OpportunityStatus.Cancelled, mStatusClosedCanceled)
				GridEx.RootTable.Columns("OPPORTUNITY StatusNum").ValueList.Add(mStatusOpenItem)
				GridEx.RootTable.Columns("OPPORTUNITY StatusNum").ValueList.Add(mStatusClosedWonItem)
				GridEx.RootTable.Columns("OPPORTUNITY StatusNum").ValueList.Add(mStatusClosedLostItem)
				GridEx.RootTable.Columns("OPPORTUNITY StatusNum").ValueList.Add(mStatusClosedCanceledItem)
			End If


		Catch ex As Exception
			' Errors go back to the caller with their original stack trace. Columns created before
			' the failure stay in the grid.
			Throw
		End Try
	End Sub

End Class
