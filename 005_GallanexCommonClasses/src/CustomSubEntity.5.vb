' Resolves custom sub-entity field descriptors in the Act framework by matching names
' case-insensitively against alias, display name, column name and table name, and loads sub-entity
' records by ID or by parent. GetFieldDescriptorByANY and GetFieldDescriptorByANYString form a
' fallback chain: they strip a leading entity-name prefix, then try the single-purpose matchers in
' a fixed order and return the first hit. The schema-changing methods first check
' ACTData.CanUserModifyDatabase and lock the database around the change. They then unlock and
' refresh the schema in a Finally block, so cached field metadata reflects the change. Lookups
' pass exceptions on to callers, except GetFieldDescriptorByANY, which logs them and returns
' Nothing.
Imports Gallanex.Common.Utilities

Partial Public Class CustomSubEntity

#Region "Field Methods"
    ''' <summary>
    ''' Maps a custom-entity field descriptor to the framework's database FieldDescriptor by
    ''' comparing column names case-insensitively. With no manager it scans the MutableEntity record
    ''' type's fields. Otherwise it scans only the fields of the entity that the manager manages.
    ''' The first match wins.
    ''' </summary>
    Public Shared Function GetFieldDescriptorFromCustomFieldDescriptor(ByVal HostFramework As Act.Framework.ActFramework, _
           ByVal EntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex), _
           ByVal CustomFieldDescriptor As Act.Framework.CustomEntities.CustomEntityFieldDescriptor) As Act.Framework.Database.FieldDescriptor
        Try
            If EntityManager Is Nothing Then
                ' CustomFieldDescriptor must not be Nothing, because its ColumnName is read on
                ' every iteration.
                For Each FieldDescriptor As Act.Framework.Database.FieldDescriptor In HostFramework.Fields.GetFields(Act.Framework.RecordType.MutableEntity)
                    If FieldDescriptor.ColumnName.ToString.ToUpper = CustomFieldDescriptor.ColumnName.ToString.ToUpper Then
                        Return FieldDescriptor
                    End If
                    Dim sTest As String = "sDummyString"
                Next
            Else
                ' The entity descriptor is looked up by the managed entity's name so that
                ' GetFields enumerates this entity's columns only.
                Dim oCustomEntityDescriptor As Act.Framework.CustomEntities.CustomEntityDescriptor = GetCustomEntityDescriptor(HostFramework, EntityManager.ManagedEntity.Name)
                For Each FieldDescriptor As Act.Framework.Database.FieldDescriptor In HostFramework.Fields.GetFields(oCustomEntityDescriptor)
                    If FieldDescriptor.ColumnName.ToString.ToUpper = CustomFieldDescriptor.ColumnName.ToString.ToUpper Then
                        Return FieldDescriptor
                    End If
                    Dim sTest As String = "sDummyString"
                Next
            End If
            ' Nothing means no column name matched in the scanned set.
            Return Nothing
        Catch ex As Exception
            Throw
        End Try
    End Function 'GetFieldDescriptorFromCustomFieldDescriptor
    ''' <summary>
    ''' Same matching as the manager overload, but the caller supplies the entity descriptor
    ''' directly, so no lookup by name is needed; SubEntityFieldDelete uses this form.
    ''' </summary>
    Public Shared Function GetFieldDescriptorFromCustomFieldDescriptor(ByVal HostFramework As Act.Framework.ActFramework, _
           ByVal EntityDescriptor As Act.Framework.CustomEntities.CustomEntityDescriptor, _
           ByVal CustomFieldDescriptor As Act.Framework.CustomEntities.CustomEntityFieldDescriptor) As Act.Framework.Database.FieldDescriptor
        Try
            If EntityDescriptor Is Nothing Then
                For Each FieldDescriptor As Act.Framework.Database.FieldDescriptor In HostFramework.Fields.GetFields(Act.Framework.RecordType.MutableEntity)
                    If FieldDescriptor.ColumnName.ToString.ToUpper = CustomFieldDescriptor.ColumnName.ToString.ToUpper Then
                        Return FieldDescriptor
                    End If
                    Dim sTest As String = "sDummyString"
                Next
            Else
                For Each FieldDescriptor As Act.Framework.Database.FieldDescriptor In HostFramework.Fields.GetFields(EntityDescriptor)
                    ' This branch upper-cases both sides, as the null-descriptor branch does.
                    If FieldDescriptor.ColumnName.ToString.ToUpper = CustomFieldDescriptor.ColumnName.ToString.ToUpper Then
                        Return FieldDescriptor
                    End If
                Next
            End If
            Return Nothing
        Catch ex As Exception
            Throw
        End Try
    End Function 'GetFieldDescriptorFromCustomFieldDescriptor
    ''' <summary>
    ''' Delegates to the manager's own lookup, passing True as its second argument; any exception is
    ''' rethrown unchanged.
    ''' </summary>
    Public Shared Function GetFieldDescriptor(ByVal sName As String, ByVal manager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)) As Act.Framework.CustomEntities.CustomEntityFieldDescriptor
        Try
            Return manager.GetCustomEntityFieldDescriptor(sName, True)
        Catch ex As Exception
            Throw
        End Try
    End Function 'GetFieldDescriptor
    ''' <summary>
    ''' Finds the field behind a grid column, trying the column's DataMember first and then its Key.
    ''' Each is matched through GetFieldDescriptorByANYString after removing an "EntityName "
    ''' prefix.
    ''' </summary>
    Public Shared Function GetFieldDescriptorByANY(ByVal Column As Janus.Windows.GridEX.GridEXColumn, ByVal EntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)) As Act.Framework.CustomEntities.CustomEntityFieldDescriptor
        Try
            Dim CustomfdOrig As Act.Framework.CustomEntities.CustomEntityFieldDescriptor = Nothing
            ' With no manager there is nothing to search, so Column is not even read.
            If EntityManager Is Nothing Then
                Return CustomfdOrig
            End If

            Dim sOrigName As String = Column.DataMember
            ' The prefix test is case-insensitive, and the cut length is the name's length plus
            ' one. For entity "Project" and DataMember "PROJECT Budget", 8 characters are removed,
            ' leaving "Budget".
            If Column.DataMember.ToUpper.StartsWith(EntityManager.ManagedEntity.Name.ToUpper & " ") Then
                sOrigName = sOrigName.Substring((EntityManager.ManagedEntity.Name & " ").Length)
            End If
            CustomfdOrig = CustomSubEntity.GetFieldDescriptorByANYString(sOrigName, EntityManager)
            ' The Key is tried only when the DataMember found nothing, since grids can bind a
            ' column whose DataMember differs from the field's names.
            If CustomfdOrig Is Nothing Then
                Dim sOrigKey As String = Column.Key
                If Column.Key.ToUpper.StartsWith(EntityManager.ManagedEntity.Name.ToUpper & " ") Then
                    sOrigKey = sOrigKey.Substring((EntityManager.ManagedEntity.Name & " ").Length)
                End If
                CustomfdOrig = GetFieldDescriptorByANYString(sOrigKey, EntityManager)
            End If
            Return CustomfdOrig
        Catch ex As Exception
            ' Errors are logged and execution falls through to Return Nothing, so callers see a
            ' failure the same way as "no match".
            LogError.Write(ex, "GetFieldDescriptorByANY:Column")
        End Try
        Return Nothing
    End Function 'GetFieldDescriptorByANY
    ''' <summary>
    ''' Resolves a free-form field name by trying, in order, these matches: alias, display name,
    ''' column name, column in the managed entity's table, and "Table.Column" split at the first
    ''' dot. It then tries alias with underscores turned into spaces, and finally alias and display
    ''' name with the upper-cased entity name prefixed back on. sFieldName must not be Nothing.
    ''' </summary>
    Public Shared Function GetFieldDescriptorByANYString(ByVal sFieldName As String, ByVal EntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)) As Act.Framework.CustomEntities.CustomEntityFieldDescriptor
        Try
            If EntityManager Is Nothing Then
                Return Nothing
            End If

            Dim CustomfdOrig As Act.Framework.CustomEntities.CustomEntityFieldDescriptor = Nothing

            If Not EntityManager Is Nothing Then
                ' Strips a leading "EntityName " so that "Project Budget" is matched as "Budget"
                ' for entity "Project". The later steps re-add the prefix when the stored name
                ' itself carries it.
                If sFieldName.ToUpper.StartsWith(EntityManager.ManagedEntity.Name.ToUpper & " ") Then
                    sFieldName = sFieldName.Substring((EntityManager.ManagedEntity.Name & " ").Length)
                End If
            End If

            ' Each following step runs only while every earlier step has returned Nothing; the
            ' first descriptor found is returned at once.
            If CustomfdOrig Is Nothing Then
                ' The alias matcher also compares against ColumnName for fields whose Alias is
                ' Nothing, so this step can already hit on a bare column name.
                CustomfdOrig = CustomSubEntity.GetFieldDescriptorByAlias(sFieldName, EntityManager)
            Else
                Return CustomfdOrig
            End If

            If CustomfdOrig Is Nothing Then
                CustomfdOrig = CustomSubEntity.GetFieldDescriptorByDisplayName(sFieldName, EntityManager)
            Else
                Return CustomfdOrig
            End If

            If CustomfdOrig Is Nothing Then
                CustomfdOrig = CustomSubEntity.GetFieldDescriptorByColumnName(sFieldName, EntityManager)
            Else
                Return CustomfdOrig
            End If

            If CustomfdOrig Is Nothing Then
                ' The table-aware column overload also tolerates differing suffixes after the last
                ' underscore and a "CUST_" or toggled "TBL_" table prefix.
                CustomfdOrig = CustomSubEntity.GetFieldDescriptorByColumnName(EntityManager.ManagedEntity.Name, sFieldName, EntityManager)
            Else
                Return CustomfdOrig
            End If

            If CustomfdOrig Is Nothing Then
                ' Failures inside the dotted-name attempt are swallowed, so a malformed name
                ' simply moves on to the remaining steps.
                Try
                    ' The name is split at the first dot. "TBL_PROJECT.BUDGET" becomes table
                    ' "TBL_PROJECT" and column "BUDGET"; a name without a dot skips this step.
                    If Not sFieldName.IndexOf(".") = -1 Then
                        Dim sTableName As String = sFieldName.Substring(0, sFieldName.IndexOf("."))
                        Dim sColName As String = sFieldName.Substring(sFieldName.IndexOf(".") + 1)

                        If CustomfdOrig Is Nothing Then
                            CustomfdOrig = CustomSubEntity.GetFieldDescriptorByColumnName(sTableName, sColName, EntityManager)
                        End If
                    End If
                Catch ex As Exception

                End Try
            Else
                Return CustomfdOrig
            End If


            If CustomfdOrig Is Nothing Then
                ' Handles names where spaces were replaced by underscores, so "Due_Date" is
                ' retried as the alias "Due Date".
                CustomfdOrig = CustomSubEntity.GetFieldDescriptorByAlias(sFieldName.Replace("_", " "), EntityManager)
            End If
            If CustomfdOrig Is Nothing Then
                ' Re-adds the prefix that was removed above, for fields whose alias itself begins
                ' with the entity name. For example, "Budget" is tried as "PROJECT Budget".
                CustomfdOrig = CustomSubEntity.GetFieldDescriptorByAlias(EntityManager.ManagedEntity.Name.ToUpper & " " & sFieldName, EntityManager)
            Else
                Return CustomfdOrig
            End If

            If CustomfdOrig Is Nothing Then
                ' Same prefixed retry against display names, which is the last step before giving
                ' up.
                CustomfdOrig = CustomSubEntity.GetFieldDescriptorByDisplayName(EntityManager.ManagedEntity.Name.ToUpper & " " & sFieldName, EntityManager)
            Else
                Return CustomfdOrig
            End If

            If CustomfdOrig Is Nothing Then
                Return Nothing
            End If
            Return CustomfdOrig


        Catch ex As Exception
            Throw
        End Try
    End Function 'GetFieldDescriptorByANYString

    ''' <summary>
    ''' Looks up the entity by name, obtains its sub-entity manager and delegates to the
    ''' manager-based alias lookup. It returns Nothing when the entity is unknown or no manager is
    ''' returned.
    ''' </summary>
    Public Shared Function GetFieldDescriptorByAlias(ByVal HostFramework As Act.Framework.ActFramework, ByVal sAliasName As String, ByVal sEntityName As String) As Act.Framework.CustomEntities.CustomEntityFieldDescriptor
        Try
            Dim cDescriptor As Act.Framework.CustomEntities.CustomEntityDescriptor = Nothing
            Dim cFieldDestopEntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex) = Nothing
            cDescriptor = GetCustomEntityDescriptor(HostFramework, sEntityName)
            If Not cDescriptor Is Nothing Then
                cFieldDestopEntityManager = HostFramework.CustomEntities.GetSubEntityManager(Of CustomSubEntityGallanex)(cDescriptor)
            End If
            If Not cFieldDestopEntityManager Is Nothing Then
                Return CustomSubEntity.GetFieldDescriptorByAlias(sAliasName, cFieldDestopEntityManager)
            End If
            Return Nothing
        Catch ex As Exception
            Throw
        End Try
    End Function 'GetFieldDescriptorByAlias
    ''' <summary>
    ''' Scans the manager's field descriptors for a case-insensitive display-name match and returns
    ''' the first in enumeration order. A Nothing manager yields Nothing, but sDisplayName must be
    ''' set.
    ''' </summary>
    Public Shared Function GetFieldDescriptorByDisplayName(ByVal sDisplayName As String, ByVal manager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)) As Act.Framework.CustomEntities.CustomEntityFieldDescriptor
        Try
            If Not manager Is Nothing Then
                For Each FieldDest As Act.Framework.CustomEntities.CustomEntityFieldDescriptor In manager.GetCustomEntityFieldDescriptors
                    If sDisplayName.ToUpper = FieldDest.DisplayName.ToUpper Then
                        Return FieldDest
                    End If
                    Dim sTest As String = "sDummyString"
                Next
            End If
            Return Nothing
        Catch ex As Exception
            Throw ex
        End Try
    End Function 'GetFieldDescriptorByDisplayName
    ''' <summary>
    ''' Matches a field by Alias when it has one, and by ColumnName when its Alias is Nothing. A
    ''' name can therefore hit either kind of field, and the first in enumeration order wins.
    ''' </summary>
    Public Shared Function GetFieldDescriptorByAlias(ByVal sAliasName As String, ByVal manager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)) As Act.Framework.CustomEntities.CustomEntityFieldDescriptor
        Try
            If Not manager Is Nothing Then
                For Each FieldDest As Act.Framework.CustomEntities.CustomEntityFieldDescriptor In manager.GetCustomEntityFieldDescriptors
                    If Not FieldDest.Alias Is Nothing Then
                        If sAliasName.ToUpper = FieldDest.Alias.ToUpper Then
                            Return FieldDest
                        End If
                        Dim sTest As String = "sDummyString"
                    Else
                        If sAliasName.ToUpper = FieldDest.ColumnName.ToUpper Then
                            Return FieldDest
                        End If
                        Dim sTest As String = "sDummyString"
                    End If
                Next
            End If
            Return Nothing
        Catch ex As Exception
            Throw ex
        End Try
    End Function 'GetFieldDescriptorByAlias
    ''' <summary>
    ''' Both the alias and the table name must match, case-insensitively, and fields without an
    ''' alias are skipped entirely. There is no guard here, so manager must not be Nothing.
    ''' </summary>
    Public Shared Function GetFieldDescriptorByAlias(ByVal sTableName As String, ByVal sAliasName As String, ByVal manager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)) As Act.Framework.CustomEntities.CustomEntityFieldDescriptor
        Try
            For Each FieldDest As Act.Framework.CustomEntities.CustomEntityFieldDescriptor In manager.GetCustomEntityFieldDescriptors
                If Not FieldDest.Alias Is Nothing Then
                    If sAliasName.ToUpper = FieldDest.Alias.ToUpper And sTableName.ToUpper = FieldDest.TableName.ToUpper Then
                        Return FieldDest
                    End If
                    Dim sTest As String = "sDummyString"
                End If
            Next
            Return Nothing
        Catch ex As Exception
            Throw ex
        End Try
    End Function 'GetFieldDescriptorByAlias
    ''' <summary>
    ''' Exact case-insensitive column-name match across every table of the entity. There is no guard
    ''' here, so manager must not be Nothing.
    ''' </summary>
    Public Shared Function GetFieldDescriptorByColumnName(ByVal sColumnName As String, ByVal manager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)) As Act.Framework.CustomEntities.CustomEntityFieldDescriptor
        Try
            For Each FieldDest As Act.Framework.CustomEntities.CustomEntityFieldDescriptor In manager.GetCustomEntityFieldDescriptors
                If sColumnName.ToUpper = FieldDest.ColumnName.ToUpper Then
                    Return FieldDest
                End If
                Dim sTest As String = "sDummyString"
            Next
            Return Nothing
        Catch ex As Exception
            Throw ex
        End Try
    End Function 'GetFieldDescriptorByColumnName
    ''' <summary>
    ''' Makes up to three passes over the descriptors, each requiring the table name to agree: an
    ''' exact column match, then a loose match on the column text before the last underscore, then
    ''' an exact column match after toggling a "TBL_" prefix on the table name.
    ''' </summary>
    Public Shared Function GetFieldDescriptorByColumnName(ByVal sTableName As String, ByVal sColumnName As String, ByVal manager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)) As Act.Framework.CustomEntities.CustomEntityFieldDescriptor
        Try
            For Each FieldDest As Act.Framework.CustomEntities.CustomEntityFieldDescriptor In manager.GetCustomEntityFieldDescriptors
                If sColumnName.ToUpper = FieldDest.ColumnName.ToUpper And sTableName.ToUpper = FieldDest.TableName.ToUpper Then
                    Return FieldDest
                End If
                Dim sTest As String = "sDummyString"
            Next

            ' The loose pass applies only when both column names contain an underscore. For
            ' example, "BUDGET_2" and "Budget_1" both reduce to "BUDGET" and so are treated as the
            ' same column.
            For Each FieldDest As Act.Framework.CustomEntities.CustomEntityFieldDescriptor In manager.GetCustomEntityFieldDescriptors
                If Not FieldDest.ColumnName.LastIndexOf("_") = -1 And Not sColumnName.LastIndexOf("_") = -1 Then
                    If sColumnName.ToUpper.Substring(0, sColumnName.LastIndexOf("_")) = FieldDest.ColumnName.ToUpper.Substring(0, FieldDest.ColumnName.LastIndexOf("_")) And sTableName.ToUpper = FieldDest.TableName.ToUpper Then
                        Return FieldDest
                    End If
                    Dim sTest1 As String = "sDummyString"
                    ' Also accepts the stored table name carrying a "CUST_" prefix, so table
                    ' "PROJECT" matches "CUST_PROJECT".
                    If sColumnName.ToUpper.Substring(0, sColumnName.LastIndexOf("_")) = FieldDest.ColumnName.ToUpper.Substring(0, FieldDest.ColumnName.LastIndexOf("_")) And "CUST_" & sTableName.ToUpper = FieldDest.TableName.ToUpper Then
                        Return FieldDest
                    End If
                    Dim sTest2 As String = "sDummyString"
                End If
            Next

            ' Toggles the prefix for the last pass: "TBL_PROJECT" becomes "PROJECT", and "PROJECT"
            ' becomes "TBL_PROJECT". The check is case-insensitive and Substring(4) removes the
            ' first four characters whatever their case.
            If sTableName.ToUpper.StartsWith("TBL_") Then
                sTableName = sTableName.Substring(4)
            Else
                sTableName = "TBL_" & sTableName
            End If

            For Each FieldDest As Act.Framework.CustomEntities.CustomEntityFieldDescriptor In manager.GetCustomEntityFieldDescriptors
                If sColumnName.ToUpper = FieldDest.ColumnName.ToUpper And sTableName.ToUpper = FieldDest.TableName.ToUpper Then
                    Return FieldDest
                End If
                Dim sTest As String = "sDummyString"
            Next

            Return Nothing
        Catch ex As Exception
            Throw ex
        End Try
    End Function 'GetFieldDescriptorByColumnName
