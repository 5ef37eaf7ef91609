' Shared helpers of the partial class CustomSubEntity that turn custom sub-entity items and their
' field descriptors into DataTable columns and row values for a Janus GridEX grid. A table is
' shaped first: string ID and user columns are added, then one typed column per field descriptor,
' then fixed list columns that carry no entity prefix. Rows are then filled by copying each
' non-null field value of an item into the matching cell, with rich text passed through
' RTF.ConvertRTFtoTXT using a caller-supplied RichTextBox. The name helpers choose a key by the
' precedence alias, then column name, then display name, upper-cased except for the fixed list
' columns. Grid cells for linked companies or groups are built by joining one value per record.
' Most methods log through LogError.Write and swallow errors, while the table-shaping method and
' the Gallanex row method rethrow.
Imports Gallanex.Common.Utilities
Imports Act.Framework
Imports Act.Framework.Companies
Imports Act.Framework.Groups
Imports Act.Framework.CustomEntities
Imports Act.Framework.MutableEntities
Imports Act.Shared
Imports Act.Shared.Collections
Imports Act.Shared.ComponentModel
Imports Janus.Windows.GridEX
Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Runtime.Serialization


Partial Public Class CustomSubEntity


#Region "CustomEntity Code"

    ''' <summary>
    ''' Shapes dt for one custom sub-entity type before rows are filled. Each descriptor column is
    ''' named as the managed entity name, a space and a suffix, so an entity named Task with the
    ''' alias Cost gives "Task Cost". Existing columns are kept, so a second call on the same table
    ''' adds nothing new, and only a column whose type disagrees with the descriptor's Act field
    ''' type is rebuilt.
    ''' </summary>
    Public Shared Sub AddDatasetColumnsFromCustomEntityDescriptor(ByVal HostFramework As Act.Framework.ActFramework, ByVal dt As System.Data.DataTable, ByVal EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex))

        Try
            'Add columns from the CustomEntityItem Descriptor automatically
            If dt.Columns(EntityManager.ManagedEntity.Name & " " & EntityManager.ManagedEntity.Name + "ID") Is Nothing Then dt.Columns.Add(EntityManager.ManagedEntity.Name & " " & EntityManager.ManagedEntity.Name + "ID", System.Type.GetType("System.String"))
            ' The manage, edit and create user columns are added as String, and the type check
            ' further down keeps them String even when a field descriptor maps to the same name.
            If dt.Columns(EntityManager.ManagedEntity.Name & " " + "MANAGEUSERID") Is Nothing Then dt.Columns.Add(EntityManager.ManagedEntity.Name & " " + "MANAGEUSERID", System.Type.GetType("System.String"))
            If dt.Columns(EntityManager.ManagedEntity.Name & " " + "EDITUSERID") Is Nothing Then dt.Columns.Add(EntityManager.ManagedEntity.Name & " " + "EDITUSERID", System.Type.GetType("System.String"))
            If dt.Columns(EntityManager.ManagedEntity.Name & " " + "CREATEUSERID") Is Nothing Then dt.Columns.Add(EntityManager.ManagedEntity.Name & " " + "CREATEUSERID", System.Type.GetType("System.String"))

            'Add property columns

            For Each cFieldDescriptor As CustomEntityFieldDescriptor In EntityManager.GetCustomEntityFieldDescriptors()
                Dim fieldAliasName As String = String.Empty
                ' Comparing a String with Nothing through <> treats Nothing as an empty string, so
                ' both a missing and an empty alias fall back to the display name here, unlike the
                ' IsNot Nothing tests in the name helpers below.
                If cFieldDescriptor.Alias <> Nothing Then
                    fieldAliasName = EntityManager.ManagedEntity.Name & " " & cFieldDescriptor.Alias
                Else
                    fieldAliasName = EntityManager.ManagedEntity.Name & " " & cFieldDescriptor.DisplayName
                End If
                If dt.Columns(fieldAliasName) Is Nothing Then
                    ' Type.GetType with a name that is not assembly-qualified resolves only types
                    ' from mscorlib or the calling assembly; a property type from any other
                    ' assembly yields Nothing, and the column is made as Object instead.
                    If System.Type.GetType(cFieldDescriptor.PropertyType.FullName) Is Nothing Then
                        dt.Columns.Add(fieldAliasName, System.Type.GetType("System.Object"))
                    Else
                        dt.Columns.Add(fieldAliasName, System.Type.GetType(cFieldDescriptor.PropertyType.FullName))
                    End If
                Else 'make sure correct type
                    ' For a column that already exists, the expected type comes from the Act field
                    ' type rather than the property type. Example: a Number field whose existing
                    ' column is String maps to System.Int32, the names differ, and the column is
                    ' rebuilt as Int32.
                    Dim sType As String = String.Empty
                    ' Currency, Float and AddressBookLookup map to Decimal, Number to Int32, and
                    ' Bit to Boolean. The lookups, GUID, image, full text, rich text and any type
                    ' not listed all map to String.
                    Select Case cFieldDescriptor.ACTFieldType
                        Case Act.Framework.Database.FieldDataType.Date
                            sType = "System.DateTime"
                        Case Act.Framework.Database.FieldDataType.CurrencyN
                            sType = "System.Decimal"
                        Case Act.Framework.Database.FieldDataType.Text
                            sType = "System.String"
                        Case Act.Framework.Database.FieldDataType.Float
                            sType = "System.Decimal"
                        Case Act.Framework.Database.FieldDataType.RelativeTime
                            sType = "System.DateTime" 'may need to address
                        Case Act.Framework.Database.FieldDataType.TimeZone
                            sType = "System.DateTime" 'may need to address
                        Case Act.Framework.Database.FieldDataType.AddressBookLookup
                            sType = "System.Decimal"
                        Case Act.Framework.Database.FieldDataType.Multilookup
                            sType = "System.String"
                        Case Act.Framework.Database.FieldDataType.Lookup
                            sType = "System.String"
                        Case Act.Framework.Database.FieldDataType.MultiAddressBookLookup
                            sType = "System.String"
                        Case Act.Framework.Database.FieldDataType.RichText
                            sType = "System.String"
                        Case Act.Framework.Database.FieldDataType.Number
                            sType = "System.Int32"
                        Case Act.Framework.Database.FieldDataType.GUID 'may need addressing
                            sType = "System.String"
                        Case Act.Framework.Database.FieldDataType.Object 'may need addressing
                            sType = "System.Object"
                        Case Act.Framework.Database.FieldDataType.LargeDate 'datetime
                            sType = "System.DateTime"
                        Case Act.Framework.Database.FieldDataType.FullText 'may need addressing
                            sType = "System.String"
                        Case Act.Framework.Database.FieldDataType.Image 'may need addressing
                            sType = "System.String"
                        Case Act.Framework.Database.FieldDataType.Bit
                            sType = "System.Boolean"
                        Case Else
                            sType = "System.String"
                    End Select

                    ' Columns.Remove and Columns.Add below discard any values already held in that
                    ' column and move it to the end of the column list. This step must therefore
                    ' run before rows are filled. The lookup by the upper-cased name works because
                    ' DataTable column names match case-insensitively.
                    ' The ID and user columns added at the top are always kept as String,
                    ' whatever type the field descriptor reports.
                    If EntityManager.ManagedEntity.Name.ToUpper & " " & EntityManager.ManagedEntity.Name.ToUpper + "ID" = fieldAliasName.ToUpper Or EntityManager.ManagedEntity.Name.ToUpper & " " + "MANAGEUSERID" = fieldAliasName.ToUpper Or EntityManager.ManagedEntity.Name.ToUpper & " " + "CREATEUSERID" = fieldAliasName.ToUpper Or EntityManager.ManagedEntity.Name.ToUpper & " " + "EDITUSERID" = fieldAliasName.ToUpper Then
                        sType = "System.String"
                    End If
                    ' The comparison is against Type.FullName, such as System.Int32, so sType must
                    ' hold a full name that Type.GetType can resolve; every value set above is a
                    ' mscorlib type.
                    If sType <> dt.Columns(fieldAliasName.ToString.ToUpper).DataType.FullName Then
                        dt.Columns.Remove(fieldAliasName.ToString.ToUpper)
                        dt.Columns.Add(fieldAliasName, System.Type.GetType(sType))
                    End If
                End If

            Next

            ' These lookups use the mixed-case names but the columns are added upper-cased, so a
            ' table that already holds COMPLETED is left alone because lookups ignore case.
            If dt.Columns("Completed") Is Nothing Then dt.Columns.Add("Completed".ToUpper, System.Type.GetType("System.Boolean"))
            If dt.Columns("PositionInList") Is Nothing Then dt.Columns.Add("PositionInList".ToUpper, System.Type.GetType("System.Int32"))
            If dt.Columns("ColorInList") Is Nothing Then dt.Columns.Add("ColorInList".ToUpper, System.Type.GetType("System.Int32"))
            If dt.Columns("ParentEntityID") Is Nothing Then dt.Columns.Add("ParentEntityID".ToUpper, System.Type.GetType("System.String"))
            If dt.Columns("ParentEntityName") Is Nothing Then dt.Columns.Add("ParentEntityName".ToUpper, System.Type.GetType("System.String"))
            If dt.Columns("ChildEntityID") Is Nothing Then dt.Columns.Add("ChildEntityID".ToUpper, System.Type.GetType("System.String"))
            If dt.Columns("ChildEntityName") Is Nothing Then dt.Columns.Add("ChildEntityName".ToUpper, System.Type.GetType("System.String"))

        Catch ex As System.Exception
            ' A bare Throw rethrows the exception with its original stack trace, so callers see
            ' the failing DataTable call.
            Throw
        End Try


    End Sub

#End Region

#Region "Entity Subitem Import Code"

    ''' <summary>
    ''' Returns the bare column key used by PopulateCustomSubEntityGallanexDataRow, for example
    ''' alias "Cost" gives "COST". On an exception the error is logged, control falls out of the
    ''' Try, and the function returns Nothing.
    ''' </summary>
    Public Shared Function GetColumnNameFromDescriptorforSQLViews(ByVal cFieldDescriptor As CustomEntityFieldDescriptor) As String
        Try
            Dim SubItemColumnName As String = String.Empty

            ' Here an empty alias counts as present and yields an empty key, since only Nothing
            ' moves on to the column name.
            If cFieldDescriptor.Alias IsNot Nothing Then
                SubItemColumnName = cFieldDescriptor.Alias.ToString.ToUpper
            Else
                If cFieldDescriptor.ColumnName IsNot Nothing Then
                    SubItemColumnName = cFieldDescriptor.ColumnName.ToString.ToUpper
                Else
                    SubItemColumnName = cFieldDescriptor.DisplayName.ToString.ToUpper
                End If
            End If

            ' The seven fixed list aliases skip upper-casing and keep their mixed-case spelling,
            ' the same names AddDatasetColumnsFromCustomEntityDescriptor adds; the
            ' case-insensitive lookup finds that column under either spelling.
            If cFieldDescriptor.Alias = "Completed" Then SubItemColumnName = "Completed"
            If cFieldDescriptor.Alias = "PositionInList" Then SubItemColumnName = "PositionInList"
            If cFieldDescriptor.Alias = "ColorInList" Then SubItemColumnName = "ColorInList"
            If cFieldDescriptor.Alias = "ParentEntityID" Then SubItemColumnName = "ParentEntityID"
            If cFieldDescriptor.Alias = "ParentEntityName" Then SubItemColumnName = "ParentEntityName"
            If cFieldDescriptor.Alias = "ChildEntityID" Then SubItemColumnName = "ChildEntityID"
            If cFieldDescriptor.Alias = "ChildEntityName" Then SubItemColumnName = "ChildEntityName"
            Return SubItemColumnName
        Catch ex As Exception
            LogError.Write(ex, "GetColumnNameFromDescriptor")
        End Try


    End Function

    ''' <summary>
    ''' Like the SQL-view variant but qualified by the descriptor's table name. Example: TableName
    ''' "TBL" with alias "Cost" gives "TBL.COST", and alias "PositionInList" gives
    ''' "TBL.PositionInList". Completed is not among the overrides here, so alias "Completed" gives
    ''' "TBL.COMPLETED".
    ''' </summary>
    Public Shared Function GetColumnNameFromDescriptor(ByVal cFieldDescriptor As CustomEntityFieldDescriptor) As String
        Try
            Dim SubItemColumnName As String = String.Empty

            If cFieldDescriptor.Alias IsNot Nothing Then
                SubItemColumnName = cFieldDescriptor.Alias.ToString.ToUpper
            Else
                If cFieldDescriptor.ColumnName IsNot Nothing Then
                    SubItemColumnName = cFieldDescriptor.ColumnName.ToString.ToUpper
                Else
                    SubItemColumnName = cFieldDescriptor.DisplayName.ToString.ToUpper
                End If
            End If

            If cFieldDescriptor.Alias = "PositionInList" Then SubItemColumnName = "PositionInList"
            If cFieldDescriptor.Alias = "ColorInList" Then SubItemColumnName = "ColorInList"
            If cFieldDescriptor.Alias = "ParentEntityID" Then SubItemColumnName = "ParentEntityID"
            If cFieldDescriptor.Alias = "ParentEntityName" Then SubItemColumnName = "ParentEntityName"
            If cFieldDescriptor.Alias = "ChildEntityID" Then SubItemColumnName = "ChildEntityID"
            If cFieldDescriptor.Alias = "ChildEntityName" Then SubItemColumnName = "ChildEntityName"

            ' A TableName of Nothing concatenates as an empty string, giving a key that starts
            ' with the dot.
            Return cFieldDescriptor.TableName + "." + SubItemColumnName
        Catch ex As Exception
            LogError.Write(ex, "GetColumnNameFromDescriptor")
        End Try


    End Function

    ''' <summary>
    ''' Uses the same precedence as the column helpers and always upper-cases, with no fixed-name
    ''' exceptions. If DisplayName is also Nothing, ToString throws, the error is logged, and
    ''' Nothing is returned.
    ''' </summary>
    Public Shared Function GetAliasNameFromDescriptor(ByVal cFieldDescriptor As CustomEntityFieldDescriptor) As String
        Try

            If cFieldDescriptor.Alias IsNot Nothing Then
                Return cFieldDescriptor.Alias.ToString.ToUpper
            Else
                If cFieldDescriptor.ColumnName IsNot Nothing Then
                    Return cFieldDescriptor.ColumnName.ToString.ToUpper
                Else
                    Return cFieldDescriptor.DisplayName.ToString.ToUpper
                End If
            End If

        Catch ex As Exception
            LogError.Write(ex, "GetAliasNameFromDescriptor")
        End Try


    End Function

    ''' <summary>
    ''' Fills the cell of cRow named by cColumn.DataMember from every company in cCompanyList. The
    ''' descriptor is found from that DataMember; if none matches, or the list is Nothing or empty,
    ''' the cell is not touched.
    ''' </summary>
    Public Shared Sub PopulateCustomSubEntityGallanexCellCompany(ByVal HostFramework As ActFramework, ByRef cRow As DataRow, ByVal cColumn As GridEXColumn, ByVal cCompanyList As CompanyList)
        Try
            Dim sText As String = String.Empty
            Dim cCompanyDescriptor As CompanyFieldDescriptor = Nothing
            cCompanyDescriptor = Companies.GetCompanyFieldDescriptorByDataMember(HostFramework, cColumn.DataMember)
            If cCompanyDescriptor IsNot Nothing Then

                If cCompanyList IsNot Nothing Then

                    For Each cCompanyMember As Company In cCompanyList

                        ' For an Object field each company overwrites the cell, so the last
                        ' company whose value can be read and stored wins; a failed read or write
                        ' is ignored and the loop continues.
                        If cCompanyDescriptor.ACTFieldType = Act.Framework.Database.FieldDataType.Object Then
                            Try

                                cRow(cColumn.DataMember) = cCompanyDescriptor.GetValue(cCompanyMember)

                            Catch ex As Exception
                            End Try
                        Else
                            ' Text values are joined with "; ". Example: values "A", Nothing, "C"
                            ' build "A", then "A; ", then "A; ; C". A Nothing before any text adds
                            ' nothing, so Nothing followed by "B" gives just "B".
                            Dim sItem As String = cCompanyDescriptor.GetValue(cCompanyMember)

                            If sItem IsNot Nothing Then
                                sText += IIf(sText = String.Empty, "", "; ") + sItem
                            Else
                                sText += IIf(sText = String.Empty, "", "; ") + String.Empty
                            End If

                            ' The cell is rewritten after each company, so it holds the joined
                            ' text so far, and an empty result is stored as DBNull. If that write
                            ' fails, DBNull is tried instead; a failure there reaches the outer
                            ' handler, is logged, and ends the loop.
                            Try
                                If sText = String.Empty Then
                                    cRow(cColumn.DataMember) = DBNull.Value
                                Else
                                    cRow(cColumn.DataMember) = sText
                                End If
                            Catch ex As Exception
                                cRow(cColumn.DataMember) = DBNull.Value
                            End Try
                        End If

                    Next

                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "PopulateCustomSubEntityGallanexCellCompany")
        End Try
    End Sub

    ''' <summary>
    ''' Follows the same steps as the company method, but for groups, with the descriptor looked up
    ''' by DataMember through Groups.GetGroupFieldDescriptorByDataMember.
    ''' </summary>
    Public Shared Sub PopulateCustomSubEntityGallanexCellGroup(ByVal HostFramework As ActFramework, ByRef cRow As DataRow, ByVal cColumn As GridEXColumn, ByVal cGroupList As GroupList)
        Try
            Dim sText As String = String.Empty
            Dim cGroupDescriptor As GroupFieldDescriptor = Nothing
            cGroupDescriptor = Groups.GetGroupFieldDescriptorByDataMember(HostFramework, cColumn.DataMember)
            If cGroupDescriptor IsNot Nothing Then

                If cGroupList IsNot Nothing Then

                    For Each cGroupMember As Group In cGroupList

                        ' Object fields are overwritten by each group in turn, and read or write
                        ' failures are ignored.
                        If cGroupDescriptor.ACTFieldType = Act.Framework.Database.FieldDataType.Object Then
                            Try

                                cRow(cColumn.DataMember) = cGroupDescriptor.GetValue(cGroupMember)

                            Catch ex As Exception
                            End Try
                        Else
                            ' Other fields build the same "; "-joined text, written after every
                            ' group, with an empty result stored as DBNull.
                            Dim sItem As String = cGroupDescriptor.GetValue(cGroupMember)

                            If sItem IsNot Nothing Then
                                sText += IIf(sText = String.Empty, "", "; ") + sItem
                            Else
                                sText += IIf(sText = String.Empty, "", "; ") + String.Empty
                            End If

                            Try
                                If sText = String.Empty Then
                                    cRow(cColumn.DataMember) = DBNull.Value
                                Else
                                    cRow(cColumn.DataMember) = sText
                                End If
                            Catch ex As Exception
                                cRow(cColumn.DataMember) = DBNull.Value
                            End Try
                        End If

                    Next

                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "PopulateCustomSubEntityGallanexCellGroup")
        End Try
    End Sub

    ''' <summary>
    ''' Copies every non-null field value of cSubEntityItem into cRow, using the entity manager
    ''' returned for EntityName. The key is EntityName directly followed by the alias, so "Task" and
    ''' "Cost" give "TaskCost"; the display name is used only when the alias is Nothing. A null
    ''' value leaves the cell as it was, and the first error is logged and stops the remaining
    ''' fields.
    ''' </summary>
    Public Shared Sub PopulateCustomSubEntityDataRow(ByVal HostFramework As ActFramework, ByVal cSubEntityItem As CustomSubEntityGallanex, ByRef cRow As DataRow, ByVal EntityName As String, ByVal RTFBox As System.Windows.Forms.RichTextBox)
        Try
            Dim EntityManager As CustomEntityManager(Of CustomSubEntityGallanex) = GetEntityManager(HostFramework, EntityName)
            If EntityManager IsNot Nothing Then
                For Each cFieldDescriptor As CustomEntityFieldDescriptor In EntityManager.GetCustomEntityFieldDescriptors()
                    If cFieldDescriptor.GetValue(cSubEntityItem) IsNot Nothing Then
                        Select Case cFieldDescriptor.ACTFieldType
                            ' Rich text is stored as the result of RTF.ConvertRTFtoTXT with the
                            ' caller's RichTextBox, while other types are stored as GetValue
                            ' returns them.
                            Case Act.Framework.Database.FieldDataType.RichText
                                If cFieldDescriptor.Alias IsNot Nothing Then
                                    ' As in the Case Else branch, only a column that exists is written.
                                    If Not cRow.Table.Columns((EntityName & cFieldDescriptor.Alias)) Is Nothing Then
                                        cRow(EntityName & cFieldDescriptor.Alias) = RTF.ConvertRTFtoTXT(cFieldDescriptor.GetValue(cSubEntityItem), RTFBox)
                                    End If
                                Else
                                    If Not cRow.Table.Columns((EntityName & cFieldDescriptor.DisplayName)) Is Nothing Then
                                        cRow(EntityName & cFieldDescriptor.DisplayName) = RTF.ConvertRTFtoTXT(cFieldDescriptor.GetValue(cSubEntityItem), RTFBox)
                                    End If
                                End If
                            Case Else
                                If cFieldDescriptor.Alias IsNot Nothing Then
                                    If Not cRow.Table.Columns((EntityName & cFieldDescriptor.Alias)) Is Nothing Then
                                        cRow((EntityName & cFieldDescriptor.Alias)) = cFieldDescriptor.GetValue(cSubEntityItem)
                                    End If
                                Else
                                    If Not cRow.Table.Columns((EntityName & cFieldDescriptor.DisplayName)) Is Nothing Then
                                        cRow((EntityName & cFieldDescriptor.DisplayName)) = cFieldDescriptor.GetValue(cSubEntityItem)
                                    End If
                                End If

                        End Select
                    End If

                Next
            End If

        Catch ex As Exception
            LogError.Write(ex, "PopulateCustomSubEntityDataRow")
        End Try
    End Sub


    ''' <summary>
    ''' Copies the item's fields into cRow under the SQL-view keys from
    ''' GetColumnNameFromDescriptorforSQLViews, for example alias "Cost" into column COST. For Each
    ''' converts each element of SubItemFieldsList to CustomEntityFieldDescriptor outside the Try,
    ''' so an element of another type throws. Any failure inside the loop is rethrown, and fields
    ''' written before it stay written.
    ''' </summary>
    Public Shared Sub PopulateCustomSubEntityGallanexDataRow(ByRef cRow As DataRow, ByVal cSubEntityItem As CustomSubEntityGallanex, ByVal SubItemFieldsList As DataList.DataDescriptorCollection, ByVal RTFBox As System.Windows.Forms.RichTextBox)

        For Each cFieldDescriptor As CustomEntityFieldDescriptor In SubItemFieldsList

            Try

                If cFieldDescriptor.GetValue(cSubEntityItem) IsNot Nothing Then
                    Select Case cFieldDescriptor.ACTFieldType
                        ' A RichText field needs its column to exist, because this write is not
                        ' guarded: a missing key makes the DataRow indexer throw
                        ' ArgumentException, which is rethrown.
                        Case Act.Framework.Database.FieldDataType.RichText
                            Dim sKey As String = GetColumnNameFromDescriptorforSQLViews(cFieldDescriptor)
                            cRow(sKey) = RTF.ConvertRTFtoTXT(cFieldDescriptor.GetValue(cSubEntityItem), RTFBox)

                        Case Else
                            Dim sKey As String = GetColumnNameFromDescriptorforSQLViews(cFieldDescriptor)
                            ' Other field types are written only when the column exists; a value
                            ' that cannot be stored in the column's type throws and is rethrown.
                            If Not cRow.Table.Columns(sKey) Is Nothing Then
                                cRow(sKey) = cFieldDescriptor.GetValue(cSubEntityItem)
                            End If
                    End Select


                End If

                ' AcceptChanges runs after every field, including those with a null value, so
                ' values written here become the row's accepted values and are not reported as
                ' pending changes afterwards.
                cRow.AcceptChanges()
            Catch ex As Exception
                Throw

            End Try
        Next

    End Sub

#End Region

End Class
