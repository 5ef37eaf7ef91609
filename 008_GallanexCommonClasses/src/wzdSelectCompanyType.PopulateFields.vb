' PopulateFields, which the wizard's constructor calls, is in no folder: written here from its callers (the
' field getters of the wizard and Components' ContactByType, which reads them back).
Partial Public Class wzdSelectCompanyType

    ''' <summary>
    ''' Fills the company field list (GetFieldName: the chosen field's display name) and the three
    ''' column boxes (GetField1Name..GetField3Name: the chosen field's display name) with the company
    ''' fields, sorted; each column box selects the column name it was given, else its first field.
    ''' </summary>
    Private Sub PopulateFields()
        Try
            Me.lstFields.Items.Clear()
            Me.lstFields.DisplayMember = "Name"
            Me.cboField1.Items.Clear()
            Me.cboField2.Items.Clear()
            Me.cboField3.Items.Clear()
            If Me.HostFramework Is Nothing Then Return

            Dim names As New List(Of String)
            For Each descriptor As Act.Framework.Companies.CompanyFieldDescriptor In Me.HostFramework.Companies.GetCompanyFieldDescriptors()
                If Not names.Contains(descriptor.DisplayName) Then names.Add(descriptor.DisplayName)
            Next
            names.Sort(StringComparer.CurrentCultureIgnoreCase)

            For Each name As String In names
                Me.lstFields.Items.Add(New Objects.ObjectNamed(name, name))
                Me.cboField1.Items.Add(name, name)
                Me.cboField2.Items.Add(name, name)
                Me.cboField3.Items.Add(name, name)
            Next
            If Me.lstFields.Items.Count > 0 Then Me.lstFields.SelectedIndex = 0

            SelectColumn(Me.cboField1, mColumn1Name)
            SelectColumn(Me.cboField2, mColumn2Name)
            SelectColumn(Me.cboField3, mColumn3Name)
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "wzdSelectCompanyType:PopulateFields")
        End Try
    End Sub

    Private Shared Sub SelectColumn(ByVal box As Janus.Windows.EditControls.UIComboBox, ByVal columnName As String)
        If box.Items.Count = 0 Then Return
        box.SelectedIndex = 0
        For i As Integer = 0 To box.Items.Count - 1
            If String.Equals(CType(box.Items(i), Janus.Windows.EditControls.UIComboBoxItem).Text, columnName, StringComparison.OrdinalIgnoreCase) Then
                box.SelectedIndex = i
                Exit For
            End If
        Next
    End Sub

End Class
