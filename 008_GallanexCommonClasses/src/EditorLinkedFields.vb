' A dialog that lets the user pair each writable field of one entity with a field of a lookup
' table, and returns the pairs as a string. The constructor fills dtFields with one row per
' writable field of the entity named by the control's EntityName. It then fills the LookupField
' column's drop-down with the fields of the table named by ACTLookupTable, binds the grid and
' restores the pairs parsed from the current value. GetFieldsString writes the rows back in that
' same "lookup:custom;" format. OK and Cancel only set IsCanceled and hide the form, so the caller
' reads IsCanceled and GetFieldsString after ShowDialog returns, while the form still exists.
Imports System.Windows.Forms

Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Data
Imports Act.Framework
Imports Act.Framework.ComponentModel
Imports Act.Framework.MutableEntities
Imports Act.Framework.Contacts
Imports Act.Framework.Companies
Imports Act.Framework.Groups
Imports Act.Framework.Opportunities
Imports Act.Framework.CustomEntities
Imports Janus.Windows.GridEX
Imports Gallanex.Common.GridEx

Public Class EditorLinkedFields
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex

    ''' <summary>
    ''' Set by the OK and Cancel handlers; it starts False, so closing the form any other way reads
    ''' as not canceled.
    ''' </summary>
    Public IsCanceled As Boolean = False
    Private Control As Object = Nothing
    ''' <summary>
    ''' Saved mapping string made of "lookup:custom" pairs, each followed by a semicolon, parsed at
    ''' the end of the constructor.
    ''' </summary>
    Private CurrentValue As Object
    Private PropertyName As String
    Private HostFramework As ActFramework

