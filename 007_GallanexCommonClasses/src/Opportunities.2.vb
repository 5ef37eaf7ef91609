' Helpers for Act opportunities: they fetch opportunities by ID, turn rows of a Janus grid into
' contact lookups, show pickers for groups, companies and contacts, and add product line items to
' a DataTable that backs a grid. Every retrieval function calls
' HostFramework.Opportunities.GetOpportunities with a Guid array, and CreateLookupGridEx builds on
' GetOpportunityListByGuid. When SetCurrent is true, CreateLookupGridEx and
' GetCurrentActivityContacts push their contact list into the running Act application through
' CommonPlugin.ACTAPP. AddContactToOpportunity wires oformPicker_Activated to its dialog so that
' extra contact columns appear in the picker list. Most methods wrap their body in Try and rethrow
' whatever they catch.
Imports System.Windows.Forms

Imports Janus.Windows.GridEX
Imports Act.Shared.Collections

Imports Act.Framework
Imports Act.Framework.Opportunities
Imports Act.Framework.Contacts

Partial Public Class Opportunities

#Region "Retrieve Opportunities"

	''' <summary>
	''' SortCriteria is passed through unchanged to GetOpportunities, which orders the result; the
	''' other retrieval helpers pass Nothing and leave the order to the framework.
	''' </summary>
	Public Shared Function GetOpportunityListByIDs(ByVal HostFramework As Act.Framework.ActFramework, ByVal SortCriteria() As Act.Shared.Collections.SortCriteria, ByVal OpportunityIDs() As Guid) As OpportunityList
		Try
			Return HostFramework.Opportunities.GetOpportunities(OpportunityIDs, SortCriteria)
		Catch exp As Exception
			Throw exp
		End Try
	End Function

	''' -----------------------------------------------------------------------------
	''' <summary>
	''' Retrieves the list of opportunities from Act.
	''' </summary>
	''' -----------------------------------------------------------------------------
	Public Shared Function GetOpportunityListByGuid(ByVal HostFramework As Act.Framework.ActFramework, ByVal OpportunityID As Guid) As OpportunityList
		Try
			' The single ID is wrapped in a one-element array, so the list holds that opportunity
			' or is empty if no record matches.
			Dim cOpportunityList As OpportunityList = HostFramework.Opportunities.GetOpportunities(New Guid() {OpportunityID}, Nothing)

			Return cOpportunityList
		Catch exp As Exception
			Throw exp
		End Try
	End Function

	Public Shared Function GetOpportunityListByGuids(ByVal HostFramework As Act.Framework.ActFramework, ByVal OpportunityID() As Guid) As OpportunityList
		Try
			' Same call as GetOpportunityListByIDs, but with no sort criteria.
			Dim cOpportunityList As OpportunityList = HostFramework.Opportunities.GetOpportunities(OpportunityID, Nothing)

			Return cOpportunityList
		Catch exp As Exception
			Throw exp
		End Try
	End Function

	Public Shared Function GetOpportunityByGuid(ByVal HostFramework As Act.Framework.ActFramework, ByVal OpportunityID As String) As Act.Framework.Opportunities.Opportunity
		Dim cOpportunity As Act.Framework.Opportunities.Opportunity
		Dim cOpportunityList As OpportunityList
		Dim gOpportunityID As Guid
		Try
			' New Guid(String) throws FormatException on malformed or empty text, and the Catch
			' below rethrows it, so a bad string fails instead of returning Nothing.
			gOpportunityID = New Guid(OpportunityID)
			cOpportunityList = HostFramework.Opportunities.GetOpportunities(New Guid() {gOpportunityID}, Nothing)
			' An ID with no matching record yields an empty list, and the caller gets Nothing
			' rather than an exception.
			If cOpportunityList.Count = 0 Then
				Return Nothing
			Else
				cOpportunity = cOpportunityList.Item(0)
			End If

			Return cOpportunity
		Catch exp As Exception
			Throw exp
		End Try
	End Function

	''' <summary>
	''' Same lookup as the String overload, with no parsing step; the parameter named Guid is the
	''' value placed in the one-element array.
	''' </summary>
	Public Shared Function GetOpportunityByGuid(ByVal HostFramework As Act.Framework.ActFramework, ByVal Guid As Guid) As Act.Framework.Opportunities.Opportunity
		Dim cOpportunity As Act.Framework.Opportunities.Opportunity
		Dim cOpportunityList As OpportunityList
		Try
			cOpportunityList = HostFramework.Opportunities.GetOpportunities(New Guid() {Guid}, Nothing)
			If cOpportunityList.Count = 0 Then
				Return Nothing
			Else
				cOpportunity = cOpportunityList.Item(0)
			End If

			Return cOpportunity
		Catch exp As Exception
			Throw exp
		End Try
	End Function

#End Region

	''' -----------------------------------------------------------------------------
	''' <summary>
	''' For setting a lookup, according to the rows selected on a GridEx instance.
	''' Opportunity will not be included; indirect relationships are not considered
	''' </summary>
	''' -----------------------------------------------------------------------------
	Public Shared Function CreateLookupGridEx(ByVal HostFramework As Act.Framework.ActFramework, ByVal SetCurrent As Boolean, ByVal mGrid As Janus.Windows.GridEX.GridEX, ByVal AllRows As Boolean, ByVal lReverseLookup As Boolean) As ContactList
		' Collects the contacts linked to the opportunities shown in the grid, then returns either
		' those contacts or, when lReverseLookup is True, every other contact in the database.
		' Each record row must expose an "OpportunityID" column holding a Guid, or the CType cast
		' throws. A contact linked to several listed opportunities is added to oCurrentGuids once
		' per opportunity, and those repeats go into the ID array passed to GetContactsByID.
		Try
               Dim cContactList As ContactList
			Dim oCurrentGuids As New ArrayList
               Dim cOpportunity As Act.Framework.Opportunities.Opportunity
               Dim cOpportunityList As OpportunityList
			Dim gContactID As Guid()
			Dim icount As Integer
               Dim row As GridEXRow
               Dim item As GridEXSelectedItem
               Dim oGuid As Object
               Dim ii, i As Integer

			' GetRow walks the grid by display index, so this branch covers every row the grid
			' currently shows, not only the selected ones.
			If AllRows = True Then '' Do maximum (in grid display config) rows
				For ii = 0 To mGrid.RowCount - 1
                       row = mGrid.GetRow(ii)
                       If row.RowType = RowType.Record Then
                           ''Otherwise RowType is either Filter or New, not eligible for Lookup
                           cOpportunityList = GetOpportunityListByGuid(HostFramework, CType(row.DataRow.item("OpportunityID"), Guid))
                           ' The list holds at most the one opportunity asked for, and an empty
                           ' list simply adds nothing.
                           For Each cOpportunity In cOpportunityList
                               For Each cContact As Act.Framework.Contacts.Contact In cOpportunity.GetContacts(Nothing)
                                   oCurrentGuids.Add(cContact.ID)
                               Next
                           Next
                       End If
                   Next
			Else '' Do selected rows
				For Each item In mGrid.SelectedItems
                       If item.RowType = RowType.Record Then
                           ''Otherwise RowType is either Filter or New, not eligible for Lookup
                           cOpportunityList = GetOpportunityListByGuid(HostFramework, CType(item.GetRow.DataRow.item("OpportunityID"), Guid))
                           For Each cOpportunity In cOpportunityList
                               For Each cContact As Act.Framework.Contacts.Contact In cOpportunity.GetContacts(Nothing)
                                   oCurrentGuids.Add(cContact.ID)
                               Next
                           Next
                       End If
                   Next
               End If

               If lReverseLookup = False Then
                   ' ReDim takes the upper bound: 3 collected IDs give ReDim gContactID(2), which
                   ' has three slots. With no IDs collected, ReDim gContactID(-1) gives an empty
                   ' array.
                   ReDim gContactID(oCurrentGuids.Count - 1)
                   icount = 0
                   For Each oGuid In oCurrentGuids
                       gContactID(icount) = CType(oGuid, Guid)
                       icount = icount + 1
                   Next
                   cContactList = HostFramework.Contacts.GetContactsByID(Nothing, gContactID)
               Else
                   ' The reverse lookup checks every contact against the collected IDs with a
                   ' linear search, so the cost grows with contacts times collected IDs. ReDim
                   ' gContactID(Count) allocates one slot more than the number of contacts, and
                   ' the array is trimmed afterwards.
                   Dim cGridContactList As ContactList = HostFramework.Contacts.GetContacts(Nothing)
                   ReDim gContactID(cGridContactList.Count)
                   i = 0
                   For Each cContact As Contact In cGridContactList
                       Dim lFound As Boolean = False
                       For Each iGuid In oCurrentGuids
                           If CType(iGuid, Guid) = cContact.ID Then
                               lFound = True
                               Exit For
                           End If
                       Next
                       If lFound = False Then
                           gContactID(i) = cContact.ID
                           i += 1
                       End If
                   Next
                   ' Trims the array to the i contacts kept. For example, with 10 contacts of
                   ' which 4 were collected, the array starts with 11 slots, i ends at 6, and
                   ' ReDim Preserve gContactID(5) leaves six. When every contact was collected, i
                   ' is 0 and the array becomes empty.
                   ReDim Preserve gContactID(i - 1)
                   cContactList = HostFramework.Contacts.GetContactsByID(Nothing, gContactID)
               End If

			' Makes the list the current lookup in the Act UI and switches to the contact list
			' view. This step is skipped when ACTAPP is Nothing, and the list is returned either
			' way.
			If SetCurrent = True Then
				If (Not CommonPlugin.ACTAPP Is Nothing) Then
					CommonPlugin.ACTAPP.ApplicationState.SetCurrentContactList(cContactList, New Act.UI.UILookupManager.SimpleContactQuery(Nothing, Act.UI.UILookupManager.SimpleContactQuery.ContactQueryType.All), False)
					CommonPlugin.ACTAPP.UIContactManager.ShowListView()
				End If
			End If

			Return cContactList
		Catch exp As Exception
			Throw exp
		End Try
	End Function

	Public Shared Function AddAssociatesGroupsToOpportunity(ByVal HostFramework As Act.Framework.ActFramework, ByVal cOpportunity As Act.Framework.Opportunities.Opportunity) As Act.Framework.Groups.GroupList
		' Opens the group picker preloaded with the groups GetOpportunityGroups reports for the
		' opportunity. It returns the picker's selection on OK and Nothing on any other result.
		' Nothing here links the groups to the opportunity, so applying the selection is up to the
		' caller.
		Dim rc As DialogResult

		Try
			' Using disposes the form even when Return runs inside the block.
			Using formPicker As New Gallanex.Common.Views.frmSelectGroupCompany(HostFramework, "Groups")
				formPicker.SelectedGroups = Gallanex.Common.Classes.Opportunities.GetOpportunityGroups(HostFramework, cOpportunity, False)
				formPicker.SelectedEntityType = Gallanex.Common.Views.frmSelectGroupCompany.EntityType.Groups

				rc = formPicker.ShowDialog()

				If rc = DialogResult.OK Then
					Return formPicker.SelectedGroups
				Else
					Return Nothing
				End If
			End Using
		Catch exp As System.Exception
			Throw exp
		End Try

	End Function

	Public Shared Function AddAssociatesCompaniesToOpportunity(ByVal HostFramework As Act.Framework.ActFramework, ByVal cOpportunity As Act.Framework.Opportunities.Opportunity) As Act.Framework.Companies.CompanyList
		' Same flow as AddAssociatesGroupsToOpportunity for companies, except that a non-OK result
		' falls out of the Using block to the Return Nothing after it.
		Dim rc As DialogResult

		Try
			Using formPicker As New Gallanex.Common.Views.frmSelectGroupCompany(HostFramework, "Companies")
				formPicker.SelectedCompanies = Gallanex.Common.Classes.Opportunities.GetOpportunityCompanies(HostFramework, cOpportunity, False)
				formPicker.SelectedEntityType = Gallanex.Common.Views.frmSelectGroupCompany.EntityType.Companies

				rc = formPicker.ShowDialog()

				If rc = DialogResult.OK Then
					Return formPicker.SelectedCompanies
				End If
			End Using

			Return Nothing
		Catch exp As System.Exception
			Throw exp
		End Try
	End Function

	''' -----------------------------------------------------------------------------
	''' <summary>
	''' Add very specific Contact(s) (without adding entire Organization)
	''' </summary>
	''' -----------------------------------------------------------------------------
	Public Shared Function AddContactToOpportunity(ByVal HostFramework As Act.Framework.ActFramework, ByVal cContactList As ContactList) As ContactList
		' Shows Act's contact picker over every contact, sorted by last name and then first name,
		' with cContactList passed as the dialog's third argument. It returns the picked contacts
		' on OK and Nothing otherwise.
		Try
			Dim cFieldLastname As ContactFieldDescriptor = HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.LASTNAME", True)
			Dim cFieldFirstname As ContactFieldDescriptor = HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.FIRSTNAME", True)
			' dsort(1) declares two elements, so last name is the primary sort key and first name
			' breaks ties.
			Dim dsort(1) As SortCriteria
			dsort(0) = New SortCriteria(cFieldLastname, System.ComponentModel.ListSortDirection.Ascending)
			dsort(1) = New SortCriteria(cFieldFirstname, System.ComponentModel.ListSortDirection.Ascending)

			Using ContactPicker As New Act.UI.Contacts.ContactPickerDialog(CommonPlugin.ACTAPP, HostFramework.Contacts.GetContacts(dsort), cContactList)
				' Activated is raised each time the dialog regains focus; the handler removes
				' itself on its first run, so its field descriptors are added once.
				AddHandler ContactPicker.Activated, AddressOf oformPicker_Activated

				ContactPicker.SelectedContactRequired = True
				If ContactPicker.ShowDialog() = DialogResult.OK Then
					Return ContactPicker.SelectedContacts
				Else
					Return Nothing
				End If
			End Using
		Catch exp As Exception
			Throw exp
		End Try
	End Function

       Public Shared Sub LineItemAdd(ByVal HostFramework As Act.Framework.ActFramework, ByVal ProductGuidString As String, ByVal cOpportunity As Act.Framework.Opportunities.Opportunity, ByVal mGrid As Janus.Windows.GridEX.GridEX, ByVal dtProducts As System.Data.DataTable)
           ' With ProductGuidString Nothing, adds one blank line item. Otherwise it adds a line
           ' for the product whose ID matches. Both branches number the new line as the count of
           ' record rows plus one. For example, three records plus a new-item row give line number
           ' 4.
           Try
               If ProductGuidString Is Nothing Then
                   Dim pRow As System.Data.DataRow = dtProducts.NewRow
                   Dim rowPosition As Integer = 0
                   '' To avoid Line numbering errors, count current Existing rows.
                   For ii As Integer = 0 To mGrid.RowCount - 1
                       If mGrid.GetRow(ii).RowType = RowType.Record Then
                           rowPosition = rowPosition + 1
                       End If
                   Next
                   PopulateProductNewRowGridEx(pRow, cOpportunity, Nothing, rowPosition + 1)
                   dtProducts.Rows.Add(pRow)
                   ' AcceptChanges marks the added row Unchanged, so its RowState no longer
                   ' reports it as Added.
                   dtProducts.AcceptChanges()
               Else
                   ' Numbering continues from the grid's record row count plus one, and each
                   ' matching product takes the next number.
                   Dim rowPosition As Integer = 1
                   For ii As Integer = 0 To mGrid.RowCount - 1
                       If mGrid.GetRow(ii).RowType = RowType.Record Then rowPosition += 1
                   Next
                   ' The match compares the default Guid.ToString text, which is lowercase and
                   ' hyphenated, using a case-sensitive string comparison. A caller passing
                   ' uppercase or brace-wrapped text therefore matches no product, and nothing is
                   ' added.
                   For Each cProduct As Act.Framework.Opportunities.Product In HostFramework.Products.GetProducts(Nothing)
                       If cProduct.ID.ToString = ProductGuidString Then
                           Dim pRow As System.Data.DataRow = dtProducts.NewRow
                           PopulateProductNewRowGridEx(pRow, cOpportunity, cProduct, rowPosition)
                           dtProducts.Rows.Add(pRow)
                           dtProducts.AcceptChanges()
                           rowPosition += 1

                           '' if Accountview, the most recent item-selected becomes the new default EstCloseDate
                           Try
                               ' An item number ending in twelve characters of the form "(" + ten
                               ' characters + ")" sets EstimatedCloseDate to Date.Parse of those
                               ' ten characters under the current culture, and the opportunity is
                               ' saved at once. The check needs at least 13 characters, so an item
                               ' number of exactly 12 is skipped. The empty Catch also absorbs a
                               ' Nothing ItemNumber.
                               If cProduct.ItemNumber.Length - 12 > 0 Then
                                   Dim strTempItem As String = String.Empty
                                   strTempItem = cProduct.ItemNumber.Substring(cProduct.ItemNumber.Length - 12, 12)
                                   If (strTempItem.Substring(0, 1) = "(") And (strTempItem.Substring(11, 1) = ")") Then
                                       cOpportunity.EstimatedCloseDate = Date.Parse(strTempItem.Substring(1, 10))
                                       cOpportunity.Update()
                                   End If
                               End If
                           Catch exp As Exception '' Anticipate a "date parse" error if no final "(...)" date, with no impact on system 
                           End Try
                       End If
                   Next
               End If
           Catch exp As System.Exception
               Throw exp
           End Try
       End Sub

	''' <summary>
	''' Finds the dialog's control named "listFromGrid" and treats its DataSource as a ContactList,
	''' appending eight business fields: street line, city, state, postal code, country, phone,
	''' email and category. Descriptors come from CommonPlugin.ACTFM, not from the HostFramework
	''' given to AddContactToOpportunity. cListView is typed Object, so DataSource is resolved by
	''' late binding.
	''' </summary>
	Public Shared Sub oformPicker_Activated(ByVal sender As Object, ByVal e As EventArgs)
		RemoveHandler CType(sender, System.Windows.Forms.Form).Activated, AddressOf oformPicker_Activated
		Dim cListView As Object = ACTAPPFunctions.FindControlByName("listFromGrid", CType(sender, Control))
		Dim cContactFieldDescriptor As Act.Framework.Contacts.ContactFieldDescriptor = CommonPlugin.ACTFM.Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_LINE1", True)

		CType(cListView.DataSource, ContactList).FieldDescriptors.Add(cContactFieldDescriptor)

		cContactFieldDescriptor = CommonPlugin.ACTFM.Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_CITY", True)
		CType(cListView.DataSource, ContactList).FieldDescriptors.Add(cContactFieldDescriptor)

		cContactFieldDescriptor = CommonPlugin.ACTFM.Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_STATE", True)
		CType(cListView.DataSource, ContactList).FieldDescriptors.Add(cContactFieldDescriptor)

		cContactFieldDescriptor = CommonPlugin.ACTFM.Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_POSTALCODE", True)
		CType(cListView.DataSource, ContactList).FieldDescriptors.Add(cContactFieldDescriptor)

		cContactFieldDescriptor = CommonPlugin.ACTFM.Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_COUNTRYNAME", True)
		CType(cListView.DataSource, ContactList).FieldDescriptors.Add(cContactFieldDescriptor)

		cContactFieldDescriptor = CommonPlugin.ACTFM.Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_PHONE", True)
		CType(cListView.DataSource, ContactList).FieldDescriptors.Add(cContactFieldDescriptor)

		cContactFieldDescriptor = CommonPlugin.ACTFM.Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_EMAIL", True)
		CType(cListView.DataSource, ContactList).FieldDescriptors.Add(cContactFieldDescriptor)

		cContactFieldDescriptor = CommonPlugin.ACTFM.Contacts.GetContactFieldDescriptor("TBL_CONTACT.CATEGORY", True)
		CType(cListView.DataSource, ContactList).FieldDescriptors.Add(cContactFieldDescriptor)
	End Sub

	''' <summary>
	''' Builds the path &lt;workgroup supplemental
	''' folder&gt;\Backup\_Projects\&lt;OpportunityID&gt;.xml, with the ID in default hyphenated
	''' Guid form. It neither checks that the file exists nor creates the folder.
	''' </summary>
	Public Shared ReadOnly Property ActivitiesFileNameandPath(ByVal HostFramework As Act.Framework.ActFramework, ByVal OpportunityID As Guid) As String
		Get
			Dim strPath As String
               strPath = HostFramework.SupplementalFileManager.Workgroup.Path.ToString + "\Backup\_Projects\" & OpportunityID.ToString & ".xml"
               Return strPath
		End Get
	End Property

       Public Shared Function GetCurrentActivityContacts(ByVal HostFramework As Act.Framework.ActFramework, ByVal ActivityContactCollection As Act.Framework.Activities.ActivityContactCollection, ByVal SetCurrent As Boolean) As Contactlist
           Try
               ' The array is sized to the collection's Count and filled with each
               ' ActivityContact's Key, so an empty collection gives an empty array. The
               ' SetCurrent handling then matches CreateLookupGridEx.
               Dim oContactid(ActivityContactCollection.Count - 1) As Guid
               Dim oContactList As ContactList
               Dim i As Integer = 0
               For Each cActivityContact As Act.Framework.Activities.ActivityContact In ActivityContactCollection
                   oContactid(i) = cActivityContact.Key
                   i += 1
               Next
               oContactList = HostFramework.Contacts.GetContactsByID(Nothing, oContactid)

               If SetCurrent = True Then
                   If (Not CommonPlugin.ACTAPP Is Nothing) Then
                       CommonPlugin.ACTAPP.ApplicationState.SetCurrentContactList(oContactList, New Act.UI.UILookupManager.SimpleContactQuery(Nothing, Act.UI.UILookupManager.SimpleContactQuery.ContactQueryType.All), False)
                       CommonPlugin.ACTAPP.UIContactManager.ShowListView()
                   End If
               End If

               Return oContactList
           Catch exp As Exception
               Throw exp
           End Try
       End Function

End Class
