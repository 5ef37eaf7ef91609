' Static helpers for Act! custom sub-entities. They add a field to an entity through a dialog
' after a database-rights check, resolve a typed sub-entity manager from an entity name, follow a
' record to its parent, open the item edit form, and create new records linked to contacts. A
' record's parent is held in two alias fields, ParentEntityName and ParentEntityID.
' SubEntityItemAdd writes the parent GUID as text plus the parent entity name, and
' GetParentEntityItem and GetParentEntityManager read them back, parse the text into a Guid and
' look the parent up through the manager for that name. The SubEntityItemEdit overloads each fill
' in defaults and forward, ending in the overload with the ByRef form parameter, which builds or
' reuses the form and shows it.
Imports System.IO
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Classes.ExceptionCustom

Partial Public Class CustomSubEntity


    ''' <summary>
    ''' Returns the descriptor of a field created in the fields dialog, or Nothing when the user
    ''' cancels or may not change the database. The dialog opens only when CanUserModifyDatabase is
    ''' True. Otherwise a message is shown, and its wording depends on whether the database is a
    ''' subscriber copy or the user lacks privileges.
    ''' </summary>
    Public Shared Function SubEntityFieldAdd(ByVal HostFramework As Act.Framework.ActFramework,
                                             ByVal EntityDescriptor As Act.Framework.CustomEntities.CustomEntityDescriptor) As Act.Framework.Database.FieldDescriptor
        Try
            If ACTData.CanUserModifyDatabase(HostFramework) = True Then
                ' The Using block disposes the dialog on both the OK path and the cancel path. The
                ' return value is taken from the form before disposal runs.
                Using formEntityFields As New frmSubEntityFieldsGallanex(HostFramework, EntityDescriptor, Nothing)
                If (formEntityFields.ShowDialog() = DialogResult.OK) Then
                    ' The framework's field schema is refreshed so the new field is known to it
                    ' before the caller uses the returned descriptor.
                    HostFramework.Fields.RefreshSchema()
                    Return formEntityFields.FieldDescriptor
                Else
                    Return Nothing
                End If
                End Using
            Else
                ' A subscriber database gets an information message, and a plain lack of
                ' privileges gets an exclamation message. Both paths then reach the final Return
                ' Nothing.
                If HostFramework.ActDatabase.IsSubscriber = True Then
                    MessageBox.Show("You cannot make changes to a remote database.", "Gallanex.UI.Impact.v11",
                                    MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    MessageBox.Show("You do not have privileges to make changes to the database.", "Gallanex.UI.Impact.v11",
                                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
            End If
            Return Nothing
        Catch ex As Exception
            ' The exception is rethrown unchanged, so callers see every failure from the dialog or
            ' the rights check.
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Resolves the entity descriptor by name and asks the framework for a sub-entity manager typed
    ''' to the local sub-entity class. An unknown name gives Nothing rather than an exception, and
    ''' callers here test for that Nothing.
    ''' </summary>
    Public Shared Function GetEntityManager(ByVal HostFramework As Act.Framework.ActFramework,
                                            ByVal EntityName As String) As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
        Try
            Dim entityDescriptor As Act.Framework.CustomEntities.CustomEntityDescriptor = Nothing
            Dim entityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex) = Nothing

            entityDescriptor = GetCustomEntityDescriptor(HostFramework, EntityName)
            ' The manager is requested only when the descriptor was found, so entityManager stays
            ' Nothing for an unresolved name.
            If entityDescriptor Is Nothing = False Then
                entityManager = HostFramework.CustomEntities.GetSubEntityManager(Of CustomSubEntityGallanex)(entityDescriptor)
            End If

            Return entityManager
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Returns the parent record of SubEntityItem, or Nothing when there is no manager, no parent
    ''' name, no manager for the parent's entity, or any exception. Exceptions are logged and
    ''' swallowed here, unlike in GetEntityManager.
    ''' </summary>
    Public Shared Function GetParentEntityItem(ByVal HostFramework As Act.Framework.ActFramework,
                                               ByVal SubEntityItem As CustomSubEntityGallanex,
                                               ByVal EntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)) As CustomSubEntityGallanex
        Try
            Dim EntityName As String = String.Empty
            Dim EntityID As Guid
            Dim ParentEntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex) = Nothing
            Dim CustomSubEntityParent As CustomSubEntityGallanex = Nothing

            ' Only the manager is guarded here. A Nothing SubEntityItem would fail later inside
            ' the Try and be logged.
            If EntityManager Is Nothing = True Then
                Return Nothing
            End If


            Dim ParentEntityNameFld As Act.Framework.CustomEntities.CustomEntityFieldDescriptor = GetFieldDescriptorByAlias("ParentEntityName", EntityManager)
            ' GetValue returns an Object that is converted to String. VB string comparison treats
            ' Nothing as equal to String.Empty, so an unset parent name also counts as having no
            ' parent in the test below.
            EntityName = ParentEntityNameFld.GetValue(SubEntityItem)

            If EntityName <> String.Empty Then
                Dim ParentEntityIDFfld As Act.Framework.CustomEntities.CustomEntityFieldDescriptor = GetFieldDescriptorByAlias("ParentEntityID", EntityManager)
                ' The ID is stored as text, which is the ToString form SubEntityItemAdd writes.
                ' Text that is not a valid GUID makes the Guid constructor throw, and the Catch
                ' logs that and the method returns Nothing.
                EntityID = New Guid(ParentEntityIDFfld.GetValue(SubEntityItem).ToString)


                ' The parent can belong to a different entity type, so its manager is resolved
                ' from the stored name rather than reusing the EntityManager argument.
                ParentEntityManager = GetEntityManager(HostFramework, EntityName)
                If ParentEntityManager Is Nothing = False Then
                    ' Lookup by Guid within the parent's manager. If that manager could not be
                    ' resolved, CustomSubEntityParent stays Nothing.
                    CustomSubEntityParent = GetCustomSubEntityByGuid(EntityID, ParentEntityManager)
                End If

            End If

            Return CustomSubEntityParent
        Catch ex As Exception
            ' Logged under this method's name. Execution then falls through to Return Nothing.
            LogError.Write(ex, "GetParentEntityItem")
        End Try

        Return Nothing
    End Function
    ''' <summary>
    ''' Reads the same two alias fields as GetParentEntityItem but returns the parent's manager
    ''' instead of the parent record. The parent ID is still parsed, so a non-GUID ID sends control
    ''' to the Catch. In that case the result is Nothing even when the parent name resolves.
    ''' </summary>
    Public Shared Function GetParentEntityManager(ByVal HostFramework As Act.Framework.ActFramework,
                                               ByVal SubEntityItem As CustomSubEntityGallanex,
                                               ByVal EntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)) As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
        Try
            Dim EntityName As String = String.Empty
            Dim EntityID As Guid
            Dim ParentEntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex) = Nothing

            Dim ParentEntityNameFld As Act.Framework.CustomEntities.CustomEntityFieldDescriptor = GetFieldDescriptorByAlias("ParentEntityName", EntityManager)
            EntityName = ParentEntityNameFld.GetValue(SubEntityItem)

            ' An empty or unset parent name leaves ParentEntityManager as Nothing.
            If EntityName <> String.Empty Then
                Dim ParentEntityIDFfld As Act.Framework.CustomEntities.CustomEntityFieldDescriptor = GetFieldDescriptorByAlias("ParentEntityID", EntityManager)
                EntityID = New Guid(ParentEntityIDFfld.GetValue(SubEntityItem).ToString)


                ParentEntityManager = GetEntityManager(HostFramework, EntityName)

            End If


            Return ParentEntityManager
        Catch ex As Exception
            ' Any failure is logged and swallowed, and the caller receives Nothing.
            LogError.Write(ex, "GetParentEntityManager")
        End Try

        Return Nothing
    End Function

    ''' <summary>
    ''' Editing entry point for callers that already hold a binding source. It builds toolkit
    ''' preferences from a toolkit folder under My Documents and the workgroup supplemental folder.
    ''' It then builds view preferences for this entity and creates a new grid. It forwards with
    ''' list view mode, the current tab, no parent, a new form, and a details layout from the shared
    ''' preference folder.
    ''' </summary>
    Public Shared Function SubEntityItemEdit(ByVal HostApplication As Object,
                                             ByVal HostFramework As Act.Framework.ActFramework,
                                             ByVal subentityitem As CustomSubEntityGallanex,
                                             ByVal entitymanager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex),
                                             ByVal entitybindingsource As BindingSource,
                                             ByVal ShowDialog As Boolean) As System.Windows.Forms.DialogResult
        Dim Filter_Startup As Preferences_Impact = Nothing
        Dim Preferences_startup As Preferences_View
        Dim prefToolkitpath As String = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) + "\\Gallanex Impact V11\Gallanex.UI.Toolkit\"
        Dim supplementfolder As String = HostFramework.SupplementalFileManager.Workgroup.Path.ToString
        Filter_Startup = New Preferences_Impact(prefToolkitpath, supplementfolder, HostFramework.CurrentDatabase)
        ' The IIf/CType pair just passes SharedPreferences through as a Boolean.
        Preferences_startup = New Preferences_View(prefToolkitpath, supplementfolder, HostFramework.CurrentDatabase, entitymanager.ManagedEntity.Name, CType(IIf(Filter_Startup.SharedPreferences = True, True, False), Boolean), String.Empty)

        ' A fresh grid is created solely to satisfy the full overload's grid parameter.
        Dim gridex As New Janus.Windows.GridEX.GridEX
        ' Literal Nothing is passed for the ByRef form. The full overload therefore always
        ' constructs a new form, and the caller never sees that form reference.
        Return SubEntityItemEdit(HostApplication,
                                 HostFramework,
                                 Gallanex.Common.Utilities.GallanexEnumorators.EntityViewMode.ListView,
                                 Gallanex.Common.Utilities.GallanexEnumorators.EntityTabMode.Current,
                                 subentityitem,
                                 Nothing,
                                 Nothing,
                                 entitymanager.ManagedEntity.Name,
                                 entitymanager,
                                 entitybindingsource,
                                 gridex,
                                 Preferences_startup,
                                 Filter_Startup,
                                 ShowDialog,
                                 Filter_Startup.PreferenceFolderShared & Filter_Startup.CurrentDetailsLayoutFileName(entitymanager.ManagedEntity.Name, EntityType.CustomSubEntity),
                                 Nothing)
    End Function


    ''' <summary>
    ''' Forwards with no parent manager and an empty layout name. The empty name fails File.Exists
    ''' in the ten-parameter overload, which then substitutes the default layout path.
    ''' </summary>
    Public Shared Function SubEntityItemEdit(ByVal HostApplication As Object,
                                             ByVal HostFramework As Act.Framework.ActFramework,
                                             ByVal EntityViewMode As Gallanex.Common.Utilities.GallanexEnumorators.EntityViewMode,
                                             ByVal EntityTabMode As Gallanex.Common.Utilities.GallanexEnumorators.EntityTabMode,
                                             ByVal subentityitem As CustomSubEntityGallanex,
                                             ByVal parententityitem As CustomSubEntityGallanex,
                                             ByVal entitymanager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex),
                                             ByVal ShowDialog As Boolean) As System.Windows.Forms.DialogResult

        Return SubEntityItemEdit(HostApplication,
                                 HostFramework,
                                 EntityViewMode,
                                 EntityTabMode,
                                 subentityitem,
                                 Nothing,
                                 parententityitem,
                                 entitymanager,
                                 String.Empty,
                                 ShowDialog)
    End Function

    ''' <summary>
    ''' Same as the previous overload, except that a layout file is given and the form is always
    ''' shown as a dialog.
    ''' </summary>
    Public Shared Function SubEntityItemEdit(ByVal HostApplication As Object,
                                             ByVal HostFramework As Act.Framework.ActFramework,
                                             ByVal EntityViewMode As Gallanex.Common.Utilities.GallanexEnumorators.EntityViewMode,
                                             ByVal EntityTabMode As Gallanex.Common.Utilities.GallanexEnumorators.EntityTabMode,
                                             ByVal subentityitem As CustomSubEntityGallanex,
                                             ByVal parententityitem As CustomSubEntityGallanex,
                                             ByVal entitymanager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex),
                                             ByVal LayoutFileName As String) As System.Windows.Forms.DialogResult

        Return SubEntityItemEdit(HostApplication,
                                 HostFramework,
                                 EntityViewMode,
                                 EntityTabMode,
                                 subentityitem,
                                 Nothing,
                                 parententityitem,
                                 entitymanager,
                                 LayoutFileName,
                                 True)
    End Function

    ''' <summary>
    ''' No layout and no display choice: an empty layout name forces the default layout, and the
    ''' form is shown as a dialog.
    ''' </summary>
    Public Shared Function SubEntityItemEdit(ByVal HostApplication As Object,
                                             ByVal HostFramework As Act.Framework.ActFramework,
                                             ByVal EntityViewMode As Gallanex.Common.Utilities.GallanexEnumorators.EntityViewMode,
                                             ByVal EntityTabMode As Gallanex.Common.Utilities.GallanexEnumorators.EntityTabMode,
                                             ByVal subentityitem As CustomSubEntityGallanex,
                                             ByVal parententityitem As CustomSubEntityGallanex,
                                             ByVal entitymanager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)) As System.Windows.Forms.DialogResult

        Return SubEntityItemEdit(HostApplication,
                                 HostFramework,
                                 EntityViewMode,
                                 EntityTabMode,
                                 subentityitem,
                                 Nothing,
                                 parententityitem,
                                 entitymanager,
                                 String.Empty,
                                 True)
    End Function

    ''' <summary>
    ''' Edits a single record in isolation. The record is wrapped in a one-item list and bound to a
    ''' new BindingSource, so the edit form's navigation covers only that record. The grid and the
    ''' view preferences are passed as Nothing, and the form is created new.
    ''' </summary>
    Public Shared Function SubEntityItemEdit(ByVal HostApplication As Object,
                                             ByVal HostFramework As Act.Framework.ActFramework,
                                             ByVal EntityViewMode As Gallanex.Common.Utilities.GallanexEnumorators.EntityViewMode,
                                             ByVal EntityTabMode As Gallanex.Common.Utilities.GallanexEnumorators.EntityTabMode,
                                             ByVal subentityitem As CustomSubEntityGallanex,
                                             ByVal parententitymanager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex),
                                             ByVal parententityitem As CustomSubEntityGallanex,
                                             ByVal entitymanager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex),
                                             ByVal LayoutFileName As String,
                                             ByVal ShowDialog As Boolean) As System.Windows.Forms.DialogResult
        Dim tmpList As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex) = Nothing

        tmpList = GetCustomSubEntityAsCustomEntityList(subentityitem, entitymanager)

        ' Declared As Object, so setting DataSource is late-bound. The object is converted
        ' implicitly when passed to the BindingSource parameter below.
        Dim addressbindingsource As Object = New BindingSource
        addressbindingsource.DataSource = tmpList

        Dim Filter_Startup As Preferences_Impact = Nothing
        Filter_Startup = New Preferences_Impact(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) + "\\Gallanex Impact V11\Gallanex.UI.Toolkit\", HostFramework.SupplementalFileManager.Workgroup.Path.ToString, HostFramework.CurrentDatabase)

        ' File.Exists is False for an empty string as well as for a missing file. Either case
        ' switches to the shared preference folder, then the entity name as a subfolder, then the
        ' current details layout file name. For an entity named "Projects" that is
        ' PreferenceFolderShared & "Projects\" & the file name.
        If File.Exists(LayoutFileName) = False Then
            LayoutFileName = Filter_Startup.PreferenceFolderShared & entitymanager.ManagedEntity.Name.ToString & "\" & Filter_Startup.CurrentDetailsLayoutFileName(entitymanager.ManagedEntity.Name, 0)
        End If

        Return SubEntityItemEdit(HostApplication,
                                 HostFramework,
                                 EntityViewMode,
                                 EntityTabMode,
                                 subentityitem,
                                 parententitymanager,
                                 parententityitem,
                                 entitymanager.ManagedEntity.Name,
                                 entitymanager,
                                 addressbindingsource,
                                 Nothing,
                                 Nothing,
                                 Filter_Startup,
                                 ShowDialog,
                                 LayoutFileName,
                                 Nothing)

    End Function

    ''' <summary>
    ''' For callers supplying their own binding source, grid and both preference objects. It
    ''' forwards as a dialog with no parent manager and a new form, using the shared-folder details
    ''' layout for this entity.
    ''' </summary>
    Public Shared Function SubEntityItemEdit(ByVal HostApplication As Object,
                                             ByVal HostFramework As Act.Framework.ActFramework,
                                             ByVal EntityViewMode As Gallanex.Common.Utilities.GallanexEnumorators.EntityViewMode,
                                             ByVal EntityTabMode As Gallanex.Common.Utilities.GallanexEnumorators.EntityTabMode,
                                             ByVal subentityitem As CustomSubEntityGallanex,
                                             ByVal parententityitem As CustomSubEntityGallanex,
                                             ByVal entityname As String,
                                             ByVal entitymanager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex),
                                             ByVal entitybindingsource As BindingSource,
                                             ByVal gridex As Janus.Windows.GridEX.GridEX,
                                             ByVal PerferencesEntity As Preferences_View,
                                             ByVal PerferencesNetwork As Preferences_Impact) As System.Windows.Forms.DialogResult

        Return SubEntityItemEdit(HostApplication,
                                 HostFramework,
                                 EntityViewMode,
                                 EntityTabMode,
                                 subentityitem,
                                 Nothing,
                                 parententityitem,
                                 entityname,
                                 entitymanager,
                                 entitybindingsource,
                                 gridex,
                                 PerferencesEntity,
                                 PerferencesNetwork,
                                 True,
                                 PerferencesNetwork.PreferenceFolderShared & PerferencesNetwork.CurrentDetailsLayoutFileName(entitymanager.ManagedEntity.Name, EntityType.CustomSubEntity),
                                 Nothing)
    End Function


    ''' <summary>
    ''' Edit SubEntity Item
    ''' </summary>
    Public Shared Function SubEntityItemEdit(ByVal HostApplication As Object,
                                             ByVal HostFramework As Act.Framework.ActFramework,
                                             ByVal EntityViewMode As Gallanex.Common.Utilities.GallanexEnumorators.EntityViewMode,
                                             ByVal EntityTabMode As Gallanex.Common.Utilities.GallanexEnumorators.EntityTabMode,
                                             ByVal SubEntityItem As CustomSubEntityGallanex,
                                             ByVal parententitymanager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex),
                                             ByVal parententityitem As CustomSubEntityGallanex,
                                             ByVal entityname As String,
                                             ByVal entitymanager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex),
                                             ByVal entitybindingsource As BindingSource,
                                             ByVal gridex As Janus.Windows.GridEX.GridEX,
                                             ByVal prefsEntityView As Preferences_View,
                                             ByVal prefsToolkit As Preferences_Impact,
                                             ByVal ShowAsDialog As Boolean,
                                             ByVal CurrentLayoutFileNameandPath As String,
                                             ByRef frmSubEntityItemEditGallanex As frmSubEntityItemEditGallanex) As System.Windows.Forms.DialogResult
        ' A new form is built only when the ByRef reference is Nothing or already disposed, and
        ' the new form is handed back through that parameter. A caller that keeps the variable can
        ' therefore reopen the same live window. Before building, the binding source is moved to
        ' the row whose ID equals the item's, so the form opens on that record.
        Try
            Dim isDisposed As Boolean = False
            If frmSubEntityItemEditGallanex Is Nothing = False Then
                isDisposed = frmSubEntityItemEditGallanex.IsDisposed
            End If
            If (frmSubEntityItemEditGallanex Is Nothing = True) Or isDisposed = True Then
                ' DataSource is used late-bound for Count and indexing, which requires it to be an
                ' indexable list of items with an ID. For an empty list the upper bound is -1, the
                ' loop does not run, and Position is left unchanged.
                Dim subentityRowCount As Integer = (entitybindingsource.DataSource.Count - 1)
                For entityRow As Integer = 0 To subentityRowCount
                    Dim currentID As Guid = SubEntityItem.ID
                    Dim bindingSourceRowID As Guid = entitybindingsource.DataSource(entityRow).ID
                    ' The first row with a matching ID wins and Exit For stops the scan. If no row
                    ' matches, Position keeps its previous value.
                    If currentID = bindingSourceRowID Then
                        Try
                            entitybindingsource.Position = entityRow
                        Catch ex As Exception

                            ' Rethrown unchanged and then caught by the outer Catch, which
                            ' rethrows it again to the caller.
                            Throw
                        End Try

                        Exit For
                    End If
                Next

                ' The form receives the entire editing context: table kind, view and tab modes,
                ' managers, binding source, item, parent, grid, both preference objects and the
                ' layout path.
                frmSubEntityItemEditGallanex = New frmSubEntityItemEditGallanex(HostApplication, HostFramework, ACTData.ACTTableName.TBL_CUSTOM, EntityViewMode, EntityTabMode, entitymanager, entitybindingsource, SubEntityItem, parententitymanager, parententityitem, gridex, prefsEntityView, prefsToolkit, CurrentLayoutFileNameandPath)

            Else
                frmSubEntityItemEditGallanex = frmSubEntityItemEditGallanex
            End If
            If frmSubEntityItemEditGallanex Is Nothing = False Then
                ' Sizable border, scrolling and a control box are applied in both display modes,
                ' to new and reused forms alike.
                frmSubEntityItemEditGallanex.FormBorderStyle = FormBorderStyle.Sizable
                frmSubEntityItemEditGallanex.AutoScroll = True
                frmSubEntityItemEditGallanex.ControlBox = True
            End If
            If frmSubEntityItemEditGallanex Is Nothing = False Then
                frmSubEntityItemEditGallanex.FormBorderStyle = FormBorderStyle.Sizable
                frmSubEntityItemEditGallanex.AutoScroll = True
                frmSubEntityItemEditGallanex.ControlBox = True
            End If
            'show the form
            If ShowAsDialog = False Then

                ' In modeless display the window gets a minimize box and a taskbar entry.
                ' ShowEntity returns immediately, so control falls through to Return
                ' DialogResult.Abort.
                frmSubEntityItemEditGallanex.MinimizeBox = True
                frmSubEntityItemEditGallanex.ShowInTaskbar = True
                frmSubEntityItemEditGallanex.ShowEntity(SubEntityItem, entitybindingsource.DataSource)
            Else
                ' In modal display the window has no minimize box and no taskbar entry, because it
                ' blocks its owner until closed.
                frmSubEntityItemEditGallanex.MinimizeBox = False
                frmSubEntityItemEditGallanex.ShowInTaskbar = False
                Dim dlgResults As DialogResult = frmSubEntityItemEditGallanex.ShowEntityDialog(SubEntityItem, entitybindingsource.DataSource)

                ' OK and Yes are both treated as acceptance. The record saved is the binding
                ' source's Current item, which is the row the form ended on and is not necessarily
                ' SubEntityItem.
                If dlgResults = Windows.Forms.DialogResult.OK Or dlgResults = Windows.Forms.DialogResult.Yes Then
                    Dim entityitem As CustomSubEntityGallanex
                    entityitem = entitybindingsource.Current
                    ' Update is called only when there is a current item. The same dialog result
                    ' is returned whether or not a save happened.
                    If entityitem Is Nothing = False Then
                        entityitem.Update()
                        Return dlgResults
                    End If
                End If
                Return dlgResults
            End If
        Catch ex As Exception
            ' Every failure in building or showing the form propagates to the caller.
            Throw ex

        End Try

        ' Reached only after a modeless show. Abort tells the caller that no modal result exists.
        Return DialogResult.Abort
    End Function
    ''' <summary>
    ''' Creates a new record of the named entity, attaches the contact list, and optionally records
    ''' a parent. The parent's ID is stored as GUID text and the parent entity name is stored as
    ''' given, in the alias fields that GetParentEntityItem reads. This method does not call Update
    ''' on the new record.
    ''' </summary>
    Public Shared Function SubEntityItemAdd(ByVal HostFramework As Act.Framework.ActFramework,
                                            ByVal EntityName As String,
                                            ByVal cContactList As Act.Framework.Contacts.ContactList,
                                            ByVal EntityItemParent As CustomSubEntityGallanex,
                                            ByVal sParentEntityNameString As String) As CustomSubEntityGallanex

        Try

            ' A Nothing contact list returns Nothing before any manager lookup. The later check on
            ' cContactList is therefore always True.
            If cContactList Is Nothing Then
                Return Nothing
            End If
            If cContactList Is Nothing = False Then

                Dim EntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex) = GetEntityManager(HostFramework, EntityName)
                If EntityManager Is Nothing Then
                    ' An unknown entity name throws here. The general Catch below logs it, so the
                    ' caller receives Nothing rather than the exception.
                    Throw New ACTEntityManagerIsNull("Entity manager was not found:" + EntityName)
                End If


                Dim newContact As CustomSubEntityGallanex = CType(EntityManager.CreateEntity(), CustomSubEntityGallanex)
                ' Contacts are attached before the parent fields are set, so a failure while
                ' setting parent fields still leaves a contact-linked record.
                newContact.SetContacts(cContactList)

                ' Failures while writing the parent fields are logged and swallowed, and the new
                ' record is still returned with its parent link incomplete.
                Try
                    If EntityItemParent Is Nothing = False Then


                        Dim ParentEntityIDFfld As Act.Framework.CustomEntities.CustomEntityFieldDescriptor = GetFieldDescriptorByAlias("ParentEntityID", EntityManager)
                        If ParentEntityIDFfld Is Nothing = False Then
                            ' Written as GUID text, which matches the New Guid(...ToString)
                            ' parsing in GetParentEntityItem and GetParentEntityManager.
                            ParentEntityIDFfld.SetValue(newContact, EntityItemParent.ID.ToString)
                        End If



                    End If
                    ' Only Nothing skips the name. An empty string is written as-is, and
                    ' GetParentEntityItem then treats the record as having no parent.
                    If sParentEntityNameString Is Nothing = False Then

                        Dim ParentEntityNameFld As Act.Framework.CustomEntities.CustomEntityFieldDescriptor = GetFieldDescriptorByAlias("ParentEntityName", EntityManager)
                        If ParentEntityNameFld Is Nothing = False Then
                            ParentEntityNameFld.SetValue(newContact, sParentEntityNameString)
                        End If
                    End If
                Catch ex As Exception
                    LogError.Write(ex, "SetValue:ParentEntityID")
                End Try

                Return newContact
            End If
        Catch ex As Act.Framework.PermissionDeniedException
            ' A permission failure is shown to the user instead of being logged. The method then
            ' returns Nothing.
            MessageBox.Show(ex.Message, "Gallanex.UI.Impact.v11", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Catch ex As Exception
            LogError.Write(ex, "Custom:NewSubEntityItem:Contact")
        End Try

        ' Reached after any caught exception, and also when GetEntityManager finds no manager for
        ' the name.
        Return Nothing

    End Function
End Class
