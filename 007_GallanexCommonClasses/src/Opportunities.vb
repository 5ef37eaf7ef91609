' Shared helpers for opportunity records in the Act framework. They read the OPPORTUNITY table's
' column layout through OleDb, delete opportunities by object, GUID or list, and change the record
' manager or estimated close date for rows selected in a Janus GridEX grid. They also turn grid
' sort keys into Act sort criteria and fetch an opportunity's related contacts, companies and
' groups. Every delete path ends in the object overload of DeleteOpportunityMutable, and GUIDs are
' resolved through GetOpportunityByGuid. The related-record methods share one pattern: fetch the
' list, then, when SetCurrent is True and CommonPlugin.ACTAPP is set, push it into application
' state and open a list or detail view.
Imports Act.Framework.Opportunities
Imports Act.Shared.Collections
Imports Act.Framework

Partial Public Class Opportunities
    ''' <summary>
    ''' Returns an empty DataTable named OPPORTUNITY whose columns copy the name, type, uniqueness,
    ''' null rule and auto-increment flag of each column the provider reports for SELECT * FROM
    ''' OPPORTUNITY. The connection string must be one OleDb accepts, since it opens its own
    ''' connection.
    ''' </summary>
    Public Shared Function GetDataTableSchemaOnly(ByVal CurrentConnectionString As String) As DataTable
        Dim cConn As New OleDb.OleDbConnection
        Dim cCommand As New OleDb.OleDbCommand
        Try

            cConn.ConnectionString = CurrentConnectionString
            cConn.Open()
            cCommand.Connection = cConn
            cCommand.CommandText = "SELECT * FROM OPPORTUNITY"
            ' SchemaOnly asks the provider for column metadata only, so no rows are fetched.
            ' GetSchemaTable then gives one row per result column, with fields such as ColumnName
            ' and DataType.
            Dim cDataReader As OleDb.OleDbDataReader = cCommand.ExecuteReader(CommandBehavior.SchemaOnly)
            Dim cTable As DataTable = cDataReader.GetSchemaTable
            Dim cNewDataTable As New DataTable("OPPORTUNITY")
            Dim cColumnList As New List(Of DataColumn)

            'now hydrate the actual data table
            If cTable Is Nothing = False Then
                For Each cRow As DataRow In cTable.Rows
                    Dim COLNAME As String = Convert.ToString(cRow("ColumnName"))
                    ' The schema values are Objects passed to Type and Boolean members, which
                    ' relies on implicit conversion (Option Strict Off) in this file.
                    Dim cCol As New DataColumn(COLNAME, cRow("DataType"))
                    cCol.Unique = cRow("IsUnique")
                    cCol.AllowDBNull = cRow("AllowDBNull")
                    cCol.AutoIncrement = cRow("IsAutoIncrement")
                    cColumnList.Add(cCol)
                    ' If two result columns share a name, only the first is added. Adding the
                    ' second would raise a DuplicateNameException from the column collection.
                    If cNewDataTable.Columns(COLNAME) Is Nothing Then
                        cNewDataTable.Columns.Add(cCol)
                    End If
                Next
            End If

            ' The reader is closed before its connection. On the success path this happens before
            ' Return, and the Finally still disposes both objects.
            cDataReader.Close()
            cConn.Close()

            'now return a structure only data table
            Return cNewDataTable

        Catch ex As Exception
            Throw ex
        Finally
            ' Also on an error, the command and the connection (and with it the reader) are
            ' released.
            cCommand.Dispose()
            cConn.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' Returns False when the opportunity has no contacts, and then changes no UI. One contact is
    ''' opened directly; several become the current contact list in list view. Any exception gives
    ''' False, including a GUID that resolves to Nothing, where GetContacts then fails.
    ''' </summary>
    Public Shared Function GotoOpportunityContact(ByVal HostFramework As Act.Framework.ActFramework, ByVal OpportunityGuid As System.Guid) As Boolean
        Try
            Dim cOpportunity As Opportunity = CType(GetOpportunityByGuid(HostFramework, OpportunityGuid), Opportunity)
            Dim cContacts As Act.Framework.Contacts.ContactList = cOpportunity.GetContacts(Nothing)
            If cContacts.Count = 0 Then
                Return False
            ElseIf cContacts.Count = 1 Then
                ACTAPPFunctions.ShowContact(CommonPlugin.ACTAPP, cContacts(0))
            Else
                CommonPlugin.ACTAPP.ApplicationState.SetCurrentContactList(cContacts, New Act.UI.UILookupManager.SimpleContactQuery(Nothing, Act.UI.UILookupManager.SimpleContactQuery.ContactQueryType.Unspecified), False)
                CommonPlugin.ACTAPP.UIContactManager.ShowListView()
            End If

            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Every delete path ends here. DeleteMutableEntity is invoked by name on
    ''' HostFramework.Opportunities at run time through CallByName, so a missing method or bad
    ''' argument shows up only as a run-time exception, which is rethrown. Returns False only for a
    ''' Nothing opportunity.
    ''' </summary>
    Public Shared Function DeleteOpportunityMutable(ByVal HostFramework As Act.Framework.ActFramework, ByVal cOpportunity As Act.Framework.Opportunities.Opportunity) As Boolean
        Try
            If cOpportunity Is Nothing = False Then
                CallByName(HostFramework.Opportunities, "DeleteMutableEntity", CallType.Method, cOpportunity)
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Looks the opportunity up by GUID and returns False, without deleting, when the lookup gives
    ''' Nothing.
    ''' </summary>
    Public Shared Function DeleteOpportunityMutable(ByVal HostFramework As Act.Framework.ActFramework, ByVal cOpportunityGuid As System.Guid) As Boolean
        Try
            Dim cOpportunity As Act.Framework.Opportunities.Opportunity = GetOpportunityByGuid(HostFramework, cOpportunityGuid)
            If cOpportunity Is Nothing = False Then
                DeleteOpportunityMutable(HostFramework, cOpportunity)
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Each item is fetched again by its ID before it is deleted. The inner result is ignored, so
    ''' True comes back even if a lookup found nothing. An exception stops the loop, and earlier
    ''' items stay deleted.
    ''' </summary>
    Public Shared Function DeleteOpportunitiesMutable(ByVal HostFramework As Act.Framework.ActFramework, ByVal cOpportunityList As Act.Framework.Opportunities.OpportunityList) As Boolean
        Try
            For Each cOpportunity As Opportunity In cOpportunityList
                DeleteOpportunityMutable(HostFramework, cOpportunity.ID)
            Next
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Does the same as the GUID overload of DeleteOpportunityMutable: look up, then delete through
    ''' the object overload.
    ''' </summary>
    Public Shared Function DeleteOpportunity(ByVal HostFramework As Act.Framework.ActFramework, ByVal cOpportunityGuid As System.Guid) As Boolean
        Try
            Dim cOpportunity As Act.Framework.Opportunities.Opportunity = GetOpportunityByGuid(HostFramework, cOpportunityGuid)
            If cOpportunity Is Nothing = False Then
                DeleteOpportunityMutable(HostFramework, cOpportunity)
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Deletes the listed objects directly, with no fresh lookup. The return value is True whenever
    ''' no exception occurs.
    ''' </summary>
    Public Shared Function DeleteOpportunities(ByVal HostFramework As Act.Framework.ActFramework, ByVal cOpportunityList As Act.Framework.Opportunities.OpportunityList) As Boolean
        Try
            For Each cOpportunity As Opportunity In cOpportunityList
                DeleteOpportunityMutable(HostFramework, cOpportunity)
            Next
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    Public Shared Function DuplicateOpportunity(ByVal HostFramework As Act.Framework.ActFramework, ByVal OpportunityToDuplicate As Act.Framework.Opportunities.Opportunity, ByVal OpportunityName As String) As Boolean
        Try

        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Shows frmUsers with every user and a prompt sized to the selection. On OK, it loads all
    ''' selected opportunities in one GetOpportunities call and gives each the chosen user as record
    ''' manager, saving each with Update.
    ''' </summary>
    Public Shared Sub ReassignOpportunity( _
                            ByVal HostFramework As Act.Framework.ActFramework, _
                                 ByVal mGrid As Janus.Windows.GridEX.GridEX)
        Try
            Dim cfrmUser As New frmUsers
            ' Example: with 3 selected rows the prompt reads "Reassign these 3?"; exactly one
            ' selected row gives the singular wording.
            If mGrid.SelectedItems.Count = 1 Then
                cfrmUser.lblText.Text = "Reassign this 1 ?"
            Else
                cfrmUser.lblText.Text = "Reassign these " & mGrid.SelectedItems.Count.ToString & "?"
            End If
            For Each uUser As Act.Framework.Users.User In HostFramework.Users.Users
                cfrmUser.lstUsers.Items.Add(uUser)
            Next
            If cfrmUser.ShowDialog = Windows.Forms.DialogResult.OK Then
                'get a full list of opportunities
                Dim SelectedIDs(mGrid.SelectedItems.Count - 1) As System.Guid
                Dim cRowX As Integer
                ' SelectedIDs has upper bound Count - 1, so it holds exactly one slot per selected
                ' item. cRowX starts at the Integer default of 0 and fills them in grid order.
                ' Each row must have an OpportunityId column holding a Guid.
                For Each itm As Janus.Windows.GridEX.GridEXSelectedItem In mGrid.SelectedItems
                    With itm.GetRow
                        SelectedIDs(cRowX) = .DataRow.item("OpportunityId")
                    End With
                    cRowX += 1
                Next
                Dim mList As Act.Framework.Opportunities.OpportunityList = HostFramework.Opportunities.GetOpportunities(SelectedIDs, Nothing)
                For Each opp As Act.Framework.Opportunities.Opportunity In mList
                    ' SelectedItem is one of the User objects added to lstUsers above, passed
                    ' through implicit conversion.
                    opp.SetRecordManager(cfrmUser.lstUsers.SelectedItem)
                    opp.Update()
                Next
            End If
            ' The form is disposed whether the dialog was confirmed or cancelled.
            cfrmUser.Dispose()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Asks for a date with frmCalendar. On OK, it looks up each selected row's opportunity by GUID
    ''' one at a time, sets its estimated close date and saves it. Rows whose opportunity is not
    ''' found are skipped.
    ''' </summary>
    Public Shared Sub RescheduleOpportunity(ByVal HostFramework As Act.Framework.ActFramework, ByVal mGrid As Janus.Windows.GridEX.GridEX)
        Try
            Dim cForm As New frmCalendar

            cForm.SetLblText("Reset estimate close date on these " & mGrid.SelectedItems.Count.ToString & " opportunities?")
            cForm.SetbtnText("Reschedule")
            If cForm.ShowDialog = Windows.Forms.DialogResult.OK Then
                For Each itm As Janus.Windows.GridEX.GridEXSelectedItem In mGrid.SelectedItems
                    ' The column is named OpportunityID here and OpportunityId in
                    ' ReassignOpportunity. DataRow lookup by name falls back to a case-insensitive
                    ' match, so both reach the same column.
                    Dim cOpp As Act.Framework.Opportunities.Opportunity = GetOpportunityByGuid(HostFramework, itm.GetRow.DataRow.item("OpportunityID"))
                    If cOpp Is Nothing Then

                    Else
                        ' SelectionStart is the first day of the calendar's selected range, so
                        ' picking a range uses its start date.
                        cOpp.EstimatedCloseDate = cForm.MonthCalendar1.SelectionStart
                        cOpp.Update()
                    End If
                Next
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Converts the root table's sort keys into SortCriteria, keeping the grid's sort priority.
    ''' Each key's column needs both a Key and a Tag of the form prefix.name. The whole result is
    ''' Nothing if any key cannot be mapped, if there are no keys, or if an exception occurs.
    ''' </summary>
    Public Shared Function GetSortCriteriaFromGridEx( _
                                            ByVal HostFramework As Act.Framework.ActFramework, _
                                            ByVal mGrid As Janus.Windows.GridEX.GridEX _
                                            ) As Act.Shared.Collections.SortCriteria()
        ' The array is sized to the number of sort keys. With zero keys it is empty, so the
        ' cRet(0) check below throws and the Catch returns Nothing.
        Dim cRet(mGrid.RootTable.SortKeys.Count - 1) As Act.Shared.Collections.SortCriteria
        Try
            For Each cSortKey As Janus.Windows.GridEX.GridEXSortKey In mGrid.RootTable.SortKeys
                Dim cSortItem As Act.Shared.Collections.SortCriteria
                If Not cSortKey.Column.Key Is Nothing And Not cSortKey.Column.Tag Is Nothing Then
                    Dim cPropertyDescriptor As Act.Framework.Opportunities.OpportunityFieldDescriptor = Nothing
                    ' A Tag without a dot leaves the descriptor Nothing, which ends the whole
                    ' conversion below. Tag is an Object, so IndexOf and Substring are late-bound
                    ' calls.
                    If cSortKey.Column.Tag.indexof(".") = -1 Then

                    Else
                        ' Example: Tag "ABC.XYZ" looks up the field descriptor by column name with
                        ' "ABC" and "XYZ".
                        cPropertyDescriptor = _
                            GetOpportunityFieldDescriptorByColumnName( _
                                    cSortKey.Column.Tag.Substring(0, _
                                        cSortKey.Column.Tag.indexof(".")), _
                                    cSortKey.Column.Tag.Substring(cSortKey.Column.Tag.indexof(".") + 1))
                        If cPropertyDescriptor Is Nothing Then
                            ' If the column-name lookup finds nothing, the display-name lookup is
                            ' tried with the column Key and the part of the Tag after the dot.
                            cPropertyDescriptor = GetOpportunityFieldDescriptorByDisplayName(HostFramework, cSortKey.Column.Key, cSortKey.Column.Tag.Substring( _
                                            cSortKey.Column.Tag.indexof(".") + 1))
                        End If
                    End If
                    If cPropertyDescriptor Is Nothing = False Then
                        ' Any sort order other than Ascending maps to Descending.
                        If cSortKey.SortOrder = Janus.Windows.GridEX.SortOrder.Ascending Then
                            cSortItem = New Act.Shared.Collections.SortCriteria(cPropertyDescriptor, System.ComponentModel.ListSortDirection.Ascending)
                        Else
                            cSortItem = New Act.Shared.Collections.SortCriteria(cPropertyDescriptor, System.ComponentModel.ListSortDirection.Descending)
                        End If
                        'now add to the collection
                        If cRet Is Nothing Then
                            ReDim cRet(0)
                            cRet(0) = New Act.Shared.Collections.SortCriteria(cPropertyDescriptor, CType(IIf(cSortKey.SortOrder = Janus.Windows.GridEX.SortOrder.Ascending, 0, 1), System.ComponentModel.ListSortDirection))
                        Else
                            ' Storing at the sort key's Index puts the criteria in the same order
                            ' as the grid's sort priority.
                            cRet(cSortKey.Index) = cSortItem
                        End If
                    Else
                        cRet = Nothing
                        Exit For
                    End If
                Else
                    cRet = Nothing
                    Exit For
                End If
            Next
            ' If the first slot was never filled, the result becomes Nothing. When cRet is already
            ' Nothing after a failed key, this index throws and the Catch also returns Nothing.
            If cRet(0) Is Nothing Then
                cRet = Nothing
            End If
            Return cRet
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

#Region "Related Contacts"
    ''' <summary>
    ''' Collects the IDs of the opportunity's contacts and fetches them again through
    ''' HostFramework.Contacts. If SetCurrent is True, it shows them as the current list. It returns
    ''' the first contact, or Nothing when there are none. With zero contacts, cIDs has upper bound
    ''' -1 and is an empty array.
    ''' </summary>
    Public Shared Function GetOpportunityContact(ByVal HostFramework As Act.Framework.ActFramework, ByVal cOpportunity As Act.Framework.Opportunities.Opportunity, ByVal SetCurrent As Boolean) As Act.Framework.Contacts.Contact
        Try
            Dim cIDs(cOpportunity.GetContacts(Nothing).Count - 1) As System.Guid
            Dim cX As Integer = 0
            For Each cnt As Act.Framework.Contacts.Contact In cOpportunity.GetContacts(Nothing)
                cIDs(cX) = cnt.ID
                cX += 1
            Next
            Dim cContactList As Act.Framework.Contacts.ContactList = HostFramework.Contacts.GetContactsByID(Nothing, cIDs)

            If SetCurrent = True Then
                If CommonPlugin.ACTAPP Is Nothing = False Then
                    CommonPlugin.ACTAPP.ApplicationState.SetCurrentContactList(cContactList, New Act.UI.UILookupManager.SimpleContactQuery(Nothing, Act.UI.UILookupManager.SimpleContactQuery.ContactQueryType.Unspecified), False)
                    CommonPlugin.ACTAPP.UIContactManager.ShowListView()
                End If
            End If
            If cContactList.Count = 0 Then Return Nothing
            Return cContactList(0)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Returns the opportunity's own contact list. With SetCurrent and an application present, one
    ''' contact opens detail view. DefaultToContactDetails decides whether that single contact is
    ''' set as CurrentContact or as a one-item current list. Zero or several contacts, including an
    ''' empty list, open list view.
    ''' </summary>
    Public Shared Function GetOpportunityContacts(ByVal HostFramework As Act.Framework.ActFramework, ByVal cOpportunity As Act.Framework.Opportunities.Opportunity, ByVal SetCurrent As Boolean) As Act.Framework.Contacts.ContactList
        Try

            Dim cContactList As Act.Framework.Contacts.ContactList = cOpportunity.GetContacts(Nothing)
            If CommonPlugin.ACTAPP Is Nothing = False Then

                If SetCurrent = True Then
                    If cContactList.Count = 1 Then
                        If DefaultToContactDetails = True Then
                            CommonPlugin.ACTAPP.ApplicationState.CurrentContact = cContactList(0)
                            CommonPlugin.ACTAPP.UIContactManager.ShowDetailView()
                        Else
                            CommonPlugin.ACTAPP.ApplicationState.SetCurrentContactList(cContactList, New Act.UI.UILookupManager.SimpleContactQuery(Nothing, Act.UI.UILookupManager.SimpleContactQuery.ContactQueryType.Unspecified), False)
                            CommonPlugin.ACTAPP.UIContactManager.ShowDetailView()
                        End If
                    Else
                        CommonPlugin.ACTAPP.ApplicationState.SetCurrentContactList(cContactList, New Act.UI.UILookupManager.SimpleContactQuery(Nothing, Act.UI.UILookupManager.SimpleContactQuery.ContactQueryType.Unspecified), False)
                        CommonPlugin.ACTAPP.UIContactManager.ShowListView()
                    End If
                End If
            End If
            Return cContactList
        Catch ex As Exception
            Throw ex
        End Try
    End Function
#End Region

#Region "Related Companies"
#Region "Contact"
    ''' <summary>
    ''' Returns the companies of the opportunity's contacts, taken from each contact's CompanyID,
    ''' not the companies linked to the opportunity itself. It passes False for the contact lookup
    ''' so the contact views are left unchanged.
    ''' </summary>
    Public Shared Function GetOpportunityContactCompanies(ByVal HostFramework As Act.Framework.ActFramework, ByVal cOpportunity As Act.Framework.Opportunities.Opportunity, ByVal SetCurrent As Boolean) As Act.Framework.Companies.CompanyList
        Try
            Dim cContactList As Act.Framework.Contacts.ContactList = GetOpportunityContacts(HostFramework, cOpportunity, False)

            Dim cIDs(cContactList.Count - 1) As System.Guid
            Dim cX As Integer = 0
            For Each cnt As Act.Framework.Contacts.Contact In cContactList
                cIDs(cX) = cnt.CompanyID
                cX += 1
            Next
            Dim cCompanyList As Act.Framework.Companies.CompanyList = Companies.GetCompanyListByIDs(HostFramework, Nothing, cIDs)
            If CommonPlugin.ACTAPP Is Nothing = False Then
                If SetCurrent = True Then
                    If cCompanyList.Count = 1 Then
                        ' A single company is opened directly; any other count, including zero,
                        ' becomes the current company list in list view.
                        CommonPlugin.ACTAPP.UICompanyManager.ShowCompany(cCompanyList(0))
                    Else
                        CommonPlugin.ACTAPP.ApplicationState.CurrentCompanyList = cCompanyList
                        CommonPlugin.ACTAPP.UICompanyManager.ShowListView()
                    End If
                End If
            End If
            Return cCompanyList
        Catch ex As Exception
            Throw ex
        End Try
    End Function
