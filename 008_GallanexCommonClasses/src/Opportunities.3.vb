' Static helpers on the partial Opportunities class for working with opportunities in the host
' framework. They look opportunities up by GUID, turn grid rows into contact lists, run modal
' pickers for contacts, groups and companies, and add product line items to a grid's DataTable.
' Single-item lookups wrap the ID in a one-element array, call the Opportunities manager, and
' return the first result or Nothing. Grid-driven methods read the "OpportunityID" column of
' record rows only. Line-item numbering counts the grid's record rows before each new row is
' added.
Imports Gallanex.Common.Data
Imports Act.Framework
Imports Act.Framework.Groups
Imports Act.Framework.Companies
Imports Act.Framework.Activities
Imports Gallanex.Common.Classes.Opportunity
Imports Act.Shared.Collections
Imports System.Collections.Generic
Imports System.Text 'added for stringbuilder
Imports Act.UI.UILookupManager
Imports Act.Framework.Opportunities
Imports Act.Framework.Contacts
Imports Act.UI
Imports Gallanex.Common.Views
Imports Act.Framework.Resources
Imports Act.Framework.Transactions
Imports Gallanex.Common.Toolkit
Imports System.IO
Imports bcParser
Imports System.ComponentModel
Imports Act.Framework.MutableEntities
Imports Act.UI.Contacts
Imports System.Windows.Forms
Imports System.Web.HttpUtility
Imports Act.UI.Integration
Imports System.Drawing.Printing
Imports System.Drawing
Imports System.Text.RegularExpressions

Imports DevExpress.XtraEditors
Imports DevExpress.XtraRichEdit
Imports DevExpress.XtraSpellChecker
Imports DevExpress.XtraSpellChecker.Native
Imports DevExpress.XtraRichEdit.API.Native


Partial Public Class Opportunities

    ' Opportunities.vb
    ' -------------------------------------------------------------------------------
    ' Opportunity POE Classes
    ' -------------------------------------------------------------------------------
    ' Classes and methods to work with the opportunity functionality


