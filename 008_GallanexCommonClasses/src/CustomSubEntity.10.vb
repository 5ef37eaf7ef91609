' Fills DataRow cells from Act custom sub-entity records and from the contacts, groups, companies
' and parent entity linked to them, and builds the filters and entity lists used for the parent
' lookup. PopulateCustomSubEntityGallanexRowGridEx is the main path. It walks the grid's root
' columns and dispatches on each column's Tag to the group or company cell fillers, a
' parent-entity lookup, or contact fields, and then copies the item's own fields. The parent
' lookup uses FilterCriteria and GetEntityList from this file. Column names are built from entity
' names plus a descriptor's alias or display name, or come from the GetColumnNameFromDescriptor
' helpers. Some methods log and swallow errors while others rethrow them to the caller.
Imports Act
Imports Act.Framework
Imports Act.Framework.CustomEntities
Imports Act.Framework.Contacts
Imports Act.Framework.Companies
Imports Act.Framework.Database
Imports Act.Framework.Groups
Imports Act.Shared
Imports Act.Shared.Collections

Imports Gallanex.Common
Imports Gallanex.Common.Utilities

Imports Janus.Windows.GridEX
Imports DevExpress.XtraRichEdit
Imports DevExpress.XtraEditors

Imports System.Windows.Forms

Partial Public Class CustomSubEntity


