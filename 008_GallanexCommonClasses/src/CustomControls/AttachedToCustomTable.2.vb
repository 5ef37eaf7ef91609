' Adds a custom sub-entity (child) record under the parent record currently selected in this
' control's binding source, and binds the control to a named ACT! custom table. Setting
' ACTCustomTable resolves ChildEntityManager and picks the grid mode from the table's parent
' entity type. SubItemNew relies on that manager being set. SubItemNew saves any new current
' contact, company or group, then gathers the contacts, companies, groups and opportunities to
' attach according to the OnNew_ modes. It raises a cancellable EventBeforeNew, creates the child
' through CustomSubEntity, then raises EventAfterEdit and possibly EventAfterSave before
' refreshing the UI.
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.Drawing.Design

Imports Act.Framework
Imports Act.Framework.Contacts
Imports Act.Framework.Companies
Imports Act.Framework.Groups
Imports Act.Framework.Opportunities
Imports Act.Framework.CustomEntities
Imports Act.Shared
Imports Act.Shared.Collections

Imports Gallanex.Common.Data
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports Gallanex.Common.ImportEngine
Imports Gallanex.Common.DocEngine
Imports Gallanex.Common.Toolkit
Imports Gallanex.Common.Views
Imports Janus.Windows.GridEX

Namespace CustomControls
    Partial Public Class AttachedToCustomTable
        Inherits usrAttachedToCustomTable

#Region "Add Rules"

        ''' <summary>
        ''' Kept for designer compatibility: the getter reports True whatever was assigned, and the
        ''' setter ignores the value, so attachment behaviour comes only from the OnNew_ properties.
        ''' </summary>
        <DescriptionAttribute("Use the current Contact, Group and/or Company when adding a child record. If FALSE use the parent's Contacts, Groups and/or Companies attached."), _
        BrowsableAttribute(True), _
        Obsolete("ACTUseCurrentContacGroupCompany are deprecated.  Instead, please use the new OnNew_AttachContacts property."), _
        DefaultValue(True)> _
        Public Shadows Property ACTUseCurrentContacGroupCompany() As Boolean
            Get
                Return True
            End Get
            Set(ByVal value As Boolean)

            End Set
        End Property

#End Region

#Region "Custom"

        ''' <summary>
        ''' Name of the custom table whose records this control lists and adds; setting it also
        ''' resolves the child entity manager and grid mode.
        ''' </summary>
        <CategoryAttribute("Custom"), _
        DescriptionAttribute("Set the ACT! Custom Table name "), _
        BrowsableAttribute(True)> _
        Public Property ACTCustomTable() As String
            Get
                Return _CustomTable
            End Get
            Set(ByVal Value As String)

                _CustomTable = Value
                ' The name is stored even when HostFramework is not yet available, but the manager
                ' lookup only runs when both are present, so setting the name first leaves
                ' ChildEntityManager as it was.
                If (Value IsNot Nothing And HostFramework IsNot Nothing) Then
                    ChildEntityManager = CustomSubEntity.GetEntityManager(HostFramework, Value)

                    ' An unknown table name yields no manager, and then EntityGridMode stays
                    ' unchanged.
                    If ChildEntityManager IsNot Nothing Then

                        ' Opportunity, Activity and Item parents show the grid in contact mode,
                        ' while History parents use company mode; a parent type not listed here
                        ' leaves EntityGridMode unchanged.
                        Select Case ChildEntityManager.ManagedEntity.ParentEntity

                            Case ParentEntity.Contact
                                EntityGridMode = GridMode.Contact
                            Case ParentEntity.Company
                                EntityGridMode = GridMode.Company
                            Case ParentEntity.Group
                                EntityGridMode = GridMode.Group
                            Case ParentEntity.Opportunity
                                EntityGridMode = GridMode.Contact
                            Case ParentEntity.Activity
                                EntityGridMode = GridMode.Contact
                            Case ParentEntity.History
                                EntityGridMode = GridMode.Company
                            Case ParentEntity.Item
                                EntityGridMode = GridMode.Contact
                        End Select

                    End If

                End If

            End Set
        End Property

#End Region

