' Handles the edit, delete and duplicate commands for contacts, secondary contacts, companies,
' groups and opportunities shown in the control's grid, and creates new opportunities. Each delete
' routine follows the same path: it hides its popup menu, collects IDs from the selected record
' rows, builds a confirmation message that names one record or counts several, and on a Yes answer
' deletes each record through the host framework. After deleting, the host application's handlers
' are detached while the host refreshes its loaded views, then reattached before RefreshList
' reloads this grid. Edit and duplicate routines act on the grid's current row or on the host's
' current record, not on the full selection.
Imports Act.Framework.Contacts
Imports Act.Framework.contacts.ContactCartItem
Imports Act.Framework.Companies
Imports Act.Framework.Groups
Imports Act.Framework.Opportunities
Imports Act.Framework.Activities
Imports Act.Framework.Identities
Imports Act.Framework
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities
Imports Microsoft.VisualBasic.DateAndTime
Imports DevExpress.XtraPivotGrid
Imports DevExpress.XtraCharts.Native
Imports Janus.Windows.GridEX
Imports Janus.Windows.GridEX.EditControls
Imports Act.Shared.Collections
Imports Act.UI
Imports Act.UI.Reports
Imports DevExpress.XtraCharts
Imports DevExpress.Utils
Imports Gallanex.Common.Reporting
Imports DevExpress.XtraReports.UI
Imports DevExpress.XtraPrinting.Native
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Drawing
Imports DevExpress.XtraEditors.ViewInfo
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraBars
Imports DevExpress.Utils.Drawing

Partial Public Class usrViewGeneric
    Inherits System.Windows.Forms.UserControl

#Region " Windows Form Designer generated code "

#End Region

#Region " Private "

#End Region
#Region " Friend "
#End Region


#Region " Delete"
#End Region

