' Looks up Act opportunities and contacts by GUID, turns GridEX grid rows into contact lists, runs
' group, company and contact picker dialogs, adds product line-item rows to a DataTable, and reads
' an opportunity's activity IDs from an XML file in the workgroup folder. The GUID lookups at the
' top feed CreateLookupGridEx, which goes from grid rows to opportunities and then to their
' contacts, and can make the result the host's current contact list. AddContactToOpportunity and
' oformPicker_Activated work as a pair: the dialog subscribes the shared handler, which adds
' columns to the picker's grid on its first activation. GetActivityListforOpportunity and
' ActivitiesFileNameandPath build the same per-opportunity file path, so the two must change
' together. The host application is typed as Object, so calls on it are resolved late-bound at run
' time.
Imports Act.Framework.Contacts
Partial Public Class Opportunities

#Region " Grid EX Routines "
    ''' <summary>
    ''' Wraps the single ID in a one-element array so the framework's batch lookup can be reused.
    ''' The list is handed back as the framework returns it, so callers iterate it rather than index
    ''' it.
    ''' </summary>
    Public Shared Function GetOpportunityListByGuid(ByVal HostFramework As Act.Framework.ActFramework, ByVal OpportunityID As Guid) As Act.Framework.Opportunities.OpportunityList
        Try
            Dim oOpportunities As Act.Framework.Opportunities.OpportunityList
            oOpportunities = HostFramework.Opportunities.GetOpportunities(New Guid() {OpportunityID}, Nothing)
            Return oOpportunities
        Catch eX As Exception
            Throw eX
        End Try
    End Function
    ''' <summary>
    ''' Same lookup for several IDs at once; the array is passed to the framework unchanged.
    ''' </summary>
    Public Shared Function GetOpportunityListByGuids(ByVal HostFramework As Act.Framework.ActFramework, ByVal OpportunityID As Guid()) As Act.Framework.Opportunities.OpportunityList
        Try
            Dim oOpportunities As Act.Framework.Opportunities.OpportunityList
            oOpportunities = HostFramework.Opportunities.GetOpportunities(OpportunityID, Nothing)
            Return oOpportunities
        Catch eX As Exception
            Throw eX
        End Try
    End Function
    ''' <summary>
    ''' The Guid constructor parses the text, so Nothing or a malformed string raises before any
    ''' lookup. A well-formed ID that matches no opportunity yields Nothing rather than an
    ''' exception; otherwise the first list entry is returned.
    ''' </summary>
    Public Shared Function GetOpportunityByGuid(ByVal HostFramework As Act.Framework.ActFramework, ByVal OpportunityID As String) As Act.Framework.Opportunities.Opportunity
        Try
            Dim oOpportunities As Act.Framework.Opportunities.OpportunityList
            Dim iId As System.Guid

            iId = New System.Guid(OpportunityID)
            oOpportunities = HostFramework.Opportunities.GetOpportunities(New System.Guid() {iId}, Nothing)
            If oOpportunities.Count = 0 Then Return Nothing
            Return oOpportunities(0)
        Catch eX As Exception
            Throw eX
        End Try
    End Function
    ''' <summary>
    ''' Overload taking an already parsed Guid. It does the same one-element lookup, returns Nothing
    ''' when nothing matches and otherwise returns the first entry.
    ''' </summary>
    Public Shared Function GetOpportunityByGuid(ByVal HostFramework As Act.Framework.ActFramework, ByVal Guid As System.Guid) As Act.Framework.Opportunities.Opportunity
        Try
            Dim oOpportunities As Act.Framework.Opportunities.OpportunityList
            oOpportunities = HostFramework.Opportunities.GetOpportunities(New System.Guid() {Guid}, Nothing)
            If oOpportunities.Count = 0 Then Return Nothing
            Return oOpportunities(0)
        Catch eX As Exception
            Throw eX
        End Try
    End Function
    ''' <summary>
    ''' Builds a contact list from the grid. AllRows walks every grid row; otherwise only the
    ''' selected items are used. In both cases only Record rows count, so non-record rows such as
    ''' group headers are skipped. For each row, the contacts of its opportunity are gathered as
    ''' contact IDs. With lReverseLookup the result is instead every contact that was not gathered.
    ''' </summary>
    Public Shared Function CreateLookupGridEx(ByVal HostApplication As Object, ByVal HostFramework As Act.Framework.ActFramework, ByVal SetCurrent As Boolean, ByVal mGrid As Janus.Windows.GridEX.GridEX, ByVal AllRows As Boolean, ByVal lReverseLookup As Boolean) As Act.Framework.Contacts.ContactList
        Try
            Dim lOpportunityIDs As System.Collections.ArrayList
            Dim mItem As Janus.Windows.GridEX.GridEXSelectedItem
            Dim oOpportunity As Act.Framework.Opportunities.Opportunity
            Dim oOpportunityList As Act.Framework.Opportunities.OpportunityList
            Dim oOpportunityIDs() As System.Guid
            Dim oRow As Janus.Windows.GridEX.GridEXRow
            Dim oList As Act.Framework.Contacts.ContactList
            Dim oContact As Act.Framework.Contacts.Contact
            Dim iRow As Integer
            Dim oGuid As System.Guid
            Dim iCounter As Integer
            Dim noperator As Object
            ' Holds contact IDs, not opportunity IDs. A contact linked to two gathered
            ' opportunities is added twice, since nothing here removes duplicates.
            lOpportunityIDs = New System.Collections.ArrayList
            If AllRows Then
                For iRow = 0 To mGrid.RowCount - 1
                    oRow = mGrid.GetRow(iRow)
                    If oRow.RowType = Janus.Windows.GridEX.RowType.Record Then
                        ' The OpportunityID cell must hold a Guid; CType fails with an invalid
                        ' cast on DBNull or any other value type.
                        oOpportunityList = GetOpportunityListByGuid(HostFramework, CType(oRow.DataRow("OpportunityID"), System.Guid))
                        For Each oOpportunity In oOpportunityList
                            For Each oContact In oOpportunity.GetContacts(Nothing)
                                lOpportunityIDs.Add(oContact.ID)
                            Next
                        Next
                    End If
                Next
            Else
                ' SelectedItems can include non-record entries, hence the same RowType filter as
                ' in the AllRows branch.
                For Each mItem In mGrid.SelectedItems
                    If mItem.RowType = Janus.Windows.GridEX.RowType.Record Then
                        oOpportunityList = GetOpportunityListByGuid(HostFramework, CType(mItem.GetRow().DataRow("OpportunityID"), System.Guid))
                        For Each oOpportunity In oOpportunityList
                            For Each oContact In oOpportunity.GetContacts(Nothing)
                                lOpportunityIDs.Add(oContact.ID)
                            Next
                        Next
                    End If
                Next
            End If
            If Not lReverseLookup Then
                ' ReDim to Count - 1 gives a zero-length array when nothing was gathered, for
                ' example with an empty selection. The copy turns the untyped ArrayList into the
                ' Guid array that GetContactsByID takes.
                ReDim oOpportunityIDs(lOpportunityIDs.Count - 1)
                iCounter = 0
                For Each oGuid In lOpportunityIDs
                    oOpportunityIDs(iCounter) = CType(oGuid, System.Guid)
                    iCounter += 1
                Next
                oList = HostFramework.Contacts.GetContactsByID(Nothing, oOpportunityIDs)
            Else
                Dim oallContacts As Act.Framework.Contacts.ContactList
                Dim lFound As Boolean
                Dim oNewOpportunityIDs() As Guid
                ' Reverse lookup: fetch all contacts and keep those whose ID is not in the
                ' gathered list. Membership is checked by a linear scan, so the cost grows with
                ' the number of contacts times the number of gathered IDs.
                oallContacts = HostFramework.Contacts.GetContacts(Nothing)
                ' Sized for the case where no contact is excluded, then trimmed after the loop.
                ReDim oNewOpportunityIDs(oallContacts.Count - 1)
                iCounter = 0
                For Each oContact In oallContacts
                    lFound = False
                    ' noperator is Object because ArrayList items are untyped; CType unboxes each
                    ' item back to a Guid for the comparison.
                    For Each noperator In lOpportunityIDs
                        If CType(noperator, System.Guid) = oContact.ID Then
                            lFound = True
                            Exit For
                        End If
                    Next
                    If Not lFound Then
                        oNewOpportunityIDs(iCounter) = oContact.ID
                        iCounter += 1
                    End If
                Next
                ' Trims the array to the kept count. For example, 5 contacts with 2 gathered leave
                ' iCounter at 3, so the array becomes 3 long. If every contact was gathered,
                ' iCounter is 0 and ReDim to -1 yields an empty array.
                ReDim Preserve oNewOpportunityIDs(iCounter - 1)

                oList = HostFramework.Contacts.GetContactsByID(Nothing, oNewOpportunityIDs)
            End If
            ' The list view is shown before the list is made current; both calls on
            ' HostApplication resolve late-bound.
            If SetCurrent Then
                HostApplication.UIContactManager.ShowListView()
                Contacts.SetCurrentContactList(HostApplication, oList)
            End If
            Return oList
        Catch eX As Exception
            Throw eX
        End Try
    End Function
#End Region
    ''' <summary>
    ''' Opens the group picker preloaded with the groups that GetOpportunityGroups reports for the
    ''' opportunity. Returns the picker's SelectedGroups on OK, or Nothing on any other result. The
    ''' list is only returned; nothing here writes it to the opportunity.
    ''' </summary>
    Public Shared Function AddAssociatesGroupsToOpportunity(ByVal HostApplication As Object, ByVal HostFramework As Act.Framework.ActFramework, ByVal cOpportunity As Act.Framework.Opportunities.Opportunity) As Act.Framework.Groups.GroupList
        Dim oGroupCompanyPickerDialog As Gallanex.Common.Views.frmSelectGroupCompany = Nothing
        Try
            oGroupCompanyPickerDialog = New Gallanex.Common.Views.frmSelectGroupCompany(HostFramework, "Groups")
            oGroupCompanyPickerDialog.SelectedGroups = GetOpportunityGroups(HostApplication, HostFramework, cOpportunity, False)
            oGroupCompanyPickerDialog.SelectedEntityType = Gallanex.Common.Views.frmSelectGroupCompany.EntityType.Groups
            If oGroupCompanyPickerDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
                Return oGroupCompanyPickerDialog.SelectedGroups
            End If
            Return Nothing
        Catch eX As Exception
            Throw eX
        Finally
            ' Finally also runs after the Return statements, so the dialog is disposed on OK,
            ' cancel and error alike. The returned list has already been read from the dialog by
            ' then.
            If oGroupCompanyPickerDialog IsNot Nothing Then oGroupCompanyPickerDialog.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' Company counterpart of AddAssociatesGroupsToOpportunity. It preloads the picker from
    ''' GetOpportunityCompanies and returns SelectedCompanies on OK, else Nothing.
    ''' </summary>
    Public Shared Function AddAssociatesCompaniesToOpportunity(ByVal HostApplication As Object, ByVal HostFramework As Act.Framework.ActFramework, ByVal cOpportunity As Act.Framework.Opportunities.Opportunity) As Act.Framework.Companies.CompanyList
        Dim oGroupCompanyPickerDialog As Gallanex.Common.Views.frmSelectGroupCompany = Nothing
        Try
            oGroupCompanyPickerDialog = New Gallanex.Common.Views.frmSelectGroupCompany(HostFramework, "Companies")
            oGroupCompanyPickerDialog.SelectedCompanies = GetOpportunityCompanies(HostApplication, HostFramework, cOpportunity, False)
            oGroupCompanyPickerDialog.SelectedEntityType = Gallanex.Common.Views.frmSelectGroupCompany.EntityType.Companies
            If oGroupCompanyPickerDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
                Return oGroupCompanyPickerDialog.SelectedCompanies
            End If
            Return Nothing
        Catch eX As Exception
            Throw eX
        Finally
            If oGroupCompanyPickerDialog IsNot Nothing Then oGroupCompanyPickerDialog.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' Shows the contact picker over all contacts, with cContactList as the starting selection.
    ''' Returns the chosen contacts on OK, or Nothing otherwise.
    ''' </summary>
    Public Shared Function AddContactToOpportunity(ByVal HostApplication As Object, ByVal HostFramework As Act.Framework.ActFramework, ByVal cContactList As Act.Framework.Contacts.ContactList) As Act.Framework.Contacts.ContactList
        Dim oContactPickerDialog As Act.UI.Contacts.ContactPickerDialog = Nothing
        Try
            Dim oLastNameFieldDescriptor As Act.Framework.Contacts.ContactFieldDescriptor
            Dim oFirstNameFieldDescriptor As Act.Framework.Contacts.ContactFieldDescriptor
            Dim oSortCriteria() As Act.Shared.Collections.SortCriteria

            oLastNameFieldDescriptor = HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.LASTNAME", True)
            oFirstNameFieldDescriptor = HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.FIRSTNAME", True)

            ' Order matters: last name is the primary sort key and first name only breaks ties,
            ' both ascending.
            oSortCriteria = New Act.Shared.Collections.SortCriteria() {New Act.Shared.Collections.SortCriteria(oLastNameFieldDescriptor, System.ComponentModel.ListSortDirection.Ascending), _
                                                                        New Act.Shared.Collections.SortCriteria(oFirstNameFieldDescriptor, System.ComponentModel.ListSortDirection.Ascending)}

            oContactPickerDialog = New Act.UI.Contacts.ContactPickerDialog(HostApplication, HostFramework.Contacts.GetContacts(oSortCriteria), cContactList)
            ' The handler is a shared method, so the identical delegate can be removed again in
            ' Finally.
            AddHandler oContactPickerDialog.Activated, AddressOf oformPicker_Activated

            oContactPickerDialog.SelectedContactRequired = True
            If oContactPickerDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
                Return oContactPickerDialog.SelectedContacts
            End If
            Return Nothing
        Catch eX As Exception
            Throw eX
        Finally
            ' The handler normally unhooks itself on activation. Removing a delegate that is no
            ' longer subscribed has no effect, so this also covers a dialog that never activated.
            If oContactPickerDialog IsNot Nothing Then
                RemoveHandler oContactPickerDialog.Activated, AddressOf oformPicker_Activated
                oContactPickerDialog.Dispose()
            End If
        End Try
    End Function
    ''' <summary>
    ''' Appends product rows to dtProducts, numbered one past the count of Record rows currently in
    ''' mGrid. With no product ID, one blank row is filled by PopulateProductNewRowGridEx. Otherwise
    ''' each product whose ID text matches gets a row, and its item number may also set the
    ''' opportunity's estimated close date.
    ''' </summary>
    Public Shared Sub LineItemAdd(ByVal HostFramework As Act.Framework.ActFramework, ByVal ProductGuidString As String, ByVal cOpportunity As Act.Framework.Opportunities.Opportunity, ByVal mGrid As Janus.Windows.GridEX.GridEX, ByVal dtProducts As System.Data.DataTable)
        Try
            Dim oNewRow As System.Data.DataRow
            Dim iCount As Integer
            Dim iCounter As Integer
            Dim oProduct As Act.Framework.Opportunities.Product

            If ProductGuidString Is Nothing Then
                oNewRow = dtProducts.NewRow
                iCount = 0
                ' Counts only Record rows. For example, a grid with 3 records under one group
                ' header gives iCount 3, so the new row is numbered 4.
                For iCounter = 0 To mGrid.RowCount - 1
                    If mGrid.GetRow(iCounter).RowType = Janus.Windows.GridEX.RowType.Record Then
                        iCount += 1
                    End If
                Next
                PopulateProductNewRowGridEx(oNewRow, cOpportunity, Nothing, iCount + 1)
                dtProducts.Rows.Add(oNewRow)
                ' AcceptChanges right after Add leaves the new row in Unchanged rather than Added
                ' state. It also commits any other pending edits in the table.
                dtProducts.AcceptChanges()
            Else
                Dim oNewRowNum As System.Data.DataRow
                Dim iRowNum As Integer

                ' Numbering in this branch starts from the count of record rows, as in the
                ' other branch.
                iRowNum = 1
                For iCounter = 0 To mGrid.RowCount - 1
                    If mGrid.GetRow(iCounter).RowType = Janus.Windows.GridEX.RowType.Record Then iRowNum += 1
                Next
                ' Compares ID.ToString, which is lowercase hyphenated text, by exact string
                ' equality. ProductGuidString must therefore be in that form; braced or uppercase
                ' text never matches.
                For Each oProduct In HostFramework.Products.GetProducts(Nothing)
                    If oProduct.ID.ToString = ProductGuidString Then
                        oNewRowNum = dtProducts.NewRow
                        PopulateProductNewRowGridEx(oNewRowNum, cOpportunity, oProduct, iRowNum)
                        dtProducts.Rows.Add(oNewRowNum)
                        dtProducts.AcceptChanges()
                        ' Advances the number so that any further match gets the next row number.
                        iRowNum += 1
                        ' The empty Catch ignores a Nothing item number, an unparsable date or a
                        ' failed Update. The row added above stays in the table either way.
                        Try
                            ' Only item numbers of 13 or more characters are checked. Their last
                            ' twelve characters must be an opening parenthesis, ten characters and
                            ' a closing parenthesis. The ten inner characters are parsed as a date
                            ' in the current culture and saved through Update as the opportunity's
                            ' estimated close date.
                            If oProduct.ItemNumber.Length - 12 > 0 Then
                                Dim strStartDate As String = String.Empty
                                strStartDate = oProduct.ItemNumber.Substring(oProduct.ItemNumber.Length - 12, 12)
                                ' And does not short-circuit, but both Substring calls stay in
                                ' range because strStartDate is exactly 12 characters long.
                                If strStartDate.Substring(0, 1) = "(" And strStartDate.Substring(11, 1) = ")" Then
                                    cOpportunity.EstimatedCloseDate = DateTime.Parse(strStartDate.Substring(1, 10))
                                    cOpportunity.Update()
                                End If
                            End If
                        Catch ex As System.Exception

                        End Try
                    End If
                Next
            End If
        Catch eX As Exception
            Throw eX
        End Try
    End Sub
    ''' <summary>
    ''' Runs when the contact picker activates. It unhooks itself first, so the columns are added
    ''' only once even if the form is activated again. It then finds the control named listFromGrid
    ''' in the form and appends business address, phone, email and category field descriptors to the
    ''' ContactList bound to it.
    ''' </summary>
    Public Shared Sub oformPicker_Activated(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim oGridEX As Object
        Dim oContactFieldDescriptor As Act.Framework.Contacts.ContactFieldDescriptor


        RemoveHandler CType(sender, System.Windows.Forms.Form).Activated, AddressOf oformPicker_Activated
        ' oGridEX is Object, so its DataSource below is resolved late-bound. The sender form is
        ' the root of the search.
        oGridEX = ACTAPPFunctions.FindControlByName("listFromGrid", sender)

        ' Descriptors come from the shared CommonPlugin.ACTFM framework, not from the one the
        ' picker was built with. When it is Nothing, the grid keeps its default columns.
        If CommonPlugin.ACTFM IsNot Nothing Then
            With CommonPlugin.ACTFM
                'Primary View
                oContactFieldDescriptor = .Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_LINE1", True)
                CType(oGridEX.DataSource, Act.Framework.Contacts.ContactList).FieldDescriptors.Add(oContactFieldDescriptor)
                oContactFieldDescriptor = .Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_CITY", True)
                CType(oGridEX.DataSource, Act.Framework.Contacts.ContactList).FieldDescriptors.Add(oContactFieldDescriptor)
                oContactFieldDescriptor = .Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_STATE", True)
                CType(oGridEX.DataSource, Act.Framework.Contacts.ContactList).FieldDescriptors.Add(oContactFieldDescriptor)
                oContactFieldDescriptor = .Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_POSTALCODE", True)
                CType(oGridEX.DataSource, Act.Framework.Contacts.ContactList).FieldDescriptors.Add(oContactFieldDescriptor)
                oContactFieldDescriptor = .Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_COUNTRYNAME", True)
                CType(oGridEX.DataSource, Act.Framework.Contacts.ContactList).FieldDescriptors.Add(oContactFieldDescriptor)

                oContactFieldDescriptor = .Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_PHONE", True)
                CType(oGridEX.DataSource, Act.Framework.Contacts.ContactList).FieldDescriptors.Add(oContactFieldDescriptor)
                oContactFieldDescriptor = .Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_EMAIL", True)
                CType(oGridEX.DataSource, Act.Framework.Contacts.ContactList).FieldDescriptors.Add(oContactFieldDescriptor)
                oContactFieldDescriptor = .Contacts.GetContactFieldDescriptor("TBL_CONTACT.CATEGORY", True)
                CType(oGridEX.DataSource, Act.Framework.Contacts.ContactList).FieldDescriptors.Add(oContactFieldDescriptor)
            End With
        End If

    End Sub
    ''' <summary>
    ''' Returns the activities listed for an opportunity in an XML file named after its ID under the
    ''' workgroup's Backup\_Projects folder, passing lShowCleared to GetActivitiesByGuids. Returns
    ''' Nothing when that file does not exist.
    ''' </summary>
    Public Shared Function GetActivityListforOpportunity(ByVal HostFramework As Act.Framework.ActFramework, ByVal OpportunityID As System.Guid, ByVal lShowCleared As Boolean) As Act.Framework.Activities.Activity()

        Dim strFileNameandPath As String
        Dim str As String = HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Attachments\_Projects\"
        Dim strBackup As String = HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Backup\_Projects\"

        ' The whole Attachments\_Projects folder is moved only when it exists and the Backup
        ' folder does not. When both exist, nothing moves and the Attachments copy is left in
        ' place.
        If System.IO.Directory.Exists(str) And Not System.IO.Directory.Exists(strBackup) Then
            System.IO.Directory.Move(str, strBackup)
        End If

        ' Same path formula as ActivitiesFileNameandPath; keep both in step.
        strFileNameandPath = HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Backup\_Projects\" & OpportunityID.ToString & ".xml"

        'Load the activity IDs listed in that XML file into an array of GUIDs

        Dim ds As System.Data.DataSet
        If System.IO.File.Exists(strFileNameandPath) Then
            ds = New System.Data.DataSet
            Dim dtResults As New System.Data.DataTable
            Dim oActivityGuidList() As System.Guid
            ds.ReadXml(strFileNameandPath)
            Dim iCounter As Integer
            ' The file must contain an Activities table with an ActivityGuid column. ReDim sizes
            ' the array to that table's row count, and the Guid constructor parses each value, so
            ' a malformed value raises.
            ReDim oActivityGuidList(ds.Tables("Activities").Rows.Count - 1)
            iCounter = 0
            For Each oRecord As DataRow In ds.Tables("Activities").Rows
                oActivityGuidList(iCounter) = New System.Guid(oRecord("ActivityGuid").ToString)
                iCounter += 1
            Next

            Return Activities.GetActivitiesByGuids(HostFramework, oActivityGuidList, lShowCleared)

        Else
            Return Nothing
        End If
    End Function
    ''' <summary>
    ''' Builds the per-opportunity activity file path from the workgroup path, the Backup\_Projects
    ''' folder, the ID's default text form and the .xml extension.
    ''' </summary>
    Public Shared ReadOnly Property ActivitiesFileNameandPath(ByVal HostFramework As Act.Framework.ActFramework, ByVal OpportunityID As System.Guid) As String
        Get
            Return HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Backup\_Projects\" & OpportunityID.ToString & ".xml"
        End Get

    End Property
    ''' <summary>
    ''' Treats each ActivityContact's Key as a contact ID and fetches those contacts in one call. An
    ''' empty collection gives a zero-length ID array. With SetCurrent, the host's contact list view
    ''' is shown and the result becomes the current list.
    ''' </summary>
    Public Shared Function GetCurrentActivityContacts(ByVal HostApplication As Object, ByVal HostFramework As Act.Framework.ActFramework, ByVal ActivityContactCollection As Act.Framework.Activities.ActivityContactCollection, ByVal SetCurrent As Boolean) As Act.Framework.Contacts.ContactList
        Dim oIDs() As System.Guid
        Dim iCounter As Integer
        Try

            ReDim oIDs(ActivityContactCollection.Count - 1)
            iCounter = 0
            For Each oActivity As Act.Framework.Activities.ActivityContact In ActivityContactCollection
                oIDs(iCounter) = oActivity.Key
                iCounter += 1
            Next
            Dim oContacts As Act.Framework.Contacts.ContactList
            oContacts = HostFramework.Contacts.GetContactsByID(Nothing, oIDs)
            If SetCurrent Then
                HostApplication.UIContactManager.ShowListView()
                Contacts.SetCurrentContactList(HostApplication, oContacts)
            End If
            Return oContacts
        Catch eX As Exception
            Throw eX
        End Try
    End Function
    ''' <summary>
    ''' The Guid constructor parses CurrentIDString, so bad text raises. When no contact has that
    ''' ID, the method returns Nothing before touching the host.
    ''' </summary>
    Public Shared Function GetCurrentActivityContact(ByVal HostApplication As Object, ByVal HostFramework As Act.Framework.ActFramework, ByVal CurrentIDString As String, ByVal SetCurrent As Boolean) As Act.Framework.Contacts.Contact
        Try
            Dim oIDs() As System.Guid
            ReDim oIDs(0)
            oIDs(0) = New System.Guid(CurrentIDString)
            Dim oContacts As Act.Framework.Contacts.ContactList
            oContacts = HostFramework.Contacts.GetContactsByID(Nothing, oIDs)
            If oContacts.Count = 0 Then Return Nothing
            If SetCurrent Then
                ' Sets the host's current contact late-bound, then calls Update on the contact
                ' read back from the host.
                HostApplication.ApplicationState.CurrentContact = oContacts(0)
                HostApplication.ApplicationState.CurrentContact.Update()
            End If
            Return oContacts(0)
        Catch eX As Exception
            Throw eX
        End Try
    End Function
End Class
