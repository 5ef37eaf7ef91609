' Creates new sub-entity items through a WinForms BindingSource, fills their links and default
' values, optionally opens an edit form, and deletes items from the same binding source.
' SubEntityItemAddToBindingSource adds the pending item and, when the entity's preferences ask for
' it, links a contact, company, group or opportunity from a picker or from the host's current
' record. It then calls SubEntityItemAddDefaultValues, which sets the links, writes parent ID and
' name fields, and resolves placeholder defaults from the first linked record. That method then
' raises the shared AddNewEvent. Links must be set before defaults run, because placeholders read
' their values from those links.
Imports System.Windows.Forms
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.UI
Imports Act.Framework
Imports Act.Framework.Contacts
Imports Act.Framework.Companies
Imports Act.Framework.Groups
Imports Act.Framework.Opportunities
Imports Act.Framework.CustomEntities
Imports Act.Framework.MutableEntities
Imports Act.Framework.Core
Imports Act.Framework.Database
Imports Act.Framework.Iterators
Imports Act.Framework.Managers
Imports Act.Data
Imports Act.Shared
Imports Act.Shared.Collections
Imports Act.UI

Partial Public Class CustomSubEntity

#Region " Add New Event "

    ''' <summary>
    ''' Shared, so every subscribed handler receives each item passing through
    ''' SubEntityItemAddDefaultValues, whichever form or grid started the add. Handlers stay
    ''' attached until they are explicitly removed.
    ''' </summary>
    Public Shared Event AddNewEvent As EventHandlerEntity

#End Region


    ''' <summary>
    ''' Prepares a freshly added item: links records, sets parent fields, replaces placeholder
    ''' defaults, then raises AddNewEvent. A PermissionDeniedException is shown to the user and not
    ''' rethrown.
    ''' </summary>
    Public Shared Sub SubEntityItemAddDefaultValues(ByVal HostApplication As Object, _
                                          ByVal HostFramework As ActFramework, _
                                           ByVal EntityViewMode As GallanexEnumorators.EntityViewMode, _
                                          ByVal EntityTabMode As GallanexEnumorators.EntityTabMode, _
                                          ByVal entityname As String, _
                                          ByVal entitymanager As CustomSubEntityManager(Of CustomSubEntityGallanex), _
                                          ByVal entitybindingsource As BindingSource, _
                                          ByVal parententitymanager As CustomSubEntityManager(Of CustomSubEntityGallanex), _
                                         ByVal parententityitem As CustomSubEntityGallanex, _
                                          ByVal cGridex As Janus.Windows.GridEX.GridEX, _
                                          ByVal cContactList As ContactList, _
                                          ByVal cCompanyList As CompanyList, _
                                          ByVal cGroupList As GroupList, _
                                          ByVal cOpportunityList As OpportunityList, _
                                         ByVal prefsEntityView As Preferences_View, _
                                         ByVal prefsNetwork As Preferences_Impact, _
                                         ByVal CurrentLayoutFileName As String, _
                                         ByVal sParentEntityIDString As String, _
                                              ByVal sParentEntityNameString As String, _
                                              ByVal SubEntityItem As CustomSubEntityGallanex)


        ' A list is linked only when it is non-null and non-empty. When the picker branch of
        ' SubEntityItemAddToBindingSource passes Nothing, the links it already set on the item are
        ' kept.
        Try

            'Add defaults
            If Not (cContactList Is Nothing) Then If cContactList.Count <> 0 Then SubEntityItem.SetContacts(cContactList)
            If Not (cCompanyList Is Nothing) Then If cCompanyList.Count <> 0 Then SubEntityItem.SetCompanies(cCompanyList)
            If Not (cGroupList Is Nothing) Then If cGroupList.Count <> 0 Then SubEntityItem.SetGroups(cGroupList)
            If Not (cOpportunityList Is Nothing) Then If cOpportunityList.Count <> 0 Then SubEntityItem.SetOpportunities(cOpportunityList)


            ' Failures while writing parent fields are logged and do not stop the default-value
            ' pass below.
            Try
                If Not (sParentEntityIDString Is Nothing) Then
                    ' The parent field is located by alias in this entity's manager. An entity
                    ' without such a field gets Nothing here and is skipped. An empty, non-Nothing
                    ' string is still written.
                    Dim cfParent As CustomEntityFieldDescriptor = GetFieldDescriptorByAlias("ParentEntityID", entitymanager)
                    If Not cfParent Is Nothing Then
                        cfParent.SetValue(SubEntityItem, sParentEntityIDString)
                    End If

                End If

                If Not (sParentEntityNameString Is Nothing) Then
                    Dim cfParent As CustomEntityFieldDescriptor = GetFieldDescriptorByAlias("ParentEntityName", entitymanager)
                    If Not cfParent Is Nothing Then
                        cfParent.SetValue(SubEntityItem, sParentEntityNameString)
                    End If
                End If
            Catch ex As Exception
                LogError.Write(ex, "SetValue:ParentEntityID")
            End Try

            'Set Default Values if any
            For Each f As CustomEntityFieldDescriptor In entitymanager.GetCustomEntityFieldDescriptors()
                ' Each field is examined on its own. A failure on one field is logged, and the
                ' loop moves on to the next field.
                Try

                    ' The field's current value, which holds its configured default on a new item,
                    ' is read as a string. Fields whose value is Nothing are left alone.
                    Dim str As String = f.GetValue(SubEntityItem)
                    If Not str Is Nothing Then


                        ' A value such as "<TBL_CONTACT.City>" is a placeholder naming a field of
                        ' the linked contact. Stripping the prefix and ">" gives "City", which is
                        ' looked up below.
                        If CStr(str).ToString.StartsWith("<TBL_CONTACT.") Then
                            ' The placeholder text is cleared before the lookup. If the lookup
                            ' fails or finds no value, the field keeps 0 (numeric kinds) or an
                            ' empty value, not the placeholder.
                            Select Case f.ACTFieldType
                                Case FieldDataType.Numeric, FieldDataType.Currency, FieldDataType.Integer
                                    f.SetValue(SubEntityItem, 0)
                                Case Else
                                    Try
                                        f.SetValue(SubEntityItem, String.Empty)
                                    Catch ex As Exception
                                        ' Used only when the field rejects an empty string.
                                        f.SetValue(SubEntityItem, "na")
                                    End Try
                            End Select

                            Dim f2 As ContactFieldDescriptor = Nothing
                            ' Replace removes every ">" in the text, not just the closing one.
                            f2 = Contacts.GetContactFieldDescriptorByANY(CStr(str).Replace("<TBL_CONTACT.", "").Replace(">", ""), HostFramework)
                            If Not f2 Is Nothing Then
                                ' Only the first linked contact, at index 0, supplies the value.
                                ' Any exception here is caught by the per-field handler, leaving
                                ' the cleared value.
                                If Not SubEntityItem.GetContacts(Nothing) Is Nothing Then
                                    If Not f2.GetValue(SubEntityItem.GetContacts(Nothing)(0)) Is Nothing Then
                                        ' The source value is stored through ToString, so numbers
                                        ' and dates arrive as their text form.
                                        f.SetValue(SubEntityItem, f2.GetValue(SubEntityItem.GetContacts(Nothing)(0)).ToString)
                                    End If
                                End If

                            End If
                        End If

                        ' Same placeholder handling as the contact case, resolved against the
                        ' first linked company.
                        If CStr(str).ToString.StartsWith("<TBL_COMPANY.") Then
                            Select Case f.ACTFieldType
                                Case FieldDataType.Numeric, FieldDataType.Currency, FieldDataType.Integer
                                    f.SetValue(SubEntityItem, 0)
                                Case Else
                                    Try
                                        f.SetValue(SubEntityItem, String.Empty)
                                    Catch ex As Exception
                                        f.SetValue(SubEntityItem, "na")
                                    End Try
                            End Select

                            Dim f2 As CompanyFieldDescriptor = Nothing
                            f2 = Companies.GetCompanyFieldDescriptorByANY(CStr(str).Replace("<TBL_COMPANY.", "").Replace(">", ""), HostFramework)
                            If Not f2 Is Nothing Then
                                If Not SubEntityItem.GetCompanies(Nothing) Is Nothing Then
                                    If Not f2.GetValue(SubEntityItem.GetCompanies(Nothing)(0)) Is Nothing Then
                                        f.SetValue(SubEntityItem, f2.GetValue(SubEntityItem.GetCompanies(Nothing)(0)).ToString)
                                    End If
                                End If

                            End If
                        End If


                        ' Same placeholder handling, resolved against the first linked group.
                        If CStr(str).ToString.StartsWith("<TBL_GROUP.") Then
                            Select Case f.ACTFieldType
                                Case FieldDataType.Numeric, FieldDataType.Currency, FieldDataType.Integer
                                    f.SetValue(SubEntityItem, 0)
                                Case Else
                                    Try
                                        f.SetValue(SubEntityItem, String.Empty)
                                    Catch ex As Exception
                                        f.SetValue(SubEntityItem, "na")
                                    End Try
                            End Select

                            Dim f2 As GroupFieldDescriptor = Nothing
                            f2 = Groups.GetGroupFieldDescriptorByANY(CStr(str).Replace("<TBL_GROUP.", "").Replace(">", ""), HostFramework)
                            If Not f2 Is Nothing Then
                                If Not SubEntityItem.GetGroups(Nothing) Is Nothing Then
                                    If Not f2.GetValue(SubEntityItem.GetGroups(Nothing)(0)) Is Nothing Then
                                        f.SetValue(SubEntityItem, f2.GetValue(SubEntityItem.GetGroups(Nothing)(0)).ToString)
                                    End If
                                End If

                            End If
                        End If

                        ' Same placeholder handling, resolved against the first linked
                        ' opportunity.
                        If CStr(str).ToString.StartsWith("<TBL_OPPORTUNITY.") Then
                            Select Case f.ACTFieldType
                                Case FieldDataType.Numeric, FieldDataType.Currency, FieldDataType.Integer
                                    f.SetValue(SubEntityItem, 0)
                                Case Else
                                    Try
                                        f.SetValue(SubEntityItem, String.Empty)
                                    Catch ex As Exception
                                        f.SetValue(SubEntityItem, "na")
                                    End Try
                            End Select

                            Dim f2 As MutableEntityFieldDescriptor = Nothing
                            ' This lookup takes the framework first and the field name second, the
                            ' reverse of the other three lookups. It returns a mutable-entity
                            ' descriptor.
                            f2 = Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, CStr(str).Replace("<TBL_OPPORTUNITY.", "").Replace(">", ""))
                            If Not f2 Is Nothing Then
                                If Not SubEntityItem.GetOpportunities(Nothing) Is Nothing Then
                                    If Not f2.GetValue(SubEntityItem.GetOpportunities(Nothing)(0)) Is Nothing Then
                                        f.SetValue(SubEntityItem, f2.GetValue(SubEntityItem.GetOpportunities(Nothing)(0)).ToString)
                                    End If
                                End If

                            End If
                        End If

                    End If
                Catch ex As Exception
                    ' The log label names the calling method, so entries from this loop show up
                    ' under the add operation.
                    LogError.Write(ex, "SubEntityItemAddToBindingSource:default values")
                End Try
            Next


            ' The event args carry the item, its parent, the manager, the binding source, the grid
            ' and the view preferences, so handlers can act on the grid as well as the item.
            Dim eP As New CustomEntityItemEventArgs(SubEntityItem, parententityitem, entityname, entitymanager, entitybindingsource, cGridex, prefsEntityView)
            ' Raised after all defaults are applied, including when some fields failed and were
            ' logged, so handlers see the final initial values.
            RaiseEvent AddNewEvent(SubEntityItem, eP)


        Catch ex As PermissionDeniedException
            ' The denial is reported and swallowed, so the caller continues as if the call had
            ' completed.
            MessageBox.Show(ex.Message, "Gallanex.UI.Impact.v11", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Catch ex As Exception
            ' Other errors reach the caller. SubEntityItemAddToBindingSource logs them and cancels
            ' the item if it is still new.
            Throw ex

        End Try

    End Sub



    ''' <summary>
    ''' Returns the new item, or Nothing. Nothing comes back when a picker is cancelled, the form
    ''' opens non-modally, the dialog is not OK, or an error occurs. Without a popup form the item
    ''' is returned still pending in the binding source. The form argument is ByRef: a form created
    ''' here is handed back, and a form passed in is reused.
    ''' </summary>
    Public Shared Function SubEntityItemAddToBindingSource(ByVal HostApplication As Object, _
                                                ByVal HostFramework As ActFramework, _
                                                 ByVal EntityViewMode As GallanexEnumorators.EntityViewMode, _
                                                ByVal EntityTabMode As GallanexEnumorators.EntityTabMode, _
                                                ByVal entityname As String, _
                                                ByVal entitymanager As CustomSubEntityManager(Of CustomSubEntityGallanex), _
                                                ByVal entitybindingsource As BindingSource, _
                                                ByVal parententitymanager As CustomSubEntityManager(Of CustomSubEntityGallanex), _
                                               ByVal parententityitem As CustomSubEntityGallanex, _
                                                ByVal cGridex As Janus.Windows.GridEX.GridEX, _
                                                ByVal cContactList As ContactList, _
                                                ByVal cCompanyList As CompanyList, _
                                                ByVal cGroupList As GroupList, _
                                                ByVal cOpportunityList As OpportunityList, _
                                               ByVal prefsEntityView As Preferences_View, _
                                               ByVal prefsNetwork As Preferences_Impact, _
                                                 ByVal CurrentLayoutFileName As String, _
                                                ByVal sParentEntityIDString As String, _
                                                ByVal sParentEntityNameString As String, _
                                                ByRef frmSubEntityItemEditGallanex As frmSubEntityItemEditGallanex, _
                                                ByVal ShowPopupForm As Boolean) As CustomSubEntityGallanex


        ' Declared outside the Try so the error handler can cancel the pending item.
        Dim SubEntityItem As CustomSubEntityGallanex = Nothing
        Try

            ' The item is created through the binding source before any picker is shown. A
            ' cancelled picker, a cancelled dialog or an error cancels it while it is unsaved.
            SubEntityItem = CType(entitybindingsource.AddNew, CustomSubEntityGallanex)


            ' Preference keys are built from the entity name. For an entity "Invoice" they are
            ' "Invoice.needtoAsk", "Invoice.needtoAsk:type" and "Invoice.needtoAsk:current". Each
            ' must match the exact uppercase text compared here. The type chooses which kind of
            ' record to link.
            If prefsNetwork.GetValue(entityname & ".needtoAsk") = "TRUE" Then
                ' For contacts, ":current" = "TRUE" opens the picker. Any other value links the
                ' host's current contact directly.
                If prefsNetwork.GetValue(entityname & ".needtoAsk:type") = "CONTACT" Then
                    If prefsNetwork.GetValue(entityname & ".needtoAsk:current") = "TRUE" Then
                        ' The extended picker variant is chosen by the "ExtendedPickerForm"
                        ' preference. A Nothing result means the user cancelled.
                        cContactList = GetContactsfromPicker(HostApplication, HostFramework, SubEntityItem, prefsNetwork.GetValue("ACT.Entity.Contact.Text"), IIf(prefsNetwork.GetValue("ExtendedPickerForm") = "TRUE", True, False), False, False)
                        If Not cContactList Is Nothing Then
                            SubEntityItem.SetContacts(cContactList)
                        Else
                            ' CancelEdit discards the pending new item, so a cancelled picker
                            ' leaves no row behind.
                            entitybindingsource.CancelEdit()
                            Return Nothing
                        End If
                    Else
                        ' HostApplication is typed Object, so ApplicationState and CurrentContact
                        ' are resolved late-bound at run time.
                        SubEntityItem.SetContacts(HostFramework.Contacts.GetContactAsContactList(HostApplication.ApplicationState.CurrentContact))
                    End If

                ElseIf prefsNetwork.GetValue(entityname & ".needtoAsk:type") = "COMPANY" Then
                    If prefsNetwork.GetValue(entityname & ".needtoAsk:current") = "TRUE" Then
                        cCompanyList = GetCompaniesFromPicker(HostFramework, SubEntityItem, prefsNetwork.GetValue("ACT.Entity.Company.Text"))
                        If Not cCompanyList Is Nothing Then
                            SubEntityItem.SetCompanies(cCompanyList)
                        Else
                            entitybindingsource.CancelEdit()
                            Return Nothing
                        End If
                    Else
                        ' Unlike the contact case, a missing current company falls back to the
                        ' picker. Cancelling that picker also discards the item.
                        If Not HostApplication.ApplicationState.CurrentCompany Is Nothing Then
                            SubEntityItem.SetCompanies(HostFramework.Companies.GetCompanyAsCompanyList(HostApplication.ApplicationState.CurrentCompany))
                        Else
                            cCompanyList = GetCompaniesFromPicker(HostFramework, SubEntityItem, prefsNetwork.GetValue("ACT.Entity.Company.Text"))
                            If Not cCompanyList Is Nothing Then
                                SubEntityItem.SetCompanies(cCompanyList)
                            Else
                                entitybindingsource.CancelEdit()
                                Return Nothing
                            End If
                        End If
                    End If

                ElseIf prefsNetwork.GetValue(entityname & ".needtoAsk:type") = "GROUP" Then
                    ' Groups follow the company pattern: picker when ":current" is "TRUE",
                    ' otherwise the current group, otherwise the picker.
                    If prefsNetwork.GetValue(entityname & ".needtoAsk:current") = "TRUE" Then
                        cGroupList = GetGroupsFromPicker(HostFramework, SubEntityItem, prefsNetwork.GetValue("ACT.Entity.Group.Text"))
                        If Not cGroupList Is Nothing Then
                            SubEntityItem.SetGroups(cGroupList)
                        Else
                            entitybindingsource.CancelEdit()
                            Return Nothing
                        End If
                    Else
                        If Not HostApplication.ApplicationState.CurrentGroup Is Nothing Then
                            SubEntityItem.SetGroups(HostFramework.Groups.GetGroupAsGroupList(HostApplication.ApplicationState.CurrentGroup))
                        Else
                            cGroupList = GetGroupsFromPicker(HostFramework, SubEntityItem, prefsNetwork.GetValue("ACT.Entity.Group.Text"))
                            If Not cGroupList Is Nothing Then
                                SubEntityItem.SetGroups(cGroupList)
                            Else
                                entitybindingsource.CancelEdit()
                                Return Nothing
                            End If
                        End If
                    End If

                ElseIf prefsNetwork.GetValue(entityname & ".needtoAsk:type") = "OPPORTUNITY" Then
                    ' Opportunities follow the same pattern as companies and groups.
                    If prefsNetwork.GetValue(entityname & ".needtoAsk:current") = "TRUE" Then
                        cOpportunityList = GetOpportunitiesFromPicker(HostFramework, SubEntityItem, prefsNetwork.GetValue("ACT.Entity.Opportunity.Text"))
                        If Not cOpportunityList Is Nothing Then
                            SubEntityItem.SetOpportunities(cOpportunityList)
                        Else
                            entitybindingsource.CancelEdit()
                            Return Nothing
                        End If
                    Else
                        If Not HostApplication.ApplicationState.CurrentOpportunity Is Nothing Then
                            SubEntityItem.SetOpportunities(HostFramework.Opportunities.GetOpportunityAsOpportunityList(HostApplication.ApplicationState.CurrentOpportunity))
                        Else
                            cOpportunityList = GetOpportunitiesFromPicker(HostFramework, SubEntityItem, prefsNetwork.GetValue("ACT.Entity.Opportunity.Text"))
                            If Not cOpportunityList Is Nothing Then
                                SubEntityItem.SetOpportunities(cOpportunityList)
                            Else
                                entitybindingsource.CancelEdit()
                                Return Nothing
                            End If
                        End If
                    End If
                End If

                ' All four lists are passed as Nothing, so only the link just set from the picker
                ' or current record remains. Lists supplied by the caller are ignored in this
                ' mode.
                SubEntityItemAddDefaultValues(HostApplication, HostFramework, EntityViewMode, EntityTabMode, entityname, entitymanager, entitybindingsource, parententitymanager, parententityitem, cGridex, Nothing, Nothing, Nothing, Nothing, prefsEntityView, prefsNetwork, CurrentLayoutFileName, sParentEntityIDString, sParentEntityNameString, SubEntityItem)

            Else

                ' Without the ask preference, the caller's lists are linked, each only if
                ' non-empty.
                SubEntityItemAddDefaultValues(HostApplication, HostFramework, EntityViewMode, EntityTabMode, entityname, entitymanager, entitybindingsource, parententitymanager, parententityitem, cGridex, cContactList, cCompanyList, cGroupList, cOpportunityList, prefsEntityView, prefsNetwork, CurrentLayoutFileName, sParentEntityIDString, sParentEntityNameString, SubEntityItem)

            End If

            ' With no popup, the item is returned still pending. The caller decides whether to
            ' save it or cancel it.
            If ShowPopupForm Then
                If frmSubEntityItemEditGallanex Is Nothing Then
                    ' A form is built only when the caller has none. An existing form is reused,
                    ' and this item reaches it through ShowEntity or ShowEntityDialog.
                    frmSubEntityItemEditGallanex = New frmSubEntityItemEditGallanex(HostApplication, HostFramework, ACTData.ACTTableName.TBL_CUSTOM, EntityViewMode, EntityTabMode, entitymanager, entitybindingsource, SubEntityItem, parententitymanager, parententityitem, cGridex, prefsEntityView, prefsNetwork, CurrentLayoutFileName)
                End If


                ' Makes the form resizable and scrollable, with a control box, whether it is new
                ' or reused.
                If Not frmSubEntityItemEditGallanex Is Nothing Then
                    frmSubEntityItemEditGallanex.FormBorderStyle = FormBorderStyle.Sizable
                    frmSubEntityItemEditGallanex.AutoScroll = True
                    frmSubEntityItemEditGallanex.ControlBox = True
                End If

                If Not frmSubEntityItemEditGallanex Is Nothing Then
                    frmSubEntityItemEditGallanex.FormBorderStyle = FormBorderStyle.Sizable
                    frmSubEntityItemEditGallanex.AutoScroll = True
                    frmSubEntityItemEditGallanex.ControlBox = True
                End If

                Dim CanEdit As Boolean = True
                ' "MULTIPLE" edit mode opens the form non-modally. Any other value uses the modal
                ' dialog.
                If prefsNetwork.GetValue("SubEntity.DetailsView.EditMode") = "MULTIPLE" Then
                    CanEdit = False
                End If

                If CanEdit = False Then
                    ' The non-modal form can be minimized and shows in the taskbar. The method
                    ' returns at once without the item, which the form then handles.
                    frmSubEntityItemEditGallanex.MinimizeBox = True
                    frmSubEntityItemEditGallanex.ShowInTaskbar = True
                    frmSubEntityItemEditGallanex.ShowEntity(SubEntityItem, entitybindingsource.DataSource)
                    Return Nothing 'cannot add mass 

                Else

                    ' This cast requires the binding source's DataSource to be a
                    ' CustomEntityList(Of CustomSubEntityGallanex). Any other type throws, is
                    ' logged below, and the method returns Nothing. The non-modal path above
                    ' passes DataSource uncast.
                    Select Case frmSubEntityItemEditGallanex.ShowEntityDialog(SubEntityItem, DirectCast(entitybindingsource.DataSource, CustomEntityList(Of CustomSubEntityGallanex)))
                        Case DialogResult.OK
                            ' The item is saved only when the dialog returns OK. A cancelled
                            ' dialog returns Nothing and cancels the item unless it was saved.
                            SubEntityItem.Update()
                            Return SubEntityItem
                        Case Else
                            ' The IsNew check keeps an item that was already saved from being
                            ' cancelled.
                            If SubEntityItem.IsNew Then entitybindingsource.CancelEdit()
                            Return Nothing
                    End Select

                End If

            Else
                Return SubEntityItem
            End If


        Catch ex As PermissionDeniedException
            ' The denial is shown to the user, and execution falls through to return Nothing.
            MessageBox.Show(ex.Message, "Gallanex.UI.Impact.v11", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Catch ex As Exception
            LogError.Write(ex, "SubEntityItemAddToBindingSource")
            ' Only a still-unsaved item is cancelled, so an item already saved stays in place.
            If SubEntityItem IsNot Nothing AndAlso SubEntityItem.IsNew Then entitybindingsource.CancelEdit()
        End Try

        ' Reached only after an exception was handled above.
        Return Nothing

    End Function


    ''' <summary>
    ''' Deleted the selected item in the gridex binded to the supplied bindingsource
    ''' </summary>
    ''' <param name="cEntityBindingSource"></param>
    ''' <param name="cSubEntityItem"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function SubEntityItemDelete(ByVal cEntityBindingSource As BindingSource, ByVal cSubEntityItem As CustomSubEntityGallanex) As Boolean


        ' Removal goes through the binding source, so a bound grid drops the row. Returns True on
        ' success and False after a permission message; other errors propagate.
        Try

            cEntityBindingSource.Remove(cSubEntityItem)
            Return True

        Catch ex As PermissionDeniedException
            MessageBox.Show(ex.Message, "Gallanex.UI.Impact.v11", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        Catch ex As Exception
            Throw ex
        End Try

    End Function



End Class
