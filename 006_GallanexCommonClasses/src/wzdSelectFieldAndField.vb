' Shows a dialog with two list boxes: one lists every contact field descriptor from the framework,
' and the other lists the qualifying fields of the custom sub-entity named at construction. The
' constructor stores the framework and entity name before filling the lists, because both fill
' routines read them. Callers then read the two properties to get each selection as its alias, or
' as its display name when no alias is set, and as an empty string when nothing is selected.
Imports Gallanex.Common.Utilities
Imports Act.UI
Imports Act.Framework
Imports Act.Framework.Contacts
Imports Act.Framework.MutableEntities
Imports Act.Framework.Database
Imports Act.Framework.CustomEntities
Imports System.ComponentModel
Imports Gallanex.Common.UI

Public Class wzdSelectFieldAndField
    Inherits CustomControls.FormGallanex
    Private HostFramework As Act.Framework.ActFramework
    Private Entityname As String
    Public ReadOnly Property GetFieldNameContact() As String
        Get
            If lstFieldsContact.SelectedItem IsNot Nothing Then
                ' In VB, comparing a string to Nothing is true for Nothing and for an empty
                ' string, so a blank alias also falls back to the display name.
                Return IIf(lstFieldsContact.SelectedItem.Alias = Nothing, lstFieldsContact.SelectedItem.DisplayName, lstFieldsContact.SelectedItem.Alias)
            Else
                Return String.Empty
            End If
        End Get
    End Property
    Public ReadOnly Property GetFieldNameCustom() As String
        Get
            If lstFieldsCustom.SelectedItem IsNot Nothing Then
                Return IIf(lstFieldsCustom.SelectedItem.Alias = Nothing, lstFieldsCustom.SelectedItem.DisplayName, lstFieldsCustom.SelectedItem.Alias)
            Else
                Return String.Empty
            End If
        End Get
    End Property
    Sub New(ByVal HostApplication As ActApplication, ByVal HostFramework As ActFramework, ByVal Entityname As String)
        InitializeComponent()
        Me.HostFramework = HostFramework
        Me.Entityname = Entityname
        'populate contact fields
        PopulateContactFields()

        'populate custom fields
        PopulateCustomFields()
    End Sub
    Public Sub PopulateContactFields()
        Try
            Dim sel_field As ContactFieldDescriptor = Nothing
            ' Items cannot be added while a DataSource is bound, so the binding is cleared first.
            lstFieldsContact.DataSource = Nothing
            ' Iterate through the fields
            For Each f As ContactFieldDescriptor In HostFramework.Contacts.GetFieldDescriptors
                lstFieldsContact.Items.Add(f)
                ' Remembers the full-name field so that it becomes the default selection; without
                ' it the first item is chosen.
                If f.Name = "TBL_CONTACT.FULLNAME" Then sel_field = f
            Next
            lstFieldsContact.DisplayMember = "DisplayName"
            lstFieldsContact.ValueMember = "Value"
            If sel_field IsNot Nothing Then
                lstFieldsContact.SelectedItem = sel_field
                lstFieldsContact.SelectedValue = sel_field
            Else
                ' With no descriptors this index is out of range; the exception reaches the catch
                ' below and is only logged.
                lstFieldsContact.SelectedIndex = 0
            End If
        Catch ex As Exception
            LogError.Write(ex, "PopulateContactFields:Populate_ContactFields")
        End Try
    End Sub
    Public Sub PopulateCustomFields()
        Try
            lstFieldsCustom.DataSource = Nothing
            ' Without an entity name the custom list stays empty and nothing is selected.
            If Entityname IsNot Nothing Then
                Dim cv = CustomSubEntity.GetCustomEntityDescriptor(HostFramework, Entityname)
                If cv IsNot Nothing Then
                    Dim csm = CType(HostFramework.CustomEntities.GetSubEntityManager(Of CustomSubEntityGallanex)(cv), CustomSubEntityManager(Of CustomSubEntityGallanex))
                    If csm IsNot Nothing Then
                        Dim fields = csm.GetCustomEntityFieldDescriptors()
                        For Each field In fields
                            ' Only fields whose ACTFieldType equals enum value 1 are listed.
                            If field.ACTFieldType = CType(1, FieldDataType) Then
                                lstFieldsCustom.Items.Add(field)
                            End If
                        Next
                    End If
                End If
                lstFieldsCustom.DisplayMember = "DisplayName"
                lstFieldsCustom.ValueMember = "Value"
                ' If the lookup found nothing or no field passed the filter, this throws, and the
                ' error is logged with nothing selected.
                lstFieldsCustom.SelectedIndex = 0
            End If
        Catch ex As Exception
            LogError.Write(ex, "PopulateCustomFields")
        End Try
    End Sub
    Private Sub uiBtnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnOK.Click
    End Sub
End Class
