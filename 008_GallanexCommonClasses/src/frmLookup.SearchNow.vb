Imports Act.Framework.Lookups
Imports Act.Framework.Contacts
Imports Act.Framework.Companies
Imports Act.Framework.Groups
Imports Act.Framework.Opportunities
Imports Act.Framework.CustomEntities

' Written from its callers (the Lookup button and Enter in the value box), as no folder holds
' frmLookup's own: the navigation bar's SearchNow (035's usrNavGallanex) with this dialog's chosen
' operator, and for a custom table's field the contacts of its matching records (as frmGoTo).
Partial Class frmLookup

    ''' <summary>
    ''' Looks up the records whose selected field meets the chosen operator and value. One match
    ''' opens the record and closes the dialog, several become the current list, none shows a
    ''' message.
    ''' </summary>
    Private Sub SearchNow()
        Try
            Me.cboLookupText.Focus()
            Me.cboLookupText.BackColor = Color.White

            Dim crt() As Criteria = {New Criteria(LogicalOperator.None, 1, 1, Me.HostFramework.Lookups.GetCriteriaColumn(Me.cboTableFields.SelectedItem), CType(Me.cboLookupCriteria.SelectedItem, OperatorEnum), Me.cboLookupText.Text)}

            If TypeOf Me.cboTableFields.SelectedItem Is ContactFieldDescriptor Then
                Dim ContactLookup As ContactLookup = Me.HostFramework.Lookups.LookupContactsReplace(crt, True, True)
                Dim Found As ContactList = ContactLookup.GetContacts()
                Select Case Found.Count
                    Case 0
                        MessageBox.Show("No contacts found.", "Impact", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                    Case 1
                        Me.HostApplication.UIContactManager.ShowContact(Found.Item(0))
                        Me.Close()
                    Case Else
                        Me.HostApplication.ApplicationState.SetCurrentContactList(Found, ContactLookup, False)
                        Me.HostApplication.UIContactManager.ShowListView()
                End Select

            ElseIf TypeOf Me.cboTableFields.SelectedItem Is CompanyFieldDescriptor Then
                Dim CompLookup As CompanyLookup = Me.HostFramework.Lookups.LookupCompaniesReplace(crt)
                Dim Found As CompanyList = CompLookup.GetCompanies(Nothing)
                Select Case Found.Count
                    Case 0
                        MessageBox.Show("No companies found.", "Impact", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                    Case 1
                        Me.HostApplication.UICompanyManager.ShowCompany(Found.Item(0))
                        Me.Close()
                    Case Else
                        Me.HostApplication.ApplicationState.CurrentCompanyQuery = CompLookup
                        Me.HostApplication.ApplicationState.CurrentCompanyList = Found
                        Me.HostApplication.UICompanyManager.ShowListView()
                End Select

            ElseIf TypeOf Me.cboTableFields.SelectedItem Is GroupFieldDescriptor Then
                Dim GroupLookup As GroupLookup = Me.HostFramework.Lookups.LookupGroupsReplace(crt)
                Dim Found As GroupList = GroupLookup.GetGroups(Nothing)
                Select Case Found.Count
                    Case 0
                        MessageBox.Show("No groups found.", "Impact", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                    Case 1
                        Me.HostApplication.UIGroupManager.ShowGroup(Found.Item(0))
                        Me.Close()
                    Case Else
                        Me.HostApplication.ApplicationState.CurrentGroupQuery = GroupLookup
                        Me.HostApplication.ApplicationState.CurrentGroupList = Found
                        Me.HostApplication.UIGroupManager.ShowListView()
                End Select

            ElseIf TypeOf Me.cboTableFields.SelectedItem Is OpportunityFieldDescriptor Then
                Dim OppLookup As OpportunityLookup = Me.HostFramework.Lookups.LookupOpportunitiesReplace(crt)
                Dim Found As OpportunityList = OppLookup.GetOpportunities(Nothing)
                Select Case Found.Count
                    Case 0
                        MessageBox.Show("No opportunities found.", "Impact", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                    Case 1
                        Me.HostApplication.UIOpportunityManager.ShowOpportunity(Found.Item(0))
                        Me.Close()
                    Case Else
                        Me.HostApplication.ApplicationState.SetCurrentOpportunityList(Found, OppLookup)
                        Me.HostApplication.UIOpportunityManager.ShowListView()
                End Select

            ElseIf TypeOf Me.cboTableFields.SelectedItem Is CustomEntityFieldDescriptor Then
                Dim EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex) = CustomSubEntity.GetEntityManager(Me.HostFramework, CStr(Me.cboLookupTables.SelectedItem))
                Dim Filters(0) As Act.Framework.IFilterCriteria
                Filters(0) = LookupFilter(EntityManager, CType(Me.cboTableFields.SelectedItem, CustomEntityFieldDescriptor).DisplayName, CType(Me.cboLookupCriteria.SelectedItem, OperatorEnum), Me.cboLookupText.Text)
                Dim Found As ContactList = CustomSubEntity.GetContacts(Me.HostFramework, EntityManager.GetCustomEntities(Nothing, Filters), False)
                If Found IsNot Nothing Then
                    Select Case Found.Count
                        Case 0
                            MessageBox.Show("No contacts found.", "Impact", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                        Case 1
                            Me.HostApplication.UIContactManager.ShowContact(Found(0))
                            Me.Close()
                        Case Else
                            Contacts.SetCurrentContactList(HostApplication, Found)
                            Me.HostApplication.UIContactManager.ShowListView()
                    End Select
                End If
            End If

            ' The value joins the box's list for the next lookup.
            If Me.cboLookupText.Items.Contains(Me.cboLookupText.Text) = False Then
                Me.cboLookupText.Items.Add(Me.cboLookupText.Text)
            End If

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "frmLookup:SearchNow")
        End Try
    End Sub

    ''' <summary>
    ''' The filter of a sub-table's records whose field (by display name) compares with the text by
    ''' the chosen operator. An operator the filter has no form for (full text, lists, periods)
    ''' compares with Equals.
    ''' </summary>
    Private Shared Function LookupFilter(ByVal EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex), ByVal FieldName As String, ByVal LookupOperator As OperatorEnum, ByVal Text As String) As Act.Framework.IFilterCriteria
        Select Case LookupOperator
            Case OperatorEnum.CONTAINS
                Return CustomSubEntity.FilterCriteria(EntityManager, FieldName, Act.Framework.ComparisonFilterCriteria.Operation.Like, "%" & Text & "%")
            Case OperatorEnum.BEGINS
                Return CustomSubEntity.FilterCriteria(EntityManager, FieldName, Act.Framework.ComparisonFilterCriteria.Operation.Like, Text & "%")
            Case OperatorEnum.ENDS
                Return CustomSubEntity.FilterCriteria(EntityManager, FieldName, Act.Framework.ComparisonFilterCriteria.Operation.Like, "%" & Text)
            Case OperatorEnum.IS_NOT_EQUAL_TO
                Return CustomSubEntity.FilterCriteria(EntityManager, FieldName, Act.Framework.ComparisonFilterCriteria.Operation.NotEquals, Text)
            Case OperatorEnum.GREATER
                Return CustomSubEntity.FilterCriteria(EntityManager, FieldName, Act.Framework.ComparisonFilterCriteria.Operation.GreaterThan, Text)
            Case OperatorEnum.GREATER_EQUAL
                Return CustomSubEntity.FilterCriteria(EntityManager, FieldName, Act.Framework.ComparisonFilterCriteria.Operation.GreaterThanOrEqual, Text)
            Case OperatorEnum.LESS
                Return CustomSubEntity.FilterCriteria(EntityManager, FieldName, Act.Framework.ComparisonFilterCriteria.Operation.LessThan, Text)
            Case OperatorEnum.LESS_EQUAL
                Return CustomSubEntity.FilterCriteria(EntityManager, FieldName, Act.Framework.ComparisonFilterCriteria.Operation.LessThanOrEqual, Text)
            Case OperatorEnum.IS_EMPTY
                Return CustomSubEntity.FilterCriteria(EntityManager, FieldName, Act.Framework.ComparisonFilterCriteria.Operation.Equals, DBNull.Value)
            Case OperatorEnum.IS_NOTEMPTY
                Return CustomSubEntity.FilterCriteria(EntityManager, FieldName, Act.Framework.ComparisonFilterCriteria.Operation.NotEquals, DBNull.Value)
        End Select
        Return CustomSubEntity.FilterCriteria(EntityManager, FieldName, Act.Framework.ComparisonFilterCriteria.Operation.Equals, Text)
    End Function

End Class
