' Creates, fills in and deletes sub-entity items of a custom entity through a WinForms
' BindingSource. SubEntityItemAddToBindingSource adds the new item. It may link the item to a
' contact, company, group or opportunity, taken from preferences, the application's current record
' or a picker. It then calls SubEntityItemAddDefaultValues, and can show an edit form that decides
' whether the item is saved. SubEntityItemAddDefaultValues replaces "<TBL_...>" default tokens in
' the item's fields with values read from the linked records, then raises the shared AddNewEvent.
' SubEntityItemDelete removes an item from the same binding source.
Imports Act.Framework.Groups
Imports Gallanex.Common.Utilities
Imports Act.Framework
Imports Act.Framework.Contacts
Imports Act.Framework.Companies
Imports Act.Framework.Opportunities
Imports Act.Framework.MutableEntities
Imports Act.Framework.Activities
Imports Act.Shared.Collections
Imports Act.Framework.CustomEntities
Imports bcParser
Imports System.Net.Mail
Imports System.Runtime.Serialization.Formatters.Binary
Imports Act.Framework.DocumentData
Imports Act.Framework.Scheduling
Imports System.Reflection
Imports Act.Framework.FilterSort
Imports Act.Framework.Events
Imports System.Text.RegularExpressions

Partial Public Class CustomSubEntity
#Region " Sub Entity Item Add Functionality "

#Region " Sub Entity Add Added Events "
    ''' <summary>
    ''' Shared event, so every handler attached anywhere hears every add. It fires only after
    ''' default values are filled in, and never when a permission error stops the method first.
    ''' </summary>
    Public Shared Event AddNewEvent As EventHandlerEntity
#End Region

