''' <summary>
''' Builds an ordered set by moving ObjectNamed items between an available list (lbAvail) and a
''' selected list (lbSelected), using buttons or double-clicks, and lets the user reorder the
''' selected list. AddItem and RemoveItem mirror each other: the moved item is appended to the
''' target list and selected there, while the source list keeps a selection near the old position.
''' GetGuidString reads the final order of lbSelected. Exceptions in the handlers are logged rather
''' than rethrown.
''' </summary>
Public Class frmSetBuilder

    ''' <summary>
    ''' Reads and writes the bundle name text box directly, with no separate backing field.
    ''' </summary>
    Public Property SetTextName() As String
        Get
            Return txtBundleName.Text
        End Get
        Set(ByVal value As String)
            txtBundleName.Text = value
        End Set
    End Property

    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        AddItem()
    End Sub

    Private Sub uiBtnRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiRemove.Click
        RemoveItem()
    End Sub
    Private Sub uiBtnMoveUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnMoveUp.Click

        Try
            ' Removes the item and reinserts it one slot higher. The SelectedIndexChanged handler
            ' disables this button at index 0. If it runs at index 0, Insert at -1 throws and the
            ' error is logged.
            Dim iCurrent As Integer = lbSelected.SelectedIndex
            Dim objCurrent As Gallanex.Common.Classes.Objects.ObjectNamed = CType(lbSelected.SelectedItem, Gallanex.Common.Classes.Objects.ObjectNamed)
            lbSelected.Items.Remove(objCurrent)
            lbSelected.Items.Insert(iCurrent - 1, objCurrent)
            ' Reselecting keeps the moved item highlighted, for example index 2 becomes 1. It also
            ' fires SelectedIndexChanged, which refreshes both button states.
            lbSelected.SelectedIndex = iCurrent - 1

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "uiBtnMoveUp_Click")
        End Try
    End Sub

    Private Sub uiBtnMoveDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnMoveDown.Click

        Try
            Dim iCurrent As Integer = lbSelected.SelectedIndex
            Dim objCurrent As Gallanex.Common.Classes.Objects.ObjectNamed = CType(lbSelected.SelectedItem, Gallanex.Common.Classes.Objects.ObjectNamed)
            lbSelected.Items.Remove(objCurrent)
            lbSelected.Items.Insert(iCurrent + 1, objCurrent)
            lbSelected.SelectedIndex = iCurrent + 1

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "uiBtnMoveDown_Click")
        End Try
    End Sub

    Private Sub lbSelected_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbSelected.SelectedIndexChanged

        Try
            uiBtnMoveUp.Enabled = (lbSelected.SelectedIndex > 0)
            ' With 3 items and index 2, the comparison is 2 < 2, so Move Down is disabled. With an
            ' empty list, Count - 1 is -1.
            uiBtnMoveDown.Enabled = (lbSelected.SelectedIndex < (lbSelected.Items.Count - 1))

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "lbSelected_SelectedIndexChanged")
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

            Dim iCurrent As Integer = lbAvail.SelectedIndex

            If lbAvail.SelectedIndex = -1 Then Exit Sub

            Dim objCurrent As Gallanex.Common.Classes.Objects.ObjectNamed = CType(lbAvail.SelectedItem, Gallanex.Common.Classes.Objects.ObjectNamed)
            lbSelected.Items.Add(objCurrent)
            lbAvail.Items.Remove(objCurrent)
            lbSelected.SelectedIndex = lbSelected.Items.Count - 1
            ' Keeps the source selection at the same position so repeated adds walk down the list.
            ' With 4 items, taking index 3 leaves 3 items, and 3 is not less than 3, so index 2 is
            ' selected.
            If iCurrent < lbAvail.Items.Count Then
                lbAvail.SelectedIndex = iCurrent
            Else
                lbAvail.SelectedIndex = lbAvail.Items.Count - 1
            End If

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "AddItem")
        End Try

    End Sub

    Private Sub RemoveItem()

        Try
            Dim iCurrent As Integer = lbSelected.SelectedIndex

            If lbSelected.SelectedIndex = -1 Then Exit Sub

            Dim objCurrent As Gallanex.Common.Classes.Objects.ObjectNamed = CType(lbSelected.SelectedItem, Gallanex.Common.Classes.Objects.ObjectNamed)
            lbAvail.Items.Add(objCurrent)
            lbSelected.Items.Remove(objCurrent)
            ' The returned item goes to the end of lbAvail, not back to its earlier position.
            lbAvail.SelectedIndex = lbAvail.Items.Count - 1
            If iCurrent < lbSelected.Items.Count Then
                lbSelected.SelectedIndex = iCurrent
            Else
                lbSelected.SelectedIndex = lbSelected.Items.Count - 1
            End If

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "RemoveItem")
        End Try

    End Sub

    Public Function GetGuidString() As String
        Dim strSet As String = String.Empty
        For Each o As Gallanex.Common.Classes.Objects.ObjectNamed In lbSelected.Items
            ' Produces "id1|id2|" in lbSelected order, with a trailing separator. The result is
            ' empty when nothing is selected, and the DataRow cast here is not wrapped in a Try.
            strSet &= CType(o.Value, DataRow)("ID").ToString & "|"
        Next
        Return strSet
    End Function

End Class
