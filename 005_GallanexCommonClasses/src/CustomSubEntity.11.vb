' Shared helpers on CustomSubEntity that shape a DataTable for custom sub-entity records and fill
' its rows for display in a Janus GridEX grid. AddDatasetColumnsFromCustomEntityDescriptor builds
' the columns from the entity manager's field descriptors and adds fixed bookkeeping columns. The
' three GetXxxFromDescriptor functions derive a column or alias name from a descriptor's Alias,
' ColumnName or DisplayName. The Populate methods then write values into a row, either from a
' sub-entity item or as joined values from companies or groups. Columns must exist before rows are
' filled, because the populate methods either skip a missing column or fail on it.
Imports Act.Framework
Imports Act.Framework.CustomEntities
Imports Act.Framework.MutableEntities
Imports Act.Framework.Database
Imports Gallanex.Common.Utilities

Imports Act.Shared.Collections

Partial Public Class CustomSubEntity


    ''' <summary>
    ''' Makes sure the table has one column per field descriptor of the managed entity, named
    ''' "&lt;EntityName&gt; &lt;Alias or DisplayName&gt;", plus four hidden ID columns and seven
    ''' fixed list columns. Existing columns are kept unless their type disagrees with the field
    ''' type. Any exception is passed on to the caller unchanged. Example: for an entity named
    ''' "Task" with a Decimal field aliased "Cost", the table gets a "Task Cost" column.
    ''' </summary>
    Public Shared Sub AddDatasetColumnsFromCustomEntityDescriptor(ByVal HostFramework As ActFramework, ByVal dt As DataTable, ByVal EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex))
        Try
            'Add always these columns that are transparent for the user
            If dt.Columns(EntityManager.ManagedEntity.Name & " " & EntityManager.ManagedEntity.Name & "ID") Is Nothing Then
                ' The record ID column repeats the entity name, e.g. "Task TaskID" for an entity
                ' named "Task"; like the user-ID columns below, it is typed as String.
                dt.Columns.Add(EntityManager.ManagedEntity.Name & " " & EntityManager.ManagedEntity.Name & "ID", System.Type.GetType("System.String"))
            End If

            If dt.Columns(EntityManager.ManagedEntity.Name & " MANAGEUSERID") Is Nothing Then
                dt.Columns.Add(EntityManager.ManagedEntity.Name & " MANAGEUSERID", System.Type.GetType("System.String"))
            End If

            If dt.Columns(EntityManager.ManagedEntity.Name & " EDITUSERID") Is Nothing Then
                dt.Columns.Add(EntityManager.ManagedEntity.Name & " EDITUSERID", System.Type.GetType("System.String"))
            End If

            If dt.Columns(EntityManager.ManagedEntity.Name & " CREATEUSERID") Is Nothing Then
                dt.Columns.Add(EntityManager.ManagedEntity.Name & " CREATEUSERID", System.Type.GetType("System.String"))
            End If

            Dim fields() As CustomEntityFieldDescriptor = EntityManager.GetCustomEntityFieldDescriptors
            For Each FD As CustomEntityFieldDescriptor In fields
                'Get the column name
                Dim ColumnName As String = String.Empty

                'If alias is empty than use the displayname
                If FD.Alias <> vbNullString Then
                    ColumnName = EntityManager.ManagedEntity.Name & " " & FD.Alias
                Else
                    ' Reached when Alias is Nothing and also when it is an empty string, since VB
                    ' string comparison treats Nothing and "" as equal.
                    ColumnName = EntityManager.ManagedEntity.Name & " " & FD.DisplayName
                End If

                'If there are no columns with that name create the column 
                If dt.Columns(ColumnName) Is Nothing Then
                    ' Type.GetType with a bare full name only resolves types from mscorlib or the
                    ' calling assembly, so a property type defined in another assembly gives
                    ' Nothing and the column falls back to Object.
                    If System.Type.GetType(FD.PropertyType.FullName) Is Nothing Then
                        dt.Columns.Add(ColumnName, System.Type.GetType("System.Object"))
                    Else
                        dt.Columns.Add(ColumnName, System.Type.GetType(FD.PropertyType.FullName))
                    End If
                Else
                    'If there was allready an existing column but with a different datatype
                    Dim dtFound As String = String.Empty

                    ' The column already exists, so the expected CLR type comes from the Act field
                    ' type rather than the property type; several Act types share one CLR type,
                    ' e.g. Money and Single both map to Decimal, while Flags, Binary and Image map
                    ' to String.
                    Select Case FD.ACTFieldType
                        Case FieldDataType.[Date]
                            dtFound = "System.DateTime"
                        Case FieldDataType.Decimal
                            dtFound = "System.Decimal"
                        Case FieldDataType.String
                            dtFound = "System.String"
                        Case FieldDataType.Money
                            dtFound = "System.Decimal"
                        Case FieldDataType.DateTime
                            dtFound = "System.DateTime"
                        Case FieldDataType.SmallDateTime
                            dtFound = "System.DateTime"
                        Case FieldDataType.[Single]
                            dtFound = "System.Decimal"
                        Case FieldDataType.Flags
                            dtFound = "System.String"
                        Case FieldDataType.Binary
                            dtFound = "System.String"
                        Case FieldDataType.HTML
                            dtFound = "System.String"
                        Case FieldDataType.Rtf
                            dtFound = "System.String"
                        Case FieldDataType.Text
                            dtFound = "System.String"
                        Case FieldDataType.XML
                            dtFound = "System.String"
                        Case FieldDataType.Other
                            dtFound = "System.Object"
                        Case FieldDataType.Time
                            dtFound = "System.DateTime"
                        Case FieldDataType.[Image]
                            dtFound = "System.String"
                        Case FieldDataType.Synonym
                            dtFound = "System.String"
                        Case FieldDataType.Bit
                            dtFound = "System.Boolean"
                    End Select

                    ' A field whose alias or display name matches one of the four hidden ID
                    ' columns always expects String, whatever its Act type, so those columns are
                    ' only rebuilt if they are not already String.
                    If ((EntityManager.ManagedEntity.Name.ToUpper & " " & EntityManager.ManagedEntity.Name.ToUpper & "ID") = ColumnName.ToUpper _
                        Or (EntityManager.ManagedEntity.Name.ToUpper & " MANAGEUSERID") = ColumnName.ToUpper _
                        Or (EntityManager.ManagedEntity.Name.ToUpper & " CREATEUSERID") = ColumnName.ToUpper _
                        Or (EntityManager.ManagedEntity.Name.ToUpper & " EDITUSERID") = ColumnName.ToUpper) Then
                        dtFound = "System.String" 'Other datatype
                    End If
                    ' The upper-cased name still finds the column because DataColumnCollection
                    ' name lookup is case-insensitive. On a type mismatch the column is dropped
                    ' and added again with the expected type, which discards any values it held
                    ' and moves it to the end of the column order.
                    If dtFound <> dt.Columns(ColumnName.ToString.ToUpper).DataType.FullName Then
                        'Remove the column
                        dt.Columns.Remove(ColumnName.ToString.ToUpper)
                        dt.Columns.Add(ColumnName, System.Type.GetType(dtFound))
                    End If
                End If
            Next


            ' These fixed columns are added with upper-case names but looked up in mixed case; the
            ' case-insensitive lookup means a second call finds them and adds nothing. Completed
            ' is Boolean, PositionInList and ColorInList are Int32, and the parent and child
            ' fields are String.
            If dt.Columns("Completed") Is Nothing Then
                dt.Columns.Add("Completed".ToUpper, System.Type.GetType("System.Boolean"))
            End If
            If dt.Columns("PositionInList") Is Nothing Then
                dt.Columns.Add("PositionInList".ToUpper, System.Type.GetType("System.Int32"))
            End If
            If dt.Columns("ColorInList") Is Nothing Then
                dt.Columns.Add("ColorInList".ToUpper, System.Type.GetType("System.Int32"))
            End If
            If dt.Columns("ParentEntityID") Is Nothing Then
                dt.Columns.Add("ParentEntityID".ToUpper, System.Type.GetType("System.String"))
            End If
            If dt.Columns("ParentEntityName") Is Nothing Then
                dt.Columns.Add("ParentEntityName".ToUpper, System.Type.GetType("System.String"))
            End If
            If dt.Columns("ChildEntityID") Is Nothing Then
                dt.Columns.Add("ChildEntityID".ToUpper, System.Type.GetType("System.String"))
            End If
            If dt.Columns("ChildEntityName") Is Nothing Then
                dt.Columns.Add("ChildEntityName".ToUpper, System.Type.GetType("System.String"))
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Returns the bare column name used for SQL-view tables. Alias wins over ColumnName, which
    ''' wins over DisplayName, and the result is upper-cased. The seven list aliases (Completed,
    ''' PositionInList, ColorInList and the parent and child ID and name) keep their mixed case.
    ''' Example: Alias "Cost" gives "COST", while Alias "Completed" gives "Completed". On any
    ''' exception, such as all three names being Nothing, the error is logged and Nothing is
    ''' returned.
    ''' </summary>
    Public Shared Function GetColumnNameFromDescriptorforSQLViews(ByVal cFieldDescriptor As CustomEntityFieldDescriptor) As String
        Try
            'ColumnName bepalen
            Dim ColumnFromDescriptor As String = String.Empty
            If cFieldDescriptor.Alias IsNot Nothing Then
                ColumnFromDescriptor = cFieldDescriptor.Alias.ToString().ToUpper

            ElseIf cFieldDescriptor.ColumnName IsNot Nothing Then
                ColumnFromDescriptor = cFieldDescriptor.ColumnName.ToString().ToUpper
            Else
                ColumnFromDescriptor = cFieldDescriptor.DisplayName.ToString().ToUpper
            End If

            ' With binary Option Compare this match is case-sensitive, so an alias of "completed"
            ' stays upper-cased as "COMPLETED".
            If cFieldDescriptor.Alias = "Completed" Then
                ColumnFromDescriptor = "Completed"
            End If
            If cFieldDescriptor.Alias = "PositionInList" Then
                ColumnFromDescriptor = "PositionInList"
            End If
            If cFieldDescriptor.Alias = "ColorInList" Then
                ColumnFromDescriptor = "ColorInList"
            End If

            If cFieldDescriptor.Alias = "ParentEntityID" Then
                ColumnFromDescriptor = "ParentEntityID"
            End If
            If cFieldDescriptor.Alias = "ParentEntityName" Then
                ColumnFromDescriptor = "ParentEntityName"
            End If
            If cFieldDescriptor.Alias = "ChildEntityID" Then
                ColumnFromDescriptor = "ChildEntityID"
            End If
            If cFieldDescriptor.Alias = "ChildEntityName" Then
                ColumnFromDescriptor = "ChildEntityName"
            End If

            Return ColumnFromDescriptor
        Catch ex As Exception
            LogError.Write(ex, "GetColumnNameFromDescriptor")
        End Try
        Return Nothing
    End Function


    ''' <summary>
    ''' Chooses the name as GetColumnNameFromDescriptorforSQLViews does, but without the Completed
    ''' exception, and qualifies it with the descriptor's TableName. Example: TableName "TBL_TASK"
    ''' with Alias "Cost" gives "TBL_TASK.COST", and with Alias "PositionInList" gives
    ''' "TBL_TASK.PositionInList". Errors are logged and Nothing is returned.
    ''' </summary>
    Public Shared Function GetColumnNameFromDescriptor(ByVal cFieldDescriptor As CustomEntityFieldDescriptor) As String
        Try
            'ColumnName bepalen
            Dim ColumnFromDescriptor As String = String.Empty
            If cFieldDescriptor.Alias IsNot Nothing Then
                ColumnFromDescriptor = cFieldDescriptor.Alias.ToString().ToUpper

            ElseIf cFieldDescriptor.ColumnName IsNot Nothing Then
                ColumnFromDescriptor = cFieldDescriptor.ColumnName.ToString().ToUpper
            Else
                ColumnFromDescriptor = cFieldDescriptor.DisplayName.ToString().ToUpper
            End If

            If cFieldDescriptor.Alias = "PositionInList" Then
                ColumnFromDescriptor = "PositionInList"
            End If
            If cFieldDescriptor.Alias = "ColorInList" Then
                ColumnFromDescriptor = "ColorInList"
            End If
            If cFieldDescriptor.Alias = "ParentEntityID" Then
                ColumnFromDescriptor = "ParentEntityID"
            End If
            If cFieldDescriptor.Alias = "ParentEntityName" Then
                ColumnFromDescriptor = "ParentEntityName"
            End If
            If cFieldDescriptor.Alias = "ChildEntityID" Then
                ColumnFromDescriptor = "ChildEntityID"
            End If
            If cFieldDescriptor.Alias = "ChildEntityName" Then
                ColumnFromDescriptor = "ChildEntityName"
            End If

            'Geef nog de tablename mee
            Return cFieldDescriptor.TableName & "." & ColumnFromDescriptor
        Catch ex As Exception
            LogError.Write(ex, "GetColumnNameFromDescriptor")
        End Try
        Return Nothing
    End Function


    ''' <summary>
    ''' Returns the upper-cased Alias, else ColumnName, else DisplayName, with no special list
    ''' aliases and no table prefix; e.g. Alias "PositionInList" gives "POSITIONINLIST". If the
    ''' chosen name or the descriptor is Nothing, the error is logged and Nothing is returned.
    ''' </summary>
    Public Shared Function GetAliasNameFromDescriptor(ByVal cFieldDescriptor As CustomEntityFieldDescriptor) As String
        Try
            'ColumnName bepalen
            If cFieldDescriptor.Alias IsNot Nothing Then
                Return cFieldDescriptor.Alias.ToString().ToUpper
            ElseIf cFieldDescriptor.ColumnName IsNot Nothing Then
                Return cFieldDescriptor.ColumnName.ToString().ToUpper
            Else
                Return cFieldDescriptor.DisplayName.ToString().ToUpper
            End If
        Catch ex As Exception
            LogError.Write(ex, "GetAliasNameFromDescriptor")
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Fills one grid cell from a list of companies. The company field descriptor is found from the
    ''' grid column's DataMember, and the cell under that DataMember receives either the raw value
    ''' for fields of type Other or the values of all companies joined with "; ". If no descriptor
    ''' is found or the list is Nothing, the row is left untouched; other failures are logged.
    ''' </summary>
    Public Shared Sub PopulateCustomSubEntityGallanexCellCompany(ByVal HostFramework As ActFramework, ByRef cRow As DataRow, ByVal cColumn As Janus.Windows.GridEX.GridEXColumn, ByVal cCompanyList As Act.Framework.Companies.CompanyList)
        Try
            Dim TempValue As String = String.Empty
            Dim fd As Act.Framework.Companies.CompanyFieldDescriptor = Nothing
            fd = Companies.GetCompanyFieldDescriptorByDataMember(HostFramework, cColumn.DataMember)

            If fd IsNot Nothing Then
                'If there is a descriptor then loop for each item in the company
                If cCompanyList IsNot Nothing Then
                    For Each cCompany As Act.Framework.Companies.Company In cCompanyList
                        'Managt this specifacly if it has type company or other things most important
                        If fd.ACTFieldType = FieldDataType.Other Then
                            ' Values of type Other are not joined: each company overwrites the
                            ' cell, so the last company read without error wins, and failures are
                            ' ignored.
                            Try

                                cRow(cColumn.DataMember) = fd.GetValue(cCompany)

                            Catch ex As Exception

                            End Try

                        Else
                            'Always combined only the asked field from the company

                            Dim fdValue As String = CStr(fd.GetValue(cCompany))

                            If fdValue IsNot Nothing Then
                                ' Worked example: company values "A", Nothing, "C" give "A", then
                                ' "A; ", then "A; ; C"; a missing value still adds a separator
                                ' once something precedes it.
                                TempValue = TempValue + IIf(TempValue = String.Empty, "", "; ") + fdValue
                            Else
                                TempValue = TempValue + IIf(TempValue = String.Empty, "", "; ") + String.Empty
                            End If

                            'Fill in the datarow with grouped information from the companies
                            Try
                                ' The cell is rewritten after every company, so it always holds
                                ' the joined text so far; while that text is still empty, e.g.
                                ' after a first company with no value, DBNull is stored instead.
                                If TempValue = String.Empty Then
                                    cRow(cColumn.DataMember) = DBNull.Value
                                Else
                                    cRow(cColumn.DataMember) = TempValue
                                End If

                            Catch ex As Exception
                                ' If storing the joined text fails, the cell is cleared to DBNull
                                ' and the loop carries on.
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
    ''' Works like the company version, with the descriptor found through Groups by the column's
    ''' DataMember and values read from each group: Other-type fields take the last readable group's
    ''' value, and other fields are joined with "; ".
    ''' </summary>
    Public Shared Sub PopulateCustomSubEntityGallanexCellGroup(ByVal HostFramework As ActFramework, ByRef cRow As DataRow, ByVal cColumn As Janus.Windows.GridEX.GridEXColumn, ByVal cGroupList As Act.Framework.Groups.GroupList)
        Try
            Dim TempValue As String = String.Empty
            Dim fd As Act.Framework.Groups.GroupFieldDescriptor = Nothing
            fd = Groups.GetGroupFieldDescriptorByDataMember(HostFramework, cColumn.DataMember)

            If fd IsNot Nothing Then
                'If there is a descriptor then loop for each item in the group

                If cGroupList IsNot Nothing Then
                    For Each cGroup As Act.Framework.Groups.Group In cGroupList
                        'Managt this specifacly if it has type group or other things most important
                        If fd.ACTFieldType = FieldDataType.Other Then
                            Try

                                cRow(cColumn.DataMember) = fd.GetValue(cGroup)

                            Catch ex As Exception

                            End Try

                        Else
                            'Always combined only the asked field from the group

                            Dim fdValue As String = CStr(fd.GetValue(cGroup))

                            If fdValue IsNot Nothing Then
                                TempValue = TempValue + IIf(TempValue = String.Empty, "", "; ") + fdValue
                            Else
                                TempValue = TempValue + IIf(TempValue = String.Empty, "", "; ") + String.Empty
                            End If

                            'Fill in the datarow with grouped information from the groups
                            Try
                                If TempValue = String.Empty Then
                                    cRow(cColumn.DataMember) = DBNull.Value
                                Else
                                    cRow(cColumn.DataMember) = TempValue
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
    ''' Copies each non-Nothing field value of the item into the row, using the manager that
    ''' GetEntityManager returns for EntityName. Column names here are EntityName joined directly to
    ''' Alias or DisplayName with no separator, and fields without such a column are skipped. Fields
    ''' whose value is Nothing leave the cell as it was. The first exception ends the loop and is
    ''' logged, while the cells already written are kept.
    ''' </summary>
    Public Shared Sub PopulateCustomSubEntityDataRow(ByVal HostFramework As ActFramework, ByVal cSubEntityItem As CustomSubEntityGallanex, ByRef cRow As DataRow, ByVal EntityName As String, ByVal RTFBox As System.Windows.Forms.RichTextBox)
        Try
            Dim EntityManager As CustomEntityManager(Of CustomSubEntityGallanex) = GetEntityManager(HostFramework, EntityName)
            If EntityManager IsNot Nothing Then
                Dim fields() As CustomEntityFieldDescriptor = EntityManager.GetCustomEntityFieldDescriptors
                For Each FD As CustomEntityFieldDescriptor In fields
                    'Now we have the right company for the descriptor
                    If FD.GetValue(cSubEntityItem) IsNot Nothing Then
                        'Dit kan alleen dateTime vergelijken wat niet werkt. Dit object wordt per definitie wel goed verwerkt
                        Select Case FD.ACTFieldType

                            ' RTF values are stored as plain text converted through the given
                            ' RichTextBox, only in a column that exists.
                            Case FieldDataType.Rtf

                                'Convert the RTF content into txt und put into the grid
                                If FD.Alias IsNot Nothing Then
                                    If Not cRow.Table.Columns(EntityName + FD.Alias) Is Nothing Then
                                        cRow(EntityName + FD.Alias) = RTF.ConvertRTFtoTXT(FD.GetValue(cSubEntityItem), RTFBox)
                                    End If
                                Else
                                    If Not cRow.Table.Columns(EntityName + FD.DisplayName) Is Nothing Then
                                        cRow(EntityName + FD.DisplayName) = RTF.ConvertRTFtoTXT(FD.GetValue(cSubEntityItem), RTFBox)
                                    End If
                                End If

                            Case Else
                                ' Only a Nothing Alias falls back to DisplayName here, so an
                                ' empty-string Alias is used as it stands.
                                If FD.Alias IsNot Nothing Then
                                    If Not cRow.Table.Columns(EntityName + FD.Alias) Is Nothing Then
                                        cRow(EntityName + FD.Alias) = FD.GetValue(cSubEntityItem)
                                    End If
                                Else
                                    If Not cRow.Table.Columns(EntityName + FD.DisplayName) Is Nothing Then
                                        cRow(EntityName + FD.DisplayName) = FD.GetValue(cSubEntityItem)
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
    ''' Writes one row from an explicit descriptor collection, naming columns through
    ''' GetColumnNameFromDescriptorforSQLViews, so the table must use those bare, mostly upper-case
    ''' names. The For Each casts every item of SubItemFieldsList to CustomEntityFieldDescriptor.
    ''' Unlike the other populate methods, exceptions are not logged but passed to the caller, which
    ''' ends the loop.
    ''' </summary>
    Public Shared Sub PopulateCustomSubEntityGallanexDataRow(ByRef cRow As DataRow, ByVal cSubEntityItem As CustomSubEntityGallanex, ByVal SubItemFieldsList As DataList.DataDescriptorCollection, ByVal RTFBox As System.Windows.Forms.RichTextBox)
        For Each FD As CustomEntityFieldDescriptor In SubItemFieldsList
            Try
                'Now we have the right project for the descriptor
                If FD.GetValue(cSubEntityItem) IsNot Nothing Then
                    'Dit kan alleen dateTime vergelijken wat niet werkt. Dit object wordt per definitie wel goed verwerkt
                    Select Case FD.ACTFieldType

                        Case FieldDataType.Rtf
                            'Convert the RTF content into txt und put into the grid

                            Dim FieldName As String = GetColumnNameFromDescriptorforSQLViews(FD)

                            ' RTF values are written without checking that the column exists, so
                            ' the table needs a column for every RTF field; a missing one throws
                            ' out of the method.
                            cRow(FieldName) = RTF.ConvertRTFtoTXT(FD.GetValue(cSubEntityItem), RTFBox)
                        Case Else
                            Dim ColumnName As String = GetColumnNameFromDescriptorforSQLViews(FD)
                            If Not cRow.Table.Columns(ColumnName) Is Nothing Then
                                cRow(ColumnName) = FD.GetValue(cSubEntityItem)
                            End If
                    End Select
                End If

                ' Runs after every descriptor, including those with a Nothing value, so the row's
                ' current values become its original values and the row reports no pending changes
                ' once the method returns normally.
                cRow.AcceptChanges()
            Catch ex As Exception
                Throw
            End Try

        Next
    End Sub
End Class
