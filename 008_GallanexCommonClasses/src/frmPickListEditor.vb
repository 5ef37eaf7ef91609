Imports Act.Framework
Imports Act.Framework.PickLists

''' <summary>
''' The pick-list editor the field controls and the field definition form open (no folder holds it;
''' written from its callers): the entries of a pick list, added, changed, removed and moved; OK
''' writes them to the database (PickListManager.UpdatePickList). In create mode (no list given) the
''' new list's name is asked for first.
''' </summary>
Public Class frmPickListEditor
    Inherits System.Windows.Forms.Form

    Private ReadOnly HostFramework As ActFramework
    Private _pickList As PickList
    Private ReadOnly isNew As Boolean

    Friend WithEvents txtName As New TextBox()
    Friend WithEvents lstItems As New ListBox()
    Friend WithEvents txtItem As New TextBox()
    Friend WithEvents txtDescription As New TextBox()
    Friend WithEvents btnAdd As New Button()
    Friend WithEvents btnChange As New Button()
    Friend WithEvents btnRemove As New Button()
    Friend WithEvents btnUp As New Button()
    Friend WithEvents btnDown As New Button()
    Friend WithEvents btnOK As New Button()
    Friend WithEvents btnCancel As New Button()

    ''' <param name="hostFramework">The database the list is written to.</param>
    ''' <param name="pickList">The list edited; Nothing to create a new one.</param>
    ''' <param name="pickListName">The name a new list starts with.</param>
    ''' <param name="createNew">True to create a new list.</param>
    Public Sub New(ByVal hostFramework As ActFramework, ByVal pickList As PickList, ByVal pickListName As String, ByVal createNew As Boolean)
        Me.HostFramework = hostFramework
        _pickList = pickList
        isNew = createNew OrElse pickList Is Nothing
        InitializeComponent()
        If _pickList IsNot Nothing Then
            txtName.Text = _pickList.Name
            For Each item As PickListItem In _pickList.Items
                lstItems.Items.Add(New PickListItem(item.Value, item.Description))
            Next
        Else
            txtName.Text = pickListName
        End If
        txtName.ReadOnly = Not isNew
    End Sub

    ''' <summary>The list as written (Nothing until OK).</summary>
    Public ReadOnly Property PickList As PickList
        Get
            Return _pickList
        End Get
    End Property

    Private Sub InitializeComponent()
        Me.Text = "Edit Pick List"
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.StartPosition = FormStartPosition.CenterParent
        Me.MinimizeBox = False
        Me.MaximizeBox = False
        Me.ClientSize = New Size(420, 330)
        Dim lblName As New Label() With {.Text = "Name:", .Location = New Point(10, 13), .AutoSize = True}
        txtName.SetBounds(90, 10, 220, 20)
        lstItems.SetBounds(10, 40, 300, 200)
        Dim lblItem As New Label() With {.Text = "Entry:", .Location = New Point(10, 253), .AutoSize = True}
        txtItem.SetBounds(90, 250, 220, 20)
        Dim lblDescription As New Label() With {.Text = "Description:", .Location = New Point(10, 279), .AutoSize = True}
        txtDescription.SetBounds(90, 276, 220, 20)
        Dim y As Integer = 40
        For Each b As Button In New Button() {btnAdd, btnChange, btnRemove, btnUp, btnDown}
            b.SetBounds(320, y, 90, 24)
            y += 30
        Next
        btnAdd.Text = "Add"
        btnChange.Text = "Change"
        btnRemove.Text = "Remove"
        btnUp.Text = "Move Up"
        btnDown.Text = "Move Down"
        btnOK.Text = "OK"
        btnOK.SetBounds(240, 300, 80, 24)
        btnCancel.Text = "Cancel"
        btnCancel.DialogResult = DialogResult.Cancel
        btnCancel.SetBounds(330, 300, 80, 24)
        Me.AcceptButton = btnOK
        Me.CancelButton = btnCancel
        Me.Controls.AddRange(New Control() {lblName, txtName, lstItems, lblItem, txtItem, lblDescription, txtDescription,
                                            btnAdd, btnChange, btnRemove, btnUp, btnDown, btnOK, btnCancel})
    End Sub

    Private Sub lstItems_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstItems.SelectedIndexChanged
        Dim item As PickListItem = TryCast(lstItems.SelectedItem, PickListItem)
        If item Is Nothing Then Return
        txtItem.Text = item.ToString()
        txtDescription.Text = item.Description
    End Sub

    Private Sub btnAdd_Click(sender As Object, e As EventArgs) Handles btnAdd.Click
        If txtItem.Text.Trim = String.Empty Then Return
        lstItems.Items.Add(New PickListItem(txtItem.Text.Trim, txtDescription.Text))
        txtItem.Clear()
        txtDescription.Clear()
    End Sub

    Private Sub btnChange_Click(sender As Object, e As EventArgs) Handles btnChange.Click
        Dim i As Integer = lstItems.SelectedIndex
        If i < 0 OrElse txtItem.Text.Trim = String.Empty Then Return
        lstItems.Items(i) = New PickListItem(txtItem.Text.Trim, txtDescription.Text)
    End Sub

    Private Sub btnRemove_Click(sender As Object, e As EventArgs) Handles btnRemove.Click
        If lstItems.SelectedIndex >= 0 Then lstItems.Items.RemoveAt(lstItems.SelectedIndex)
    End Sub

    Private Sub btnUp_Click(sender As Object, e As EventArgs) Handles btnUp.Click
        MoveSelected(-1)
    End Sub

    Private Sub btnDown_Click(sender As Object, e As EventArgs) Handles btnDown.Click
        MoveSelected(1)
    End Sub

    Private Sub MoveSelected(ByVal offset As Integer)
        Dim i As Integer = lstItems.SelectedIndex
        If i < 0 OrElse i + offset < 0 OrElse i + offset >= lstItems.Items.Count Then Return
        Dim item As Object = lstItems.Items(i)
        lstItems.Items.RemoveAt(i)
        lstItems.Items.Insert(i + offset, item)
        lstItems.SelectedIndex = i + offset
    End Sub

    ''' <summary>Writes the entries; a new list needs a name no other list has.</summary>
    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Try
            If isNew Then
                Dim name As String = txtName.Text.Trim
                If name = String.Empty Then
                    MessageBox.Show("Enter the name of the pick list.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Return
                End If
                If HostFramework.PickLists.GetPickList(name) IsNot Nothing Then
                    MessageBox.Show("A pick list named " & name & " already exists.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Return
                End If
                _pickList = HostFramework.PickLists.CreatePickList(PickListType.Text, name, name, False, False)
            End If
            _pickList.Items.Clear()
            For Each item As PickListItem In lstItems.Items
                _pickList.Items.Add(item)
            Next
            HostFramework.PickLists.UpdatePickList(_pickList)
            Me.DialogResult = DialogResult.OK
            Me.Close()
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "frmPickListEditor:OK")
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

End Class
