' Builds grid columns and DataTable columns for a custom sub-entity from its field descriptors,
' and fills grid cells from linked company records. Each field is named by its alias, or by its
' display name when there is no alias, and the entity's name is added in front or behind in
' several places. The DataTable builder can run again on the same table: it adds only missing
' columns and rebuilds columns whose type no longer matches. The name helpers return upper-cased
' names, except for a fixed set of list and parent/child aliases that keep their mixed case. The
' column builders pass errors to the caller, while the name helpers and the company cell filler
' log them.
Imports Act.Framework
Imports Act.Framework.Database
Imports Act.Framework.CustomEntities
Imports Act.Framework.MutableEntities
Imports Act.Framework.Companies
Imports Act.Framework.ComponentModel
Imports Janus.Windows.Common
Imports Janus.Windows.GridEX
Imports Gallanex.Common
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Toolkit
Imports System.ComponentModel
Imports System.Data
Imports System.Windows.Forms

Partial Public Class CustomSubEntity


    ''' <summary>
    ''' Builds the default grid layout: three fixed columns, then at most ten writable custom fields
    ''' picked in two passes. The first pass prefers fields named after the entity. The second pass
    ''' fills the places left with other writable fields.
    ''' </summary>
    Public Shared Sub AddColumnsForDefaultLayout(ByVal HostFramework As ActFramework, ByVal GridEx As Janus.Windows.GridEX.GridEX, ByVal EntityManager As CustomEntityManager(Of CustomSubEntityGallanex), ByVal lVisible As Boolean)
        Try

            ' The three fixed columns are added before nCounter starts, so the cap of ten applies
            ' only to custom fields and this method can create up to 13 columns.
            GridExFunctions.GridExColumnCreate(GridEx, CType(1, FieldDataType), EntityManager.ManagedEntity.Name, "Record Manager", "Record_Manager", "Record Manager", lVisible)
            GridExFunctions.GridExColumnCreate(GridEx, CType(12, FieldDataType), EntityManager.ManagedEntity.Name, "Create Date", "CREATE_DATE", "Create Date", lVisible)
            GridExFunctions.GridExColumnCreate(GridEx, CType(0, FieldDataType), EntityManager.ManagedEntity.Name, "Completed", "Completed", "Completed", lVisible)

            Dim nCounter As Integer = 0
            For Each lCustomProperty As CustomEntityFieldDescriptor In EntityManager.GetFieldDescriptors
                ' Once ten custom columns exist, the loop still walks the remaining descriptors
                ' but skips each one.
                If nCounter >= 10 Then Continue For
                If lCustomProperty.Alias Is Nothing Then Continue For
                ' The six list and link aliases fall into empty Case branches, so they never
                ' become layout columns. Both sides are upper-cased, so the case of the alias does
                ' not matter.
                Select Case lCustomProperty.Alias.ToUpper
                    Case "ColorInList".ToUpper, "PositionInList".ToUpper
                    Case "ChildEntityID".ToUpper, "ChildEntityName".ToUpper
                    Case "ParentEntityID".ToUpper, "ParentEntityName".ToUpper
                    Case Else
                        ' The test is case-insensitive. For entity "Order", a writable field shown
                        ' as "Order Status" is taken here, while "Amount" waits for the second
                        ' pass.
                        If lCustomProperty.IsReadOnly = False AndAlso lCustomProperty.DisplayName.ToUpper.Contains(EntityManager.ManagedEntity.Name.ToUpper) Then
                            GridExFunctions.GridExColumnCreate(GridEx, lCustomProperty.ACTFieldType, EntityManager.ManagedEntity.Name, lCustomProperty.DisplayName, lCustomProperty.Alias, lCustomProperty.DisplayName, lVisible)
                            nCounter += 1
                        End If
                End Select
            Next

            ' The second pass fills any places left under the cap with writable fields of the
            ' three field types listed below that the first pass did not take.
            For Each lCustomProperty As CustomEntityFieldDescriptor In EntityManager.GetFieldDescriptors
                If nCounter >= 10 Then Continue For
                If lCustomProperty.Alias Is Nothing Then Continue For
                Select Case lCustomProperty.Alias.ToUpper
                    Case "ColorInList".ToUpper, "PositionInList".ToUpper
                    Case "ChildEntityID".ToUpper, "ChildEntityName".ToUpper
                    Case "ParentEntityID".ToUpper, "ParentEntityName".ToUpper
                    Case Else
                        If lCustomProperty.IsReadOnly = False AndAlso Not lCustomProperty.DisplayName.ToUpper.Contains(EntityManager.ManagedEntity.Name.ToUpper) Then
                            Select Case lCustomProperty.ACTFieldType
                                ' Only field type codes 1, 8 and 10 qualify. The DataTable builder
                                ' below maps these to String, Decimal and DateTime.
                                Case CType(1, FieldDataType), CType(8, FieldDataType), CType(10, FieldDataType)
                                    GridExFunctions.GridExColumnCreate(GridEx, lCustomProperty.ACTFieldType, EntityManager.ManagedEntity.Name, lCustomProperty.DisplayName, lCustomProperty.Alias, lCustomProperty.DisplayName, lVisible)
                                    nCounter += 1
                            End Select
                        End If

                End Select
            Next

        Catch ex As Exception
            Throw ex
        End Try
    End Sub


    ''' <summary>
    ''' Same as the full overload, with lUpdateCaption set to False.
    ''' </summary>
    Public Shared Sub AddColumnsFromFieldDescriptors(ByVal HostFramework As ActFramework, ByVal GridEx As Janus.Windows.GridEX.GridEX, ByVal EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex), ByVal lVisible As Boolean, ByVal lAsParent As Boolean)
        AddColumnsFromFieldDescriptors(HostFramework, GridEx, EntityManager, lVisible, lAsParent, False)
    End Sub

    ''' <summary>
    ''' Adds an ID column and then one grid column for every custom field descriptor. The column
    ''' name, data member and caption are built separately, so a sub-entity can be shown under its
    ''' parent with captions that name the entity.
    ''' </summary>
    Public Shared Sub AddColumnsFromFieldDescriptors(ByVal HostFramework As ActFramework, ByVal GridEx As Janus.Windows.GridEX.GridEX, ByVal EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex), ByVal lVisible As Boolean, ByVal lAsParent As Boolean, ByVal lUpdateCaption As Boolean)
        Try

            ' The entity ID column uses the same text for all three names. For entity "Order" that
            ' text is "OrderID".
            GridExFunctions.GridExColumnCreate(GridEx, CType(1, FieldDataType), EntityManager.ManagedEntity.Name, EntityManager.ManagedEntity.Name + "ID", EntityManager.ManagedEntity.Name + "ID", EntityManager.ManagedEntity.Name + "ID", lVisible)
            For Each lCustomProperty As CustomEntityFieldDescriptor In EntityManager.GetCustomEntityFieldDescriptors

                Dim lColumnName As String = EntityManager.ManagedEntity.Name + " " + lCustomProperty.DisplayName
                Dim lColumnVisible As Boolean = lVisible
                ' A column is visible only when the caller asks for visible columns and the field
                ' is writable. Read-only fields are always created hidden, and lVisible = False
                ' hides every column.
                If lColumnVisible = True Then
                    lColumnVisible = lCustomProperty.IsReadOnly = False
                End If

                Dim lNewColumn As New GridEXColumn

                Dim lGridExCaption As String = String.Empty
                ' As a parent, a field shown as "Amount" on entity "Order" gets the caption
                ' "Amount Order". Otherwise the caption is just "Amount".
                If lAsParent Then

                    lGridExCaption = lCustomProperty.DisplayName + " " + EntityManager.ManagedEntity.Name
                Else

                    lGridExCaption = lCustomProperty.DisplayName
                End If
                Dim lGridExDataColumn As String = String.Empty
                ' Only an alias of Nothing falls back to the display name. An empty alias is
                ' passed on as it is.
                If lCustomProperty.Alias IsNot Nothing Then
                    lGridExDataColumn = lCustomProperty.Alias
                Else
                    lGridExDataColumn = lCustomProperty.DisplayName
                End If

                ' With alias "AMT", display name "Amount" and entity "Order", the column is named
                ' "Order Amount" and bound to data member "AMT".
                GridExFunctions.GridExColumnCreate(GridEx, lCustomProperty.ACTFieldType, EntityManager.ManagedEntity.Name, lColumnName, lGridExDataColumn, lGridExCaption, lColumnVisible, lUpdateCaption)
            Next

        Catch ex As Exception
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Makes sure the DataTable has every column the sub-entity needs, named "&lt;entity&gt;
    ''' &lt;alias or display name&gt;". Missing columns are added. An existing column whose type
    ''' differs from the one implied by its field type code is replaced. Fixed list and link columns
    ''' are added at the end.
    ''' </summary>
    Public Shared Sub AddDatasetColumnsFromCustomEntityDescriptor(ByVal HostFramework As ActFramework, ByVal dt As DataTable, ByVal EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex))
        Try

            ' The four record and user ID columns are String. For entity "Order" they are "Order
            ' OrderID", "Order MANAGEUSERID", "Order EDITUSERID" and "Order CREATEUSERID".
            If dt.Columns(EntityManager.ManagedEntity.Name + " " + EntityManager.ManagedEntity.Name + "ID") Is Nothing Then
                dt.Columns.Add(EntityManager.ManagedEntity.Name + " " + EntityManager.ManagedEntity.Name + "ID", System.Type.GetType("System.String"))
            End If
            If dt.Columns(EntityManager.ManagedEntity.Name + " " + "MANAGEUSERID") Is Nothing Then
                dt.Columns.Add(EntityManager.ManagedEntity.Name + " " + "MANAGEUSERID", System.Type.GetType("System.String"))
            End If
            If dt.Columns(EntityManager.ManagedEntity.Name + " " + "EDITUSERID") Is Nothing Then
                dt.Columns.Add(EntityManager.ManagedEntity.Name + " " + "EDITUSERID", System.Type.GetType("System.String"))
            End If
            If dt.Columns(EntityManager.ManagedEntity.Name + " " + "CREATEUSERID") Is Nothing Then
                dt.Columns.Add(EntityManager.ManagedEntity.Name + " " + "CREATEUSERID", System.Type.GetType("System.String"))
            End If

            For Each lCustomProperty As CustomEntityFieldDescriptor In EntityManager.GetCustomEntityFieldDescriptors
                Dim cProdColName_Temp As String = String.Empty
                ' In VB, comparing a String to Nothing with <> treats Nothing and "" as equal, so
                ' an empty alias also falls back to the display name here.
                If lCustomProperty.Alias <> Nothing Then
                    cProdColName_Temp = EntityManager.ManagedEntity.Name + " " + lCustomProperty.Alias
                Else
                    cProdColName_Temp = EntityManager.ManagedEntity.Name + " " + lCustomProperty.DisplayName
                End If

                If dt.Columns(cProdColName_Temp) Is Nothing Then
                    ' Type.GetType with a name that is not assembly-qualified finds only types in
                    ' the calling assembly or mscorlib. Any other property type gives Nothing, and
                    ' the column becomes Object.
                    If System.Type.GetType(lCustomProperty.PropertyType.FullName) Is Nothing Then
                        dt.Columns.Add(cProdColName_Temp, System.Type.GetType("System.Object"))
                    Else
                        dt.Columns.Add(cProdColName_Temp, System.Type.GetType(lCustomProperty.PropertyType.FullName))
                    End If
                Else
                    Dim IsType As String = String.Empty
                    ' For an existing column, the expected type comes from the field type code,
                    ' not from PropertyType.
                    Select Case lCustomProperty.ACTFieldType
                        Case CType(13, FieldDataType)
                            IsType = "System.DateTime"
                        Case CType(15, FieldDataType)
                            IsType = "System.Decimal"
                        Case CType(1, FieldDataType)
                            IsType = "System.String"
                        Case CType(8, FieldDataType)
                            IsType = "System.Decimal"
                        Case CType(10, FieldDataType)
                            IsType = "System.DateTime"
                        Case CType(12, FieldDataType)
                            IsType = "System.DateTime"
                        Case CType(9, FieldDataType)
                            IsType = "System.Decimal"
                        Case CType(16, FieldDataType)
                            IsType = "System.String"
                        Case CType(2, FieldDataType)
                            IsType = "System.String"
                        Case CType(3, FieldDataType)
                            IsType = "System.String"
                        Case CType(5, FieldDataType)
                            IsType = "System.String"
                        Case CType(7, FieldDataType)
                            IsType = "System.Int32"
                        Case CType(17, FieldDataType)
                            IsType = "System.String"
                        Case CType(14, FieldDataType)
                            IsType = "System.Object"
                        Case CType(11, FieldDataType)
                            IsType = "System.DateTime"
                        Case CType(4, FieldDataType)
                            IsType = "System.String"
                        Case CType(6, FieldDataType)
                            IsType = "System.String"
                        Case CType(0, FieldDataType)
                            IsType = "System.Boolean"
                    End Select

                    ' The record and user ID columns stay String whatever their field type code.
                    ' For entity "Order" with alias "OrderID", "ORDER ORDERID" matches, so the
                    ' type is String.
                    If EntityManager.ManagedEntity.Name.ToUpper() + " " + EntityManager.ManagedEntity.Name.ToUpper() + "ID" = cProdColName_Temp.ToUpper _
                    Or (EntityManager.ManagedEntity.Name.ToUpper() + " " + "MANAGEUSERID") = cProdColName_Temp.ToUpper _
                    Or (EntityManager.ManagedEntity.Name.ToUpper() + " " + "CREATEUSERID") = cProdColName_Temp.ToUpper _
                    Or (EntityManager.ManagedEntity.Name.ToUpper() + " " + "EDITUSERID") = cProdColName_Temp.ToUpper Then
                        IsType = "System.String"
                    End If
                    ' Lookup by column name in a DataColumnCollection falls back to a
                    ' case-insensitive match, so the upper-cased name finds the column. Removing
                    ' and re-adding the column drops its values and moves it to the end of the
                    ' table.
                    If IsType <> dt.Columns(cProdColName_Temp.ToString.ToUpper).DataType.FullName Then
                        dt.Columns.Remove((cProdColName_Temp.ToString()).ToUpper())
                        dt.Columns.Add(cProdColName_Temp, System.Type.GetType(IsType))
                    End If
                End If
            Next
            ' These columns are created with upper-case names. The mixed-case lookups still find
            ' them on later calls through the case-insensitive fallback, so they are not added
            ' twice.
            If dt.Columns("Completed") Is Nothing Then
                dt.Columns.Add("Completed".ToUpper(), Type.GetType("System.Boolean"))
            End If
            If dt.Columns("PositionInList") Is Nothing Then
                dt.Columns.Add("PositionInList".ToUpper(), Type.GetType("System.Int32"))
            End If
            If dt.Columns("ColorInList") Is Nothing Then
                dt.Columns.Add("ColorInList".ToUpper(), Type.GetType("System.Int32"))
            End If
            If dt.Columns("ParentEntityID") Is Nothing Then
                dt.Columns.Add("ParentEntityID".ToUpper(), Type.GetType("System.String"))
            End If
            If dt.Columns("ParentEntityName") Is Nothing Then
                dt.Columns.Add("ParentEntityName".ToUpper(), Type.GetType("System.String"))
            End If
            If dt.Columns("ChildEntityID") Is Nothing Then
                dt.Columns.Add("ChildEntityID".ToUpper(), Type.GetType("System.String"))
            End If
            If dt.Columns("ChildEntityName") Is Nothing Then
                dt.Columns.Add("ChildEntityName".ToUpper(), Type.GetType("System.String"))
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Returns the bare column name for SQL views. It uses the alias, then the column name, then
    ''' the display name, upper-cased. For example, alias "Amount" gives "AMOUNT".
    ''' </summary>
    Public Shared Function GetColumnNameFromDescriptorforSQLViews(ByVal cFieldDescriptor As CustomEntityFieldDescriptor) As String
        Try
            Dim cFieldName_Temp As String = String.Empty
            If cFieldDescriptor.Alias IsNot Nothing Then
                cFieldName_Temp = cFieldDescriptor.Alias.ToString.ToUpper
            ElseIf cFieldDescriptor.ColumnName IsNot Nothing Then
                cFieldName_Temp = cFieldDescriptor.ColumnName.ToString.ToUpper
            Else
                cFieldName_Temp = cFieldDescriptor.DisplayName.ToString.ToUpper
            End If
            ' The seven special aliases keep their mixed-case spelling. "Completed" is kept only
            ' in this view variant.
            If cFieldDescriptor.Alias = "Completed" Then cFieldName_Temp = "Completed"
            If cFieldDescriptor.Alias = "PositionInList" Then cFieldName_Temp = "PositionInList"
            If cFieldDescriptor.Alias = "ColorInList" Then cFieldName_Temp = "ColorInList"
            If cFieldDescriptor.Alias = "ParentEntityID" Then cFieldName_Temp = "ParentEntityID"
            If cFieldDescriptor.Alias = "ParentEntityName" Then cFieldName_Temp = "ParentEntityName"
            If cFieldDescriptor.Alias = "ChildEntityID" Then cFieldName_Temp = "ChildEntityID"
            If cFieldDescriptor.Alias = "ChildEntityName" Then cFieldName_Temp = "ChildEntityName"

            Return cFieldName_Temp
        Catch ex As Exception
            ' If the alias, column name and display name are all Nothing, the call on DisplayName
            ' throws, the error is logged and Nothing is returned.
            LogError.Write(ex, "GetColumnNameFromDescriptor")
        End Try
        Return Nothing
    End Function
    ''' <summary>
    ''' Same name rules as the view variant, but the result is qualified with the descriptor's table
    ''' name, and "Completed" is not kept in mixed case.
    ''' </summary>
    Public Shared Function GetColumnNameFromDescriptor(ByVal cFieldDescriptor As CustomEntityFieldDescriptor) As String
        Try
            Dim cFieldName_Temp As String = String.Empty
            If cFieldDescriptor.Alias IsNot Nothing Then
                cFieldName_Temp = cFieldDescriptor.Alias.ToString.ToUpper
            ElseIf cFieldDescriptor.ColumnName IsNot Nothing Then
                cFieldName_Temp = cFieldDescriptor.ColumnName.ToString.ToUpper
            Else
                cFieldName_Temp = cFieldDescriptor.DisplayName.ToString.ToUpper
            End If
            If cFieldDescriptor.Alias = "PositionInList" Then cFieldName_Temp = "PositionInList"
            If cFieldDescriptor.Alias = "ColorInList" Then cFieldName_Temp = "ColorInList"
            If cFieldDescriptor.Alias = "ParentEntityID" Then cFieldName_Temp = "ParentEntityID"
            If cFieldDescriptor.Alias = "ParentEntityName" Then cFieldName_Temp = "ParentEntityName"
            If cFieldDescriptor.Alias = "ChildEntityID" Then cFieldName_Temp = "ChildEntityID"
            If cFieldDescriptor.Alias = "ChildEntityName" Then cFieldName_Temp = "ChildEntityName"

            ' With table name "T", alias "Amount" gives "T.AMOUNT", alias "Completed" gives
            ' "T.COMPLETED", and alias "ParentEntityID" gives "T.ParentEntityID".
            Return cFieldDescriptor.TableName + "." + cFieldName_Temp
        Catch ex As Exception
            LogError.Write(ex, "GetColumnNameFromDescriptor")
        End Try
        Return Nothing
    End Function
    ''' <summary>
    ''' Returns the upper-cased alias, column name or display name, in that order of preference,
    ''' with no special cases.
    ''' </summary>
    Public Shared Function GetAliasNameFromDescriptor(ByVal cFieldDescriptor As CustomEntityFieldDescriptor) As String
        Try
            If cFieldDescriptor.Alias IsNot Nothing Then
                Return cFieldDescriptor.Alias.ToString.ToUpper
            ElseIf cFieldDescriptor.ColumnName IsNot Nothing Then
                Return cFieldDescriptor.ColumnName.ToString.ToUpper
            Else
                Return cFieldDescriptor.DisplayName.ToString.ToUpper
            End If
        Catch ex As Exception
            LogError.Write(ex, "GetAliasNameFromDescriptor")
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Fills one row cell with values read from a list of companies. The company field is found
    ''' through the grid column's data member. Multiple values are joined into one text, except for
    ''' field type code 14, which is copied directly.
    ''' </summary>
    Public Shared Sub PopulateCustomSubEntityGallanexCellCompany(ByVal HostFramework As ActFramework, ByRef cRow As DataRow, ByVal cColumn As GridEXColumn, ByVal cCompanyList As CompanyList)
        Try
            Dim cCompanyName_Temp As String = String.Empty
            Dim cCompanyFieldDescriptor As CompanyFieldDescriptor = Nothing
            cCompanyFieldDescriptor = Companies.GetCompanyFieldDescriptorByDataMember(HostFramework, cColumn.DataMember)
            ' If no company field matches the data member, or the list is Nothing or empty, the
            ' row is left unchanged.
            If cCompanyFieldDescriptor IsNot Nothing AndAlso cCompanyList IsNot Nothing Then


                For Each Company As Company In cCompanyList
                    Dim cCompany As String

                    ' Type 14 values are written straight into the cell for each company, so the
                    ' cell ends up holding the last company's value. Errors from the assignment
                    ' are ignored.
                    If cCompanyFieldDescriptor.ACTFieldType = CType(14, FieldDataType) Then
                        Try
                            cRow(cColumn.DataMember) = cCompanyFieldDescriptor.GetValue(Company)
                        Catch ex As Exception

                        End Try

                    Else
                        cCompany = cCompanyFieldDescriptor.GetValue(Company)
                        If cCompany IsNot Nothing Then
                            ' Values are joined with "; ". A Nothing value adds an empty entry
                            ' once text exists. For example, "A", Nothing, "B" gives "A", then "A;
                            ' ", then "A; ; B". If the first value is Nothing, the text stays
                            ' empty.
                            cCompanyName_Temp = cCompanyName_Temp + IIf(cCompanyName_Temp = String.Empty, "", "; ") + cCompany
                        Else
                            cCompanyName_Temp = cCompanyName_Temp + IIf(cCompanyName_Temp = String.Empty, "", "; ") + String.Empty
                        End If


                        ' The cell is rewritten after every company, so it always holds the text
                        ' joined so far. Empty text is stored as DBNull.
                        Try
                            If cCompanyName_Temp = String.Empty Then
                                cRow(cColumn.DataMember) = DBNull.Value
                            Else
                                cRow(cColumn.DataMember) = cCompanyName_Temp
                            End If
                        Catch ex As Exception
                            ' If the column rejects the text, the cell is set to DBNull instead.
                            cRow(cColumn.DataMember) = DBNull.Value
                        End Try
                    End If
                Next
            End If

        Catch ex As Exception
            LogError.Write(ex, "PopulateCustomSubEntityGallanexCellCompany")
        End Try
    End Sub

End Class
