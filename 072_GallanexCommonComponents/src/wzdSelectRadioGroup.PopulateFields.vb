Imports Act.Framework.Database

' PopulateFields, which the wizard calls when it opens and after a field is added, is in no folder:
' written here from its callers.
Partial Public Class wzdSelectRadioGroup

    ''' <summary>
    ''' Fills the field list with the fields of the wanted data type: those of the custom table when
    ''' the wizard has its entity manager, else those of the ACT! table (contact, company, group or
    ''' opportunity, by either name). Each item shows and returns the field's display name, the name
    ''' the radio group looks its field up by; the field the wizard was opened for is selected, else
    ''' the first.
    ''' </summary>
    Private Sub PopulateFields()
        Try
            Me.lstFields.Items.Clear()
            Me.lstFields.DisplayMember = "Name"

            Dim descriptors() As Act.Framework.ComponentModel.DBFieldDescriptor = Nothing
            If Me.EntityManager IsNot Nothing Then
                descriptors = Me.EntityManager.GetFieldDescriptors()
            Else
                Select Case Me.ACTTableName
                    Case Gallanex.Common.Classes.ACTData.ACTTableName.Contact, Gallanex.Common.Classes.ACTData.ACTTableName.Contacts
                        descriptors = Me.HostFramework.Contacts.GetFieldDescriptors()
                    Case Gallanex.Common.Classes.ACTData.ACTTableName.Company, Gallanex.Common.Classes.ACTData.ACTTableName.Companies
                        descriptors = Me.HostFramework.Companies.GetFieldDescriptors()
                    Case Gallanex.Common.Classes.ACTData.ACTTableName.Group, Gallanex.Common.Classes.ACTData.ACTTableName.Groups
                        descriptors = Me.HostFramework.Groups.GetFieldDescriptors()
                    Case Gallanex.Common.Classes.ACTData.ACTTableName.Opportunity, Gallanex.Common.Classes.ACTData.ACTTableName.Opportunities
                        descriptors = Me.HostFramework.Opportunities.GetFieldDescriptors()
                End Select
            End If
            If descriptors Is Nothing Then Return

            For Each descriptor As Act.Framework.ComponentModel.DBFieldDescriptor In descriptors
                If descriptor.ACTFieldType = Me.FieldDataType Then
                    Me.lstFields.Items.Add(New Gallanex.Common.Classes.Objects.ObjectNamed(descriptor.DisplayName, descriptor.DisplayName))
                End If
            Next
            Me.lstFields.SortOrder = SortOrder.Ascending
            If Me.lstFields.Items.Count = 0 Then Return
            Me.lstFields.SelectedIndex = 0
            For i As Integer = 0 To Me.lstFields.Items.Count - 1
                If String.Equals(CStr(CType(Me.lstFields.Items(i), Gallanex.Common.Classes.Objects.ObjectNamed).Value), Me.FieldName, StringComparison.OrdinalIgnoreCase) Then
                    Me.lstFields.SelectedIndex = i
                    Exit For
                End If
            Next
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "wzdSelectRadioGroup:PopulateFields")
        End Try
    End Sub

End Class
