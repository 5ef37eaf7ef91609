' A dialog that maps the writable fields of the control's entity to fields of its lookup table,
' edited in a two-column grid. The constructor fills dtFields with one row per non-read-only field
' of the entity named by the control's EntityName. It builds the LookupField drop-down from the
' table named by ACTLookupTable, binds the grid, and then restores the saved pairs from
' CurrentValue. After the dialog ends, the caller checks IsCanceled and reads GetFieldsString.
' That method writes the same "lookup:custom;" format the constructor parses, so the two must
' change together. The buttons hide the form rather than close it, which keeps dtFields readable
' afterwards.
Option Explicit On
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Views
Imports Gallanex.Common.GridEx

Imports Act.Framework
Imports Act.Framework.Contacts
Imports Act.Framework.Companies
Imports Act.Framework.Groups
Imports Act.Framework.MutableEntities
Imports Act.Framework.ContactLists
Imports Act.Framework.Utilities
Imports Act.Framework.Opportunities
Imports Act.Framework.CustomEntities

Public Class EditorLinkedFields
    Public IsCanceled As Boolean

    Dim Control As Object

    Dim CurrentValue As Object
    Private PropertyName As String
    Dim HostFramework As Act.Framework.ActFramework

    Public Sub New(ByVal cControl As Object, ByVal PropertyName As String, ByVal CurrentValue As Object, ByVal HostFramework As Act.Framework.ActFramework)


        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Only OK clears this, so closing with the window's close box counts as Cancel, also
        ' when the property grid shows the form through its own ShowDialog.
        Me.IsCanceled = True
        Me.Control = Nothing

        Me.Control = cControl
        Me.CurrentValue = CurrentValue
        Me.PropertyName = PropertyName
        Me.HostFramework = HostFramework

        GridExSetDefaultStyle(Me.gridexLinkedFields)
        Try
            ' This untyped array is read late-bound; each For Each loop casts its items to the
            ' descriptor type of its branch.
            Dim objFields()
            ' EntityName is read late-bound from cControl and upper-cased, so the match ignores
            ' case. Any name other than the four built-in entities is looked up as a custom
            ' entity.
            Select Case cControl.EntityName.ToUpper
                Case "CONTACT"
                    objFields = Me.HostFramework.Contacts.GetFieldDescriptors
                    Dim cF As ContactFieldDescriptor
                    For Each cF In objFields
                        If cF.IsReadOnly = False Then
                            Dim drV As System.Data.DataRow
                            drV = Me.dtFields.NewRow
                            ' The label is the alias when one is set, otherwise the display name.
                            ' Because Nothing equals an empty string in this comparison, an alias
                            ' of "" also falls back to DisplayName. The value list below uses the
                            ' same rule, so saved names match both sides.
                            drV.Item("CustomField") = IIf(cF.Alias = Nothing, cF.DisplayName, cF.Alias)
                            ' An empty LookupField means the row is unmapped, and GetFieldsString
                            ' leaves it out.
                            drV.Item("LookupField") = String.Empty
                            Me.dtFields.Rows.Add(drV)
                        End If
                    Next
                Case "COMPANY"
                    Dim cF As CompanyFieldDescriptor
                    objFields = Me.HostFramework.Companies.GetCompanyFieldDescriptors
                    For Each cF In objFields
                        If cF.IsReadOnly = False Then
                            Dim drV As System.Data.DataRow
                            drV = Me.dtFields.NewRow
                            drV.Item("CustomField") = IIf(cF.Alias = Nothing, cF.DisplayName, cF.Alias)
                            drV.Item("LookupField") = String.Empty
                            Me.dtFields.Rows.Add(drV)
                        End If
                    Next
                Case "GROUP"
                    Dim cF As GroupFieldDescriptor

                    objFields = Me.HostFramework.Groups.GetGroupFieldDescriptors
                    For Each cF In objFields
                        If cF.IsReadOnly = False Then
                            Dim drV As System.Data.DataRow
                            drV = Me.dtFields.NewRow
                            drV.Item("CustomField") = IIf(cF.Alias = Nothing, cF.DisplayName, cF.Alias)
                            drV.Item("LookupField") = String.Empty
                            Me.dtFields.Rows.Add(drV)
                        End If
                    Next
                Case "OPPORTUNITY"
                    Dim cF As MutableEntityFieldDescriptor
                    objFields = Me.HostFramework.Opportunities.GetMutableEntityFieldDescriptors()
                    For Each cF In objFields
                        If cF.IsReadOnly = False Then
                            Dim drV As System.Data.DataRow
                            drV = Me.dtFields.NewRow
                            drV.Item("CustomField") = IIf(cF.Alias = Nothing, cF.DisplayName, cF.Alias)
                            drV.Item("LookupField") = String.Empty
                            Me.dtFields.Rows.Add(drV)
                        End If
                    Next

                Case Else
                    Dim cF As CustomEntityFieldDescriptor
                    objFields = CustomSubEntity.GetEntityManager(Me.HostFramework, cControl.EntityName).GetFieldDescriptors
                    For Each cF In objFields
                        If cF.IsReadOnly = False Then
                            Dim drV As System.Data.DataRow
                            drV = Me.dtFields.NewRow
                            drV.Item("CustomField") = IIf(cF.Alias = Nothing, cF.DisplayName, cF.Alias)
                            drV.Item("LookupField") = String.Empty
                            Me.dtFields.Rows.Add(drV)
                        End If
                    Next


            End Select

            Dim vList As Janus.Windows.GridEX.GridEXValueListItemCollection
            vList = Me.gridexLinkedFields.RootTable.Columns("LookupField").ValueList
            ' Cleared so the drop-down holds only the fields of the current lookup table.
            vList.Clear()

            ' Unlike the row list, this list includes read-only fields, because they only serve as
            ' lookup sources.
            Select Case cControl.ACTLookupTable.ToUpper
                Case "CONTACT"
                    Dim objFields2 As Object = Me.HostFramework.Contacts.GetFieldDescriptors
                    Dim cF As Act.Framework.Contacts.ContactFieldDescriptor
                    For Each cF In objFields2
                        If cF.Alias <> Nothing Then
                            vList.Add(New Janus.Windows.GridEX.GridEXValueListItem(cF.Alias, cF.Alias))
                        Else
                            vList.Add(New Janus.Windows.GridEX.GridEXValueListItem(cF.DisplayName, cF.DisplayName))
                        End If
                    Next
                Case "COMPANY"
                    Dim objFields2 As Object = Me.HostFramework.Companies.GetCompanyFieldDescriptors

                    Dim cF As CompanyFieldDescriptor
                    For Each cF In objFields2
                        If cF.Alias <> Nothing Then
                            vList.Add(New Janus.Windows.GridEX.GridEXValueListItem(cF.Alias, cF.Alias))
                        Else
                            vList.Add(New Janus.Windows.GridEX.GridEXValueListItem(cF.DisplayName, cF.DisplayName))
                        End If
                    Next
                Case "GROUP"
                    Dim objFields2 As Object = Me.HostFramework.Groups.GetGroupFieldDescriptors

                    Dim cF As GroupFieldDescriptor
                    For Each cF In objFields2
                        If cF.Alias <> Nothing Then
                            vList.Add(New Janus.Windows.GridEX.GridEXValueListItem(cF.Alias, cF.Alias))
                        Else
                            vList.Add(New Janus.Windows.GridEX.GridEXValueListItem(cF.DisplayName, cF.DisplayName))
                        End If
                    Next
                Case "OPPORTUNITY"
                    Dim Fields As Object = Me.HostFramework.Opportunities.GetMutableEntityFieldDescriptors()
                    Dim cF As MutableEntityFieldDescriptor
                    For Each cF In Fields
                        If cF.Alias <> Nothing Then
                            vList.Add(New Janus.Windows.GridEX.GridEXValueListItem(cF.Alias, cF.Alias))
                        Else
                            vList.Add(New Janus.Windows.GridEX.GridEXValueListItem(cF.DisplayName, cF.DisplayName))
                        End If
                    Next
                ' The product list has no field descriptors here, so four fixed column names are
                ' offered instead.
                Case "ACT! Product List".ToUpper
                    vList.Add(New Janus.Windows.GridEX.GridEXValueListItem("Product Name", "Product Name"))
                    vList.Add(New Janus.Windows.GridEX.GridEXValueListItem("Product Sku", "Product Sku"))
                    vList.Add(New Janus.Windows.GridEX.GridEXValueListItem("Product Cost", "Product Cost"))
                    vList.Add(New Janus.Windows.GridEX.GridEXValueListItem("Product Price", "Product Price"))
                Case Else
                    Dim objFields2 As Object
                    ' This custom lookup entity is resolved through CommonPlugin.ACTFM rather than
                    ' the HostFramework passed to New.
                    objFields2 = CustomSubEntity.GetEntityManager(CommonPlugin.ACTFM, cControl.ACTLookupTable).GetFieldDescriptors()
                    Dim cF As CustomEntityFieldDescriptor
                    For Each cF In objFields2
                        If cF.Alias <> Nothing Then
                            vList.Add(New Janus.Windows.GridEX.GridEXValueListItem(cF.Alias, cF.Alias))
                        Else
                            vList.Add(New Janus.Windows.GridEX.GridEXValueListItem(cF.DisplayName, cF.DisplayName))
                        End If
                    Next
            End Select

            ' Sorts the drop-down entries for display; the order of the grid rows is unchanged.
            vList.Sort()


        Catch ex As Exception
            ' A failure here keeps any rows and list items already added, and the form still opens
            ' with what was loaded.
            LogError.Write(ex, "EditorLinkedFields: Add ValueList")
        End Try
        ' Bound outside the Try, so the grid shows dtFields even after a load error.
        Me.gridexLinkedFields.SetDataBinding(Me.dtFields, "")

        Dim i As Integer
        ' For example, "Phone:Home Phone;City:Town;" splits into "Phone:Home Phone", "City:Town"
        ' and an empty trailing piece. The empty piece has no colon and is skipped, as is an empty
        ' CurrentValue.
        For i = 0 To Split(CurrentValue, ";").Length - 1
            If Split(CurrentValue, ";")(i).ToString.Contains(":") Then
                For Each dr As DataRow In Me.dtFields.Rows
                    ' Part 1 is matched against the row label, and part 0 becomes its lookup
                    ' field. Every row with that label is set, and any text after a second colon
                    ' is ignored.
                    If dr.Item("CustomField") = Split(Split(CurrentValue, ";")(i), ":")(1) Then
                        dr.Item("LookupField") = Split(Split(CurrentValue, ";")(i), ":")(0)
                    End If
                Next
            End If
        Next

    End Sub

    ''' <summary>
    ''' Rebuilds the mapping in dtFields row order as "lookup:custom;" pairs, each ending with a
    ''' semicolon. For example, rows Home Phone→Phone and Town→(empty) give "Phone:Home Phone;". On
    ''' an error, the result is an empty string and all pairs are lost.
    ''' </summary>
    Public Function GetFieldsString() As String
        Try
            Dim str = String.Empty
            For Each dr As System.Data.DataRow In Me.dtFields.Rows
                ' A cell cleared in the grid can hold DBNull, so this check skips it before the
                ' string comparison.
                If dr.Item("LookupField") Is System.DBNull.Value = False Then
                    If Not dr.Item("LookupField") = String.Empty Then
                        str = str + dr.Item("LookupField") + ":" + dr.Item("CustomField") + ";"
                    End If
                End If
            Next
            Return str
        Catch ex As Exception
            LogError.Write(ex, "")
        End Try

        Return String.Empty
    End Function

    ''' <summary>
    ''' Resets IsCanceled before each showing, so a reused form that was confirmed earlier does not
    ''' report OK again. Being Shadows, this method is reached only through an EditorLinkedFields
    ''' reference.
    ''' </summary>
    Public Shadows Function ShowDialog() As DialogResult
        Me.IsCanceled = True
        Return MyBase.ShowDialog()
    End Function


    ''' <summary>
    ''' Hiding ends the modal dialog but keeps the form and dtFields alive, so the caller can still
    ''' read GetFieldsString.
    ''' </summary>
    Private Sub ButtonOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonOK.Click
        Me.IsCanceled = False
        Me.Hide()

    End Sub

    Private Sub ButtonCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonCancel.Click
        ' Closing with the window's close box also hides the form, and IsCanceled keeps the true
        ' value set by New and ShowDialog.
        Me.IsCanceled = True
        Me.Hide()
    End Sub

End Class