#End Region
    ''' <summary>
    ''' Same display rules as GetOpportunityContacts, but for the companies linked to the
    ''' opportunity. The single-company branch is also chosen by DefaultToContactDetails.
    ''' </summary>
    Public Shared Function GetOpportunityCompanies(ByVal HostFramework As Act.Framework.ActFramework, ByVal cOpportunity As Act.Framework.Opportunities.Opportunity, ByVal SetCurrent As Boolean) As Act.Framework.Companies.CompanyList
        Try
            Dim cCompanyList As Act.Framework.Companies.CompanyList = cOpportunity.GetCompanies(Nothing)
            If CommonPlugin.ACTAPP Is Nothing = False Then
                If SetCurrent = True Then
                    If cCompanyList.Count = 1 Then
                        If DefaultToContactDetails = True Then
                            CommonPlugin.ACTAPP.ApplicationState.CurrentCompany = cCompanyList(0)
                            CommonPlugin.ACTAPP.UICompanyManager.ShowDetailView()
                        Else
                            CommonPlugin.ACTAPP.ApplicationState.CurrentCompanyList = cCompanyList
                            CommonPlugin.ACTAPP.UICompanyManager.ShowDetailView()
                        End If
                    Else
                        CommonPlugin.ACTAPP.ApplicationState.CurrentCompanyList = cCompanyList
                        CommonPlugin.ACTAPP.UICompanyManager.ShowListView()
                    End If
                End If
            End If
            Return cCompanyList
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    Public Shared Function GetOpportunityCompanyFirstOnly(ByVal HostFramework As Act.Framework.ActFramework, ByVal cOpportunity As Act.Framework.Opportunities.Opportunity) As Act.Framework.Companies.Company
        Try
            MessageBox.Show("Unsupported feature: GetOpportunityCompanyFirstOnly")
        Catch ex As Exception
            Throw ex
        End Try
    End Function
