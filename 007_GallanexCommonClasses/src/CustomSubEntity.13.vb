' Fills DataRow cells from Act field values and builds column names from custom entity field
' descriptors. The naming helpers take the alias, then the column name, then the display name, and
' upper-case it. The two sub-entity row fillers write each field value that is not null into the
' matching column, turning memo RTF into plain text through the RichTextBox they are given. The
' company and group fillers join the values of several records into one grid column's cell. Every
' method except the last logs its errors, and the naming helpers then return Nothing; the last one
' rethrows instead.
Imports System.ComponentModel
Imports System.Windows.Forms
Imports Gallanex.Common.Data
Imports Gallanex.Common.Toolkit
Imports Act.Framework
Imports Act.Framework.Database
Imports Act.Framework.MutableEntities
Imports Act.Framework.CustomEntities
Imports Act.Shared.Collections
Imports Act.Framework.Declarations
Imports Act.Framework.Values
Imports Act.Shared.Time
Imports Act.Shared.Data
Imports Act.Shared.Numerics
Imports Gallanex.Common.Utilities
Imports Act.Framework.Data
Imports Act.Framework.Validation
Imports Gallanex.Common.DocEngine
Imports Gallanex.Common.Classes.ValueParameters


Partial Public Class CustomSubEntity

#Region "Sub Form Columns Fields Descriptor Generic"

    ''' <summary>
    ''' Example: table "T" with alias "Amount" gives "T.AMOUNT", while alias "PositionInList" gives
    ''' "T.PositionInList". A descriptor with no alias, no column name and no display name throws a
    ''' null reference, which is logged, and Nothing is returned.
    ''' </summary>
    Public Shared Function GetColumnNameFromDescriptor(ByVal cFieldDescriptor As CustomEntities.CustomEntityFieldDescriptor) As String
        Try
            Dim cColumnName As String = String.Empty

            If (cFieldDescriptor.Alias IsNot Nothing) Then
                cColumnName = cFieldDescriptor.Alias.ToString.ToUpper
            Else
                If (cFieldDescriptor.ColumnName IsNot Nothing) Then
                    cColumnName = cFieldDescriptor.ColumnName.ToString.ToUpper
                Else
                    cColumnName = cFieldDescriptor.DisplayName.ToString.ToUpper
                End If
            End If
            ' These six aliases replace the upper-cased name so they keep their mixed case. When
            ' Alias is Nothing, VB string equality treats it as empty, so these tests are false
            ' and do not throw.
            If cFieldDescriptor.Alias = "PositionInList" Then cColumnName = "PositionInList"
            If cFieldDescriptor.Alias = "ColorInList" Then cColumnName = "ColorInList"
            If cFieldDescriptor.Alias = "ParentEntityID" Then cColumnName = "ParentEntityID"
            If cFieldDescriptor.Alias = "ParentEntityName" Then cColumnName = "ParentEntityName"
            If cFieldDescriptor.Alias = "ChildEntityID" Then cColumnName = "ChildEntityID"
            If cFieldDescriptor.Alias = "ChildEntityName" Then cColumnName = "ChildEntityName"
            ' VB concatenation treats a Nothing TableName as empty, which gives ".NAME".
            Return cFieldDescriptor.TableName + "." + cColumnName

        Catch ex1 As Exception
            LogError.Write(ex1, "GetColumnNameFromDescriptor")
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Uses the same precedence as GetColumnNameFromDescriptor, but adds no table prefix and makes
    ''' no exception for the reserved aliases, so "PositionInList" comes back as "POSITIONINLIST".
    ''' </summary>
    Public Shared Function GetAliasNameFromDescriptor(ByVal cFieldDescriptor As CustomEntities.CustomEntityFieldDescriptor) As String
        Try
            If (cFieldDescriptor.Alias IsNot Nothing) Then
                Return cFieldDescriptor.Alias.ToString.ToUpper
            Else
                If (cFieldDescriptor.ColumnName IsNot Nothing) Then
                    Return cFieldDescriptor.ColumnName.ToString.ToUpper
                Else
                    Return cFieldDescriptor.DisplayName.ToString.ToUpper
                End If
            End If

        Catch ex1 As Exception
            LogError.Write(ex1, "GetAliasNameFromDescriptor")
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' The descriptor is found from the column's DataMember. If no descriptor matches or the list
    ''' is Nothing, the cell is left untouched.
    ''' </summary>
    Public Shared Sub PopulateCustomSubEntityGallanexCellCompany(ByVal HostFramework As Act.Framework.ActFramework, ByRef cRow As DataRow, ByVal cColumn As Janus.Windows.GridEX.GridEXColumn, ByVal cCompanyList As Act.Framework.Companies.CompanyList)
        Try
            Dim cValue As String = String.Empty
            Dim cDescriptor As Act.Framework.Companies.CompanyFieldDescriptor = Nothing

            cDescriptor = Companies.GetCompanyFieldDescriptorByDataMember(HostFramework, cColumn.DataMember)
            If cDescriptor IsNot Nothing Then
                If cCompanyList IsNot Nothing Then
                    For Each cCompany As Act.Framework.Companies.Company In cCompanyList
                        ' Binary values are not joined. Each company overwrites the cell, so the
                        ' last company whose read succeeds decides the value.
                        If (cDescriptor.ACTFieldType = FieldDataType.BinaryData) Then
                            Try
                                cRow.Item(cColumn.DataMember) = cDescriptor.GetValue(cCompany)
                            Catch ex3 As Exception
                                'Do nothing
                            End Try
                        Else
                            Dim TempValue As String = cDescriptor.GetValue(cCompany)
                            If (TempValue IsNot Nothing) Then
                                ' Example: values "A", Nothing, "C" give "A", then "A; ", then "A;
                                ' ; C". A Nothing in the first place adds nothing and no
                                ' separator, so leading empty values vanish while later ones leave
                                ' empty slots.
                                cValue += IIf(cValue = String.Empty, "", "; ") + TempValue
                            Else
                                cValue += IIf(cValue = String.Empty, "", "; ") + ""
                            End If
                            Try
                                ' The cell is rewritten on every pass and ends up holding the full
                                ' joined string. While the joined text is still empty, the cell is
                                ' DBNull.
                                If cValue = String.Empty Then
                                    cRow.Item(cColumn.DataMember) = DBNull.Value
                                Else
                                    cRow.Item(cColumn.DataMember) = cValue
                                End If
                            Catch ex2 As Exception
                                ' If the string cannot be stored, for example because the column
                                ' type does not accept it, the cell falls back to DBNull.
                                cRow.Item(cColumn.DataMember) = DBNull.Value
                            End Try
                        End If
                    Next
                End If
            End If
        Catch ex1 As Exception
            LogError.Write(ex1, "PopulateCustomSubEntityGallanexCellCompany")
        End Try
    End Sub

    ''' <summary>
    ''' Works the same way as the company version, reading each group with the group field
    ''' descriptor that matches the column's DataMember.
    ''' </summary>
    Public Shared Sub PopulateCustomSubEntityGallanexCellGroup(ByVal HostFramework As Act.Framework.ActFramework, ByRef cRow As DataRow, ByVal cColumn As Janus.Windows.GridEX.GridEXColumn, ByVal cGroupList As Act.Framework.Groups.GroupList)
        Try
            Dim cValue As String = String.Empty
            Dim cDescriptor As Act.Framework.Groups.GroupFieldDescriptor = Nothing

            cDescriptor = Groups.GetGroupFieldDescriptorByDataMember(HostFramework, cColumn.DataMember)
            If cDescriptor IsNot Nothing Then
                If cGroupList IsNot Nothing Then
                    For Each cGroup As Act.Framework.Groups.Group In cGroupList
                        If (cDescriptor.ACTFieldType = FieldDataType.BinaryData) Then
                            Try
                                cRow.Item(cColumn.DataMember) = cDescriptor.GetValue(cGroup)
                            Catch ex3 As Exception
                                'Do nothing
                            End Try
                        Else
                            Dim TempValue As String = cDescriptor.GetValue(cGroup)
                            If (TempValue IsNot Nothing) Then
                                cValue += IIf(cValue = String.Empty, "", "; ") + TempValue
                            Else
                                cValue += IIf(cValue = String.Empty, "", "; ") + ""
                            End If
                            Try
                                If cValue = String.Empty Then
                                    cRow.Item(cColumn.DataMember) = DBNull.Value
                                Else
                                    cRow.Item(cColumn.DataMember) = cValue
                                End If
                            Catch ex2 As Exception
                                cRow.Item(cColumn.DataMember) = DBNull.Value
                            End Try
                        End If
                    Next
                End If
            End If
        Catch ex1 As Exception
            LogError.Write(ex1, "PopulateCustomSubEntityGallanexCellGroup")
        End Try
    End Sub

    ''' <summary>
    ''' Columns are named by joining the entity name and the alias, or the display name when there
    ''' is no alias. Example: entity "Order" with alias "Qty" writes column "OrderQty". A missing
    ''' column makes Columns.Item return Nothing, so that field is skipped. Cells for null values
    ''' keep whatever they already held.
    ''' </summary>
    Public Shared Sub PopulateCustomSubEntityDataRow(ByVal HostFramework As Act.Framework.ActFramework, ByVal cSubEntityItem As CustomSubEntityGallanex, ByRef cRow As DataRow, ByVal EntityName As String, ByVal RTFBox As RichTextBox)
        Try
            Dim cManager As CustomEntityManager(Of CustomSubEntityGallanex) = GetEntityManager(HostFramework, EntityName)
            If cManager IsNot Nothing Then
                For Each cDescriptor As CustomEntityFieldDescriptor In cManager.GetCustomEntityFieldDescriptors
                    ' GetValue is called again for the write, so the value is read twice per
                    ' field.
                    If cDescriptor.GetValue(cSubEntityItem) IsNot Nothing Then
                        Select Case cDescriptor.ACTFieldType
                            Case FieldDataType.Memo
                                If cDescriptor.Alias IsNot Nothing Then
                                    ' Memo columns are written only when the column exists.
                                    If cRow.Table.Columns.Item(EntityName + cDescriptor.Alias) IsNot Nothing Then
                                        ' Memo fields hold RTF. The shared RichTextBox turns it
                                        ' into plain text before it is stored.
                                        cRow.Item(EntityName + cDescriptor.Alias) = RTF.ConvertRTFtoTXT(cDescriptor.GetValue(cSubEntityItem), RTFBox)
                                    End If
                                Else
                                    If cRow.Table.Columns.Item(EntityName + cDescriptor.DisplayName) IsNot Nothing Then
                                        cRow.Item(EntityName + cDescriptor.DisplayName) = RTF.ConvertRTFtoTXT(cDescriptor.GetValue(cSubEntityItem), RTFBox)
                                    End If
                                End If
                            Case Else
                                If cDescriptor.Alias IsNot Nothing Then
                                    If cRow.Table.Columns.Item(EntityName + cDescriptor.Alias) IsNot Nothing Then
                                        cRow.Item(EntityName + cDescriptor.Alias) = cDescriptor.GetValue(cSubEntityItem)
                                    End If
                                Else
                                    If cRow.Table.Columns.Item(EntityName + cDescriptor.DisplayName) IsNot Nothing Then
                                        cRow.Item(EntityName + cDescriptor.DisplayName) = cDescriptor.GetValue(cSubEntityItem)
                                    End If
                                End If

                        End Select
                    End If
                Next
            End If
        Catch ex1 As Exception
            LogError.Write(ex1, "PopulateCustomSubEntityDataRow")
        End Try
    End Sub

    ''' <summary>
    ''' Reads descriptors from the collection passed in rather than from an entity manager, and gets
    ''' column names from GetColumnNameFromDescriptorforSQLViews. Unlike the Case Else branch, the
    ''' memo branch does not test whether the column exists before writing.
    ''' </summary>
    Public Shared Sub PopulateCustomSubEntityGallanexDataRow(ByRef cRow As System.Data.DataRow, ByVal cSubEntityItem As CustomSubEntityGallanex, ByVal SubItemFieldsList As DataList.DataDescriptorCollection, ByVal RTFBox As RichTextBox)
        For Each cDescriptor As CustomEntityFieldDescriptor In SubItemFieldsList
            Try
                If (cDescriptor.GetValue(cSubEntityItem) IsNot Nothing) Then
                    Select Case cDescriptor.ACTFieldType
                        Case FieldDataType.Memo
                            Dim cColumnName = GetColumnNameFromDescriptorforSQLViews(cDescriptor)
                            cRow.Item(cColumnName) = RTF.ConvertRTFtoTXT(cDescriptor.GetValue(cSubEntityItem), RTFBox)

                        Case Else
                            Dim cColumnName = GetColumnNameFromDescriptorforSQLViews(cDescriptor)
                            If (cRow.Table.Columns.Item(cColumnName) IsNot Nothing) Then
                                cRow.Item(cColumnName) = cDescriptor.GetValue(cSubEntityItem)
                            End If
                    End Select
                End If
                ' Runs after each descriptor, whether or not a value was written, and commits the
                ' row's pending changes each time.
                cRow.AcceptChanges()
            Catch ex As Exception
                ' Rethrows with the original stack trace, so the caller has to handle any failure,
                ' and descriptors after the failing one are not processed.
                Throw
            End Try
        Next

    End Sub

#End Region


End Class