#Region "Sub Entity IMPACT"

        ''' <summary>
        ''' Creates one child record for the current parent. Each step feeds the next: save current
        ''' records, choose attachments, let handlers cancel, create, then notify. Any error that
        ''' escapes the inner handlers is logged and ends the add without rethrowing.
        ''' </summary>
        Public Sub SubItemNew()
            Try

                ' Saves any new current contact, company or group before the child is created, so
                ' they exist in the database and can be attached. An error here is logged and ends
                ' the add.
                Try

                    'Timing of new entity.  
                    'Make sure calling entity is saved to the DB so contacts etc are attached

                    If HostApplication IsNot Nothing Then
                        ' The cast checks IsNew because Update is only needed for records not yet
                        ' in the database; existing ones are left untouched.
                        If HostApplication.ApplicationState.CurrentContact IsNot Nothing AndAlso CType(HostApplication.ApplicationState.CurrentContact, Contact).IsNew Then
                            HostApplication.ApplicationState.CurrentContact.Update()
                        End If

                        If HostApplication.ApplicationState.CurrentCompany IsNot Nothing AndAlso CType(HostApplication.ApplicationState.CurrentCompany, Company).IsNew Then
                            HostApplication.ApplicationState.CurrentCompany.Update()
                        End If

                        If HostApplication.ApplicationState.CurrentGroup IsNot Nothing AndAlso CType(HostApplication.ApplicationState.CurrentGroup, Group).IsNew Then
                            HostApplication.ApplicationState.CurrentGroup.Update()
                        End If

                    End If
                Catch ex As Exception
                    LogError.Write(ex, "SubItemNew:SaveCurrent")
                    Exit Sub
                End Try

                ' Each list stays Nothing unless a mode fills it, and Nothing is passed on as
                ' "attach none of this kind".
                Dim XContacts As ContactList = Nothing
                Dim XCompanies As CompanyList = Nothing
                Dim XGroups As GroupList = Nothing
                Dim XOpportunities As OpportunityList = Nothing

                If Me.HostApplication IsNot Nothing Then

                    ' Contacts are resolved first because the AttachContactsCompany company mode
                    ' below reads the result.
                    Select Case Me.OnNew_Contacts

                        Case ContactAddMode.AttachCurrentContact

                            If HostApplication.ApplicationState.CurrentContact IsNot Nothing Then
                                'return current contact...
                                XContacts = HostFramework.Contacts.GetContactAsContactList(HostApplication.ApplicationState.CurrentContact)
                            Else
                                ' With no current contact, the record returned by GetMyRecord is
                                ' attached instead, so this mode always supplies one contact.
                                XContacts = HostFramework.Contacts.GetContactAsContactList(HostFramework.Contacts.GetMyRecord)
                            End If

                        Case ContactAddMode.AttachNoContact
                            XContacts = Nothing

                        Case ContactAddMode.AttactParentContacts
                            ' Takes every contact already attached to the parent record selected
                            ' in the binding source.
                            XContacts = Me.EntityBindingSource.Current.GetContacts(Nothing)

                        Case ContactAddMode.PickfromAllContacts

                            ' Opens the contact picker with the entity label and the extended-form
                            ' choice read from network preferences; only the preference text
                            ' "TRUE" turns on the extended form.
                            XContacts = CustomSubEntity.GetContactsfromPicker(Me.HostApplication, Me.HostFramework, Me.EntityBindingSource.Current, Me.PreferencesNetwork.GetValue("ACT.Entity.Contact.Text"), IIf(Me.PreferencesNetwork.GetValue("ExtendedPickerForm") = "TRUE", True, False), True, False)

                        Case ContactAddMode.PickfromAttactCompanyContacts

                            ' Same picker call as the case above, differing only in the last flag
                            ' passed.
                            XContacts = CustomSubEntity.GetContactsfromPicker(Me.HostApplication, Me.HostFramework, Me.EntityBindingSource.Current, Me.PreferencesNetwork.GetValue("ACT.Entity.Contact.Text"), IIf(Me.PreferencesNetwork.GetValue("ExtendedPickerForm") = "TRUE", True, False), True, True)


                        Case ContactAddMode.PickfromContactAttached
                            Dim tmpContacts As ContactList = Me.EntityBindingSource.Current.GetContacts(Nothing)
                            If tmpContacts IsNot Nothing Then

                                ' A single attached contact is used without asking. With any other
                                ' count, the user picks, and only the first selected item is
                                ' attached. With none selected, or if tmpContacts is Nothing, no
                                ' contact is attached.
                                If tmpContacts.Count = 1 Then
                                    XContacts = tmpContacts

                                Else
                                    'show picker of attach contacts....
                                    Using frm As New frmSelectAttachedUsers(tmpContacts, HostApplication.ApplicationState.CurrentContact)

                                        ' Cancelling the dialog ends the whole add, so no child
                                        ' record is created.
                                        If frm.ShowDialog <> Windows.Forms.DialogResult.OK Then
                                            Exit Sub
                                        ElseIf frm.lbUsers.SelectedItems.Count > 0 Then
                                            ' Only the first selected contact is wrapped into a
                                            ' one-item list, even if several are selected.
                                            XContacts = HostFramework.Contacts.GetContactAsContactList(frm.lbUsers.SelectedItems(0))
                                        End If
                                    End Using
                                End If

                            End If

                    End Select


                    Select Case Me.OnNew_Company
                        Case CompanyAddMode.AttachCurrentCompany

                            If HostApplication.ApplicationState.CurrentCompany IsNot Nothing Then
                                XCompanies = HostFramework.Companies.GetCompanyAsCompanyList(HostApplication.ApplicationState.CurrentCompany)
                            End If

                        Case CompanyAddMode.AttachContactsCompany
                            ' Needs at least one contact from the step above. For example, with
                            ' AttachNoContact, XContacts is Nothing, so no company is attached.
                            If XContacts IsNot Nothing AndAlso XContacts.Count <> 0 Then
                                ' Uses the company of the first contact only; other contacts'
                                ' companies are ignored.
                                XCompanies = HostFramework.Companies.GetCompanyAsCompanyList(Companies.GetCompanyByGuid(HostFramework, XContacts(0).CompanyID))
                            End If

                        Case CompanyAddMode.AttachNoCompany
                            XCompanies = Nothing

                        Case CompanyAddMode.AttactParentCompany
                            ' Copies the companies attached to the parent record, mirroring the
                            ' contact case.
                            XCompanies = Me.EntityBindingSource.Current.GetCompanies(Nothing)

                        Case CompanyAddMode.PickfromAllCompanies
                            XCompanies = CustomSubEntity.GetCompaniesFromPicker(Me.HostFramework, Nothing, "COMPANY")

                        Case CompanyAddMode.PickfromCompanyAttached
                            ' Passing the parent restricts the picker to companies attached to it,
                            ' while the case above passes Nothing to offer all companies.
                            XCompanies = CustomSubEntity.GetCompaniesFromPicker(Me.HostFramework, Me.EntityBindingSource.Current, "COMPANY")
                    End Select

                    Select Case Me.OnNew_Group
                        Case GroupAddMode.AttachCurrentGroup
                            If HostApplication.ApplicationState.CurrentGroup IsNot Nothing Then
                                XGroups = HostFramework.Groups.GetGroupAsGroupList(HostApplication.ApplicationState.CurrentGroup)
                            End If

                        Case GroupAddMode.AttachNoGroup
                            XGroups = Nothing

                        Case GroupAddMode.AttactParentGroups
                            XGroups = Me.EntityBindingSource.Current.GetGroups(Nothing)
                        Case GroupAddMode.PickfromAllGroup
                            XGroups = CustomSubEntity.GetGroupsFromPicker(Me.HostFramework, Nothing, "GROUP")

                        Case GroupAddMode.PickfromGroupAttached
                            ' Passing the parent restricts the picker to its groups; the
                            ' PickfromAllGroup case passes Nothing.
                            XGroups = CustomSubEntity.GetGroupsFromPicker(Me.HostFramework, Me.EntityBindingSource.Current, "GROUP")

                    End Select

                    Select Case Me.OnNew_Opportunity
                        Case OpportunityAddMode.AttachCurrentOpportunity
                            If HostApplication.ApplicationState.CurrentOpportunity IsNot Nothing Then
                                XOpportunities = HostFramework.Opportunities.GetOpportunityAsOpportunityList(HostApplication.ApplicationState.CurrentOpportunity)
                            End If

                        Case OpportunityAddMode.AttachNoOpportunities
                            XOpportunities = Nothing

                        Case OpportunityAddMode.AttactParentOpportunities
                            XOpportunities = Me.EntityBindingSource.Current.GetOpportunities(Nothing)
                        Case OpportunityAddMode.PickfromAllOpportunity
                            XOpportunities = CustomSubEntity.GetOpportunitiesFromPicker(Me.HostFramework, Nothing, "OPPORTUNITY")

                        Case OpportunityAddMode.PickfromOpportunitiesAttached
                            ' Passing the parent limits the picker to opportunities attached to
                            ' it.
                            XOpportunities = CustomSubEntity.GetOpportunitiesFromPicker(Me.HostFramework, Me.EntityBindingSource.Current, "OPPORTUNITY")
                    End Select

                Else
                    ' With no host application there is no current record, so all four lists come
                    ' from the parent and the OnNew_ modes are not consulted.
                    XContacts = Me.EntityBindingSource.Current.GetContacts(Nothing)
                    XCompanies = Me.EntityBindingSource.Current.GetCompanies(Nothing)
                    XGroups = Me.EntityBindingSource.Current.GetGroups(Nothing)
                    XOpportunities = Me.EntityBindingSource.Current.GetOpportunities(Nothing)
                End If


                ' Inside the activity edit form, the activity is saved first so its attachments
                ' are current. Its contacts, companies, groups and opportunities then replace
                ' every list chosen above.
                If TypeOf Me.FindForm Is frmSubEntityItemEditGallanexActivities Then
                    Try
                        CType(Me.FindForm(), frmSubEntityItemEditGallanexActivities).SaveChanges(True)
                        Dim CurrentActivity As Act.Framework.Activities.Activity = Nothing
                        CurrentActivity = CType(Me.FindForm(), frmSubEntityItemEditGallanexActivities).Activity

                        ' If no activity is available, the lists chosen earlier are kept; a
                        ' failure here is logged and the add continues with those lists.
                        If CurrentActivity IsNot Nothing Then
                            XContacts = Activities.GetContacts(Me.HostFramework, CurrentActivity, Me.OnlyAttachContacts)
                            XCompanies = Activities.GetCompanies(Me.HostFramework, CurrentActivity)
                            XGroups = Activities.GetGroups(Me.HostFramework, CurrentActivity)
                            XOpportunities = Activities.GetOpportunities(Me.HostFramework, CurrentActivity)
                        End If
                    Catch ex As Exception
                        LogError.Write(ex, "SubItemNew:GetCurrentActivity")
                    End Try
                End If

                ' ChildEntityManager must already be set through ACTCustomTable; if it is Nothing
                ' this line throws and the outer handler logs it. Handlers may set Cancel to stop
                ' before anything is created.
                Dim args As New CustomEntityItemEventArgs("", "", ChildEntityManager.ManagedEntity.Name, ChildEntityManager, EntityBindingSource, Me.GridEX_CustomTables, Me.PreferencesEntity)
                RaiseEvent EventBeforeNew(Nothing, args)
                If args.Cancel Then Exit Sub

                'do custom stuff...
                Dim CustomTableEntity As CustomSubEntityGallanex = Nothing

                ' Fixed starting value compared with the new record's LastModified below, to tell
                ' whether the child was saved during the add.
                Dim LastMod As Date = #12:00:00 PM#


                ' Creates the child in form view, attaches the four lists and adds it to
                ' ChildEntityBindingSource. The layout path joins the shared preference folder,
                ' the child entity name, a backslash and the current details layout file name. The
                ' parent ID and entity name link the child to its parent.
                CustomTableEntity = CustomSubEntity.SubEntityItemAddToBindingSource(HostApplication,
                            HostFramework,
                            EntityViewMode.Form,
                            EntityTabMode.xxxx,
                            Me.ACTCustomTable,
                            ChildEntityManager, _
                            ChildEntityBindingSource,
                            EntityManager,
                            EntityBindingSource.Current,
                            GridEX_CustomTables, _
                            XContacts, _
                            XCompanies, _
                            XGroups,
                            XOpportunities,
                            Me.PreferencesEntity,
                            Me.PreferencesNetwork,
                            Me.PreferencesNetwork.PreferenceFolderShared & ChildEntityManager.ManagedEntity.Name & "\" & PreferencesNetwork.CurrentDetailsLayoutFileName(ChildEntityManager.ManagedEntity.Name, 0), _
                      EntityBindingSource.Current.ID.ToString, EntityManager.ManagedEntity.Name, Nothing, True)

                ' Fresh arguments carry the new child and its parent; EventAfterEdit is raised
                ' even when no child was returned.
                args = New CustomEntityItemEventArgs(CustomTableEntity, EntityBindingSource.Current, ChildEntityManager.ManagedEntity.Name, ChildEntityManager, EntityBindingSource, Me.GridEX_CustomTables, Me.PreferencesEntity)
                RaiseEvent EventAfterEdit(CustomTableEntity, args)


                If CustomTableEntity IsNot Nothing Then
                    'only call EventAfterSave if LastModified was changed....
                    If LastMod <> CustomTableEntity.LastModified Then
                        RaiseEvent EventAfterSave(CustomTableEntity, args)
                    End If

                    ' The grid is refreshed only when a child was created.
                    Me.RefreshUI(EntityBindingSource)

                End If


            Catch ex As Exception
                ' Catches anything not handled above, including a missing manager or binding
                ' source, and only logs it under this tag.
                LogError.Write(ex, "usrGridExControl:Add")
            End Try

        End Sub


#End Region

    End Class

End Namespace