#Region " Contacts"
    ''' <summary>
    ''' Deletes the selected secondary contacts by matching each selected SECONDARY_CONTACTID
    ''' against the secondary contacts of the host's current contact. A selected ID with no match in
    ''' that list is skipped without notice.
    ''' </summary>
    Private Sub SecondaryContactDelete()
        Me.PopupMenuACTContacts.HidePopup()

        ' Create array list with name of contact(s) to be deleted
        If Me.usrGridExGeneric.GridEX.SelectedItems.Count = 0 Then Exit Sub

        ' A PermissionDeniedException from any step, including the framework delete, is shown to
        ' the user. Any other exception is logged, and the method ends without refreshing.
        Try
            Dim arrRowUniqueNumberID As New ArrayList()
            For Each item As Janus.Windows.GridEX.GridEXSelectedItem In Me.usrGridExGeneric.GridEX.SelectedItems
                ' Only record rows contribute IDs, so group or total rows in a multi-selection do
                ' not inflate the count shown in the message.
                If item.GetRow.RowType = RowType.Record Then
                    arrRowUniqueNumberID.Add(item.GetRow.DataRow("SECONDARY_CONTACTID").ToString)

                End If
            Next

            Dim message As String = ""

            ' Must get contact details for deletion list [will need these if deletion confirmed]
            Dim contactList As ContactList = HostFramework.Contacts.GetSecondaryContacts(Me.EntitySortCriteriaExtended, _
                                                                                         HostApplication.ApplicationState.CurrentContact)
            ' Verify user would like to delete and (if there's only one selected) display the one's name
            Dim thisContact As Contact = Nothing
            ' The name for the single-item message comes from the grid's current row, not from the
            ' selected item. thisContact stays Nothing if that row's ID is not in the list, and
            ' the CType requires the column to hold a Guid.
            For Each tempContact As Act.Framework.Contacts.Contact In contactList
                If CType(Me.usrGridExGeneric.GridEX.GetRow.DataRow("SECONDARY_CONTACTID"), Guid) = tempContact.ID Then
                    thisContact = tempContact
                    Exit For
                End If
            Next
            ' With one record, the message is the full name, then " - " and the company when each
            ' is present, giving "Name - Company". With three records it reads "these 3 secondary
            ' contacts".
            If arrRowUniqueNumberID.Count = 1 Then
                If thisContact IsNot Nothing AndAlso thisContact.FullName IsNot Nothing Then message = thisContact.FullName
                If thisContact IsNot Nothing AndAlso thisContact.Company IsNot Nothing Then message = message & " - " & thisContact.Company
            Else
                message = "these " & arrRowUniqueNumberID.Count.ToString & " secondary contacts"
            End If
            Dim userAgreesToDelete As Boolean = False
            ' Button2 (No) is the default button, so pressing Enter cancels. Nothing is deleted
            ' unless Yes is returned.
            If MessageBox.Show("Are you sure you want to delete:" & vbCr & vbCr & message & "?" & vbCr & vbCr & "NOTE: This action CANNOT be undone!", _
                               "I-Contact", _
                               MessageBoxButtons.YesNo, _
                               MessageBoxIcon.Exclamation, _
                               MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                ' User says yes: perform the delete
                userAgreesToDelete = True
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                ' IDs are compared as strings against each list entry's ID.ToString. The inner
                ' Exit For means each selected ID deletes at most one contact.
                For Each secondaryContactID As String In arrRowUniqueNumberID
                    For Each secContact As Act.Framework.Contacts.Contact In contactList
                        If secContact.ID.ToString = secondaryContactID.ToString Then
                            HostFramework.Contacts.DeleteContact(secContact)
                            Exit For
                        End If
                    Next
                Next
                ' Have parent application refresh any views updated by delete
                RemoveHostAppplicationHandlers()
                ' Handlers are removed before RefreshLoadedViews and added back after it, so they
                ' are not attached while the host reloads. RefreshList then reloads this grid so
                ' deleted rows disappear.
                HostApplication.RefreshLoadedViews()
                AddHostAppplicationHandlers()
                Me.RefreshList()
            End If
        Catch pe As PermissionDeniedException
            MessageBox.Show(pe.Message, "Permission Denied", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As Exception
            LogError.Write(ex, "DeleteContact")
        End Try
    End Sub

    ''' <summary>
    ''' Logs on to the host framework with the startup values if it is not already logged on. If
    ''' logon still fails, it returns quietly.
    ''' </summary>
    Private Sub ContactEdit()
        If Not HostFramework.IsLoggedOn Then
            HostFrameworkLogOn(StartupPadfile, StartupUsername, Startuppw)
        End If

        If Not HostFramework.IsLoggedOn Then Exit Sub

        ' For the IContact host type, the contact on the current row is edited through
        ' ContactItemEdit under a wait cursor, and a missing contact raises an exception. Other
        ' host types pass the contact to ShowContact.
        Select Case Me.HostApplicationType
            Case GallanexEnumorators.HostApplicationType.IContact
                Dim mycontact As Contact = Me.GetContact(Me.usrGridExGeneric.GridEX.GetRow)
                If mycontact Is Nothing Then
                    Throw New ExceptionCustom.ACTCustomException("ContactEdit: CurrentContact returned nothing")
                End If
                ' The previous cursor is saved here so it can be put back once ContactItemEdit
                ' returns.
                Dim formerCursor As Windows.Forms.Cursor = System.Windows.Forms.Cursor.Current
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                ContactItemEdit(mycontact)
                System.Windows.Forms.Cursor.Current = formerCursor
            Case Else
                ACTAPPFunctions.ShowContact(HostApplication, Me.GetContact(Me.usrGridExGeneric.GridEX.GetRow))

        End Select
    End Sub

    ''' <summary>
    ''' Deletes the selected contacts. Each one is re-fetched by GUID through GetContactByGuid
    ''' before deletion, so a contact that can no longer be found is skipped.
    ''' </summary>
    Private Sub ContactDelete()
        Me.PopupMenuACTContacts.HidePopup()

        ' Create array list with name of contact(s) to be deleted
        If Me.usrGridExGeneric.GridEX.SelectedItems.Count = 0 Then Exit Sub

        Try
            Dim arrContactID As New ArrayList()
            For Each item As Janus.Windows.GridEX.GridEXSelectedItem In Me.usrGridExGeneric.GridEX.SelectedItems
                If item.GetRow.RowType = RowType.Record Then
                    ' GetContact has to return a contact for every record row. A Nothing here
                    ' raises an exception, which is logged, and the method ends before any prompt.
                    arrContactID.Add(Me.GetContact(item.GetRow).ID.ToString)
                End If
            Next

            Dim message As String = ""
            ' As in the secondary-contact delete, the single name and company come from the grid's
            ' current row rather than from the selected item.
            If arrContactID.Count = 1 Then
                Dim tmpContact As Act.Framework.Contacts.Contact = Me.GetContact(Me.usrGridExGeneric.GridEX.GetRow)
                If tmpContact.FullName IsNot Nothing Then message = tmpContact.FullName
                If tmpContact.Company IsNot Nothing Then message = message & " - " & tmpContact.Company
            Else
                message = "these " & arrContactID.Count.ToString & " contacts"
            End If

            Dim userAgreesToDelete As Boolean = False
            If MessageBox.Show("Are you sure you want to delete:" & vbCr & vbCr & message & "?" & vbCr & vbCr & "NOTE: This action CANNOT be undone!", _
                               "I-Contact", _
                               MessageBoxButtons.YesNo, _
                               MessageBoxIcon.Exclamation, _
                               MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                ' User says yes: perform the delete
                userAgreesToDelete = True
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                For Each contactID As String In arrContactID
                    Dim contact As Act.Framework.Contacts.Contact = Nothing
                    ' The string came from a Guid's ToString, so New Guid parses it back to the
                    ' same value.
                    contact = Gallanex.Common.Classes.Contacts.GetContactByGuid(HostFramework, New Guid(contactID.ToString))

                    If contact IsNot Nothing Then
                        Try
                            ' When the framework has a current lookup list, the contact is removed
                            ' from that list instead of being deleted. If that removal throws, the
                            ' contact is deleted outright through DeleteContact.
                            If HostFramework.CurrentLookupContactList Is Nothing Then
                                HostFramework.Contacts.DeleteContact(contact)
                            Else
                                HostFramework.CurrentLookupContactList.Remove(contact)
                            End If
                        Catch ex As Exception
                            HostFramework.Contacts.DeleteContact(contact)
                        End Try
                    End If
                Next

                ' Have parent application refresh any views updated by delete
                RemoveHostAppplicationHandlers()
                HostApplication.RefreshLoadedViews()
                AddHostAppplicationHandlers()
                Me.RefreshList()
            End If
        Catch pe As PermissionDeniedException
            MessageBox.Show(pe.Message, "Permission Denied", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As Exception
            LogError.Write(ex, "DeleteContact")
        End Try
    End Sub
    ''' <summary>
    ''' Duplicates the host's current contact, passing it as both arguments. The grid selection is
    ''' not consulted.
    ''' </summary>
    Private Sub ContactDuplicate()
        Me.HostApplication.UIContactManager.DuplicateContact(Me.HostApplication.ApplicationState.CurrentContact, Me.HostApplication.ApplicationState.CurrentContact)
    End Sub
#End Region

#Region " Companies"
    ''' <summary>
    ''' Shows a given company. The overload below shows the company on the grid's current row.
    ''' </summary>
    Private Sub CompanyEdit(ByVal Company As Act.Framework.Companies.Company)
        ACTAPPFunctions.ShowCompany(HostApplication, Company)
    End Sub

    Private Sub CompanyEdit()
        ACTAPPFunctions.ShowCompany(HostApplication, Me.GetCompany(Me.usrGridExGeneric.GridEX.GetRow))
    End Sub

    ''' <summary>
    ''' Uses the same flow as ContactDelete for companies: selected record IDs, confirmation, lookup
    ''' by GUID, DeleteCompany for each company found, then the host and grid refresh. No wait
    ''' cursor is set.
    ''' </summary>
    Private Sub CompanyDelete()
        Me.PopupMenuACTCompanies.HidePopup()

        ' Create array list with name of company(ies) to be deleted
        If Me.usrGridExGeneric.GridEX.SelectedItems.Count = 0 Then Exit Sub

        Try
            Dim arrID As New ArrayList()
            For Each item As Janus.Windows.GridEX.GridEXSelectedItem In Me.usrGridExGeneric.GridEX.SelectedItems

                If item.GetRow.RowType = RowType.Record Then
                    ' GetCompany must return a company for each record row. Otherwise the
                    ' resulting exception is logged and nothing is deleted.
                    arrID.Add(Me.GetCompany(item.GetRow).ID.ToString)
                End If
            Next

            Dim message As String = ""
            If arrID.Count = 1 Then
                Dim tmpCompany As Act.Framework.Companies.Company = Me.GetCompany(Me.usrGridExGeneric.GridEX.GetRow)
                ' The single-item message is only the company name. If that name is Nothing, the
                ' prompt shows an empty line where the name would be.
                If tmpCompany.Name IsNot Nothing Then message = tmpCompany.Name
            Else
                message = "these " & arrID.Count.ToString & " companies"
            End If
            Dim userAgreesToDelete As Boolean = False
            If MessageBox.Show("Are you sure you want to delete:" & vbCr & vbCr & message & "?" & vbCr & vbCr & "NOTE: This action CANNOT be undone!", _
                               "Impact Suite", _
                               MessageBoxButtons.YesNo, _
                               MessageBoxIcon.Exclamation, _
                               MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                ' User says yes: perform the delete
                userAgreesToDelete = True

                For Each guidid As String In arrID
                    Dim company As Act.Framework.Companies.Company = Nothing
                    ' A GUID that no longer resolves gives Nothing and is skipped by the next
                    ' line.
                    company = Gallanex.Common.Classes.Companies.GetCompanyByGuid(HostFramework, New Guid(guidid.ToString))

                    If company IsNot Nothing Then HostFramework.Companies.DeleteCompany(company)
                Next
                ' Have parent application refresh any views updated by delete
                RemoveHostAppplicationHandlers()
                HostApplication.RefreshLoadedViews()
                AddHostAppplicationHandlers()
                Me.RefreshList()
            End If
        Catch pe As PermissionDeniedException
            MessageBox.Show(pe.Message, "Permission Denied", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As Exception
            LogError.Write(ex, "CompanyDelete")
        End Try
    End Sub

    ''' <summary>
    ''' Duplicates the host's current company, independent of the grid row.
    ''' </summary>
    Private Sub CompanyDuplicate()

        Me.HostApplication.UICompanyManager.DuplicateCompany(Me.HostApplication.ApplicationState.CurrentCompany)

    End Sub

