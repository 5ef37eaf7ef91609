' These methods maintain the fields and records of Act framework custom sub-entities. They delete
' or add a sub-entity field, find the manager for a named entity, find a record's parent manager
' or parent record, and open a record for editing. The field methods first call
' ACTData.CanUserModifyDatabase. When it refuses, they show a message that depends on whether the
' database is a subscriber, and they return False or Nothing. The parent lookups read the record's
' "ParentEntityName" and "ParentEntityID" field values, resolve the parent entity by that name,
' and log any exception and return Nothing. The SubEntityItemEdit overloads fill in defaults such
' as parent manager, layout file, preferences and whether to show a dialog, then pass everything
' to a fuller overload.
Imports Janus.Windows.UI.CommandBars
Imports Janus.Windows
Imports System.Runtime.InteropServices
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports Gallanex.Common.Views

Partial Public Class CustomSubEntity


#Region "Custom Sub Entity"
    ''' <summary>
    ''' Deletes the Designated sub Entity Field using a CustomEntityFieldDescriptor
    ''' </summary>
    Public Shared Function SubEntityFieldDelete(ByVal HostFramework As Act.Framework.ActFramework,
                                          ByVal EntityDescriptor As Act.Framework.CustomEntities.CustomEntityDescriptor,
                                          ByVal EntityFieldDescriptor As Act.Framework.CustomEntities.CustomEntityFieldDescriptor) As Boolean
        ' Returns False without a message if either descriptor is Nothing, returns False after a
        ' message if modification is refused, and returns True once Fields.Delete has not thrown.
        ' Exceptions from the delete reach the caller through the bare Throw below, with their
        ' stack intact.
        Try
            ' Both null checks run before any lock is taken, so these early returns leave nothing
            ' to release.
            If EntityDescriptor Is Nothing Then Return False
            If EntityFieldDescriptor Is Nothing Then Return False
            If ACTData.CanUserModifyDatabase(HostFramework) Then
                ' The schema-modification lock is taken before the field definition is touched. It
                ' is paired with the UnlockDatabase call in the inner Finally.
                HostFramework.Database.LockDatabase(Act.Framework.DatabaseLockReason.SchemaModification)
                ' Change notifications are suspended while the field is deleted. The lock taken
                ' above is released by UnlockDatabase below on every path.
                Act.Framework.Database.DescriptorBaseManager.SuspendNotification()
                Try
                    ' Fields.Delete works on the framework's FieldDescriptor, so the custom entity
                    ' field descriptor is first converted to the matching field of this entity.
                    HostFramework.Fields.Delete(CustomSubEntity.GetFieldDescriptorFromCustomFieldDescriptor(HostFramework, EntityDescriptor, EntityFieldDescriptor))
                Finally
                    ' Notification is resumed, then unlock and schema refresh run, whether or not
                    ' the delete threw. Errors from them are swallowed, so the method still
                    ' reports True once the delete itself has not thrown.
                    Act.Framework.Database.DescriptorBaseManager.ResumeNotification()
                    Try
                        HostFramework.Database.UnlockDatabase()
                        HostFramework.Fields.RefreshSchema()
                    Catch ex As Exception
                    End Try
                End Try
                ' Reached only when the delete did not throw. If it did throw, the Finally still
                ' runs and the exception then leaves through the outer Catch.
                Return True

            End If

            ' Refusal path shared by all three field methods: a subscriber database gets an
            ' informational message, and any other refusal gets a privileges warning.
            If HostFramework.ActDatabase.IsSubscriber() Then
                MessageBox.Show("You cannot make changes to a remote database.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                MessageBox.Show("You do not have privileges to make changes to the database.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
            Return False
        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Opens the field dialog preloaded with the caller's default data type, field name and table.
    ''' Returns the new FieldDescriptor on OK, and Nothing on cancel or refusal.
    ''' </summary>
    Public Shared Function SubEntityFieldAdd(ByVal HostFramework As Act.Framework.ActFramework,
                                    ByVal EntityDescriptor As Act.Framework.CustomEntities.CustomEntityDescriptor,
                                    ByVal DefaultFieldDataType As Act.Framework.Database.FieldDataType,
                                    ByVal DefaultFieldName As String,
                                    ByVal TableName As ACTData.ACTTableName) As Act.Framework.Database.FieldDescriptor
        Try
            If ACTData.CanUserModifyDatabase(HostFramework) Then
                ' The prefix test ignores case, so a default such as "BaseControl12" is cleared
                ' and the dialog opens with an empty name instead of that value.
                If DefaultFieldName.ToUpper.StartsWith("BASECONTROL") Then DefaultFieldName = ""
                ' Using disposes the form on every exit, including the Return from inside the
                ' block.
                Using frm As New frmSubEntityFieldsGallanex(HostFramework, EntityDescriptor, Nothing, DefaultFieldDataType, DefaultFieldName, TableName)
                If frm.ShowDialog() = DialogResult.OK Then
                    ' The schema is refreshed before the new descriptor is returned, so later
                    ' field lookups on the framework include the added field.
                    HostFramework.Fields.RefreshSchema()
                    Return frm.FieldDescriptor
                End If
                End Using
                ' Any dialog result other than OK ends here with Nothing, and the schema is not
                ' refreshed.
                Return Nothing
            End If

            If HostFramework.ActDatabase.IsSubscriber() Then
                MessageBox.Show("You cannot make changes to a remote database.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                MessageBox.Show("You do not have privileges to make changes to the database.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
            Return Nothing

        Catch ex As Exception
            Throw
        End Try

    End Function
    ''' <summary>
    ''' Resolves the entity descriptor from the manager's ManagedEntity.Name, then delegates to the
    ''' two-argument overload. Whatever GetCustomEntityDescriptor returns is passed on to the
    ''' dialog.
    ''' </summary>
    Public Shared Function SubEntityFieldAdd(ByVal HostFramework As Act.Framework.ActFramework,
                                   ByVal EntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)) As Act.Framework.Database.FieldDescriptor
        Dim EntityDescriptor As Act.Framework.CustomEntities.CustomEntityDescriptor = Nothing
        EntityDescriptor = GetCustomEntityDescriptor(HostFramework, EntityManager.ManagedEntity.Name)
        Return SubEntityFieldAdd(HostFramework, EntityDescriptor)
    End Function
    Public Shared Function SubEntityFieldAdd(ByVal HostFramework As Act.Framework.ActFramework,
                                             ByVal EntityDescriptor As Act.Framework.CustomEntities.CustomEntityDescriptor) As Act.Framework.Database.FieldDescriptor
        Try
            If ACTData.CanUserModifyDatabase(HostFramework) Then
                ' This plain overload supplies only the framework, the entity descriptor and
                ' Nothing, with no preset data type, name or table.
                Using frm As New frmSubEntityFieldsGallanex(HostFramework, EntityDescriptor, Nothing)
                If frm.ShowDialog() = DialogResult.OK Then
                    HostFramework.Fields.RefreshSchema()
                    Return frm.FieldDescriptor
                End If
                End Using
                Return Nothing
            End If

            If HostFramework.ActDatabase.IsSubscriber() Then
                MessageBox.Show("You cannot make changes to a remote database.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                MessageBox.Show("You do not have privileges to make changes to the database.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
            Return Nothing

        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Returns Nothing when no descriptor is found for EntityName. Otherwise it returns the
    ''' framework's sub-entity manager, typed to CustomSubEntityGallanex.
    ''' </summary>
    Public Shared Function GetEntityManager(ByVal HostFramework As Act.Framework.ActFramework,
                                      ByVal EntityName As String) As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
        Try
            Dim EntityDescriptor As Act.Framework.CustomEntities.CustomEntityDescriptor = Nothing
            Dim EntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex) = Nothing
            EntityDescriptor = GetCustomEntityDescriptor(HostFramework, EntityName)
            If EntityDescriptor IsNot Nothing Then
                EntityManager = HostFramework.CustomEntities.GetSubEntityManager(Of CustomSubEntityGallanex)(EntityDescriptor)
            End If
            Return EntityManager

        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Reads the "ParentEntityName" value from the record and returns the untyped sub-entity
    ''' manager for that parent entity. Any exception is logged and ends in Nothing.
    ''' </summary>
    Public Shared Function GetParentEntityManagerACT(ByVal HostFramework As Act.Framework.ActFramework,
                                            ByVal SubEntityItem As Act.Framework.CustomEntities.CustomSubEntity,
                                            ByVal EntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of Act.Framework.CustomEntities.CustomSubEntity)) As Act.Framework.CustomEntities.CustomSubEntityManager(Of Act.Framework.CustomEntities.CustomSubEntity)
        Try
            Dim ParentEntityName As String = String.Empty
            Dim ParentItemID As New Guid
            Dim ParentEntity As Act.Framework.CustomEntities.CustomEntityDescriptor

            ' Get the Parent EntityName and contact ID
            Dim SubEntityfrom As Act.Framework.CustomEntities.CustomSubEntityManager(Of Act.Framework.CustomEntities.CustomSubEntity) = Nothing
            ' The first field descriptor whose alias is "ParentEntityName" supplies the name. If
            ' no field has that alias, the name stays empty.
            For Each efd As Act.Framework.CustomEntities.CustomEntityFieldDescriptor In EntityManager.GetFieldDescriptors()
                If efd.Alias = "ParentEntityName" Then
                    ParentEntityName = CType(efd.GetValue(SubEntityItem), String)
                    Exit For
                End If
            Next
            ' Lookup by entity name comes first. Only when it finds nothing does the loop below
            ' search the sub-entity descriptors by display name.
            ParentEntity = HostFramework.CustomEntities.GetCustomEntityDescriptor(ParentEntityName)
            If ParentEntity Is Nothing Then
                For Each cd As Act.Framework.CustomEntities.CustomEntityDescriptor In HostFramework.CustomEntities.GetCustomSubEntities
                    ' The comparison upper-cases both sides, so a stored name "orders" matches a
                    ' sub-entity displayed as "Orders".
                    If cd.DisplayName.ToUpper = ParentEntityName.ToUpper Then
                        ParentEntity = cd
                        Exit For
                    End If
                Next
            End If
            SubEntityfrom = HostFramework.CustomEntities.GetSubEntityManager(Of Act.Framework.CustomEntities.CustomSubEntity)(ParentEntity)
            Return SubEntityfrom
        Catch ex As Exception
            ' Errors are logged under the tag "GetParentEntityManager", and the method falls
            ' through to return Nothing. A caller therefore cannot tell a failure from a record
            ' that has no parent.
            Gallanex.Common.Utilities.LogError.Write(ex, "GetParentEntityManager")

        End Try
        Return Nothing
    End Function
    ''' <summary>
    ''' Untyped counterpart of GetParentEntityItem. It finds the parent entity as
    ''' GetParentEntityManagerACT does, then loads the parent record whose ID is stored in the
    ''' "ParentEntityID" field.
    ''' </summary>
    Public Shared Function GetParentEntityItemACT(ByVal HostFramework As Act.Framework.ActFramework,
                                           ByVal SubEntityItem As Act.Framework.CustomEntities.CustomSubEntity,
                                           ByVal EntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of Act.Framework.CustomEntities.CustomSubEntity)) As Act.Framework.CustomEntities.CustomSubEntity
        Try
            Dim ParentEntityName As String = String.Empty
            Dim ParentItemID As New Guid
            Dim ParentEntity As Act.Framework.CustomEntities.CustomEntityDescriptor
            Dim SubEntity As Act.Framework.CustomEntities.CustomSubEntity = Nothing


            ' Get the Parent EntityName and contact ID
            For Each efd As Act.Framework.CustomEntities.CustomEntityFieldDescriptor In EntityManager.GetFieldDescriptors()
                If efd.Alias = "ParentEntityName" Then
                    ParentEntityName = CType(efd.GetValue(SubEntityItem), String)
                    Exit For
                End If
            Next
            ' An empty parent name means the record has no parent, so everything below is skipped
            ' and Nothing is returned.
            If ParentEntityName <> String.Empty Then
                For Each efd As Act.Framework.CustomEntities.CustomEntityFieldDescriptor In EntityManager.GetFieldDescriptors()
                    ' Get the ContactID
                    If efd.Alias = "ParentEntityID" Then
                        ' The stored ID is converted with ToString and parsed as a Guid. A value
                        ' not in Guid format throws, and the Catch logs it and returns Nothing.
                        ParentItemID = New Guid(efd.GetValue(SubEntityItem).ToString)
                        Exit For
                    End If
                Next
                ParentEntity = HostFramework.CustomEntities.GetCustomEntityDescriptor(ParentEntityName)
                If ParentEntity Is Nothing Then
                    For Each cd As Act.Framework.CustomEntities.CustomEntityDescriptor In HostFramework.CustomEntities.GetCustomSubEntities
                        If cd.DisplayName.ToUpper = ParentEntityName.ToUpper Then
                            ParentEntity = cd
                            Exit For
                        End If
                    Next
                End If
                If ParentEntity IsNot Nothing Then
                    Dim SubEntityfrom As Act.Framework.CustomEntities.CustomSubEntityManager(Of Act.Framework.CustomEntities.CustomSubEntity) = Nothing
                    SubEntityfrom = HostFramework.CustomEntities.GetSubEntityManager(Of Act.Framework.CustomEntities.CustomSubEntity)(ParentEntity)
                    ' The parent manager is asked for records matching a one-element ID array,
                    ' with Nothing as the first argument.
                    Dim SubEntityList As Act.Framework.CustomEntities.CustomEntityList(Of Act.Framework.CustomEntities.CustomSubEntity) = SubEntityfrom.GetCustomEntitiesByID(Nothing, {ParentItemID})
                    ' No match gives Nothing and a single match is returned directly. With several
                    ' results, the loop below returns the one whose ID equals ParentItemID.
                    If SubEntityList.Count = 0 Then
                        Return Nothing
                    ElseIf SubEntityList.Count = 1 Then
                        Return SubEntityList.Item(0)
                    Else
                        For Each item As Act.Framework.CustomEntities.CustomSubEntity In SubEntityList
                            If item.ID = ParentItemID Then
                                Return item
                            End If
                        Next
                    End If
                Else
                    Return Nothing
                End If
            End If
            ' Also reached when several records came back but none had an ID equal to
            ' ParentItemID.
            Return Nothing
        Catch ex As Exception
            ' Errors are logged under "GetParentEntityItem", and the Return below yields Nothing.
            Gallanex.Common.Utilities.LogError.Write(ex, "GetParentEntityItem")
        End Try
        Return Nothing

    End Function
    ''' <summary>
    ''' Typed version of the parent-record lookup. It finds both fields through
    ''' GetFieldDescriptorByAlias, gets the parent manager through GetEntityManager, and loads the
    ''' record through GetCustomSubEntityByGuid.
    ''' </summary>
    Public Shared Function GetParentEntityItem(ByVal HostFramework As Act.Framework.ActFramework,
                                         ByVal SubEntityItem As CustomSubEntityGallanex,
                                         ByVal EntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)) As CustomSubEntityGallanex
        Try
            Dim ParentEntityName As String = String.Empty
            Dim ParentItemID As New Guid
            Dim ParentEntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex) = Nothing  'this is the manager for this Subentity's parent.
            Dim ParentItem As CustomSubEntityGallanex = Nothing                                                        'this is the subentity's parent

            ' Get the Parent EntityName and contact ID
            Dim efd As Act.Framework.CustomEntities.CustomEntityFieldDescriptor = GetFieldDescriptorByAlias("ParentEntityName", EntityManager)
            ' CStr converts the stored value, and the result is compared with String.Empty to
            ' decide whether a parent exists.
            ParentEntityName = CStr(efd.GetValue(SubEntityItem))
            If ParentEntityName <> String.Empty Then
                efd = GetFieldDescriptorByAlias("ParentEntityID", EntityManager)
                ' The ID is parsed before the manager lookup, so a malformed ID goes to the Catch
                ' before any lookup is attempted.
                ParentItemID = New Guid(efd.GetValue(SubEntityItem).ToString)
                ParentEntityManager = GetEntityManager(HostFramework, ParentEntityName)
                ' When the parent entity name resolves to no manager, ParentItem stays Nothing,
                ' and that is what is returned.
                If ParentEntityManager IsNot Nothing Then
                    ParentItem = GetCustomSubEntityByGuid(ParentItemID, ParentEntityManager)
                End If
            End If
            Return ParentItem

        Catch ex As Exception
            LogError.Write(ex, "GetParentEntityItem")
        End Try
        Return Nothing
    End Function
    ''' <summary>
    ''' Same steps as GetParentEntityItem, stopping at the parent manager instead of loading the
    ''' parent record.
    ''' </summary>
    Public Shared Function GetParentEntityManager(ByVal HostFramework As Act.Framework.ActFramework,
                                                  ByVal SubEntityItem As CustomSubEntityGallanex,
                                                  ByVal EntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)) As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
        Try
            Dim ParentEntityName As String = String.Empty
            Dim ParentItemID As New Guid
            Dim ParentEntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex) = Nothing  'this is the manager for this Subentity's parent.

            ' Get the Parent EntityName and contact ID
            Dim efd As Act.Framework.CustomEntities.CustomEntityFieldDescriptor = GetFieldDescriptorByAlias("ParentEntityName", EntityManager)
            ParentEntityName = CStr(efd.GetValue(SubEntityItem))
            If ParentEntityName <> String.Empty Then
                efd = GetFieldDescriptorByAlias("ParentEntityID", EntityManager)
                ' The parsed ID is not used for the result, but the parse still runs. A value that
                ' is not a Guid therefore throws, and the method returns Nothing after logging.
                ParentItemID = New Guid(efd.GetValue(SubEntityItem).ToString)
                ParentEntityManager = GetEntityManager(HostFramework, ParentEntityName)
            End If
            Return ParentEntityManager

        Catch ex As Exception
            LogError.Write(ex, "GetParentEntityManager")
        End Try
        Return Nothing
    End Function
    ''' <summary>
    ''' Edit entry point for a caller that already holds a binding source. It builds both preference
    ''' objects, a GridEX instance and a layout path, then opens the details view and tab.
    ''' </summary>
    Public Shared Function SubEntityItemEdit(ByVal HostApplication As Object,
                                          ByVal HostFramework As Act.Framework.ActFramework,
                                          ByVal subentityitem As CustomSubEntityGallanex,
                                          ByVal entitymanager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex),
                                          ByVal entitybindingsource As BindingSource,
                                          ByVal ShowDialog As Boolean) As DialogResult
        Dim PerferencesNetwork As Gallanex.Common.Classes.Preferences_Impact = Nothing
        Dim PerferencesEntity As Gallanex.Common.Classes.Preferences_View
        ' Preference folder path, built as the preference path plus "\" plus GallanexSupportFolder
        ' plus "Gallanex.UI.Toolkit\".
        Dim Documentfoldername As String = GetPreferencePath() + "\" + GallanexSupportFolder + "Gallanex.UI.Toolkit\"
        Dim HostImpactpath As String = HostFramework.SupplementalFileManager.Workgroup.Path.ToString
        ' Network preferences are keyed by that folder, the workgroup supplemental-file path and
        ' the current database.
        PerferencesNetwork = New Gallanex.Common.Classes.Preferences_Impact(Documentfoldername, HostImpactpath, HostFramework.CurrentDatabase)
        ' Entity preferences use the same folder, path and database, plus the managed entity's
        ' name. The shared flag is True only when SharedPreferences equals the string "TRUE".
        PerferencesEntity = New Gallanex.Common.Classes.Preferences_View(Documentfoldername, HostImpactpath, HostFramework.CurrentDatabase, entitymanager.ManagedEntity.Name, IIf(PerferencesNetwork.SharedPreferences = "TRUE", True, False), String.Empty)
        ' A new GridEX instance, not placed on any form, is created here and passed on.
        Dim gridex As New Janus.Windows.GridEX.GridEX
        ' The layout path is the shared preference folder joined directly to the details layout
        ' file name returned for this entity with index 0.
        Dim layoutfilepath As String = PerferencesNetwork.PreferenceFolderShared + PerferencesNetwork.CurrentDetailsLayoutFileName(entitymanager.ManagedEntity.Name, 0)
        ' No parent manager or parent record is passed, the caller's binding source is used, and
        ' the final argument is Nothing.
        Return SubEntityItemEdit(HostApplication, HostFramework, EntityViewMode.Details, EntityTabMode.Details, subentityitem, Nothing, Nothing, entitymanager.ManagedEntity.Name, entitymanager, entitybindingsource, gridex, PerferencesEntity, PerferencesNetwork, ShowDialog, layoutfilepath, Nothing)
    End Function
    Public Shared Function SubEntityItemEdit(ByVal HostApplication As Object,
                                          ByVal HostFramework As Act.Framework.ActFramework,
                                           ByVal EntityViewMode As EntityViewMode,
                                           ByVal EntityTabMode As EntityTabMode,
                                          ByVal subentityitem As CustomSubEntityGallanex,
                                          ByVal parententityitem As CustomSubEntityGallanex,
                                          ByVal entitymanager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex),
                                          ByVal ShowDialog As Boolean) As DialogResult
        ' Fills in Nothing for the parent manager and an empty layout name. The 10-argument
        ' overload replaces that empty name with the entity's default layout path, because
        ' File.Exists is false for it.
        Return SubEntityItemEdit(HostApplication, HostFramework, EntityViewMode, EntityTabMode, subentityitem, Nothing, parententityitem, entitymanager, String.Empty, ShowDialog)
    End Function
    Public Shared Function SubEntityItemEdit(ByVal HostApplication As Object,
                                          ByVal HostFramework As Act.Framework.ActFramework,
                                           ByVal EntityViewMode As EntityViewMode,
                                           ByVal EntityTabMode As EntityTabMode,
                                          ByVal subentityitem As CustomSubEntityGallanex,
                                          ByVal parententityitem As CustomSubEntityGallanex,
                                          ByVal entitymanager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex),
                                          ByVal LayoutFileName As String) As DialogResult
        ' Same as the previous overload, except that the dialog is always shown and the caller
        ' chooses the layout file.
        Return SubEntityItemEdit(HostApplication, HostFramework, EntityViewMode, EntityTabMode, subentityitem, Nothing, parententityitem, entitymanager, LayoutFileName, True)
    End Function
    Public Shared Function SubEntityItemEdit(ByVal HostApplication As Object,
                                          ByVal HostFramework As Act.Framework.ActFramework,
                                           ByVal EntityViewMode As EntityViewMode,
                                           ByVal EntityTabMode As EntityTabMode,
                                          ByVal subentityitem As CustomSubEntityGallanex,
                                          ByVal parententityitem As CustomSubEntityGallanex,
                                          ByVal entitymanager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)) As DialogResult
        ' Always shows the dialog and passes an empty layout name, so the default layout path is
        ' used.
        Return SubEntityItemEdit(HostApplication, HostFramework, EntityViewMode, EntityTabMode, subentityitem, Nothing, parententityitem, entitymanager, String.Empty, True)
    End Function
    Public Shared Function SubEntityItemEdit(ByVal HostApplication As Object,
                                          ByVal HostFramework As Act.Framework.ActFramework,
                                           ByVal EntityViewMode As EntityViewMode,
                                           ByVal EntityTabMode As EntityTabMode,
                                          ByVal subentityitem As CustomSubEntityGallanex,
                                           ByVal parententitymanager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex),
                                           ByVal parententityitem As CustomSubEntityGallanex,
                                          ByVal entitymanager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex),
                                          ByVal LayoutFileName As String,
                                          ByVal ShowDialog As Boolean) As DialogResult

        Dim EntityList As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex) = Nothing
        ' The single record is wrapped in a CustomEntityList, so the new binding source has a list
        ' containing just that record.
        EntityList = GetCustomSubEntityAsCustomEntityList(subentityitem, entitymanager)
        Dim EntityBindingSource = New BindingSource 'creating a new binding source for the edit form
        EntityBindingSource.DataSource = EntityList
        Dim PerferencesNetwork As Gallanex.Common.Classes.Preferences_Impact

        Dim Documentfoldername As String = GetPreferencePath() + "\" + GallanexSupportFolder + "Gallanex.UI.Toolkit\"
        Dim HostImpactpath As String = HostFramework.SupplementalFileManager.Workgroup.Path.ToString
        PerferencesNetwork = New Gallanex.Common.Classes.Preferences_Impact(Documentfoldername, HostImpactpath, HostFramework.CurrentDatabase)
        ' A layout file that does not exist, including an empty name, is replaced by a default
        ' path. For entity "Orders" that path is PreferenceFolderShared + "Orders\" +
        ' CurrentDetailsLayoutFileName("Orders", 0).
        If Not IO.File.Exists(LayoutFileName) Then
            LayoutFileName = PerferencesNetwork.PreferenceFolderShared + entitymanager.ManagedEntity.Name + "\" + PerferencesNetwork.CurrentDetailsLayoutFileName(entitymanager.ManagedEntity.Name, 0)
        End If

        ' The entity name is taken from the manager. Nothing is passed for the grid and for the
        ' entity preferences, and only the network preferences built above are forwarded.
        Return SubEntityItemEdit(HostApplication,
                                HostFramework,
                                EntityViewMode,
                                EntityTabMode,
                                subentityitem,
                                parententitymanager,
                                parententityitem,
                                entitymanager.ManagedEntity.Name,
                                entitymanager,
                                EntityBindingSource,
                                Nothing,
                                Nothing,
                                PerferencesNetwork,
                                ShowDialog,
                                LayoutFileName,
                                Nothing)
    End Function

    ''' <summary>
    ''' Used by callers that already hold a grid and both preference objects. It always shows the
    ''' dialog and passes no parent manager.
    ''' </summary>
    Public Shared Function SubEntityItemEdit(ByVal HostApplication As Object,
                                              ByVal HostFramework As Act.Framework.ActFramework,
                                              ByVal EntityViewMode As EntityViewMode,
                                              ByVal EntityTabMode As EntityTabMode,
                                              ByVal subentityitem As CustomSubEntityGallanex,
                                              ByVal parententityitem As CustomSubEntityGallanex,
                                              ByVal entityname As String,
                                              ByVal entitymanager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex),
                                              ByVal entitybindingsource As BindingSource,
                                              ByVal gridex As Janus.Windows.GridEX.GridEX,
                                              ByVal PerferencesEntity As Gallanex.Common.Classes.Preferences_View,
                                              ByVal PerferencesNetwork As Gallanex.Common.Classes.Preferences_Impact) As DialogResult
        ' The layout path is built here from the shared folder and layout file name without an
        ' entity subfolder, and the final argument is Nothing.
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
                                 PerferencesNetwork.PreferenceFolderShared + PerferencesNetwork.CurrentDetailsLayoutFileName(entitymanager.ManagedEntity.Name, 0),
                                 Nothing)
    End Function

#End Region


End Class
