''' <summary>
''' Shows a list of the field display names for one table (contact, company, group or opportunity)
''' so a user can pick one, and the caller then reads the pick through GetFieldName. The list is
''' filled once, from the constructor, using the framework's field descriptors for the table given,
''' and its first entry is preselected.
''' </summary>
Public Class wzdSelectField

    Private HostApplication As Act.UI.ActApplication

    Private HostFramework As Act.Framework.ActFramework

    Private ACTTableName As ACTData.ACTTableName


    Public ReadOnly Property GetFieldName() As String

        Get
            ' Each item's value is the field's display name. With an empty list nothing is
            ' selected, so SelectedItem is Nothing and this throws.
            Return lstFields.SelectedItem.value.ToString()
        End Get

    End Property

    Public Sub New(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework, ByVal ACTTableName As ACTData.ACTTableName)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        Me.HostApplication = HostApplication

        Me.HostFramework = HostFramework

        Me.ACTTableName = ACTTableName

        ' This must run after InitializeComponent and after the three fields are set, because it
        ' uses lstFields, HostFramework and ACTTableName.
        PopulateFields()

    End Sub

    Private Sub PopulateFields()

        Try

            lstFields.Items.Clear()

            ' Any other table value matches no case and leaves the list empty.
            Select Case Me.ACTTableName

                Case ACTData.ACTTableName.TBL_CONTACT

                    For Each sf In HostFramework.Contacts.GetFieldDescriptors

                        Dim f As Act.Framework.Contacts.ContactFieldDescriptor = CType(sf, Act.Framework.Contacts.ContactFieldDescriptor)

                        ' The display name is the item's value and text, and every item shows
                        ' image index 0.
                        lstFields.Items.Add(New DevExpress.XtraEditors.Controls.ImageListBoxItem(f.DisplayName, 0))

                    Next

                Case ACTData.ACTTableName.TBL_COMPANY

                    For Each sf In HostFramework.Companies.GetFieldDescriptors

                        Dim f As Act.Framework.Companies.CompanyFieldDescriptor = CType(sf, Act.Framework.Companies.CompanyFieldDescriptor)

                        lstFields.Items.Add(New DevExpress.XtraEditors.Controls.ImageListBoxItem(f.DisplayName, 0))

                    Next

                Case ACTData.ACTTableName.TBL_GROUP

                    For Each sf In HostFramework.Groups.GetFieldDescriptors

                        Dim f As Act.Framework.Groups.GroupFieldDescriptor = CType(sf, Act.Framework.Groups.GroupFieldDescriptor)

                        lstFields.Items.Add(New DevExpress.XtraEditors.Controls.ImageListBoxItem(f.DisplayName, 0))

                    Next

                Case ACTData.ACTTableName.TBL_OPPORTUNITY

                    ' These descriptors are used as returned, with no cast.
                    For Each f In HostFramework.Opportunities.GetFieldDescriptors

                        lstFields.Items.Add(New DevExpress.XtraEditors.Controls.ImageListBoxItem(f.DisplayName, 0))

                    Next

            End Select

            ' Preselecting the first item gives GetFieldName a selection even if the user picks
            ' nothing.
            If lstFields.Items.Count > 0 Then

                lstFields.SelectedIndex = 0

            End If

        Catch ex As Exception

            ' On failure, any items already added stay in the list.
            MessageBox.Show(ex.Message, "frmSelectCustomField:lstFields", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

    End Sub

End Class