#Region " Constructor "

    ''' <summary>
    ''' cControl is used late-bound and must expose EntityName and ACTLookupTable as strings; those
    ''' two names choose which field lists fill the rows and the drop-down.
    ''' </summary>
    Public Sub New(ByVal cControl As Object, ByVal PropertyName As String, ByVal CurrentValue As Object, _
                   ByVal HostFramework As ActFramework)

        InitializeComponent()

        ' set the private fields.
        Control = cControl
        Me.CurrentValue = CurrentValue
        Me.PropertyName = PropertyName
        Me.HostFramework = HostFramework

        ' Set the Gridex Layout to its default formatting
        GridExFunctions.GridExSetDefaultStyle(Me.gridexLinkedFields)

        ' Add the fields. 
        Dim drdataRow As DataRow
        Dim nControl As Object
        ' A failure while reading descriptors is logged and the dialog still opens, possibly with
        ' a partial row list or drop-down, because binding and parsing run after the Try.
        Try
            ' The name is upper-cased so matching is case-insensitive; any name not listed below
            ' falls through to the custom entity branch.
            nControl = cControl.EntityName.ToUpper
            If nControl = "CONTACT" Then
                Dim baseFieldDescriptors As DBFieldDescriptor() = HostFramework.Contacts.GetFieldDescriptors()
                Dim i As Integer = 0
                While i < baseFieldDescriptors.Length
                    Dim baseFieldDescriptor As BaseFieldDescriptor = baseFieldDescriptors(i)
                    ' The base descriptor is narrowed by implicit conversion, so a descriptor of
                    ' another type throws and ends up in the Catch below.
                    Dim contFld As ContactFieldDescriptor = baseFieldDescriptor
                    ' Only writable fields get a row, since these are the fields a linked value is
                    ' written into.
                    If Not DirectCast(contFld, MutableEntityFieldDescriptor).IsReadOnly Then
                        Dim row As DataRow = dtFields.NewRow()
                        ' The alias, when set, is shown instead of the display name;
                        ' GetFieldsString writes this same text, and the parse at the end matches
                        ' rows by it.
                        row("CustomField") = IIf(contFld.Alias = Nothing, contFld.DisplayName, contFld.Alias)
                        row("LookupField") = String.Empty
                        dtFields.Rows.Add(row)
                    End If
                    i += 1
                End While
            ElseIf nControl = "COMPANY" Then
                Dim baseFieldDescriptors As CompanyFieldDescriptor() = HostFramework.Companies.GetCompanyFieldDescriptors()
                Dim i As Integer = 0
                While i < baseFieldDescriptors.Length
                    Dim baseFieldDescriptor As CompanyFieldDescriptor = baseFieldDescriptors(i)
                    Dim compFld As CompanyFieldDescriptor = baseFieldDescriptor
                    If Not DirectCast(compFld, MutableEntityFieldDescriptor).IsReadOnly Then
                        Dim row As DataRow = dtFields.NewRow()
                        row("CustomField") = IIf(compFld.Alias = Nothing, compFld.DisplayName, compFld.Alias)
                        row("LookupField") = String.Empty
                        dtFields.Rows.Add(row)
                    End If
                    i += 1
                End While
            ElseIf nControl = "GROUP" Then
                Dim baseFieldDescriptors As GroupFieldDescriptor() = HostFramework.Groups.GetGroupFieldDescriptors()
                Dim i As Integer = 0
                While i < baseFieldDescriptors.Length
                    Dim baseFieldDescriptor As GroupFieldDescriptor = baseFieldDescriptors(i)
                    Dim groupFld As GroupFieldDescriptor = baseFieldDescriptor
                    If Not DirectCast(groupFld, MutableEntityFieldDescriptor).IsReadOnly Then
                        Dim row As DataRow = dtFields.NewRow()
                        row("CustomField") = IIf(groupFld.Alias = Nothing, groupFld.DisplayName, groupFld.Alias)
                        row("LookupField") = String.Empty
                        dtFields.Rows.Add(row)
                    End If
                    i += 1
                End While
            ElseIf nControl = "OPPORTUNITY" Then
                Dim mutableEntityFieldDescriptors As MutableEntityFieldDescriptor() = HostFramework.Opportunities.GetMutableEntityFieldDescriptors()
                Dim i As Integer = 0
                While i < mutableEntityFieldDescriptors.Length
                    Dim opFld As MutableEntityFieldDescriptor = mutableEntityFieldDescriptors(i)
                    If Not opFld.IsReadOnly Then
                        Dim row As DataRow = dtFields.NewRow()
                        row("CustomField") = IIf(opFld.Alias = Nothing, opFld.DisplayName, opFld.Alias)
                        row("LookupField") = String.Empty
                        dtFields.Rows.Add(row)
                    End If
                    i += 1
                End While
            ElseIf nControl = "PRODUCT_SERVICE" Then
                Dim baseFieldDescriptors As DBFieldDescriptor() = HostFramework.Products.GetFieldDescriptors()

                Dim i As Integer = 0
                While i < baseFieldDescriptors.Length
                    Dim baseFieldDescriptor As BaseFieldDescriptor = baseFieldDescriptors(i)
                    Dim prodFld As ProductFieldDescriptor = baseFieldDescriptor

                    ' Product fields use only the display name, and fields with an empty display
                    ' name are skipped.
                    If Not prodFld.IsReadOnly AndAlso prodFld.DisplayName <> String.Empty Then

                        Dim row As DataRow = dtFields.NewRow()
                        row("CustomField") = prodFld.DisplayName
                        row("LookupField") = String.Empty
                        dtFields.Rows.Add(row)
                    End If

                    i += 1
                End While
            Else
                ' Any other entity name is looked up by name as a custom entity through its
                ' manager.
                Dim mutableEntityManager As MutableEntityManager = CustomSubEntity.GetEntityManager(Me.HostFramework, cControl.EntityName)
                Dim baseFieldDescriptors As DBFieldDescriptor() = mutableEntityManager.GetFieldDescriptors()
                Dim i As Integer = 0
                While i < baseFieldDescriptors.Length
                    Dim baseFieldDescriptor As BaseFieldDescriptor = baseFieldDescriptors(i)
                    Dim fld As CustomEntityFieldDescriptor = baseFieldDescriptor
                    If Not DirectCast(fld, MutableEntityFieldDescriptor).IsReadOnly Then
                        Dim row As DataRow = dtFields.NewRow()
                        row("CustomField") = IIf(fld.Alias = Nothing, fld.DisplayName, fld.Alias)
                        row("LookupField") = String.Empty
                        dtFields.Rows.Add(row)
                    End If
                    i += 1
                End While
            End If

            ' The LookupField column's drop-down is cleared so it holds only the lookup table's
            ' fields built below.
            Dim vlFields As GridEXValueListItemCollection = Me.gridexLinkedFields.RootTable.Columns("LookupField").ValueList
            vlFields.Clear()
            ' nControl is reused, now holding the lookup table name.
            nControl = cControl.ACTLookupTable.ToUpper
            If nControl = "CONTACT" Then
                Dim baseCFieldDescriptors As DBFieldDescriptor() = HostFramework.Contacts.GetFieldDescriptors()
                Dim i As Integer = 0
                While i < baseCFieldDescriptors.Length
                    Dim baseFieldDescriptor As BaseFieldDescriptor = baseCFieldDescriptors(i)
                    Dim c_Field As ContactFieldDescriptor = baseFieldDescriptor
                    ' Unlike the rows above, the lookup choices include read-only fields, since
                    ' they are only read from.
                    If c_Field.Alias <> Nothing Then
                        vlFields.Add(New GridEXValueListItem(c_Field.Alias, c_Field.Alias))
                    Else
                        vlFields.Add(New GridEXValueListItem(c_Field.DisplayName, c_Field.DisplayName))
                    End If
                    i += 1
                End While
                ' CONTACTID is offered as an extra choice for contact lookups only.
                vlFields.Add(New GridEXValueListItem("CONTACTID", "CONTACTID"))
            ElseIf nControl = "COMPANY" Then
                Dim baseCFieldDescriptors As CompanyFieldDescriptor() = HostFramework.Companies.GetCompanyFieldDescriptors()
                Dim i As Integer = 0
                While i < baseCFieldDescriptors.Length
                    Dim baseFieldDescriptor As CompanyFieldDescriptor = baseCFieldDescriptors(i)
                    Dim c_Field As CompanyFieldDescriptor = baseFieldDescriptor
                    If c_Field.Alias <> Nothing Then
                        vlFields.Add(New GridEXValueListItem(c_Field.Alias, c_Field.Alias))
                    Else
                        vlFields.Add(New GridEXValueListItem(c_Field.DisplayName, c_Field.DisplayName))
                    End If
                    i += 1
                End While
            ElseIf nControl = "GROUP" Then
                Dim baseCFieldDescriptors As GroupFieldDescriptor() = HostFramework.Groups.GetGroupFieldDescriptors()
                Dim i As Integer = 0
                While i < baseCFieldDescriptors.Length
                    Dim baseFieldDescriptor As GroupFieldDescriptor = baseCFieldDescriptors(i)
                    Dim c_Field As GroupFieldDescriptor = baseFieldDescriptor
                    If c_Field.Alias <> Nothing Then
                        vlFields.Add(New GridEXValueListItem(c_Field.Alias, c_Field.Alias))
                    Else
                        vlFields.Add(New GridEXValueListItem(c_Field.DisplayName, c_Field.DisplayName))
                    End If
                    i += 1
                End While
            ElseIf nControl = "OPPORTUNITY" Then
                Dim baseCFieldDescriptors As MutableEntityFieldDescriptor() = HostFramework.Opportunities.GetMutableEntityFieldDescriptors()
                Dim i As Integer = 0
                While i < baseCFieldDescriptors.Length
                    Dim c_Field As MutableEntityFieldDescriptor = baseCFieldDescriptors(i)
                    If c_Field.Alias <> Nothing Then
                        vlFields.Add(New GridEXValueListItem(c_Field.Alias, c_Field.Alias))
                    Else
                        vlFields.Add(New GridEXValueListItem(c_Field.DisplayName, c_Field.DisplayName))
                    End If
                    i += 1
                End While
            ElseIf nControl = "ACT! Product List".ToUpper OrElse nControl = "PRODUCTS".ToUpper Then
                vlFields.Add(New GridEXValueListItem("Name", "Name"))
                vlFields.Add(New GridEXValueListItem("ItemNumber", "ItemNumber"))
                vlFields.Add(New GridEXValueListItem("Price", "Price"))
                vlFields.Add(New GridEXValueListItem("Cost", "Cost"))
            Else
                Dim mutableEntityManager As MutableEntityManager = CustomSubEntity.GetEntityManager(HostFramework, cControl.ACTLookupTable)
                Dim baseCFieldDescriptors As DBFieldDescriptor() = mutableEntityManager.GetFieldDescriptors()
                Dim i As Integer = 0
                While i < baseCFieldDescriptors.Length
                    Dim baseFieldDescriptor As BaseFieldDescriptor = baseCFieldDescriptors(i)
                    Dim c_Field As CustomEntityFieldDescriptor = baseFieldDescriptor
                    If c_Field.Alias <> Nothing Then
                        vlFields.Add(New GridEXValueListItem(c_Field.Alias, c_Field.Alias))
                    Else
                        vlFields.Add(New GridEXValueListItem(c_Field.DisplayName, c_Field.DisplayName))
                    End If
                    i += 1
                End While
            End If
            ' sort the list.
            vlFields.Sort()

        Catch ex As Exception
            ' Logged with a fixed tag; the constructor goes on to bind and parse whatever was
            ' built.
            LogError.Write(ex, "EditorLinkedFields: Add ValueList")
        End Try

        ' Bound only after all rows are added, so the grid shows the complete list.
        Me.gridexLinkedFields.SetDataBinding(Me.dtFields, "")

        ' Parse the CurrentValue String and set the list values.
        For iCt As Integer = 0 To Split(CurrentValue, ";").Length - 1
            ' Example: "Name:Company Name;Price:Cost;" splits into "Name:Company Name",
            ' "Price:Cost" and a trailing "", which has no colon and is skipped. Part 0 is the
            ' lookup field and part 1 the custom field, so the row whose CustomField is "Cost"
            ' gets LookupField "Price". A pair whose custom field has no row changes nothing.
            If Split(CurrentValue, ";")(iCt).ToString.Contains(":") Then
                For Each drdataRow In Me.dtFields.Rows
                    If drdataRow.Item("CustomField") = Split(Split(CurrentValue, ";")(iCt), ":")(1) Then
                        drdataRow.Item("LookupField") = Split(Split(CurrentValue, ";")(iCt), ":")(0)
                    End If
                Next
            End If
        Next

    End Sub

