' Lets the user build an ordered set by moving ObjectNamed items between an available list
' (lbAvail) and a selected list (lbSelected), by button or double-click. AddItem and RemoveItem
' mirror each other, and the move buttons reorder only the selected list. The selection-change
' handler keeps those move buttons enabled according to position. GetGuidString then reads the
' selected list in its current order. Handler errors are logged through LogError.Write rather than
' raised.
#Region " Imports "

Imports Gallanex.Common.Data
Imports Gallanex.Common.Classes.Objects
Imports Gallanex.Common.Utilities

#End Region

Public Class frmSetBuilder


    Private Sub uiBtnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnAdd.Click

        AddItem()

    End Sub

    Private Sub uiBtnRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnRemove.Click

        RemoveItem()

    End Sub

    Private Sub uiBtnMoveUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnMoveUp.Click

        Try
            Dim iIndex As Integer = lbSelected.SelectedIndex
            Dim objObject As ObjectNamed = lbSelected.SelectedItem
            ' Remove then reinsert one slot earlier swaps the item with its predecessor, e.g.
            ' A,B,C with C at 2 becomes A,C,B.
            lbSelected.Items.Remove(objObject)
            lbSelected.Items.Insert(iIndex - 1, objObject)
            lbSelected.SelectedIndex = iIndex - 1

        Catch ex As Exception

            LogError.Write(ex, "uiBtnMoveUp_Click")

        End Try

    End Sub

    Private Sub uiBtnMoveDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnMoveDown.Click

        Try
            Dim iIndex As Integer = lbSelected.SelectedIndex
            Dim objObject As ObjectNamed = lbSelected.SelectedItem
            ' After removal the later items shift up, so inserting at index+1 lands after the
            ' former next item: A,B,C with B at 1 becomes A,C,B.
            lbSelected.Items.Remove(objObject)
            lbSelected.Items.Insert(iIndex + 1, objObject)
            lbSelected.SelectedIndex = iIndex + 1

        Catch ex As Exception

            LogError.Write(ex, "uiBtnMoveDown_Click")

        End Try

    End Sub

    Private Sub lbSelected_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbSelected.SelectedIndexChanged

        Try
            ' Up is allowed only below the first row and down only above the last.
            uiBtnMoveUp.Enabled = lbSelected.SelectedIndex > 0
            uiBtnMoveDown.Enabled = lbSelected.SelectedIndex < lbSelected.Items.Count - 1

        Catch ex As Exception

            LogError.Write(ex, "lbSelected_SelectedIndexChanged")

        End Try

    End Sub

    Private Sub lbAvail_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbAvail.DoubleClick

        AddItem()

    End Sub

    Private Sub lbSelected_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbSelected.DoubleClick


        RemoveItem()

    End Sub


    Private Sub AddItem()

        Try
            Dim objObject As ObjectNamed
            ' The index is kept so the selection stays at the same position, which now holds the
            ' following item.
            Dim iCurIndex As Integer = lbAvail.SelectedIndex
            If lbAvail.SelectedIndex <> -1 Then
                objObject = lbAvail.SelectedItem
                lbSelected.Items.Add(objObject)
                lbAvail.Items.Remove(objObject)
                lbSelected.SelectedIndex = lbSelected.Items.Count - 1
                ' Clamps after the list shrinks: removing index 2 of 3 selects index 1, and an
                ' emptied list gets -1, clearing the selection.
                If iCurIndex < lbAvail.Items.Count Then
                    lbAvail.SelectedIndex = iCurIndex
                Else
                    lbAvail.SelectedIndex = lbAvail.Items.Count - 1
                End If
            End If
        Catch ex As Exception

            LogError.Write(ex, "AddItem")

        End Try

    End Sub

    Private Sub RemoveItem()

        Try
            Dim objObject As ObjectNamed
            ' Same index-preserving selection as AddItem, with the lists swapped.
            Dim iCurIndex As Integer = lbSelected.SelectedIndex
            If lbSelected.SelectedIndex <> -1 Then
                objObject = lbSelected.SelectedItem
                lbAvail.Items.Add(objObject)
                lbSelected.Items.Remove(objObject)
                lbAvail.SelectedIndex = lbAvail.Items.Count - 1
                If iCurIndex < lbSelected.Items.Count Then
                    lbSelected.SelectedIndex = iCurIndex
                Else
                    lbSelected.SelectedIndex = lbSelected.Items.Count - 1
                End If
            End If

        Catch ex As Exception

            LogError.Write(ex, "RemoveItem")

        End Try

    End Sub


    Public Function GetGuidString() As String

        Dim strString As String = String.Empty
        For Each objObject As ObjectNamed In lbSelected.Items
            ' Each item's Value must be a DataRow with an ID column; IDs join with a trailing bar,
            ' e.g. "5|9|", and an empty list returns String.Empty.
            strString = strString & DirectCast(objObject.Value, DataRow).Item("ID").ToString & "|"
        Next objObject
        Return strString

    End Function


End Class
