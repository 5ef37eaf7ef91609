' Shared helpers for custom sub-entities in the Act! framework, in three groups. The first turns a
' grid column or a loose name into a CustomEntityFieldDescriptor through a chain of
' case-insensitive fallbacks. The second goes from an entity name to a CustomEntityDescriptor,
' then to a CustomSubEntityManager, then to entity lists chosen by GUID or by parent link. The
' third changes the schema by deleting an entity, deleting a field or adding a field through a
' dialog. Every schema change first checks ACTData.CanUserModifyDatabase. The entity and field
' deletes also lock the database and, afterwards, unlock it and refresh the field schema.
Imports System.Windows.Forms
Imports Act.Framework
Imports Act.Framework.CustomEntities
Imports Act.Framework.Diagnostics
Imports Act.Framework.ActFramework
Imports Act.Framework.Exceptions
Imports Act.Framework.CustomEntities.CustomEntityManager(Of CustomSubEntityGallanex)
Imports Act.Framework.IManagedEntityDescriptor
Imports Act.Framework.Database
Imports Act.Framework.Database.ACTData
Imports Act.Shared.Collections.DataList(Of CustomSubEntityGallanex)
Imports Act.Shared.DataListSorter
Imports Gallanex.Common.Classes.CustomSubEntity
Imports Gallanex.Common.Toolkit.DialogReports
Imports Gallanex.Common.UI
Imports Gallanex.Common.Utilities
Imports System.windows.forms.MessageBoxButtons
Imports System.windows.forms.MessageBoxIcon
Imports System.windows.forms.DialogResult