#End Region

#Region " ShowDialog "

    ''' <summary>
    ''' Shadows the base method only to pass the call on; it returns once OK or Cancel hides the
    ''' form.
    ''' </summary>
    Public Shadows Function ShowDialog() As DialogResult

        Return MyBase.ShowDialog()

    End Function

#End Region

#Region " Get string from the data table "

    ''' <summary>
    ''' For each row with a chosen lookup field it appends "lookup:custom;". For example, rows
    ''' Company Name→Name and Cost→Price give "Name:Company Name;Price:Cost;", which the constructor
    ''' can parse back. With no pairs chosen it returns an empty string.
    ''' </summary>
    Public Function GetFieldsString() As String
        Try

            Dim strFields As String = String.Empty
            For Each drRow As DataRow In Me.dtFields.Rows
                ' Rows can hold either DBNull or an empty string when nothing is chosen, so both
                ' cases are skipped.
                If drRow("LookupField") IsNot DBNull.Value Then
                    If Not drRow("LookupField") = String.Empty Then
                        strFields = strFields + drRow("LookupField") + ":" + drRow("CustomField") + ";"
                    End If
                End If

            Next

            Return strFields
        Catch ex As Exception
            ' An error is logged and gives the same empty string as having no pairs.
            LogError.Write(ex, "")
        End Try
        Return String.Empty

    End Function


#End Region

#Region " Button OK "

    Private Sub ButtonOK_Click(ByVal sender As System.Object, ByVal e As EventArgs) _
                                Handles ButtonOK.Click

        ' Hide rather than Close keeps the form and dtFields available, so GetFieldsString can be
        ' called afterwards.
        Me.IsCanceled = False
        Me.Hide()

    End Sub

#End Region

#Region " Button Cancel"

    Private Sub ButtonCancel_Click(ByVal sender As System.Object, ByVal e As EventArgs) _
                                Handles ButtonCancel.Click

        ' Edits already made stay in dtFields, so the caller has to check IsCanceled before using
        ' GetFieldsString.
        Me.IsCanceled = True
        Me.Hide()

    End Sub

#End Region

End Class