#Region " Add Default Values "
    ''' <summary>
    ''' Links the item to the given records, writes the parent ID and name fields, then resolves
    ''' default tokens against the first linked record of each kind. The token for a field is its
    ''' current value: a string starting with "&lt;TBL_CONTACT.", "&lt;TBL_COMPANY.",
    ''' "&lt;TBL_GROUP." or "&lt;TBL_OPPORTUNITY.". Several parameters (view and tab mode, parent
    ''' manager, preferences, layout file) are only passed through or not read here.
    ''' </summary>
    Public Shared Sub SubEntityItemAddDefaultValues(ByVal HostApplication As Act.UI.ActApplication, _
                                                             ByVal HostFramework As Act.Framework.ActFramework, _
                                                             ByVal EntityViewMode As Gallanex.Common.Utilities.GallanexEnumorators.EntityViewMode, _
                                                             ByVal EntityTabMode As Gallanex.Common.Utilities.GallanexEnumorators.EntityTabMode, _
                                                             ByVal entityname As String, _
                                                             ByVal entitymanager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex), _
                                                             ByVal entitybindingsource As BindingSource, _
                                                             ByVal parententitymanager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex), _
                                                             ByVal parententityitem As CustomSubEntityGallanex, _
                                                             ByVal cGridex As Janus.Windows.GridEX.GridEX, _
                                                             ByVal cContactList As Act.Framework.Contacts.ContactList, _
                                                             ByVal cCompanyList As Act.Framework.Companies.CompanyList, _
                                                             ByVal cGroupList As Act.Framework.Groups.GroupList, _
                                                             ByVal cOpportunityList As Act.Framework.Opportunities.OpportunityList, _
                                                             ByVal prefsEntityView As Preferences_View, _
                                                             ByVal prefsNetwork As Preferences_Impact, _
                                                             ByVal CurrentLayoutFileName As String, _
                                                             ByVal sParentEntityIDString As String, _
                                                             ByVal sParentEntityNameString As String, _
                                                             ByVal SubEntityItem As CustomSubEntityGallanex)
        Try
            Dim cEventArgs As CustomEntityItemEventArgs

            ' A Nothing or empty list leaves the item's links untouched. The caller can pass
            ' Nothing after it has already set the links itself, without overwriting them.
            If Not cContactList Is Nothing Then
                If cContactList.Count <> 0 Then SubEntityItem.SetContacts(cContactList)
            End If

            If Not cCompanyList Is Nothing Then
                If cCompanyList.Count <> 0 Then SubEntityItem.SetCompanies(cCompanyList)
            End If

            If Not cGroupList Is Nothing Then
                If cGroupList.Count <> 0 Then SubEntityItem.SetGroups(cGroupList)
            End If

            If Not cOpportunityList Is Nothing Then
                If cOpportunityList.Count <> 0 Then SubEntityItem.SetOpportunities(cOpportunityList)
            End If

            'Set Parent Entity value
            Try
                ' A Nothing string skips its field, and so does an entity with no field aliased
                ' "ParentEntityID" or "ParentEntityName". A failure here is only logged, so
                ' default values are still processed.
                If Not sParentEntityIDString Is Nothing Then
                    Dim cParentEntityIDFieldDescriptor As Act.Framework.CustomEntities.CustomEntityFieldDescriptor = GetFieldDescriptorByAlias("ParentEntityID", entitymanager)
                    If Not cParentEntityIDFieldDescriptor Is Nothing Then
                        cParentEntityIDFieldDescriptor.SetValue(SubEntityItem, sParentEntityIDString)
                    End If
                End If
                If Not sParentEntityNameString Is Nothing Then
                    Dim cParentEntityNameFieldDescriptor As Act.Framework.CustomEntities.CustomEntityFieldDescriptor = GetFieldDescriptorByAlias("ParentEntityName", entitymanager)
                    If Not cParentEntityNameFieldDescriptor Is Nothing Then
                        cParentEntityNameFieldDescriptor.SetValue(SubEntityItem, sParentEntityNameString)
                    End If
                End If

            Catch ex As Exception
                LogError.Write(ex, "SetValue:ParentEntityID")
            End Try

            'Check to see if any of the defaults are not available 
            For Each cCustomEntityFieldDescriptor As Act.Framework.CustomEntities.CustomEntityFieldDescriptor In entitymanager.GetCustomEntityFieldDescriptors()
                ' Any failure on one field is logged, so the remaining fields are still
                ' processed; a default token left in that field is cleared.
                Try
                    ' The loop sees the field's value as given by the binding source's new item.
                    ' Any field value that does not start with one of the four prefixes is kept as
                    ' it is.
                    Dim sFieldItem As String = cCustomEntityFieldDescriptor.GetValue(SubEntityItem)
                    If Not sFieldItem Is Nothing Then
                        'Is the Default value for a Contact field
                        If sFieldItem.ToString.StartsWith("<TBL_CONTACT.") Then
                            Dim cContactFieldDescriptor As Act.Framework.Contacts.ContactFieldDescriptor = Nothing
                            cContactFieldDescriptor = Contacts.GetContactFieldDescriptorByANY(sFieldItem.Replace("<TBL_CONTACT.", "").Replace(">", ""), HostFramework)
                            If Not cContactFieldDescriptor Is Nothing Then
                                ' Reads from the first linked contact only. With no linked
                                ' contacts the indexing throws, and the per-field catch below logs
                                ' it and clears the token.
                                If Not cContactFieldDescriptor.GetValue(SubEntityItem.GetContacts()(0)) Is Nothing Then
                                    cCustomEntityFieldDescriptor.SetValue(SubEntityItem, cContactFieldDescriptor.GetValue(SubEntityItem.GetContacts()(0)).ToString)
                                Else
                                    cCustomEntityFieldDescriptor.SetValue(SubEntityItem, String.Empty)
                                End If
                            End If
                        End If

                        'Is the Default value for a Company field
                        If sFieldItem.ToString.StartsWith("<TBL_COMPANY.") Then
                            Dim cCompanyFieldDescriptor As Act.Framework.Companies.CompanyFieldDescriptor = Nothing
                            cCompanyFieldDescriptor = Companies.GetCompanyFieldDescriptorByANY(sFieldItem.Replace("<TBL_COMPANY.", "").Replace(">", ""), HostFramework)
                            If Not cCompanyFieldDescriptor Is Nothing Then
                                ' Same rule as for contacts: the first linked company supplies the
                                ' value, and a null value becomes an empty string.
                                If Not cCompanyFieldDescriptor.GetValue(SubEntityItem.GetCompanies()(0)) Is Nothing Then
                                    cCustomEntityFieldDescriptor.SetValue(SubEntityItem, cCompanyFieldDescriptor.GetValue(SubEntityItem.GetCompanies()(0)).ToString)
                                Else
                                    cCustomEntityFieldDescriptor.SetValue(SubEntityItem, String.Empty)
                                End If
                            End If
                        End If

                        'Is the Default value for a Group field
                        If sFieldItem.ToString.StartsWith("<TBL_GROUP.") Then
                            Dim cGroupFieldDescriptor As Act.Framework.Groups.GroupFieldDescriptor = Nothing
                            cGroupFieldDescriptor = Groups.GetGroupFieldDescriptorByANY(sFieldItem.Replace("<TBL_GROUP.", "").Replace(">", ""), HostFramework)
                            If Not cGroupFieldDescriptor Is Nothing Then
                                ' Same rule for groups: the first linked group, or an empty string
                                ' when that field has no value.
                                If Not cGroupFieldDescriptor.GetValue(SubEntityItem.GetGroups()(0)) Is Nothing Then
                                    cCustomEntityFieldDescriptor.SetValue(SubEntityItem, cGroupFieldDescriptor.GetValue(SubEntityItem.GetGroups()(0)).ToString)
                                Else
                                    cCustomEntityFieldDescriptor.SetValue(SubEntityItem, String.Empty)
                                End If
                            End If
                        End If

                        'Is the Default value for an Opportunity field
                        If sFieldItem.ToString.StartsWith("<TBL_OPPORTUNITY.") Then
                            Dim cOpportunityFieldDescriptor As Act.Framework.Opportunities.OpportunityFieldDescriptor = Nothing
                            cOpportunityFieldDescriptor = Opportunities.GetOpportunityFieldDescriptorByANY(sFieldItem.Replace("<TBL_OPPORTUNITY.", "").Replace(">", ""), HostFramework)
                            If Not cOpportunityFieldDescriptor Is Nothing Then
                                If System.Reflection.Assembly.GetEntryAssembly.GetName.Version > New System.Version(12, 0, 0, 0) Then
                                    Dim args2 As Object() = New Object(0) {}
                                    args2(0) = Nothing
                                    ' Only the first opportunity linked to this item supplies the
                                    ' value.
                                    Dim cFoundOpportunities As Act.Framework.Opportunities.OpportunityList = SubEntityItem.GetOpportunities()
                                    Try
                                        ' Unlike the other three kinds, the value is passed as the
                                        ' raw object, not converted with ToString. Any failure
                                        ' reading it, including no linked opportunity, writes an
                                        ' empty string instead.
                                        cCustomEntityFieldDescriptor.SetValue(SubEntityItem, cOpportunityFieldDescriptor.GetValue(cFoundOpportunities.Item(0)))
                                    Catch ex As Exception
                                        cCustomEntityFieldDescriptor.SetValue(SubEntityItem, String.Empty)
                                    End Try
                                End If
                            End If
                        End If
                    End If
                Catch ex As Exception
                    ' Logging comes first. A second guarded read then clears the field only if it
                    ' still holds a token, so a value already written before the failure is kept.
                    ' Errors in this cleanup are ignored.
                    LogError.Write(ex, "SubEntityItemAddDefaultValues")
                    Try
                        Dim oTokenValue As Object = cCustomEntityFieldDescriptor.GetValue(SubEntityItem)
                        If Not oTokenValue Is Nothing AndAlso oTokenValue.ToString.StartsWith("<TBL_") Then
                            cCustomEntityFieldDescriptor.SetValue(SubEntityItem, String.Empty)
                        End If
                    Catch
                    End Try
                End Try
            Next

            ' The sender and the item in the args are the binding source's Current item, which
            ' after BindingSource.AddNew is the newly added item, not necessarily SubEntityItem
            ' itself.
            cEventArgs = New CustomEntityItemEventArgs(entitybindingsource.Current, parententityitem, entityname, entitymanager, entitybindingsource, cGridex, prefsEntityView)
            RaiseEvent AddNewEvent(entitybindingsource.Current, cEventArgs)
        Catch ex As Act.Framework.PermissionDeniedException
            ' Permission errors are shown as a warning and swallowed. The caller carries on with
            ' no AddNewEvent raised.
            MessageBox.Show(ex.Message, "Gallanex.UI.Impact.v4", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Catch ex As Exception
            ' Any other error goes back to the caller, which in SubEntityItemAddToBindingSource is
            ' logged there.
            Throw ex
        End Try
    End Sub
#End Region

#Region " Add To Binding Source "
    ''' <summary>
    ''' Returns the new item, or Nothing when the add is cancelled or fails. The item is saved here
    ''' only when a modal edit form ends with OK. With a modeless form or no form, the item is
    ''' returned without Update, and saving is left to whoever handles it next.
    ''' </summary>
    Public Shared Function SubEntityItemAddToBindingSource(ByVal HostApplication As Act.UI.ActApplication, _
                                                             ByVal HostFramework As Act.Framework.ActFramework, _
                                                             ByVal EntityViewMode As Gallanex.Common.Utilities.GallanexEnumorators.EntityViewMode, _
                                                             ByVal EntityTabMode As Gallanex.Common.Utilities.GallanexEnumorators.EntityTabMode, _
                                                             ByVal entityname As String, _
                                                             ByVal entitymanager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex), _
                                                             ByVal entitybindingsource As BindingSource, _
                                                             ByVal parententitymanager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex), _
                                                             ByVal parententityitem As CustomSubEntityGallanex, _
                                                             ByVal cGridex As Janus.Windows.GridEX.GridEX, _
                                                             ByVal cContactList As Act.Framework.Contacts.ContactList, _
                                                             ByVal cCompanyList As Act.Framework.Companies.CompanyList, _
                                                             ByVal cGroupList As Act.Framework.Groups.GroupList, _
                                                             ByVal cOpportunityList As Act.Framework.Opportunities.OpportunityList, _
                                                             ByVal prefsEntityView As Preferences_View, _
                                                             ByVal prefsNetwork As Preferences_Impact, _
                                                             ByVal CurrentLayoutFileName As String, _
                                                             ByVal sParentEntityIDString As String, _
                                                             ByVal sParentEntityNameString As String, _
                                                             ByRef SubEntityItemEditGallanex As Form, _
                                                             ByVal ShowPopupForm As Boolean) As CustomSubEntityGallanex
        Dim cNewSubEntityItem As CustomSubEntityGallanex = Nothing
        Try

            ' The incoming lists are checked even when preferences later pick the linked record,
            ' so a caller must pass at least one non-Nothing list (it may be empty) to get any
            ' item at all.
            If cContactList Is Nothing And cCompanyList Is Nothing And cGroupList Is Nothing And cOpportunityList Is Nothing Then
                Return Nothing
            End If

            ' AddNew creates the item through the binding source's list. The result is treated as
            ' CustomSubEntityGallanex, and every cancel below uses CancelEdit to take this pending
            ' item back out.
            cNewSubEntityItem = entitybindingsource.AddNew()

            ' Preference keys are prefixed by the entity name. For an entity "Projects" the keys
            ' read are "Projects.needtoAsk", "Projects.needtoAsk:type" and
            ' "Projects.needtoAsk:current", each compared to exact upper-case strings. A type that
            ' matches none of the four kinds links nothing.
            If prefsNetwork.GetValue(entityname & ".needtoAsk") = "TRUE" Then
                If prefsNetwork.GetValue(entityname & ".needtoAsk:type") = "CONTACT" Then
                    ' ":current" set to TRUE means always ask through the picker; otherwise the
                    ' record selected in the application is used. A cancelled picker (Nothing)
                    ' cancels the new item, ends the add and returns Nothing.
                    If prefsNetwork.GetValue(entityname & ".needtoAsk:current") = "TRUE" Then
                        cContactList = GetContactsfromPicker(HostApplication, HostFramework, cNewSubEntityItem, prefsNetwork.GetValue("ACT.Entity.Contact.Text"), False)
                        If Not cContactList Is Nothing Then
                            cNewSubEntityItem.SetContacts(cContactList)
                        Else
                            entitybindingsource.CancelEdit()
                            Return Nothing
                        End If
                    Else
                        ' Unlike the other three kinds, the contact case has no fallback to the
                        ' picker when the application has no current record; the current contact
                        ' is used as it is.
                        cNewSubEntityItem.SetContacts(HostFramework.Contacts.GetContactAsContactList(HostApplication.ApplicationState.CurrentContact))
                    End If
                ElseIf prefsNetwork.GetValue(entityname & ".needtoAsk:type") = "COMPANY" Then
                    If prefsNetwork.GetValue(entityname & ".needtoAsk:current") = "TRUE" Then
                        cCompanyList = GetCompaniesFromPicker(HostFramework, cNewSubEntityItem, prefsNetwork.GetValue("ACT.Entity.Company.Text"))
                        If Not cCompanyList Is Nothing Then
                            cNewSubEntityItem.SetCompanies(cCompanyList)
                        Else
                            entitybindingsource.CancelEdit()
                            Return Nothing
                        End If
                    Else
                        ' Without ":current" set, the company open in the application is used, and
                        ' the picker appears only when there is none.
                        If Not HostApplication.ApplicationState.CurrentCompany Is Nothing Then
                            cNewSubEntityItem.SetCompanies(HostFramework.Companies.GetCompanyAsCompanyList(HostApplication.ApplicationState.CurrentCompany))
                        Else
                            cCompanyList = GetCompaniesFromPicker(HostFramework, cNewSubEntityItem, prefsNetwork.GetValue("ACT.Entity.Company.Text"))
                            If Not cCompanyList Is Nothing Then
                                cNewSubEntityItem.SetCompanies(cCompanyList)
                            Else
                                entitybindingsource.CancelEdit()
                                Return Nothing
                            End If
                        End If
                    End If
                ElseIf prefsNetwork.GetValue(entityname & ".needtoAsk:type") = "GROUP" Then
                    If prefsNetwork.GetValue(entityname & ".needtoAsk:current") = "TRUE" Then
                        cGroupList = GetGroupsFromPicker(HostFramework, cNewSubEntityItem, prefsNetwork.GetValue("ACT.Entity.Group.Text"))
                        If Not cGroupList Is Nothing Then
                            cNewSubEntityItem.SetGroups(cGroupList)
                        Else
                            entitybindingsource.CancelEdit()
                            Return Nothing
                        End If
                    Else
                        ' Same choice as for companies: the current group when there is one,
                        ' otherwise the picker, where cancelling ends the add.
                        If Not HostApplication.ApplicationState.CurrentGroup Is Nothing Then
                            cNewSubEntityItem.SetGroups(HostFramework.Groups.GetGroupAsGroupList(HostApplication.ApplicationState.CurrentGroup))
                        Else
                            cGroupList = GetGroupsFromPicker(HostFramework, cNewSubEntityItem, prefsNetwork.GetValue("ACT.Entity.Group.Text"))
                            If Not cGroupList Is Nothing Then
                                cNewSubEntityItem.SetGroups(cGroupList)
                            Else
                                entitybindingsource.CancelEdit()
                                Return Nothing
                            End If
                        End If
                    End If
                ElseIf prefsNetwork.GetValue(entityname & ".needtoAsk:type") = "OPPORTUNITY" Then
                    If prefsNetwork.GetValue(entityname & ".needtoAsk:current") = "TRUE" Then
                        cOpportunityList = GetOpportunitiesFromPicker(HostFramework, cNewSubEntityItem, prefsNetwork.GetValue("ACT.Entity.Opportunity.Text"))
                        If Not cOpportunityList Is Nothing Then
                            cNewSubEntityItem.SetOpportunities(cOpportunityList)
                        Else
                            entitybindingsource.CancelEdit()
                            Return Nothing
                        End If
                    Else
                        ' Same choice again for opportunities, using the application's current
                        ' opportunity before falling back to the picker.
                        If Not HostApplication.ApplicationState.CurrentOpportunity Is Nothing Then
                            cNewSubEntityItem.SetOpportunities(HostFramework.Opportunities.GetOpportunityAsOpportunityList(HostApplication.ApplicationState.CurrentOpportunity))
                        Else
                            cOpportunityList = GetOpportunitiesFromPicker(HostFramework, cNewSubEntityItem, prefsNetwork.GetValue("ACT.Entity.Opportunity.Text"))
                            If Not cOpportunityList Is Nothing Then
                                cNewSubEntityItem.SetOpportunities(cOpportunityList)
                            Else
                                entitybindingsource.CancelEdit()
                                Return Nothing
                            End If
                        End If
                    End If
                End If
                'Set DefaultValues
                SubEntityItemAddDefaultValues(HostApplication, HostFramework, EntityViewMode, EntityTabMode, entityname, entitymanager, entitybindingsource, parententitymanager, parententityitem, cGridex, Nothing, Nothing, Nothing, Nothing, prefsEntityView, prefsNetwork, CurrentLayoutFileName, sParentEntityIDString, sParentEntityNameString, cNewSubEntityItem)
            Else
                'Set DefaultValues
                SubEntityItemAddDefaultValues(HostApplication, HostFramework, EntityViewMode, EntityTabMode, entityname, entitymanager, entitybindingsource, parententitymanager, parententityitem, cGridex, cContactList, cCompanyList, cGroupList, cOpportunityList, prefsEntityView, prefsNetwork, CurrentLayoutFileName, sParentEntityIDString, sParentEntityNameString, cNewSubEntityItem)
            End If

            ' ShowPopupForm False skips the form entirely and returns the pending item for the
            ' caller's own form to edit or save.
            If ShowPopupForm = True Then
                Dim SubEntityItemEditControl As frmSubEntityItemEditGallanex = Nothing
                ' A form passed in is reused and is not disposed here. Only a form built in this
                ' call is disposed after a modal edit.
                If SubEntityItemEditGallanex Is Nothing Then
                    SubEntityItemEditControl = New frmSubEntityItemEditGallanex(HostFramework, EntityViewMode, EntityTabMode, entitymanager, entitybindingsource, cNewSubEntityItem, parententitymanager, parententityitem, cGridex, prefsEntityView, prefsNetwork, CurrentLayoutFileName)
                Else
                    SubEntityItemEditControl = SubEntityItemEditGallanex
                End If
                If Not SubEntityItemEditGallanex Is Nothing Then SubEntityItemEditGallanex.FormBorderStyle = FormBorderStyle.Sizable
                If Not SubEntityItemEditControl Is Nothing Then SubEntityItemEditControl.FormBorderStyle = FormBorderStyle.Sizable
                ' "MultipleEditFormsSwitch" set to "TRUE" switches to a modeless form. Any other
                ' value, or no preferences object, keeps the modal dialog.
                Dim ShowPopupSwitch As Boolean = False
                If Not prefsNetwork Is Nothing Then
                    If prefsNetwork.GetValue("MultipleEditFormsSwitch") = "TRUE" Then
                        ShowPopupSwitch = True
                    End If
                End If

                ' The modeless form is shown and the method returns at once with the item unsaved;
                ' what happens after editing depends on that form.
                If ShowPopupSwitch Then
                    SubEntityItemEditControl.ShowInTaskbar = True
                    SubEntityItemEditControl.Show()
                Else
                    ' In the modal case the item is saved only on OK; any other result returns
                    ' Nothing and cancels the item unless it was saved. A form made here is
                    ' disposed once closed.
                    Dim EditResult As DialogResult = SubEntityItemEditControl.ShowEntityDialog(cNewSubEntityItem, entitybindingsource.DataSource)
                    If SubEntityItemEditGallanex Is Nothing Then SubEntityItemEditControl.Dispose()
                    If EditResult = DialogResult.OK Then
                        ' Update runs only after the dialog returns OK, and only then is the item
                        ' returned to the caller.
                        cNewSubEntityItem.Update()
                        Return cNewSubEntityItem
                    Else
                        If cNewSubEntityItem.IsNew Then entitybindingsource.CancelEdit()
                        Return Nothing
                    End If
                End If
            Else
                'don't show dialog - so just return the New item to the binding source and let the user handle on parent form
            End If

            ' Reached by the modeless path and by the path with no form; both return the pending,
            ' unsaved item.
            Return cNewSubEntityItem

        Catch ex As Act.Framework.PermissionDeniedException
            ' A permission error shows a warning and the function ends without a Return, so it
            ' yields Nothing. The pending item is not cancelled on this path.
            MessageBox.Show(ex.Message, "Gallanex.UI.Impact.v4", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Catch ex As Exception
            ' Other errors are logged and not rethrown; the function then returns Nothing and
            ' an unsaved new item is cancelled.
            LogError.Write(ex, "SubEntityItemAddToBindingSource")
            If cNewSubEntityItem IsNot Nothing AndAlso cNewSubEntityItem.IsNew Then entitybindingsource.CancelEdit()
        End Try
    End Function
#End Region

#End Region

#Region " Sub Entoty Item Delete Functionality "
    ''' <summary>
    ''' Returns True when the binding source removed the item. A permission error is shown as a
    ''' warning and gives False; any other error is rethrown.
    ''' </summary>
    Public Shared Function SubEntityItemDelete(ByVal cEntityBindingSource As BindingSource, _
                                               ByVal cSubEntityItem As CustomSubEntityGallanex) As Boolean
        Try
            ' The deletion goes through the binding source's list, so whatever that list does on
            ' Remove decides what happens to the stored item. Permission checks happen there too.
            cEntityBindingSource.Remove(cSubEntityItem)
            Return True
        Catch ex As Act.Framework.PermissionDeniedException
            MessageBox.Show(ex.Message, "Gallanex.UI.Impact.v4", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Catch ex As Exception
            Throw ex
        End Try
        ' Reached only after the permission-denied catch; a successful Remove has already returned
        ' True.
        Return False
    End Function
#End Region

End Class