#End Region


#Region " Groups"
    ''' <summary>
    ''' Opens the group on the grid's current row through ShowGroup.
    ''' </summary>
    Private Sub GroupEdit()
        ACTAPPFunctions.ShowGroup(HostApplication, Me.GetGroup(Me.usrGridExGeneric.GridEX.GetRow))
    End Sub
    ''' <summary>
    ''' There is no early exit on an empty selection here. With nothing selected, the count is 0, so
    ''' the message reads "these 0 groups", and a Yes deletes nothing but still refreshes.
    ''' </summary>
    Private Sub GroupDelete()
        Me.PopupMenuACTGroups.HidePopup()

        ' Create array list with name of group(s) to be deleted

        Try
            Dim arrID As New ArrayList()
            For Each item As Janus.Windows.GridEX.GridEXSelectedItem In Me.usrGridExGeneric.GridEX.SelectedItems
                If item.GetRow.RowType = RowType.Record Then
                    arrID.Add(Me.GetGroup(item.GetRow).ID.ToString)
                End If
            Next
            Dim message As String = ""
            If arrID.Count = 1 Then
                Dim tmpGroup As Act.Framework.Groups.Group = Me.GetGroup(Me.usrGridExGeneric.GridEX.GetRow)
                If tmpGroup.Name IsNot Nothing Then message = tmpGroup.Name
            Else
                message = "these " & arrID.Count.ToString & " groups"
            End If
            Dim userAgreesToDelete As Boolean = False
            If MessageBox.Show("Are you sure you want to delete:" & vbCr & vbCr & message & "?" & vbCr & vbCr & "NOTE: This action CANNOT be undone!", _
                               "Impact Suite", _
                               MessageBoxButtons.YesNo, _
                               MessageBoxIcon.Exclamation, _
                               MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                ' User says yes: perform the delete
                userAgreesToDelete = True
                For Each guidID As String In arrID
                    Dim group As Act.Framework.Groups.Group = Nothing

                    ' Each group is re-fetched by GUID, and an ID that no longer resolves is
                    ' skipped.
                    group = Gallanex.Common.Classes.Groups.GetGroupByGuid(HostFramework, New Guid(guidID.ToString))

                    If group IsNot Nothing Then HostFramework.Groups.DeleteGroup(group)
                Next
                ' Have parent application refresh any views updated by delete
                RemoveHostAppplicationHandlers()
                HostApplication.RefreshLoadedViews()
                AddHostAppplicationHandlers()
                Me.RefreshList()
            End If
        Catch pe As PermissionDeniedException
            MessageBox.Show(pe.Message, "Permission Denied", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As Exception
            LogError.Write(ex, "GroupDelete")
        End Try
    End Sub

    ''' <summary>
    ''' Duplicates the group on the grid's current row rather than every selected group.
    ''' </summary>
    Private Sub GroupDuplicate()
        HostApplication.UIGroupManager.DuplicateGroup(Me.GetGroup(Me.usrGridExGeneric.GridEX.GetRow))
    End Sub
