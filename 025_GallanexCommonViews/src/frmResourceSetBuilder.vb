' A dialog for building a resource set: the user moves activity resources between an available
' list and an ordered selected list, then saves the choice to a ".res" XML file. AddItem and
' RemoveItem move one item across the lists and keep a selection in each, and the move up and move
' down handlers reorder the selected list. On save, the form checks its input, loads the rule
' table from the file path through the host framework, and enables each row whose Key matches a
' selected resource. The list position becomes the row's SortID, and the table is written back
' with its schema. FolderPath and AddingNew come from the constructor and decide the file path and
' whether keys are matched by GUID or by name.
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.Classes.Objects
Imports Gallanex.Common.Utilities
Public Class frmResourceSetBuilder
    Private FolderPath As String
    ''' <summary>
    ''' Defaults to True but is always overwritten by the constructor; it chooses GUID or name
    ''' matching on save and whether an existing file needs an overwrite prompt.
    ''' </summary>
    Private AddingNew As Boolean = True

    Private HostApplication As Act.UI.ActApplication
    Private HostFramework As Act.Framework.ActFramework

    ''' <summary>
    ''' Creates a new instance of the ResourceSetBuilder
    ''' </summary>
    ''' <param name="HostApplication">The calling ActApplication object</param>
    ''' <param name="HostFramework">The calling ActFramework object</param>
    ''' <param name="FolderPath">The base folder path for various resource types</param>
    ''' <param name="AddingNew">Defines whether you're adding a new resource set or editing an existing one</param>
    Public Sub New(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework, ByVal FolderPath As String, ByVal AddingNew As Boolean)
        InitializeComponent()

        ' Set the HostApplication variable
        Me.HostApplication = HostApplication

        ' Set the HostFramework variable
        Me.HostFramework = HostFramework

        ' Set the Folder path
        Me.FolderPath = FolderPath

        ' Set the AddingNew
        Me.AddingNew = AddingNew
    End Sub

    Private Sub uiBtnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnAdd.Click
        AddItem()
    End Sub

    Private Sub uiBtnRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnRemove.Click
        RemoveItem()
    End Sub

    Private Sub uiBtnMoveUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnMoveUp.Click
        Try
            ' The item is removed and reinserted one slot earlier, so index 2 becomes index 1 and
            ' stays selected; this relies on the button being disabled at the top, and any
            ' exception is only logged.
            Dim SelectedIndex As Integer = lbSelected.SelectedIndex
            Dim ItemToMove As ObjectNamed = lbSelected.SelectedItem
            lbSelected.Items.Remove(ItemToMove)
            lbSelected.Items.Insert(SelectedIndex - 1, ItemToMove)
            lbSelected.SelectedIndex = SelectedIndex - 1
        Catch ex As Exception
            LogError.Write(ex, "uiBtnMoveUp_Click")
        End Try
    End Sub

    Private Sub uiBtnMoveDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnMoveDown.Click
        Try
            ' Mirror of move up: index 1 is removed, reinserted at 2 and reselected there.
            Dim SelectedIndex As Integer = lbSelected.SelectedIndex
            Dim ItemToMove As ObjectNamed = lbSelected.SelectedItem
            lbSelected.Items.Remove(ItemToMove)
            lbSelected.Items.Insert(SelectedIndex + 1, ItemToMove)
            lbSelected.SelectedIndex = SelectedIndex + 1
        Catch ex As Exception
            LogError.Write(ex, "uiBtnMoveDown_Click")
        End Try
    End Sub

    Private Sub lbSelected_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbSelected.SelectedIndexChanged
        Try
            ' Move up is enabled only when an item sits above the selection, so index 0 and no
            ' selection (-1) both disable it.
            uiBtnMoveUp.Enabled = (lbSelected.SelectedIndex > 0)
            uiBtnMoveDown.Enabled = (lbSelected.SelectedIndex < (lbSelected.Items.Count - 1))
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
            ' The old index is kept so the same slot stays selected after removal; with 3 items
            ' and index 2 chosen, the count drops to 2, so index 1 is selected, and an emptied
            ' list gets -1, which clears the selection.
            Dim SelectedIndex As Integer = lbAvail.SelectedIndex

            If lbAvail.SelectedIndex <> -1 Then
                Dim ItemToMove As ObjectNamed = lbAvail.SelectedItem
                lbSelected.Items.Add(ItemToMove)
                lbAvail.Items.Remove(ItemToMove)
                ' The moved item is appended, so it lands at the bottom of the selected order and
                ' is shown as selected.
                lbSelected.SelectedIndex = lbSelected.Items.Count - 1

                If SelectedIndex < lbAvail.Items.Count Then
                    lbAvail.SelectedIndex = SelectedIndex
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
            ' Same slot logic as AddItem, mirrored: the item returns to the end of the available
            ' list.
            Dim SelectedIndex As Integer = lbSelected.SelectedIndex

            If lbSelected.SelectedIndex <> -1 Then
                Dim ItemToMove As ObjectNamed = lbSelected.SelectedItem
                lbAvail.Items.Add(ItemToMove)
                lbSelected.Items.Remove(ItemToMove)
                lbAvail.SelectedIndex = lbAvail.Items.Count - 1

                If SelectedIndex < lbSelected.Items.Count Then
                    lbSelected.SelectedIndex = SelectedIndex
                Else
                    lbSelected.SelectedIndex = lbSelected.Items.Count - 1
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "RemoveItem")
        End Try
    End Sub

    ''' <summary>
    ''' Builds a pipe-terminated list of resource keys in display order, for example "k1|k2|" for
    ''' two items, or an empty string when nothing is selected.
    ''' </summary>
    Public Function GetGuidString() As String
        Dim Rtn As String = String.Empty
        For Each Item As ObjectNamed In lbSelected.Items
            Rtn &= CType(Item.Value, Act.Framework.ActivityResources.ActivityResource).Key.ToString & "|"
        Next
        Return Rtn
    End Function

    Private Function GetNameString() As String
        Dim Rtn As String = String.Empty
        For Each Item As ObjectNamed In lbSelected.Items
            Rtn &= CType(Item.Value, Act.Framework.ActivityResources.ActivityResource).Name.ToString & "|"
        Next
        Return Rtn
    End Function

    ''' <summary>
    ''' Returns the zero-based list position of the first matching key; a key that is not found also
    ''' returns 0, the same as the first item.
    ''' </summary>
    Private Function GetSortID(ByVal GuidString As String) As Integer
        Dim Ptr As Integer = 0

        For Each Item As ObjectNamed In lbSelected.Items
            If GuidString = CType(Item.Value, Act.Framework.ActivityResources.ActivityResource).Key.ToString Then
                Return Ptr
            End If
            Ptr += 1
        Next

        Return 0
    End Function

    ''' <summary>
    ''' Same as GetSortID but compares resource names, so the argument holds a name here.
    ''' </summary>
    Private Function GetSortIDByName(ByVal GuidString As String) As Integer
        Dim Ptr As Integer = 0

        For Each Item As ObjectNamed In lbSelected.Items
            If GuidString = CType(Item.Value, Act.Framework.ActivityResources.ActivityResource).Name.ToString Then
                Return Ptr
            End If
            Ptr += 1
        Next

        Return 0
    End Function

    Private Sub uiBtnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnSave.Click
        ' The checks run in order (set name, then at least one item, then overwrite) and each one
        ' returns early with focus on the control to correct.
        If txtSetName.Text = String.Empty Then
            MessageBox.Show("Please enter a set name.", "Impact - Calendar View Plus", MessageBoxButtons.OK, MessageBoxIcon.Information)
            txtSetName.Focus()
            Exit Sub
        End If

        If lbSelected.Items.Count = 0 Then
            MessageBox.Show("Please select at least one item.", "Impact - Calendar View Plus", MessageBoxButtons.OK, MessageBoxIcon.Information)
            If lbAvail.Items.Count > 0 Then lbAvail.SelectedIndex = 0
            lbAvail.Focus()
            Exit Sub
        End If

        ' Plain concatenation, so the file only lands inside the folder when FolderPath ends with
        ' a separator.
        Dim FilePath As String = FolderPath & txtSetName.Text & ".res"

        ' Only new sets are checked; saving an edited set overwrites its file without asking.
        If AddingNew AndAlso IO.File.Exists(FilePath) Then
            If MessageBox.Show("'" + txtSetName.Text + ".res' already exists " + _
                         Constants.vbCr + "Do you want to replace it?                     ", _
                         "Confirm Save", MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                IO.File.Delete(FilePath)
            Else
                txtSetName.Focus()
                Exit Sub
            End If
        End If

        Dim SelectedItems As New Rules
        ' The fresh Rules instance is replaced by whatever the loader returns for this path.
        SelectedItems = Classes.Activities.LoadCalendarResourcesFromXML(HostFramework, FilePath)

        ' Every row is reset first, so only resources still in the selected list end up enabled
        ' and stale SortIDs are cleared.
        For Each Row As DataRow In SelectedItems.Tables("Rules").Rows
            Row("isEnabled") = False
            Row("SortID") = 0
        Next

        ' A row is enabled when its Key matches a whole entry of the pipe-joined string. New sets
        ' match Key against resource GUIDs; edited sets match it against resource names.
        For Each Row As DataRow In SelectedItems.Tables("Rules").Rows
            If AddingNew = True Then
                ' The leading pipe makes every entry bounded on both sides: for "A|AB|" the test
                ' string is "|A|AB|", which contains "|A|" but not "|B|", so a key cannot match
                ' part of a longer entry.
                Row("isEnabled") = ("|" & GetGuidString()).Contains("|" & Row("Key").ToString & "|")
            Else
                Row("isEnabled") = ("|" & GetNameString()).Contains("|" & Row("Key").ToString & "|")
            End If
            ' Enabled rows take their position in the selected list as SortID, so the order set
            ' with the move buttons is kept in the file.
            If Row("isEnabled") = True Then
                If AddingNew = True Then
                    Row("SortID") = GetSortID(Row("Key").ToString)
                Else
                    Row("SortID") = GetSortIDByName(Row("Key").ToString)

                End If
            End If
        Next

        ' Writing with the schema stores the table structure alongside the data; DialogResult OK
        ' then tells the caller that the save completed.
        SelectedItems.WriteXml(FilePath, XmlWriteMode.WriteSchema)

        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

End Class
