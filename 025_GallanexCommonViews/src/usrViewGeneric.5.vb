' Builds the column list of a SQL SELECT for the view's data, in one of two forms: isGroupby False
' gives each expression an "AS [...]" alias named after its data member, and True gives bare
' expressions followed by a space, ready for a GROUP BY list. The string starts with the host
' table's ID columns and one date column. In the SalesManager host it then adds the host
' application's current sort fields, and after that the members used by the chart series, the
' pivot fields and the visible grid columns, in that order. Before appending, each candidate is
' looked for case-insensitively in the text built so far, so an expression already present is not
' added twice. Any exception is logged and the partial string built up to that point is returned.
#Region " Imports "

Imports System.Text.RegularExpressions

Imports Janus.Windows.GridEX
Imports Act.Shared.Collections
Imports Act.Framework
Imports Act.Framework.MutableEntities
Imports Act.Framework.Deals
Imports Act.Framework.Accounts
Imports Act.Framework.Companies
Imports Act.Framework.Implementation
Imports Act.Framework.Contacts
Imports Act.Framework.ToDos

Imports Act.Framework.Groups
Imports Act.Framework.PersonalProfiles
Imports Act.Framework.Activities


Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Data
Imports Gallanex.Common.Views.Macros

Imports Janus.Windows.UI
Imports Janus.Windows.UI.CommandBars

Imports DevExpress.XtraPivotGrid
Imports Gallanex.Common.DocEngine
Imports Gallanex.Common.Views.UC
Imports DevExpress.XtraCharts
Imports Gallanex.Common.Views.UC.pnlViews

Imports DevExpress.XtraGauges
Imports DevExpress.XtraGauges.Core.Base
Imports DevExpress.XtraGauges.Core.Drawing
Imports DevExpress.XtraEditors.Repository


#End Region


Partial Public Class usrViewGeneric
	Inherits System.Windows.Forms.UserControl