#End Region

#Region " Opportunities"
    ''' <summary>
    ''' Creates an opportunity named "New Opportunity", or, when the auto-numbering preference
    ''' equals the string "TRUE", the number picked in frmNextNumber. The new opportunity is Open,
    ''' sits in the first stage of the first process, and has a close date 60 days after today, so
    ''' one created today closes 60 days on. The function returns True only when an opportunity
    ''' object was created.
    ''' </summary>
    Friend Function OpportunityCreate() As Boolean
        Dim mySuccess As Boolean = False
        Try
            Dim FormerCursor As Windows.Forms.Cursor = System.Windows.Forms.Cursor.Current
            Dim newOppName As String = "New Opportunity"
            Dim nextNameFound As Boolean = False
            Dim continueBasedOnNewName As Boolean = True
            'Check to auto-number Opportunities.
            If Me.Preferences.GetValue("Opportunity.SeriesSwitch.Increment") = "TRUE" Then
                ' Must get the next number in the series
                Dim formNext As New frmNextNumber(Me.HostApplication, Me.HostFramework, HostApplication.ApplicationState.CurrentOpportunity, Me.PreferencesEntity)
                ' If the number dialog returns anything but OK, continueBasedOnNewName becomes
                ' False and the function returns False without creating anything.
                If formNext.ShowDialog() = DialogResult.OK Then
                    newOppName = formNext.SelectedNumber
                    nextNameFound = True
                Else
                    continueBasedOnNewName = False
                End If
            Else
                newOppName = "New Opportunity"
                nextNameFound = True
            End If

            If continueBasedOnNewName = True Then
                Dim NewOppCreated As Boolean = False
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                Dim lockSuccess As Boolean = False
                Dim opp As Opportunity = Nothing

                ' Processes(0).Stages(0) requires at least one process with at least one stage.
                ' Otherwise the indexer throws, the outer Catch logs it, and the function returns
                ' False.
                opp = HostFramework.Opportunities.CreateOpportunity(newOppName, _
                                            OpportunityStatus.Open, _
                                            HostFramework.StageManager.Processes(0).Stages(0), _
                                            Now.Date.AddDays(60), _
                                            False)
                NewOppCreated = (opp IsNot Nothing)


                ' Failures while linking the new opportunity to the current record are logged
                ' separately, so the opportunity is still shown afterwards.
                Try

                    'A person is creating an Opp while in Contact detail view so tag on the added contact to the newly created Opp,
                    Select Case HostApplication.CurrentViewName
                        ' In contact views, and only when the AttachCurrentContact preference is
                        ' "TRUE", the current contact is linked. Its company is linked too when
                        ' its CompanyID is not Guid.Empty, which is what Nothing means for a Guid.
                        ' Update then saves both links.
                        Case "Act.UI.IContactDetailView", "Act.UI.IContactListView"
                            If Me.Preferences.GetValue("Opportunity.AttachCurrentContact") = "TRUE" Then
                                'ensures that the record appears regardless of the view that you are working in.

                                opp.UpdateContacts(New Guid() {HostApplication.ApplicationState.CurrentContact.ID}, Nothing)

                                If HostApplication.ApplicationState.CurrentContact.CompanyID <> Nothing Then
                                    opp.UpdateCompanies(New Guid() {HostApplication.ApplicationState.CurrentContact.CompanyID}, Nothing)
                                End If
                                opp.Update()
                            End If

                        ' In company views the current company is linked without any preference
                        ' check.
                        Case "Act.UI.ICompanyDetailView", "Act.UI.ICompanyListView"
                            'ensures that the record appears regardless of the view that you are working in.
                            opp.UpdateCompanies(New Guid() {HostApplication.ApplicationState.CurrentCompany.ID}, Nothing)
                            opp.Update()
                        Case "Act.UI.IGroupDetailView", "Act.UI.IGroupListView"
                            'ensures that the record appears regardless of the view that you are working in.
                            opp.UpdateGroups(New Guid() {HostApplication.ApplicationState.CurrentGroup.ID}, Nothing)
                            opp.Update()
                        ' In any other view, the opportunity is left unlinked.
                        Case Else


                    End Select

                Catch ex As Exception
                    LogError.Write(ex, "OpportunityCreate:CurrentViewName")
                End Try
                ' The opportunity is shown even if linking failed. If opp is Nothing, the linking
                ' code above has already thrown and been logged.
                ACTAPPFunctions.ShowOpportunity(HostApplication, opp)
                Return NewOppCreated
            Else
                ' user clicked Cancel in frmNextNumber
                Return False
            End If
        Catch ex As Exception
            ' After logging, execution leaves the function without a Return, so it yields False,
            ' the default Boolean value.
            LogError.Write(ex, "OpportunityCreate")
        End Try
    End Function

    ''' <summary>
    ''' GetOpportunity is called twice: once to test for Nothing and once to pass the result to
    ''' ShowOpportunity.
    ''' </summary>
    Private Sub OpportunityEdit()
        Dim lockSuccess As Boolean = False
        If Me.GetOpportunity(Me.usrGridExGeneric.GridEX.GetRow) IsNot Nothing Then
            ACTAPPFunctions.ShowOpportunity(HostApplication, Me.GetOpportunity(Me.usrGridExGeneric.GridEX.GetRow))
        End If
    End Sub
    ''' <summary>
    ''' Deletes the selected opportunities in the same way as the group delete, including the
    ''' absence of an early exit when nothing is selected.
    ''' </summary>
    Private Sub OpportunityDelete()
        Me.PopupMenuACTOpportunities.HidePopup()

        ' Create array list with name of opportunity(ies) to be deleted

        Try
            Dim arrID As New ArrayList()
            For Each item As Janus.Windows.GridEX.GridEXSelectedItem In Me.usrGridExGeneric.GridEX.SelectedItems
                If item.GetRow.RowType = RowType.Record Then
                    ' GetOpportunity must return an opportunity for each record row. Otherwise the
                    ' exception is logged and no prompt appears.
                    arrID.Add(Me.GetOpportunity(item.GetRow).ID.ToString)
                End If
            Next
            Dim message As String = ""
            If arrID.Count = 1 Then
                Dim thisOpportunity As Act.Framework.Opportunities.Opportunity = Me.GetOpportunity(Me.usrGridExGeneric.GridEX.GetRow)
                If thisOpportunity.Name IsNot Nothing Then message = thisOpportunity.Name
            Else
                message = "these " & arrID.Count.ToString & " opportunities"
            End If
            Dim userAgreesToDelete As Boolean = False
            If MessageBox.Show("Are you sure you want to delete:" & vbCr & vbCr & message & "?" & vbCr & vbCr & "NOTE: This action CANNOT be undone!", _
                               "Impact Suite", _
                               MessageBoxButtons.YesNo, _
                               MessageBoxIcon.Exclamation, _
                               MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                ' User says yes: perform the delete
                userAgreesToDelete = True
                For Each guidID As String In arrID
                    Dim opportunity As Act.Framework.Opportunities.Opportunity = Nothing

                    opportunity = Gallanex.Common.Classes.Opportunities.GetOpportunityByGuid(HostFramework, New Guid(guidID.ToString))

                    ' Opportunities are removed with DeleteMutableEntity, whereas the other record
                    ' types use their type-specific Delete methods.
                    If opportunity IsNot Nothing Then HostFramework.Opportunities.DeleteMutableEntity(opportunity)
                Next
                ' Have parent application refresh any views updated by delete
                RemoveHostAppplicationHandlers()
                HostApplication.RefreshLoadedViews()
                AddHostAppplicationHandlers()
                Me.RefreshList()
            End If
        Catch pe As PermissionDeniedException
            MessageBox.Show(pe.Message, "Permission Denied", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As Exception
            LogError.Write(ex, "OpportunityDelete")
        End Try
    End Sub

    ''' <summary>
    ''' Duplicates the opportunity on the grid's current row.
    ''' </summary>
    Private Sub OpportunityDuplicate()
        Me.HostApplication.UIOpportunityManager.DuplicateOpportunity(Me.GetOpportunity(Me.usrGridExGeneric.GridEX.GetRow))

    End Sub

#End Region


End Class