Partial Public Class CustomSubEntity

    ''' <summary>
    ''' Resolves the descriptor behind a GridEX column. It tries DataMember first and falls back to
    ''' Key only when DataMember finds nothing. Both go through GetFieldDescriptorByANYString, so
    ''' they share its whole fallback chain. A null manager returns Nothing without touching the
    ''' column. Any exception is logged and turned into Nothing rather than rethrown.
    ''' </summary>
    Public Shared Function GetFieldDescriptorByANY(ByVal Column As Janus.Windows.GridEX.GridEXColumn, ByVal EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)) As CustomEntityFieldDescriptor
        Try
            Dim tmpEntityFieldDescriptor As CustomEntityFieldDescriptor = Nothing
            If EntityManager Is Nothing Then Return tmpEntityFieldDescriptor

            Dim strColName As String = Column.DataMember
            ' Only the part after the entity name and a space is kept, and only when DataMember
            ' starts with them. For example "Orders Amount" becomes "Amount".
            If Column.DataMember.ToUpper.StartsWith(EntityManager.ManagedEntity.Name.ToUpper & " ") Then
                strColName = strColName.Substring((EntityManager.ManagedEntity.Name & " ").Length)
            End If

            tmpEntityFieldDescriptor = GetFieldDescriptorByANYString(strColName, EntityManager)
            ' Key is tried only when DataMember fails, because a column's key can differ from its
            ' bound member. It gets the same entity-name prefix strip as DataMember.
            If tmpEntityFieldDescriptor Is Nothing Then
                Dim strKey As String = Column.Key
                If Column.Key.ToUpper.StartsWith(EntityManager.ManagedEntity.Name.ToUpper & " ") Then
                    strKey = strKey.Substring((EntityManager.ManagedEntity.Name & " ").Length)
                End If
                tmpEntityFieldDescriptor = GetFieldDescriptorByANYString(strKey, EntityManager)
            End If
            Return tmpEntityFieldDescriptor
        Catch ex As Exception
            LogError.Write(ex, "GetFieldDescriptorByANY:Column")
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Tries one lookup after another and returns the first hit. The order is alias, display name,
    ''' any column name, then a column in a table named after the entity. Next comes a dotted
    ''' "Table.Column" form, then the alias with underscores turned into spaces, and finally the
    ''' alias and the display name with the entity name put back in front. Reordering the steps
    ''' changes which descriptor wins when several of them match.
    ''' </summary>
    Public Shared Function GetFieldDescriptorByANYString(ByVal sFieldName As String, ByVal EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)) As CustomEntityFieldDescriptor
        Try
            Dim tmpEntityFieldDescriptor As CustomEntityFieldDescriptor = Nothing

            ' The prefix is stripped again here because this method is also called directly, and
            ' not only from GetFieldDescriptorByANY. A name that arrives already stripped is
            ' stripped a second time only if it still starts with the entity name and a space.
            If sFieldName.ToUpper.StartsWith(EntityManager.ManagedEntity.Name.ToUpper & " ") Then
                sFieldName = sFieldName.Substring((EntityManager.ManagedEntity.Name & " ").Length)
            End If

            If tmpEntityFieldDescriptor Is Nothing Then
                tmpEntityFieldDescriptor = GetFieldDescriptorByAlias(sFieldName, EntityManager)
            Else
                Return tmpEntityFieldDescriptor
            End If

            If tmpEntityFieldDescriptor Is Nothing Then
                tmpEntityFieldDescriptor = GetFieldDescriptorByDisplayName(sFieldName, EntityManager)
            Else
                Return tmpEntityFieldDescriptor
            End If

            If tmpEntityFieldDescriptor Is Nothing Then
                tmpEntityFieldDescriptor = GetFieldDescriptorByColumnName(sFieldName, EntityManager)
            Else
                Return tmpEntityFieldDescriptor
            End If

            If tmpEntityFieldDescriptor Is Nothing Then
                ' This uses the three-argument column lookup with the entity name as the table.
                ' That brings in its underscore-suffix pass and its "TBL_" pass as well.
                tmpEntityFieldDescriptor = GetFieldDescriptorByColumnName(EntityManager.ManagedEntity.Name, sFieldName, EntityManager)
            Else
                Return tmpEntityFieldDescriptor
            End If

            If tmpEntityFieldDescriptor Is Nothing Then
                Try
                    ' The text is split at the first dot only. For example "Orders.Cust.Amount"
                    ' becomes table "Orders" and column "Cust.Amount". Errors in this step are
                    ' swallowed so the later fallbacks still run.
                    If sFieldName.IndexOf(".") <> -1 Then
                        Dim sTable As String = sFieldName.Substring(0, sFieldName.IndexOf("."))
                        Dim sColumn As String = sFieldName.Substring(sFieldName.IndexOf(".") + 1)
                        If tmpEntityFieldDescriptor Is Nothing Then tmpEntityFieldDescriptor = GetFieldDescriptorByColumnName(sTable, sColumn, EntityManager)
                    End If
                Catch ex As Exception

                End Try

            Else
                Return tmpEntityFieldDescriptor
            End If

            If tmpEntityFieldDescriptor Is Nothing Then
                ' Lets a name such as "Due_Date" match an alias "Due Date". There is no Else
                ' return here, so a hit is returned by the check that follows.
                tmpEntityFieldDescriptor = GetFieldDescriptorByAlias(sFieldName.Replace("_", " "), EntityManager)
            End If

            If tmpEntityFieldDescriptor Is Nothing Then
                ' Rebuilds the prefixed form for aliases that carry the entity name. For example,
                ' with entity "Orders" and name "Amount" it looks for "ORDERS Amount". Case does
                ' not matter because the alias lookup compares in upper case.
                tmpEntityFieldDescriptor = GetFieldDescriptorByAlias(EntityManager.ManagedEntity.Name.ToUpper & " " & sFieldName, EntityManager)
            Else
                Return tmpEntityFieldDescriptor
            End If

            If tmpEntityFieldDescriptor Is Nothing Then
                tmpEntityFieldDescriptor = GetFieldDescriptorByDisplayName(EntityManager.ManagedEntity.Name.ToUpper & " " & sFieldName, EntityManager)
            Else
                Return tmpEntityFieldDescriptor
            End If

            If tmpEntityFieldDescriptor Is Nothing Then
                Return Nothing
            Else
                Return tmpEntityFieldDescriptor
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Overload that starts from an entity name instead of a manager. It resolves the descriptor,
    ''' then the sub-entity manager, then runs the manager-based alias lookup. If the entity cannot
    ''' be resolved it returns Nothing rather than throwing.
    ''' </summary>
    Public Shared Function GetFieldDescriptorByAlias(ByVal HostFramework As ActFramework, ByVal sAliasName As String, ByVal sEntityName As String) As CustomEntityFieldDescriptor
        Try
            Dim CustomEntityDescriptor As CustomEntityDescriptor = Nothing
            Dim EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex) = Nothing

            CustomEntityDescriptor = GetCustomEntityDescriptor(HostFramework, sEntityName)
            If CustomEntityDescriptor IsNot Nothing Then
                EntityManager = HostFramework.CustomEntities.GetSubEntityManager(Of CustomSubEntityGallanex)(CustomEntityDescriptor)
            End If

            If EntityManager IsNot Nothing Then
                Return GetFieldDescriptorByAlias(sAliasName, EntityManager)
            Else
                Return Nothing
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Linear scan comparing display names in upper case. The first match in the order the manager
    ''' returns its descriptors wins, and no match gives Nothing.
    ''' </summary>
    Public Shared Function GetFieldDescriptorByDisplayName(ByVal sDisplayName As String, ByVal manager As CustomSubEntityManager(Of CustomSubEntityGallanex)) As CustomEntityFieldDescriptor
        Try
            Dim item As CustomEntityFieldDescriptor
            For Each item In manager.GetCustomEntityFieldDescriptors
                If sDisplayName.ToUpper = item.DisplayName.ToUpper Then
                    Return item
                End If
                Dim sDummyString As String = "sDummyString"
            Next
            Return Nothing
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' A descriptor with an alias is compared only by its alias. Only descriptors without an alias
    ''' are compared by ColumnName. So a field whose alias differs from its column name is not found
    ''' here by column name.
    ''' </summary>
    Public Shared Function GetFieldDescriptorByAlias(ByVal sAliasName As String, ByVal manager As CustomSubEntityManager(Of CustomSubEntityGallanex)) As CustomEntityFieldDescriptor
        Try
            Dim item As CustomEntityFieldDescriptor
            For Each item In manager.GetCustomEntityFieldDescriptors
                If item.Alias IsNot Nothing Then
                    If sAliasName.ToUpper = item.Alias.ToUpper Then
                        Return item
                    End If
                Else
                    If sAliasName.ToUpper = item.ColumnName.ToUpper Then
                        Return item
                    End If
                End If
                Dim sDummyString As String = "sDummyString"
            Next
            Return Nothing
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Both the alias and the table name must match, compared case-insensitively. Unlike the
    ''' two-argument overload, descriptors without an alias are skipped entirely rather than
    ''' compared by column name.
    ''' </summary>
    Public Shared Function GetFieldDescriptorByAlias(ByVal sTableName As String, _
                                               ByVal sAliasName As String, _
                                               ByVal manager As CustomSubEntityManager(Of CustomSubEntityGallanex)) As CustomEntityFieldDescriptor
        Try
            Dim item As CustomEntityFieldDescriptor
            For Each item In manager.GetCustomEntityFieldDescriptors
                If item.Alias IsNot Nothing Then
                    If sAliasName.ToUpper = item.Alias.ToUpper And sTableName.ToUpper = item.TableName.ToUpper Then
                        Return item
                    End If
                    Dim sDummyString As String = "sDummyString"
                End If
            Next
            Return Nothing
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Matches on column name alone, in any table, so the first descriptor in manager order wins
    ''' when several tables share a column name.
    ''' </summary>
    Public Shared Function GetFieldDescriptorByColumnName(ByVal sColumnName As String, _
                                                           ByVal manager As CustomSubEntityManager(Of CustomSubEntityGallanex)) As CustomEntityFieldDescriptor
        Try
            Dim item As CustomEntityFieldDescriptor
            For Each item In manager.GetCustomEntityFieldDescriptors
                If sColumnName.ToUpper = item.ColumnName.ToUpper Then
                    Return item
                End If
                Dim sDummyString As String = "sDummyString"
            Next
            Return Nothing
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Runs three separate passes over the descriptors and returns as soon as one matches. The
    ''' first pass wants an exact column and table. The second is the underscore-suffix pass. The
    ''' third toggles a "TBL_" table prefix.
    ''' </summary>
    Public Shared Function GetFieldDescriptorByColumnName(ByVal sTableName As String, _
                                                          ByVal sColumnName As String, _
                                                          ByVal manager As CustomSubEntityManager(Of CustomSubEntityGallanex)) As CustomEntityFieldDescriptor
        Try
            Dim item As CustomEntityFieldDescriptor
            For Each item In manager.GetCustomEntityFieldDescriptors
                If sColumnName.ToUpper = item.ColumnName.ToUpper And sTableName.ToUpper = item.TableName.ToUpper Then
                    Return item
                End If
                Dim sDummyString As String = "sDummyString"
            Next
            For Each item In manager.GetCustomEntityFieldDescriptors
                ' Items whose column names both contain an underscore also match when everything
                ' before the last underscore agrees. For example "AMOUNT_1" and "AMOUNT_2" both
                ' reduce to "AMOUNT". The table must equal sTableName, or sTableName with "CUST_"
                ' in front. This pass runs only when no exact match was found.
                If Not item.ColumnName.LastIndexOf("_") = -1 And Not sColumnName.LastIndexOf("_") = -1 Then
                    If sColumnName.ToUpper.Substring(0, sColumnName.LastIndexOf("_")) = _
                       item.ColumnName.ToUpper.Substring(0, item.ColumnName.LastIndexOf("_")) And _
                       sTableName.ToUpper = item.TableName.ToUpper Then
                        Return item
                    End If
                    Dim sDummyString2 As String = "sDummyString"
                    ' Same underscore-prefix comparison as just above, but the table must be the
                    ' given name with "CUST_" in front. For example, "ORDERS" matches table
                    ' "CUST_ORDERS".
                    If sColumnName.ToUpper.Substring(0, sColumnName.LastIndexOf("_")) = _
                       item.ColumnName.ToUpper.Substring(0, item.ColumnName.LastIndexOf("_")) And _
                       "CUST_" & sTableName.ToUpper = item.TableName.ToUpper Then
                        Return item
                    End If
                    Dim sDummyString3 As String = "sDummyString"
                End If
            Next

            ' Toggles the prefix by testing it in upper case. For example "TBL_Orders" becomes
            ' "Orders", and "Orders" becomes "TBL_Orders". This last pass needs an exact column
            ' name, with no underscore matching.
            If sTableName.ToUpper.StartsWith("TBL_") Then
                sTableName = sTableName.Substring(4)
            Else
                sTableName = "TBL_" & sTableName
            End If
            Dim item2 As CustomEntityFieldDescriptor
            For Each item2 In manager.GetCustomEntityFieldDescriptors
                If sColumnName.ToUpper = item2.ColumnName.ToUpper And sTableName.ToUpper = item2.TableName.ToUpper Then
                    Return item2
                End If
                Dim sDummyString As String = "sDummyString"
            Next

            Return Nothing
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Thin wrapper over the framework call. Exceptions are rethrown unchanged.
    ''' </summary>
    Public Shared Function GetCustomSubEntityManager(ByVal HostFramework As ActFramework, ByVal Descriptor As CustomEntityDescriptor) As CustomSubEntityManager(Of CustomSubEntityGallanex)
        Try
            Return HostFramework.CustomEntities.GetSubEntityManager(Of CustomSubEntityGallanex)(Descriptor)
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Resolves the manager by entity name and returns the entities with the given keys, ordered by
    ''' SortCriteria. Nothing is returned when the entity name does not resolve to a manager.
    ''' </summary>
    Public Shared Function GetCustomSubEntityListByGuids(ByVal HostFramework As Act.Framework.ActFramework, _
                                                   ByVal EntityName As String, _
                                                   ByVal SortCriteria() As Act.Shared.Collections.SortCriteria, _
                                                   ByVal EntityKeys() As System.Guid) As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex)
        Try
            Dim sm As CustomSubEntityManager(Of CustomSubEntityGallanex) = GetEntityManager(HostFramework, EntityName)
            If sm IsNot Nothing Then
                Return sm.GetCustomEntitiesByID(SortCriteria, EntityKeys)
            End If
        Catch ex As Exception
            Throw ex
        End Try
        Return Nothing
    End Function


    ''' <summary>
    ''' Returns the child records whose ParentEntityID field matches the parent's GUID in string
    ''' form. A single-element filter array goes to GetEntityList with the caller's sort order. A
    ''' null child manager gives Nothing.
    ''' </summary>
    Public Shared Function GetChildSubEntityList(ByVal HostFramework As Act.Framework.ActFramework, _
                                          ByVal EntityManagerChild As CustomSubEntityManager(Of CustomSubEntityGallanex), _
                                          ByVal EntityGuidParent As System.Guid, _
                                          ByVal SortCriteria() As Act.Shared.Collections.SortCriteria) As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex)
        Try
            If EntityManagerChild IsNot Nothing Then
                Dim fcArray(0) As IFilterCriteria
                fcArray(0) = FilterCriteria(EntityManagerChild, "ParentEntityID", 0, EntityGuidParent.ToString)
                Dim ItemList As CustomEntityList(Of CustomSubEntityGallanex) = Nothing
                ItemList = CustomSubEntity.GetEntityList(EntityManagerChild, SortCriteria, fcArray)
                Return ItemList
            End If

            Return Nothing
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Shared Function GetCustomSubEntityByGuid(ByVal entityguid As System.Guid, ByVal manager As CustomSubEntityManager(Of CustomSubEntityGallanex)) As CustomSubEntityGallanex
        Try
            If entityguid.ToString = "00000000-0000-0000-0000-000000000000" Then Return Nothing
            ' Queries by ID through the manager. The branches below handle zero, one or several
            ' rows coming back.
            Dim aList As CustomEntityList(Of CustomSubEntityGallanex) = manager.GetCustomEntitiesByID(Nothing, New Guid() {entityguid})
            ' No rows: falls through to the final Return Nothing.
            If aList.Count = 0 Then

            ElseIf aList.Count = 1 Then
                Return aList.Item(0)
            Else
                'try to find an entry just by guid.
                For Each entity As CustomSubEntityGallanex In aList
                    If entity.ID = entityguid Then
                        Return entity
                    End If
                Next
            End If
            Return Nothing
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Returns a fresh list holding this entity, read back from the manager by its ID, for callers
    ''' that need a CustomEntityList rather than a single item. A null entity or a null manager
    ''' gives Nothing.
    ''' </summary>
    Public Shared Function GetCustomSubEntityAsCustomEntityList(ByVal cCustomSubEntityGallanex As CustomSubEntityGallanex, ByVal manager As CustomSubEntityManager(Of CustomSubEntityGallanex)) As CustomEntityList(Of CustomSubEntityGallanex)
        Try
            If cCustomSubEntityGallanex Is Nothing Or manager Is Nothing Then Return Nothing
            Return manager.GetCustomEntitiesByID(Nothing, New Guid() {cCustomSubEntityGallanex.ID})
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Deletes a whole custom entity definition. It returns True when the entity is deleted, and
    ''' also when no descriptor is found for the name, so a missing entity counts as done. It
    ''' returns False after telling the user why the database cannot be changed.
    ''' </summary>
    Public Shared Function SubEntityDelete(ByVal HostFramework As ActFramework, _
                                     ByVal sEntityName As String) As Boolean
        Try
            'Verify whether the user can modify database
            If ACTData.CanUserModifyDatabase(HostFramework) Then
                'Get Descriptor of specified Entity
                Dim EntityDescriptor As CustomEntityDescriptor = GetCustomEntityDescriptor(HostFramework, sEntityName)
                'Verify Descriptor
                If EntityDescriptor Is Nothing Then Return True

                ' The database stays locked only around the delete. Unlocking sits in Finally so a
                ' failed delete does not leave it locked.
                HostFramework.Database.LockDatabase(CType(2, DatabaseLockReason))
                Try
                    HostFramework.CustomEntities.DeleteCustomEntity(EntityDescriptor)
                Finally
                    ' Errors from unlocking and from the schema refresh are swallowed. That way an
                    ' exception raised by the delete itself is the one that reaches the caller.
                    Try
                        HostFramework.Database.UnlockDatabase()
                        HostFramework.Fields.RefreshSchema()
                    Catch
                    End Try
                End Try
                Return True
            Else
                ' A subscriber database gets an informational message; any other refusal gets a
                ' privilege warning. Both cases return False.
                If HostFramework.ActDatabase.IsSubscriber Then
                    MessageBox.Show("You cannot make changes to a remote database.", "Gallanex.UI.Impact.v5", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    MessageBox.Show("You do not have privileges to make changes to the database.", "Gallanex.UI.Impact.v5", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
                Return False
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Deletes one field of a custom entity. Null descriptors return False at once, without
    ''' checking permissions and without any message.
    ''' </summary>
    Public Shared Function SubEntityFieldDelete( _
                    ByVal HostFramework As ActFramework, _
                    ByVal EntityDescriptor As CustomEntityDescriptor, _
                    ByVal EntityFieldDescriptor As CustomEntityFieldDescriptor) As Boolean
        Try
            If EntityDescriptor Is Nothing Then Return False
            If EntityFieldDescriptor Is Nothing Then Return False
            'Verify whether the user can modify database
            If ACTData.CanUserModifyDatabase(HostFramework) Then
                HostFramework.Database.LockDatabase(CType(4, DatabaseLockReason))
                ' Descriptor change notifications are suspended while the field is deleted. They
                ' are resumed in Finally, before the unlock, so an exception cannot leave them
                ' suspended.
                DescriptorBaseManager.SuspendNotification()
                Try
                    ' The custom field descriptor is first turned into a framework
                    ' FieldDescriptor, because Fields.Delete works on that type.
                    HostFramework.Fields.Delete(GetFieldDescriptorFromCustomFieldDescriptor(HostFramework, EntityDescriptor, EntityFieldDescriptor))
                Finally
                    DescriptorBaseManager.ResumeNotification()
                    Try
                        HostFramework.Database.UnlockDatabase()
                        HostFramework.Fields.RefreshSchema()
                    Catch
                    End Try
                End Try
                Return True
            Else
                If HostFramework.ActDatabase.IsSubscriber Then
                    MessageBox.Show("You cannot make changes to a remote database.", "Gallanex.UI.Impact.v5", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    MessageBox.Show("You do not have privileges to make changes to the database.", "Gallanex.UI.Impact.v5", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
                Return False
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Opens the field add/edit dialog pre-filled with a default data type and name. On OK it
    ''' refreshes the schema and returns the dialog's FieldDescriptor. Cancel returns Nothing. Using
    ''' disposes the form even when Return leaves from inside the block.
    ''' </summary>
    Public Shared Function SubEntityFieldAdd( _
                 ByVal HostFramework As ActFramework, _
                 ByVal EntityDescriptor As CustomEntityDescriptor, _
                 ByVal DefaultFieldDataType As FieldDataType, ByVal DefaultFieldName As String) As FieldDescriptor
        Try
            'Verify whether the user can modify database
            If ACTData.CanUserModifyDatabase(HostFramework) Then
                Using SubEntityFieldAddEditGUI As New frmSubEntityFieldsGallanex(HostFramework, EntityDescriptor, Nothing, DefaultFieldDataType, DefaultFieldName)
                If SubEntityFieldAddEditGUI.ShowDialog() = DialogResult.OK Then
                    ' The schema is refreshed before the descriptor is handed back so that callers
                    ' see the new field.
                    HostFramework.Fields.RefreshSchema()
                    Return SubEntityFieldAddEditGUI.FieldDescriptor
                End If
                End Using
                Return Nothing

            Else
                If HostFramework.ActDatabase.IsSubscriber Then
                    MessageBox.Show("You cannot make changes to a remote database.", "Gallanex.UI.Impact.v5", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    MessageBox.Show("You do not have privileges to make changes to the database.", "Gallanex.UI.Impact.v5", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
                Return Nothing
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Convenience overload that looks up the entity descriptor by the manager's entity name and
    ''' opens the dialog without defaults. It has no Try block, so any exception reaches the caller
    ''' exactly as raised.
    ''' </summary>
    Public Shared Function SubEntityFieldAdd( _
                 ByVal HostFramework As ActFramework, _
                 ByVal EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)) As FieldDescriptor
        Dim EntityDescriptor As CustomEntityDescriptor = Nothing
        EntityDescriptor = GetCustomEntityDescriptor(HostFramework, EntityManager.ManagedEntity.Name)
        Return SubEntityFieldAdd( _
                 HostFramework, _
                 EntityDescriptor)
    End Function

    ''' <summary>
    ''' Same flow as the overload with defaults, but the dialog opens empty. The schema refresh and
    ''' the Nothing results on cancel or refusal behave the same way.
    ''' </summary>
    Public Shared Function SubEntityFieldAdd( _
                ByVal HostFramework As ActFramework, _
                ByVal EntityDescriptor As CustomEntityDescriptor) As FieldDescriptor
        Try
            'Verify whether the user can modify database
            If ACTData.CanUserModifyDatabase(HostFramework) Then
                Using SubEntityFieldAddEditGUI As New frmSubEntityFieldsGallanex(HostFramework, EntityDescriptor, Nothing)
                If SubEntityFieldAddEditGUI.ShowDialog() = DialogResult.OK Then
                    HostFramework.Fields.RefreshSchema()
                    Return SubEntityFieldAddEditGUI.FieldDescriptor
                End If
                End Using
                Return Nothing

            Else
                If HostFramework.ActDatabase.IsSubscriber Then
                    MessageBox.Show("You cannot make changes to a remote database.", "Gallanex.UI.Impact.v5", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    MessageBox.Show("You do not have privileges to make changes to the database.", "Gallanex.UI.Impact.v5", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
                Return Nothing
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Name to descriptor to manager. Returns Nothing when no descriptor is found for the name, and
    ''' rethrows framework errors.
    ''' </summary>
    Public Shared Function GetEntityManager(ByVal HostFramework As ActFramework, ByVal EntityName As String) As CustomSubEntityManager(Of CustomSubEntityGallanex)
        Try
            Dim EntityDescriptor As CustomEntityDescriptor = Nothing
            Dim EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex) = Nothing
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
    ''' Follows a sub-entity's parent link. It reads the ParentEntityName and ParentEntityID fields
    ''' by alias, resolves the parent entity's manager from that name, and loads the parent by GUID.
    ''' Every failure, such as a missing field, unparseable GUID text or an unknown entity, is
    ''' logged and gives Nothing.
    ''' </summary>
    Public Shared Function GetParentEntityItem( _
                        ByVal HostFramework As Act.Framework.ActFramework, _
                        ByVal SubEntityItem As CustomSubEntityGallanex, _
                        ByVal EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)) As CustomSubEntityGallanex
        Try

            Dim ParentEntityName As String = String.Empty
            Dim ParentEntityID As System.Guid = New Guid()
            Dim ParentEntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex) = Nothing
            Dim Parent As CustomSubEntityGallanex = Nothing

            Dim f As CustomEntityFieldDescriptor = GetFieldDescriptorByAlias("ParentEntityName", EntityManager)
            ' If the alias is not found, f is Nothing and this line throws. The Catch below turns
            ' that into a logged Nothing.
            ParentEntityName = CStr(f.GetValue(SubEntityItem))

            ' In VB a Nothing string equals String.Empty under "<>", so a parent name that is null
            ' or empty skips the lookup and leaves Parent as Nothing.
            If ParentEntityName <> String.Empty Then
                Dim fid As CustomEntityFieldDescriptor = GetFieldDescriptorByAlias("ParentEntityID", EntityManager)
                ' The stored value is converted to text and parsed as a GUID. Text that is not a
                ' GUID throws and ends in the Catch.
                ParentEntityID = New Guid(fid.GetValue(SubEntityItem).ToString)
                ParentEntityManager = GetEntityManager(HostFramework, ParentEntityName)
                If ParentEntityManager IsNot Nothing Then
                    Parent = GetCustomSubEntityByGuid(ParentEntityID, ParentEntityManager)
                End If
            End If
            Return Parent
        Catch ex As Exception
            LogError.Write(ex, "GetParentEntityItem")
            Return Nothing
        End Try
    End Function

End Class
