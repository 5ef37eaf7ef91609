''' <summary>
''' A dialog for choosing fields and setting their order. The constructor fills the left list from
''' the given collection and leaves the right list empty. Add or a double-click on the left list
''' puts the selected entry into the right list, while Remove or a double-click on the right list
''' takes it out again. Up and Down move the selected entry in the right list. Every handler ends in
''' UpdateButtonsUI, so the four buttons follow the current selections.
''' </summary>
Public Class frmAddTable

    Public Sub New(ByVal objCollection As System.Windows.Forms.ListBox.ObjectCollection)
        Me.InitializeComponent()

        ' Both lists show each item's Name property.
        Me.listBoxFieldsSelected.DisplayMember = "Name"
        Me.listBoxFieldsSelected.ValueMember = "Value"

        Me.listBoxFields.DisplayMember = "Name"
        Me.listBoxFields.ValueMember = "Value"

        ' The right list starts empty.
        Me.listBoxFields.Items.AddRange(objCollection)

    End Sub


    Private Sub listBoxFields_DoubleClick() Handles listBoxFields.DoubleClick
    End Sub

    Private Sub listBoxFields_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles listBoxFields.DoubleClick
        If listBoxFields.SelectedItem IsNot Nothing Then
            ' The item stays in the left list, so adding it again creates duplicates in the right
            ' list.
            listBoxFieldsSelected.Items.Add(listBoxFields.SelectedItem)
        End If
        Me.UpdateButtonsUI()
    End Sub

    Private Sub listBoxFieldsSelected_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles listBoxFieldsSelected.DoubleClick
        If listBoxFieldsSelected.SelectedIndex > -1 Then
            ' Removal is by position, so with duplicates only the selected copy goes.
            listBoxFieldsSelected.Items.RemoveAt(listBoxFieldsSelected.SelectedIndex)
        End If
        Me.UpdateButtonsUI()
    End Sub

    Private Sub uiBtnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnAdd.Click
        If listBoxFields.SelectedItem IsNot Nothing Then
            listBoxFieldsSelected.Items.Add(listBoxFields.SelectedItem)
        End If
        Me.UpdateButtonsUI()
    End Sub

    Private Sub uiBtnremove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnremove.Click
        If listBoxFieldsSelected.SelectedIndex > -1 Then
            listBoxFieldsSelected.Items.RemoveAt(listBoxFieldsSelected.SelectedIndex)
        End If
        Me.UpdateButtonsUI()
    End Sub

    Private Sub listBoxFields_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles listBoxFields.SelectedIndexChanged
        Me.UpdateButtonsUI()
    End Sub

    Private Sub listBoxFieldsSelected_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles listBoxFieldsSelected.SelectedIndexChanged
        Me.UpdateButtonsUI()
    End Sub

    Private Sub UpdateButtonsUI()
        Me.uiBtnAdd.Enabled = (Me.listBoxFields.SelectedIndex > -1)
        Me.uiBtnremove.Enabled = (Me.listBoxFieldsSelected.SelectedIndex > -1)
        ' With 3 items and index 2 selected, 2+1 equals 3 and Down is disabled. With no selection,
        ' -1+1 is 0, so Down stays enabled unless the list is empty.
        Me.uiBtnDown.Enabled = ((Me.listBoxFieldsSelected.SelectedIndex + 1) <> Me.listBoxFieldsSelected.Items.Count)
        ' With no selection the index is -1, and -1 is not 0, so Up stays enabled.
        Me.uiBtnUp.Enabled = (Me.listBoxFieldsSelected.SelectedIndex <> 0)
    End Sub

    Private Sub uiBtnUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnUp.Click
        Try
            Dim tmp As Objects.ObjectMergeField = CType(Me.listBoxFieldsSelected.SelectedItem, Objects.ObjectMergeField)
            Dim idx As Integer = Me.listBoxFieldsSelected.SelectedIndex
            Me.listBoxFieldsSelected.Items.RemoveAt(idx)
            ' An item at index 2 is removed and reinserted at 1.
            Me.listBoxFieldsSelected.Items.Insert(idx - 1, tmp)
            ' Reselecting the item raises SelectedIndexChanged, which refreshes the buttons.
            Me.listBoxFieldsSelected.SelectedItem = tmp
        Catch ex As Exception
            ' Failures are logged under the handler's name and are not shown to the user.
            CytaRo.LogError.Write(ex, "uiBtnUp_Click")
        End Try
    End Sub

    Private Sub uiBtnDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnDown.Click
        Try
            Dim tmp As Objects.ObjectMergeField = CType(Me.listBoxFieldsSelected.SelectedItem, Objects.ObjectMergeField)
            Dim idx As Integer = Me.listBoxFieldsSelected.SelectedIndex
            Me.listBoxFieldsSelected.Items.RemoveAt(idx)
            ' Removal shrinks the list first. With 4 items and index 1 selected, 3 remain and the
            ' item goes to index 2.
            Me.listBoxFieldsSelected.Items.Insert(idx + 1, tmp)
            Me.listBoxFieldsSelected.SelectedItem = tmp
        Catch ex As Exception
            CytaRo.LogError.Write(ex, "uiBtnDown_Click")
        End Try
    End Sub
End Class