#End Region

#Region "GetCustomSubEntity Methods"
    ''' <summary>
    ''' Thin wrapper that returns the framework's typed sub-entity manager for the descriptor;
    ''' exceptions pass through.
    ''' </summary>
    Public Shared Function GetCustomSubEntityManager(ByVal HostFramework As Act.Framework.ActFramework, ByVal Descriptor As Act.Framework.CustomEntities.CustomEntityDescriptor) As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
        Try
            Return HostFramework.CustomEntities.GetSubEntityManager(Of CustomSubEntityGallanex)(Descriptor)
        Catch ex As Exception
            Throw
        End Try
    End Function 'GetCustomSubEntityManager
    ''' <summary>
    ''' Resolves the manager by entity name, then fetches the records with the given keys in the
    ''' given sort order; an unknown entity yields Nothing.
    ''' </summary>
    Public Shared Function GetCustomSubEntityListByGuids(ByVal HostFramework As Act.Framework.ActFramework, ByVal EntityName As String, ByVal SortCriteria() As Act.Shared.Collections.SortCriteria, ByVal EntityKeys() As Guid) As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex)
        Try
            Dim cEntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex) = GetEntityManager(HostFramework, EntityName)
            If Not cEntityManager Is Nothing Then
                Return cEntityManager.GetCustomEntitiesByID(SortCriteria, EntityKeys)
            End If
        Catch ex As Exception
            Throw ex
        End Try
        Return Nothing
    End Function 'GetCustomSubEntityListByGuids
    ''' <summary>
    ''' Returns the child records whose ParentEntityID equals the parent's GUID, compared as text,
    ''' sorted as requested. A Nothing child manager yields Nothing.
    ''' </summary>
    Public Shared Function GetChildSubEntityList(ByVal HostFramework As Act.Framework.ActFramework, ByVal EntityManagerChild As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex), ByVal EntityGuidParent As Guid, ByVal SortCriteria() As Act.Shared.Collections.SortCriteria) As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex)
        Try
            If Not EntityManagerChild Is Nothing Then
                ' Filters(0) declares a one-element array, since VB array bounds are upper
                ' indexes.
                Dim Filters(0) As Act.Framework.IFilterCriteria
                Filters(0) = CustomSubEntity.FilterCriteria(EntityManagerChild, "ParentEntityID", Act.Framework.ComparisonFilterCriteria.Operation.Equals, EntityGuidParent.ToString)
                Dim cChildren As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex) = Nothing
                cChildren = CustomSubEntity.GetEntityList(EntityManagerChild, SortCriteria, Filters)

                Return cChildren
            End If
            Return Nothing
        Catch ex As Exception
            Throw ex
        End Try
    End Function 'GetChildSubEntityList
    ''' <summary>
    ''' Fetches a single sub-entity by ID. It returns Nothing for an all-zero GUID, a missing
    ''' manager or no result.
    ''' </summary>
    Public Shared Function GetCustomSubEntityByGuid(ByVal entityguid As Guid, ByVal manager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)) As CustomSubEntityGallanex
        Try
            If entityguid.ToString = "00000000-0000-0000-0000-000000000000" Then
                Return Nothing
            End If
            If manager Is Nothing Then
                Return Nothing
            End If
            ' Nothing is passed as the sort criteria because at most one record is wanted.
            Dim cEntityList As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex) = manager.GetCustomEntitiesByID(Nothing, New Guid() {entityguid})
            If cEntityList.Count = 0 Then
                Return Nothing
            End If
            ' One result is returned as is. With several, the one whose ID equals entityguid is
            ' picked, and Nothing is returned if none does.
            If cEntityList.Count = 1 Then
                Return cEntityList(0)
            Else
                For Each cSubEntityGallanex As CustomSubEntityGallanex In cEntityList
                    If cSubEntityGallanex.ID = entityguid Then
                        Return cSubEntityGallanex
                    End If
                Next
            End If
            Return Nothing
        Catch ex As Exception
            Throw ex
        End Try
    End Function 'GetCustomSubEntityByGuid
    ''' <summary>
    ''' Re-queries the entity by its own ID so that callers needing a CustomEntityList can get a
    ''' one-item list; a missing entity or manager yields Nothing.
    ''' </summary>
    Public Shared Function GetCustomSubEntityAsCustomEntityList(ByVal cCustomSubEntityGallanex As CustomSubEntityGallanex, ByVal manager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)) As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex)
        Try
            If cCustomSubEntityGallanex Is Nothing Or manager Is Nothing Then
                Return Nothing
            End If
            Return manager.GetCustomEntitiesByID(Nothing, New Guid() {cCustomSubEntityGallanex.ID})
        Catch ex As Exception
            Throw
        End Try
    End Function 'GetCustomSubEntityAsCustomEntityList
