' PopulateFields, which the wizard calls when another table is picked and after a field is added, is in
' no folder: written here from its callers.
Partial Public Class wzdSelectToggleField

    ''' <summary>
    ''' Fills the field list with the fields of the wanted data type of the table picked in cboTableType
    ''' (contact, company, group or opportunity). Each item shows the field's display name and returns its
    ''' column name (GetFieldName), as the custom-table fields the constructor lists do; the first is selected.
    ''' </summary>
    Private Sub PopulateFields()
        Try
            Me.lstFields.Items.Clear()
            If Me.cboTableType.SelectedItem Is Nothing Then Return

            Dim descriptors() As Act.Framework.ComponentModel.DBFieldDescriptor = Nothing
            Select Case CInt(Me.cboTableType.SelectedItem.Value)
                Case Gallanex.Common.Classes.ACTData.ACTTableName.Contact
                    descriptors = Me.HostFramework.Contacts.GetFieldDescriptors()
                Case Gallanex.Common.Classes.ACTData.ACTTableName.Company
                    descriptors = Me.HostFramework.Companies.GetFieldDescriptors()
                Case Gallanex.Common.Classes.ACTData.ACTTableName.Group
                    descriptors = Me.HostFramework.Groups.GetFieldDescriptors()
                Case Gallanex.Common.Classes.ACTData.ACTTableName.Opportunity
                    descriptors = Me.HostFramework.Opportunities.GetFieldDescriptors()
            End Select
            If descriptors Is Nothing Then Return

            For Each descriptor As Act.Framework.ComponentModel.DBFieldDescriptor In descriptors
                If descriptor.ACTFieldType = Me.FieldDataType Then
                    Me.lstFields.Items.Add(New Gallanex.Common.Utilities.Objects.ObjectNamed(descriptor.ColumnName, descriptor.DisplayName))
                End If
            Next
            If Me.lstFields.Items.Count > 0 Then Me.lstFields.SelectedIndex = 0
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "wzdSelectToggleField:PopulateFields")
        End Try
    End Sub

End Class
