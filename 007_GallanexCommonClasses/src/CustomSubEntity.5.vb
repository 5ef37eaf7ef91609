' Shared helpers over the Act framework's custom sub-entities that find field descriptors, load
' sub-entity records, and change the schema. Grid columns and free-form names resolve through
' GetFieldDescriptorByANY, which strips a leading entity-name prefix and hands the name to
' GetFieldDescriptorByANYString. That method tries a fixed chain of alias, display-name and
' table/column matchers until one returns a descriptor. Record lookups go through a sub-entity
' manager obtained from an entity name or descriptor. Schema-changing methods first check
' CanUserModifyDatabase, then lock the database, make the change, and unlock and call
' RefreshSchema in a Finally block, so the schema is reloaded even when the change throws.
Imports Act.Framework.CustomEntities
Imports Act.Framework.MutableEntities
Imports Act.Framework
Imports Act.framework.Database
Imports Act.Shared.collections
Imports Gallanex.Common.Utilities
Imports Janus.Windows.GridEX

Partial Public Class CustomSubEntity

#Region "Entity Framework wrappers"

    ''' <summary>
    ''' Maps a custom-entity field to the framework's general FieldDescriptor by comparing column
    ''' names case-insensitively across the entity's fields. The first match wins, and it returns
    ''' Nothing when no column matches. SubEntityFieldDelete relies on this to get the descriptor
    ''' that Fields.Delete accepts.
    ''' </summary>
    Public Shared Function GetFieldDescriptorFromCustomFieldDescriptor(ByVal HostFramework As ActFramework, ByVal EntityDescriptor As CustomEntityDescriptor, ByVal CustomFieldDescriptor As CustomEntityFieldDescriptor) As FieldDescriptor
        Try
            ' Uses the HostFramework parameter instead of Me.HostFramework so this can be a shared function.
            For Each fld As FieldDescriptor In HostFramework.Fields.GetFields(EntityDescriptor)
                ' Both sides are upper-cased, so "Amount_3" and "AMOUNT_3" count as the same
                ' column.
                If fld.ColumnName.ToString.ToUpper = CustomFieldDescriptor.ColumnName.ToString.ToUpper Then
                    Return fld
                End If
                Dim Dummy As String = "sDummyString"
            Next
            Return Nothing
        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Thin wrapper that passes the name to the manager with the flag set to True and returns
    ''' whatever descriptor the manager yields.
    ''' </summary>
    Public Shared Function GetFieldDescriptor(ByVal sName As String, ByVal manager As CustomSubEntityManager(Of CustomSubEntityGallanex)) As CustomEntityFieldDescriptor
        Try
            Dim var_CustomEntityFieldDescriptor As CustomEntityFieldDescriptor
            var_CustomEntityFieldDescriptor = manager.GetCustomEntityFieldDescriptor(sName, True)
            Return var_CustomEntityFieldDescriptor
        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Resolves a grid column to a field descriptor by trying its DataMember first and its Key
    ''' second. Unlike most helpers here, it logs exceptions and returns Nothing instead of
    ''' rethrowing, so a Nothing Column or a failing lookup reaches callers as Nothing.
    ''' </summary>
    Public Shared Function GetFieldDescriptorByANY(ByVal Column As GridEXColumn, ByVal EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)) As CustomEntityFieldDescriptor
        Try
            Dim cFieldDescriptor As CustomEntityFieldDescriptor = Nothing
            ' Without a manager there is no entity name to strip and no field list to search, so
            ' it returns Nothing at once.
            If EntityManager Is Nothing Then
                Return cFieldDescriptor
            End If
            Dim sColumnName As String = Column.DataMember
            ' A DataMember such as "ORDERS Amount" on an entity named "Orders" matches
            ' case-insensitively and becomes "Amount". The substring length is taken from the name
            ' plus one space, so the original casing of the field part is kept.
            If Column.DataMember.ToUpper.StartsWith(EntityManager.ManagedEntity.Name.ToUpper & " ") Then
                sColumnName = sColumnName.Substring((EntityManager.ManagedEntity.Name & " ").Length)
            End If
            cFieldDescriptor = GetFieldDescriptorByANYString(sColumnName, EntityManager)
            ' The Key is only consulted when the DataMember yields nothing, and the same prefix
            ' stripping is applied to it.
            If cFieldDescriptor Is Nothing Then
                Dim sKeyName As String = Column.Key
                If Column.Key.ToUpper.StartsWith(EntityManager.ManagedEntity.Name.ToUpper & " ") Then
                    sKeyName = sKeyName.Substring((EntityManager.ManagedEntity.Name & " ").Length)
                End If
                cFieldDescriptor = GetFieldDescriptorByANYString(sKeyName, EntityManager)
            End If
            Return cFieldDescriptor
        Catch ex As Exception
            LogError.Write(ex, "GetFieldDescriptorByANY:Column")
        End Try
        Return Nothing
    End Function
    ''' <summary>
    ''' Tries progressively looser matchers and returns the first hit. The order is alias, display
    ''' name, column name, the entity name as table plus column, a dotted "table.column" split, the
    ''' alias with underscores turned into spaces, and finally alias or display name with the
    ''' upper-cased entity name prefixed. Earlier matchers take priority, so a name that is both an
    ''' alias and another field's display name resolves to the alias.
    ''' </summary>
    Public Shared Function GetFieldDescriptorByANYString(ByVal sFieldName As String, ByVal EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)) As CustomEntityFieldDescriptor
        Try
            Dim cFieldDescriptor As CustomEntityFieldDescriptor = Nothing
            ' The prefix is stripped here too, because string callers may pass the prefixed form
            ' directly.
            If sFieldName.ToUpper.StartsWith(EntityManager.ManagedEntity.Name.ToUpper & " ") Then
                sFieldName = sFieldName.Substring((EntityManager.ManagedEntity.Name & " ").Length)
            End If
            If cFieldDescriptor Is Nothing Then cFieldDescriptor = GetFieldDescriptorByAlias(sFieldName, EntityManager) Else Return cFieldDescriptor
            If cFieldDescriptor Is Nothing Then cFieldDescriptor = GetFieldDescriptorByDisplayName(sFieldName, EntityManager) Else Return cFieldDescriptor
            If cFieldDescriptor Is Nothing Then cFieldDescriptor = GetFieldDescriptorByColumnName(sFieldName, EntityManager) Else Return cFieldDescriptor
            ' Treats the managed entity's name as the table name, which brings in the suffix and
            ' "TBL_" fallbacks of the two-argument column matcher.
            If cFieldDescriptor Is Nothing Then cFieldDescriptor = GetFieldDescriptorByColumnName(EntityManager.ManagedEntity.Name, sFieldName, EntityManager) Else Return cFieldDescriptor
            If cFieldDescriptor Is Nothing Then
                Try
                    ' Splits at the first dot only, so "CUST_ORDERS.AMOUNT_3" gives table
                    ' "CUST_ORDERS" and column "AMOUNT_3". Any exception from this split and
                    ' lookup is swallowed, and the chain continues.
                    If Not sFieldName.IndexOf(".") = -1 Then
                        Dim sTempName As String = sFieldName.Substring(0, sFieldName.IndexOf("."))
                        Dim sFieldNameNew As String = sFieldName.Substring(sFieldName.IndexOf(".") + 1)
                        If cFieldDescriptor Is Nothing Then cFieldDescriptor = GetFieldDescriptorByColumnName(sTempName, sFieldNameNew, EntityManager)
                    End If
                Catch ex As Exception
                End Try
            Else : Return cFieldDescriptor
            End If
            ' Lets names written with underscores match aliases that contain spaces, for example
            ' "Due_Date" against the alias "Due Date".
            If cFieldDescriptor Is Nothing Then cFieldDescriptor = GetFieldDescriptorByAlias(sFieldName.Replace("_", " "), EntityManager)
            ' For entity "Orders" and name "Amount", this tries "ORDERS Amount". The matchers
            ' compare upper-cased strings, so the mixed casing does not matter.
            If cFieldDescriptor Is Nothing Then cFieldDescriptor = GetFieldDescriptorByAlias(EntityManager.ManagedEntity.Name.ToUpper & " " & sFieldName, EntityManager) Else Return cFieldDescriptor
            If cFieldDescriptor Is Nothing Then cFieldDescriptor = GetFieldDescriptorByDisplayName(EntityManager.ManagedEntity.Name.ToUpper & " " & sFieldName, EntityManager) Else Return cFieldDescriptor

            If cFieldDescriptor Is Nothing Then
                Return Nothing
            Else
                Return cFieldDescriptor
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Overload for callers that only have an entity name. It resolves the entity descriptor and
    ''' then its sub-entity manager, and returns Nothing when either cannot be found. Otherwise it
    ''' delegates to the manager-based alias lookup.
    ''' </summary>
    Public Shared Function GetFieldDescriptorByAlias(ByVal HostFramework As ActFramework, ByVal sAliasName As String, ByVal sEntityName As String) As CustomEntityFieldDescriptor
        Try
            ' Uses the HostFramework parameter instead of Me.HostFramework so this can be shared.
            Dim EntityDescriptor As CustomEntityDescriptor = Nothing
            Dim manager As CustomSubEntityManager(Of CustomSubEntityGallanex) = Nothing
            EntityDescriptor = GetCustomEntityDescriptor(HostFramework, sEntityName)
            If EntityDescriptor IsNot Nothing Then
                manager = HostFramework.CustomEntities.GetSubEntityManager(Of CustomSubEntityGallanex)(EntityDescriptor)
            End If
            If manager IsNot Nothing Then
                Return GetFieldDescriptorByAlias(sAliasName, manager)
            End If
            Return Nothing
        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Returns the first field whose display name equals the given text case-insensitively, or
    ''' Nothing when none does.
    ''' </summary>
    Public Shared Function GetFieldDescriptorByDisplayName(ByVal sDisplayName As String, ByVal manager As CustomSubEntityManager(Of CustomSubEntityGallanex)) As CustomEntityFieldDescriptor
        Try
            For Each cFieldDescriptor As CustomEntityFieldDescriptor In manager.GetCustomEntityFieldDescriptors()
                If sDisplayName.ToUpper = cFieldDescriptor.DisplayName.ToUpper Then
                    Return cFieldDescriptor
                End If
                Dim Dummy As String = "sDummyString"
            Next
            Return Nothing
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' A field with an alias is matched only on that alias. A field without one is matched on its
    ''' column name instead, so alias-less fields can still be found by alias-style lookups. A
    ''' Nothing manager raises an exception rather than returning Nothing.
    ''' </summary>
    Public Shared Function GetFieldDescriptorByAlias(ByVal sAliasName As String, ByVal manager As CustomSubEntityManager(Of CustomSubEntityGallanex)) As CustomEntityFieldDescriptor
        Try
            If manager Is Nothing Then
                Throw New Exception("Manager is nothing")
            End If
            For Each cFieldDescriptor As CustomEntityFieldDescriptor In manager.GetCustomEntityFieldDescriptors()
                If cFieldDescriptor.Alias IsNot Nothing Then
                    If sAliasName.ToUpper = cFieldDescriptor.Alias.ToUpper Then
                        Return cFieldDescriptor
                    End If
                    Dim Dummy As String = "sDummyString"
                Else
                    If sAliasName.ToUpper = cFieldDescriptor.ColumnName.ToUpper Then
                        Return cFieldDescriptor
                    End If
                    Dim Dummy As String = "sDummyString"
                End If
            Next
            Return Nothing
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Requires both the alias and the table name to match case-insensitively, and fields without
    ''' an alias are skipped entirely. Unlike the single-name overload, there is no column-name
    ''' fallback.
    ''' </summary>
    Public Shared Function GetFieldDescriptorByAlias(ByVal sTableName As String, ByVal sAliasName As String, ByVal manager As CustomSubEntityManager(Of CustomSubEntityGallanex)) As CustomEntityFieldDescriptor
        Try
            For Each cFieldDescriptor As CustomEntityFieldDescriptor In manager.GetCustomEntityFieldDescriptors()
                If cFieldDescriptor.Alias IsNot Nothing Then
                    ' Because VB's And does not short-circuit, TableName.ToUpper is evaluated even
                    ' when the alias differs.
                    If sAliasName.ToUpper = cFieldDescriptor.Alias.ToUpper And sTableName.ToUpper = cFieldDescriptor.TableName.ToUpper Then
                        Return cFieldDescriptor
                    End If
                    Dim Dummy As String = "sDummyString"
                End If
            Next
            Return Nothing
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Plain case-insensitive column-name match over all fields of the manager, returning the first
    ''' hit or Nothing.
    ''' </summary>
    Public Shared Function GetFieldDescriptorByColumnName(ByVal sColumnName As String, ByVal manager As CustomSubEntityManager(Of CustomSubEntityGallanex)) As CustomEntityFieldDescriptor
        Try
            For Each cFieldDescriptor As CustomEntityFieldDescriptor In manager.GetCustomEntityFieldDescriptors()
                If sColumnName.ToUpper = cFieldDescriptor.ColumnName.ToUpper Then
                    Return cFieldDescriptor
                End If
                Dim Dummy As String = "sDummyString"
            Next
            Return Nothing
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Matches on table and column in passes. The first pass tries an exact match, the next
    ''' compares only the text before the last underscore in both column names, against either the
    ''' given table or "CUST_" plus it. For example "AMOUNT_12" and "Amount_7" both reduce to
    ''' "AMOUNT".
    ''' </summary>
    Public Shared Function GetFieldDescriptorByColumnName(ByVal sTableName As String, ByVal sColumnName As String, ByVal manager As CustomSubEntityManager(Of CustomSubEntityGallanex)) As CustomEntityFieldDescriptor
        ' The summary above covers the first two passes. A third pass retries the exact match with
        ' the "TBL_" table prefix toggled.
        Try
            For Each cFieldDescriptor As CustomEntityFieldDescriptor In manager.GetCustomEntityFieldDescriptors()
                If sColumnName.ToUpper = cFieldDescriptor.ColumnName.ToUpper And sTableName.ToUpper = cFieldDescriptor.TableName.ToUpper Then
                    Return cFieldDescriptor
                End If
                Dim Dummy As String = "sDummyString"
            Next
            For Each cFieldDescriptor As CustomEntityFieldDescriptor In manager.GetCustomEntityFieldDescriptors()
                ' Both column names must contain an underscore. Otherwise Substring would receive
                ' a length of -1 and throw.
                If Not cFieldDescriptor.ColumnName.LastIndexOf("_") = -1 And Not sColumnName.LastIndexOf("_") = -1 Then
                    If sColumnName.ToUpper.Substring(0, sColumnName.LastIndexOf("_")) = cFieldDescriptor.ColumnName.ToUpper.Substring(0, cFieldDescriptor.ColumnName.LastIndexOf("_")) And sTableName.ToUpper = cFieldDescriptor.TableName.ToUpper Then
                        Return cFieldDescriptor
                    End If
                    Dim Dummy1 As String = "sDummyString"
                    ' Same prefix comparison, but this time against the table name with "CUST_" in
                    ' front. For example, table "ORDERS" matches a field stored under
                    ' "CUST_ORDERS".
                    If sColumnName.ToUpper.Substring(0, sColumnName.LastIndexOf("_")) = cFieldDescriptor.ColumnName.ToUpper.Substring(0, cFieldDescriptor.ColumnName.LastIndexOf("_")) And "CUST_" + sTableName.ToUpper = cFieldDescriptor.TableName.ToUpper Then
                        Return cFieldDescriptor
                    End If
                    Dim Dummy2 As String = "sDummyString"
                End If
            Next

            ' Toggles the prefix: "TBL_ORDERS" becomes "ORDERS", and "ORDERS" becomes
            ' "TBL_ORDERS". The exact column match is then retried against the toggled table name.
            If sTableName.ToUpper.StartsWith("TBL_") Then sTableName = sTableName.Substring(4) Else sTableName = "TBL_" & sTableName
            For Each cFieldDescriptor As CustomEntityFieldDescriptor In manager.GetCustomEntityFieldDescriptors()
                If sColumnName.ToUpper = cFieldDescriptor.ColumnName.ToUpper And sTableName.ToUpper = cFieldDescriptor.TableName.ToUpper Then
                    Return cFieldDescriptor
                End If
                Dim Dummy1 As String = "sDummyString"
            Next
            Return Nothing
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Direct pass-through to the framework's GetSubEntityManager for the given descriptor.
    ''' </summary>
    Public Shared Function GetCustomSubEntityManager(ByVal HostFramework As ActFramework, ByVal Descriptor As CustomEntityDescriptor) As CustomSubEntityManager(Of CustomSubEntityGallanex)
        Try
            Dim manager As CustomSubEntityManager(Of CustomSubEntityGallanex)
            manager = HostFramework.CustomEntities.GetSubEntityManager(Of CustomSubEntityGallanex)(Descriptor)
            Return manager
        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Loads the listed keys through the manager for the named entity, applying the sort criteria.
    ''' It returns Nothing when the entity name does not resolve to a manager.
    ''' </summary>
    Public Shared Function GetCustomSubEntityListByGuids(ByVal HostFramework As ActFramework, ByVal EntityName As String, ByVal SortCriteria As SortCriteria(), ByVal EntityKeys As Guid()) As CustomEntityList(Of CustomSubEntityGallanex)
        Try
            Dim EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
            EntityManager = GetEntityManager(HostFramework, EntityName)
            If EntityManager IsNot Nothing Then
                Return EntityManager.GetCustomEntitiesByID(SortCriteria, EntityKeys)
            End If
        Catch ex As Exception
            Throw ex
        End Try
        Return Nothing
    End Function
    ''' <summary>
    ''' Fetches the child records linked to one parent by filtering the child manager on
    ''' ParentEntityID. The parent Guid is compared in its string form.
    ''' </summary>
    Public Shared Function GetChildSubEntityList(ByVal HostFramework As ActFramework, ByVal EntityManagerChild As CustomSubEntityManager(Of CustomSubEntityGallanex), ByVal EntityGuidParent As Guid, ByVal SortCriteria As SortCriteria()) As CustomEntityList(Of CustomSubEntityGallanex)
        '-----------------------------------------------------------------------------
        ' procedure:	GetChildSubEntityList
        ' purpose:	    Get subentities based on the ParentEntity 
        '-----------------------------------------------------------------------------
        Try
            If EntityManagerChild IsNot Nothing Then
                ' A one-element array, because the list loader takes an array of filter criteria.
                Dim Criteria(0) As IFilterCriteria
                Criteria(0) = FilterCriteria(EntityManagerChild, "ParentEntityID", Act.Framework.ComparisonFilterCriteria.Operation.EqualTo, EntityGuidParent.ToString())
                Dim CustomSubEntityList As CustomEntityList(Of CustomSubEntityGallanex) = Nothing
                CustomSubEntityList = GetEntityList(EntityManagerChild, SortCriteria, Criteria)
                Return CustomSubEntityList
            Else
                Return Nothing
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Loads a single record by its ID through GetCustomEntitiesByID without sorting.
    ''' </summary>
    Public Shared Function GetCustomSubEntityByGuid(ByVal entityguid As Guid, ByVal manager As CustomSubEntityManager(Of CustomSubEntityGallanex)) As CustomSubEntityGallanex
        Try
            If entityguid.ToString = "00000000-0000-0000-0000-000000000000" Then Return Nothing
            Dim list As CustomEntityList(Of CustomSubEntityGallanex) = manager.GetCustomEntitiesByID(Nothing, New Guid() {entityguid})
            ' The Integer count converts to Boolean: zero goes to the Else branch and returns
            ' Nothing. A single result is returned directly. With several results, the first whose
            ' ID equals the requested key is returned, and if none matches, control falls through
            ' to the final Return Nothing.
            If list.Count Then
                If list.Count = 1 Then Return list(0)
                For Each cCustomSubEntityGallanex As CustomSubEntityGallanex In list
                    If cCustomSubEntityGallanex.ID = entityguid Then Return cCustomSubEntityGallanex
                Next
            Else
                Return Nothing
            End If
        Catch ex As Exception
            Throw
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Re-fetches the given record by its ID so callers get a list rather than a single entity. It
    ''' returns Nothing if either argument is Nothing.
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
    ''' Deletes a whole custom entity after the permission check. A name that no longer resolves to
    ''' a descriptor counts as success.
    ''' </summary>
    Public Shared Function SubEntityDelete(ByVal HostFramework As ActFramework, ByVal sEntityName As String) As Boolean
        Try
            If ACTData.CanUserModifyDatabase(HostFramework) Then
                Dim EntityDescriptor As CustomEntityDescriptor = GetCustomEntityDescriptor(HostFramework, sEntityName)
                If EntityDescriptor Is Nothing Then Return True
                ' The structure lock is held only around DeleteCustomEntity. The Finally block
                ' always unlocks and refreshes the schema. Errors from those two calls are
                ' swallowed, so an exception from the delete itself is the one that propagates.
                HostFramework.Database.LockDatabase(DatabaseLockReason.CustomEntityStructure)
                Try
                    HostFramework.CustomEntities.DeleteCustomEntity(EntityDescriptor)
                Finally
                    Try
                        HostFramework.Database.UnlockDatabase()
                        HostFramework.Fields.RefreshSchema()
                    Catch : End Try
                End Try
                Return True
            Else
                ' When the user may not modify the database, the message depends on whether this
                ' database is a subscriber. The method then returns False without changing
                ' anything.
                If HostFramework.ActDatabase.IsSubscriber Then
                    MessageBox.Show("You cannot make changes to a remote database.", "Gallanex.UI.Impact.v4", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    MessageBox.Show("You do not have privileges to make changes to the database.", "Gallanex.UI.Impact.v4", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
                Return False
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Removes one field from a custom entity. It returns False for missing descriptors or missing
    ''' permission, and True after the delete runs.
    ''' </summary>
    Public Shared Function SubEntityFieldDelete(ByVal HostFramework As ActFramework, ByVal EntityDescriptor As CustomEntityDescriptor, ByVal EntityFieldDescriptor As CustomEntityFieldDescriptor) As Boolean
        Try
            If EntityDescriptor Is Nothing Then Return False
            If EntityFieldDescriptor Is Nothing Then Return False
            If ACTData.CanUserModifyDatabase(HostFramework) Then
                HostFramework.Database.LockDatabase(DatabaseLockReason.Schema)
                ' Descriptor notifications stay suspended for the delete and are resumed first in
                ' the Finally block, before the database is unlocked and the schema refreshed.
                DescriptorBaseManager.SuspendNotification()
                Try
                    HostFramework.Fields.Delete(GetFieldDescriptorFromCustomFieldDescriptor(HostFramework, EntityDescriptor, EntityFieldDescriptor))
                Finally
                    DescriptorBaseManager.ResumeNotification()
                    Try
                        HostFramework.Database.UnlockDatabase()
                        HostFramework.Fields.RefreshSchema()
                    Catch : End Try
                End Try
                Return True
            Else
                If HostFramework.ActDatabase.IsSubscriber Then
                    MessageBox.Show("You cannot make changes to a remote database.", "Gallanex.UI.Impact.v4", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    MessageBox.Show("You do not have privileges to make changes to the database.", "Gallanex.UI.Impact.v4", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
                Return False
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Opens the field editor form pre-filled with a default data type and name. When the user
    ''' confirms with OK, it refreshes the schema and returns the form's FieldDescriptor. Cancel, or
    ''' a failed permission check (after its message), yields Nothing.
    ''' </summary>
    Public Shared Function SubEntityFieldAdd(ByVal HostFramework As ActFramework, ByVal EntityDescriptor As CustomEntityDescriptor, ByVal DefaultFieldDataType As FieldDataType, ByVal DefaultFieldName As String) As FieldDescriptor
        Try
            Dim frm As frmSubEntityFieldsGallanex
            If ACTData.CanUserModifyDatabase(HostFramework) Then
                frm = New frmSubEntityFieldsGallanex(HostFramework, EntityDescriptor, Nothing, DefaultFieldDataType, DefaultFieldName)
                Try
                If frm.ShowDialog() = DialogResult.OK Then
                    HostFramework.Fields.RefreshSchema()
                    Return frm.FieldDescriptor
                Else
                    Return Nothing
                End If
                Finally
                    ' The form is disposed whichever way the dialog ends, including when
                    ' RefreshSchema throws.
                    frm.Dispose()
                End Try
            Else
                If HostFramework.ActDatabase.IsSubscriber Then
                    MessageBox.Show("You cannot make changes to a remote database.", "Gallanex.UI.Impact.v4", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    MessageBox.Show("You do not have privileges to make changes to the database.", "Gallanex.UI.Impact.v4", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
            End If
            Return Nothing
        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Same flow as the overload above, but the form opens without a default data type or name.
    ''' </summary>
    Public Shared Function SubEntityFieldAdd(ByVal HostFramework As ActFramework, ByVal EntityDescriptor As CustomEntityDescriptor) As FieldDescriptor
        Try
            Dim frm As frmSubEntityFieldsGallanex
            If ACTData.CanUserModifyDatabase(HostFramework) Then
                frm = New frmSubEntityFieldsGallanex(HostFramework, EntityDescriptor, Nothing)
                Try
                If frm.ShowDialog() = DialogResult.OK Then
                    HostFramework.Fields.RefreshSchema()
                    Return frm.FieldDescriptor
                Else
                    Return Nothing
                End If
                Finally
                    frm.Dispose()
                End Try
            Else
                If HostFramework.ActDatabase.IsSubscriber Then
                    MessageBox.Show("You cannot make changes to a remote database.", "Gallanex.UI.Impact.v4", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    MessageBox.Show("You do not have privileges to make changes to the database.", "Gallanex.UI.Impact.v4", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
            End If
            Return Nothing
        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Resolves an entity name to its sub-entity manager. It returns Nothing when no descriptor
    ''' matches the name, which GetCustomSubEntityListByGuids relies on to return Nothing as well.
    ''' </summary>
    Public Shared Function GetEntityManager(ByVal HostFramework As ActFramework, ByVal EntityName As String) As CustomSubEntityManager(Of CustomSubEntityGallanex)
        Try
            Dim EntityDescriptor As CustomEntityDescriptor = Nothing
            Dim manager As CustomSubEntityManager(Of CustomSubEntityGallanex) = Nothing
            EntityDescriptor = GetCustomEntityDescriptor(HostFramework, EntityName)
            If EntityDescriptor IsNot Nothing Then
                manager = HostFramework.CustomEntities.GetSubEntityManager(Of CustomSubEntityGallanex)(EntityDescriptor)
            End If
            Return manager
        Catch ex As Exception
            Throw ex
        End Try
    End Function
#End Region


End Class