#Region " Properties "

	''' <summary>
	''' CurrentHostTableName is only used to fill in a blank JoinTableName. Every later table
	''' decision reads Me.HostTableName, so the two can differ. JoinTableName is matched against the
	''' prefix of grid column data members (for example "CONTACT Last Name") to decide which columns
	''' belong to the joined table.
	''' </summary>
	Private ReadOnly Property GetSelectGroupbyStringfromGridEx(ByVal CurrentHostTableName As Gallanex.Common.Classes.ACTData.ACTTableName, ByVal JoinTableName As String, ByVal isGroupby As Boolean) As String
		Get
			' Accumulates the whole result. Because it is declared outside the Try, the final
			' Return still has the text built before any failure.
			Dim SQLSelectGroupByStringfromGridEx As String = String.Empty

			' Only a blank JoinTableName is defaulted, and only from the parameter. Host tables
			' with no case here, such as Activity, leave it blank, so the later join-prefix test
			' becomes a check for a leading single space.
			If JoinTableName = String.Empty Then
				Select Case CurrentHostTableName
					Case ACTData.ACTTableName.Action
						JoinTableName = "ACTIVITY"
					Case ACTData.ACTTableName.Associations
						JoinTableName = "ASSOCIATIONS"
					Case ACTData.ACTTableName.Attachment
						JoinTableName = "ATTACHMENT"
					Case ACTData.ACTTableName.Contact
						JoinTableName = "CONTACT"
					Case ACTData.ACTTableName.Contact_Contact
						JoinTableName = "CONTACT_CONTACT"
					Case ACTData.ACTTableName.Company
						JoinTableName = "COMPANY"
					Case ACTData.ACTTableName.Group
						JoinTableName = "GROUP"
					Case ACTData.ACTTableName.History
						JoinTableName = "HISTORY"
					Case ACTData.ACTTableName.Note
						JoinTableName = "NOTE"
					Case ACTData.ACTTableName.Opportunity
						JoinTableName = "OPPORTUNITY"
					Case ACTData.ACTTableName.Products
						JoinTableName = "PRODUCTS"
				End Select
			End If

			' Each section below appends to the same string. A failing cast or conversion anywhere
			' skips all later sections, because the Catch ends the building.
			Try

				'**************************************** Start Set up Primary ID's of each host table view
				Select Case HostTableName
					' Contact_Contact is keyed on CONTACTID1 rather than an ID derived from
					' EntityName. Its alias ends in CONTACT_CONTACTID.
					Case ACTData.ACTTableName.Contact_Contact
						If isGroupby = True Then
							SQLSelectGroupByStringfromGridEx = "SELECT [CONTACT_CONTACT].[CONTACTID1] "
						Else
							SQLSelectGroupByStringfromGridEx = "SELECT [CONTACT_CONTACT].[CONTACTID1] AS [CONTACT_CONTACT CONTACT_CONTACTID] "
						End If

					' The table name keeps EntityName's spaces, but the ID column drops them. For
					' an EntityName of "Sales Opportunity" this gives [SALES
					' OPPORTUNITY].[SALESOPPORTUNITYID]. Activity also carries ParentEntityID and
					' ParentEntityName.
					Case ACTData.ACTTableName.Activity
						If isGroupby = True Then
							SQLSelectGroupByStringfromGridEx = "SELECT [" & Me.EntityName.ToUpper & "].[" & Me.EntityName.Replace(" ", "").ToUpper & "ID] , [" & Me.EntityName.ToUpper & "].[ParentEntityID], [" & Me.EntityName.ToUpper & "].[ParentEntityName] "
						Else
							SQLSelectGroupByStringfromGridEx = "SELECT [" & Me.EntityName.ToUpper & "].[" & Me.EntityName.Replace(" ", "").ToUpper & "ID] AS [" & Me.EntityName & " " & Me.EntityName.ToUpper & "ID], [" & Me.EntityName.ToUpper & "].[ParentEntityID] as [" & Me.EntityName.ToUpper & " ParentEntityID], [" & Me.EntityName.ToUpper & "].[ParentEntityName] as [" & Me.EntityName.ToUpper & " ParentEntityName]"

						End If

					' Unlike the other cases, the Action fragment has no leading SELECT keyword
					' and only the ID column. The date section below also adds nothing for Action,
					' so callers must supply the rest of the statement.
					Case ACTData.ACTTableName.Action
						If isGroupby = True Then
							SQLSelectGroupByStringfromGridEx = " [" & Me.EntityName.ToUpper & "].[" & Me.EntityName.Replace(" ", "").ToUpper & "ID] "
						Else
							SQLSelectGroupByStringfromGridEx = " [" & Me.EntityName.ToUpper & "].[" & Me.EntityName.Replace(" ", "").ToUpper & "ID] AS [" & Me.EntityName & " " & Me.EntityName.ToUpper & "ID] "
						End If

					' Company adds its parent ID column, formed as PARENT plus the space-stripped
					' upper-case entity name, for example [COMPANY].[PARENTCOMPANYID].
					Case ACTData.ACTTableName.Company
						If isGroupby = True Then
							SQLSelectGroupByStringfromGridEx = "SELECT [" & Me.EntityName.ToUpper & "].[" & Me.EntityName.Replace(" ", "").ToUpper & "ID], [" & Me.EntityName.ToUpper & "].[PARENT" & Me.EntityName.Replace(" ", "").ToUpper & "ID] "
						Else
							SQLSelectGroupByStringfromGridEx = "SELECT [" & Me.EntityName.ToUpper & "].[" & Me.EntityName.Replace(" ", "").ToUpper & "ID] AS [" & Me.EntityName & " " & Me.EntityName.ToUpper & "ID], [" & Me.EntityName.ToUpper & "].[PARENT" & Me.EntityName.Replace(" ", "").ToUpper & "ID] AS [" & Me.EntityName & " PARENT" & Me.EntityName.ToUpper & "ID]"
						End If

					' Default case example: EntityName "Contact" with isGroupby False gives
					' "SELECT [CONTACT].[CONTACTID] AS [Contact CONTACTID],
					' [CONTACT].[RECORD_MANAGER] AS [Contact RECORD_MANAGER] ".
					Case Else
						If isGroupby = True Then
							SQLSelectGroupByStringfromGridEx = "SELECT [" & Me.EntityName.ToUpper & "].[" & Me.EntityName.Replace(" ", "").ToUpper & "ID], [" & Me.EntityName.ToUpper & "].[RECORD_MANAGER] "
						Else
							SQLSelectGroupByStringfromGridEx = "SELECT [" & Me.EntityName.ToUpper & "].[" & Me.EntityName.Replace(" ", "").ToUpper & "ID] AS [" & Me.EntityName & " " & Me.EntityName.ToUpper & "ID], [" & Me.EntityName.ToUpper & "].[RECORD_MANAGER] AS [" & Me.EntityName & " RECORD_MANAGER] "
						End If
				End Select

				'** CREATE DATE
				Select Case Me.HostTableName

					Case ACTData.ACTTableName.Action
						'Do nothing

					Case ACTData.ACTTableName.Company, ACTData.ACTTableName.Contact
						If isGroupby = True Then
							SQLSelectGroupByStringfromGridEx &= ",  [" & Me.EntityName.ToUpper & "].[CREATE_DATE] "
						Else
							SQLSelectGroupByStringfromGridEx &= ",  [" & Me.EntityName.ToUpper & "].[CREATE_DATE] AS [" & Me.EntityName.ToUpper & " CREATE_DATE] "
						End If

					' History uses START_DATE_TIME as its date column, and Opportunity (below)
					' uses ACTUAL_CLOSE_DATE. All other non-Action hosts use CREATE_DATE.
					Case ACTData.ACTTableName.History
						If isGroupby = True Then
							SQLSelectGroupByStringfromGridEx &= ",  [" & Me.EntityName.ToUpper & "].[START_DATE_TIME] "
						Else
							SQLSelectGroupByStringfromGridEx &= ",  [" & Me.EntityName.ToUpper & "].[START_DATE_TIME] AS [" & Me.EntityName.ToUpper & " START_DATE_TIME] "
						End If

					Case ACTData.ACTTableName.Note
						If isGroupby = True Then
							SQLSelectGroupByStringfromGridEx &= ",  [" & Me.EntityName.ToUpper & "].[CREATE_DATE] "
						Else
							SQLSelectGroupByStringfromGridEx &= ",  [" & Me.EntityName.ToUpper & "].[CREATE_DATE] AS [" & Me.EntityName.ToUpper & " CREATE_DATE] "
						End If

					Case ACTData.ACTTableName.Opportunity
						If isGroupby = True Then
							SQLSelectGroupByStringfromGridEx &= ",  [" & Me.EntityName.ToUpper & "].[ACTUAL_CLOSE_DATE] "
						Else
							SQLSelectGroupByStringfromGridEx &= ",  [" & Me.EntityName.ToUpper & "].[ACTUAL_CLOSE_DATE] AS [" & Me.EntityName.ToUpper & " ACTUAL_CLOSE_DATE] "
						End If

					Case Else
						If isGroupby = True Then
							SQLSelectGroupByStringfromGridEx &= ",  [" & Me.EntityName.ToUpper & "].[CREATE_DATE] "
						Else
							SQLSelectGroupByStringfromGridEx &= ",  [" & Me.EntityName.ToUpper & "].[CREATE_DATE] AS [" & Me.EntityName.ToUpper & " CREATE_DATE] "
						End If
				End Select

				'**************************************** End Setup Primary ID's of each host table view

				'**************************************** Start Add View Sorts columns to the fields
				'Make sure order by stuff is included if the gridex is not visible
				If Me.HostApplicationType = GallanexEnumorators.HostApplicationType.SalesManager Then
					' Only Contact, Company, Group and Opportunity hosts pull sort fields from the
					' host application. Other host tables add nothing in this section.
					Select Case HostTableName
						Case ACTData.ACTTableName.Contact
							' The empty first two branches make a missing current list, or a list
							' with no sort criteria, a no-op rather than a null dereference.
							If HostApplication.ApplicationState.CurrentContactList Is Nothing Then
							ElseIf HostApplication.ApplicationState.CurrentContactList.SortCriteria Is Nothing Then
							Else
								' Each sort criterion's Property is cast to the contact field
								' descriptor. A property of another type throws here, and the
								' outer Catch ends the building.
								For Each sc As SortCriteria In HostApplication.ApplicationState.CurrentContactList.SortCriteria
									Dim FieldName As String = String.Empty
									' The alias is preferred over the display name when present.
									' The chosen name forms "CONTACT <name>", the same naming
									' pattern the grid uses for its data members.
									If (CType(sc.Property, ContactFieldDescriptor)).Alias Is Nothing Then
										FieldName = CType(sc.Property, ContactFieldDescriptor).DisplayName
									Else
										FieldName = CType(sc.Property, ContactFieldDescriptor).Alias
									End If

									Dim SortField As String = String.Empty
									' The "CONTACT <name>" member and its descriptor go to the
									' conversion helper, which returns the SQL column expression.
									' An empty result means the field has no SQL form, and it is
									' skipped below.
									Dim SortMember As String = Gallanex.Common.Data.SQL.ConvertDataMemberForOLEDB2(Me.HostTableName, Me.EntityName, "CONTACT " & FieldName, CType(sc.Property, ContactFieldDescriptor), False, EntityManager)
									If isGroupby = True Then
										SortField = (SortMember & " ")
									Else
										SortField = (SortMember & " AS [CONTACT " & FieldName & "]")
									End If

									If SortMember <> String.Empty Then
										' Duplicate check example: if "[CONTACT].[CREATE_DATE] "
										' is already present from the date section, a sort on the
										' same column with isGroupby True produces the same text
										' and is not appended again.
										If Not SQLSelectGroupByStringfromGridEx.ToUpper.Contains(SortField.ToUpper) Then
											SQLSelectGroupByStringfromGridEx &= "," & SortField
										End If
									End If
								Next sc
							End If
						' Same pattern as the contact case, using the current company list,
						' company field descriptors and the "COMPANY " prefix.
						Case ACTData.ACTTableName.Company
							If HostApplication.ApplicationState.CurrentCompanyList Is Nothing Then
							ElseIf HostApplication.ApplicationState.CurrentCompanyList.SortCriteria Is Nothing Then
							Else
								For Each sc As SortCriteria In HostApplication.ApplicationState.CurrentCompanyList.SortCriteria
									Dim FieldName As String = String.Empty
									If (CType(sc.Property, CompanyFieldDescriptor)).Alias Is Nothing Then

										FieldName = CType(sc.Property, CompanyFieldDescriptor).DisplayName
									Else
										FieldName = CType(sc.Property, CompanyFieldDescriptor).Alias
									End If

									Dim SortField As String = String.Empty
									Dim SortMember As String = Gallanex.Common.Data.SQL.ConvertDataMemberForOLEDB2(Me.HostTableName, Me.EntityName, "COMPANY " & FieldName, CType(sc.Property, CompanyFieldDescriptor), False, EntityManager)
									If isGroupby = True Then
										SortField = (SortMember & " ")
									Else
										SortField = (SortMember & " AS [COMPANY " & FieldName & "]")
									End If
									If SortMember <> String.Empty Then
										If Not SQLSelectGroupByStringfromGridEx.ToUpper.Contains(SortField.ToUpper) Then
											SQLSelectGroupByStringfromGridEx &= "," & SortField
										End If
									End If
								Next sc
							End If
						' Same pattern for groups, with the "GROUP " prefix.
						Case ACTData.ACTTableName.Group
							If HostApplication.ApplicationState.CurrentGroupList Is Nothing Then
							ElseIf HostApplication.ApplicationState.CurrentGroupList.SortCriteria Is Nothing Then
							Else
								For Each sc As SortCriteria In HostApplication.ApplicationState.CurrentGroupList.SortCriteria
									Dim FieldName As String = String.Empty
									If (CType(sc.Property, GroupFieldDescriptor)).Alias Is Nothing Then
										FieldName = CType(sc.Property, GroupFieldDescriptor).DisplayName
									Else
										FieldName = CType(sc.Property, GroupFieldDescriptor).Alias
									End If

									Dim SortField As String = String.Empty
									Dim SortMember As String = Gallanex.Common.Data.SQL.ConvertDataMemberForOLEDB2(Me.HostTableName, Me.EntityName, "GROUP " & FieldName, CType(sc.Property, GroupFieldDescriptor), False, EntityManager)
									If isGroupby = True Then
										SortField = (SortMember & " ")
									Else
										SortField = (SortMember & " AS [GROUP " & FieldName & "]")
									End If
									If SortMember <> String.Empty Then
										If Not SQLSelectGroupByStringfromGridEx.ToUpper.Contains(SortField.ToUpper) Then
											SQLSelectGroupByStringfromGridEx &= "," & SortField
										End If
									End If
								Next sc
							End If
						' Opportunities are cast to the general mutable-entity field descriptor
						' rather than a type-specific one. The prefix is "OPPORTUNITY ".
						Case ACTData.ACTTableName.Opportunity
							If HostApplication.ApplicationState.CurrentOpportunities Is Nothing Then
							ElseIf HostApplication.ApplicationState.CurrentOpportunities.SortCriteria Is Nothing Then
							Else
								For Each sc As SortCriteria In HostApplication.ApplicationState.CurrentOpportunities.SortCriteria
									Dim FieldName As String = String.Empty
									If CType(sc.Property, MutableEntityFieldDescriptor).Alias Is Nothing Then
										FieldName = CType(sc.Property, MutableEntityFieldDescriptor).DisplayName
									Else
										FieldName = CType(sc.Property, MutableEntityFieldDescriptor).Alias
									End If

									Dim SortField As String = String.Empty
									Dim SortMember As String = Gallanex.Common.Data.SQL.ConvertDataMemberForOLEDB2(Me.HostTableName, Me.EntityName, "OPPORTUNITY " & FieldName, CType(sc.Property, MutableEntityFieldDescriptor), False, EntityManager)
									If isGroupby = True Then
										SortField = (SortMember & " ")
									Else
										SortField = (SortMember & " AS [OPPORTUNITY " & FieldName & "]")
									End If
									If SortMember <> String.Empty Then
										If Not SQLSelectGroupByStringfromGridEx.ToUpper.Contains(SortField.ToUpper) Then
											SQLSelectGroupByStringfromGridEx &= "," & SortField
										End If
									End If
								Next sc
							End If
					End Select
				End If

				'**************************************** End Add View Sorts columns to the fields

				' ****************************** Start add Chart Data fields *********************************
				If Me.usrChartGeneric IsNot Nothing Then

					' Chart members are always converted with the Activity table passed as host,
					' whatever the view's own host table is.
					For Each chartSerie As DevExpress.XtraCharts.Series In Me.usrChartGeneric.ChartControl1.Series
						'Add Argument Data Member
						If chartSerie.ArgumentDataMember IsNot Nothing Then
							'Note: We always need Activity Start Date because of the filters and drop downs on the UI
							If chartSerie.ArgumentDataMember.ToString.ToUpper <> "ACTIVITY Start_Date_Time".ToUpper AndAlso chartSerie.ArgumentDataMember <> String.Empty Then
								Dim SQLField As String = String.Empty

								Dim ArgumentMember As String = Gallanex.Common.Data.SQL.ConvertDataMemberForOLEDB2(ACTData.ACTTableName.Activity, Me.EntityName, chartSerie.ArgumentDataMember, Nothing, False, EntityManager)
								If isGroupby = True Then
									SQLField = (ArgumentMember & " ")
								Else
									SQLField = (ArgumentMember & " AS [" & chartSerie.ArgumentDataMember & "]")
								End If

								If ArgumentMember <> String.Empty Then
									If Not SQLSelectGroupByStringfromGridEx.ToUpper.Contains(SQLField.ToUpper) Then
										SQLSelectGroupByStringfromGridEx &= "," & SQLField
									End If
								End If
							End If
						End If

						' Every value member of a series goes through the same conversion, skip
						' rule and duplicate check as the argument member.
						For Each s As String In chartSerie.ValueDataMembers
							If s <> String.Empty AndAlso s.ToUpper <> "ACTIVITY Start_Date_Time".ToUpper Then

								Dim SQLField As String = String.Empty

								Dim ValueMember As String = Gallanex.Common.Data.SQL.ConvertDataMemberForOLEDB2(ACTData.ACTTableName.Activity, Me.EntityName, s, Nothing, False, EntityManager)
								If isGroupby = True Then
									SQLField = (ValueMember & " ")
								Else
									SQLField = (ValueMember & " AS [" & s & "]")
								End If
								If ValueMember <> String.Empty Then
									If Not SQLSelectGroupByStringfromGridEx.ToUpper.Contains(SQLField.ToUpper) Then
										SQLSelectGroupByStringfromGridEx &= "," & SQLField
									End If
								End If

							End If
						Next

						' We create this CountNumericExpression because we need fields start with CountNumericExpression to add to the sql statement
						Try
							' The text between the first "[" and the following "]" is taken as a
							' field name. For "SUM([OPPORTUNITY Total])", "[" is at index 4, so
							' the substring starts at 5 and yields "OPPORTUNITY Total".
							If chartSerie.SummaryFunction <> String.Empty AndAlso chartSerie.SummaryFunction.IndexOf("[") > -1 Then
								' If there is no "]", the computed length is negative and
								' Substring throws. The inner Try logs it and moves on to the next
								' series.
								Dim CountNumericExpression As String = chartSerie.SummaryFunction.Substring(chartSerie.SummaryFunction.IndexOf("[") + 1, chartSerie.SummaryFunction.IndexOf("]") - chartSerie.SummaryFunction.IndexOf("[") - 1)

								If CountNumericExpression.ToUpper <> "ACTIVITY Start_Date_Time".ToUpper Then

									Dim SQLField As String = String.Empty

									Dim SummaryMember As String = Gallanex.Common.Data.SQL.ConvertDataMemberForOLEDB2(ACTData.ACTTableName.Activity, Me.EntityName, CountNumericExpression, Nothing, False, EntityManager)
									If isGroupby = True Then
										SQLField = (SummaryMember & " ")
									Else
										SQLField = (SummaryMember & " AS [" & CountNumericExpression & "]")
									End If

									If SummaryMember <> String.Empty Then
										If Not SQLSelectGroupByStringfromGridEx.ToUpper.Contains(SQLField.ToUpper) Then
											SQLSelectGroupByStringfromGridEx &= "," & SQLField
										End If
									End If
								End If
							End If
						Catch ex As Exception
							' Logging here keeps one bad summary function from aborting the
							' remaining series and sections.
							Gallanex.Common.Utilities.LogError.Write(ex, "Series.SummaryFunction")
						End Try

					Next

				End If
				' ****************************** End add Chart Data fields *********************************


				' ****************************** Start  add Pivot Data fields *********************************
				If Me.usrPivotGeneric IsNot Nothing Then
					' Pivot fields are converted against the Activity table, like the chart
					' members. Fields with an empty name and the Start_Date_Time field are
					' skipped.
					For Each pgField As PivotGridField In Me.usrPivotGeneric.PivotGridControl1.Fields

						If pgField.FieldName <> String.Empty Then
							If pgField.FieldName.ToUpper <> "ACTIVITY Start_Date_Time".ToUpper Then

								If isGroupby = True Then
									' In group-by mode the trailing space is appended before the
									' emptiness test, which is why Trim is needed to recognise an
									' empty conversion.
									Dim SQLField As String = (Gallanex.Common.Data.SQL.ConvertDataMemberForOLEDB2(ACTData.ACTTableName.Activity, Me.EntityName, pgField.FieldName, Nothing, False, EntityManager) & " ")
									If SQLField.Trim <> String.Empty Then
										If Not SQLSelectGroupByStringfromGridEx.ToUpper.Contains(SQLField.ToUpper) Then
											SQLSelectGroupByStringfromGridEx &= ", " & SQLField
										End If
									End If
								Else
									' In alias mode the conversion result itself is tested before
									' the alias is attached. The alias keeps the pivot field's own
									' name so the result column matches the pivot's FieldName.
									Dim DataMember As String = Gallanex.Common.Data.SQL.ConvertDataMemberForOLEDB2(ACTData.ACTTableName.Activity, Me.EntityName, pgField.FieldName, Nothing, False, EntityManager)
									If DataMember <> String.Empty Then
										Dim SQLField As String = (DataMember & " AS [" & pgField.FieldName & "]")
										If SQLField.Trim <> String.Empty Then
											If Not SQLSelectGroupByStringfromGridEx.ToUpper.Contains(SQLField.ToUpper) Then
												SQLSelectGroupByStringfromGridEx &= ", " & SQLField
											End If
										End If
									End If
								End If
							End If 'fieldname <> 
						End If 'Not fieldname; empty

					Next pgField
				End If
				' ****************************** End Add Pivot Data Fields *********************************

				'Add Grid Fields 
				For Index As Integer = 0 To Me.usrGridExGeneric.GridEX.RootTable.Columns.Count - 1
					' Columns are read by display position, so the grid's visual column order sets
					' the order of the appended expressions. Hidden columns are skipped below.
					Dim Column As Janus.Windows.GridEX.GridEXColumn = CType(Me.usrGridExGeneric.GridEX.RootTable.Columns.GetColumnInPosition(Index), GridEXColumn)
					If Column.Visible Then
						' For Action hosts a column is kept if its data member starts with the
						' join table or entity prefix, or if its converted expression starts with
						' the bracketed entity table. Start_Date_Time is excluded.
						If HostTableName = ACTData.ACTTableName.Action Then
							Dim EntityNameFieldName As String = Gallanex.Common.Data.SQL.ConvertDataMemberForOLEDB2(Me.HostTableName, Me.EntityName, Column.DataMember, Column.Tag, False, EntityManager)
							If EntityNameFieldName <> String.Empty AndAlso Not (Column.DataMember.ToString.ToUpper = "ACTIVITY Start_Date_Time".ToUpper) Then
								If ((Column.DataMember.ToUpper.StartsWith(JoinTableName.ToUpper & " ")) Or (Column.DataMember.ToUpper.StartsWith(Me.EntityName.ToUpper & " ")) Or EntityNameFieldName.ToUpper.StartsWith("[" & Me.EntityName.ToUpper & "]")) Then
									If isGroupby = True Then
										Dim EntityNameFieldNamePlus As String = (EntityNameFieldName & " ")
										If Not SQLSelectGroupByStringfromGridEx.ToUpper.Contains(EntityNameFieldNamePlus.ToUpper) Then
											' In group-by mode the existence check uses the
											' expression plus its trailing space, matching the
											' form in which it is appended.
											SQLSelectGroupByStringfromGridEx &= ", " & EntityNameFieldName & " "
										End If
									Else
										Dim EntityNameFieldNameAS As String = (EntityNameFieldName & " AS [" & Column.DataMember & "]")
										If Not SQLSelectGroupByStringfromGridEx.ToUpper.Contains(EntityNameFieldNameAS.ToUpper) Then
											SQLSelectGroupByStringfromGridEx &= ", " & EntityNameFieldName & " AS [" & Column.DataMember & "]"
										End If
									End If
								End If
							End If
						ElseIf HostTableName = ACTData.ACTTableName.Note _
						OrElse HostTableName = ACTData.ACTTableName.History _
						OrElse HostTableName = ACTData.ACTTableName.Contact_Contact Then
							' For Note, History and Contact_Contact the column is converted first,
							' then kept only if its data member carries the join table or entity
							' prefix.
							Dim EntityNameFieldName As String = Gallanex.Common.Data.SQL.ConvertDataMemberForOLEDB2(Me.HostTableName, Me.EntityName, Column.DataMember, Column.Tag, False, EntityManager)

							If EntityNameFieldName <> String.Empty Then
								If ((Column.DataMember.ToUpper.StartsWith(JoinTableName.ToUpper & " ")) Or (Column.DataMember.ToUpper.StartsWith(Me.EntityName.ToUpper & " "))) Then 'changed join ACTIVITY to JoinTableName for Join Table Name
									If HostTableName = ACTData.ACTTableName.Contact_Contact Then 'because join true, this looks like two Name fields (e.g. Last Name, First Name) 
										' Contact_Contact columns are redirected from [CONTACT] to
										' the [CONTACT_1] table reference, so that they are not
										' read from the [CONTACT] reference.
										EntityNameFieldName = EntityNameFieldName.Replace("[CONTACT].[", "[CONTACT_1].[")
									End If

									If isGroupby = True Then
										Dim EntityNameFieldNamePlus As String = (EntityNameFieldName & " ")
										If Not SQLSelectGroupByStringfromGridEx.ToUpper.Contains(EntityNameFieldNamePlus.ToUpper) Then
											SQLSelectGroupByStringfromGridEx &= ", " & EntityNameFieldName & " "
										End If
									Else
										Dim EntityNameFieldNameAS As String = (EntityNameFieldName & " AS [" & Column.DataMember & "]")
										If Not SQLSelectGroupByStringfromGridEx.ToUpper.Contains(EntityNameFieldNameAS.ToUpper) Then
											SQLSelectGroupByStringfromGridEx &= ", " & EntityNameFieldName & " AS [" & Column.DataMember & "]"
										End If
									End If

								End If
							End If
						Else

							' For all other hosts the prefix test comes before conversion, so
							' unrelated columns are never passed to the conversion helper.
							If (Column.DataMember.ToUpper.StartsWith(Me.EntityName.ToUpper & " ") Or Column.DataMember.ToUpper.StartsWith(JoinTableName.ToUpper & " ")) Then
								Dim EntityNameFieldName As String = Gallanex.Common.Data.SQL.ConvertDataMemberForOLEDB2(Me.HostTableName, Me.EntityName, Column.DataMember, Column.Tag, False, EntityManager)

								If EntityNameFieldName <> String.Empty Then
									Dim EntityNameFieldNameAS As String = (EntityNameFieldName & " AS [" & Column.DataMember & "]")

									' These three contact-list data members change only the text
									' used for the duplicate check, to [CONTACT].[CONTACT]. The
									' appended text still comes from the converted expression.
									If Column.DataMember = "CONTACT Contacts - All" Or Column.DataMember = "CONTACT Contacts - No Users" Or Column.DataMember = "CONTACT Contacts - User Only" Then
										If isGroupby = True Then
											EntityNameFieldNameAS = "[CONTACT].[CONTACT] "
										Else
											EntityNameFieldNameAS = "[CONTACT].[CONTACT] AS [CONTACT CONTACT]"
										End If
									End If

									If Not SQLSelectGroupByStringfromGridEx.ToUpper.Contains(EntityNameFieldNameAS.ToUpper) Then
										If isGroupby = True Then
											SQLSelectGroupByStringfromGridEx &= ", " & EntityNameFieldName & " "
										Else
											SQLSelectGroupByStringfromGridEx &= ", " & EntityNameFieldName & " AS [" & Column.DataMember & "]"
										End If
									End If

								End If
							End If
						End If
					End If
				Next

				' Normal exit returns the complete list.
				Return SQLSelectGroupByStringfromGridEx

			Catch ex As Exception
				' Errors are logged rather than raised, so callers receive whatever partial SELECT
				' text was built before the failure.
				Gallanex.Common.Utilities.LogError.Write(ex, "SQLSelectGroupByStringfromGridEx")
			End Try

			' Reached only after an exception. It returns the string as it stood at the point of
			' failure.
			Return SQLSelectGroupByStringfromGridEx

		End Get

	End Property

#End Region

End Class
