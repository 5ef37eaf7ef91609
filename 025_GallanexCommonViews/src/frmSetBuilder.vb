' Lets the user build an ordered set by moving ObjectNamed items from lbAvail into lbSelected and
' back, with buttons or double-clicks, and by shifting entries in lbSelected up or down. AddItem
' and RemoveItem mirror each other and use the same reselection rule. The selection-change handler
' keeps the move buttons matched to the selected position. GetGuidString reads lbSelected in its
' displayed order, and errors go to LogError.Write.
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities

Public Class frmSetBuilder

#Region "Public Properties"
    Public Property SetTextName() As String
        Get
            Return Me.txtBundleName.Text
        End Get
        Set(ByVal value As String)
            Me.txtBundleName.Text = value
        End Set
    End Property
#End Region

#Region "Arrow Buttons"
    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        Me.AddItem()
    End Sub

    Private Sub uiBtnRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiRemove.Click
        Me.RemoveItem()
    End Sub

#End Region

#Region "MoveUp/Down Sub"
    Private Sub uiBtnMoveUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnMoveUp.Click
        Try
            Dim id As Integer = Me.lbSelected.SelectedIndex
            Dim item As Classes.Objects.ObjectNamed = CType(Me.lbSelected.SelectedItem, Classes.Objects.ObjectNamed)
            Me.lbSelected.Items.Remove(item)
            ' Removing the item first does not shift the items above it, so id - 1 is still the
            ' slot above; at index 0 this button is disabled by lbSelected_SelectedIndexChanged.
            Me.lbSelected.Items.Insert(id - 1, item)
            Me.lbSelected.SelectedIndex = id - 1
        Catch ex As Exception
            LogError.Write(ex, "uiBtnMoveUp_Click")
        End Try
    End Sub

    Private Sub uiBtnMoveDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnMoveDown.Click
        Try
            Dim id As Integer = Me.lbSelected.SelectedIndex
            Dim item As Classes.Objects.ObjectNamed = CType(Me.lbSelected.SelectedItem, Classes.Objects.ObjectNamed)
            Me.lbSelected.Items.Remove(item)
            ' After the removal, the item that was below now sits at id, so inserting at id + 1
            ' places the moved item after it: moving B down in [A,B,C] gives [A,C,B].
            Me.lbSelected.Items.Insert(id + 1, item)
            Me.lbSelected.SelectedIndex = id + 1
        Catch ex As Exception
            LogError.Write(ex, "uiBtnMoveDown_Click")
        End Try
    End Sub

    Private Sub lbSelected_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbSelected.SelectedIndexChanged
        Try
            ' Up is off for the first entry and Down is off for the last, so the Insert indexes
            ' stay in range.
            Me.uiBtnMoveUp.Enabled = Me.lbSelected.SelectedIndex > 0
            Me.uiBtnMoveDown.Enabled = Me.lbSelected.SelectedIndex < Me.lbSelected.Items.Count - 1
        Catch ex As Exception
            LogError.Write(ex, "lbSelected_SelectedIndexChanged")
        End Try
    End Sub

#End Region

#Region "ListBoxes"
    Private Sub lbAvail_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbAvail.DoubleClick
        Me.AddItem()
    End Sub

    Private Sub lbSelected_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbSelected.DoubleClick
        Me.RemoveItem()
    End Sub

#End Region

#Region "Add/Remove Item"
    Private Sub AddItem()

        Try
            Dim index As Integer = Me.lbAvail.SelectedIndex
            If Me.lbAvail.SelectedIndex = -1 Then Exit Sub
            Dim item As Classes.Objects.ObjectNamed = CType(Me.lbAvail.SelectedItem, Classes.Objects.ObjectNamed)
            Me.lbSelected.Items.Add(item)
            Me.lbAvail.Items.Remove(item)
            Me.lbSelected.SelectedIndex = Me.lbSelected.Items.Count - 1
            ' The same index now holds the next item, so the selection stays at that position; if
            ' the last of three was taken (index 2), index 1 is selected, and an emptied list gets
            ' -1, which clears the selection.
            If index < Me.lbAvail.Items.Count Then
                Me.lbAvail.SelectedIndex = index
            Else
                Me.lbAvail.SelectedIndex = Me.lbAvail.Items.Count - 1
            End If


        Catch ex As Exception
            LogError.Write(ex, "AddItem")
        End Try

    End Sub

    Private Sub RemoveItem()

        Try

            Dim index As Integer = Me.lbSelected.SelectedIndex
            If Me.lbSelected.SelectedIndex = -1 Then Exit Sub
            Dim item As Classes.Objects.ObjectNamed = CType(Me.lbSelected.SelectedItem, Classes.Objects.ObjectNamed)
            Me.lbAvail.Items.Add(item)
            Me.lbSelected.Items.Remove(item)
            Me.lbAvail.SelectedIndex = Me.lbAvail.Items.Count - 1
            ' Same reselection rule as AddItem, applied to lbSelected after the item returns to
            ' lbAvail.
            If index < Me.lbSelected.Items.Count Then
                Me.lbSelected.SelectedIndex = index
            Else
                Me.lbSelected.SelectedIndex = Me.lbSelected.Items.Count - 1
            End If


        Catch ex As Exception
            LogError.Write(ex, "RemoveItem")
        End Try

    End Sub

#End Region

#Region "GetGuidString"
    Public Function GetGuidString() As String

        Dim resp As String = String.Empty
        For Each item As Classes.Objects.ObjectNamed In Me.lbSelected.Items
            ' Each item's Value must be a DataRow with an ID column. Every ID is followed by a
            ' pipe, so IDs 5 and 9 give "5|9|", and an empty list returns an empty string.
            resp &= CType(item.Value, DataRow)("ID").ToString & "|"
        Next

        Return resp
    End Function

#End Region

End Class
