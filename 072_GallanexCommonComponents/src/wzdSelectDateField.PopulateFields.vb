Imports Gallanex.Common.Classes.Objects

' PopulateFields, which the date wizard calls when the table changes and after a field is added, is
' in no folder: written here from its callers, as the field wizard's.
Partial Public Class wzdSelectDateField

    ''' <summary>
    ''' Fills the field list with the fields of the table chosen in cboTableType (contact, company,
    ''' group or opportunity): every field, or, when the wizard is not for all fields, only the fields
    ''' of the wanted data type. Each item shows and returns the field's display name (GetFieldName);
    ''' the list is sorted and the first field is selected.
    ''' </summary>
    Private Sub PopulateFields()
        Try
            Me.lstFields.Items.Clear()
            Me.lstFields.DisplayMember = "Name"
            If Me.cboTableType.SelectedItem Is Nothing Then Return

            Dim descriptors() As Act.Framework.ComponentModel.DBFieldDescriptor = Nothing
            Select Case Me.GetTableName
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
                If Me.lAllFields OrElse descriptor.ACTFieldType = Me.FieldDataType Then
                    Me.lstFields.Items.Add(New ObjectNamed(descriptor.DisplayName, descriptor.DisplayName))
                End If
            Next
            Me.lstFields.SortOrder = SortOrder.Ascending
            If Me.lstFields.Items.Count > 0 Then Me.lstFields.SelectedIndex = 0
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "wzdSelectDateField:PopulateFields")
        End Try
    End Sub

End Class
