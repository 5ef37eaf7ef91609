' Adds, deletes and duplicates records of a custom sub-entity through a WinForms BindingSource,
' and keeps each record's links to contacts, companies, groups and opportunities in line with
' preference settings. SubEntityItemAddToBindingSource creates a pending row with AddNew and
' attaches linked records, either from a picker or from the host's current record. It then fills
' defaults through SubEntityItemAddDefaultValues, and either returns the row or hands it to an
' edit form whose result decides whether the row is saved or cancelled. SubEntityItemDuplicate
' copies a master record's links and writable fields into a new row, optionally guided by a
' duplicate-pattern dialog and per-field and per-table preferences, and then copies the master's
' child records under the new parent. Pending rows are rolled back with CancelEdit on the binding
' source, which is why AddNew runs before any picker or dialog that can cancel.
Imports Act.Framework
Imports System.Drawing
Imports System.Windows.Forms
Imports Gallanex.Common.Utilities
Imports Act.Framework.Personas
Imports Act.Framework.People
Imports Act.Framework.Groups
Imports Act.Framework.CustomEntities
Imports Act.Framework.Companies
Imports Act.Framework.Opportunities
Imports Act.UI
Imports Gallanex.UI.Designer.v5.Messaging
Imports Gallanex.UI.Designer.v5
Imports Gallanex.Common.Data.v5
Imports System.Data.OleDb
Imports System.Runtime.InteropServices
Imports Gallanex.Common.Toolkit.v5
Imports Gallanex.Common.Utilities.v5
Imports Act.Shared.Collections
Imports Gallanex.Common.Classes.DataImportPreview
Imports Gallanex.Common.Views.v5
Imports Gallanex.Common.ImportEngine.v5
Imports System.Globalization
Imports Gallanex.Common.DocEngine.v5
Partial Public Class CustomSubEntity

