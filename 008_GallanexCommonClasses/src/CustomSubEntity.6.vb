' Works with custom sub-entity items in the host framework. It resolves a sub-entity's parent
' entity manager, opens an edit form for one item, creates new items tied to contacts and a
' parent, and fills an item's default values. Each SubEntityItemEdit overload supplies whatever
' its caller left out, such as preferences objects, a binding source, a grid or a layout path, and
' all of them end in the sixteen-argument overload that builds or reuses the form. The fields
' found by the aliases ParentEntityID and ParentEntityName are written by the two add methods and
' read back by GetParentEntityManager, so those aliases link a child to its parent.
' SubEntityItemAddDefaultValues links contacts, companies, groups and opportunities before it
' resolves "<TBL_...>" placeholder values, because each placeholder is read from the first linked
' record of its kind.
Imports System.IO
Imports System.Windows.Forms
Imports Act.Framework
Imports Act.Framework.Contacts
Imports Act.Framework.Opportunities
Imports Act.Framework.Companies
Imports Act.Framework.Groups
Imports Act.Framework.Transactions
Imports Act.Framework.CustomEntities
Imports Act.Framework.Relationships
Imports Janus.Windows.GridEX
Imports Gallanex
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Data
Imports DevExpress.Partner.WordsAPI.Native
Imports Gallanex.UI.Impact
Imports Act.Shared.Collections
Imports Act.Framework.MutableEntities
Imports Act.Framework.Payments
Imports Act.Framework.Documents
Partial Public Class CustomSubEntity



    ''' <summary>
    ''' Reads the parent's entity name through the ParentEntityName alias and, when that name is not
    ''' empty, looks up the entity's manager by name with GetEntityManager. In Visual Basic a
    ''' Nothing field value compares equal to String.Empty, so an item with no parent name yields
    ''' Nothing. The ParentEntityID value is parsed as a Guid along the way. A stored ID that is not
    ''' a valid Guid string throws, and so does a missing alias descriptor; either exception is
    ''' logged and the function returns Nothing instead of propagating it.
    ''' </summary>
    Public Shared Function GetParentEntityManager(ByVal HostFramework As ActFramework, ByVal SubEntityItem As CustomSubEntityGallanex, ByVal EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)) As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
        Try

            Dim sEntityName As String = String.Empty
            Dim sEntityID As Guid = Nothing
            Dim objParentEntityMgr As CustomSubEntityManager(Of CustomSubEntityGallanex) = Nothing
            Dim fieldDescriptor As CustomEntityFieldDescriptor = GetFieldDescriptorByAlias("ParentEntityName", EntityManager)

            sEntityName = fieldDescriptor.GetValue(SubEntityItem)
            If (sEntityName <> String.Empty) Then
                Dim fieldDescriptor2 As CustomEntityFieldDescriptor = GetFieldDescriptorByAlias("ParentEntityID", EntityManager)
                sEntityID = New Guid(fieldDescriptor2.GetValue(SubEntityItem).ToString)
                objParentEntityMgr = Gallanex.Common.Classes.CustomSubEntity.GetEntityManager(HostFramework, sEntityName)
            End If
            Return objParentEntityMgr
        Catch ex As Exception
            LogError.Write(ex, "GetParentEntityManager")
        End Try
        Return Nothing
    End Function
    ''' <summary>
    ''' Displays the entity form in edit mode and relative to a selected row from a grid.
    ''' </summary>
    Public Shared Function SubEntityItemEdit(ByVal HostApplication As Object, ByVal HostFramework As ActFramework, ByVal subentityitem As CustomSubEntityGallanex, ByVal entitymanager As CustomSubEntityManager(Of CustomSubEntityGallanex), ByVal entitybindingsource As BindingSource, ByVal ShowDialog As Boolean) As DialogResult

        ' Builds the preferences and the grid that the full overload needs when a caller has only
        ' an item, its manager and a binding source. It always opens in form view on the edit tab,
        ' with no parent.
        Dim newGridEX As GridEX
        Dim prefsEntityView As Preferences_View
        Dim prefsToolkit As Preferences_Impact = Nothing
        ' Both preference objects are rooted in the user's Documents folder plus the toolkit
        ' subfolder, together with the workgroup's supplemental file path and the current
        ' database.
        Dim preferencesPathShared As String = String.Concat(System.Environment.GetFolderPath(System.Environment.SpecialFolder.MyDocuments), "\\Gallanex Impact V5\Gallanex.UI.Toolkit\")
        Dim workgroupPath As String = HostFramework.SupplementalFileManager.Workgroup.Path.ToString
        prefsToolkit = New Preferences_Impact(preferencesPathShared, workgroupPath, HostFramework.CurrentDatabase)
        'this has to get the shared perferences obejct and set the the pathnaeme
        prefsEntityView = New Preferences_View(preferencesPathShared, workgroupPath, HostFramework.CurrentDatabase, entitymanager.ManagedEntity.Name, IIf(prefsToolkit.SharedPreferences = "TRUE", True, False), String.Empty)
        ' There is no caller grid here, so a new, empty GridEX is handed on.
        newGridEX = New GridEX
        ' Passing Nothing for the form reference makes the full overload create a new form. Here
        ' the layout path is the shared preference folder joined directly to the details layout
        ' file name for index 0, with no entity-name subfolder between them.
        Return SubEntityItemEdit(HostApplication, HostFramework, GallanexEnumorators.EntityViewMode.Form, GallanexEnumorators.EntityTabMode.Edit, subentityitem, Nothing, Nothing, entitymanager.ManagedEntity.Name, entitymanager, entitybindingsource, newGridEX, prefsEntityView, prefsToolkit, ShowDialog, String.Concat(prefsToolkit.PreferenceFolderShared, prefsToolkit.CurrentDetailsLayoutFileName(entitymanager.ManagedEntity.Name, 0)), Nothing)
    End Function
    ''' <summary>
    ''' Displays the entity form in edit mode and relative to a selected row from a grid.
    ''' </summary>
    Public Shared Function SubEntityItemEdit(ByVal HostApplication As Object, ByVal HostFramework As ActFramework, ByVal EntityViewMode As GallanexEnumorators.EntityViewMode, ByVal EntityTabMode As GallanexEnumorators.EntityTabMode, ByVal subentityitem As CustomSubEntityGallanex, ByVal parententityitem As CustomSubEntityGallanex, ByVal entitymanager As CustomSubEntityManager(Of CustomSubEntityGallanex), ByVal ShowDialog As Boolean) As DialogResult
        ' An empty layout name sends this call to the ten-argument overload, where File.Exists is
        ' false for it and the default layout path is built.
        Return SubEntityItemEdit(HostApplication, HostFramework, EntityViewMode, EntityTabMode, subentityitem, Nothing, parententityitem, entitymanager, String.Empty, ShowDialog)
    End Function

    Public Shared Function SubEntityItemEdit(ByVal HostApplication As Object, ByVal HostFramework As ActFramework, ByVal EntityViewMode As GallanexEnumorators.EntityViewMode, ByVal EntityTabMode As GallanexEnumorators.EntityTabMode, ByVal subentityitem As CustomSubEntityGallanex, ByVal parententityitem As CustomSubEntityGallanex, ByVal entitymanager As CustomSubEntityManager(Of CustomSubEntityGallanex), ByVal LayoutFileName As String) As DialogResult
        ' Always opens modally; the supplied layout file is used only if it exists.
        Return SubEntityItemEdit(HostApplication, HostFramework, EntityViewMode, EntityTabMode, subentityitem, Nothing, parententityitem, entitymanager, LayoutFileName, True)
    End Function

    Public Shared Function SubEntityItemEdit(ByVal HostApplication As Object, ByVal HostFramework As ActFramework, ByVal EntityViewMode As GallanexEnumorators.EntityViewMode, ByVal EntityTabMode As GallanexEnumorators.EntityTabMode, ByVal subentityitem As CustomSubEntityGallanex, ByVal parententityitem As CustomSubEntityGallanex, ByVal entitymanager As CustomSubEntityManager(Of CustomSubEntityGallanex)) As DialogResult
        ' Modal, with an empty layout name, so the default layout path is always used.
        Return SubEntityItemEdit(HostApplication, HostFramework, EntityViewMode, EntityTabMode, subentityitem, Nothing, parententityitem, entitymanager, String.Empty, True)
    End Function



    ''' <summary>
    ''' Wraps the single item in a list so the form has a binding source to navigate. It then builds
    ''' toolkit preferences, chooses a layout file, and hands on Nothing for the grid, the view
    ''' preferences and the form.
    ''' </summary>
    Public Shared Function SubEntityItemEdit(ByVal HostApplication As Object, ByVal HostFramework As ActFramework, ByVal EntityViewMode As GallanexEnumorators.EntityViewMode, ByVal EntityTabMode As GallanexEnumorators.EntityTabMode, ByVal subentityitem As CustomSubEntityGallanex, ByVal parententitymanager As CustomSubEntityManager(Of CustomSubEntityGallanex), ByVal parententityitem As CustomSubEntityGallanex, ByVal entitymanager As CustomSubEntityManager(Of CustomSubEntityGallanex), ByVal LayoutFileName As String, ByVal ShowDialog As Boolean) As DialogResult
        'Here input is a subentity item
        'Need to  convert it to a custom entity item
        Dim customentitylist As CustomEntityList(Of CustomSubEntityGallanex) = Nothing
        customentitylist = GetCustomSubEntityAsCustomEntityList(subentityitem, entitymanager)

        Dim entitybindingsource = New BindingSource()
        entitybindingsource.DataSource = customentitylist
        Dim prefsToolkit As Preferences_Impact = New Preferences_Impact(String.Concat(System.Environment.GetFolderPath(System.Environment.SpecialFolder.MyDocuments), "\\Gallanex Impact V5\Gallanex.UI.Toolkit\"), HostFramework.SupplementalFileManager.Workgroup.Path.ToString, HostFramework.CurrentDatabase)

        If File.Exists(LayoutFileName) = False Then
            ' For an entity named Projects this gives the shared preference folder, then
            ' "Projects\", then the current details layout file name for index 0. An empty path
            ' and a path naming no existing file both take this branch.
            LayoutFileName = String.Concat(prefsToolkit.PreferenceFolderShared, entitymanager.ManagedEntity.Name, "\", prefsToolkit.CurrentDetailsLayoutFileName(entitymanager.ManagedEntity.Name, 0))
        End If

        Return SubEntityItemEdit(HostApplication, HostFramework, EntityViewMode, EntityTabMode, subentityitem, parententitymanager, parententityitem, entitymanager.ManagedEntity.Name, entitymanager, CType(entitybindingsource, BindingSource), Nothing, Nothing, prefsToolkit, ShowDialog, LayoutFileName, Nothing)
    End Function


    Public Shared Function SubEntityItemEdit(ByVal HostApplication As Object, ByVal HostFramework As ActFramework, ByVal EntityViewMode As GallanexEnumorators.EntityViewMode, ByVal EntityTabMode As GallanexEnumorators.EntityTabMode, ByVal subentityitem As CustomSubEntityGallanex, ByVal parententityitem As CustomSubEntityGallanex, ByVal entityname As String, ByVal entitymanager As CustomSubEntityManager(Of CustomSubEntityGallanex), ByVal entitybindingsource As BindingSource, ByVal gridex As GridEX, ByVal PerferencesEntity As Preferences_View, ByVal PerferencesNetwork As Preferences_Impact) As DialogResult

        ' Modal and without a parent manager; as in the first overload, the layout path is the
        ' shared folder joined directly to the file name.
        Return SubEntityItemEdit(HostApplication, HostFramework, EntityViewMode, EntityTabMode, subentityitem, Nothing, parententityitem, entityname, entitymanager, entitybindingsource, gridex, PerferencesEntity, PerferencesNetwork, True, String.Concat(PerferencesNetwork.PreferenceFolderShared, PerferencesNetwork.CurrentDetailsLayoutFileName(entitymanager.ManagedEntity.Name, 0)), Nothing)


    End Function
    ''' <summary>
    ''' Shows the edit form for one item, modally or not. The form argument is ByRef so the caller
    ''' can keep the instance. A form that is passed in and not disposed is reused as it is.
    ''' Otherwise the binding source is moved to the item's row and a new form is built. Exceptions
    ''' go back to the caller.
    ''' </summary>
    Public Shared Function SubEntityItemEdit(ByVal HostApplication As Object, ByVal HostFramework As ActFramework, ByVal EntityViewMode As GallanexEnumorators.EntityViewMode, ByVal EntityTabMode As GallanexEnumorators.EntityTabMode, ByVal SubEntityItem As CustomSubEntityGallanex, ByVal parententitymanager As CustomSubEntityManager(Of CustomSubEntityGallanex), ByVal parententityitem As CustomSubEntityGallanex, ByVal entityname As String, ByVal entitymanager As CustomSubEntityManager(Of CustomSubEntityGallanex), ByVal entitybindingsource As BindingSource, ByVal gridex As GridEX, ByVal prefsEntityView As Preferences_View, ByVal prefsToolkit As Preferences_Impact, ByVal ShowDialog As Boolean, ByVal CurrentLayoutFileNameandPath As String, ByRef frmSubEntityItemEditGallanex As frmSubEntityItemEditGallanex) As DialogResult
        Try

            'TAB : GENERAL -  EDIT MODE
            'Try to raise the form if it exists without creating a new instance
            'if not raise the current instance!
            Dim isFormDisposed As Boolean = False
            If Not frmSubEntityItemEditGallanex Is Nothing Then
                isFormDisposed = frmSubEntityItemEditGallanex.IsDisposed
            End If
            Dim currentPosition As Integer
            ' Only a new form needs the binding source positioned; a reused form keeps its current
            ' row.
            If (frmSubEntityItemEditGallanex Is Nothing Or isFormDisposed = True) Then
                'find the row based on a guid
                For currentPosition = 0 To entitybindingsource.DataSource.Count - 1
                    Dim key As Guid = SubEntityItem.ID
                    Dim value As Guid = entitybindingsource.DataSource(currentPosition).ID
                    If key = value Then
                        Try
                            entitybindingsource.Position = currentPosition
                        Catch ex As Exception
                            Throw
                        End Try
                        Exit For
                    End If
                Next
                ' The table name passed is always TBL_CUSTOM.
                frmSubEntityItemEditGallanex = New frmSubEntityItemEditGallanex(HostApplication, HostFramework, ACTData.ACTTableName.TBL_CUSTOM, EntityViewMode, EntityTabMode, entitymanager, entitybindingsource, SubEntityItem, parententitymanager, parententityitem, gridex, prefsEntityView, prefsToolkit, CurrentLayoutFileNameandPath)
            Else
                frmSubEntityItemEditGallanex = frmSubEntityItemEditGallanex
            End If

            ' Both display modes get a resizable border, scrolling and a control box before the
            ' form is shown.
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
            ' In non-modal display ShowEntity returns at once and control falls through to the
            ' last line, so the caller gets DialogResult.Abort rather than the user's choice.
            If ShowDialog = False Then
                frmSubEntityItemEditGallanex.MinimizeBox = True
                frmSubEntityItemEditGallanex.ShowInTaskbar = True
                frmSubEntityItemEditGallanex.ShowEntity()
            Else
                frmSubEntityItemEditGallanex.MinimizeBox = False
                frmSubEntityItemEditGallanex.ShowInTaskbar = False
                ' Modal display blocks until the form closes, and it passes the item together with
                ' the whole data source.
                Dim iResult As DialogResult = frmSubEntityItemEditGallanex.ShowEntityDialog(SubEntityItem, entitybindingsource.DataSource)
                ' Only OK or Yes leads to an update, and the item updated is the binding source's
                ' Current item, not the SubEntityItem argument. Any other result is returned
                ' without an update.
                If iResult = DialogResult.OK Or iResult = DialogResult.Yes Then
                    Dim currentItem As CustomSubEntityGallanex = entitybindingsource.Current
                    If Not currentItem Is Nothing Then
                        currentItem.Update()
                        Return iResult
                    Else
                        Return iResult
                    End If
                Else
                    Return iResult
                End If
            End If

        Catch ex As Exception
            ' Errors are not logged here; they reach the caller.
            Throw ex
        End Try
        Return DialogResult.Abort
    End Function



    ''' <summary>
    ''' Creates a new item in the named sub-entity and links it to the given contacts. It stores the
    ''' parent's ID as a Guid string and the parent name in the alias fields that
    ''' GetParentEntityManager reads. This method calls no Update on the new item. A Nothing contact
    ''' list returns Nothing at once.
    ''' </summary>
    Public Shared Function SubEntityItemAdd(ByVal HostFramework As ActFramework, ByVal EntityName As String, ByVal cContactList As Act.Framework.Contacts.ContactList, ByVal EntityItemParent As CustomSubEntityGallanex, ByVal sParentEntityNameString As String) As CustomSubEntityGallanex

        Try
            Dim newEntityItem As CustomSubEntityGallanex
            If cContactList Is Nothing Then Return Nothing
            If Not cContactList Is Nothing Then
                Dim entitymanager As CustomSubEntityManager(Of CustomSubEntityGallanex) = GetEntityManager(HostFramework, EntityName)
                If entitymanager Is Nothing Then
                    ' The general handler below catches this exception, so an unknown entity name
                    ' is logged and the function returns Nothing.
                    Throw New ExceptionCustom.ACTEntityManagerIsNull("Entity manager was not found:" + EntityName)
                End If

                newEntityItem = entitymanager.CreateEntity()
                ' The contact list is passed on even when it is empty, unlike in
                ' SubEntityItemAddDefaultValues, which skips empty lists.
                newEntityItem.SetContacts(cContactList)

                'set the value for the parent entityID
                Try
                    If Not EntityItemParent Is Nothing Then
                        Dim fieldDescriptorParentEntityID As CustomEntityFieldDescriptor = GetFieldDescriptorByAlias("ParentEntityID", entitymanager)
                        If Not fieldDescriptorParentEntityID Is Nothing Then
                            fieldDescriptorParentEntityID.SetValue(newEntityItem, EntityItemParent.ID.ToString)
                        Else
                        End If
                    End If

                    ' Only Nothing skips this step; an empty string is written as the parent name.
                    If Not sParentEntityNameString Is Nothing Then
                        Dim fieldDescriptorParentEntityName As CustomEntityFieldDescriptor = GetFieldDescriptorByAlias("ParentEntityName", entitymanager)
                        If Not fieldDescriptorParentEntityName Is Nothing Then
                            fieldDescriptorParentEntityName.SetValue(newEntityItem, sParentEntityNameString)
                        Else
                        End If
                    End If
                Catch ex As Exception
                    LogError.Write(ex, "SetValue:ParentEntityID")
                End Try

                Return newEntityItem

            End If

        Catch ex As PermissionDeniedException
            MessageBox.Show(ex.Message, "Gallanex.UI.Impact.v5", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Catch ex As Exception
            LogError.Write(ex, "Custom:NewSubEntityItem:Contact")
        End Try
        Return Nothing
    End Function



    ''' <summary>
    ''' Fills an item with default values. It links whichever related lists are non-null and
    ''' non-empty, and sets the parent ID and name strings when they are given. It then replaces
    ''' placeholder values in the custom fields with data from the first linked record and finally
    ''' raises EventAddNew, so listeners see the filled item.
    ''' </summary>
    Public Shared Sub SubEntityItemAddDefaultValues(ByVal HostApplication As Object, ByVal HostFramework As ActFramework,
                                                  ByVal EntityViewMode As GallanexEnumorators.EntityViewMode, ByVal EntityTabMode As GallanexEnumorators.EntityTabMode, ByVal entityname As String, ByVal entitymanager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex), ByVal entitybindingsource As BindingSource,
                                                  ByVal parententitymanager As CustomSubEntityManager(Of CustomSubEntityGallanex), ByVal parententityitem As CustomSubEntityGallanex,
                                                  ByVal cGridex As GridEX, ByVal cContactList As Act.Framework.Contacts.ContactList, ByVal cCompanyList As Act.Framework.Companies.CompanyList, ByVal cGroupList As Act.Framework.Groups.GroupList, ByVal cOpportunityList As Act.Framework.Opportunities.OpportunityList, ByVal prefsEntityView As Preferences_View, ByVal prefsNetwork As Preferences_Impact, ByVal CurrentLayoutFileName As String, ByVal sParentEntityIDString As String, ByVal sParentEntityNameString As String, ByVal SubEntityItem As CustomSubEntityGallanex)
        Try

            ' A list that is Nothing or empty is skipped, and this method leaves the item's links
            ' of that kind untouched.
            If Not cContactList Is Nothing Then
                If cContactList.Count <> 0 Then
                    SubEntityItem.SetContacts(cContactList)
                End If
            End If
            If Not cCompanyList Is Nothing Then
                If cCompanyList.Count <> 0 Then
                    SubEntityItem.SetCompanies(cCompanyList)
                End If
            End If
            If Not cGroupList Is Nothing Then
                If cGroupList.Count <> 0 Then
                    SubEntityItem.SetGroups(cGroupList)
                End If
            End If

            If Not cOpportunityList Is Nothing Then
                If cOpportunityList.Count <> 0 Then
                    SubEntityItem.SetOpportunities(cOpportunityList)
                End If
            End If

            'set the value for the parent entityID
            Try
                ' Unlike in SubEntityItemAdd, the parent ID arrives as a ready string and is
                ' written without conversion; an empty string passes the Nothing check and is
                ' written too.
                If Not sParentEntityIDString Is Nothing Then
                    Dim fieldDescriptorParentEntityID As CustomEntityFieldDescriptor = GetFieldDescriptorByAlias("ParentEntityID", entitymanager)
                    If Not fieldDescriptorParentEntityID Is Nothing Then
                        fieldDescriptorParentEntityID.SetValue(SubEntityItem, sParentEntityIDString)
                    Else
                    End If
                End If

                If Not sParentEntityNameString Is Nothing Then
                    Dim fieldDescriptorParentEntityName As CustomEntityFieldDescriptor = GetFieldDescriptorByAlias("ParentEntityName", entitymanager)
                    If Not fieldDescriptorParentEntityName Is Nothing Then
                        fieldDescriptorParentEntityName.SetValue(SubEntityItem, sParentEntityNameString)
                    Else
                    End If
                End If
            Catch ex As Exception
                LogError.Write(ex, "SetValue:ParentEntityID")
            End Try

            'Populates the contact level fields for a Custom entity
            Dim fieldDesc As CustomEntityFieldDescriptor
            ' Each custom field's current value is checked for a placeholder such as
            ' "<TBL_CONTACT.City>". Removing the prefix and every ">" leaves "City", which is
            ' looked up as a contact field. That field's value on the first linked contact
            ' replaces the placeholder, or an empty string does when the value is Nothing.
            For Each fieldDesc In entitymanager.GetCustomEntityFieldDescriptors
                ' Any failure for one field is logged, including an empty link list where
                ' the (0) index throws. A placeholder left in that field is cleared and the
                ' loop moves on to the next field.
                Try
                    Dim DEFAULTSETTING As String = fieldDesc.GetValue(SubEntityItem)
                    If Not DEFAULTSETTING Is Nothing Then
                        If DEFAULTSETTING.ToString.StartsWith("<TBL_CONTACT.") Then
                            Dim ContactFieldDesc As ContactFieldDescriptor = Nothing
                            ' When no contact field matches the name, the placeholder text stays
                            ' in the field, because only an exception starts the cleanup below.
                            ContactFieldDesc = Contacts.GetContactFieldDescriptorByANY(DEFAULTSETTING.Replace("<TBL_CONTACT.", "").Replace(">", ""), HostFramework)
                            If Not ContactFieldDesc Is Nothing Then
                                ' Only the first linked contact is used, even when several are
                                ' linked.
                                If Not ContactFieldDesc.GetValue(SubEntityItem.GetContacts(Nothing)(0)) Is Nothing Then
                                    fieldDesc.SetValue(SubEntityItem, ContactFieldDesc.GetValue(SubEntityItem.GetContacts(Nothing)(0)).ToString)
                                Else
                                    fieldDesc.SetValue(SubEntityItem, String.Empty)
                                End If
                            End If
                        End If
                        ' These checks are separate Ifs, but DEFAULTSETTING keeps its original
                        ' text, so at most one prefix can match a given value.
                        If DEFAULTSETTING.ToString.StartsWith("<TBL_COMPANY.") Then
                            Dim fieldDescT As CompanyFieldDescriptor = Nothing
                            fieldDescT = Companies.GetCompanyFieldDescriptorByANY(DEFAULTSETTING.Replace("<TBL_COMPANY.", "").Replace(">", ""), HostFramework)
                            If Not fieldDescT Is Nothing Then
                                If Not fieldDescT.GetValue(SubEntityItem.GetCompanies(Nothing)(0)) Is Nothing Then
                                    fieldDesc.SetValue(SubEntityItem, fieldDescT.GetValue(SubEntityItem.GetCompanies(Nothing)(0)).ToString)
                                Else
                                    fieldDesc.SetValue(SubEntityItem, String.Empty)
                                End If
                            End If

                        End If

                        If DEFAULTSETTING.ToString.StartsWith("<TBL_GROUP.") Then
                            Dim fieldDescT As GroupFieldDescriptor = Nothing
                            fieldDescT = Groups.GetGroupFieldDescriptorByANY(DEFAULTSETTING.Replace("<TBL_GROUP.", "").Replace(">", ""), HostFramework)
                            If Not fieldDescT Is Nothing Then
                                If Not fieldDescT.GetValue(SubEntityItem.GetGroups(Nothing)(0)) Is Nothing Then
                                    fieldDesc.SetValue(SubEntityItem, fieldDescT.GetValue(SubEntityItem.GetGroups(Nothing)(0)).ToString)
                                Else
                                    fieldDesc.SetValue(SubEntityItem, String.Empty)
                                End If
                            End If


                        End If

                        If DEFAULTSETTING.ToString.StartsWith("<TBL_OPPORTUNITY.") Then
                            Dim fieldDescT As MutableEntityFieldDescriptor = Nothing
                            ' This lookup takes the framework first and the field name second, the
                            ' reverse of the other three lookups, and it returns a mutable-entity
                            ' descriptor.
                            fieldDescT = Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, DEFAULTSETTING.Replace("<TBL_OPPORTUNITY.", "").Replace(">", ""))
                            If Not fieldDescT Is Nothing Then
                                If Not fieldDescT Is Nothing Then
                                    If Not fieldDescT.GetValue(SubEntityItem.GetOpportunities(Nothing)(0)) Is Nothing Then
                                        fieldDesc.SetValue(SubEntityItem, fieldDescT.GetValue(SubEntityItem.GetOpportunities(Nothing)(0)).ToString)
                                    Else
                                        fieldDesc.SetValue(SubEntityItem, String.Empty)
                                    End If
                                End If
                            End If

                        End If


                    End If
                Catch ex As Exception
                    LogError.Write(ex, "SubEntityItemAddDefaultValues")
                    ' The empty Catch swallows any error raised during this cleanup.
                    Try
                        Dim oTokenValue As Object = fieldDesc.GetValue(SubEntityItem)
                        If Not oTokenValue Is Nothing AndAlso oTokenValue.ToString.StartsWith("<TBL_") Then
                            fieldDesc.SetValue(SubEntityItem, String.Empty)
                        End If
                    Catch
                    End Try
                End Try
            Next
            ' The event is raised only if linking the lists and building these arguments succeed.
            ' The arguments carry the grid and the view preferences but not the parent manager or
            ' the toolkit preferences.
            Dim e As New CustomEntityItemEventArgs(SubEntityItem, parententityitem, entityname, entitymanager, entitybindingsource, cGridex, prefsEntityView)
            RaiseEvent EventAddNew(SubEntityItem, e)
        Catch ex As PermissionDeniedException
            ' On a permission failure the message is shown and the method returns normally without
            ' raising the event; other exceptions propagate to the caller.
            MessageBox.Show(ex.Message, "Gallanex.UI.Impact.v5", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub


End Class