#Region " PopulateCustomSubEntity "
	''' <summary>
	''' Populates Custom Sub Entity Item fields from 
	''' a GridEX Cell Group
	''' </summary>
	''' <param name="HostFramework"></param>
	''' <param name="cRow"></param>
	''' <param name="cColumn"></param>
	''' <param name="cGroupList"></param>
	''' <remarks></remarks>
	Public Shared Sub PopulateCustomSubEntityGallanexCellGroup(ByVal HostFramework As ActFramework, _
														ByRef cRow As DataRow, _
														ByVal cColumn As GridEXColumn, _
														ByVal cGroupList As GroupList)
		Try

			' sVal collects values across every group in the list. For example, groups giving "A"
			' and "B" produce "A; B". If the second group's value is Nothing, the result is "A; ".
			' If the first group's value is Nothing, sVal stays empty.
			Dim sVal As String = String.Empty
			Dim cGroupDescriptor As GroupFieldDescriptor = Nothing
			' The descriptor is found from the column's DataMember. If no descriptor is found, or
			' the list is Nothing, the cell is left as it was.
			cGroupDescriptor = Groups.GetGroupFieldDescriptorByDataMember(HostFramework, cColumn.DataMember)

			If cGroupDescriptor IsNot Nothing Then
				If cGroupList IsNot Nothing Then
					For Each cGroup As Group In cGroupList
						' Date values are not joined. Each group overwrites the cell, so the last
						' group's date is the one that remains, and failed assignments are
						' ignored.
						If cGroupDescriptor.ACTFieldType = FieldDataType.Date Then
							Try
								cRow(cColumn.DataMember) = cGroupDescriptor.GetValue(cGroup)
							Catch ex As Exception
							End Try

						Else
							Dim sTemp As String = CType(cGroupDescriptor.GetValue(cGroup), String)

							If sTemp IsNot Nothing Then
								sVal = sVal + IIf(sVal = String.Empty, "", "; ") + sTemp
							Else
								sVal = sVal + IIf(sVal = String.Empty, "", "; ") + String.Empty
							End If
							' The cell is rewritten on each pass with the running join, so after
							' the loop it holds the full list. An empty join, or a failed
							' assignment, leaves DBNull.
							Try
								If sVal = String.Empty Then
									cRow(cColumn.DataMember) = DBNull.Value
								Else
									cRow(cColumn.DataMember) = sVal
								End If
							Catch ex As Exception
								cRow(cColumn.DataMember) = DBNull.Value
							End Try
						End If
					Next
				End If
			End If

		Catch ex As Exception
			' Errors are logged and not rethrown, so cells written before a failure keep their
			' values.
			Gallanex.Common.Utilities.LogError.Write(ex, "PopulateCustomSubEntityGallanexCellGroup")
		End Try

	End Sub
	''' <summary>
	''' Updates custom sub entity Item DataRow Fields from SubEntity Item
	''' </summary>
	''' <param name="HostFramework"></param>
	''' <param name="cSubEntityItem"></param>
	''' <param name="cRow"></param>
	''' <param name="EntityName"></param>
	''' <remarks></remarks>
	Public Shared Sub PopulateCustomSubEntityDataRow(ByVal HostFramework As ActFramework, _
													ByVal cSubEntityItem As CustomSubEntityGallanex, _
													ByRef cRow As DataRow, _
													ByVal EntityName As String, _
													ByVal RTFBox As RichTextBox)
		Try

			' The manager is resolved from EntityName. If it is Nothing, the row is not touched.
			Dim cEntityManager As CustomEntityManager(Of CustomSubEntityGallanex) = GetEntityManager(HostFramework, EntityName)

			If cEntityManager IsNot Nothing Then

				' The column name is EntityName joined directly to the descriptor's Alias, with no
				' space, or to its DisplayName when Alias is Nothing. For example, "Project" and
				' "Status" give "ProjectStatus". Fields whose value is Nothing are skipped, and
				' columns missing from the table are ignored.
				For Each cDescriptor As CustomEntityFieldDescriptor In cEntityManager.GetCustomEntityFieldDescriptors()

					If TryCast(cDescriptor, CustomEntityFieldDescriptor).GetValue(cSubEntityItem) IsNot Nothing Then

						Select Case cDescriptor.ACTFieldType
							' Rich text is converted to plain text through the RichTextBox passed
							' in by the caller.
							Case FieldDataType.RichText
								If Not (TryCast(cDescriptor, CustomEntityFieldDescriptor).Alias Is Nothing) Then
									' Rich text is written only when the column exists.
									If cRow.Table.Columns(EntityName & cDescriptor.Alias) IsNot Nothing Then
										cRow(EntityName & cDescriptor.Alias) = RTF.ConvertRTFtoTXT(CType(TryCast(cDescriptor, CustomEntityFieldDescriptor).GetValue(cSubEntityItem), String), RTFBox)
									End If
								Else
									If cRow.Table.Columns(EntityName & cDescriptor.DisplayName) IsNot Nothing Then
										cRow(EntityName & cDescriptor.DisplayName) = RTF.ConvertRTFtoTXT(CType(TryCast(cDescriptor, CustomEntityFieldDescriptor).GetValue(cSubEntityItem), String), RTFBox)
									End If
								End If
							Case Else
								If Not (TryCast(cDescriptor, CustomEntityFieldDescriptor).Alias Is Nothing) Then
									If cRow.Table.Columns(EntityName & cDescriptor.Alias) IsNot Nothing Then
										cRow(EntityName & cDescriptor.Alias) = TryCast(cDescriptor, CustomEntityFieldDescriptor).GetValue(cSubEntityItem)
									End If
								Else
									If cRow.Table.Columns(EntityName & cDescriptor.DisplayName) IsNot Nothing Then
										cRow(EntityName & cDescriptor.DisplayName) = TryCast(cDescriptor, CustomEntityFieldDescriptor).GetValue(cSubEntityItem)
									End If
								End If
						End Select
					End If

				Next
			End If

		Catch ex As Exception
			' Failures are logged and swallowed. Columns filled before the failure keep their new
			' values.
			Gallanex.Common.Utilities.LogError.Write(ex, "PopulateCustomSubEntityDataRow")
		End Try
	End Sub
	''' <summary>
	''' Copies each listed descriptor's value into the column named by
	''' GetColumnNameFromDescriptorforSQLViews. Rich text is converted and written without checking
	''' that the column exists, while other types are written only when their column is present. Any
	''' exception is rethrown, which stops the loop at the failing descriptor.
	''' </summary>
	Public Shared Sub PopulateCustomSubEntityGallanexDataRow(ByRef cRow As DataRow, _
														   ByVal cSubEntityItem As CustomSubEntityGallanex, _
														   ByVal SubItemFieldsList As DataList.DataDescriptorCollection, _
														   ByVal RTFBox As RichTextBox)
		Dim sColName As String
		Dim sStringValue As String
		For Each cDesc As CustomEntityFieldDescriptor In SubItemFieldsList
			Try
				If cDesc.GetValue(cSubEntityItem) IsNot Nothing Then
					Select Case cDesc.ACTFieldType
						Case FieldDataType.RichText
							sColName = GetColumnNameFromDescriptorforSQLViews(cDesc)
							cRow(sColName) = RTF.ConvertRTFtoTXT(CType(cDesc.GetValue(cSubEntityItem), String), RTFBox)
						Case Else
							sStringValue = GetColumnNameFromDescriptorforSQLViews(cDesc)
							If cRow.Table.Columns(sStringValue) IsNot Nothing Then
								cRow(sStringValue) = cDesc.GetValue(cSubEntityItem)
							End If
					End Select
				End If
				' AcceptChanges runs after every descriptor, even when the value was Nothing. Once
				' it runs, the row's state is Unchanged, so these writes are not reported as
				' pending edits.
				cRow.AcceptChanges()
			Catch ex As Exception
				Throw
			End Try
		Next

	End Sub
	''' <summary>
	''' lPullContactFields gates the column loop over linked contacts, groups, companies and the
	''' parent entity. lPullEntitytFields gates the copy of the item's own fields. sDataMembers lets
	''' hidden columns be filled when their DataMember appears in it.
	''' </summary>
	Public Shared Sub PopulateCustomSubEntityGallanexRowGridEx(ByVal HostFramework As ActFramework, _
															ByRef cRow As DataRow, _
															ByVal cSubEntityItem As CustomSubEntityGallanex, _
															ByVal lShowActColorRules As Boolean, _
															ByVal GridEX As GridEX, _
															ByVal sDataMembers As String, _
															ByVal lPullContactFields As Boolean, _
															ByVal lPullEntitytFields As Boolean, _
															ByVal SubItemFieldsList As DataList.DataDescriptorCollection, _
															ByVal cEntityManager As CustomEntityManager(Of CustomSubEntityGallanex), _
															ByVal RTFBox As RichTextBox)

		Try

			cRow.BeginEdit()

			' The ID column name repeats the entity name. For example, entity "Project" gives the
			' column "Project ProjectID".
			Dim sColName As String = cEntityManager.ManagedEntity.Name & " " & cEntityManager.ManagedEntity.Name & "ID"
			If Not (cRow.Table.Columns(sColName) Is Nothing) Then
				cRow(sColName) = cSubEntityItem.ID
			End If

			If lPullContactFields Then

				' The three linked lists are fetched once per item and shared by every column in
				' the loop.
				Dim ContactList As ContactList = cSubEntityItem.GetContacts(Nothing)
				Dim GroupList As GroupList = cSubEntityItem.GetGroups(Nothing)
				Dim CompanyList As CompanyList = cSubEntityItem.GetCompanies(Nothing)
				For Each cColumn As GridEXColumn In GridEX.RootTable.Columns

					' IndexOf is a substring test, so a DataMember that appears anywhere inside
					' sDataMembers matches. An empty DataMember returns 0 and always passes.
					If cColumn.Visible Or sDataMembers.IndexOf(cColumn.DataMember) > -1 Then

						' sVal starts empty for each column, so joined values never carry from one
						' column to the next.
						Dim sVal As String = String.Empty

						Select Case cColumn.Tag
							Case ACTData.ACTTableName.TBL_COMPANY.ToString : PopulateCustomSubEntityGallanexCellCompany(HostFramework, cRow, cColumn, CompanyList)
							Case ACTData.ACTTableName.TBL_GROUP.ToString : PopulateCustomSubEntityGallanexCellGroup(HostFramework, cRow, cColumn, GroupList)
							Case ACTData.ACTTableName.TBL_CUSTOM.ToString
								' The parent link is read from the item's ParentEntityID and
								' ParentEntityName fields. Both descriptors must exist for the
								' lookup to run.
								Dim cParentEntityIndex As CustomEntityFieldDescriptor = GetFieldDescriptorByAlias("ParentEntityID", cEntityManager)
								Dim cParentEntityNameDesc As CustomEntityFieldDescriptor = GetFieldDescriptorByAlias("ParentEntityName", cEntityManager)

								If Not (cParentEntityIndex Is Nothing) And Not (cParentEntityNameDesc Is Nothing) Then

									Dim sParentEntityName As String = CType(cParentEntityNameDesc.GetValue(cSubEntityItem), String)

									If Not (sParentEntityName Is Nothing) Then
										' A parent named the same as the item's own entity type is
										' skipped, so only a parent of another entity type is
										' looked up.
										If Not (cEntityManager.ManagedEntity.Name = sParentEntityName) Then
											Dim cParentEntityDescriptor As CustomEntityDescriptor = Nothing
											Dim cSubEntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex) = Nothing
											cParentEntityDescriptor = GetCustomEntityDescriptor(HostFramework, sParentEntityName)

											If Not (cParentEntityDescriptor Is Nothing) Then
												cSubEntityManager = HostFramework.CustomEntities.GetSubEntityManager(Of CustomSubEntityGallanex)(cParentEntityDescriptor)

												If Not (cSubEntityManager Is Nothing) Then
													Dim cSortCriteria As SortCriteria() = Nothing
													Dim sParentEntityID As String = Convert.ToString(cParentEntityIndex.GetValue(cSubEntityItem))
													Dim cFilterCriteria(0) As IFilterCriteria
													' Any failure from here on is logged, including a
													' malformed parent ID string or a rethrow from the
													' field loop below. The parent columns then stay as
													' they were.
													Try

														Dim gParentEntityID As New Guid(sParentEntityID)
														' The filter selects the parent record whose ID
														' equals the parsed Guid. FilterCriteria returns
														' Nothing when the manager has no "ID" descriptor.
														cFilterCriteria(0) = FilterCriteria(cSubEntityManager, "ID", ComparisonFilterCriteria.Operation.EqualTo, New Guid(sParentEntityID))

														Dim cParentEntity As CustomEntityList(Of CustomSubEntityGallanex) = Nothing
														cParentEntity = GetEntityList(cSubEntityManager, cSortCriteria, cFilterCriteria)

														If Not (cParentEntity Is Nothing) Then
															For Each cFieldDescriptor As CustomEntityFieldDescriptor In cSubEntityManager.GetCustomEntityFieldDescriptors()
																cParentEntity.FieldDescriptors.Add(cFieldDescriptor)
															Next

															For Each cParentSubEntityItem As CustomSubEntityGallanex In cParentEntity
																Dim gParentItemID As Guid = cParentSubEntityItem.ID
																' The match compares strings. Guid.ToString gives
																' the lowercase hyphenated form, so the stored
																' parent ID text must be in that same form for any
																' parent fields to be copied.
																If gParentItemID.ToString = sParentEntityID Then
																	For Each cParentEntityFieldDesriptor As CustomEntityFieldDescriptor In cParentEntity.FieldDescriptors
																		Try
																			' Parent columns use GetColumnNameFromDescriptor,
																			' not the SQL-view variant used for the item's own
																			' fields elsewhere. A parent value of Nothing leaves
																			' the cell as it was.
																			sColName = GetColumnNameFromDescriptor(cParentEntityFieldDesriptor)
																			If Not (cRow.Table.Columns(sColName) Is Nothing) Then
																				If Not (cParentEntityFieldDesriptor.GetValue(cParentSubEntityItem) Is Nothing) Then
																					Select Case cParentEntityFieldDesriptor.ACTFieldType
																						Case FieldDataType.RichText
																							cRow(sColName) = RTF.ConvertRTFtoTXT(CType(cParentEntityFieldDesriptor.GetValue(cParentSubEntityItem), String), RTFBox)
																						Case Else
																							cRow(sColName) = cParentEntityFieldDesriptor.GetValue(cParentSubEntityItem)
																					End Select
																				End If
																			End If

																		Catch ex As Exception
																			' This rethrow reaches the catch below, which logs
																			' the error and ends the copy for this column.
																			Throw
																		End Try
																	Next
																End If
															Next
														End If
													Catch ex As Exception
														Gallanex.Common.Utilities.LogError.Write(ex, "PopulateCustomSubEntityGallanexRowGridEx")
													End Try

												End If
											End If
										End If
									End If

								End If

							Case Else

								' All other tags are filled from linked contacts. The inner Select
								' tests the same Tag again, and FLD_CUSTOM, association,
								' attachment, history, note, opportunity and product tags write
								' nothing.
								If ContactList IsNot Nothing Then
									' Contact-driven columns are filled only inside this loop. An
									' item with no linked contacts leaves them untouched.
									For Each c As Contact In ContactList

										Select Case cColumn.Tag

											Case "FLD_CUSTOM"

											Case "WEB_SERVICE"

												Try
													Dim CityCode As String = String.Empty
													CityCode = c.Fields("TBL_CONTACT.BUSINESS_POSTALCODE", True)

													' With a postal code present, the cell gets "none"
													' when lws_Gallanex is off; otherwise sVal stays
													' empty and the cell gets DBNull. A missing or empty
													' postal code gives "n/a".
													If Not CityCode Is Nothing And Not (CityCode = String.Empty) Then
														If Activities.lws_Gallanex Then
														Else
															sVal = "none"
														End If
														If Activities.lws_External_zalnono Then
														End If
													Else
														sVal = "n/a" 'shown as N/A when no lookup location is available.
													End If

													' The cell is rewritten for each contact, but sVal
													' is not reset between contacts. For example, a
													' first contact with no postal code sets "n/a"; a
													' second contact with a postal code while
													' lws_Gallanex is on leaves sVal unchanged, so the
													' cell stays "n/a".
													If sVal = String.Empty Then
														cRow(cColumn.DataMember) = DBNull.Value
													Else
														Try
															cRow(cColumn.DataMember) = sVal
														Catch ex As Exception
														End Try
													End If

												Catch ex As Exception
													' Errors in this branch leave the method through the
													' outer catch, which rethrows them to the caller.
													' This differs from the group and parent paths,
													' which log instead.
													Throw ex
												End Try

											Case ACTData.ACTTableName.TBL_ASSOCIATIONS.ToString
											Case ACTData.ACTTableName.TBL_ATTACHMENT.ToString

											Case ACTData.ACTTableName.TBL_CONTACT.ToString
												Dim cInfo As ContactFieldDescriptor = Nothing
												' The contact descriptor is found from the column's
												' DataMember. When none is found, the cell is
												' untouched.
												cInfo = Contacts.GetContactFieldDescriptorByDataMember(HostFramework, cColumn.DataMember)
												If cInfo IsNot Nothing Then
													' For dates, each contact overwrites the cell, so
													' the last contact's date remains and assignment
													' errors are ignored.
													If cInfo.ACTFieldType = FieldDataType.Date Then
														Try
															cRow(cColumn.DataMember) = cInfo.GetValue(c)
														Catch ex As Exception
														End Try

													Else
														Dim sTemp As String = CType(cInfo.GetValue(c), String)

														If sTemp IsNot Nothing Then
															' Non-date contact values are joined with "; "
															' across contacts, in the same way as the group
															' filler. For example, cities "Lyon" and "Nice"
															' become "Lyon; Nice".
															sVal = sVal + IIf(sVal = String.Empty, "", "; ") + sTemp
														Else
															sVal = sVal + IIf(sVal = String.Empty, "", "; ") + String.Empty
														End If
														Try
															If sVal = String.Empty Then
																cRow(cColumn.DataMember) = DBNull.Value
															Else
																cRow(cColumn.DataMember) = sVal
															End If
														Catch ex As Exception
															' If the joined text cannot be stored, for instance
															' because the column is not a string column, the
															' cell gets DBNull.
															cRow(cColumn.DataMember) = DBNull.Value
														End Try
													End If
												End If
											Case ACTData.ACTTableName.TBL_HISTORY.ToString
											Case ACTData.ACTTableName.TBL_NOTE.ToString
											Case ACTData.ACTTableName.TBL_OPPORTUNITY.ToString
											Case ACTData.ACTTableName.TBL_PRODUCTS.ToString
										End Select
									Next
								End If

						End Select

					End If
				Next

			End If

			' The item's own fields go to columns named with the entity name, a space, then the
			' DisplayName. For example, "Project" and "Status" give "Project Status". Date fields
			' are matched but never written by this loop.
			If lPullEntitytFields Then
				For Each cDesc As CustomEntityFieldDescriptor In SubItemFieldsList
					Try
						If cDesc.GetValue(cSubEntityItem) IsNot Nothing Then
							sColName = cEntityManager.ManagedEntity.Name & " " & cDesc.DisplayName
							If Not (cRow.Table.Columns(sColName) Is Nothing) Then
								Select Case cDesc.ACTFieldType
									Case FieldDataType.RichText
										cRow(sColName) = RTF.ConvertRTFtoTXT(CType(cDesc.GetValue(cSubEntityItem), String), RTFBox)
									Case FieldDataType.Date
									Case Else
										' An empty string is not written; zero, False or a
										' default date are.
										If Not (TypeOf cDesc.GetValue(cSubEntityItem) Is String AndAlso CStr(cDesc.GetValue(cSubEntityItem)) = String.Empty) Then
											cRow(sColName) = cDesc.GetValue(cSubEntityItem)
										End If
								End Select
							End If
						End If
					Catch ex As Exception
						Throw
					End Try
				Next

			End If
		Catch ex As Exception
			' Any failure, including those from the contact and entity-field loops, propagates to
			' the caller.
			Throw ex
		End Try

	End Sub
