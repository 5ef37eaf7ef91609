' Builds and fills the data tables, grid columns and edit form used to show the products attached
' to an ACT! opportunity, and adds new product fields through ACT's field dialog. Column names all
' follow the pattern "OPPORTUNITYPRODUCT " plus a field name, so the tables built by
' DataTableForOpportunityProducts or AddColumnsFromDescriptorsMutable must exist before
' PopulateProductRowGridExMutable writes into them. The grid layout depends on the two descriptor
' lookups at the end of the class to pick its column keys. MasterProductsDataSet creates the
' "Products" table whose "ID" column MasterProductsDataSetPopulate relies on to skip products it
' already holds. QuickBooksEnums only declares enumerations.
Option Explicit On
Imports System.Data
Imports System.Windows.Forms
Imports Act.Framework
Imports Act.Framework.Database
Imports Act.Framework.Opportunities
Imports Act.Framework.Reporting
Imports Act.Framework.ComponentModel
Imports Act.Framework.MutableEntities
Imports ACTData
Imports Gallanex.Common.Data
Imports Gallanex.Common.Utilities
Imports Act.Framework.Activities
Imports Act.Framework.Activities.Appointments
Imports Act.Framework.CustomEntities

Public Class Products

#Region "DatGrid"

    ''' <summary>
    ''' Call the Field Customization.
    ''' </summary>
    ''' <param name="HostFramework"></param>
    ''' <param name="manager"></param>
    ''' <returns>the descriptor which is being edited.</returns>
    ''' <remarks></remarks>

    Public Shared Function ProductFieldAdd(ByVal HostFramework As ActFramework, ByVal manager As CustomSubEntityManager(Of OpportunityProduct)) As CustomEntityFieldDescriptor
        ' Snapshots the existing descriptors, shows ACT's modal define-fields dialog for
        ' opportunity products while the database is locked and descriptor notifications are
        ' suspended, then compares the refreshed descriptors against the snapshot to find the
        ' field the user added. Any exception is logged and the function ends without an explicit
        ' value.
        Try
            'Create arraylist for comparing.
            Dim AList As New System.Collections.ArrayList

            'Get the existing fields
            For Each fdesc As CustomEntityFieldDescriptor In manager.GetCustomEntityFieldDescriptors
                ' ArrayList.Contains compares with Equals, so the later check treats a descriptor
                ' as new only when no snapshot entry equals it.
                AList.Add(fdesc)
            Next fdesc

            'Suspend ACT! Notifications.
            Act.Framework.Database.DescriptorBaseManager.SuspendNotification()

            'Lock the ACT! Database.
            HostFramework.Database.LockDatabase(DatabaseLockReason.SystemChanges)

            Using fieldsdlg As New Act.UI.Database.DefineFieldsDialog(HostFramework, Act.UI.Database.DefineFieldsDialogMode.Custom, Act.Framework.RecordType.OpportunityProducts)

                'Show the dialog.
                fieldsdlg.ShowDialog()
            End Using

            'Unlock the ACT! database.
            Try
                ' Unlocking and refreshing the schema share one guarded block, so a failure in
                ' either is ignored and ResumeNotification below still runs.
                HostFramework.Database.UnlockDatabase()

                'Refresh the schema.
                HostFramework.Fields.RefreshSchema()
            Catch ex As System.Exception

            End Try
            Act.Framework.Database.DescriptorBaseManager.ResumeNotification()

            'Step through the fields.
            For Each fdesc As CustomEntityFieldDescriptor In manager.GetCustomEntityFieldDescriptors
                ' Only the first descriptor missing from the snapshot is returned; if the dialog
                ' added several fields, the rest are not reported, and if the user added none the
                ' loop ends and Nothing is returned.
                If Not AList.Contains(fdesc) Then
                    'Return the new field.
                    Return fdesc
                End If
            Next fdesc

            'If no new field, return nothing
            Return Nothing

        Catch ex As System.Exception
            LogError.Write(ex, "UpdateFieldDescription")
        End Try
    End Function
    ''' <summary>
    ''' Opens the product edit form for one opportunity product, creating it only when the caller's
    ''' ByRef form is Nothing or disposed, so repeated calls reuse one live form. The modal path
    ''' returns the dialog result and saves the product on OK or Yes; the non-modal path returns
    ''' Abort.
    ''' </summary>
    Public Shared Function OpportunityProductEdit(ByVal HostApplication As Object, _
                                       ByVal HostFramework As ActFramework, _
                                       ByVal EntityViewMode As Gallanex.Common.Utilities.GallanexEnumorators.EntityViewMode, _
                                       ByVal EntityTabMode As Gallanex.Common.Utilities.GallanexEnumorators.EntityTabMode, _
                                       ByVal OpportunityProduct As OpportunityProduct, _
                                       ByVal Opportunity As Opportunity, _
                                       ByVal parententitymanager As CustomSubEntityManager(Of CustomSubEntityGallanex), _
                                       ByVal parententityitem As CustomSubEntityGallanex, _
                                       ByVal entityname As String, _
                                       ByVal entitymanager As CustomSubEntityManager(Of OpportunityProduct), _
                                       ByVal entitybindingsource As BindingSource, _
                                       ByVal gridex As Janus.Windows.GridEX.GridEX, _
                                       ByVal prefsEntityView As Act.Framework.Preferences.Preferences_View, _
                                       ByVal prefsToolkit As Act.Framework.Preferences.Preferences_Impact, _
                                       ByVal ShowDialog As Boolean, _
                                       ByVal CurrentLayoutFileNameandPath As String, _
                                       ByRef frmSubEntityItemEditGallanexProducts As frmSubEntityItemEditGallanexProducts) As DialogResult
        Try

            Dim m_frmSubEntityItemEditGallanexProducts As frmSubEntityItemEditGallanexProducts = Nothing
            Dim bIsDisposed As Boolean = False


            If Not frmSubEntityItemEditGallanexProducts Is Nothing Then
                bIsDisposed = frmSubEntityItemEditGallanexProducts.IsDisposed
            End If


            ' Or does not short-circuit here, but both operands are already plain values, so
            ' evaluating both is harmless.
            If frmSubEntityItemEditGallanexProducts Is Nothing Or bIsDisposed = True Then 'Reset object if it is Nothing or bIsDisposed equals True
                ' Moves the binding source onto the row whose ID matches the product before the
                ' form is built, so the form starts on that record; if no row matches, the
                ' position is left unchanged.
                For iRowPos As Integer = 0 To entitybindingsource.DataSource.Count - 1
                    ' Relies on late binding to read ID from each item of the untyped DataSource.
                    If OpportunityProduct.ID = CType(entitybindingsource.DataSource(iRowPos).ID, Guid) Then
                        Try
                            entitybindingsource.Position = iRowPos
                        Catch ex As Exception
                            Throw
                        End Try
                        Exit For
                    End If
                Next
                ' The form is built with the Products table name and the Replicated view and Edit
                ' tab modes, passing Nothing for three of its arguments.
                m_frmSubEntityItemEditGallanexProducts = New frmSubEntityItemEditGallanexProducts(HostApplication, _
                HostFramework, _
                ACTData.ACTTableName.TBL_PRODUCTS, _
                Gallanex.Common.Utilities.GallanexEnumorators.EntityViewMode.Replicated, _
                Gallanex.Common.Utilities.GallanexEnumorators.EntityTabMode.Edit, _
                entitymanager, _
                entitybindingsource, _
                Nothing, _
                Opportunity, _
                Nothing, _
                Nothing, _
                gridex, _
                prefsEntityView, _
                prefsToolkit, _
                CurrentLayoutFileNameandPath)
                ' Writing the new form back through the ByRef parameter is what lets the next call
                ' reach the Else branch and reuse it.
                frmSubEntityItemEditGallanexProducts = m_frmSubEntityItemEditGallanexProducts
            Else
                m_frmSubEntityItemEditGallanexProducts = frmSubEntityItemEditGallanexProducts
            End If

            If Not frmSubEntityItemEditGallanexProducts Is Nothing Then
                frmSubEntityItemEditGallanexProducts.FormBorderStyle = Windows.Forms.FormBorderStyle.Sizable
                frmSubEntityItemEditGallanexProducts.AutoScroll = True
                frmSubEntityItemEditGallanexProducts.ControlBox = True
            End If
            If Not m_frmSubEntityItemEditGallanexProducts Is Nothing Then
                m_frmSubEntityItemEditGallanexProducts.FormBorderStyle = Windows.Forms.FormBorderStyle.Sizable
                m_frmSubEntityItemEditGallanexProducts.AutoScroll = True
                m_frmSubEntityItemEditGallanexProducts.ControlBox = True
            End If


            ' ShowEntity returns without a result, so this path falls through to the Abort return
            ' at the end of the function.
            If ShowDialog = False Then 'Show the entity
                m_frmSubEntityItemEditGallanexProducts.ShowEntity()
            Else 'Show the entity dialog
                ' The binding source's DataSource is cast to CustomEntityList(Of
                ' OpportunityProduct); a source of any other type makes this cast throw, and the
                ' exception is rethrown to the caller.
                Dim ret As DialogResult = m_frmSubEntityItemEditGallanexProducts.ShowEntityDialog(OpportunityProduct, CType(entitybindingsource.DataSource, CustomEntityList(Of OpportunityProduct)))
                ' Only OK and Yes persist the product through Update; for example, Cancel is
                ' returned unchanged and nothing is saved.
                If ret = Windows.Forms.DialogResult.OK Or ret = Windows.Forms.DialogResult.Yes Then
                    If Not OpportunityProduct Is Nothing Then
                        OpportunityProduct.Update()
                        Return ret
                    End If
                    Return ret
                End If
                Return ret
            End If

        Catch ex As Exception
            Throw ex
        End Try

        ' Reached only after the non-modal ShowEntity path.
        Return DialogResult.Abort
    End Function

    ''' <summary>
    ''' Adds or retypes columns on an existing table for every product field descriptor, naming each
    ''' "OPPORTUNITYPRODUCT " plus the alias when set, otherwise the column name.
    ''' </summary>
    Public Shared Sub AddColumnsFromDescriptorsMutable(ByVal HostFramework As ActFramework, ByVal dt As DataTable)
        Try

            Dim afd() As DBFieldDescriptor
            Dim strName As String = ""
            'Create Columns
            afd = HostFramework.Products.GetFieldDescriptors()
            For I As Integer = 0 To afd.Length - 1
                Dim fd As MutableEntityFieldDescriptor
                fd = CType(afd(I), MutableEntityFieldDescriptor)

                strName = "OPPORTUNITYPRODUCT" & " " & fd.ColumnName
                If Not fd.Alias Is Nothing Then
                    strName = "OPPORTUNITYPRODUCT" & " " & fd.Alias
                End If


                ' A new column takes the type resolved from the descriptor's type name;
                ' Type.GetType with an unqualified name resolves only types in the calling
                ' assembly or mscorlib, so others fall back to Object.
                If dt.Columns.Item(strName) Is Nothing Then
                    If System.Type.GetType(fd.PropertyType.FullName) Is Nothing Then
                        dt.Columns.Add(strName, System.Type.GetType("System.Object"))
                    Else
                        dt.Columns.Add(strName, System.Type.GetType(fd.PropertyType.FullName))
                    End If
                Else
                    'OPPORTUNITYPRODUCT
                    Dim strTypeName As String = String.Empty
                    ' For a column that already exists, the ACT field type code is mapped to a
                    ' .NET type name using the table below; a code not listed leaves the name
                    ' empty.
                    Select Case fd.ACTFieldType
                        Case 13
                            strTypeName = "System.DateTime"
                        Case 15
                            strTypeName = "System.Decimal"
                        Case 1
                            strTypeName = "System.String"
                        Case 8
                            strTypeName = "System.Decimal"
                        Case 10
                            strTypeName = "System.DateTime"
                        Case 12
                            strTypeName = "System.DateTime"
                        Case 9
                            strTypeName = "System.Decimal"
                        Case 16
                            strTypeName = "System.String"
                        Case 2
                            strTypeName = "System.String"
                        Case 3
                            strTypeName = "System.String"
                        Case 5
                            strTypeName = "System.String"
                        Case 7
                            strTypeName = "System.Int32"
                        Case 17
                            strTypeName = "System.String"
                        Case 14
                            strTypeName = "System.Object"
                        Case 11
                            strTypeName = "System.DateTime"
                        Case 4
                            strTypeName = "System.String"
                        Case 6
                            strTypeName = "System.String"
                        Case 0
                            strTypeName = "System.Boolean"
                    End Select

                    ' The lookup uses the uppercased name, which still finds a differently cased
                    ' column because DataColumnCollection falls back to a case-insensitive match.
                    ' For example, an existing String column for alias "Cost" whose field code is
                    ' 8 maps to System.Decimal, so it is removed and added again as Decimal.
                    If Not strTypeName = dt.Columns.Item(strName.ToString.ToUpper).DataType.FullName Then
                        ' The PRODUCTID column keeps whatever type it already has, even when the
                        ' mapped type differs.
                        If strName.ToUpper = "OPPORTUNITYPRODUCT PRODUCTID" Then
                        Else
                            'We are already added the field as a string, now remove and add as the new type
                            dt.Columns.Remove(strName.ToString.ToUpper)
                            ' Removing the column discards its values in existing rows, and the
                            ' re-added column goes to the end of the column order.
                            dt.Columns.Add(strName, System.Type.GetType(strTypeName))
                        End If
                    End If
                End If

                If fd.DisplayName Is Nothing Then
                    strName = "OPPORTUNITYPRODUCT" & " " & fd.ColumnName
                Else
                    strName = "OPPORTUNITYPRODUCT" & " " & fd.DisplayName
                End If
            Next

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Creates the default grid columns, choosing one of two sets of column keys depending on
    ''' whether a field named "Cost" is found by alias or by display name.
    ''' </summary>
    Public Shared Sub AddColumnsForDefaultLayout(ByVal HostFramework As Act.Framework.ActFramework, ByVal GridEx As Janus.Windows.GridEX.GridEX, ByVal lVisible As Boolean)
        Try

            Dim scm = HostFramework.Products.OpportunityProductManager

            ' The alias lookup also matches a descriptor's column name when it has no alias, and
            ' the display-name lookup runs only if that finds nothing.
            Dim fd = GetFieldDescriptorByAlias("Cost", scm)
            If fd Is Nothing Then fd = GetFieldDescriptorByDisplayName("Cost", scm)

            If Not fd Is Nothing Then
                'Product Additional Columns
                Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, 1, "OPPORTUNITYPRODUCT", "OPPORTUNITYPRODUCT NAME", "NAME", "Name", lVisible)
                Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, 1, "OPPORTUNITYPRODUCT", "OPPORTUNITYPRODUCT Item #", "Item #", "Item#", lVisible)
                Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, 9, "OPPORTUNITYPRODUCT", "OPPORTUNITYPRODUCT Quantity", "Quantity", "Quantity", lVisible)
                Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, 8, "OPPORTUNITYPRODUCT", "OPPORTUNITYPRODUCT Cost", "Cost", "Cost", lVisible)
                Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, 8, "OPPORTUNITYPRODUCT", "OPPORTUNITYPRODUCT Price", "Price", "Price", lVisible)
                Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, 8, "OPPORTUNITYPRODUCT", "OPPORTUNITYPRODUCT Adjusted Price", "Adjusted Price", "Adjusted Price", lVisible)
                Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, 9, "OPPORTUNITYPRODUCT", "OPPORTUNITYPRODUCT Discount", "Discount", "Discount", lVisible)
                Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, 8, "OPPORTUNITYPRODUCT", "OPPORTUNITYPRODUCT Subtotal", "Subtotal", "SubTotal", lVisible)
                ' The ID, opportunity ID, date and type columns pass a fixed False in place of
                ' lVisible in both branches.
                Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, 1, "OPPORTUNITYPRODUCT", "OPPORTUNITYPRODUCT ID", "ID", "ID", False)
                Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, 1, "OPPORTUNITYPRODUCT", "OPPORTUNITYPRODUCT OPPORTUNITYID", "OpportunityID", "OpportunityID", False)
                Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, 1, "OPPORTUNITYPRODUCT", "OPPORTUNITYPRODUCT Create Date", "Create Date", "Create Date", False)
                Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, 1, "OPPORTUNITYPRODUCT", "OPPORTUNITYPRODUCT Edit Date", "Edit Date", "Edit Date", False)
                Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, 1, "OPPORTUNITYPRODUCT", "OPPORTUNITYPRODUCT Type", "Type", "Type", False)
            Else
                Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, 1, "OPPORTUNITYPRODUCT", "OPPORTUNITYPRODUCT Product NAME", "PRODUCT NAME", "Name", lVisible)
                Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, 1, "OPPORTUNITYPRODUCT", "OPPORTUNITYPRODUCT Product Item #", "PRODUCT Item #", "Item#", lVisible)
                Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, 9, "OPPORTUNITYPRODUCT", "OPPORTUNITYPRODUCT Product Quantity", "PRODUCT Quantity", "Quantity", lVisible)
                Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, 8, "OPPORTUNITYPRODUCT", "OPPORTUNITYPRODUCT Product Cost", "PRODUCT Cost", "Cost", lVisible)
                Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, 8, "OPPORTUNITYPRODUCT", "OPPORTUNITYPRODUCT Product Price", "PRODUCT Price", "Price", lVisible)
                Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, 8, "OPPORTUNITYPRODUCT", "OPPORTUNITYPRODUCT Product Adjusted Price", "PRODUCT Adjusted Price", "Adjusted Price", lVisible)
                Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, 9, "OPPORTUNITYPRODUCT", "OPPORTUNITYPRODUCT Product Discount", "PRODUCT Discount", "Discount", lVisible)
                Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, 8, "OPPORTUNITYPRODUCT", "OPPORTUNITYPRODUCT Product Subtotal", "PRODUCT Extended Amount", "SubTotal", lVisible)
                Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, 1, "OPPORTUNITYPRODUCT", "OPPORTUNITYPRODUCT ID", "ID", "ID", False)
                Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, 1, "OPPORTUNITYPRODUCT", "OPPORTUNITYPRODUCT OPPORTUNITYID", "OpportunityID", "OpportunityID", False)
                Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, 1, "OPPORTUNITYPRODUCT", "OPPORTUNITYPRODUCT Create Date", "Create Date", "Create Date", False)
                Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, 1, "OPPORTUNITYPRODUCT", "OPPORTUNITYPRODUCT Edit Date", "Edit Date", "Edit Date", False)
                Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, 1, "OPPORTUNITYPRODUCT", "OPPORTUNITYPRODUCT Product Type", "Type", "Type", False)
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Copies one opportunity product into a data row, setting position and IDs first and then
    ''' every field whose column exists in the row's table.
    ''' </summary>
    Public Shared Sub PopulateProductRowGridExMutable(ByVal HostFramework As ActFramework, ByRef ProductRow As DataRow, ByRef Opportunity As Opportunity, ByVal OpportunityProduct As OpportunityProduct, ByVal Position As Int32)
        Try

            ' BeginEdit and EndEdit group the assignments into one edit of the row; if an
            ' exception is thrown in between, EndEdit is not reached.
            ProductRow.BeginEdit()

            'OPPORTUNITYPRODUCT default fields
            ProductRow("OPPORTUNITYPRODUCT Position") = Position
            ProductRow("OPPORTUNITYPRODUCT ID") = OpportunityProduct.ID
            ProductRow("OPPORTUNITYPRODUCT OPPORTUNITYID") = Opportunity.ID

            'OPPORTUNITYPRODUCT userfields
            For Each fd As MutableEntityFieldDescriptor In HostFramework.Products.OpportunityProductManager.GetMutableEntityFieldDescriptors()
                ' Field columns are looked up by uppercased display name, which matches mixed-case
                ' columns through the case-insensitive fallback; descriptors with no matching
                ' column are skipped.
                If Not ProductRow.Table.Columns.Item("OPPORTUNITYPRODUCT " & fd.DisplayName.ToUpper) Is Nothing Then
                    ' Only DBNull cells are filled, so a value already in the row is never
                    ' overwritten, and a Nothing value from the descriptor leaves the cell DBNull.
                    If ProductRow.Item("OPPORTUNITYPRODUCT " & fd.DisplayName.ToUpper) Is System.DBNull.Value Then
                        If Not fd.GetValue(OpportunityProduct) Is Nothing Then
                            Select Case fd.ACTFieldType
                                Case ACTData.ACTFieldType.MEMO
                                    ' Memo fields hold rich text, so a temporary RichTextBox is
                                    ' used to convert them to plain text and is disposed by Using
                                    ' right after.
                                    Using rtb As New RichTextBox
                                        ProductRow("OPPORTUNITYPRODUCT " & fd.DisplayName.ToUpper) = RTF.ConvertRTFtoTXT(CStr(fd.GetValue(OpportunityProduct)), rtb)
                                    End Using
                                Case Else
                                    ProductRow("OPPORTUNITYPRODUCT " & fd.DisplayName.ToUpper) = fd.GetValue(OpportunityProduct)
                            End Select
                        End If
                    End If

                End If
            Next

            ProductRow.EndEdit()

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Builds a "Products" table with four fixed columns followed by one column per product field
    ''' descriptor named by display name.
    ''' </summary>
    Public Shared Function DataTableForOpportunityProducts(ByVal HostFramework As ActFramework) As DataTable
        Dim datatable As New DataTable("Products")
        Try

            datatable.Columns.Add("OPPORTUNITYPRODUCT ID", System.Type.GetType("System.Guid"))
            datatable.Columns.Add("OPPORTUNITYPRODUCT OPPORTUNITYID", System.Type.GetType("System.Guid"))
            datatable.Columns.Add("OPPORTUNITYPRODUCT POSITION", System.Type.GetType("System.Int32"))
            datatable.Columns.Add("OPPORTUNITYPRODUCT PRICE", System.Type.GetType("System.Decimal"))

            For Each fd As MutableEntityFieldDescriptor In HostFramework.Products.OpportunityProductManager.GetMutableEntityFieldDescriptors()
                ' An existing column is skipped; because the lookup ignores case, a field whose
                ' display name is "Price" reuses the fixed PRICE column instead of adding a
                ' duplicate.
                If Not datatable.Columns.Item("OPPORTUNITYPRODUCT " & fd.DisplayName) Is Nothing Then
                Else
                    ' System.Drawing.Image lives outside mscorlib, so Type.GetType on its bare
                    ' name would not resolve it; GetType is used to give the column the real type.
                    If fd.PropertyType.FullName = "System.Drawing.Image" Then
                        datatable.Columns.Add("OPPORTUNITYPRODUCT " & fd.DisplayName, GetType(System.Drawing.Image))
                    Else
                        datatable.Columns.Add("OPPORTUNITYPRODUCT " & fd.DisplayName, System.Type.GetType(fd.PropertyType.FullName))
                    End If
                End If
            Next

            Return datatable

        Catch ex As Exception
            ' After an exception is logged, the table built up to that point is returned below.
            LogError.Write(ex, "GetDataColumnsFromProductDatabase")
        End Try

        Return datatable
    End Function


#End Region

#Region "MasterProducts"

    ''' <summary>
    ''' Creates a dataset holding one empty "Products" table with position, dates, ID, item number,
    ''' name, price and cost columns, the schema MasterProductsDataSetPopulate writes into. Any
    ''' exception is logged and the dataset is still returned.
    ''' </summary>
    Public Shared Function MasterProductsDataSet(ByVal HostFramework As ActFramework) As DataSet
        Dim dataset As DataSet, products As New DataTable("Products")

        dataset = New DataSet
        dataset.Tables.Add(products)

        Try
            products.Columns.Add("POSITION", System.Type.GetType("System.Int32"))

            products.Columns.Add("CreateDate", System.Type.GetType("System.DateTime"))
            products.Columns.Add("EditDate", System.Type.GetType("System.DateTime"))

            products.Columns.Add("ID", System.Type.GetType("System.Guid"))
            products.Columns.Add("ItemNumber", System.Type.GetType("System.String"))
            products.Columns.Add("Name", System.Type.GetType("System.String"))

            products.Columns.Add("Price", System.Type.GetType("System.Decimal"))
            products.Columns.Add("Cost", System.Type.GetType("System.Decimal"))


            Return dataset

        Catch ex As Exception
            LogError.Write(ex, "MasterProductsDataSet")
        End Try

        Return dataset
    End Function

    ''' <summary>
    ''' Appends a row for each product from GetProducts(Nothing) whose ID is not already in the
    ''' "Products" table, so repeated calls add only new products and leave existing rows unchanged.
    ''' Any exception is logged and stops the loop.
    ''' </summary>
    Public Shared Function MasterProductsDataSetPopulate(ByVal HostFramework As ActFramework, ByVal ds As DataSet) As Boolean
        Try
            Dim product As Product, Row As DataRow
            Dim bFound As Boolean = False

            ' Each product scans every existing row for a matching ID, so the work grows with the
            ' product count times the row count.
            For Each product In HostFramework.Products.GetProducts(Nothing)
                bFound = False
                For Each Row In ds.Tables.Item("Products").Rows
                    ' The ID cell is cast to Guid, so the table's ID column must hold Guid values
                    ' as MasterProductsDataSet defines.
                    If CType(Row("ID"), Guid) = product.ID Then bFound = True : Exit For
                Next

                If bFound = False Then
                    Row = ds.Tables.Item("Products").NewRow()

                    'Default Fields
                    Row("Position") = 0
                    Row("CreateDate") = product.CreateDate
                    Row("EditDate") = product.EditDate

                    'Product default fields
                    Row("ID") = product.ID
                    Row("ItemNumber") = product.ItemNumber
                    Row("Name") = product.Name

                    Row("Price") = product.Price
                    Row("Cost") = product.Cost

                    ds.Tables.Item("Products").Rows.Add(Row)
                End If
            Next


        Catch ex As Exception
            LogError.Write(ex, "MasterProductsDataSetPopulate")
        End Try
    End Function

#End Region

#Region "Common"

    ''' <summary>
    ''' Used to find the field paramter after it is renamed.
    ''' </summary>
    ''' <param name="sAliasName"></param>
    ''' <param name="manager"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>

    Public Shared Function GetFieldDescriptorByAlias(ByVal sAliasName As String, ByVal manager As CustomSubEntityManager(Of OpportunityProduct)) As CustomEntityFieldDescriptor
        ' Compares the name case-insensitively with each descriptor's alias, or with its column
        ' name when the alias is Nothing, and returns the first match or Nothing. Every descriptor
        ' is cast to MutableEntityFieldDescriptor, so a descriptor of another type makes the cast
        ' throw, and the exception is rethrown.
        Try
            For Each fdes As CustomEntityFieldDescriptor In manager.GetCustomEntityFieldDescriptors

                ' A descriptor that has an alias is matched only on that alias, never on its
                ' column name.
                If Not CType(fdes, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).Alias Is Nothing Then
                    If sAliasName.ToUpper = CType(fdes, MutableEntityFieldDescriptor).Alias.ToUpper Then
                        Return fdes
                    Else
                        Dim sDummyString As String = "sDummyString"
                    End If
                Else
                    If sAliasName.ToUpper = CType(fdes, MutableEntityFieldDescriptor).ColumnName.ToUpper Then
                        Return fdes
                    Else
                        Dim sDummyString As String = "sDummyString"
                    End If
                End If
            Next fdes

            Return Nothing

        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Returns the first descriptor whose display name equals the given name ignoring case, or
    ''' Nothing when none matches. Like the alias lookup, it casts each descriptor to
    ''' MutableEntityFieldDescriptor and rethrows any exception.
    ''' </summary>
    Public Shared Function GetFieldDescriptorByDisplayName(ByVal sDisplayName As String, ByVal manager As CustomSubEntityManager(Of OpportunityProduct)) As CustomEntityFieldDescriptor
        Try
            For Each fdes As CustomEntityFieldDescriptor In manager.GetCustomEntityFieldDescriptors
                If sDisplayName.ToUpper = CType(fdes, MutableEntityFieldDescriptor).DisplayName.ToUpper Then
                    Return fdes
                Else
                    Dim sDummyString As String = "sDummyString"
                End If
            Next fdes
            Return Nothing
        Catch ex As Exception
            Throw ex
        End Try
    End Function

#End Region

End Class


''' <summary>
''' Groups three enumerations under one class; each member is given an explicit value starting at 0.
''' </summary>
Public Class QuickBooksEnums

    ''' <summary>
    ''' The explicit values keep each member's integer fixed even if members are reordered.
    ''' </summary>
    Public Enum ACTEntityTypes
        SubEntity = 0
        Activity = 1
        Opportunity = 2
    End Enum

    ''' <summary>
    ''' Two members, 0 and 1.
    ''' </summary>
    Public Enum QBTransActionType
        Estimate = 0
        Invoice = 1
    End Enum

    ''' <summary>
    ''' Values run from 0 to 38 in alphabetical order of the member names, so a member inserted
    ''' between others would shift every later value unless it is given its own number.
    ''' </summary>
    Public Enum QBFields
        About = 0
        AccountNumber = 1
        AltContactName = 2
        AltPhone = 3
        Balance = 4
        BillingAddress = 5
        CompanyName = 6
        ContactName = 7
        Container = 8
        CreditCardAddress = 9
        CreditCardExpMonth = 10
        CreditCardExpYear = 11
        CreditCardNumber = 12
        CreditCardPostalCode = 13
        CreditLimit = 14
        CustomerName = 15
        CustomerTypeID = 16
        CustomerTypeName = 17
        Email = 18
        Fax = 19
        InvokeThrought = 20
        isActive = 21
        NameOnCard = 22
        Notes = 23
        ParentID = 24
        ParentName = 25
        Phone = 26
        RefID = 27
        ResaleNumber = 28
        SalesRepID = 29
        SalesRepName = 30
        ShippingAddress = 31
        Site = 32
        TaxCodeID = 33
        TaxCodeName = 34
        TaxItemID = 35
        TaxItemName = 36
        TermsID = 37
        TermsName = 38

    End Enum

End Class