#Region "Groups"

    ''' <summary>
    ''' Get The first Groups of the Opportunity Contact
    ''' </summary>
    ''' <param name="HostFramework"></param>
    '''   <param name="cOpportunity"></param>
    ''' <returns>Group Object</returns>
    ''' <remarks></remarks>
    Public Shared Function GetOpportunityGroupsFirstOnly(ByVal HostFramework As ActFramework, ByVal cOpportunity As Opportunity) As Act.Framework.Groups.Group
        ' Ignores both arguments, shows a message naming the function and returns Nothing, so
        ' callers always receive Nothing here.
        Try

            MessageBox.Show("Unsupported feature: GetOpportunityGroupsFirstOnly")
            Return Nothing

        Catch ex As Exception
            Throw ex
        End Try
    End Function

#End Region

    ' -----------------------------------------------------------------------
    ' Returns a Opportunity Object based on ID passed in
    ' -----------------------------------------------------------------------

#Region "Get Opportunity"

    Public Shared Function GetOpportunityListByIDs(ByVal HostFramework As ActFramework, ByVal SortCriteria() As SortCriteria, ByVal OpportunityIDs() As Guid) As OpportunityList
        Try

            ' The sort criteria go to the manager together with the IDs, so ordering is done there
            ' rather than after retrieval.
            Return HostFramework.Opportunities.GetOpportunities(OpportunityIDs, SortCriteria)

        Catch ex As Exception
            Throw ex
        End Try
    End Function
    Public Shared Function GetOpportunityListByGuid(ByVal HostFramework As ActFramework, ByVal OpportunityID As Guid) As OpportunityList
        Try

            ' The single ID is wrapped in a one-element array; an unknown ID yields an empty list
            ' rather than an exception from this call.
            Return HostFramework.Opportunities.GetOpportunities(New Guid() {OpportunityID})

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Shared Function GetOpportunityListByGuids(ByVal HostFramework As ActFramework, ByVal OpportunityID() As Guid) As OpportunityList
        Try

            Return HostFramework.Opportunities.GetOpportunities(OpportunityID)

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Shared Function GetOpportunityByGuid(ByVal HostFramework As ActFramework, ByVal OpportunityID As String) As Opportunity
        Try

            ' The Guid constructor throws on a malformed string, and that exception reaches the
            ' caller through the Catch block's rethrow.
            Dim gOpprotunityID As Guid = New Guid(OpportunityID)
            Dim olOpportunityList As OpportunityList = HostFramework.Opportunities.GetOpportunities(New Guid() {gOpprotunityID})
            ' An empty list means no opportunity has this ID, so Nothing is returned instead of
            ' indexing an empty list.
            If olOpportunityList.Count = 0 Then
                Return Nothing
            End If
            Return olOpportunityList.Item(0)

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Shared Function GetOpportunityByGuid(ByVal HostFramework As ActFramework, ByVal Guid As Guid) As Opportunity
        Try

            ' Same lookup as the string overload, minus the parse step.
            Dim olOpportunityList As OpportunityList = HostFramework.Opportunities.GetOpportunities(New Guid() {Guid})
            If olOpportunityList.Count = 0 Then
                Return Nothing
            End If
            Return olOpportunityList.Item(0)

        Catch ex As Exception
            Throw ex
        End Try
    End Function

#End Region



#Region "Look Up ReverseLookup"

    'Find all Contacts related to any opportunities in opportunitys list
    Public Shared Function CreateLookupGridEx(ByVal HostApplication As Object, ByVal HostFramework As ActFramework, ByVal SetCurrent As Boolean, ByVal mGrid As Janus.Windows.GridEX.GridEX, ByVal AllRows As Boolean, ByVal lReverseLookup As Boolean) As ContactList
        ' Despite its name, this list collects contact IDs from every chosen opportunity; a
        ' contact linked to two opportunities is added twice.
        Dim lstOpportunityIDs As New ArrayList
        Dim Contacts As ContactList
        Dim OpportunityContact As Opportunity
        Dim OpportunityList As OpportunityList
        Dim gx As Janus.Windows.GridEX.GridEXRow
        Dim oItem As Janus.Windows.GridEX.GridEXSelectedItem
        Dim CntR As Integer
        Dim cContact As Contact
        Dim cContact2 As Contact
        Dim Counter As Guid

        Try
            ' AllRows walks every grid row, while otherwise only selected items are used; in both
            ' branches non-record rows such as group headers are skipped by the RowType check.
            If AllRows Then
                For CntR = 0 To mGrid.RowCount - 1
                    gx = mGrid.GetRow(CntR)
                    If gx.RowType = Janus.Windows.GridEX.RowType.Record Then
                        ' The row's OpportunityID cell is cast to Guid, the opportunity is
                        ' fetched, and each of its linked contacts contributes its ID.
                        OpportunityList = GetOpportunityListByGuid(HostFramework, CType(gx.DataRow.item("OpportunityID"), Guid))
                        For Each OpportunityContact In OpportunityList
                            For Each cContact In OpportunityContact.GetContacts(Nothing)
                                'add contacts to list of GUIDs
                                lstOpportunityIDs.Add(cContact.ID)
                            Next
                        Next

                    End If
                Next
            Else
                For Each oItem In mGrid.SelectedItems
                    If oItem.RowType = Janus.Windows.GridEX.RowType.Record Then
                        OpportunityList = GetOpportunityListByGuid(HostFramework, CType(oItem.GetRow.DataRow.item("OpportunityID"), Guid))
                        For Each OpportunityContact In OpportunityList
                            For Each cContact2 In OpportunityContact.GetContacts(Nothing)
                                lstOpportunityIDs.Add(cContact2.ID)
                            Next
                        Next
                    End If
                Next
            End If

            'convert ID list to array and run through ContactList
            If Not lReverseLookup Then
                ' Sized to Count - 1 as the upper bound, so an empty ID list gives a zero-length
                ' array rather than an error.
                Dim laContactIDs(lstOpportunityIDs.Count - 1) As Guid
                Dim ctr As Integer = 0
                For Each Counter In lstOpportunityIDs
                    laContactIDs(ctr) = Counter
                    ctr = ctr + 1
                Next
                ' Duplicate IDs are passed through as collected.
                Contacts = HostFramework.Contacts.GetContactsByID(Nothing, laContactIDs)
            Else
                'Reverse Lookup - return all contacts except the ones in the list
                Dim allContacts As ContactList = HostFramework.Contacts.GetContacts(Nothing)
                ' The upper bound is Count, so the array has one more slot than there are
                ' contacts; ReDim Preserve below trims it to the number actually kept.
                Dim laContactIDs(allContacts.Count) As Guid
                Dim ctr As Integer = 0
                Dim bFound As Boolean
                Dim c As Contact
                For Each c In allContacts
                    bFound = False
                    ' Linear scan of the collected IDs for each contact, so the work grows as
                    ' total contacts times collected IDs.
                    For Each Counter In lstOpportunityIDs
                        If Counter = c.ID Then
                            bFound = True
                            Exit For
                        End If
                    Next
                    If Not bFound Then
                        laContactIDs(ctr) = c.ID
                        ctr = ctr + 1
                    End If
                Next
                ' Keeps the first ctr entries; for example 5 contacts with 2 linked gives a 6-slot
                ' array, ctr = 3, trimmed to 3. If every contact is linked, ctr is 0 and the bound
                ' becomes -1, an empty array.
                ReDim Preserve laContactIDs(ctr - 1)
                Contacts = HostFramework.Contacts.GetContactsByID(Nothing, laContactIDs)
            End If

            'Set Current Control
            If SetCurrent Then
                'Set CurrentContactListControl to listview.
                HostApplication.UIContactManager.ShowListView()

                'Execute The Query
                HostApplication.ApplicationState.SetCurrentContactList(Contacts, _
                  New SimpleContactQuery(Nothing, SimpleContactQuery.ContactQueryType.Any), False)

            End If

            ' The list is returned whether or not it was made current.
            Return Contacts

        Catch ex As Exception
            Throw ex
        End Try

    End Function
    Public Shared Function AddAssociatesGroupsToOpportunity(ByVal HostApplication As Object, ByVal HostFramework As Act.Framework.ActFramework, ByVal cOpportunity As Opportunity) As GroupList
        Dim ocFrm As frmSelectGroupCompany = Nothing

        Try

            ' The dialog opens preloaded with the groups GetOpportunityGroups returns for this
            ' opportunity.
            ocFrm = New frmSelectGroupCompany(HostFramework, "Groups")
            ocFrm.SelectedGroups = GetOpportunityGroups(HostApplication, HostFramework, cOpportunity, False)
            ocFrm.SelectedEntityType = frmSelectGroupCompany.EntityType.Groups
            ' OK returns the dialog's full selection, which includes the preloaded groups unless
            ' the user removed them; Cancel returns Nothing.
            If ocFrm.ShowDialog = Windows.Forms.DialogResult.OK Then
                Return ocFrm.SelectedGroups
            Else
                Return Nothing
            End If
        Catch ex As Exception
            Throw ex
        Finally
            ' Finally disposes the form after OK, Cancel or an exception alike.
            If ocFrm IsNot Nothing Then ocFrm.Dispose()
        End Try

    End Function
    Public Shared Function AddAssociatesCompaniesToOpportunity(ByVal HostApplication As Object, ByVal HostFramework As Act.Framework.ActFramework, ByVal cOpportunity As Opportunity) As CompanyList
        Dim ocFrm As frmSelectGroupCompany = Nothing

        Try

            ' Mirrors the groups method, preloading the companies GetOpportunityCompanies returns.
            ocFrm = New frmSelectGroupCompany(HostFramework, "Companies")
            ocFrm.SelectedCompanies = GetOpportunityCompanies(HostApplication, HostFramework, cOpportunity, False)
            ocFrm.SelectedEntityType = frmSelectGroupCompany.EntityType.Companies
            If ocFrm.ShowDialog = Windows.Forms.DialogResult.OK Then
                Return ocFrm.SelectedCompanies
            Else
                Return Nothing
            End If
        Catch ex As Exception
            Throw ex
        Finally
            If ocFrm IsNot Nothing Then ocFrm.Dispose()
        End Try

    End Function
    Public Shared Function AddContactToOpportunity(ByVal HostApplication As Object, ByVal HostFramework As Act.Framework.ActFramework, ByVal cContactList As Act.Framework.Contacts.ContactList) As Act.Framework.Contacts.ContactList
        Dim oSort As SortCriteria()
        Dim oCallFromCriteria As ContactFieldDescriptor
        Dim oCallToCriteria As ContactFieldDescriptor
        Dim oformPicker As ContactPickerDialog = Nothing

        Try

            ' Last name then first name, both ascending, form the sort order of the contact list
            ' shown in the picker.
            oCallFromCriteria = HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.LASTNAME", True)
            oCallToCriteria = HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.FIRSTNAME", True)
            oSort = New SortCriteria() {New SortCriteria(oCallFromCriteria, ListSortDirection.Ascending), _
                                        New SortCriteria(oCallToCriteria, ListSortDirection.Ascending)}

            ' The picker gets every contact in that order, plus the caller's contact list.
            oformPicker = New ContactPickerDialog(HostApplication, HostFramework.Contacts.GetContacts(oSort), cContactList)
            ' The Activated handler adds address, phone, email and category columns to the
            ' picker's grid when the form first activates.
            AddHandler oformPicker.Activated, AddressOf oformPicker_Activated
            ' Setting SelectedContactRequired to True requires a contact to be selected in the
            ' picker.
            oformPicker.SelectedContactRequired = True

            If oformPicker.ShowDialog = Windows.Forms.DialogResult.OK Then
                Return oformPicker.SelectedContacts
            Else
                Return Nothing
            End If

        Catch ex As Exception
            Throw ex
        Finally
            If oformPicker IsNot Nothing Then
                ' Removing the handler again covers a picker that never activated, since the
                ' handler detaches itself only when it runs.
                RemoveHandler oformPicker.Activated, AddressOf oformPicker_Activated
                oformPicker.Dispose()
            End If
        End Try
    End Function
    Public Shared Sub LineItemAdd(ByVal HostFramework As Act.Framework.ActFramework, ByVal ProductGuidString As String, ByVal cOpportunity As Opportunity, ByVal mGrid As Janus.Windows.GridEX.GridEX, ByVal dtProducts As System.Data.DataTable)
        Dim oArow As System.Data.DataRow

        Try
            ' A Nothing product GUID adds one blank line item; otherwise the matching product is
            ' added.
            If ProductGuidString Is Nothing Then
                'called from GridEx Toolbar Blank Add Button
                oArow = dtProducts.NewRow()
                Dim count As Integer = 0
                Dim CntR As Integer
                ' Only record rows are counted, so the new row is numbered count + 1; three
                ' existing records give line number 4.
                For CntR = 0 To mGrid.RowCount - 1
                    Dim gx As Janus.Windows.GridEX.GridEXRow = mGrid.GetRow(CntR)
                    If gx.RowType = Janus.Windows.GridEX.RowType.Record Then
                        count += 1
                    End If
                Next
                PopulateProductNewRowGridEx(oArow, cOpportunity, Nothing, count + 1)
                dtProducts.Rows.Add(oArow)
                ' AcceptChanges commits the new row, leaving its RowState Unchanged rather than
                ' Added.
                dtProducts.AcceptChanges()
            Else
                'Called From GridEx Toolbar Add Button
                ' Numbering continues from the count of record rows, as for a blank line item.
                Dim iRowNumber As Integer = 1
                ' Starting at 1 and adding one per record row gives the same count + 1 numbering
                ' as the blank branch.
                For iRow As Integer = 0 To mGrid.RowCount - 1
                    If mGrid.GetRow(iRow).RowType = Janus.Windows.GridEX.RowType.Record Then iRowNumber += 1
                Next

                ' Every product is scanned and its ID compared as text; Guid.ToString gives the
                ' lowercase hyphenated form, so ProductGuidString must be in that form to match.
                For Each p As Product In HostFramework.Products.GetProducts
                    If p.ID.ToString = ProductGuidString Then
                        oArow = dtProducts.NewRow()
                        PopulateProductNewRowGridEx(oArow, cOpportunity, p, iRowNumber)
                        dtProducts.Rows.Add(oArow)
                        dtProducts.AcceptChanges()

                        'count newly created row
                        iRowNumber += 1

                        ' Any failure here, such as a null ItemNumber or an unparsable date, is
                        ' swallowed; the line item has already been added.
                        Try
                            'set the date
                            If p.ItemNumber.Length - 12 > 0 Then
                                Dim sTemp As String = String.Empty
                                sTemp = p.ItemNumber.Substring(p.ItemNumber.Length - 12, 12)
                                If sTemp.Substring(0, 1) = "(" And sTemp.Substring(11, 1) = ")" Then
                                    ' DateTime.Parse follows the current culture, so the date
                                    ' order inside the parentheses must match it.
                                    cOpportunity.EstimatedCloseDate = DateTime.Parse(sTemp.Substring(1, 10))
                                    ' Update saves the new close date on the opportunity right
                                    ' away, separate from the DataTable row.
                                    cOpportunity.Update()
                                End If

                            End If
                        Catch ex As Exception
                            'do nothing
                        End Try
                    End If
                Next
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Shared Sub oformPicker_Activated(ByVal sender As Object, ByVal e As EventArgs)
        Dim ogridList As Object
        Dim oField As ContactFieldDescriptor

        ' The handler detaches itself first, so the columns are added only once even if the picker
        ' is activated again.
        RemoveHandler CType(sender, System.Windows.Forms.Form).Activated, AddressOf oformPicker_Activated
        ' The result is an Object, so the DataSource access below is late-bound, and its
        ' DataSource must be a ContactList for the casts to succeed.
        ogridList = ACTAPPFunctions.FindControlByName("listFromGrid", sender)

        ' Nothing is added when CommonPlugin.ACTFM is Nothing, and the picker keeps its default
        ' columns.
        If Not CommonPlugin.ACTFM Is Nothing Then
            With CommonPlugin.ACTFM

                ' Each of the eight descriptors is appended to the list bound to the picker's
                ' grid.
                oField = .Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_LINE1", True)
                CType(ogridList.DataSource, ContactList).FieldDescriptors.Add(oField)

                oField = .Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_CITY", True)
                CType(ogridList.DataSource, ContactList).FieldDescriptors.Add(oField)

                oField = .Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_STATE", True)
                CType(ogridList.DataSource, ContactList).FieldDescriptors.Add(oField)

                oField = .Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_POSTALCODE", True)
                CType(ogridList.DataSource, ContactList).FieldDescriptors.Add(oField)

                oField = .Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_COUNTRYNAME", True)
                CType(ogridList.DataSource, ContactList).FieldDescriptors.Add(oField)

                oField = .Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_PHONE", True)
                CType(ogridList.DataSource, ContactList).FieldDescriptors.Add(oField)

                oField = .Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_EMAIL", True)
                CType(ogridList.DataSource, ContactList).FieldDescriptors.Add(oField)

                oField = .Contacts.GetContactFieldDescriptor("TBL_CONTACT.CATEGORY", True)
                CType(ogridList.DataSource, ContactList).FieldDescriptors.Add(oField)

            End With
        End If

    End Sub

    Public Shared ReadOnly Property ActivitiesFileNameandPath(ByVal HostFramework As ActFramework, ByVal OpportunityID As Guid) As String
        Get
            ' The path is built as the workgroup supplemental path, then Backup\_Projects, then
            ' the opportunity GUID with an .xml extension; it does not check that the file exists.
            Return HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Backup\_Projects\" & OpportunityID.ToString & ".xml"
        End Get
    End Property

    Public Shared Function GetCurrentActivityContacts(ByVal HostApplication As Object, ByVal HostFramework As Act.Framework.ActFramework, ByVal ActivityContactCollection As ActivityContactCollection, ByVal SetCurrent As Boolean) As ContactList
        Dim LookupGuids() As Guid
        Dim ActivityContacts As ContactList
        Dim ActivityContact As ActivityContact
        Dim cntr As Integer

        Try
            'Fill Array
            ReDim LookupGuids(ActivityContactCollection.Count - 1)
            cntr = 0
            For Each ActivityContact In ActivityContactCollection
                ' The Key of each activity contact is used as the contact's GUID for the lookup
                ' below.
                LookupGuids(cntr) = ActivityContact.Key
                cntr += 1
            Next

            ' Contacts are looked up by those IDs in one call; IDs with no matching contact are
            ' left to the framework.
            ActivityContacts = HostFramework.Contacts.GetContactsByID(Nothing, LookupGuids)

            'Set Current Control
            If SetCurrent Then
                'Set CurrentContactListControl to listview.
                HostApplication.UIContactManager.ShowListView()

                'Execute The Query
                HostApplication.ApplicationState.SetCurrentContactList(ActivityContacts, _
                  New SimpleContactQuery(Nothing, SimpleContactQuery.ContactQueryType.Any), False)

            End If

            ' As in CreateLookupGridEx, the list is returned whether or not it was made current.
            Return ActivityContacts

        Catch ex As Exception
            Throw ex
        End Try
    End Function

#End Region


End Class
