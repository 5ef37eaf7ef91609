' Lets the user pair each writable field of one entity with a field of a chosen lookup table, and
' returns those pairs as a string. The constructor stores its inputs, fills the table list, then
' calls PopulateGrid. PopulateGrid builds one row per writable field in dtFields, fills the
' LookupField drop-down from the lookup table, and re-applies any saved pairs from FieldList.
' Choosing another table clears FieldList and rebuilds the grid. OK and Cancel only set IsCanceled
' and hide the form, so the caller reads IsCanceled and GetFieldsString after ShowDialog returns.
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.Utilities
Imports Act.Framework
Imports Act.Framework.Contacts
Imports Act.Framework.Companies
Imports Act.Framework.Groups
Imports Act.Framework.CustomEntities
Imports Act.Framework.MutableEntities

Public Class wzdLinkedFields
    ''' <summary>
    ''' Only the two buttons change this; closing the window any other way leaves its last value,
    ''' which starts as False.
    ''' </summary>
    Public IsCanceled As Boolean = False
    ''' <summary>
    ''' Saved pairs in the form "lookup:custom;lookup:custom;", split apart in PopulateGrid and
    ''' reset to an empty string when the lookup table changes.
    ''' </summary>
    Private FieldList As Object
    Private EntityName As String
    Private EntityLookupName As String
    Private HostFramework As ActFramework

    ''' <summary>
    ''' The fields are assigned before the two Populate calls because both read them.
    ''' </summary>
    Public Sub New(ByVal HostFramework As ActFramework, ByVal EntityName As String, ByVal EntityLookupName As String, ByVal FieldList As Object)
        InitializeComponent()
        Me.FieldList = FieldList
        Me.EntityName = EntityName
        Me.EntityLookupName = EntityLookupName
        Me.HostFramework = HostFramework

        GridExSetDefaultStyle(Me.gridexLinkedFields)
        Call PopulateCustomTables()
        Call PopulateGrid()
    End Sub

    Private Sub PopulateGrid()
        Try
            'populate gridex
            dtFields.Rows.Clear()

            ' Only writable fields get a row, named by Alias when it is set and by DisplayName
            ' otherwise. For example, Alias "" and DisplayName "City" gives "City". Any name not
            ' listed here is treated as a custom sub-entity.
            Select Case EntityName.ToUpper
                Case "CONTACT"
                    For Each field As ContactFieldDescriptor In CType(HostFramework.Contacts, ContactManager).GetFieldDescriptors()
                        If field.IsReadOnly = False Then
                            Dim row As DataRow = dtFields.NewRow
                            row("CustomField") = IIf(field.Alias = vbNullString, field.DisplayName, field.Alias)
                            row("LookupField") = String.Empty
                            dtFields.Rows.Add(row)
                        End If
                    Next
                Case "COMPANY"
                    For Each field As CompanyFieldDescriptor In HostFramework.Companies.GetCompanyFieldDescriptors
                        If field.IsReadOnly = False Then
                            Dim row As DataRow = dtFields.NewRow
                            row("CustomField") = IIf(field.Alias = vbNullString, field.DisplayName, field.Alias)
                            row("LookupField") = String.Empty
                            dtFields.Rows.Add(row)
                        End If
                    Next
                Case "GROUP"
                    For Each field As GroupFieldDescriptor In HostFramework.Groups.GetGroupFieldDescriptors
                        If field.IsReadOnly = False Then
                            Dim row As DataRow = dtFields.NewRow
                            row("CustomField") = IIf(field.Alias = vbNullString, field.DisplayName, field.Alias)
                            row("LookupField") = String.Empty
                            dtFields.Rows.Add(row)
                        End If
                    Next
                Case "OPPORTUNITY"
                    For Each field As MutableEntityFieldDescriptor In HostFramework.Opportunities.GetMutableEntityFieldDescriptors()
                        If field.IsReadOnly = False Then
                            Dim row As DataRow = dtFields.NewRow
                            row("CustomField") = IIf(field.Alias = vbNullString, field.DisplayName, field.Alias)
                            row("LookupField") = String.Empty
                            dtFields.Rows.Add(row)
                        End If
                    Next
                ' Product fields always use DisplayName, and fields with a blank name are skipped.
                Case "PRODUCT_SERVICE"
                    For Each Field As Act.Framework.Opportunities.ProductFieldDescriptor In HostFramework.Products.GetFieldDescriptors()
                        If Field.IsReadOnly = False Then
                            If Not Field.DisplayName = String.Empty Then
                                Dim row As DataRow = dtFields.NewRow
                                row("CustomField") = Field.DisplayName
                                row("LookupField") = String.Empty
                                dtFields.Rows.Add(row)
                            End If
                        End If
                    Next
                Case Else

                    For Each Field As CustomEntityFieldDescriptor In CustomSubEntity.GetEntityManager(HostFramework, EntityName).GetFieldDescriptors
                        If Field.IsReadOnly = False Then
                            Dim row As DataRow = dtFields.NewRow
                            row("CustomField") = IIf(Field.Alias = vbNullString, Field.DisplayName, Field.Alias)
                            row("LookupField") = String.Empty
                            dtFields.Rows.Add(row)
                        End If
                    Next
            End Select

            ' These items are the choices in the LookupField drop-down. Clearing them first stops
            ' entries from an earlier table staying in the list when the grid is rebuilt.
            Dim items As Janus.Windows.GridEX.GridEXValueListItemCollection = gridexLinkedFields.RootTable.Columns.Item("LookupField").ValueList
            items.Clear()

            Select Case EntityLookupName.ToUpper
                Case "CONTACT"
                    For Each Field As MutableEntityFieldDescriptor In CType(HostFramework.Contacts, ContactManager).GetFieldDescriptors()
                        If Not Field.Alias = vbNullString Then
                            items.Add(New Janus.Windows.GridEX.GridEXValueListItem(Field.Alias, Field.Alias))
                        Else
                            items.Add(New Janus.Windows.GridEX.GridEXValueListItem(Field.DisplayName, Field.DisplayName))
                        End If
                    Next
                    ' CONTACTID is added as an extra choice only for the Contact lookup table.
                    items.Add(New Janus.Windows.GridEX.GridEXValueListItem("CONTACTID", "CONTACTID"))
                Case "COMPANY"
                    For Each Field As MutableEntityFieldDescriptor In HostFramework.Companies.GetCompanyFieldDescriptors
                        If Not Field.Alias = vbNullString Then
                            items.Add(New Janus.Windows.GridEX.GridEXValueListItem(Field.Alias, Field.Alias))
                        Else
                            items.Add(New Janus.Windows.GridEX.GridEXValueListItem(Field.DisplayName, Field.DisplayName))
                        End If
                    Next
                Case "GROUP"
                    For Each Field As MutableEntityFieldDescriptor In HostFramework.Groups.GetGroupFieldDescriptors
                        If Not Field.Alias = vbNullString Then
                            items.Add(New Janus.Windows.GridEX.GridEXValueListItem(Field.Alias, Field.Alias))
                        Else
                            items.Add(New Janus.Windows.GridEX.GridEXValueListItem(Field.DisplayName, Field.DisplayName))
                        End If
                    Next
                Case "OPPORTUNITY"
                    For Each Field As MutableEntityFieldDescriptor In HostFramework.Opportunities.GetMutableEntityFieldDescriptors()
                        If Not Field.Alias = vbNullString Then
                            items.Add(New Janus.Windows.GridEX.GridEXValueListItem(Field.Alias, Field.Alias))
                        Else
                            items.Add(New Janus.Windows.GridEX.GridEXValueListItem(Field.DisplayName, Field.DisplayName))
                        End If
                    Next
                ' The case labels are upper-cased because the value being tested is upper-cased,
                ' so "Products" from the list matches. This table offers four fixed column names
                ' instead of descriptors.
                Case "ACT! Product List".ToUpper, "PRODUCTS".ToUpper
                    items.Add(New Janus.Windows.GridEX.GridEXValueListItem("Name", "Name"))
                    items.Add(New Janus.Windows.GridEX.GridEXValueListItem("ItemNumber", "ItemNumber"))
                    items.Add(New Janus.Windows.GridEX.GridEXValueListItem("Price", "Price"))
                    items.Add(New Janus.Windows.GridEX.GridEXValueListItem("Cost", "Cost"))
                Case Else
                    For Each Field As CustomEntityFieldDescriptor In CustomSubEntity.GetEntityManager(HostFramework, EntityLookupName).GetFieldDescriptors
                        If Not Field.Alias = vbNullString Then
                            items.Add(New Janus.Windows.GridEX.GridEXValueListItem(Field.Alias, Field.Alias))
                        Else
                            items.Add(New Janus.Windows.GridEX.GridEXValueListItem(Field.DisplayName, Field.DisplayName))
                        End If
                    Next
            End Select
            ' Sorting after every item is added also puts the fixed extras, such as CONTACTID, in
            ' order.
            items.Sort()

            ' Binding happens after the rows are built. The saved pairs below are then written
            ' into the bound rows.
            gridexLinkedFields.SetDataBinding(dtFields, "")

            ' Each entry is "lookup:custom". Part 1 is matched against CustomField, and part 0 is
            ' written to LookupField. For example, "Phone:Mobile;" sets LookupField to "Phone" on
            ' the row whose CustomField is "Mobile". The empty piece after the trailing ";" has no
            ' colon and is skipped. Pairs that match no row are ignored.
            For i As Integer = 0 To Split(FieldList, ";").Length - 1
                If Split(FieldList, ";")(i).ToString.Contains(":") Then
                    For Each dr As DataRow In dtFields.Rows
                        If dr("CustomField") = Split(Split(FieldList, ";")(i), ":")(1) Then
                            dr("LookupField") = Split(Split(FieldList, ";")(i), ":")(0)
                        End If
                    Next
                End If
            Next

        Catch ex As Exception
            ' The error is logged and then swallowed, so the grid can stay partly filled.
            LogError.Write(ex, "EditorLinkedFields: Add ValueList")
        End Try

    End Sub

    ''' <summary>
    ''' Builds the same "lookup:custom;" format that PopulateGrid reads back, so a saved string
    ''' round-trips. Rows whose LookupField is DBNull or empty are left out. Two mapped rows give,
    ''' for example, "Phone:Mobile;Email:Mail;". On an error it returns an empty string.
    ''' </summary>
    Public Function GetFieldsString() As String
        Try
            Dim out As String = String.Empty
            For Each row As DataRow In dtFields.Rows
                If Not row("LookupField") Is System.DBNull.Value Then
                    If Not row("LookupField") = String.Empty Then
                        out = out + row("LookupField") + ":" + row("CustomField") + ";"
                    End If
                End If
            Next
            Return out
        Catch ex As Exception
            LogError.Write(ex, "")
        End Try
        Return String.Empty
    End Function

    ''' <summary>
    ''' Only passes the call to the base form. The outcome is read from IsCanceled rather than from
    ''' the returned DialogResult.
    ''' </summary>
    Public Overloads Function ShowDialog() As DialogResult
        Return MyBase.ShowDialog
    End Function

    ''' <summary>
    ''' Hiding the form ends the modal ShowDialog call but keeps the form and dtFields, so
    ''' GetFieldsString can still be called.
    ''' </summary>
    Private Sub ButtonOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOK.Click
        IsCanceled = False
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Also hides the form, so the caller must check IsCanceled before using GetFieldsString.
    ''' </summary>
    Private Sub ButtonCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCancel.Click
        IsCanceled = True
        Me.Hide()
    End Sub

    ''' <summary>
    ''' The list holds the five built-in tables plus every custom sub-entity except the two named in
    ''' ACTData, shown by DisplayName. Sorted makes the final order alphabetical.
    ''' </summary>
    Public Sub PopulateCustomTables()
        Try
            lstCustomTables.Items.Clear()
            lstCustomTables.Items.Add("Contact")
            lstCustomTables.Items.Add("Company")
            lstCustomTables.Items.Add("Group")
            lstCustomTables.Items.Add("Opportunity")
            lstCustomTables.Items.Add("Products")

            For Each row As CustomEntityDescriptor In HostFramework.CustomEntities.GetCustomSubEntities
                If Not row.Name = ACTData.GALLANEX_EXTENDED_ACTIVITY And Not row.Name = ACTData.GALLANEX_RELATION_ENTITY_NAME Then
                    lstCustomTables.Items.Add(row.DisplayName)
                End If
            Next

            lstCustomTables.DisplayMember = "Name"
            lstCustomTables.Sorted = True
            ' Setting the selection can raise SelectedIndexChanged. That handler exits when the
            ' name equals EntityLookupName, so the pairs passed to the constructor are not wiped
            ' here.
            lstCustomTables.SelectedItem = EntityLookupName
        Catch ex As Exception
            LogError.Write(ex, "EditorSelectCustomTableAndField:PopulateCustomTables")
        End Try
    End Sub

    Private Sub lstCustomTables_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstCustomTables.SelectedIndexChanged
        ' The old mapping belonged to the previous lookup table, so it is dropped before the grid
        ' is rebuilt.
        ' Selecting the table that is already current keeps its mapping.
        If String.Equals(lstCustomTables.SelectedItem.ToString, EntityLookupName, StringComparison.OrdinalIgnoreCase) Then Exit Sub
        FieldList = ""
        ' The name is stored upper-cased and passed to PopulateGrid. There it is tested against
        ' upper-case labels or, for custom tables, passed as is to GetEntityManager.
        EntityLookupName = lstCustomTables.SelectedItem.ToString.ToUpper
        PopulateGrid()
    End Sub

End Class