#Region " SubEntityItem "

    ''' <summary>
    ''' SubEntityItemAddToBindingSource
    ''' </summary>
    ''' <returns>null if form is cancelled Gallanex.Common.Classes.CustomSubEntityGallanex
    ''' (sometimes) when added to binding source</returns>
    ''' <remarks></remarks>
    Public Shared Function SubEntityItemAddToBindingSource(ByVal HostApplication As Object, _
                                                        ByVal HostFramework As Act.Framework.ActFramework, _
                                                        ByVal EntityViewMode As GallanexEnumorators.EntityViewMode, _
                                                        ByVal EntityTabMode As GallanexEnumorators.EntityTabMode, _
                                                        ByVal entityname As String, _
                                                        ByVal entitymanager As CustomSubEntityManager(Of CustomSubEntityGallanex), _
                                                        ByVal entitybindingsource As Windows.Forms.BindingSource, _
                                                        ByVal parententitymanager As CustomSubEntityManager(Of CustomSubEntityGallanex), _
                                                        ByVal parententityitem As CustomSubEntityGallanex, _
                                                        ByVal cGridex As Janus.Windows.GridEX.GridEX, _
                                                        ByVal cContactList As Act.Framework.Contacts.ContactList, _
                                                        ByVal cCompanyList As Act.Framework.Companies.CompanyList, _
                                                        ByVal cGroupList As Act.Framework.Groups.GroupList, _
                                                        ByVal cOpportunityList As Act.Framework.Opportunities.OpportunityList, _
                                                        ByVal prefsEntityView As Gallanex.Common.Views.v5.Preferences_View, _
                                                        ByVal prefsNetwork As Gallanex.Common.Views.v5.Preferences_Impact, _
                                                        ByVal CurrentLayoutFileName As String, _
                                                        ByVal sParentEntityIDString As String, _
                                                        ByVal sParentEntityNameString As String, _
                                                        ByRef frmSubEntityItemEditGallanex As System.Windows.Forms.Form, _
                                                        ByVal ShowPopupForm As Boolean _
                                                        ) As Gallanex.Common.Classes.CustomSubEntityGallanex
        ' Declared before the Try so that the general Catch can still see the pending row and
        ' cancel it.
        Dim cSubEntityItem As CustomSubEntityGallanex = Nothing
        Try

            ' AddNew puts a pending row into the binding source and returns it. The row stays
            ' uncommitted until Update is called, and every cancel path below undoes it with
            ' CancelEdit.
            cSubEntityItem = entitybindingsource.AddNew()

            'Type  "show picker form"

            'if needs to ask then we ask this person which contact/company/group/opportunity
            'this is happening from within the Sub entity tabs within Contact/company etc entity forms.
            If prefsNetwork.GetValue(entityname & ".needtoAsk") = "TRUE" Then

                ' The preference keys are built from the entity name, so for an entity named
                ' Invoice the checks read "Invoice.needtoAsk", "Invoice.needtoAsk:type" and
                ' "Invoice.needtoAsk:current". The type value selects which single kind of link is
                ' attached, and a type matching none of the four branches attaches nothing here.
                If prefsNetwork.GetValue(entityname & ".needtoAsk" & ":" & "type") = "CONTACT" Then
                    ' For contacts, a "current" value of TRUE opens the picker, and any other
                    ' value links the contact that is currently open in the host application
                    ' without prompting. The ExtendedPickerForm preference chooses between the two
                    ' picker forms.
                    If prefsNetwork.GetValue(entityname & ".needtoAsk" & ":" & "current") = "TRUE" Then
                        ' A Nothing list from the picker means the user cancelled, and the whole
                        ' add is abandoned: the new item is cancelled and Nothing returned.
                        cContactList = CustomSubEntity.GetContactsfromPicker(HostApplication, HostFramework, cSubEntityItem, prefsNetwork.GetValue("ACT.Entity.Contact.Text"), IIf(prefsNetwork.GetValue("ExtendedPickerForm") = "TRUE", True, False), False, False)
                        ' CancelEdit discards the row added by AddNew, so the binding source is
                        ' left as it was before the call.
                        If cContactList Is Nothing Then '#Cancelled
                            entitybindingsource.CancelEdit()
                            Return Nothing
                        Else
                            ' The picked list replaces the cContactList argument, which is passed
                            ' ByVal, so the caller's own variable does not change.
                            cSubEntityItem.SetContacts(cContactList)
                        End If

                    Else
                        ' The single current contact is wrapped as a list because SetContacts
                        ' takes a ContactList.
                        cSubEntityItem.SetContacts(HostFramework.Contacts.GetContactAsContactList(HostApplication.ApplicationState.CurrentContact))
                    End If


                ElseIf prefsNetwork.GetValue(entityname & ".needtoAsk" & ":" & "type") = "COMPANY" Then
                    ' Unlike the contact branch, the company, group and opportunity branches fall
                    ' back to the picker when the host has no current record of that kind. A
                    ' missing current record therefore leads to a prompt rather than an empty
                    ' link.
                    If prefsNetwork.GetValue(entityname & ".needtoAsk" & ":" & "current") = "TRUE" Then
                        ' Companies use one picker call with no extended-form choice, and the
                        ' picker's label comes from the ACT.Entity.Company.Text preference.
                        cCompanyList = GetCompaniesFromPicker(HostFramework, cSubEntityItem, prefsNetwork.GetValue("ACT.Entity.Company.Text"))
                        If cCompanyList Is Nothing Then '#Cancelled
                            entitybindingsource.CancelEdit()
                            Return Nothing
                        Else
                            cSubEntityItem.SetCompanies(cCompanyList)
                        End If
                    Else
                        If HostApplication.ApplicationState.CurrentCompany IsNot Nothing Then
                            cSubEntityItem.SetCompanies(HostFramework.Companies.GetCompanyAsCompanyList(HostApplication.ApplicationState.CurrentCompany))

                        Else
                            ' This uses the same cancel rule as the picker branch above: a Nothing
                            ' list abandons the whole add.
                            cCompanyList = GetCompaniesFromPicker(HostFramework, cSubEntityItem, prefsNetwork.GetValue("ACT.Entity.Company.Text"))
                            If cCompanyList Is Nothing Then '#Cancelled
                                entitybindingsource.CancelEdit()
                                Return Nothing
                            Else
                                cSubEntityItem.SetCompanies(cCompanyList)
                            End If
                        End If

                    End If


                ElseIf prefsNetwork.GetValue(entityname & ".needtoAsk" & ":" & "type") = "GROUP" Then
                    ' Groups follow the company rule. TRUE always opens the picker; otherwise the
                    ' current group is used if there is one, and the picker is opened only if
                    ' there is none.
                    If prefsNetwork.GetValue(entityname & ".needtoAsk" & ":" & "current") = "TRUE" Then
                        cGroupList = GetGroupsFromPicker(HostFramework, cSubEntityItem, prefsNetwork.GetValue("ACT.Entity.Group.Text"))
                        If cGroupList Is Nothing Then '#Cancelled
                            entitybindingsource.CancelEdit()
                            Return Nothing
                        Else
                            cSubEntityItem.SetGroups(cGroupList)
                        End If
                    Else
                        ' The current group is checked for Nothing before it is wrapped as a list.
                        If HostApplication.ApplicationState.CurrentGroup IsNot Nothing Then
                            cSubEntityItem.SetGroups(HostFramework.Groups.GetGroupAsGroupList(HostApplication.ApplicationState.CurrentGroup))

                        Else
                            cGroupList = GetGroupsFromPicker(HostFramework, cSubEntityItem, prefsNetwork.GetValue("ACT.Entity.Group.Text"))
                            If cGroupList Is Nothing Then '#Cancelled
                                entitybindingsource.CancelEdit()
                                Return Nothing
                            Else
                                cSubEntityItem.SetGroups(cGroupList)
                            End If
                        End If

                    End If

                ElseIf prefsNetwork.GetValue(entityname & ".needtoAsk" & ":" & "type") = "OPPORTUNITY" Then
                    ' Opportunities follow the same three-way choice as companies and groups: the
                    ' picker, the current opportunity, or the picker as a fallback.
                    If prefsNetwork.GetValue(entityname & ".needtoAsk" & ":" & "current") = "TRUE" Then
                        cOpportunityList = GetOpportunitiesFromPicker(HostFramework, cSubEntityItem, prefsNetwork.GetValue("ACT.Entity.Opportunity.Text"))
                        If cOpportunityList Is Nothing Then '#Cancelled
                            entitybindingsource.CancelEdit()
                            Return Nothing
                        Else
                            cSubEntityItem.SetOpportunities(cOpportunityList)
                        End If
                    Else
                        ' The current opportunity is checked for Nothing before it is wrapped as a
                        ' list.
                        If HostApplication.ApplicationState.CurrentOpportunity IsNot Nothing Then
                            cSubEntityItem.SetOpportunities(HostFramework.Opportunities.GetOpportunityAsOpportunityList(HostApplication.ApplicationState.CurrentOpportunity))

                        Else
                            cOpportunityList = GetOpportunitiesFromPicker(HostFramework, cSubEntityItem, prefsNetwork.GetValue("ACT.Entity.Opportunity.Text"))
                            If cOpportunityList Is Nothing Then '#Cancelled
                                entitybindingsource.CancelEdit()
                                Return Nothing
                            Else
                                cSubEntityItem.SetOpportunities(cOpportunityList)
                            End If
                        End If

                    End If

                End If
                ' On the ask path, the four list arguments are passed as Nothing because the
                ' chosen links are already set on cSubEntityItem. The caller's lists reach
                ' SubEntityItemAddDefaultValues only on the path below.
                CustomSubEntity.SubEntityItemAddDefaultValues(HostApplication, _
                                                              HostFramework, _
                                                              EntityViewMode, _
                                                              EntityTabMode, _
                                                              entityname, _
                                                              entitymanager, _
                                                              entitybindingsource, _
                                                              parententitymanager, _
                                                              parententityitem, _
                                                              cGridex, _
                                                              Nothing, _
                                                              Nothing, _
                                                              Nothing, _
                                                              Nothing, _
                                                              prefsEntityView, _
                                                              prefsNetwork, _
                                                              CurrentLayoutFileName, _
                                                              sParentEntityIDString, _
                                                              sParentEntityNameString, _
                                                              cSubEntityItem)
            Else
                ' Without needtoAsk, no picker runs. The caller's four lists, which may be
                ' Nothing, are passed on together with the parent ID and name strings and the same
                ' pending row.
                CustomSubEntity.SubEntityItemAddDefaultValues(HostApplication, _
                                                             HostFramework, _
                                                             EntityViewMode, _
                                                             EntityTabMode, _
                                                             entityname, _
                                                             entitymanager, _
                                                             entitybindingsource, _
                                                             parententitymanager, _
                                                             parententityitem, _
                                                             cGridex, _
                                                             cContactList, _
                                                             cCompanyList, _
                                                             cGroupList, _
                                                             cOpportunityList, _
                                                             prefsEntityView, _
                                                             prefsNetwork, _
                                                             CurrentLayoutFileName, _
                                                             sParentEntityIDString, _
                                                             sParentEntityNameString, _
                                                             cSubEntityItem)

            End If

            ' The popup path lets the user edit the pending row before it is committed. The other
            ' path returns the row still pending.
            If ShowPopupForm = True Then


                ' frmSubEntityItemEditGallanex1 is the form actually shown. It is the caller's
                ' form when one is passed in ByRef; otherwise it is a new form built over the same
                ' manager, binding source and row.
                Dim frmSubEntityItemEditGallanex1 As frmSubEntityItemEditGallanex = Nothing

                If frmSubEntityItemEditGallanex Is Nothing Then
                    ' The new form is not written back to the ByRef parameter, so the caller's
                    ' variable stays Nothing and this method disposes of the form after the dialog
                    ' closes.
                    frmSubEntityItemEditGallanex1 = New frmSubEntityItemEditGallanex(HostApplication, HostFramework, ACTData.ACTTableName.TBL_CUSTOM, EntityViewMode, EntityTabMode, entitymanager, entitybindingsource, cSubEntityItem, parententitymanager, parententityitem, cGridex, prefsEntityView, prefsNetwork, CurrentLayoutFileName)
                Else
                    frmSubEntityItemEditGallanex1 = frmSubEntityItemEditGallanex
                End If
                ' When the caller's form is reused, both variables point to the same object, so
                ' both checks set the same border.
                If frmSubEntityItemEditGallanex IsNot Nothing Then
                    frmSubEntityItemEditGallanex.FormBorderStyle = FormBorderStyle.Sizable
                End If
                If frmSubEntityItemEditGallanex1 IsNot Nothing Then
                    frmSubEntityItemEditGallanex1.FormBorderStyle = FormBorderStyle.Sizable
                End If

                'test 
                Dim bMultipleEditSwitch As Boolean = False
                If prefsNetwork IsNot Nothing Then
                    If prefsNetwork.GetValue("MultipleEditFormsSwitch") = "TRUE" Then
                        bMultipleEditSwitch = True
                        bMultipleEditSwitch = False
                    End If
                End If

                ' The modeless branch shows the form owned by the host window and returns Nothing
                ' at once, leaving the pending row with the open form.
                If bMultipleEditSwitch = True Then
                    frmSubEntityItemEditGallanex1.ShowInTaskbar = True
                    ' The CType conversion needs HostApplication to be a Form. Otherwise the cast
                    ' throws, and the general Catch logs the error and cancels the new row.
                    frmSubEntityItemEditGallanex1.Show(CType(HostApplication, Form))
                    Return Nothing
                Else

                    ' The record is saved only when the dialog returns OK. Any other result
                    ' cancels the new record unless it was saved in the dialog, and returns
                    ' Nothing, the same value used for a cancelled picker. A form made here is
                    ' disposed once closed.
                    Dim dlgResult As DialogResult = frmSubEntityItemEditGallanex1.ShowEntityDialog(cSubEntityItem, entitybindingsource.DataSource)
                    If frmSubEntityItemEditGallanex Is Nothing Then frmSubEntityItemEditGallanex1.Dispose()
                    ' ShowEntityDialog receives the row and the binding source's DataSource. On
                    ' OK, Update saves the row and the row is returned to the caller.
                    If dlgResult = DialogResult.OK Then
                        cSubEntityItem.Update()
                        Return cSubEntityItem
                    Else
                        If cSubEntityItem.IsNew Then entitybindingsource.CancelEdit()
                        Return Nothing
                    End If

                End If

            Else 'if not showing form aka from calendar or summary views

                ' Calendar and summary callers get the filled row without any Update call here, so
                ' saving it or cancelling it is up to them.
                Return cSubEntityItem
            End If


        Catch ex1 As Act.Framework.PermissionDeniedException
            ' A permission error shows a warning, and any other error is logged and cancels the
            ' unsaved new record. Both fall through to Nothing, so callers cannot tell an error
            ' from a cancel.
            MessageBox.Show(ex1.Message, "Gallanex.UI.Impact.v5", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Catch ex As Exception
            ' The error is logged under this method's name. The Nothing check covers a failure
            ' inside AddNew itself, when there is no row to cancel.
            LogError.Write(ex, "SubEntityItemAddToBindingSource")
            If cSubEntityItem IsNot Nothing AndAlso cSubEntityItem.IsNew Then entitybindingsource.CancelEdit()

        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Removes the item from the binding source's underlying list. A permission error shows a
    ''' warning, and every other exception is rethrown to the caller.
    ''' </summary>
    Public Shared Function SubEntityItemDelete(ByVal cEntityBindingSource As Windows.Forms.BindingSource, _
                                               ByVal cSubEntityItem As Gallanex.Common.Classes.CustomSubEntityGallanex) As Boolean

        Try

            ' BindingSource.Remove raises ListChanged, so any grid bound to this source drops the
            ' row.
            cEntityBindingSource.Remove(cSubEntityItem)
            Return True
        Catch ex1 As Act.Framework.PermissionDeniedException
            MessageBox.Show(ex1.Message, "Gallanex.UI.Impact.v5", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            ' Nothing converts to False for a Boolean return, so a denied delete reaches the
            ' caller as False.
            Return Nothing
        Catch ex As Exception
            Throw ex

        End Try
        Return Nothing
    End Function


    ''' <summary>
    ''' SubEntityItemDuplicate
    ''' </summary>
    ''' <returns>null if form is cancelled Gallanex.Common.Classes.CustomSubEntityGallanex
    ''' (sometimes) when added to binding source</returns>
    ''' <remarks></remarks>
    Public Shared Function SubEntityItemDuplicate(ByVal HostApplication As Object, _
                                                  ByVal HostFramework As Act.Framework.ActFramework, _
                                                  ByVal MasterSubEntityItem As CustomSubEntityGallanex, _
                                                  ByVal entitybindingsource As Windows.Forms.BindingSource, _
                                                  ByVal entitymanager As CustomSubEntityManager(Of CustomSubEntityGallanex), _
                                                  ByVal PreferencesNetwork As Preferences_Impact, _
                                                ByVal PreferencesEntity As Preferences_View, _
                                                  ByVal ShowDuplicatePattern As Boolean, _
                                                  ByVal RuntimeMode As Boolean) As Gallanex.Common.Classes.CustomSubEntityGallanex
        ' Works in two modes. With ShowDuplicatePattern, the frmDuplicate dialog and the
        ' "Duplicate ..." preferences decide what is copied, including child records. Without it,
        ' the master's links and every writable non-null field are copied with no prompts and no
        ' child records.
        Try
            Dim dupForm As frmDuplicate = Nothing
            If ShowDuplicatePattern = True Then


                ' The dialog is shown and disposed before any row is added, so cancelling it
                ' leaves the binding source untouched and returns Nothing. The pattern choices
                ' read below come from PreferencesEntity, the same object passed to the dialog.
                dupForm = New frmDuplicate(HostApplication, HostFramework, entitymanager, PreferencesEntity)
                Dim dupResult As DialogResult = dupForm.ShowDialog
                dupForm.Dispose()
                If dupResult = DialogResult.OK Then

                Else
                    Return Nothing
                End If

            End If


            ' The new row is added only after the dialog. On the pattern path, it is cancelled
            ' with CancelEdit if it ends up with nothing attached.
            Dim newItem As CustomSubEntityGallanex = entitybindingsource.AddNew()
            Dim cFields As Act.Framework.CustomEntities.CustomEntityFieldDescriptor()

            If ShowDuplicatePattern = True Then

                ' These first reads of the master's links are replaced in every case by the
                ' preference choices below, since each of the four choices assigns its list on all
                ' three branches.
                Dim contacts As Act.Framework.Contacts.ContactList = MasterSubEntityItem.GetContacts()
                Dim companies As Act.Framework.Companies.CompanyList = MasterSubEntityItem.GetCompanies()
                Dim groups As Act.Framework.Groups.GroupList = MasterSubEntityItem.GetGroups()
                Dim opportunities As Act.Framework.Opportunities.OpportunityList = MasterSubEntityItem.GetOpportunities()


                'Duplicate Pattern DLG
                Dim dupContacts As String = PreferencesEntity.GetValue("Duplicate Contacts")
                ' Each link kind has its own setting. SELECTABLE opens a picker for the new item,
                ' NONE drops the link, and any other value keeps the master's list. A Nothing
                ' returned by the picker, which the add method treats as a cancel, here just
                ' leaves that kind unlinked and does not stop the duplicate.
                If dupContacts = "SELECTABLE" Then
                    'user to select
                    contacts = GetContactsfromPicker(HostApplication, HostFramework, newItem, PreferencesNetwork.GetValue("ACT.Entity.Contact.Text"), IIf(PreferencesNetwork.GetValue("ExtendedPickerForm") = "TRUE", True, False), False, False)

                ElseIf dupContacts = "NONE" Then
                    'user wants no contact
                    contacts = Nothing

                Else
                    'use the master one 
                    contacts = MasterSubEntityItem.GetContacts()
                End If

                ' Companies use the same three-way rule, with the company picker.
                Dim dupCompanies As String = PreferencesEntity.GetValue("Duplicate Companies")
                If dupCompanies = "SELECTABLE" Then
                    'user to select
                    companies = GetCompaniesFromPicker(HostFramework, newItem, PreferencesNetwork.GetValue("ACT.Entity.Company.Text"))

                ElseIf dupCompanies = "NONE" Then
                    'user wants no Company
                    companies = Nothing

                Else
                    'use the master one 
                    companies = MasterSubEntityItem.GetCompanies()
                End If

                ' Groups use the same three-way rule, with the group picker.
                Dim dupGroups As String = PreferencesEntity.GetValue("Duplicate Groups")
                If dupGroups = "SELECTABLE" Then
                    'user to select
                    groups = GetGroupsFromPicker(HostFramework, newItem, PreferencesNetwork.GetValue("ACT.Entity.Group.Text"))

                ElseIf dupGroups = "NONE" Then
                    'user wants no Group
                    groups = Nothing

                Else
                    'use the master one 
                    groups = MasterSubEntityItem.GetGroups()
                End If
                ' Opportunities use the same three-way rule, with the opportunity picker.
                Dim dupOpportunities As String = PreferencesEntity.GetValue("Duplicate Opportunities")
                If dupOpportunities = "SELECTABLE" Then
                    'user to select
                    opportunities = GetOpportunitiesFromPicker(HostFramework, newItem, PreferencesNetwork.GetValue("ACT.Entity.Opportunity.Text"))

                ElseIf dupOpportunities = "NONE" Then
                    'user wants no Opportunities
                    opportunities = Nothing

                Else
                    'use the master one 
                    opportunities = MasterSubEntityItem.GetOpportunities()
                End If

                ' Only lists that are not Nothing are set, so a kind set to NONE keeps whatever
                ' the fresh row already holds.
                If contacts IsNot Nothing Then
                    newItem.SetContacts(contacts)
                End If
                If companies IsNot Nothing Then
                    newItem.SetCompanies(companies)
                End If
                If groups IsNot Nothing Then
                    newItem.SetGroups(groups)
                End If
                If opportunities IsNot Nothing Then
                    newItem.SetOpportunities(opportunities)
                End If

                ' The check reads the links back from the new item, so it trips only when none of
                ' the four kinds was set. For example, all four settings at NONE, or NONE for
                ' three kinds plus a cancelled picker for the fourth, cancel the row and return
                ' Nothing. And evaluates all four reads.
                If newItem.GetContacts Is Nothing And newItem.GetCompanies Is Nothing And newItem.GetGroups Is Nothing And newItem.GetOpportunities Is Nothing Then
                    MessageBox.Show("At least one contact, company, group or opportunity must be attached to duplicate this record.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    entitybindingsource.CancelEdit()
                    Return Nothing
                End If

                'ALSO ALLOWS FOR OTHER ITEMS
                'fields of the current custom sub entity.
                cFields = entitymanager.GetCustomEntityFieldDescriptors
                Dim c As Act.Framework.CustomEntities.CustomEntityFieldDescriptor
                ' On the pattern path, field copying is opt-in for each alias. A field is copied
                ' only if it is writable and aliased, its "Duplicate Field <alias>" preference is
                ' TRUE, and the master's value is not Nothing and has non-empty text. For a field
                ' aliased Notes, the key read is "Duplicate Field Notes".
                For Each c In cFields
                    If Not c.IsReadOnly Then
                        If c.Alias IsNot Nothing Then
                            If PreferencesEntity.GetValue("Duplicate Field " & c.Alias) = "TRUE" Then
                                'check if data is on the existing master subrecord; if not, dont try to insert into new record
                                If c.GetValue(MasterSubEntityItem) IsNot Nothing Then
                                    'only need to see if one field has text; if it has text above, then it wont be end up being empty string when want to put it in below.
                                    If c.GetValue(MasterSubEntityItem).ToString <> String.Empty Then
                                        c.SetValue(newItem, c.GetValue(MasterSubEntityItem))

                                    End If
                                End If
                            End If
                        End If
                    End If
                Next

                ' The duplicate is saved before its children, so a failing save leaves no child
                ' pointing at a parent that was never stored.
                newItem.Update()

                'NOW DO OTHER CUSTOM SUB ENTITIES IF SELECTED IN PREFERENCES
                For Each SubEntityDescriptor As Act.Framework.CustomEntities.CustomEntityDescriptor In HostFramework.CustomEntities.GetCustomSubEntities()

                    ' Child tables are chosen by sub-entity name from "Duplicate Table <name>".
                    ' Each descriptor returned by GetCustomSubEntities is checked this way.
                    If PreferencesEntity.GetValue("Duplicate Table " & SubEntityDescriptor.Name) = "TRUE" Then
                        Dim thischildmanager As CustomSubEntityManager(Of CustomSubEntityGallanex) = Nothing
                        'get the related custom sub entity's manager.
                        thischildmanager = GetEntityManager(HostFramework, SubEntityDescriptor.Name)

                        ' A name for which GetEntityManager returns Nothing skips that table
                        ' without a message.
                        If thischildmanager IsNot Nothing Then
                            'get list of records of this child type that are related to the parent
                            Dim childList As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex) = GetChildSubEntityList(HostFramework, thischildmanager, MasterSubEntityItem.ID, Nothing)
                            ' Children are looked up by the master's ID, so it is the master's
                            ' children that are copied. Each one gets a fresh copy under the new
                            ' item.
                            For Each childRecord As CustomSubEntityGallanex In childList
                                ' CreateEntity makes the child outside any binding source, so it
                                ' is stored only by the Update at the end of this loop pass.
                                Dim newChildRecord As CustomSubEntityGallanex = thischildmanager.CreateEntity()
                                'getting the lower ladders
                                Dim childContacts As Act.Framework.Contacts.ContactList = childRecord.GetContacts()
                                Dim childCompanies As Act.Framework.Companies.CompanyList = childRecord.GetCompanies()
                                Dim childGroups As Act.Framework.Groups.GroupList = childRecord.GetGroups()
                                Dim childOpportunities As Act.Framework.Opportunities.OpportunityList = childRecord.GetOpportunities()

                                ' Whether a child's links are copied depends on the parent
                                ' duplicate's choice, not on the child's own lists. A kind set to
                                ' NONE on the parent (contacts is Nothing) leaves the child's
                                ' contacts uncopied. A kept or picked kind copies the child's
                                ' original list, not the parent's list.
                                If contacts IsNot Nothing Then
                                    newChildRecord.SetContacts(childContacts)
                                End If
                                If companies IsNot Nothing Then
                                    newChildRecord.SetCompanies(childCompanies)
                                End If
                                If groups IsNot Nothing Then
                                    newChildRecord.SetGroups(childGroups)
                                End If
                                If opportunities IsNot Nothing Then
                                    newChildRecord.SetOpportunities(childOpportunities)
                                End If

                                'ALSO ALLOWS FOR OTHER ITEMS
                                'fields of the current custom sub entity. 
                                cFields = thischildmanager.GetCustomEntityFieldDescriptors
                                ' Unlike the parent, child fields need no per-field preference:
                                ' every writable field with non-empty text is copied. Any parent
                                ' reference copied this way is then overwritten by the two
                                ' SetValue calls below.
                                For Each c In cFields
                                    If Not c.IsReadOnly Then
                                        If c.GetValue(childRecord) IsNot Nothing Then
                                            'only need to see if one field has text; if it has text above, then it wont be end up being empty string when want to put it in below.
                                            If c.GetValue(childRecord).ToString <> String.Empty Then
                                                c.SetValue(newChildRecord, c.GetValue(childRecord))
                                            End If
                                        End If
                                    End If
                                Next

                                'id and parent stuff. since sub of a sub.
                                Dim c1 As Act.Framework.CustomEntities.CustomEntityFieldDescriptor = GetFieldDescriptorByAlias("ParentEntityID", thischildmanager)
                                ' The child is linked to its new parent through two aliased
                                ' fields: the new item's ID as a string, and the name of the
                                ' entity this manager manages.
                                c1.SetValue(newChildRecord, newItem.ID.ToString)
                                Dim c2 As Act.Framework.CustomEntities.CustomEntityFieldDescriptor = GetFieldDescriptorByAlias("ParentEntityName", thischildmanager)
                                c2.SetValue(newChildRecord, entitymanager.ManagedEntity.Name)

                                'save it
                                newChildRecord.Update()

                            Next


                        End If
                    End If
                Next


            Else 'if not duplicate pattern

                ' Without the pattern, each of the master's four link lists is copied when it is
                ' not Nothing, with no picker and no check that at least one is attached.
                Dim newContacts As Act.Framework.Contacts.ContactList = MasterSubEntityItem.GetContacts()
                Dim newCompanies As Act.Framework.Companies.CompanyList = MasterSubEntityItem.GetCompanies()
                Dim newGroups As Act.Framework.Groups.GroupList = MasterSubEntityItem.GetGroups()
                Dim newOpportunities As Act.Framework.Opportunities.OpportunityList = MasterSubEntityItem.GetOpportunities()

                If newContacts IsNot Nothing Then newItem.SetContacts(newContacts)
                If newCompanies IsNot Nothing Then newItem.SetCompanies(newCompanies)
                If newGroups IsNot Nothing Then newItem.SetGroups(newGroups)
                If newOpportunities IsNot Nothing Then newItem.SetOpportunities(newOpportunities)

                'ALSO ALLOWS FOR OTHER ITEMS
                'fields of the current custom sub entity.
                cFields = entitymanager.GetCustomEntityFieldDescriptors
                Dim c As Act.Framework.CustomEntities.CustomEntityFieldDescriptor
                ' Here every writable field with a non-null master value is copied, empty strings
                ' included, with no per-field preference, whereas the pattern path skips empty
                ' text.
                For Each c In cFields
                    If Not c.IsReadOnly Then
                        If c.GetValue(MasterSubEntityItem) IsNot Nothing Then
                            'put master value in dupe field
                            c.SetValue(newItem, c.GetValue(MasterSubEntityItem))
                        End If
                    End If
                Next
            End If
            ' Update runs on both paths. On the pattern path the row was already saved before its
            ' children, so this call saves it a second time.
            newItem.Update()

            ' Fire duplicate event
            Dim eventArgs As New CustomEntityItemEventArgs(newItem, Nothing, entitymanager.ManagedEntity.Name, entitymanager, entitybindingsource, Nothing, PreferencesEntity)
            ' AfterDuplicate is raised only after the new item, and any children on the pattern
            ' path, have been saved. Because the method is Shared, the event it raises must be
            ' Shared too.
            RaiseEvent AfterDuplicate(newItem, eventArgs)


            Return newItem

        Catch ex1 As Act.Framework.PermissionDeniedException
            ' A permission error is shown as a warning and the method returns Nothing. Any other
            ' exception is rethrown to the caller.
            MessageBox.Show(ex1.Message, "Gallanex.UI.Impact.v5", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Catch ex As Exception
            Throw ex

        End Try
        Return Nothing
    End Function


#End Region

End Class
