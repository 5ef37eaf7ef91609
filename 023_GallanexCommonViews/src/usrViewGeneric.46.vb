' Duplicates a custom sub-entity record and acts on the secondary contacts of the current contact
' for the usrViewGeneric control. SubEntityItemDuplicate adds one or more new records through the
' binding source. It copies links and writable fields from a master record, filtered by view
' preferences when the duplicate pattern is used, and can recreate the master's child sub-entity
' records under each new record. The secondary contact methods fetch the current contact's
' secondary contacts sorted by EntitySortCriteriaExtended. They match grid rows to contacts
' through the SECONDARY_CONTACTID column, then promote, create or edit, and finish with
' RefreshList. All of them work through the shared HostApplication, HostFramework and
' usrGridExGeneric members.
Imports Janus.Windows.GridEX
Imports System.Windows.Forms
Imports System.Drawing.Color
Imports Gallanex.Common.GridEx.clsComboFromGridEx
Imports Gallanex.Common.Utilities
Imports Janus.Data
Imports Act.Framework.CustomEntities
Imports Act.Framework.MutableEntities
Imports Act.Framework.Tasks
Imports Act.Framework.Opportunities
Imports Act.Framework.Companies
Imports Act.Framework.Contacts
Imports Act.Framework.Groups
Imports Act.Shared.Collections
Imports System.ComponentModel.ComponentResourceManager
Imports System.ComponentModel
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Columns
Imports System.Xml.Serialization
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Runtime.Serialization.Formatters.Soap
Imports System.Data.SqlClient
Imports DevExpress.XtraGrid.Columns.GridColumn
Imports Act.Framework.Activities
Imports DevExpress.XtraCharts
Imports DevExpress.XtraGauges.Win.Gauges.Circular
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.Data.PivotGrid
Imports OpenFileDialog = System.Windows.Forms.OpenFileDialog
Imports DevExpress.XtraPivotGrid

Partial Public Class usrViewGeneric
    Inherits System.Windows.Forms.UserControl

#Region "Variables"

#End Region