#End Region

#Region " Filtering CustomSubEntity List "
	''' <summary>
	'''   Combines all Fields Filtered on Modify Date Between Start and End Dates
	'''   into one List
	''' </summary>
	''' <param name="AliasName">The Indexed Field</param>
	''' <returns>IFilterCriteria</returns>
	''' <remarks></remarks>
	Public Shared Function FilterCriteriaDateRange(ByVal EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex), _
													ByVal AliasName As String, _
													ByVal dStartDate As Date, _
													ByVal dEndDate As Date) As IFilterCriteria
		Try

			Dim cFieldDescriptor As CustomEntityFieldDescriptor = Nothing
			' The descriptor is first looked up by alias. If none is found,
			' GetFieldDescriptorByANYString is tried with the same text.
			cFieldDescriptor = GetFieldDescriptorByAlias(AliasName, EntityManager)

			If cFieldDescriptor Is Nothing Then
				'//check datamembers.
				cFieldDescriptor = GetFieldDescriptorByANYString(AliasName, EntityManager)
			End If

			If Not (cFieldDescriptor Is Nothing) Then

				' The date range is inclusive of whatever bounds DateFilterCriteria applies to the
				' start and end dates passed in, and the descriptor found above is the field that
				' is tested.
				Dim cDateRangeCriteria As New DateFilterCriteria(cFieldDescriptor, dStartDate, dEndDate)
				cDateRangeCriteria.UseShortDateTime = True
				Dim cFilterCriteria(0) As IFilterCriteria
				cFilterCriteria(0) = cDateRangeCriteria
				' The single date criterion is wrapped in a FilterClause and returned as an
				' IFilterCriteria. Nothing is returned when no descriptor matches, or after an
				' error is logged.
				Return New FilterClause(cFilterCriteria)

			Else : Return Nothing
			End If

		Catch ex As Exception
			Utilities.LogError.Write(ex, "FilterCriteriaDate")
		End Try

		Return Nothing

	End Function
	''' <summary>
	''' Creates a filter for a given Descriptor
	''' </summary>
	''' <param name="EntityManager"></param>
	''' <param name="AliasName"></param>
	''' <param name="CompareOperator"></param>
	''' <param name="oValue"></param>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Shared Function FilterCriteria(ByVal EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex), _
											ByVal AliasName As String, _
											ByVal CompareOperator As ComparisonFilterCriteria.Operation, _
											ByVal oValue As Object) As IFilterCriteria

		Try

			Dim cFieldDescriptor As CustomEntityFieldDescriptor = Nothing
			' This uses the same two-step descriptor lookup as the date-range filter: first by
			' alias, then through GetFieldDescriptorByANYString.
			cFieldDescriptor = GetFieldDescriptorByAlias(AliasName, EntityManager)

			If cFieldDescriptor Is Nothing Then
				'//check datamembers.
				cFieldDescriptor = GetFieldDescriptorByANYString(AliasName, EntityManager)
			End If

			If Not (cFieldDescriptor Is Nothing) Then

				' The criterion is returned on its own, not wrapped in a clause. Callers place it
				' into an IFilterCriteria array themselves, as the parent lookup does.
				Dim sFilterEquals As New ComparisonFilterCriteria(cFieldDescriptor, CompareOperator, oValue)
				Return sFilterEquals

			Else : Return Nothing
			End If

		Catch ex As Exception
			' Errors are logged and Nothing is returned. Callers must check for Nothing before
			' they use the result.
			Utilities.LogError.Write(ex, "FilterCriteria")
		End Try

		Return Nothing

	End Function
#End Region

	''' <summary>
	''' Fetches the entities matching the sort and filter arrays, then adds each of the manager's
	''' field descriptors to the list's FieldDescriptors. Any error, including a Nothing result from
	''' GetCustomEntities, is rethrown to the caller rather than logged.
	''' </summary>
	Public Shared Function GetEntityList(ByVal EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex), ByVal SortCriteria() As SortCriteria, ByVal FilterCriteria() As IFilterCriteria) As CustomEntityList(Of CustomSubEntityGallanex)

		Try
			Dim cEntityList As CustomEntityList(Of CustomSubEntityGallanex) = Nothing
			cEntityList = EntityManager.GetCustomEntities(SortCriteria, FilterCriteria)

			For Each cDescriptor As CustomEntityFieldDescriptor In EntityManager.GetCustomEntityFieldDescriptors()
				cEntityList.FieldDescriptors.Add(cDescriptor)
			Next

			Return cEntityList

		Catch ex As Exception
			Throw ex
		End Try
	End Function

End Class
