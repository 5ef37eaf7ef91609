Imports System.Reflection
Imports Act.Framework
Imports Act.Framework.Database
Imports Act.Framework.DataProviders
Imports Act.Framework.Snapshots
Imports Act.Shared
Imports Act.Shared.Collections
Imports Gallanex.Common.Utilities
Imports Act.Framework.CustomEntities
Imports Act.Framework.MutableEntities
Partial Public Class CustomSubEntity

#Region "Custom Sub Entities"


    ''' <summary>
    ''' With no manager the search covers Party fields. Otherwise it covers the fields of the
    ''' manager's entity, which is looked up again by name. Column names are compared ignoring case
    ''' in both cases.
    ''' </summary>
    Public Shared Function GetFieldDescriptorFromCustomFieldDescriptor(ByVal HostFramework As Act.Framework.ActFramework, ByVal EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex), ByVal CustomFieldDescriptor As CustomEntities.CustomEntityFieldDescriptor) As Act.Framework.Database.FieldDescriptor
        Try
            If EntityManager Is Nothing Then
                For Each cField As Act.Framework.Database.FieldDescriptor In HostFramework.Fields.GetFields(Act.Framework.RecordType.Party)
                    If cField.ColumnName.ToString.ToUpper = CustomFieldDescriptor.ColumnName.ToString.ToUpper Then
                        Return cField
                    Else
                        Dim sDummyStrings As String = "sDummyString"
                    End If
                Next
            Else
                Dim EntityDescriptor As Act.Framework.CustomEntities.CustomEntityDescriptor = GetCustomEntityDescriptor(HostFramework, EntityManager.ManagedEntity.Name)
                For Each cFields As Act.Framework.Database.FieldDescriptor In HostFramework.Fields.GetFields(EntityDescriptor)
                    If cFields.ColumnName.ToString.ToUpper = CustomFieldDescriptor.ColumnName.ToString.ToUpper Then
                        Return cFields
                    Else
                        Dim sDummyStrings As String = "sDummyString"
                    End If
                Next
            End If
            '-- If we are here, we haven't found the Custom Entity related to the 
            '-- Custom Field Descriptor
            Return Nothing
        Catch ex As System.Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Column names are compared ignoring case in every branch, as in the other overload.
    ''' </summary>
    Public Shared Function GetFieldDescriptorFromCustomFieldDescriptor(ByVal HostFramework As Act.Framework.ActFramework, ByVal EntityDescriptor As Act.Framework.CustomEntities.CustomEntityDescriptor, ByVal CustomFieldDescriptor As CustomEntities.CustomEntityFieldDescriptor) As Act.Framework.Database.FieldDescriptor
        Try
            '-- If the Entity Manager is nothing, then we need to check to see if there is an appropriate
            '-- Party record type field with the same name as the custom field passed in
            If EntityDescriptor Is Nothing Then
                For Each cField As Act.Framework.Database.FieldDescriptor In HostFramework.Fields.GetFields(Act.Framework.RecordType.Party)
                    If cField.ColumnName.ToString.ToUpper = CustomFieldDescriptor.ColumnName.ToString.ToUpper Then
                        Return cField
                    Else
                        Dim sDummyStrings As String = "sDummyString"
                    End If
                Next
            Else
                '-- The Entity Manager contains the Custom Entity Descriptor for 
                '-- the passed in Custom Entity Manager.  Now we need to go through
                '-- the Custom Descriptors to find the Custom Field Descriptor with 
                '-- the same name (column name), if there is one.
                For Each cFields As Act.Framework.Database.FieldDescriptor In HostFramework.Fields.GetFields(EntityDescriptor)
                    If cFields.ColumnName.ToString.ToUpper = CustomFieldDescriptor.ColumnName.ToString.ToUpper Then
                        Return cFields
                    End If
                Next
            End If
            '-- If we are here, we haven't found the Custom Entity related to the 
            '-- Custom Field Descriptor
            For Each cFields As Act.Framework.Database.FieldDescriptor In HostFramework.Fields.GetFields(EntityDescriptor, CType(1, Act.Framework.Database.FieldDescriptorAccess))
                If cFields.ColumnName.ToString.ToUpper = CustomFieldDescriptor.ColumnName.ToString.ToUpper Then
                    Return cFields
                End If
            Next

            Return Nothing
        Catch ex As System.Exception
            Throw
        End Try
    End Function

    Public Shared Function GetFieldDescriptor(ByVal sName As String, ByVal manager As CustomSubEntityManager(Of CustomSubEntityGallanex)) As Act.Framework.CustomEntities.CustomEntityFieldDescriptor
        Try
            Return manager.GetCustomEntityFieldDescriptor(sName, True)
        Catch ex As System.Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Gets the field descriptor based on the Column Name of the user passed in column object
    ''' </summary>
    ''' <param name="Column"></param>
    ''' <param name="EntityManager"></param>
    ''' <returns></returns>
    Public Shared Function GetFieldDescriptorByANY(Column As Janus.Windows.GridEX.GridEXColumn, EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)) As Act.Framework.CustomEntities.CustomEntityFieldDescriptor
        Try
            Dim FieldDescriptor As Act.Framework.CustomEntities.CustomEntityFieldDescriptor = Nothing
            '-- Check the Managers parameter
            '-- If the Manager is nothing, then there is no Custom Entity
            '-- to operate on.
            If EntityManager Is Nothing Then
                Return FieldDescriptor
            End If
            '-- Next we need to check the DataMember field of the column
            '-- parameter.
            '-- Because of the way we handle grid layout fields the names can be:
            '-- <EntityName>.<FieldAliasName>
            '-- or
            '-- <FieldAliasName>.<Entity PluralName>.<FieldAliasName>
            Dim Name As String = Column.DataMember
            If Column.DataMember.ToUpper.StartsWith(EntityManager.ManagedEntity.Name.ToUpper & " ") Then
                Name = Name.Substring((EntityManager.ManagedEntity.Name & " ").Length)
            End If
            FieldDescriptor = GetFieldDescriptorByANYString(Name, EntityManager)
            If FieldDescriptor Is Nothing Then
                Name = Column.Key
                If Column.Key.ToUpper.StartsWith(EntityManager.ManagedEntity.Name.ToUpper & " ") Then
                    Name = Name.Substring((EntityManager.ManagedEntity.Name & " ").Length)
                End If
                FieldDescriptor = GetFieldDescriptorByANYString(Name, EntityManager)
            End If
            '-- Return the field found
            Return FieldDescriptor
        Catch ex As System.Exception
            ' Errors are logged rather than rethrown, so callers see Nothing both on failure and
            ' when no field matches.
            LogError.Write(ex, "GetFieldDescriptorByANY:Column")
        End Try
        Return Nothing
    End Function
    ''' <summary>
    ''' Gets the field descriptor based on the Column Name of the user passed in column object
    ''' </summary>
    ''' <param name="columName"></param>
    ''' <param name="entityManager"></param>
    ''' <returns></returns>
    Public Shared Function GetDBFieldDescriptorByANYString(columName As String, entityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)) As Act.Framework.ComponentModel.DBFieldDescriptor
        Try
            '-- Check the Managers parameter 
            '-- If the Manager is nothing, then there is no Custom Entity
            '-- to operate on.
            If entityManager Is Nothing Then
                Return Nothing
            End If

            '-- Fall through cases for performace reasons
            '-- the Fields, Descriptions, Alias and finally the Display Name.
            For Each fieldName As Act.Framework.ComponentModel.DBFieldDescriptor In entityManager.GetCustomEntityFieldDescriptors()
                If columName.ToUpper = fieldName.ColumnName.ToUpper Then
                    Return fieldName
                Else
                    Dim sDummyStrings As String = "sDummyString"
                End If
            Next

            '-- Next we need to check by Alias field
            For Each fieldName As CustomEntityFieldDescriptor In entityManager.GetCustomEntityFieldDescriptors()
                If Not fieldName.Alias Is Nothing Then
                    If columName.ToUpper = fieldName.Alias.ToUpper Then
                        Return fieldName
                    Else
                        Dim sDummyStrings As String = "sDummyString"
                    End If
                Else
                    If columName.ToUpper = fieldName.ColumnName.ToUpper Then
                        Return fieldName
                    Else
                        Dim sDummyStrings As String = "sDummyString"
                    End If
                End If
            Next

            '-- Next we need to check by Name (Alias) field
            For Each fieldName As Act.Framework.ComponentModel.DBFieldDescriptor In entityManager.GetCustomEntityFieldDescriptors()
                If columName.ToUpper = fieldName.DisplayName.ToUpper Then
                    Return fieldName
                Else
                    Dim sDummyStrings As String = "sDummyString"
                End If
            Next
        Catch ex As System.Exception
            LogError.Write(ex, "GetDBFieldDescriptorByANYString")
            '-- If we get an error here with DO NOT Return and go on to check
            '-- the names to see if there is a match.
        End Try
        '-- If we are here, we didn't find a matching Field Descriptor
        '-- Return Nothing
        Return Nothing
    End Function
    ''' <summary>
    ''' Lookup order is alias, display name, column name, column name with the entity name as table,
    ''' a "table.column" split, alias with underscores turned into spaces, and finally alias and
    ''' display name with "&lt;ENTITYNAME&gt; " in front. The first hit returns, so an alias match
    ''' always beats a display name match for the same text.
    ''' </summary>
    Public Shared Function GetFieldDescriptorByANYString(sFieldName As String, EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)) As Act.Framework.CustomEntities.CustomEntityFieldDescriptor


        Dim FieldDescriptor As Act.Framework.CustomEntities.CustomEntityFieldDescriptor

        Try

            If EntityManager Is Nothing Then
                Return Nothing
            End If
            '-- Check to see if the name is of the form:
            '-- <Custom Entity Name> <CustomFieldName>
            '-- If the name is of this form, we can skip looking for the 
            '-- (CustomFieldName)

            FieldDescriptor = Nothing
            If EntityManager IsNot Nothing Then
                If sFieldName.ToUpper.StartsWith(EntityManager.ManagedEntity.Name.ToUpper & " ") Then
                    '-- The name prefix in this case is the Managed Entity Name - the 
                    '-- prefix for the Custom Entity Fields
                    sFieldName = sFieldName.Substring((EntityManager.ManagedEntity.Name & " ").Length)
                End If
            End If
            '-- Next we need to check by Alias field
            If FieldDescriptor Is Nothing Then
                FieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(sFieldName, EntityManager)
            Else
                Return FieldDescriptor
            End If

            '-- Next we need to check by Name (Alias) field
            If FieldDescriptor Is Nothing Then
                FieldDescriptor = CustomSubEntity.GetFieldDescriptorByDisplayName(sFieldName, EntityManager)
            Else
                Return FieldDescriptor
            End If
            '-- Next we need to check by column name via the syntax <TableName>_<ColumnName>

            If FieldDescriptor Is Nothing Then
                FieldDescriptor = CustomSubEntity.GetFieldDescriptorByColumnName(sFieldName, EntityManager)
            Else
                Return FieldDescriptor
            End If
            '-- Next we need to check by column name via the syntax <TableName>_<ColumnName>, so as to see 
            '-- if we are coming from Custom or from another entity related to the custom entity
            If FieldDescriptor Is Nothing Then
                FieldDescriptor = CustomSubEntity.GetFieldDescriptorByColumnName(EntityManager.ManagedEntity.Name, sFieldName, EntityManager)
            Else
                Return FieldDescriptor
            End If

            If FieldDescriptor Is Nothing Then
                ' Errors from the dotted split are swallowed here so that the later alias and
                ' display name attempts still run.
                Try
                    '-- Next we need to check by column name via the syntax <TableName>_<ColumnName>, 
                    '-- if we are coming from note then we will find the table name
                    If sFieldName.IndexOf(".") <> -1 Then
                        ' Only the first dot splits the name. For example, "TBL_X.COL" gives table
                        ' "TBL_X" and column "COL", while "A.B.C" gives table "A" and column
                        ' "B.C".
                        Dim sTableName As String = sFieldName.Substring(0, sFieldName.IndexOf("."))
                        Dim sColumnName As String = sFieldName.Substring(sFieldName.IndexOf(".") + 1)

                        If FieldDescriptor Is Nothing Then
                            FieldDescriptor = CustomSubEntity.GetFieldDescriptorByColumnName(sTableName, sColumnName, EntityManager)

                        End If
                    End If
                Catch ex As System.Exception
                End Try
            Else
                Return FieldDescriptor
            End If


            If FieldDescriptor Is Nothing Then
                ' For example, "Unit_Price" is retried as "Unit Price".
                FieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(sFieldName.Replace("_", " "), EntityManager)
            End If

            '-- Next we need to check by Alias field for lineitems with exclusive alias name on each lineitem                
            If FieldDescriptor Is Nothing Then
                ' The entity name is uppercased here, but the alias compare ignores case, so this
                ' has no effect on the result.
                FieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(EntityManager.ManagedEntity.Name.ToUpper & " " & sFieldName, EntityManager)
            Else
                Return FieldDescriptor
            End If
            '-- Next we need to check by Name (Alias) field for lineitems with exclusive alias name on each lineitem
            If FieldDescriptor Is Nothing Then
                FieldDescriptor = CustomSubEntity.GetFieldDescriptorByDisplayName(EntityManager.ManagedEntity.Name.ToUpper & " " & sFieldName, EntityManager)
            Else
                Return FieldDescriptor
            End If

            '-- If we are here, we didnt find a matching Field Descriptor  from the Custom
            '-- Entity Manager.

            If FieldDescriptor Is Nothing Then
                '-- If we are here, there was no Field Descriptor, so just
                '-- return the editbox values and let the field with the name get
                '-- handled by extended fields
                Return Nothing
            End If
            Return FieldDescriptor
        Catch ex As System.Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Resolves the descriptor by entity name, then its manager, and delegates to the manager-based
    ''' alias search. Returns Nothing if either step finds nothing.
    ''' </summary>
    Public Shared Function GetFieldDescriptorByAlias(ByVal HostFramework As Act.Framework.ActFramework, ByVal sAliasName As String, ByVal sEntityName As String) As Act.Framework.CustomEntities.CustomEntityFieldDescriptor
        '-- Call the Common Code that does all the work.
        Try
            Dim EntityDescriptor As Act.Framework.CustomEntities.CustomEntityDescriptor = Nothing
            Dim EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex) = Nothing
            '-- Get the Custom Entity Descriptor
            EntityDescriptor = GetCustomEntityDescriptor(HostFramework, sEntityName)
            If Not EntityDescriptor Is Nothing Then
                EntityManager = HostFramework.CustomEntities.GetSubEntityManager(Of CustomSubEntityGallanex)(EntityDescriptor)
            End If
            If Not EntityManager Is Nothing Then
                Return GetFieldDescriptorByAlias(sAliasName, EntityManager)
            End If
            Return Nothing
        Catch ex As System.Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Display names are compared ignoring case. Returns Nothing when the manager is Nothing or no
    ''' field matches.
    ''' </summary>
    Public Shared Function GetFieldDescriptorByDisplayName(sDisplayName As String, ByVal manager As CustomSubEntityManager(Of CustomSubEntityGallanex)) As CustomEntityFieldDescriptor
        Try


            If Not manager Is Nothing Then
                Dim fieldDescs As CustomEntityFieldDescriptor() = manager.GetCustomEntityFieldDescriptors()

                For Each fd In fieldDescs
                    If sDisplayName.ToUpper = fd.DisplayName.ToUpper Then
                        Return fd
                    Else
                        Dim sDummyStrings As String = "sDummyString"
                    End If
                Next
            End If

            '-- Nothing found for the entity manager passed in.
            Return Nothing
        Catch ex As System.Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' A field with no alias is matched on its column name instead. This keeps alias-less fields
    ''' reachable through every caller that searches by alias.
    ''' </summary>
    Public Shared Function GetFieldDescriptorByAlias(ByVal sAliasName As String, ByVal manager As CustomSubEntityManager(Of CustomSubEntityGallanex)) As CustomEntityFieldDescriptor
        Try
            If Not manager Is Nothing Then
                Dim fieldDescs As CustomEntityFieldDescriptor() = manager.GetCustomEntityFieldDescriptors()

                For Each fd In fieldDescs
                    If Not fd.Alias Is Nothing Then
                        If sAliasName.ToUpper = fd.Alias.ToUpper Then
                            Return fd
                        Else
                            Dim sDummyStrings As String = "sDummyString"
                        End If
                    Else
                        If sAliasName.ToUpper = fd.ColumnName.ToUpper Then
                            Return fd
                        Else
                            Dim sDummyStrings As String = "sDummyString"
                        End If
                    End If
                Next
            End If

            '-- Nothing found for the entity manager passed in.
            Return Nothing
        Catch ex As System.Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Unlike the two-argument overload, fields without an alias are skipped here, and both the
    ''' alias and the table name must match, ignoring case.
    ''' </summary>
    Public Shared Function GetFieldDescriptorByAlias(sTableName As String, sAliasName As String, ByVal manager As CustomSubEntityManager(Of CustomSubEntityGallanex)) As CustomEntityFieldDescriptor

        Try


            Dim fieldDescs As CustomEntityFieldDescriptor() = manager.GetCustomEntityFieldDescriptors()

            For Each fd In fieldDescs
                If Not fd.Alias Is Nothing Then
                    If sAliasName.ToUpper = fd.Alias.ToUpper And sTableName.ToUpper = fd.TableName.ToUpper Then
                        Return fd
                    Else
                        Dim sDummyStrings As String = "sDummyString"
                    End If
                End If
            Next

            '-- Nothing found for the entity manager passed in.
            Return Nothing
        Catch ex As System.Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' The manager must not be Nothing here, because it is used without a check.
    ''' </summary>
    Public Shared Function GetFieldDescriptorByColumnName(ByVal sColumnName As String, ByVal manager As CustomSubEntityManager(Of CustomSubEntityGallanex)) As CustomEntityFieldDescriptor


        Try


            Dim fieldDescs As CustomEntityFieldDescriptor() = manager.GetCustomEntityFieldDescriptors()

            For Each fd In fieldDescs

                If sColumnName.ToUpper = fd.ColumnName.ToUpper Then
                    Return fd
                Else
                    Dim sDummyStrings As String = "sDummyString"
                End If
            Next

            '-- Nothing found for the entity manager passed in.
            Return Nothing
        Catch ex As System.Exception
            Throw ex
        End Try

    End Function
    ''' <summary>
    ''' Matching runs in passes over the same descriptors. The first pass accepts a field on an
    ''' exact column and table match; the next one on the column prefix before the last underscore
    ''' with the table given either as is or with "CUST_" in front. The last pass toggles the "TBL_"
    ''' prefix on the table and retries the exact match. An exact match thus beats a prefix match.
    ''' </summary>
    Public Shared Function GetFieldDescriptorByColumnName(sTableName As String, sColumnName As String, ByVal manager As CustomSubEntityManager(Of CustomSubEntityGallanex)) As CustomEntityFieldDescriptor
        Try


            Dim fieldDescs As CustomEntityFieldDescriptor() = manager.GetCustomEntityFieldDescriptors()

            For Each fd In fieldDescs

                If sColumnName.ToUpper = fd.ColumnName.ToUpper And sTableName.ToUpper = fd.TableName.ToUpper Then
                    Return fd
                Else
                    Dim sDummyStrings As String = "sDummyString"
                End If
            Next

            For Each fd In fieldDescs
                ' Both names must contain an underscore before the Substring calls run, because
                ' LastIndexOf returns -1 otherwise and Substring(0, -1) would throw. For example,
                ' "PRICE_1" and "PRICE_2" both reduce to "PRICE" and match when the tables agree.
                If fd.ColumnName.LastIndexOf("_") <> -1 And sColumnName.LastIndexOf("_") <> -1 Then
                    If sColumnName.ToUpper.Substring(0, sColumnName.LastIndexOf("_")) = fd.ColumnName.ToUpper.Substring(0, fd.ColumnName.LastIndexOf("_")) And sTableName.ToUpper = fd.TableName.ToUpper Then
                        Return fd
                    Else
                        Dim sDummyStrings As String = "sDummyString"
                    End If
                    If sColumnName.ToUpper.Substring(0, sColumnName.LastIndexOf("_")) = fd.ColumnName.ToUpper.Substring(0, fd.ColumnName.LastIndexOf("_")) And "CUST_" & sTableName.ToUpper = fd.TableName.ToUpper Then
                        Return fd
                    Else
                        Dim sDummyStrings As String = "sDummyString"
                    End If
                End If
            Next
            ' sTableName is passed ByVal, so this rewrite is local. "TBL_ORDERS" becomes "ORDERS",
            ' and "ORDERS" becomes "TBL_ORDERS".
            If sTableName.ToUpper.StartsWith("TBL_") Then
                sTableName = sTableName.Substring(4)
            Else
                sTableName = "TBL_" & sTableName
            End If
            For Each fd In manager.GetCustomEntityFieldDescriptors

                If sColumnName.ToUpper = fd.ColumnName.ToUpper And sTableName.ToUpper = fd.TableName.ToUpper Then


                    Return fd
                Else
                    Dim sDummyStrings As String = "sDummyString"
                End If
            Next

            '-- Nothing found for the entity manager passed in.
            Return Nothing
        Catch ex As System.Exception
            Throw ex
        End Try
    End Function

#Region "Code for performance enhancement"


    Public Shared Function GetCustomSubEntityManager(ByVal HostFramework As Act.Framework.ActFramework, ByVal Descriptor As CustomEntities.CustomEntityDescriptor) As CustomSubEntityManager(Of CustomSubEntityGallanex)
        Try


            Dim CustomSubEntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex) = HostFramework.CustomEntities.GetSubEntityManager(Of CustomSubEntityGallanex)(Descriptor)

            Return CustomSubEntityManager
        Catch ex As System.Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Returns Nothing when no manager is found for the entity name, rather than an empty list.
    ''' </summary>
    Public Shared Function GetCustomSubEntityListByGuids(ByVal HostFramework As Act.Framework.ActFramework, ByVal EntityName As String, ByVal SortCriteria() As SortCriteria, ByVal EntityKeys() As System.Guid) As CustomEntities.CustomEntityList(Of CustomSubEntityGallanex)
        Try
            Dim EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex) = GetEntityManager(HostFramework, EntityName)
            If Not EntityManager Is Nothing Then
                Return EntityManager.GetCustomEntitiesByID(SortCriteria, EntityKeys)
            End If
        Catch ex As System.Exception
            Throw ex
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Children are found with a single filter: ParentEntityID equal to the parent key in
    ''' Guid.ToString's default hyphenated form. Returns Nothing when there is no child manager.
    ''' </summary>
    Public Shared Function GetChildSubEntityList(ByVal HostFramework As ActFramework, ByVal EntityManagerChild As CustomSubEntityManager(Of CustomSubEntityGallanex), ByVal EntityGuidParent As Guid, ByVal SortCriteria() As SortCriteria) As CustomEntityList(Of CustomSubEntityGallanex)
        Try
            Dim arrFilter As IFilterCriteria()
            Dim CustomEntityLinks As CustomEntityList(Of CustomSubEntityGallanex) = Nothing

            If Not EntityManagerChild Is Nothing Then
                ReDim arrFilter(0)
                arrFilter(0) = CustomSubEntity.FilterCriteria(EntityManagerChild, "ParentEntityID", ComparisonFilterCriteria.Operation.EqualTo, CStr(EntityGuidParent.ToString))
                CustomEntityLinks = CustomSubEntity.GetEntityList(EntityManagerChild, CType(SortCriteria, SortCriteria()), arrFilter)
                Return CustomEntityLinks
            Else
                Return Nothing
            End If
        Catch ex As System.Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Returns Nothing when the manager is Nothing or no record comes back. When the query returns
    ''' more than one record, the one whose ID equals the requested key is chosen.
    ''' </summary>
    Public Shared Function GetCustomSubEntityByGuid(ByVal entityguid As System.Guid, ByVal manager As CustomSubEntityManager(Of CustomSubEntityGallanex)) As CustomSubEntityGallanex
        Dim CustomSubEntityList As CustomEntityList(Of CustomSubEntityGallanex)
        Try


            If entityguid.ToString = "00000000-0000-0000-0000-000000000000" Then
                Return Nothing
            End If
            If manager Is Nothing Then Return Nothing
            CustomSubEntityList = manager.GetCustomEntitiesByID(Nothing, New System.Guid() {entityguid})
            If CustomSubEntityList.Count <> 0 Then
                If CustomSubEntityList.Count = 1 Then


                    Return CustomSubEntityList.Item(0)
                Else
                    For Each CustomSubEntityGallanex As CustomSubEntityGallanex In CustomSubEntityList
                        If CustomSubEntityGallanex.ID = entityguid Then
                            Return CustomSubEntityGallanex
                        Else
                            Const sDummyStrings As String = "sDummyString"

                        End If
                    Next
                End If
            Else
                '-- this should only happen if there is an error
                Return Nothing
            End If
        Catch ex As System.Exception
            Throw ex
        End Try
        Return Nothing
    End Function
    ''' <summary>
    ''' Fetches the record again by its ID so that it can be handed on as a one-item list. Returns
    ''' Nothing if either argument is Nothing.
    ''' </summary>
    Public Shared Function GetCustomSubEntityAsCustomEntityList(ByVal cCustomSubEntityGallanex As CustomSubEntityGallanex, ByVal manager As CustomSubEntityManager(Of CustomSubEntityGallanex)) As CustomEntityList(Of CustomSubEntityGallanex)
        Try
            If cCustomSubEntityGallanex Is Nothing Or manager Is Nothing Then Return Nothing
            Return manager.GetCustomEntitiesByID(Nothing, New Guid() {cCustomSubEntityGallanex.ID})
        Catch ex As System.Exception
            Throw
        End Try
    End Function

    '-- Sub Entity Delete
    ''' <summary>
    ''' Deletes a sub entity
    ''' </summary>
    ''' <returns></returns>
    Public Shared Function SubEntityDelete(ByVal HostFramework As Act.Framework.ActFramework, ByVal sEntityName As String) As Boolean
        Try
            If Gallanex.Common.Classes.ACTData.CanUserModifyDatabase(HostFramework) = True Then
                Dim EntityDescriptor As CustomEntityDescriptor
                EntityDescriptor = GetCustomEntityDescriptor(HostFramework, sEntityName)
                If EntityDescriptor Is Nothing Then Return True
                ' The database is locked for maintenance before the entity definition is removed.
                ' The unlock and schema refresh follow only after the delete call returns.
                HostFramework.Database.LockDatabase(DatabaseLockReason.DatabaseMaintenance)
                Try
                    HostFramework.CustomEntities.DeleteCustomEntity(EntityDescriptor)
                Finally
                    ' Failures while unlocking or refreshing the schema are ignored, so the method
                    ' still reports True once the delete itself has succeeded.
                    Try
                        HostFramework.Database.UnlockDatabase()
                        HostFramework.Fields.RefreshSchema()
                    Catch ex As System.Exception
                    End Try
                End Try
                Return True
            Else
                ' Subscriber databases get their own message. Every other refusal is reported as
                ' missing privileges.
                If HostFramework.ActDatabase.IsSubscriber = True Then
                    MessageBox.Show("You cannot make changes to a remote database.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else


                    MessageBox.Show("You do not have privileges to make changes to the database.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                End If
                Return False
            End If
        Catch ex As System.Exception
            Throw ex
        End Try
    End Function
#End Region
#End Region

End Class