#End Region
#Region "Related Groups"
    ''' <summary>
    ''' Same display rules as GetOpportunityCompanies, applied to the opportunity's groups and the
    ''' group views.
    ''' </summary>
    Public Shared Function GetOpportunityGroups(ByVal HostFramework As Act.Framework.ActFramework, ByVal cOpportunity As Act.Framework.Opportunities.Opportunity, ByVal SetCurrent As Boolean) As Act.Framework.Groups.GroupList
        Try
            Dim cGroupList As Act.Framework.Groups.GroupList = cOpportunity.GetGroups(Nothing)
            If CommonPlugin.ACTAPP Is Nothing = False Then
                If SetCurrent = True Then
                    If cGroupList.Count = 1 Then
                        If DefaultToContactDetails = True Then
                            CommonPlugin.ACTAPP.ApplicationState.CurrentGroup = cGroupList(0)
                            CommonPlugin.ACTAPP.UIGroupManager.ShowDetailView()
                        Else
                            CommonPlugin.ACTAPP.ApplicationState.CurrentGroupList = cGroupList
                            CommonPlugin.ACTAPP.UIGroupManager.ShowDetailView()
                        End If
                    Else
                        CommonPlugin.ACTAPP.ApplicationState.CurrentGroupList = cGroupList
                        CommonPlugin.ACTAPP.UIGroupManager.ShowListView()
                    End If
                End If
            End If

            Return cGroupList
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    Public Shared Function GetOpportunityGroupsFirstOnly(ByVal HostFramework As Act.Framework.ActFramework, ByVal cOpportunity As Act.Framework.Opportunities.Opportunity) As Act.Framework.Groups.Group
        Try
            MessageBox.Show("Unsupported feature: GetOpportunityGroupsFirstOnly")
        Catch ex As Exception
            Throw ex
        End Try
        Return Nothing
    End Function
#End Region

End Class
