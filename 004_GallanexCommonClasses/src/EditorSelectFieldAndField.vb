' Shows one list of contact field descriptors and one of text-typed custom sub-entity field
' descriptors, so a caller can read back one chosen field name from each. The constructor stores
' the framework and entity name, then fills both lists. The two read-only properties return the
' selected item's alias, or its display name when the alias equals Nothing, or an empty string
' when nothing is selected. Population errors are logged rather than thrown, so a list may be left
' partly filled.
Imports Act.UI
Imports Act.Framework
Imports Act.Framework.Contacts
Imports Act.Framework.CustomEntities
Imports Act.Framework.Database
Imports Gallanex.Common.Utilities


Public Class EditorSelectFieldAndField
    Private HostFramework As ActFramework
    Private Entityname As String

    Public ReadOnly Property GetFieldNameContact() As String
        Get
            If lstFieldsContact.SelectedItem IsNot Nothing Then
                ' IIf evaluates all of its arguments, so both DisplayName and Alias are read
                ' late-bound on every call, whichever one is returned.
                Return IIf(lstFieldsContact.SelectedItem.Alias = Nothing, _
                           lstFieldsContact.SelectedItem.DisplayName, _
                           lstFieldsContact.SelectedItem.Alias)
            Else : Return String.Empty
            End If
        End Get
    End Property

    Public ReadOnly Property GetFieldNameCustom() As String
        Get
            If lstFieldsCustom.SelectedItem IsNot Nothing Then
                Return IIf(lstFieldsCustom.SelectedItem.Alias = Nothing, _
                           lstFieldsCustom.SelectedItem.DisplayName, _
                           lstFieldsCustom.SelectedItem.Alias)
            Else : Return String.Empty
            End If
        End Get
    End Property

    Public Sub New(ByVal HostApplication As ActApplication, ByVal HostFramework As ActFramework, ByVal Entityname As String)
        ' This call is required by the designer.
        InitializeComponent()
        ' Both fields must be set before the populate calls, which read HostFramework, and
        ' Entityname for the custom list.
        Me.HostFramework = HostFramework
        Me.Entityname = Entityname
        PopulateContactFields()
        PopulateCustomFields()
     
    End Sub

    Public Sub PopulateContactFields()
        Try
            Dim selectedContactfield As ContactFieldDescriptor = Nothing
            lstFieldsContact.DataSource = Nothing

            For Each Field As ContactFieldDescriptor In HostFramework.Contacts.GetFieldDescriptors
                lstFieldsContact.Items.Add(Field)
                ' The contact full-name field is remembered so it can be preselected instead of
                ' the first entry.
                If Field.Name = "TBL_CONTACT.FULLNAME" Then
                    selectedContactfield = Field
                End If
            Next
            lstFieldsContact.DisplayMember = "DisplayName"
            lstFieldsContact.ValueMember = "Value"
            ' With no full-name field the first item is selected; on an empty list that assignment
            ' throws and the catch below logs it.
            If selectedContactfield IsNot Nothing Then
                lstFieldsContact.SelectedItem = selectedContactfield
                lstFieldsContact.SelectedValue = selectedContactfield
            Else : lstFieldsContact.SelectedIndex = 0
            End If
        Catch ex As Exception
            LogError.Write(ex, "PopulateContactFields:Populate_ContactFields")
        End Try
    End Sub
    Public Sub PopulateCustomFields()
        Try
            lstFieldsCustom.DataSource = Nothing
            ' With no entity name the custom list stays empty and nothing in it is selected.
            If Not Entityname Is Nothing Then
                Dim edesc As Object = CustomSubEntity.GetCustomEntityDescriptor(HostFramework, Entityname)
                If edesc IsNot Nothing Then
                    Dim cse As CustomSubEntityManager(Of CustomSubEntityGallanex) = HostFramework.CustomEntities.GetSubEntityManager(Of CustomSubEntityGallanex)(edesc)
                    If cse IsNot Nothing Then
                        For Each ced As CustomEntityFieldDescriptor In cse.GetCustomEntityFieldDescriptors
                            ' Only descriptors whose field type is Text are offered.
                            If ced.ACTFieldType = FieldDataType.Text Then
                                lstFieldsCustom.Items.Add(ced)
                            End If
                        Next
                    End If
                End If
                lstFieldsCustom.DisplayMember = "DisplayName"
                lstFieldsCustom.ValueMember = "Value"
                ' This runs even when no descriptor or manager was found, so an empty list throws
                ' here and is logged.
                lstFieldsCustom.SelectedIndex = 0
            End If

        Catch ex As Exception
            LogError.Write(ex, "PopulateCustomFields")
        End Try
    End Sub

#Region " Control Event Handlers "

    Private Sub uiBtnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles uiBtnOK.Click

    End Sub

#End Region

End Class
