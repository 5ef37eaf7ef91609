' Implements a dialog for mapping the writable fields of one Act! entity to fields of a lookup
' entity, saved as a string of "lookup:field;" pairs. The constructor lists the owner control's
' entity fields as rows of dtFields and fills the LookupField column's dropdown from the entity
' named by the control's ACTLookupTable. It then parses the incoming mapping string to preselect
' lookup fields. The caller shows the form modally, checks IsCanceled, and reads the edited
' mapping back through GetFieldsString.
Imports Act.Framework
Imports Act.Framework.Contacts
Imports Act.Framework.Companies
Imports Act.Framework.Groups
Imports Act.Framework.MutableEntities
Imports Act.Framework.Opportunities
Imports Act.Framework.CustomEntities
Imports Gallanex.Common.Classes.CustomControls
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.Utilities

Public Class EditorLinkedFields
    Inherits FormGallanex

    ''' <summary>
    ''' Set by the OK and Cancel buttons. Both buttons only hide the form, so the caller can still
    ''' read this flag and GetFieldsString after ShowDialog returns.
    ''' </summary>
    Public IsCanceled As Boolean = False

    Private Control As Object = Nothing   'Owner

    ''' <summary>
    ''' Mapping string in the form "LookupField:CustomField;LookupField:CustomField;", the same
    ''' format GetFieldsString produces.
    ''' </summary>
    Private CurrentValue As Object

    Private PropertyName As String

    Private HostFramework As ActFramework

    ''' <summary>
    ''' cControl is late bound and must expose EntityName and ACTLookupTable. The order matters:
    ''' field rows are built first, then the dropdown is filled, then the grid is bound, and only
    ''' then are the saved mappings applied to the rows.
    ''' </summary>
    Public Sub New(ByVal cControl As Object, ByVal PropertyName As String, ByVal CurrentValue As Object, ByVal HostFramework As ActFramework)
        MyBase.New()

        InitializeComponent()

        'Set parameter just to have reference to the control when the page is closed
        Me.Control = cControl
        'The actual property values and info we want to modify
        Me.CurrentValue = CurrentValue
        Me.PropertyName = PropertyName

        Me.HostFramework = HostFramework

        GridExFunctions.GridExSetDefaultStyle(gridexLinkedFields)

        Dim i As Integer

        Try
            ' Upper-casing makes the match case-insensitive. Any name not listed here goes to Case
            ' Else and is treated as a custom sub-entity.
            Select Case cControl.EntityName.ToUpper
                Case "CONTACT"

                    For Each oField As ContactFieldDescriptor In HostFramework.Contacts.GetFieldDescriptors
                        If oField.IsReadOnly = False Then
                            Dim drNew As DataRow = dtFields.NewRow()
                            ' In VB a string compared with Nothing also equals the empty string,
                            ' so an empty alias falls back to the display name.
                            drNew.Item("CustomField") = IIf(oField.Alias = Nothing, oField.DisplayName, oField.Alias)
                            ' Each row starts unmapped; the saved string fills LookupField further
                            ' down.
                            drNew.Item("LookupField") = String.Empty
                            dtFields.Rows.Add(drNew)
                        End If
                    Next
                Case "COMPANY"

                    For Each oField As CompanyFieldDescriptor In HostFramework.Companies.GetCompanyFieldDescriptors

                        If oField.IsReadOnly = False Then
                            Dim drNew As DataRow = dtFields.NewRow()
                            drNew.Item("CustomField") = IIf(oField.Alias = Nothing, oField.DisplayName, oField.Alias)
                            drNew.Item("LookupField") = String.Empty
                            dtFields.Rows.Add(drNew)
                        End If
                    Next
                Case "GROUP"

                    For Each oField As GroupFieldDescriptor In HostFramework.Groups.GetGroupFieldDescriptors

                        If oField.IsReadOnly = False Then
                            Dim drNew As DataRow = dtFields.NewRow()
                            drNew.Item("CustomField") = IIf(oField.Alias = Nothing, oField.DisplayName, oField.Alias)
                            drNew.Item("LookupField") = String.Empty
                            dtFields.Rows.Add(drNew)
                        End If
                    Next
                Case "OPPORTUNITY"
                    For Each oField As MutableEntityFieldDescriptor In HostFramework.Opportunities.GetMutableEntityFieldDescriptors

                        If oField.IsReadOnly = False Then
                            Dim drNew As DataRow = dtFields.NewRow()
                            drNew.Item("CustomField") = IIf(oField.Alias = Nothing, oField.DisplayName, oField.Alias)
                            drNew.Item("LookupField") = String.Empty
                            dtFields.Rows.Add(drNew)
                        End If
                    Next
                Case "PRODUCT_SERVICE"
                    ' Product fields always use DisplayName, and fields with an empty display name
                    ' are skipped.
                    For Each oField As ProductFieldDescriptor In HostFramework.Products.GetFieldDescriptors

                        If oField.IsReadOnly = False Then
                            If oField.DisplayName <> String.Empty Then
                                Dim drNew As DataRow = dtFields.NewRow()
                                drNew.Item("CustomField") = oField.DisplayName
                                drNew.Item("LookupField") = String.Empty
                                dtFields.Rows.Add(drNew)
                            End If

                        End If
                    Next
                Case Else
                    For Each oField As CustomEntityFieldDescriptor In CustomSubEntity.GetEntityManager(Me.HostFramework, cControl.EntityName).GetFieldDescriptors

                        If oField.IsReadOnly = False Then
                            Dim drNew As DataRow = dtFields.NewRow()
                            drNew.Item("CustomField") = IIf(oField.Alias = Nothing, oField.DisplayName, oField.Alias)
                            drNew.Item("LookupField") = String.Empty
                            dtFields.Rows.Add(drNew)
                        End If
                    Next
            End Select
            ' The dropdown items use the same text for the stored value and the shown text, so the
            ' LookupField column holds plain field names.
            Dim ValueListFields As Janus.Windows.GridEX.GridEXValueListItemCollection
            ValueListFields = Me.gridexLinkedFields.RootTable.Columns("LookupField").ValueList
            ValueListFields.Clear()
            Select Case cControl.ACTLookupTable.ToUpper
                Case "CONTACT"
                    For Each oField As ContactFieldDescriptor In HostFramework.Contacts.GetFieldDescriptors
                        If oField.Alias <> Nothing Then
                            ValueListFields.Add(New Janus.Windows.GridEX.GridEXValueListItem(oField.Alias, oField.Alias))
                        Else
                            ValueListFields.Add(New Janus.Windows.GridEX.GridEXValueListItem(oField.DisplayName, oField.DisplayName))
                        End If
                    Next
                    ' Adds the contact ID as an extra choice besides the contact's own fields.
                    ValueListFields.Add(New Janus.Windows.GridEX.GridEXValueListItem("CONTACTID", "CONTACTID"))
                Case "COMPANY"
                    For Each oField As CompanyFieldDescriptor In HostFramework.Companies.GetCompanyFieldDescriptors
                        If oField.Alias <> Nothing Then
                            ValueListFields.Add(New Janus.Windows.GridEX.GridEXValueListItem(oField.Alias, oField.Alias))
                        Else
                            ValueListFields.Add(New Janus.Windows.GridEX.GridEXValueListItem(oField.DisplayName, oField.DisplayName))
                        End If
                    Next
                Case "GROUP"
                    For Each oField As GroupFieldDescriptor In HostFramework.Groups.GetGroupFieldDescriptors
                        If oField.Alias <> Nothing Then
                            ValueListFields.Add(New Janus.Windows.GridEX.GridEXValueListItem(oField.Alias, oField.Alias))
                        Else
                            ValueListFields.Add(New Janus.Windows.GridEX.GridEXValueListItem(oField.DisplayName, oField.DisplayName))
                        End If
                    Next
                Case "OPPORTUNITY"
                    For Each oField As MutableEntityFieldDescriptor In HostFramework.Opportunities.GetMutableEntityFieldDescriptors
                        If oField.Alias <> Nothing Then
                            ValueListFields.Add(New Janus.Windows.GridEX.GridEXValueListItem(oField.Alias, oField.Alias))
                        Else
                            ValueListFields.Add(New Janus.Windows.GridEX.GridEXValueListItem(oField.DisplayName, oField.DisplayName))
                        End If

                    Next
                ' Both product table names offer the same four fixed product properties instead of
                ' reading descriptors.
                Case "ACT! Product List".ToUpper, "PRODUCTS".ToUpper
                    ValueListFields.Add(New Janus.Windows.GridEX.GridEXValueListItem("Name", "Name"))
                    ValueListFields.Add(New Janus.Windows.GridEX.GridEXValueListItem("ItemNumber", "ItemNumber"))
                    ValueListFields.Add(New Janus.Windows.GridEX.GridEXValueListItem("Price", "Price"))
                    ValueListFields.Add(New Janus.Windows.GridEX.GridEXValueListItem("Cost", "Cost"))
                Case Else
                    For Each oField As CustomEntityFieldDescriptor In CustomSubEntity.GetEntityManager(HostFramework, cControl.ACTLookupTable).GetFieldDescriptors
                        If oField.Alias <> Nothing Then
                            ValueListFields.Add(New Janus.Windows.GridEX.GridEXValueListItem(oField.Alias, oField.Alias))
                        Else
                            ValueListFields.Add(New Janus.Windows.GridEX.GridEXValueListItem(oField.DisplayName, oField.DisplayName))
                        End If
                    Next
            End Select
            ' The list is sorted after every branch, so the extra CONTACTID item ends up in
            ' alphabetical order too.
            ValueListFields.Sort()

        Catch ex As Exception
            ' On failure the error is logged, and the form still opens with whatever rows and
            ' dropdown items were added before the exception.
            LogError.Write(ex, "EditorLinkedFields: Add ValueList")

        End Try

        ' The rows are bound before the mappings are applied, and the later edits to dtFields show
        ' through the binding.
        gridexLinkedFields.SetDataBinding(dtFields, "")
        ' Each ";" piece is one pair. For example, "Name:Product;Price:Amount;" gives the pieces
        ' "Name:Product", "Price:Amount" and a trailing empty piece.
        For i = 0 To Split(CurrentValue, ";").Length - 1
            ' Pieces without a colon, such as the trailing empty piece, are ignored.
            If Split(CurrentValue, ";")(i).ToString.Contains(":") Then
                For Each drItem As DataRow In dtFields.Rows
                    ' Part 1 is the entity field and part 0 is the lookup field, so "Name:Product"
                    ' sets LookupField "Name" on the row whose CustomField is "Product". Every row
                    ' with a matching name is updated, and pieces that match no row have no
                    ' effect.
                    If drItem("CustomField") = Split(Split(CurrentValue, ";")(i), ":")(1) Then
                        drItem("LookupField") = Split(Split(CurrentValue, ";")(i), ":")(0)
                    End If
                Next
            End If
        Next

    End Sub



    ''' <summary>
    ''' Rebuilds the mapping string from the grid rows. For example, rows (Product, Name) and (Qty,
    ''' empty) give "Name:Product;", and each pair keeps its trailing ";".
    ''' </summary>
    Public Function GetFieldsString() As String

        Try
            Dim sMapFields As String = String.Empty
            For Each drRow As DataRow In dtFields.Rows
                ' A cell cleared in the grid can hold DBNull instead of an empty string, so both
                ' cases mean the row is unmapped.
                If drRow.Item("LookupField") IsNot DBNull.Value Then
                    If Not drRow.Item("LookupField") = String.Empty Then
                        sMapFields += drRow.Item("LookupField") + ":" + drRow.Item("CustomField") + ";"
                    End If
                End If
            Next
            Return sMapFields
        Catch ex As Exception
            LogError.Write(ex, "")
        End Try
        ' Reached only after an exception, so the caller gets an empty mapping rather than a
        ' partial one.
        Return String.Empty
    End Function

    ''' <summary>
    ''' Opens the form modally and returns once either button hides it.
    ''' </summary>
    Public Overloads Function ShowDialog() As DialogResult

        Return MyBase.ShowDialog()

    End Function

    Private Sub ButtonOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOK.Click
        ' Marks the edits as accepted; the caller then reads them through GetFieldsString.
        IsCanceled = False
        Me.Hide()

    End Sub

    Private Sub ButtonCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCancel.Click
        ' Marks the dialog as cancelled; dtFields keeps the user's edits, so the caller decides
        ' whether to ignore them.
        IsCanceled = True
        Me.Hide()
    End Sub
End Class