#Region "Entity Duplicate"

    ''' <summary>
    ''' Duplicates the SubEntity item.
    ''' </summary>
    ''' <param name="MasterSubEntityItem">The master sub entity item.</param>
    ''' <param name="entitybindingsource">The entitybindingsource.</param>
    ''' <param name="entitymanager">The entitymanager.</param>
    ''' <param name="PreferencesNetwork">The preferences network.</param>
    ''' <param name="PreferencesEntity">The preferences entity.</param>
    ''' <param name="ShowDuplicatePattern">if set to <c>true</c> [show duplicate pattern].</param>
    ''' <param name="RuntimeMode">if set to <c>true</c> [runtime mode].</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Overloads Function SubEntityItemDuplicate(ByRef MasterSubEntityItem As Classes.CustomSubEntityGallanex,
            ByRef entitybindingsource As System.Windows.Forms.BindingSource,
            ByRef entitymanager As CustomSubEntityManager(Of Classes.CustomSubEntityGallanex),
            ByRef PreferencesNetwork As Classes.Preferences_Impact,
            ByRef PreferencesEntity As Classes.Preferences_View,
            ByRef ShowDuplicatePattern As Boolean,
            ByRef RuntimeMode As Boolean) As Classes.CustomSubEntityGallanex

        ' Layout, ancillary field events and the grid and host handlers are suspended so that
        ' adding records does not fire host events or grid refreshes for each one. The handlers
        ' are reattached and the suspensions lifted on every path out of the function.
        Try
            HostApplication.SuspendLayout()
            HostFramework.Contacts.SuspendAncillaryFieldEvents()
            RemoveGridEXHandlers()
            RemoveHostAppplicationHandlers()

            ' Without the pattern dialog exactly one copy is made. With it, the count is read from
            ' the "Duplicate Count" preference after the dialog closes with OK; a value of "3"
            ' gives three new records.
            Dim dupnumber As Integer = 1

            If ShowDuplicatePattern Then
                Dim frm As New Gallanex.Common.Classes.frmDuplicateOpportunity(HostApplication, HostFramework, entitymanager, PreferencesEntity)
                If frm.ShowDialog = DialogResult.OK Then
                    Try
                        dupnumber = Convert.ToInt32(PreferencesEntity.GetValue("Duplicate Count"))
                    Catch ex As Exception
                        ' A preference that cannot be converted falls back to one copy. A value
                        ' that converts to 0 makes the loop below run zero times, so the function
                        ' returns Nothing after the refresh.
                        dupnumber = 1
                    End Try
                Else
                    ' Cancelling the dialog restores handlers and suspensions and returns Nothing
                    ' before any record is added, and without calling RefreshList.
                    Application.DoEvents()
                    AddGridEXHandlers()
                    AddHostAppplicationHandlers()
                    HostApplication.ResumeLayout()
                    HostFramework.Contacts.ResumeAncillaryFieldEvents()
                    Return Nothing
                End If
            End If
            Cursor.Current = Cursors.WaitCursor

            Dim entity As Classes.CustomSubEntityGallanex = Nothing
            ' Each pass adds and saves its own record, but only the record from the last pass is
            ' returned.
            For Duplicatecounter = 1 To dupnumber
                ' AddNew creates the record in the bound list; the cast requires the binding
                ' source to hold CustomSubEntityGallanex items.
                entity = CType(entitybindingsource.AddNew(), Classes.CustomSubEntityGallanex)

                If ShowDuplicatePattern Then

                    ' One criterion, contact last name ascending, which orders only the master's
                    ' contact list.
                    Dim expression As SortCriteria() = New SortCriteria(0) {}
                    expression(0) = New SortCriteria(HostFramework.Contacts.GetMutableEntityFieldDescriptor("TBL_CONTACT.LASTNAME", True), ListSortDirection.Ascending)

                    ' These defaults are replaced in every branch of the Select Case blocks below;
                    ' the Case Else branches fetch the same master lists again.
                    Dim contactlist As ContactList = MasterSubEntityItem.GetContacts(expression)
                    Dim companylist As CompanyList = MasterSubEntityItem.GetCompanies(Nothing)
                    Dim grouplist As GroupList = MasterSubEntityItem.GetGroups(Nothing)
                    Dim opportunitylist As OpportunityList = MasterSubEntityItem.GetOpportunities(Nothing)

                    ' Each "Duplicate ..." preference picks the source of one link type:
                    ' "SELECTABLE" opens a picker for the new record, "NONE" attaches nothing, and
                    ' any other value, including a missing one, copies the master's links.
                    Select Case PreferencesEntity.GetValue("Duplicate Contacts")
                        Case "SELECTABLE"
                            ' The picker's label comes from the network preferences, and the
                            ' extended picker form is used only when "ExtendedPickerForm" is
                            ' exactly "TRUE".
                            contactlist = Classes.CustomSubEntity.GetContactsfromPicker(HostApplication, HostFramework, entity, PreferencesNetwork.GetValue("ACT.Entity.Contact.Text"), IIf(PreferencesNetwork.GetValue("ExtendedPickerForm") = "TRUE", True, False), False, False, GallanexEnumorators.ApplicationMode.ACT)
                        Case "NONE"
                            contactlist = Nothing
                        Case Else
                            contactlist = MasterSubEntityItem.GetContacts(expression)
                    End Select
                    Select Case PreferencesEntity.GetValue("Duplicate Companies")
                        Case "SELECTABLE"
                            companylist = Classes.CustomSubEntity.GetCompaniesFromPicker(HostFramework, entity, PreferencesNetwork.GetValue("ACT.Entity.Company.Text"))
                        Case "NONE"
                            companylist = Nothing
                        Case Else
                            companylist = MasterSubEntityItem.GetCompanies(Nothing)
                    End Select
                    Select Case PreferencesEntity.GetValue("Duplicate Groups")
                        Case "SELECTABLE"
                            grouplist = Classes.CustomSubEntity.GetGroupsFromPicker(HostFramework, entity, PreferencesNetwork.GetValue("ACT.Entity.Group.Text"))
                        Case "NONE"
                            grouplist = Nothing
                        Case Else
                            grouplist = MasterSubEntityItem.GetGroups(Nothing)
                    End Select

                    Select Case PreferencesEntity.GetValue("Duplicate Opportunities")
                        Case "SELECTABLE"
                            opportunitylist = Classes.CustomSubEntity.GetOpportunitiesFromPicker(HostFramework, entity, PreferencesNetwork.GetValue("ACT.Entity.Opportunity.Text"))
                        Case "NONE"
                            opportunitylist = Nothing
                        Case Else
                            opportunitylist = MasterSubEntityItem.GetOpportunities(Nothing)
                    End Select

                    ' A Nothing list leaves that link type unset on the new record rather than
                    ' clearing it.
                    If contactlist IsNot Nothing Then entity.SetContacts(contactlist)
                    If companylist IsNot Nothing Then entity.SetCompanies(companylist)
                    If grouplist IsNot Nothing Then entity.SetGroups(grouplist)
                    If opportunitylist IsNot Nothing Then entity.SetOpportunities(opportunitylist)
                    ' The check reads the links back from the new record. If all four are Nothing,
                    ' the edit is cancelled, state is restored and Nothing is returned. Records
                    ' saved in earlier passes of the loop are not undone.
                    If entity.GetContacts(Nothing) Is Nothing And
                       entity.GetCompanies(Nothing) Is Nothing And
                       entity.GetGroups(Nothing) Is Nothing And
                       entity.GetOpportunities(Nothing) Is Nothing Then
                        MessageBox.Show("At least one contact, company, group or opportunity must be attached to duplicate this record.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        entitybindingsource.CancelEdit()
                        Cursor.Current = Cursors.Default
                        AddGridEXHandlers()
                        AddHostAppplicationHandlers()
                        HostApplication.ResumeLayout()
                        HostFramework.Contacts.ResumeAncillaryFieldEvents()
                        Return Nothing
                    End If
                    ' With the pattern, a field is copied only when it is writable, has an alias,
                    ' its "Duplicate Field <alias>" preference is "TRUE", and the master value is
                    ' non-null with non-empty text. A master value of 0 gives "0" and is copied;
                    ' an empty string is skipped.
                    For Each custentfielddesc As CustomEntityFieldDescriptor In entitymanager.GetCustomEntityFieldDescriptors
                        If custentfielddesc.IsReadOnly = False Then
                            If custentfielddesc.Alias IsNot Nothing Then
                                If PreferencesEntity.GetValue("Duplicate Field " & custentfielddesc.Alias) = "TRUE" Then
                                    If custentfielddesc.GetValue(MasterSubEntityItem) IsNot Nothing Then
                                        If custentfielddesc.GetValue(MasterSubEntityItem).ToString <> String.Empty Then custentfielddesc.SetValue(entity, custentfielddesc.GetValue(MasterSubEntityItem))
                                    End If
                                End If
                            End If
                        End If
                    Next

                    ' For every custom sub-entity type whose "Duplicate Table <name>" preference
                    ' is "TRUE", each child record of the master, found by the master's ID, is
                    ' recreated as a child of the new record.
                    For Each tableitem As CustomEntityDescriptor In HostFramework.CustomEntities.GetCustomSubEntities
                        If PreferencesEntity.GetValue("Duplicate Table " & tableitem.Name) = "TRUE" Then
                            Dim childsubentitymanager As CustomSubEntityManager(Of Classes.CustomSubEntityGallanex) = Nothing
                            childsubentitymanager = Classes.CustomSubEntity.GetEntityManager(HostFramework, tableitem.Name)
                            If childsubentitymanager IsNot Nothing Then
                                Dim childsubentitylist As CustomEntityList(Of Classes.CustomSubEntityGallanex) = Classes.CustomSubEntity.GetChildSubEntityList(HostFramework, childsubentitymanager, MasterSubEntityItem.ID, Nothing)
                                For Each childsubentity As Classes.CustomSubEntityGallanex In childsubentitylist
                                    ' Child copies are created through the child manager, not the
                                    ' binding source, so they do not enter this view's bound list.
                                    Dim newchildentity As Classes.CustomSubEntityGallanex = CType(childsubentitymanager, CustomEntityManager(Of Classes.CustomSubEntityGallanex)).CreateEntity()
                                    Dim childcontactlist As ContactList = childsubentity.GetContacts(Nothing)
                                    Dim childcompanylist As CompanyList = childsubentity.GetCompanies(Nothing)
                                    Dim childgrouplist As GroupList = childsubentity.GetGroups(Nothing)
                                    Dim childopportunitylist As OpportunityList = childsubentity.GetOpportunities(Nothing)
                                    ' Child links are taken from the original child record, but
                                    ' only for the link types where the parent's chosen list is
                                    ' not Nothing. A "NONE" setting for the parent therefore also
                                    ' drops that link type from the copied children.
                                    If contactlist IsNot Nothing Then newchildentity.SetContacts(childcontactlist)
                                    If companylist IsNot Nothing Then newchildentity.SetCompanies(childcompanylist)
                                    If grouplist IsNot Nothing Then newchildentity.SetGroups(childgrouplist)
                                    If opportunitylist IsNot Nothing Then newchildentity.SetOpportunities(childopportunitylist)
                                    For Each custentfielddesc As CustomEntityFieldDescriptor In childsubentitymanager.GetCustomEntityFieldDescriptors
                                        If custentfielddesc.IsReadOnly = False Then
                                            If custentfielddesc.GetValue(childsubentity) IsNot Nothing Then
                                                If custentfielddesc.GetValue(childsubentity).ToString <> String.Empty Then
                                                End If
                                            End If
                                        End If
                                    Next
                                    ' ParentEntityID receives the new record's ID as text, and
                                    ' ParentEntityName receives the name of the entity type that
                                    ' entitymanager manages. These two fields tie the child copy
                                    ' to the new parent. The child is saved before the parent
                                    ' record is updated at the end of the pass.
                                    Dim parententityid As MutableEntityFieldDescriptor = Classes.CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityID", childsubentitymanager)
                                    parententityid.SetValue(newchildentity, entity.ID.ToString)
                                    Dim parententityname As MutableEntityFieldDescriptor = Classes.CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityName", childsubentitymanager)
                                    parententityname.SetValue(newchildentity, CType(entitymanager, CustomEntityManager(Of Classes.CustomSubEntityGallanex)).ManagedEntity.Name)
                                    newchildentity.Update()
                                Next
                            End If
                        End If
                    Next
                Else
                    ' Without the pattern, all non-null link lists are copied, and every writable
                    ' field with a non-null master value is copied. No alias, preference or
                    ' empty-text filter applies, and no child tables are copied.
                    Dim contactlist As ContactList = MasterSubEntityItem.GetContacts(Nothing)
                    Dim companylist As CompanyList = MasterSubEntityItem.GetCompanies(Nothing)
                    Dim grouplist As GroupList = MasterSubEntityItem.GetGroups(Nothing)
                    Dim opportunitylist As OpportunityList = MasterSubEntityItem.GetOpportunities(Nothing)
                    If contactlist IsNot Nothing Then entity.SetContacts(contactlist)
                    If companylist IsNot Nothing Then entity.SetCompanies(companylist)
                    If grouplist IsNot Nothing Then entity.SetGroups(grouplist)
                    If opportunitylist IsNot Nothing Then entity.SetOpportunities(opportunitylist)
                    For Each custentfielddesc As CustomEntityFieldDescriptor In CType(entitymanager, CustomEntityManager(Of Classes.CustomSubEntityGallanex)).GetCustomEntityFieldDescriptors
                        If custentfielddesc.IsReadOnly = False Then
                            If custentfielddesc.GetValue(MasterSubEntityItem) IsNot Nothing Then custentfielddesc.SetValue(entity, custentfielddesc.GetValue(MasterSubEntityItem))
                        End If
                    Next

                End If

                ' Saves the new record once for each pass of the loop.
                entity.Update()

            Next
            ' Only the success path calls RefreshList. The handlers are reattached before the
            ' refresh, and layout and ancillary field events resume after it.
            Cursor.Current = Cursors.Default
            AddGridEXHandlers()
            AddHostAppplicationHandlers()
            RefreshList()
            HostApplication.ResumeLayout()
            HostFramework.Contacts.ResumeAncillaryFieldEvents()
            Return entity

        Catch pde As Act.Framework.PermissionDeniedException
            ' A permission error is shown to the user, state is restored, and execution falls
            ' through to return Nothing.
            MessageBox.Show(pde.Message, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Cursor.Current = Cursors.Default
            AddGridEXHandlers()
            AddHostAppplicationHandlers()
            HostApplication.ResumeLayout()
            HostFramework.Contacts.ResumeAncillaryFieldEvents()
        Catch ex As Exception
            ' Any other error restores the same state before it is passed on to the caller.
            Cursor.Current = Cursors.Default
            AddGridEXHandlers()
            AddHostAppplicationHandlers()
            HostApplication.ResumeLayout()
            HostFramework.Contacts.ResumeAncillaryFieldEvents()
            Throw ex
        End Try

        ' Reached only after a permission error has been handled.
        Return Nothing
    End Function
#End Region

#Region "Secondary Promote"

    ''' <summary>
    ''' Promotes the secondary contacts behind the selected grid rows after a confirmation, then
    ''' refreshes the host views and this list.
    ''' </summary>
    Private Sub SecondaryContactPromote()

        PopupMenuACTContacts.HidePopup()
        ' With nothing selected, the method exits before the popup's action does any work.
        If usrGridExGeneric.GridEX.SelectedItems.Count = 0 Then Exit Sub

        Try

            Dim selecteditems As New ArrayList
            For Each selecteditem As GridEXSelectedItem In usrGridExGeneric.GridEX.SelectedItems
                ' Only record rows contribute, not group or other row types. IDs are kept as
                ' strings so they can be compared with each contact's ID text in the promote loop.
                If selecteditem.GetRow.RowType = RowType.Record Then selecteditems.Add(selecteditem.GetRow.DataRow("SECONDARY_CONTACTID").ToString)
            Next

            Dim contactlist As ContactList = HostFramework.Contacts.GetSecondaryContacts(EntitySortCriteriaExtended, HostApplication.ApplicationState.CurrentContact)
            Dim entity As Contact = Nothing
            ' The contact matching the grid's current row is used only to build the confirmation
            ' text when a single row is selected.
            For Each item As Contact In contactlist
                If usrGridExGeneric.GridEX.GetRow.DataRow("SECONDARY_CONTACTID") = item.ID Then
                    entity = item
                    Exit For
                End If
            Next

            Dim desc As String = ""
            ' With one selected row the text is, for example, "full name - company"; with three
            ' rows it reads "these 3 secondary contacts".
            If selecteditems.Count = 1 Then
                If entity.FullName IsNot Nothing Then desc = entity.FullName
                If entity.Company IsNot Nothing Then desc = desc & " - " & entity.Company
            Else
                desc = "these " & selecteditems.Count.ToString & " secondary contacts"
            End If

            Dim promoted As Boolean = False
            ' Button2 is the default, so pressing Enter answers No and nothing is promoted.
            If MessageBox.Show("Are you sure you want to promote:" & vbCrLf & vbCrLf & desc & "?", "I-Contact", MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                promoted = True
                Cursor.Current = Cursors.WaitCursor
                ' Each selected ID is looked up in the fetched list, and an ID with no match is
                ' skipped. Each promoted contact is then shown in the host application.
                For Each item As String In selecteditems
                    For Each newentity As Contact In contactlist
                        If newentity.ID.ToString = item.ToString Then
                            HostFramework.Contacts.PromoteSecondaryContact(newentity)
                            Classes.ACTAPPFunctions.ShowContact(HostApplication, newentity)
                            Exit For
                        End If
                    Next
                Next
            End If

            If promoted = True Then
                ' The host application's handlers are detached while the host refreshes its loaded
                ' views and reattached afterwards. RefreshList then reloads this control's grid.
                RemoveHostAppplicationHandlers()
                HostApplication.RefreshLoadedViews()
                AddHostAppplicationHandlers()

                RefreshList()
            End If

        Catch pde As Act.Framework.PermissionDeniedException

            ' Permission errors are shown to the user, while all other errors are only logged.
            MessageBox.Show(pde.Message, "Permission Denied", MessageBoxButtons.OK, MessageBoxIcon.Error)

        Catch ex As Exception
            LogError.Write(ex, "SecondaryContactPromote")
        End Try

    End Sub

    ''' <summary>
    ''' Creates a secondary contact for the current contact and saves it. It then opens the contact
    ''' editor with the freshly fetched secondary contact list and the new contact, and refreshes
    ''' the grid.
    ''' </summary>
    Private Sub SecondaryContactCreate()
        Try

            Dim entity As Contact = HostFramework.Contacts.CreateSecondaryContact(HostApplication.ApplicationState.CurrentContact)
            entity.Update()

            Dim contactlist As ContactList = HostFramework.Contacts.GetSecondaryContacts(EntitySortCriteriaExtended, HostApplication.ApplicationState.CurrentContact)
            Classes.Contacts.ContactEdit(HostApplication, HostFramework, contactlist, entity)
            RefreshList()
        Catch ex As Exception
            LogError.Write(ex, "SecondaryContactCreate")
        End Try

    End Sub

    ''' <summary>
    ''' Logs on with the stored startup pad file, user name and password when the framework is not
    ''' logged on. If logon still fails, the method does nothing.
    ''' </summary>
    Private Sub ContactSecondaryEdit()
        Try
            If HostFramework.IsLoggedOn = False Then HostFrameworkLogOn(Me.StartupPadfile, Me.StartupUsername, Me.Startuppw)
            If HostFramework.IsLoggedOn = True Then
                Dim contactlist As ContactList = HostFramework.Contacts.GetSecondaryContacts(EntitySortCriteriaExtended, HostApplication.ApplicationState.CurrentContact)
                Dim entity As Contact = Nothing
                ' The contact matching the grid's current row is selected. If no ID matches,
                ' entity stays Nothing and is passed to ContactEdit that way.
                For Each item As Contact In contactlist
                    If usrGridExGeneric.GridEX.GetRow.DataRow("SECONDARY_CONTACTID") = item.ID Then
                        entity = item
                        Exit For
                    End If
                Next
                Classes.Contacts.ContactEdit(HostApplication, HostFramework, contactlist, entity)
                RefreshList()
            End If
        Catch ex As Exception
            LogError.Write(ex, "ContactSecondaryEdit")
        End Try

    End Sub

#End Region

End Class
