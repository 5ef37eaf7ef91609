' Shared helpers around the Act! groups framework, with no state of their own: each call takes the
' host application or framework as a parameter. The SetCurrentGroupList overloads all funnel into
' one late-bound call on the application state. GetContacts and GetOpportunities gather record IDs
' from a group list and return either those records or, in reverse mode, every other record.
' GetGroupFieldDescriptorByANY resolves a loose field name by cascading through the single-key
' lookups further down. The file also covers reading group values into DataRows or strings, a
' schema-only GROUP table, merge-field lists and grid column setup.
Imports Gallanex.Common.Utilities

Public Class Groups


	''' <summary>
	''' Set the current group list on the host application. Potentially dangerous, since it destroys the current group list selected by the user.
	''' </summary>
	''' <param name="HostApplication">
	''' Application on which to change the current group list
	''' </param>
	''' <param name="groupList">
	''' Groups that will comprise the current group list
	''' </param>
	''' <remarks></remarks>
	Public Shared Function SetCurrentGroupList(ByVal HostApplication As Act.UI.ActApplication, ByVal groupList As Act.Framework.Groups.GroupList) As Boolean
		' Builds a query with both leading arguments Nothing and type All, then delegates to the
		' three-argument overload.
		Return SetCurrentGroupList(HostApplication, groupList, New Act.UI.UILookupManager.SimpleGroupQuery(Nothing, Nothing, Act.UI.UILookupManager.SimpleGroupQuery.GroupQueryType.All))
	End Function


	''' <summary>
	''' Set the current group list on the host application with a new group query. 
	''' </summary>
	''' <param name="HostApplication">
	''' Application on which to change the current group list
	''' </param>
	''' <param name="groupList">
	''' Groups that will comprise the current group list
	''' </param>
	''' <param name="currentGroupQuery">
	''' Query to save as the current group query
	''' </param>
	''' <remarks></remarks>
	Public Shared Function SetCurrentGroupList(ByVal HostApplication As Act.UI.ActApplication, ByVal groupList As Act.Framework.Groups.GroupList, ByVal currentGroupQuery As Act.UI.UILookupManager.SimpleGroupQuery) As Boolean
		' Delegates with isAllContacts False, so the UI is not switched into "All Contacts" mode.
		Return SetCurrentGroupList(HostApplication, groupList, currentGroupQuery, False)
	End Function


	''' <summary>
	''' Set the current group list on the host application with a new group query, optionally setting the user interface for "All Contacts" mode. 
	''' </summary>
	''' <param name="HostApplication">
	''' Application on which to change the current group list
	''' </param>
	''' <param name="groupList">
	''' Groups that will comprise the current group list
	''' </param>
	''' <param name="currentGroupQuery">
	''' Query to save as the current group query
	''' </param>
	''' <param name="isAllContacts">
	''' If true, optionally sets the graphical user interface in ACT! into "All Contacts" mode
	''' </param>
	''' <remarks></remarks>
	Public Shared Function SetCurrentGroupList(ByVal HostApplication As Act.UI.ActApplication, ByVal groupList As Act.Framework.Groups.GroupList, ByVal currentGroupQuery As Act.UI.UILookupManager.SimpleGroupQuery, ByVal isAllContacts As Boolean) As Boolean
		Try
			' CallByName resolves SetCurrentGroupList on the ApplicationState object by name at
			' run time, so no compile-time signature check happens; a missing member or mismatched
			' arguments surfaces as an exception from this call.
			Call CallByName(HostApplication.ApplicationState, "SetCurrentGroupList", CallType.Method, groupList, _
				currentGroupQuery, _
				isAllContacts)
			' True is returned only when the late-bound call completes; every failure leaves
			' through the rethrow, so the result is never False.
			Return True
		Catch ex As Exception
			Throw ex
		End Try
	End Function

	''' <summary>
	''' Return a list of contacts that is associated with a group i.e.GroupFilter vb code sample
	''' </summary>
	''' <param name="HostFramework"> Framework object </param>
	''' <param name="groupList"> List of groups "Group" to query </param>
	''' <returns cref="Act.Framework.Contacts.ContactList">cContacts</returns>
	''' <remarks></remarks>
	Public Shared Function GetContacts(ByVal HostFramework As Act.Framework.ActFramework, _
	 ByVal groupList As Act.Framework.Groups.GroupList, ByVal lReverseLookup As Boolean) As Act.Framework.Contacts.ContactList
		Try

			' Collects the IDs of all contacts in the listed groups; a contact in several groups,
			' or both dynamic and static in one group, is added once per occurrence.
			Dim arrSelectContactIDs() As System.Guid
			Dim cGroup As Act.Framework.Groups.Group
			Dim ia As Integer = 0

			' The array starts with one slot, and each later ReDim Preserve sets the upper bound
			' to the running count ia, so after n contacts it holds exactly n IDs.
			ReDim arrSelectContactIDs(0)
			For Each cGroup In groupList
				' Each group contributes its query-based contacts here and its static members in
				' the next block; a Nothing result simply skips that part.
				If cGroup.GetContacts(Nothing) Is Nothing = False Then
					For Each cDynaContact As Act.Framework.Contacts.Contact In cGroup.GetContacts(Nothing)
						ReDim Preserve arrSelectContactIDs(ia)
						arrSelectContactIDs(ia) = cDynaContact.ID
						ia = ia + 1
					Next
				End If

				If cGroup.GetStaticContacts(Nothing) Is Nothing = False Then
					For Each cDynaContact As Act.Framework.Contacts.Contact In cGroup.GetStaticContacts(Nothing)
						ReDim Preserve arrSelectContactIDs(ia)
						arrSelectContactIDs(ia) = cDynaContact.ID
						ia = ia + 1
					Next
				End If

			Next

			' Forward mode returns the gathered contacts through the Contacts helper; reverse mode
			' returns every contact in the database that is not among them.
			If lReverseLookup = False Then
				Dim cList As Act.Framework.Contacts.ContactList
				cList = Contacts.GetContactListByIDs(HostFramework, Nothing, arrSelectContactIDs)
				Return cList

			Else

				' Reverse mode loads the complete contact list so each record can be tested
				' against the selected IDs.
				Dim cContactList As Act.Framework.Contacts.ContactList = HostFramework.Contacts.GetContacts(Nothing)

				Dim arrNewContactIDs() As System.Guid
				' The size comes from the contact count. With 100 contacts the upper bound is 100,
				' giving 101 slots.
				ReDim arrNewContactIDs(cContactList.Count)

				Dim iCompareID As Integer = 0
				For Each cContact As Act.Framework.Contacts.Contact In cContactList
					Dim lFound As Boolean = False
					' Linear scan of the selected IDs for each contact, so n database contacts and
					' m selected IDs cost up to n×m comparisons. Example: contacts A, B, C, D with
					' B and D in the groups gives A and C as the result.
					For Each ID As Guid In arrSelectContactIDs
						If ID = cContact.ID Then
							lFound = True
							Exit For
						End If
					Next
					' Only contacts absent from the groups are copied. iCompareID counts them and
					' is the next free slot.
					If lFound = False Then
						Try

							arrNewContactIDs(iCompareID) = cContact.ID
							iCompareID = iCompareID + 1

						Catch ex As Exception
						End Try
					End If
				Next

				' The reverse result is fetched straight from the framework by ID, not through the
				' Contacts helper used in forward mode.
				Dim list As Act.Framework.Contacts.ContactList = HostFramework.Contacts.GetContactsByID(Nothing, arrNewContactIDs)
				Return list

			End If

		Catch ex As Exception
			Throw ex
		End Try

	End Function


	''' <summary>
	''' Return a list of opportunities that is associated with a group i.e.GroupFilter vb code sample
	''' </summary>
	''' <param name="HostFramework"> Framework object </param>
	''' <param name="groupList"> List of groups "Group" to query </param>
	''' <returns cref="Act.Framework.Opportunities.OpportunityList">cOpportinityResult</returns>
	''' <remarks></remarks>
	Public Shared Function GetOpportunities(ByVal HostFramework As Act.Framework.ActFramework, _
	 ByVal groupList As Act.Framework.Groups.GroupList, ByVal lReverseLookup As Boolean) As Act.Framework.Opportunities.OpportunityList
		Try

			' Despite the name, this array holds opportunity IDs. Only GetOpportunities of each
			' group is read; there is no separate static membership pass here.
			Dim arrSelectContactIDs() As System.Guid

			Dim cGroup As Act.Framework.Groups.Group
			Dim ia As Integer = 0

			ReDim arrSelectContactIDs(0)
			For Each cGroup In groupList
				If cGroup.GetOpportunities(Nothing) Is Nothing = False Then
					For Each cDynaOpportunity As Act.Framework.Opportunities.Opportunity In cGroup.GetOpportunities(Nothing)
						ReDim Preserve arrSelectContactIDs(ia)
						arrSelectContactIDs(ia) = cDynaOpportunity.ID
						ia = ia + 1
					Next
				End If
			Next


			' Forward mode returns the gathered opportunities; reverse mode returns every
			' opportunity in the database that none of the groups contain.
			If lReverseLookup = False Then
				Dim cList As Act.Framework.Opportunities.OpportunityList
				cList = Opportunities.GetOpportunityListByIDs(HostFramework, Nothing, arrSelectContactIDs)
				Return cList
			Else

				' Copying into an ArrayList lets Contains do the membership test. Guid.Equals
				' compares the boxed values, so the test works by value.
				Dim arReversedOppIDs As New ArrayList()
				arReversedOppIDs.AddRange(arrSelectContactIDs)

				' Starts with one slot and grows one element per unmatched opportunity via ReDim
				' Preserve. Example: opportunities P, Q, R with Q in a group yields P and R.
				Dim arrNewContactIDs(0) As Guid
				Dim iCompareID As Integer = 0
				For Each cOpportunity As Act.Framework.Opportunities.Opportunity In HostFramework.Opportunities.GetOpportunities(Nothing)
					If arReversedOppIDs.Contains(cOpportunity.ID) = False Then
						ReDim Preserve arrNewContactIDs(iCompareID)

						arrNewContactIDs(iCompareID) = cOpportunity.ID
						iCompareID = iCompareID + 1
					End If
				Next

				' Unlike GetContacts, both modes of this method go through the same Opportunities
				' helper.
				Return Opportunities.GetOpportunityListByIDs(HostFramework, Nothing, arrNewContactIDs)

			End If


		Catch ex As Exception
			Throw ex
		End Try

	End Function

	''' <summary>
	''' Returns an empty DataTable named GROUP whose columns mirror the GROUP table of the database
	''' behind the given OLE DB connection string.
	''' </summary>
	Public Shared Function GetDataTableSchemaOnly(ByVal CurrentConnectionString As String) As DataTable
		Try

			Using conOleDB As New System.Data.OleDb.OleDbConnection
			Dim cmdOleDB As New System.Data.OleDb.OleDbCommand
			Dim dtGridData As DataTable
			Dim dtr As OleDb.OleDbDataReader
			conOleDB.ConnectionString = CurrentConnectionString
			conOleDB.Open()
			cmdOleDB.Connection = conOleDB
			' GROUP is a reserved SQL word, so the table name is bracketed.
			cmdOleDB.CommandText = "SELECT * FROM [GROUP]"
			' SchemaOnly makes the reader return column metadata without fetching rows;
			' GetSchemaTable then yields one row per result column.
			dtr = cmdOleDB.ExecuteReader(CommandBehavior.SchemaOnly)
			dtGridData = dtr.GetSchemaTable()

			Dim cNewTable As New DataTable("GROUP")
			Dim lstDataColumns As New Generic.List(Of DataColumn)

			If dtGridData Is Nothing = False Then
				For Each cDataRow As DataRow In dtGridData.Rows

					Dim sColumn As String = Convert.ToString(cDataRow("ColumnName"))
					' Each schema row supplies the column name and .NET type, and the IsUnique,
					' AllowDBNull and IsAutoIncrement flags copied below.
					Dim cColumn As New DataColumn(sColumn, DirectCast(cDataRow("DataType"), Type))
					cColumn.Unique = CBool(cDataRow("IsUnique"))
					cColumn.AllowDBNull = CBool(cDataRow("AllowDBNull"))
					cColumn.AutoIncrement = CBool(cDataRow("IsAutoIncrement"))
					lstDataColumns.Add(cColumn)
					' If the schema repeats a column name, the first one is kept, since DataTable
					' rejects duplicate column names.
					If cNewTable.Columns(sColumn) Is Nothing = True Then
						cNewTable.Columns.Add(cColumn)
					End If
				Next
			End If

			' Closing the reader before the connection. The Using block also disposes the
			' connection on the exception path.
			dtr.Close()
			conOleDB.Close()

			Return cNewTable
			End Using
		Catch ex As Exception
			Throw ex
		Finally

		End Try
	End Function


	''' <summary>
	''' Writes each non-empty group field into cRow under the column TablePrefix &amp; ColumnName.
	''' For example, prefix "GRP_" and column "NAME" target "GRP_NAME". Failures are logged, never
	''' thrown.
	''' </summary>
	Public Shared Sub PopulateGroupDataRow(ByVal HostFramework As Act.Framework.ActFramework, _
	 ByVal Group As Act.Framework.Groups.Group, ByRef cRow As DataRow, ByVal TablePrefix As String, _
	 ByVal RTFBox As System.Windows.Forms.RichTextBox)

		'--Description:
		'This function populate group fields data value to the data row.
		'If linking to data from other function, please do not delete it in this subroutine
		'If linking to data from other function, please add comments to indicate the function name and linking parameters
		Try
			' This exception is caught by the outer handler and only logged, so a caller passing
			' Nothing gets no exception and an unchanged row.
			If Group Is Nothing = True Then
				Throw New Exception("PopulateGroupDataRow - Group can not be empty")
			End If

			' Each field has its own Try, so one failing field is logged and the loop goes on with
			' the next.
			For Each cField As Act.Framework.Groups.GroupFieldDescriptor In HostFramework.Groups.GetFieldDescriptors()
				Try
					' Fields whose value is Nothing are skipped and leave the row's existing value
					' in place.
					If cField.GetValue(Group) Is Nothing = False Then
					Else
						Continue For
					End If
					Select Case cField.ACTFieldType
						Case Act.Framework.Database.FieldDataType.memo
							' Memo values are converted from RTF to plain text using the caller's
							' RichTextBox. Unlike the default branch, this case does not check
							' that the column exists, so a missing column is logged as a field
							' error.
							cRow(TablePrefix & cField.ColumnName) = Gallanex.Common.Classes.RTF.ConvertRTFtoTXT(CStr(cField.GetValue(Group)), RTFBox)
						Case Act.Framework.Database.FieldDataType.image
							Using cMemoryStream As New System.IO.MemoryStream
								' Late-bound Save on the field value; it succeeds when the value
								' is an image exposing Save(Stream, ImageFormat), and the row
								' receives the bitmap bytes.
								cField.GetValue(Group).Save(cMemoryStream, Drawing.Imaging.ImageFormat.Bmp)
								cRow(TablePrefix & cField.ColumnName) = cMemoryStream.ToArray
							End Using
						Case Else
							' Other types are written only when the target column exists; values
							' with no matching column are silently dropped.
							If cRow.Table.Columns(TablePrefix & cField.ColumnName) Is Nothing = False Then
								cRow(TablePrefix & cField.ColumnName) = cField.GetValue(Group)
							Else

							End If
					End Select
				Catch put As Exception
					LogError.Write(put, "PopulateGroupDataRow:cField")

				End Try
			Next

		Catch ex As Exception
			LogError.Write(ex, "PopulateGroupDataRow")
		End Try
	End Sub

	''' <summary>
	''' Function to retrieve groups
	''' </summary>
	''' <param name="HostFramework"></param>
	''' <param name="cGroupList"></param>
	''' <param name="sEntityName"></param>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Shared Function GetGroups(ByVal HostFramework As Act.Framework.ActFramework, ByVal cGroupList As Act.Framework.Groups.GroupList, ByVal sEntityName As String) As Act.Framework.Groups.GroupList
		Try
			' Opens the selection form prefilled with cGroupList in group mode; the form's
			' SelectedGroups is both the input and the result.
			Dim cFrmSelectGroupCompany As New Gallanex.Common.Views.frmSelectGroupCompany(HostFramework, sEntityName)
			cFrmSelectGroupCompany.SelectedGroups = cGroupList
			cFrmSelectGroupCompany.SelectedEntityType = Gallanex.Common.Views.frmSelectGroupCompany.EntityType.Group
			' Only an OK result returns the selection. Any other dialog result returns Nothing,
			' which callers must tell apart from an empty list.
			If cFrmSelectGroupCompany.ShowDialog = Windows.Forms.DialogResult.OK Then
				Return cFrmSelectGroupCompany.SelectedGroups
			Else
				Return Nothing
			End If
		Catch ex As Exception
			Throw ex

		End Try

	End Function

	''' <summary>
	''' Function to get group field descriptor
	''' This function sequencially checks if the field is Group native field, then Group UDFS
	''' </summary>
	''' <param name="sFieldName">Field name or column name</param>
	''' <returns>Return the GroupFieldDescriptor for success, Otherwise throw the exception</returns>
	''' <remarks></remarks>
	Public Shared Function GetGroupFieldDescriptorByANY(ByVal sFieldName As String, ByVal HostFramework As Act.Framework.ActFramework) As Act.Framework.Groups.GroupFieldDescriptor

		Try

			' An empty name returns Nothing at once, before any prefix handling.
			If sFieldName = String.Empty Then Return Nothing

			Dim cGroupFieldDescriptor As Act.Framework.Groups.GroupFieldDescriptor = Nothing

			' Strips a leading "GROUP " in any case. The first space is the one in the matched
			' prefix, so "Group Name" becomes "Name".
			If sFieldName.ToUpper.StartsWith("GROUP ") = True Then
				sFieldName = sFieldName.Substring(sFieldName.IndexOf(" ") + 1)

			End If

			If sFieldName.ToUpper.StartsWith("TBL_GROUP.") = True Then
				' 10 is the length of "TBL_GROUP.", so "tbl_group.NAME" becomes "NAME".
				sFieldName = sFieldName.Substring(10)

			End If

			Try

				' The label and the name are both upper-cased, so matching ignores case. The five
				' system labels map to fixed database columns, and any other name falls through to
				' the display-name lookup.
				Select Case sFieldName.ToUpper
					Case "Record Creator".ToUpper
						cGroupFieldDescriptor = HostFramework.Groups.GetGroupFieldDescriptor("TBL_GROUP.CREATEUSERNAME", _
						Act.Framework.MutableEntities.FieldNameType.DatabaseColumn)

					Case "Last Edited By".ToUpper
						cGroupFieldDescriptor = HostFramework.Groups.GetGroupFieldDescriptor("TBL_GROUP.EDITUSERNAME", _
						Act.Framework.MutableEntities.FieldNameType.DatabaseColumn)

					Case "Record Manager".ToUpper
						cGroupFieldDescriptor = HostFramework.Groups.GetGroupFieldDescriptor("TBL_GROUP.MANAGERUSERNAME", _
						Act.Framework.MutableEntities.FieldNameType.DatabaseColumn)

					Case "Create Date".ToUpper
						cGroupFieldDescriptor = HostFramework.Groups.GetGroupFieldDescriptor("TBL_GROUP.CREATEDATE", _
						Act.Framework.MutableEntities.FieldNameType.DatabaseColumn)

					Case "Edit Date".ToUpper
						cGroupFieldDescriptor = HostFramework.Groups.GetGroupFieldDescriptor("TBL_GROUP.EDITDATE", _
						Act.Framework.MutableEntities.FieldNameType.DatabaseColumn)
					Case Else
				End Select

				If cGroupFieldDescriptor Is Nothing Then cGroupFieldDescriptor = GetGroupFieldDescriptorByDisplayName(HostFramework, sFieldName)
				If cGroupFieldDescriptor Is Nothing = False Then Return cGroupFieldDescriptor
				If cGroupFieldDescriptor Is Nothing = False Then
					Return cGroupFieldDescriptor
				End If
			Catch ex2 As Exception
			End Try

			' Fallback order after the labels is alias, display name, ColumnName and then
			' descriptor Name. The first non-Nothing result wins, so a name matching an alias
			' beats a different field with the same display name.
			cGroupFieldDescriptor = GetGroupFieldDescriptorByAlias(HostFramework, sFieldName)
			If cGroupFieldDescriptor Is Nothing = False Then Return cGroupFieldDescriptor

			cGroupFieldDescriptor = GetGroupFieldDescriptorByDisplayName(HostFramework, sFieldName)
			If cGroupFieldDescriptor Is Nothing = False Then Return cGroupFieldDescriptor

			cGroupFieldDescriptor = GetGroupieldDescriptorByColumnName(HostFramework, sFieldName)
			If cGroupFieldDescriptor Is Nothing = False Then Return cGroupFieldDescriptor

			cGroupFieldDescriptor = GetGroupFieldDescriptorByDataMember(HostFramework, sFieldName)
			If cGroupFieldDescriptor Is Nothing = False Then Return cGroupFieldDescriptor

			Try

				' For dotted names, the whole string including the dot is compared against
				' ColumnName.
				If sFieldName.IndexOf(".") <> -1 Then
					Dim sTableName As String = sFieldName.Substring(0, sFieldName.IndexOf("."))
					Dim sColumnName As String = sFieldName.Substring(sFieldName.IndexOf(".") + 1)
					If cGroupFieldDescriptor Is Nothing = True Then
						cGroupFieldDescriptor = GetGroupFieldDescriptorByColumnName(HostFramework, sFieldName)
					End If
				End If

				If cGroupFieldDescriptor Is Nothing = True Then
					' These tries use a case-sensitive StartsWith, unlike the upper-cased check at
					' the top of the method.
					If sFieldName.StartsWith("GROUP ") Then
						cGroupFieldDescriptor = GetGroupFieldDescriptorByColumnName(HostFramework, sFieldName.Substring(8))
					End If
				End If

				If cGroupFieldDescriptor Is Nothing = True Then
					If sFieldName.StartsWith("GROUP ") Then
						cGroupFieldDescriptor = GetGroupFieldDescriptorByDataMember(HostFramework, sFieldName.Substring(8))
					End If
				End If

				If cGroupFieldDescriptor Is Nothing = True Then
					If sFieldName.StartsWith("GROUP ") Then
						cGroupFieldDescriptor = GetGroupFieldDescriptorByDisplayName(HostFramework, sFieldName.Substring(8))
					End If
				End If
			Catch

			End Try

			If cGroupFieldDescriptor Is Nothing = False Then
				Return cGroupFieldDescriptor
			Else
				Return Nothing
			End If

		Catch ex As Exception
			' Bare Throw rethrows with the original stack trace. Errors inside the two inner Try
			' blocks never reach it, because they are swallowed there.
			Throw

		End Try


	End Function

	''' <summary>
	''' Linear, case-insensitive scan matching on ColumnName; the first match is returned, or
	''' Nothing.
	''' </summary>
	Public Shared Function GetGroupFieldDescriptorByColumnName(ByVal HostFramework As Act.Framework.ActFramework, ByVal sColumnName As String) As Act.Framework.Groups.GroupFieldDescriptor
		Dim cGroupFieldDescriptor As Act.Framework.Groups.GroupFieldDescriptor

		' The collection is typed Object, so For Each is late-bound and casts each element to
		' GroupFieldDescriptor.
		Dim arFieldDescriptorCollection As Object = HostFramework.Groups.GetFieldDescriptors
		For Each cGroupFieldDescriptor In arFieldDescriptorCollection
			If sColumnName.ToUpper = cGroupFieldDescriptor.ColumnName.ToUpper Then
				Return cGroupFieldDescriptor
			End If
		Next

		Return Nothing

	End Function

	Public Shared Function GetGroupFieldDescriptorByAlias(ByVal HostFramework As Act.Framework.ActFramework, ByVal sAlias As String) As Act.Framework.Groups.GroupFieldDescriptor
		Dim cGroupFieldDescriptor As Act.Framework.Groups.GroupFieldDescriptor

		Dim arFieldDescriptorCollection As Object = HostFramework.Groups.GetFieldDescriptors
		For Each cGroupFieldDescriptor In arFieldDescriptorCollection
			' Descriptors without an alias are skipped, so a Nothing Alias never reaches ToUpper.
			If cGroupFieldDescriptor.Alias Is Nothing = False Then
				If sAlias.ToUpper = cGroupFieldDescriptor.Alias.ToUpper Then
					Return cGroupFieldDescriptor
				End If
			End If
		Next

		Return Nothing

	End Function

	Public Shared Function GetGroupFieldDescriptorByDisplayName(ByVal HostFramework As Act.Framework.ActFramework, ByVal sDisplayName As String) As Act.Framework.Groups.GroupFieldDescriptor
		Dim cGroupFieldDescriptor As Act.Framework.Groups.GroupFieldDescriptor

		Dim arFieldDescriptorCollection As Object = HostFramework.Groups.GetFieldDescriptors
		For Each cGroupFieldDescriptor In arFieldDescriptorCollection
			' AndAlso stops before ToUpper when DisplayName is Nothing.
			If cGroupFieldDescriptor.DisplayName Is Nothing = False AndAlso sDisplayName.ToUpper = cGroupFieldDescriptor.DisplayName.ToUpper Then
				Return cGroupFieldDescriptor
			End If
		Next

		Return Nothing

	End Function
	''' <summary>
	''' Function to get field by data member
	''' </summary>
	''' <param name="HostFramework"></param>
	''' <param name="sDatamember"></param>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Shared Function GetGroupFieldDescriptorByDataMember(ByVal HostFramework As Act.Framework.ActFramework, ByVal sDatamember As String) As Act.Framework.Groups.GroupFieldDescriptor
		Dim cGroupFieldDescriptor As Act.Framework.Groups.GroupFieldDescriptor

		Dim arFieldDescriptorCollection As Object = HostFramework.Groups.GetFieldDescriptors
		For Each cGroupFieldDescriptor In arFieldDescriptorCollection
			' Matches on the descriptor's Name property, the data member, ignoring case.
			If sDatamember.ToUpper = cGroupFieldDescriptor.Name.ToUpper Then
				Return cGroupFieldDescriptor
			End If
		Next

		Return Nothing

	End Function

	''' <summary>
	''' Same ColumnName comparison as GetGroupFieldDescriptorByColumnName;
	''' GetGroupFieldDescriptorByANY uses both.
	''' </summary>
	Public Shared Function GetGroupieldDescriptorByColumnName(ByVal HostFramework As Act.Framework.ActFramework, ByVal sDisplayName As String) As Act.Framework.Groups.GroupFieldDescriptor
		Dim cGroupFieldDescriptor As Act.Framework.Groups.GroupFieldDescriptor

		Dim arFieldDescriptorCollection As Object = HostFramework.Groups.GetFieldDescriptors
		For Each cGroupFieldDescriptor In arFieldDescriptorCollection
			If sDisplayName.ToUpper = cGroupFieldDescriptor.ColumnName.ToUpper Then
				Return cGroupFieldDescriptor
			End If
		Next

		Return Nothing

	End Function

	Public Shared Function GetGroupListByIDs(ByVal HostFramework As Act.Framework.ActFramework, ByVal SortCriteria() As Act.Shared.Collections.SortCriteria, ByVal GroupsKeys() As Guid) As Act.Framework.Groups.GroupList
		' Thin pass-through to the framework; both the sort criteria and the keys go through
		' unchanged.
		Return HostFramework.Groups.GetGroupsByID(SortCriteria, GroupsKeys)
	End Function


    Public Shared Function GetGroupByGuid(ByVal HostFramework As Act.Framework.ActFramework, Guid As Guid) As Act.Framework.Groups.Group
        Try
            ' Wraps the single key in a one-element array and returns the first hit, or Nothing if
            ' there is none.
            Dim list As Act.Framework.Groups.GroupList = HostFramework.Groups.GetGroupsByID(Nothing, New System.Guid() {Guid})
            If list.Count > 0 Then
                Return list(0)
            Else
                Return Nothing
            End If
        Catch ex As Exception
            ' Failures are logged and end in Nothing, so callers cannot tell a lookup error from a
            ' missing group.
            LogError.Write(ex, "GetGroupByGuid")
        End Try
        Return Nothing
    End Function


	Public Shared Function GetGroupMergeFields(ByVal HostFramework As Act.Framework.ActFramework, ByVal lShowColumnNames As Boolean) As ArrayList
		' Only the argument order differs; this delegates to the overload below.
		Return GetGroupMergeFields(lShowColumnNames, HostFramework)
	End Function

	Public Shared Function GetGroupMergeFields(ByVal lShowColumnNames As Boolean, ByVal ACTFM As Act.Framework.ActFramework) As ArrayList
		' Declared as Object, so the Add calls below are late-bound.
		Dim cReturnGroupArrayList As Object

		cReturnGroupArrayList = New ArrayList
		Dim arFieldDescriptors As Act.Framework.ComponentModel.DBFieldDescriptor() = ACTFM.Groups.GetFieldDescriptors
		For Each cGroupFieldDescriptor As Act.Framework.Groups.GroupFieldDescriptor In arFieldDescriptors
			' Descriptors without a display name produce no merge field.
			If Not cGroupFieldDescriptor.DisplayName Is Nothing Then
				If lShowColumnNames = True Then
					' With column names shown, the caption becomes display name plus table and
					' column. Example: display "Name", table "TBL_GROUP", column "NAME" gives
					' "Name [TBL_GROUP.NAME]". The other constructor arguments are the same in
					' both branches.
					cReturnGroupArrayList.Add(New Gallanex.Common.Classes.Objects.ObjectMergeField(cGroupFieldDescriptor.ColumnName, cGroupFieldDescriptor.DisplayName & " [" & cGroupFieldDescriptor.TableName & "." & cGroupFieldDescriptor.ColumnName & "]", cGroupFieldDescriptor.ColumnName, cGroupFieldDescriptor.DisplayName, cGroupFieldDescriptor.Alias, cGroupFieldDescriptor.TableName))
				Else
					cReturnGroupArrayList.Add(New Gallanex.Common.Classes.Objects.ObjectMergeField(cGroupFieldDescriptor.ColumnName, cGroupFieldDescriptor.DisplayName, cGroupFieldDescriptor.ColumnName, cGroupFieldDescriptor.DisplayName, cGroupFieldDescriptor.Alias, cGroupFieldDescriptor.TableName))
				End If
			End If
		Next

		Return cReturnGroupArrayList
	End Function

	''' <summary>
	''' Formats one group field, looked up by descriptor Name only, as a string. An empty result is
	''' replaced by sEmptyReturnStringValue.
	''' </summary>
	Public Shared Function GetTableValue(ByVal HostFramework As Act.Framework.ActFramework, ByVal FieldName As String, ByVal CurrentGroup As Act.Framework.Groups.Group, ByVal sEmptyReturnStringValue As String) As String
		Try
			Dim sReturnString As String = String.Empty
			Dim cGroupFieldDescriptor As Act.Framework.Groups.GroupFieldDescriptor

			Try
				cGroupFieldDescriptor = GetGroupFieldDescriptorByDataMember(HostFramework, FieldName)
			Catch ex As Exception
				' Lookup errors and a missing descriptor both surface as ACTFieldNotFound. The
				' outer handler then replaces it with another ACTFieldNotFound for the same field.
				Throw New ExceptionCustom.ACTFieldNotFound("ACT field was not found: ", FieldName, ACTData.ACTTableName.TBL_GROUP.ToString)
			End Try

			If cGroupFieldDescriptor Is Nothing = True Then
				Throw New ExceptionCustom.ACTFieldNotFound("ACT field was not found: ", FieldName, ACTData.ACTTableName.TBL_GROUP.ToString)
			End If

			Dim sStringField As String = Nothing
			' Nothing assigned to a DateTime gives DateTime.MinValue, and the "= Nothing" tests
			' below compare against that value.
			Dim dDateTime As DateTime = Nothing
			Dim iIntField As Integer = 0
			Dim dDecField As System.Decimal = Nothing
			Dim lBoolField As Boolean = Nothing

			Select Case cGroupFieldDescriptor.ACTFieldType
				Case Act.Framework.Database.FieldDataType.date
					' This date case sits outside its Try, so a conversion failure reaches the
					' outer handler instead of being swallowed like the other cases.
					dDateTime = cGroupFieldDescriptor.GetValue(CurrentGroup)
					Try
						If dDateTime = Nothing Then
							sReturnString = ""
						Else
							sReturnString = dDateTime.ToLongDateString()
						End If
					Catch
					End Try

				' The datetime type also uses ToLongDateString, so the time part is dropped; only
				' fulldate keeps it through CStr.
				Case Act.Framework.Database.FieldDataType.datetime
					Try
						dDateTime = cGroupFieldDescriptor.GetValue(CurrentGroup)
						If dDateTime = Nothing Then
							sReturnString = ""
						Else
							sReturnString = dDateTime.ToLongDateString()
						End If
					Catch
					End Try

				Case Act.Framework.Database.FieldDataType.fulldate
					Try
						dDateTime = cGroupFieldDescriptor.GetValue(CurrentGroup)
						If dDateTime = Nothing Then
							sReturnString = ""
						Else
							sReturnString = CStr(dDateTime)
						End If
					Catch
					End Try

				Case Act.Framework.Database.FieldDataType.itime
					Try
						dDateTime = cGroupFieldDescriptor.GetValue(CurrentGroup)
						If dDateTime = Nothing Then
							sReturnString = ""
						Else
							sReturnString = dDateTime.ToLongTimeString()
						End If
					Catch
					End Try

				Case Act.Framework.Database.FieldDataType.long_text, Act.Framework.Database.FieldDataType.name, Act.Framework.Database.FieldDataType.phone, Act.Framework.Database.FieldDataType.small_text
					Try
						sStringField = cGroupFieldDescriptor.GetValue(CurrentGroup)
						If sStringField = Nothing Then
							sStringField = ""

						Else
							sReturnString = sStringField
						End If
					Catch
					End Try

				Case Act.Framework.Database.FieldDataType.reference_link
					Try
						sStringField = cGroupFieldDescriptor.GetValue(CurrentGroup)
						If sStringField = Nothing Then
							sReturnString = ""
						Else
							sReturnString = sStringField
						End If
					Catch
					End Try

				Case Act.Framework.Database.FieldDataType.link
					Try
						sStringField = cGroupFieldDescriptor.GetValue(CurrentGroup)
						If sStringField = Nothing Then
							sReturnString = ""
						Else
							sReturnString = sStringField
						End If
					Catch
					End Try

				Case Act.Framework.Database.FieldDataType.second
					Try
						iIntField = cGroupFieldDescriptor.GetValue(CurrentGroup)
						' For value types, "= Nothing" means zero, so a value of 0 formats as
						' empty and is then replaced by the caller's default. Money, numeric and
						' percent follow the same rule.
						If iIntField = Nothing Then
							sReturnString = ""
						Else
							sReturnString = iIntField.ToString
						End If
					Catch
					End Try

				Case Act.Framework.Database.FieldDataType.money
					Try
						dDecField = cGroupFieldDescriptor.GetValue(CurrentGroup)
						If dDecField = Nothing Then
							sReturnString = ""
						Else
							' The "c" format uses the current culture's currency symbol and
							' decimals.
							sReturnString = dDecField.ToString("c")
						End If
					Catch
					End Try

				Case Act.Framework.Database.FieldDataType.numeric
					Try
						dDecField = cGroupFieldDescriptor.GetValue(CurrentGroup)
						If dDecField = Nothing Then
							sReturnString = ""
						Else
							sReturnString = dDecField.ToString()
						End If
					Catch
					End Try

				Case Act.Framework.Database.FieldDataType.percent
					Try
						iIntField = cGroupFieldDescriptor.GetValue(CurrentGroup)
						If iIntField = Nothing Then
							sReturnString = ""
						Else
							' Percent is read as an Integer and printed with "d", with no percent
							' sign.
							sReturnString = iIntField.ToString("d")
						End If
					Catch
					End Try

				' Images and types not listed below produce an empty string, which becomes
				' sEmptyReturnStringValue.
				Case Act.Framework.Database.FieldDataType.image

				Case Act.Framework.Database.FieldDataType.memo
					Try
						sStringField = cGroupFieldDescriptor.GetValue(CurrentGroup)
						If sStringField = Nothing Then
							sReturnString = ""
						Else
							sReturnString = sStringField
						End If
					Catch
					End Try

				Case Act.Framework.Database.FieldDataType.code_lookup
					Try
						sStringField = cGroupFieldDescriptor.GetValue(CurrentGroup)
						If sStringField = Nothing Then
							sReturnString = ""
						Else
							sReturnString = sStringField
						End If
					Catch
					End Try

				Case Act.Framework.Database.FieldDataType.boolean
					Try
						lBoolField = cGroupFieldDescriptor.GetValue(CurrentGroup)
						' False is spelled out, so a false boolean never falls back to the default
						' value.
						If lBoolField = False Then
							sReturnString = "False"
						Else
							sReturnString = lBoolField.ToString()
						End If
					Catch
					End Try

				Case Else

					Try

					Catch
					End Try

			End Select

			' Every result, not only memo text, passes through ConvertMEMOtoASC. The empty check
			' is repeated afterwards because the conversion can itself return an empty string.
			If sReturnString = String.Empty Then sReturnString = sEmptyReturnStringValue
			' A throwaway RichTextBox is created and disposed for each call to do the conversion.
			Using cRTFBox As New System.Windows.Forms.RichTextBox
				sReturnString = Gallanex.Common.Classes.RTF.ConvertMEMOtoASC(sReturnString, cRTFBox)
			End Using
			If sReturnString = String.Empty Then sReturnString = sEmptyReturnStringValue
			Return sReturnString

		Catch ex As Exception
			' Any failure here, including formatting or RTF conversion, is reported as a
			' field-not-found error naming TBL_GROUP.
			Throw New ExceptionCustom.ACTFieldNotFound("ACT field was not found: ", FieldName, "TBL_GROUP")
		End Try

	End Function

	''' <summary>
	''' Adds Name, Description and Record Manager columns keyed as "TBL_GROUP.&lt;field&gt;". All
	''' three use the name field type, and all share one visibility flag.
	''' </summary>
	Public Shared Sub AddColumnsForDefaultLayout(ByVal HostFramework As Act.Framework.ActFramework, ByVal GridEx As Janus.Windows.GridEX.GridEX, ByVal lVisible As Boolean)
		Try
			Call Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.name, _
			 ACTData.ACTTableName.TBL_GROUP.ToString, _
			 ACTData.ACTTableName.TBL_GROUP.ToString & "." & Act.Framework.Groups.Group.FieldNames.NAME, _
			 Act.Framework.Groups.Group.FieldNames.NAME, _
			 "Name", lVisible)

			Call Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.name, _
			 ACTData.ACTTableName.TBL_GROUP.ToString, _
			 ACTData.ACTTableName.TBL_GROUP.ToString & "." & Act.Framework.Groups.Group.FieldNames.DESCRIPTION, _
			 Act.Framework.Groups.Group.FieldNames.DESCRIPTION, _
			 "Description", lVisible)

			Call Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.name, _
			 ACTData.ACTTableName.TBL_GROUP.ToString, _
			 ACTData.ACTTableName.TBL_GROUP.ToString & "." & Act.Framework.Groups.Group.FieldNames.RECORDMANAGER, _
			 Act.Framework.Groups.Group.FieldNames.RECORDMANAGER, _
			 "Record Manager", lVisible)

			' Grid styling is applied only after the columns are in place.
			GridEx.GridLines = Janus.Windows.GridEX.GridLines.Both
			GridEx.AlternatingColors = True


		Catch ex As Exception
			Throw ex
		End Try

	End Sub

	Public Shared Sub AddColumnsFromFieldDescriptors(ByVal HostFramework As Act.Framework.ActFramework, ByVal GridEx As Janus.Windows.GridEX.GridEX, ByVal lVisible As Boolean)

		' Named arguments select the four-parameter overload, with captions not updated.
		AddColumnsFromFieldDescriptors(HostFramework:=HostFramework, GridEx:=GridEx, lVisible:=lVisible, lUpdateCaption:=False)

	End Sub

	Public Shared Sub AddColumnsFromFieldDescriptors(ByVal HostFramework As Act.Framework.ActFramework, ByVal GridEx As Janus.Windows.GridEX.GridEX, ByVal lVisible As Boolean, ByVal lUpdateCaption As Boolean)
		Try
			' A hidden GROUPID column is always added first, whatever lVisible says.
			Call Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.name, _
			 ACTData.ACTTableName.TBL_GROUP.ToString, "GROUPID", "GROUPID", "GROUPID", False)

			' Iterates GetGroupFieldDescriptors, not the GetFieldDescriptors used elsewhere in
			' this class. Each column is keyed by DisplayName, with Alias as the next argument.
			For Each cGroupFieldDescriptor As Act.Framework.Groups.GroupFieldDescriptor In HostFramework.Groups.GetGroupFieldDescriptors()
				Call Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, cGroupFieldDescriptor.ACTFieldType, _
				 ACTData.ACTTableName.TBL_GROUP.ToString, _
				 cGroupFieldDescriptor.DisplayName, _
				 cGroupFieldDescriptor.Alias, cGroupFieldDescriptor.DisplayName, lVisible, lUpdateCaption)
			Next

		Catch ex As Exception
			Throw
		End Try
	End Sub
End Class
