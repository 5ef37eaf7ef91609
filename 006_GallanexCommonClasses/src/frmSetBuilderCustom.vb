' A dialog where the user moves ObjectNamed items from an available list into a selected list and
' back, reorders the selected list, and reads it out as one delimited string. AddItem and
' RemoveItem mirror each other: the chosen item goes to the end of the other list, and the source
' list keeps a selection near the old position. The move buttons rely on
' lbSelected_SelectedIndexChanged to be enabled only where a move stays in range. Handler errors
' are logged, not raised.
Imports Gallanex.Common.Classes.Objects
Imports Gallanex.Common.Classes.CustomControls
Imports Gallanex.Common.Utilities

Public Class frmSetBuilderCustom

    ''' <summary>
    ''' Reads and writes the bundle name straight from the text box, so the value is whatever the
    ''' user last typed.
    ''' </summary>
    Public Property SetTextName() As String
        Get
            Return txtBundleName.Text
        End Get
        Set(value As String)
            txtBundleName.Text = value
        End Set
    End Property
    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        AddItem()
    End Sub

    Private Sub uiBtnRemove_Click(sender As Object, e As EventArgs) Handles uiRemove.Click
        RemoveItem()
    End Sub

    Private Sub uiBtnMoveUp_Click(sender As Object, e As EventArgs) Handles uiBtnMoveUp.Click
        Try

            'Get the object
            Dim selIndex As Integer = lbSelected.SelectedIndex
            Dim obj As ObjectNamed = CType(lbSelected.SelectedItem, ObjectNamed)
            lbSelected.Items.Remove(obj)
            ' Only reached with an index above zero when the button state from
            ' lbSelected_SelectedIndexChanged is respected.
            lbSelected.Items.Insert(selIndex - 1, obj)
            lbSelected.SelectedIndex = selIndex - 1
        Catch ex As Exception
            LogError.Write(ex, "uiBtnMoveUp_Click")
        End Try
    End Sub

    Private Sub uiBtnMoveDown_Click(sender As Object, e As EventArgs) Handles uiBtnMoveDown.Click
        Try

            'Get the object
            Dim selIndex As Integer = lbSelected.SelectedIndex
            Dim obj As ObjectNamed = CType(lbSelected.SelectedItem, ObjectNamed)
            lbSelected.Items.Remove(obj)
            lbSelected.Items.Insert(selIndex + 1, obj)
            lbSelected.SelectedIndex = selIndex + 1
        Catch ex As Exception
            LogError.Write(ex, "uiBtnMoveDown_Click")
        End Try
    End Sub

    Private Sub lbSelected_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lbSelected.SelectedIndexChanged
        Try
            ' An empty list gives -1, which disables both buttons; a single item at index 0 also
            ' fails both tests.
            uiBtnMoveUp.Enabled = lbSelected.SelectedIndex > 0
            uiBtnMoveDown.Enabled = lbSelected.SelectedIndex < lbSelected.Items.Count - 1
        Catch ex As Exception
            LogError.Write(ex, "lbSelected_SelectedIndexChanged")
        End Try
    End Sub

    Private Sub lbAvail_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbAvail.DoubleClick
        AddItem()
    End Sub

    Private Sub lbSelected_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbSelected.DoubleClick
        RemoveItem()
    End Sub

    Private Sub AddItem()
        Try
            Dim intIndex As Integer = lbAvail.SelectedIndex
            If lbAvail.SelectedIndex = -1 Then Exit Sub
            Dim obj As ObjectNamed = CType(lbAvail.SelectedItem, ObjectNamed)
            lbSelected.Items.Add(obj)
            lbAvail.Items.Remove(obj)
            ' Selecting the new last item raises SelectedIndexChanged, which refreshes the move
            ' buttons.
            lbSelected.SelectedIndex = lbSelected.Items.Count - 1
            ' With 5 items and index 4 chosen, 4 items remain and 4 < 4 fails, so index 3 is
            ' selected; choosing index 2 instead selects the item that slid into index 2.
            If intIndex < lbAvail.Items.Count Then
                lbAvail.SelectedIndex = intIndex
            Else
                lbAvail.SelectedIndex = lbAvail.Items.Count - 1
            End If
        Catch ex As Exception
            LogError.Write(ex, "AddItem")
        End Try
    End Sub
    Private Sub RemoveItem()
        Try
            Dim intIndex As Integer = lbSelected.SelectedIndex
            If lbSelected.SelectedIndex = -1 Then Exit Sub
            Dim obj As ObjectNamed = CType(lbSelected.SelectedItem, ObjectNamed)
            lbAvail.Items.Add(obj)
            lbSelected.Items.Remove(obj)
            lbAvail.SelectedIndex = lbAvail.Items.Count - 1
            ' Same rule as in AddItem; when the list empties, Count - 1 gives -1 and clears the
            ' selection.
            If intIndex < lbSelected.Items.Count Then
                lbSelected.SelectedIndex = intIndex
            Else
                lbSelected.SelectedIndex = lbSelected.Items.Count - 1
            End If
        Catch ex As Exception
            LogError.Write(ex, "RemoveItem")
        End Try
    End Sub

    Public Function GetGuidString() As String
        Dim strRes As String = String.Empty
        For Each item As ObjectNamed In lbSelected.Items
            ' Each name is followed by a pipe, so items A and B give "A|B|", and an empty list
            ' gives an empty string.
            strRes &= item.Name.ToString & "|"
        Next
        Return strRes
    End Function

End Class
