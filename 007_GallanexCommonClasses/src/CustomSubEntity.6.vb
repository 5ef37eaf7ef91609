' Shared helpers for the host framework's custom sub-entities: they find an item's parent item or
' parent manager, open an item in an edit form, and create a new item tied to contacts and,
' optionally, to a parent. The parent link is held in two fields found by alias,
' "ParentEntityName" and "ParentEntityID". SubEntityItemAdd writes them, and the two parent
' lookups read them back. Every SubEntityItemEdit overload ends in the sixteen-argument version,
' each filling in what it lacks: preferences, a one-item binding list, the shared details layout
' path, or defaults for view mode, tab mode and dialog display. Lookup and add failures are logged
' and return Nothing, whereas the full edit path rethrows.
Imports System.Windows.Forms
Imports Gallanex.Common.Utilities

Partial Public Class CustomSubEntity

#Region " Parent Entity [Item Related Functions] "


    '	*****************************************************************************************
    ' GetParentEntityItem
    ' Return: Returns a customsubentityitem from a parent entity manager

    Public Shared Function GetParentEntityItem(ByVal HostFramework As Act.Framework.ActFramework, _
                                                ByVal SubEntityItem As CustomSubEntityGallanex, _
                                                ByVal EntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex) _
                                                ) As CustomSubEntityGallanex


        ' Resolves the parent in two hops: the child's "ParentEntityName" value picks the manager
        ' through GetEntityManager, and its "ParentEntityID" value, parsed as a Guid, picks the
        ' item in that manager. For example, a child holding a name and a Guid text gets the
        ' manager for that name, then the item with that Guid. Any failure (missing descriptor,
        ' Nothing or non-Guid ID text, lookup error) is logged and gives Nothing.
        Try
            Dim sEntityName As String = String.Empty
            Dim cEntityGUID As System.Guid = Nothing
            Dim cpEntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex) = Nothing
            Dim cpSubEntityItem As CustomSubEntityGallanex = Nothing

            Dim cfdEntityName As Act.Framework.CustomEntities.CustomEntityFieldDescriptor = Nothing
            Dim cfdEntityID As Act.Framework.CustomEntities.CustomEntityFieldDescriptor = Nothing
            ' If the alias is not found and Nothing comes back, the GetValue call below raises an
            ' exception, which is logged before Nothing is returned.
            cfdEntityName = GetFieldDescriptorByAlias("ParentEntityName", EntityManager)
            ' The value is converted implicitly to String. A Nothing value compares equal to
            ' String.Empty in VB, so an item with no parent name skips the lookup and returns
            ' Nothing.
            sEntityName = cfdEntityName.GetValue(SubEntityItem)

            If sEntityName <> String.Empty Then
                cfdEntityID = GetFieldDescriptorByAlias("ParentEntityID", EntityManager)
                ' The stored ID is taken through its text form. Text that is not a Guid makes the
                ' constructor throw, and the Catch turns that into Nothing.
                cEntityGUID = New Guid(cfdEntityID.GetValue(SubEntityItem).ToString)
                cpEntityManager = GetEntityManager(HostFramework, sEntityName)
                If Not cpEntityManager Is Nothing Then
                    ' If no manager matches the stored name, this lookup is skipped and
                    ' cpSubEntityItem stays Nothing.
                    cpSubEntityItem = GetCustomSubEntityByGuid(cEntityGUID, cpEntityManager)
                End If
            End If

            '	return the custom sub entity
            Return cpSubEntityItem

        Catch ex As Exception
            ' Errors are logged, not rethrown, so callers must handle a Nothing result rather than
            ' an exception.
            LogError.Write(ex, "GetParentEntityItem")
        End Try
        Return Nothing

    End Function

    ''' <summary>
    ''' Follows the same steps as GetParentEntityItem but stops at the manager. It returns the
    ''' manager named by the child's "ParentEntityName", or Nothing when that field is empty or any
    ''' step fails.
    ''' </summary>
    Public Shared Function GetParentEntityManager(ByVal HostFramework As Act.Framework.ActFramework, _
                                                                     ByVal SubEntityItem As CustomSubEntityGallanex, _
                                                                     ByVal EntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex) _
                                                                     ) As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
        Try

            Dim sEntityName As String = String.Empty
            Dim cEntityGUID As System.Guid = Nothing
            Dim cpEntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex) = Nothing

            Dim cfdEntityName As Act.Framework.CustomEntities.CustomEntityFieldDescriptor = Nothing
            Dim cfdEntityID As Act.Framework.CustomEntities.CustomEntityFieldDescriptor = Nothing
            cfdEntityName = GetFieldDescriptorByAlias("ParentEntityName", EntityManager)
            sEntityName = cfdEntityName.GetValue(SubEntityItem)

            If sEntityName <> String.Empty Then
                cfdEntityID = GetFieldDescriptorByAlias("ParentEntityID", EntityManager)
                ' The ID is still parsed, so a child with a parent name but invalid ID text
                ' returns Nothing here, even though the Guid itself is not used.
                cEntityGUID = New Guid(cfdEntityID.GetValue(SubEntityItem).ToString)
                cpEntityManager = GetEntityManager(HostFramework, sEntityName)
            End If

            '	return the custom sub entity
            Return cpEntityManager

        Catch ex As Exception
            LogError.Write(ex, "GetParentEntityManager")
        End Try
        Return Nothing

    End Function

#End Region

#Region " SubEntity [Item Related Functions] "

    ''' <summary>
    ''' Simplest edit entry: it builds toolkit and view preferences, then opens the item in Design
    ''' view mode with no tab mode, no parent manager and no parent item. The caller's binding
    ''' source is used as given, so it must already contain the item.
    ''' </summary>
    Public Shared Function SubEntityItemEdit(ByVal HostFramework As Act.Framework.ActFramework, _
                                        ByVal subentityitem As CustomSubEntityGallanex, _
                                        ByVal entitymanager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex), _
                                        ByVal entitybindingsource As BindingSource, _
                                        ByVal ShowDialog As Boolean _
                                        ) As Boolean
        Dim preferencesTK As Preferences_Impact = Nothing
        Dim preferencesEntity As Preferences_View
        ' The default preference location is a fixed subfolder under the user's My Documents
        ' folder. The workgroup path below serves as the second, user-level location.
        Dim defaultpreference As String = _
       System.Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\Gallanex Impact V4\\Gallanex.UI.Toolkit\"
        Dim defaultpreferenceuser As String = HostFramework.SupplementalFileManager.Workgroup.Path.ToString
        preferencesTK = New Preferences_Impact(defaultpreference, defaultpreferenceuser)
        ' Shared-preference mode is turned on only when the toolkit's SharedPreferences value
        ' compares equal to "TRUE"; any other value gives False. The view preferences are keyed by
        ' the current database and the managed entity's name.
        preferencesEntity = New Preferences_View(defaultpreference, defaultpreferenceuser, HostFramework.CurrentDatabase, entitymanager.ManagedEntity.Name, IIf(preferencesTK.SharedPreferences = "TRUE", True, False), String.Empty)
        ' A new grid instance is created here and passed along, because the full overload hands a
        ' grid to the form.
        Dim thisgridex As New Janus.Windows.GridEX.GridEX

        ' The layout path is the shared preference folder joined to the details layout file name
        ' for this entity, using index 0. Nothing is passed as the existing form, so a new one is
        ' always created.
        Return SubEntityItemEdit(HostFramework, _
                                 GallanexEnumorators.EntityViewMode.Design, _
                                 GallanexEnumorators.EntityTabMode.None, _
                                 subentityitem, _
                                 Nothing, _
                                 Nothing, _
                                 entitymanager.ManagedEntity.Name, _
                                 entitymanager, _
                                 entitybindingsource, _
                                 thisgridex, _
                                 preferencesEntity, _
                                 preferencesTK, _
                                 ShowDialog, _
                                 preferencesTK.PreferenceFolderShared & _
                                 preferencesTK.CurrentDetailsLayoutFileName(entitymanager.ManagedEntity.Name, 0), _
                                 Nothing)

    End Function

    ''' <summary>
    ''' Adds a Nothing parent manager and forwards to the eight-argument overload, keeping the
    ''' caller's ShowDialog choice.
    ''' </summary>
    Public Shared Function SubEntityItemEdit(ByVal HostFramework As Act.Framework.ActFramework, _
                                          ByVal EntityViewMode As Gallanex.Common.Utilities.GallanexEnumorators.EntityViewMode, _
                                          ByVal EntityTabMode As Gallanex.Common.Utilities.GallanexEnumorators.EntityTabMode, _
                                          ByVal subentityitem As Gallanex.Common.Classes.CustomSubEntityGallanex, _
                                          ByVal parententityitem As Gallanex.Common.Classes.CustomSubEntityGallanex, _
                                          ByVal entitymanager As Act.Framework.CustomEntities.CustomSubEntityManager(Of Gallanex.Common.Classes.CustomSubEntityGallanex), _
                                          ByVal ShowDialog As Boolean _
                                          ) As Boolean


        Return SubEntityItemEdit(HostFramework, _
                                     EntityViewMode, _
                                     EntityTabMode, _
                                     subentityitem, _
                                     Nothing, _
                                     parententityitem, _
                                     entitymanager, _
                                     ShowDialog)


    End Function

    ''' <summary>
    ''' Like the overload above, but always shows the form modally (ShowDialog True) with no parent
    ''' manager.
    ''' </summary>
    Public Shared Function SubEntityItemEdit(ByVal HostFramework As Act.Framework.ActFramework, _
                                  ByVal EntityViewMode As Gallanex.Common.Utilities.GallanexEnumorators.EntityViewMode, _
                                  ByVal EntityTabMode As Gallanex.Common.Utilities.GallanexEnumorators.EntityTabMode, _
                                  ByVal subentityitem As Gallanex.Common.Classes.CustomSubEntityGallanex, _
                                  ByVal parententityitem As Gallanex.Common.Classes.CustomSubEntityGallanex, _
                                  ByVal entitymanager As Act.Framework.CustomEntities.CustomSubEntityManager(Of Gallanex.Common.Classes.CustomSubEntityGallanex) _
                                  ) As Boolean


        Return SubEntityItemEdit(HostFramework, _
                                     EntityViewMode, _
                                     EntityTabMode, _
                                     subentityitem, _
                                     Nothing, _
                                     parententityitem, _
                                     entitymanager, _
                                     True)

    End Function

    ''' <summary>
    ''' Used when the caller has no binding source. The single item is wrapped in a one-element list
    ''' and bound, so the position search in the full overload finds it at index 0. No grid and no
    ''' view preferences are passed on.
    ''' </summary>
    Public Shared Function SubEntityItemEdit(ByVal HostFramework As Act.Framework.ActFramework, _
                                     ByVal EntityViewMode As Gallanex.Common.Utilities.GallanexEnumorators.EntityViewMode, _
                                     ByVal EntityTabMode As Gallanex.Common.Utilities.GallanexEnumorators.EntityTabMode, _
                                     ByVal subentityitem As Gallanex.Common.Classes.CustomSubEntityGallanex, _
                                     ByVal parententitymanager As Act.Framework.CustomEntities.CustomSubEntityManager(Of Gallanex.Common.Classes.CustomSubEntityGallanex), _
                                     ByVal parententityitem As Gallanex.Common.Classes.CustomSubEntityGallanex, _
                                     ByVal entitymanager As Act.Framework.CustomEntities.CustomSubEntityManager(Of Gallanex.Common.Classes.CustomSubEntityGallanex), _
                                     ByVal ShowDialog As Boolean _
                                     ) As Boolean

        Dim thislist As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex) = Nothing
        thislist = CustomSubEntity.GetCustomSubEntityAsCustomEntityList(subentityitem, entitymanager)
        ' Declared As Object, so DataSource is set late-bound. It still passes as the
        ' BindingSource parameter because its runtime type is BindingSource.
        Dim bcCustomSubEntityBinding As Object = New BindingSource()
        bcCustomSubEntityBinding.DataSource = thislist
        Dim defaultpreference As String = _
    System.Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\Gallanex Impact V4\\Gallanex.UI.Toolkit\"
        ' Only toolkit preferences are built here; the view-preferences argument of the full
        ' overload gets Nothing.
        Dim thispreferences As Preferences_Impact = New Preferences_Impact(defaultpreference, HostFramework.SupplementalFileManager.Workgroup.Path.ToString)


        Return SubEntityItemEdit(HostFramework, _
                                 EntityViewMode, _
                                 EntityTabMode, _
                                 subentityitem, _
                                 parententitymanager, _
                                 parententityitem, _
                                 entitymanager.ManagedEntity.Name, _
                                  entitymanager, _
                                 bcCustomSubEntityBinding, _
                                 Nothing, _
                                 Nothing, _
                                 thispreferences, _
                                 ShowDialog, _
                                 thispreferences.PreferenceFolderShared & _
                                 thispreferences.CurrentDetailsLayoutFileName(entitymanager.ManagedEntity.Name, 0), _
                                 Nothing)

    End Function

    ''' <summary>
    ''' Caller supplies the grid, binding source and both preference objects. The call always runs
    ''' as a modal dialog, has no parent manager, and uses the shared details layout path.
    ''' </summary>
    Public Shared Function SubEntityItemEdit(ByVal HostFramework As Act.Framework.ActFramework, _
                                                      ByVal EntityViewMode As Gallanex.Common.Utilities.GallanexEnumorators.EntityViewMode, _
                                                      ByVal EntityTabMode As Gallanex.Common.Utilities.GallanexEnumorators.EntityTabMode, _
                                                      ByVal subentityitem As Gallanex.Common.Classes.CustomSubEntityGallanex, _
                                                      ByVal parententityitem As Gallanex.Common.Classes.CustomSubEntityGallanex, _
                                                      ByVal entityname As String, _
                                                      ByVal entitymanager As Act.Framework.CustomEntities.CustomSubEntityManager(Of Gallanex.Common.Classes.CustomSubEntityGallanex), _
                                                      ByVal entitybindingsource As System.Windows.Forms.BindingSource, _
                                                      ByVal gridex As Janus.Windows.GridEX.GridEX, _
                                                      ByVal PerferencesEntity As Preferences_View, _
                                                      ByVal PerferencesNetwork As Preferences_Impact _
                                                      ) As Boolean

        Return SubEntityItemEdit(HostFramework, _
                           EntityViewMode, _
                           EntityTabMode, _
                           subentityitem, _
                           Nothing, _
                           parententityitem, _
                           entityname, _
                           entitymanager, _
                           entitybindingsource, _
                           gridex, _
                           PerferencesEntity, _
                           PerferencesNetwork, _
                           True, _
                           PerferencesNetwork.PreferenceFolderShared & _
                                                           PerferencesNetwork.CurrentDetailsLayoutFileName(entitymanager.ManagedEntity.Name, 0), _
                           Nothing)


    End Function


    ''' <summary>
    ''' Core edit routine. It positions the binding source on the item, creates or reuses the edit
    ''' form, then shows it modeless or modal. True is returned only when a modal edit ends with OK
    ''' and the current item is saved. Every other outcome returns False, and exceptions are
    ''' rethrown to the caller.
    ''' </summary>
    Public Shared Function SubEntityItemEdit(ByVal HostFramework As Act.Framework.ActFramework, _
                                     ByVal EntityViewMode As Gallanex.Common.Utilities.GallanexEnumorators.EntityViewMode, _
                                     ByVal EntityTabMode As Gallanex.Common.Utilities.GallanexEnumorators.EntityTabMode, _
                                     ByVal SubEntityItem As Gallanex.Common.Classes.CustomSubEntityGallanex, _
                                     ByVal parententitymanager As Act.Framework.CustomEntities.CustomSubEntityManager(Of Gallanex.Common.Classes.CustomSubEntityGallanex), _
                                     ByVal parententityitem As Gallanex.Common.Classes.CustomSubEntityGallanex, _
                                     ByVal entityname As String, _
                                     ByVal entitymanager As Act.Framework.CustomEntities.CustomSubEntityManager(Of Gallanex.Common.Classes.CustomSubEntityGallanex), _
                                     ByVal entitybindingsource As System.Windows.Forms.BindingSource, _
                                     ByVal gridex As Janus.Windows.GridEX.GridEX, _
                                     ByVal prefsEntityView As Preferences_View, _
                                     ByVal prefsToolkit As Preferences_Impact, _
                                     ByVal ShowDialog As Boolean, _
                                     ByVal CurrentLayoutFileNameandPath As String, _
                                     ByRef SubEntityItemEditGallanex As Gallanex.Common.Classes.frmSubEntityItemEditGallanex _
                                     ) As Boolean
        Try

            Dim thisSubEntityItemEdit As frmSubEntityItemEditGallanex = Nothing
            ' A form passed in by reference is reused as is, with no position search. Only a new
            ' form gets the binding source moved onto the item first.
            If SubEntityItemEditGallanex Is Nothing Then
                ' DataSource is accessed late-bound, so it must expose Count and an indexer whose
                ' elements have an ID. An empty source skips the loop (0 To -1).
                For i As Integer = 0 To entitybindingsource.DataSource.Count - 1

                    ' The first element with the same ID wins; for example, a match at index 2
                    ' sets Position to 2, so Current becomes that element. With no match, Position
                    ' stays where it was.
                    If SubEntityItem.ID = entitybindingsource.DataSource(i).ID Then
                        Try
                            'does this element exist?
                            entitybindingsource.Position = i
                        Catch ex As Exception
                            Throw
                        End Try

                        Exit For
                    End If
                Next
                thisSubEntityItemEdit = New frmSubEntityItemEditGallanex(HostFramework, EntityViewMode, EntityTabMode, entitymanager, entitybindingsource, SubEntityItem, parententitymanager, parententityitem, gridex, prefsEntityView, prefsToolkit, CurrentLayoutFileNameandPath)
            Else
                thisSubEntityItemEdit = SubEntityItemEditGallanex
            End If
            If Not SubEntityItemEditGallanex Is Nothing Then
                SubEntityItemEditGallanex.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable
            End If
            If Not thisSubEntityItemEdit Is Nothing Then
                thisSubEntityItemEdit.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable
            End If
            ' Modeless display returns at once, and the method falls through to return False; no
            ' save happens on this path.
            If ShowDialog = False Then
                thisSubEntityItemEdit.ShowEntity()
            Else

                ' The dialog gets the item and the whole data source, so the user may move to
                ' other elements before closing.
                Dim result As System.Windows.Forms.DialogResult = thisSubEntityItemEdit.ShowEntityDialog(SubEntityItem, entitybindingsource.DataSource)
                If result = Windows.Forms.DialogResult.OK Then
                    ' Current is read after the dialog closes, so the saved item is whichever
                    ' element the binding source is on then, not necessarily SubEntityItem.
                    Dim thisupdatedsubentityitem As Gallanex.Common.Classes.CustomSubEntityGallanex = entitybindingsource.Current
                    If Not thisupdatedsubentityitem Is Nothing Then
                        ' Update is called only on OK; changes from any other result are not saved
                        ' by this method.
                        thisupdatedsubentityitem.Update()
                        Return True
                    Else
                        Return False
                    End If
                ElseIf result = Windows.Forms.DialogResult.Ignore Then
                    ' On Ignore, the caller's reused form is closed and disposed, and the ByRef
                    ' argument is cleared, so the caller's variable no longer refers to the
                    ' disposed form. A form created inside this call is not cleared this way.
                    If Not SubEntityItemEditGallanex Is Nothing Then
                        SubEntityItemEditGallanex.Close()
                        SubEntityItemEditGallanex.Dispose()
                        SubEntityItemEditGallanex = Nothing
                    End If
                    Return False
                End If
            End If

        Catch ex As Exception
            ' Unlike the lookup and add helpers, edit failures go back to the caller instead of
            ' being logged.
            Throw ex
        End Try
        ' Reached for the modeless path and for modal results other than OK or Ignore, such as
        ' Cancel.
        Return False
    End Function

    ''' <summary>
    ''' Creates, but does not save, a new item in the named entity's manager. It attaches the
    ''' contacts and writes the parent ID and parent name fields that GetParentEntityItem later
    ''' reads. Returns Nothing for a Nothing contact list, an unknown entity name, denied permission
    ''' or any other failure.
    ''' </summary>
    Public Shared Function SubEntityItemAdd(ByVal HostFramework As Act.Framework.ActFramework, _
                                            ByVal EntityName As String, _
                                            ByVal cContactList As Act.Framework.Contacts.ContactList, _
                                            ByVal EntityItemParent As Gallanex.Common.Classes.CustomSubEntityGallanex, _
                                            ByVal sParentEntityNameString As String _
                                            ) As Gallanex.Common.Classes.CustomSubEntityGallanex
        Try

            If cContactList Is Nothing Then
                Return Nothing
            End If

            If Not cContactList Is Nothing Then

                Dim cSubEntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex) = Nothing

                ' The entity is found by name; the manager found here also supplies the field
                ' descriptors used below.
                cSubEntityManager = GetEntityManager(HostFramework, EntityName)
                ' This exception is caught by the general handler at the end of this method, so
                ' the caller sees a logged error and a Nothing result rather than the exception.
                If cSubEntityManager Is Nothing Then
                    Throw New ExceptionCustom.ACTEntityManagerIsNull("Entity manager was not found:" & _
                    EntityName)
                End If
                Dim cSubEntityItem As CustomSubEntityGallanex = cSubEntityManager.CreateEntity
                ' Contacts are attached before the parent fields, so a failure while setting
                ' parent fields still returns an item that has its contacts.
                cSubEntityItem.SetContacts(cContactList)
                Try
                    If Not EntityItemParent Is Nothing Then
                        Dim FieldDescriptorParentEntityID As Act.Framework.CustomEntities.CustomEntityFieldDescriptor = GetFieldDescriptorByAlias("ParentEntityID", cSubEntityManager)
                        If Not FieldDescriptorParentEntityID Is Nothing Then
                            ' The parent's ID is stored as text; GetParentEntityItem parses this
                            ' text back with New Guid.
                            FieldDescriptorParentEntityID.SetValue(cSubEntityItem, EntityItemParent.ID.ToString)
                        End If
                    End If
                    'put in the parententity field
                    If Not sParentEntityNameString Is Nothing Then
                        ' Only a Nothing name skips this step; an empty string is still written,
                        ' and the parent lookups then treat it as no parent.
                        Dim FieldDescriptorParentEntityName As Act.Framework.CustomEntities.CustomEntityFieldDescriptor = GetFieldDescriptorByAlias("ParentEntityName", cSubEntityManager)
                        If Not FieldDescriptorParentEntityName Is Nothing Then
                            FieldDescriptorParentEntityName.SetValue(cSubEntityItem, sParentEntityNameString)
                        End If
                    End If
                Catch ex As Exception
                    ' Errors while setting parent fields are logged, and the item is still
                    ' returned without a full parent link.
                    LogError.Write(ex, "SetValue:ParentEntityID")
                End Try

                Return cSubEntityItem

            End If

        Catch ex As Act.Framework.PermissionDeniedException
            ' A permission error is shown to the user in a message box rather than logged, and
            ' Nothing is returned.
            System.Windows.Forms.MessageBox.Show(ex.Message, "Gallanex.UI.Impact.v4", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Catch ex As Exception
            LogError.Write(ex, "Custom:NewSubEntityItem:Contact")
        End Try
        Return Nothing

    End Function


#End Region


End Class