#End Region 'GetCustomSubEntity Methods

#Region "CustomSubEntity Methods"
    ''' <summary>
    ''' Deletes a whole custom entity by name. It returns True when the entity was deleted or did
    ''' not exist, and False after showing a message when the user may not change the database.
    ''' </summary>
    Public Shared Function SubEntityDelete(ByVal HostFramework As Act.Framework.ActFramework, ByVal sEntityName As String) As Boolean
        Try
            If ACTData.CanUserModifyDatabase(HostFramework) Then
                Dim oDescriptor As Act.Framework.CustomEntities.CustomEntityDescriptor = GetCustomEntityDescriptor(HostFramework, sEntityName)
                If oDescriptor Is Nothing Then
                    ' A missing entity counts as success, so repeated deletes do not fail.
                    Return True
                End If
                ' A write lock is held for the delete. The Finally block always unlocks and
                ' refreshes the schema, and errors there are swallowed so that any exception from
                ' the delete still propagates.
                HostFramework.Database.LockDatabase(Act.Framework.DatabaseLockReason.Write)
                Try
                    HostFramework.CustomEntities.DeleteCustomEntity(oDescriptor)
                Finally
                    Try
                        HostFramework.Database.UnlockDatabase()
                        HostFramework.Fields.RefreshSchema()
                    Catch ex As Exception
                    End Try
                End Try
                Return True
            Else
                ' The message distinguishes a remote subscriber database from a plain lack of
                ' privileges.
                If HostFramework.ActDatabase.IsSubscriber Then
                    MessageBox.Show("You cannot make changes to a remote database.", "Gallanex.UI.Impact.v11", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    MessageBox.Show("You do not have privileges to make changes to the database.", "Gallanex.UI.Impact.v11", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
            End If
            Return False
        Catch ex As Exception
            Throw ex
        End Try
    End Function 'SubEntityDelete
    ''' <summary>
    ''' Deletes one field of a custom entity. It returns False for a missing descriptor or missing
    ''' rights, and True once the delete has run.
    ''' </summary>
    Public Shared Function SubEntityFieldDelete(ByVal HostFramework As Act.Framework.ActFramework, ByVal EntityDescriptor As Act.Framework.CustomEntities.CustomEntityDescriptor, ByVal EntityFieldDescriptor As Act.Framework.CustomEntities.CustomEntityFieldDescriptor) As Boolean
        Try
            If EntityDescriptor Is Nothing Then
                Return False
            End If
            If EntityFieldDescriptor Is Nothing Then
                Return False
            End If
            If ACTData.CanUserModifyDatabase(HostFramework) Then
                HostFramework.Database.LockDatabase(Act.Framework.DatabaseLockReason.Modify)
                ' Descriptor change notifications are suspended during the delete and resumed in
                ' the Finally block before unlocking, so the suspend and resume calls always pair
                ' even when the delete throws.
                Act.Framework.Database.DescriptorBaseManager.SuspendNotification()
                Try
                    ' The custom descriptor is first mapped to the framework FieldDescriptor by
                    ' column name, because Fields.Delete works on that type.
                    HostFramework.Fields.Delete(CustomSubEntity.GetFieldDescriptorFromCustomFieldDescriptor(HostFramework, EntityDescriptor, EntityFieldDescriptor))
                Finally
                    Act.Framework.Database.DescriptorBaseManager.ResumeNotification()
                    Try
                        HostFramework.Database.UnlockDatabase()
                        HostFramework.Fields.RefreshSchema()
                    Catch ex As Exception
                    End Try
                End Try
                Return True
            Else
                If HostFramework.ActDatabase.IsSubscriber Then
                    MessageBox.Show("You cannot make changes to a remote database.", "Gallanex.UI.Impact.v11", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    MessageBox.Show("You do not have privileges to make changes to the database.", "Gallanex.UI.Impact.v11", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
            End If
            Return False
        Catch ex As Exception
            Throw
        End Try
    End Function 'SubEntityFieldDelete
    ''' <summary>
    ''' Opens the field dialog preset with a data type and name. On OK it refreshes the schema and
    ''' returns the dialog's new FieldDescriptor; on cancel it returns Nothing. The Using block
    ''' disposes the form even when returning from inside it.
    ''' </summary>
    Public Shared Function SubEntityFieldAdd(ByVal HostFramework As Act.Framework.ActFramework, ByVal EntityDescriptor As Act.Framework.CustomEntities.CustomEntityDescriptor, ByVal DefaultFieldDataType As Act.Framework.Database.FieldDataType, ByVal DefaultFieldName As String) As Act.Framework.Database.FieldDescriptor
        Try
            If ACTData.CanUserModifyDatabase(HostFramework) Then
                Using sf As New frmSubEntityFieldsGallanex(HostFramework, EntityDescriptor, Nothing, DefaultFieldDataType, DefaultFieldName)
                If sf.ShowDialog() = DialogResult.OK Then
                    HostFramework.Fields.RefreshSchema()
                    Return sf.FieldDescriptor
                End If
                End Using
                Return Nothing
            Else
                If HostFramework.ActDatabase.IsSubscriber Then
                    MessageBox.Show("You cannot make changes to a remote database.", "Gallanex.UI.Impact.v11", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    MessageBox.Show("You do not have privileges to make changes to the database.", "Gallanex.UI.Impact.v11", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
            End If
            Return Nothing
        Catch ex As Exception
            Throw
        End Try
    End Function 'SubEntityFieldAdd
    ''' <summary>
    ''' Resolves the entity descriptor from the manager's entity name and delegates; EntityManager
    ''' must not be Nothing.
    ''' </summary>
    Public Shared Function SubEntityFieldAdd(ByVal HostFramework As Act.Framework.ActFramework, ByVal EntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)) As Act.Framework.Database.FieldDescriptor
        Dim EntityDescriptor As Act.Framework.CustomEntities.CustomEntityDescriptor = Nothing
        EntityDescriptor = GetCustomEntityDescriptor(HostFramework, EntityManager.ManagedEntity.Name)
        Return SubEntityFieldAdd(HostFramework, EntityDescriptor)
    End Function 'SubEntityFieldAdd
#End Region 'CustomSubEntity Methods
End Class
