Imports Act.Framework.Database
Imports Gallanex.Common.Classes

' PopulateFields, which the wizard calls when the table changes and after a field is added, is in no
' folder: written here from its callers (as wzdSelectField's, whose list and table choice this wizard has too).
Partial Public Class wzdListOfComponents

    ''' <summary>
    ''' Fills the field list with the fields of the table chosen in cboTableType (contact, company,
    ''' group or opportunity): every field, or, when the wizard is not for all fields, only the fields
    ''' of the wanted data type. Each item shows and returns the field's display name, the name the
    ''' components look their field up by; the list is sorted and the first field is selected.
    ''' </summary>
    Private Sub PopulateFields()
        Try
            Me.lstFields.Items.Clear()
            Me.lstFields.DisplayMember = "Name"
            If Me.cboTableType.SelectedItem Is Nothing Then Return

            Dim descriptors() As Act.Framework.ComponentModel.DBFieldDescriptor = Nothing
            Select Case CType(CInt(CType(Me.cboTableType.SelectedItem, Objects.ObjectNamed).Value), Classes.ACTData.ACTTableName)
                Case Classes.ACTData.ACTTableName.Contact
                    descriptors = Me.HostFramework.Contacts.GetFieldDescriptors()
                Case Classes.ACTData.ACTTableName.Company
                    descriptors = Me.HostFramework.Companies.GetFieldDescriptors()
                Case Classes.ACTData.ACTTableName.Group
                    descriptors = Me.HostFramework.Groups.GetFieldDescriptors()
                Case Classes.ACTData.ACTTableName.Opportunity
                    descriptors = Me.HostFramework.Opportunities.GetFieldDescriptors()
            End Select
            If descriptors Is Nothing Then Return

            For Each descriptor As Act.Framework.ComponentModel.DBFieldDescriptor In descriptors
                If Me.lAllFields OrElse descriptor.ACTFieldType = Me.FieldDataType Then
                    Me.lstFields.Items.Add(New Objects.ObjectNamed(descriptor.DisplayName, descriptor.DisplayName))
                End If
            Next
            Me.lstFields.SortOrder = SortOrder.Ascending
            If Me.lstFields.Items.Count > 0 Then Me.lstFields.SelectedIndex = 0
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "wzdListOfComponents:PopulateFields")
        End Try
    End Sub

End Class
