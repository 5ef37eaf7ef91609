' A dialog lets the user pick activity resources from an available list into an ordered selected
' list and saves the choice as a .res rules file in a folder. Add and remove move one item between
' the lists, by button or double-click, and keep a selection in both lists. Move up and move down
' reorder the selected list, and the selection handler enables those buttons only where a move is
' possible. Save checks the name and that something is selected, then loads the rules from the
' target path. It resets every row, marks the chosen rows enabled with their list position as
' SortID, and writes the file back.
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Classes.Objects
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.Data
Imports Gallanex.Common.DocEngine
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.GridEx.Configuration
Imports Act.Framework
Imports Act.Framework.ActivityAccessors
Imports Act.Framework.ActivityResources
Imports System.Windows.Forms.DialogResult
Public Class frmResourceSetBuilder

#Region "Private Variables"
    ''' <summary>
    ''' The set name and ".res" are appended directly to this folder path, so it needs a trailing
    ''' separator.
    ''' </summary>
    Private FolderPath As String
    ''' <summary>
    ''' When true, save asks before overwriting an existing file and matches rows by resource key;
    ''' when false, it matches rows by resource name.
    ''' </summary>
    Private AddingNew As Boolean = True
    Private HostApplication As Act.UI.ActApplication
    Private HostFramework As Act.Framework.ActFramework
#End Region


#Region "Constructor"

    Public Sub New(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework, ByVal FolderPath As String, ByVal AddingNew As Boolean)
        InitializeComponent()
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.FolderPath = FolderPath
        Me.AddingNew = AddingNew
    End Sub

#End Region

#Region "Form Controls"

    Private Sub uiBtnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnAdd.Click
        AddItem()
    End Sub

    Private Sub uiBtnRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnRemove.Click
        RemoveItem()
    End Sub

    Private Sub uiBtnMoveUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnMoveUp.Click
        Try

            Dim intIndex As Integer = lbSelected.SelectedIndex
            Dim objSelectedObject As ObjectNamed = CType(lbSelected.SelectedItem, ObjectNamed)
            lbSelected.Items.Remove(objSelectedObject)
            ' Move up is enabled only when the selected index is above 0, so the index minus one
            ' is a valid slot here.
            lbSelected.Items.Insert(intIndex - 1, objSelectedObject)
            ' Reselecting keeps the moved item highlighted and reruns the button-state check in
            ' the selection handler.
            lbSelected.SelectedIndex = intIndex - 1

        Catch ex As Exception
            LogError.Write(ex, "uiBtnMoveUp_Click")
        End Try
    End Sub

    Private Sub uiBtnMoveDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnMoveDown.Click
        Try

            Dim intIndex As Integer = lbSelected.SelectedIndex
            Dim objSelectedObject As ObjectNamed = CType(lbSelected.SelectedItem, ObjectNamed)
            lbSelected.Items.Remove(objSelectedObject)
            lbSelected.Items.Insert(intIndex + 1, objSelectedObject)
            lbSelected.SelectedIndex = intIndex + 1

        Catch ex As Exception
            LogError.Write(ex, "uiBtnMoveDown_Click")
        End Try
    End Sub

    Private Sub lbSelected_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbSelected.SelectedIndexChanged
        Try
            uiBtnMoveUp.Enabled = (lbSelected.SelectedIndex > 0)
            ' With 3 items and index 2 selected, move up is enabled and move down is disabled,
            ' because 2 < 2 is false.
            uiBtnMoveDown.Enabled = (lbSelected.SelectedIndex < lbSelected.Items.Count - 1)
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
            ' The index is read before removal so that the next item slides into the same slot and
            ' becomes the new selection.
            Dim intIndex As Integer = lbAvail.SelectedIndex
            If lbAvail.SelectedIndex <> -1 Then
                Dim objSelectedObject As ObjectNamed = CType(lbAvail.SelectedItem, ObjectNamed)
                lbSelected.Items.Add(objSelectedObject)
                lbAvail.Items.Remove(objSelectedObject)
                lbSelected.SelectedIndex = lbSelected.Items.Count - 1
                ' With 5 available items and index 4 added, 4 items remain, 4 < 4 fails, and index
                ' 3 (the new last item) is selected; if the list empties, the index becomes -1 and
                ' nothing is selected.
                If intIndex < lbAvail.Items.Count Then
                    lbAvail.SelectedIndex = intIndex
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
            ' Mirrors AddItem with the lists swapped: the removed item goes to the end of the
            ' available list, and the selection stays at the same position in the selected list.
            Dim intIndex As Integer = lbSelected.SelectedIndex
            If lbSelected.SelectedIndex <> -1 Then
                Dim objSelectedObject As ObjectNamed = CType(lbSelected.SelectedItem, ObjectNamed)
                lbAvail.Items.Add(objSelectedObject)
                lbSelected.Items.Remove(objSelectedObject)
                lbAvail.SelectedIndex = lbAvail.Items.Count - 1
                If intIndex < lbSelected.Items.Count Then
                    lbSelected.SelectedIndex = intIndex
                Else
                    lbSelected.SelectedIndex = lbSelected.Items.Count - 1
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "RemoveItem")
        End Try
    End Sub

    ''' <summary>
    ''' Keys are joined in list order, each followed by "|", for example "k1|k2|", and an empty list
    ''' gives an empty string; save tests each row key against this with a plain substring check.
    ''' </summary>
    Public Function GetGuidString() As String
        Dim strT As String = String.Empty
        For Each item As ObjectNamed In lbSelected.Items
            strT = strT & DirectCast(item.Value, ActivityResource).Key.ToString & "|"
        Next
        Return strT
    End Function

    ''' <summary>
    ''' Names are joined the same way; save prefixes a "|" so each name is fenced on both sides, for
    ''' example "|A|B|", and "|A|" matches only the exact name A.
    ''' </summary>
    Private Function GetNameString() As String
        Dim strT As String = String.Empty
        For Each item As ObjectNamed In lbSelected.Items
            strT = strT & DirectCast(item.Value, ActivityResource).Name.ToString & "|"
        Next
        Return strT
    End Function

    ''' <summary>
    ''' Returns the zero-based position in the selected list; a key that is not found also returns
    ''' 0, the same as the first item.
    ''' </summary>
    Private Function GetSortID(ByVal GuidString As String) As Integer
        Dim intI As Integer = 0
        For Each item As ObjectNamed In lbSelected.Items
            If GuidString = DirectCast(item.Value, ActivityResource).Key.ToString Then
                Return intI
            End If
            intI = intI + 1
        Next
        Return 0
    End Function

    ''' <summary>
    ''' Despite the parameter name, the value is compared with resource names rather than keys.
    ''' </summary>
    Private Function GetSortIDByName(ByVal GuidString As String) As Integer
        Dim intI As Integer = 0
        For Each item As ObjectNamed In lbSelected.Items
            If GuidString = DirectCast(item.Value, ActivityResource).Name.ToString Then
                Return intI
            End If
            intI = intI + 1
        Next
        Return 0
    End Function

    Private Sub uiBtnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnSave.Click
        If txtSetName.Text = String.Empty Then
            MessageBox.Show("Please enter a set name.", "Impact - Calendar View Plus", MessageBoxButtons.OK, MessageBoxIcon.Information)
            txtSetName.Focus()
            Return
        End If

        If lbSelected.Items.Count = 0 Then
            MessageBox.Show("Please select at least one item.", "Impact - Calendar View Plus", MessageBoxButtons.OK, MessageBoxIcon.Information)
            If lbAvail.Items.Count > 0 Then lbAvail.SelectedIndex = 0
            lbAvail.Focus()
            Return
        End If

        Dim strPath As String = FolderPath & txtSetName.Text & ".res"

        If AddingNew Then
            ' The overwrite prompt appears only when adding; on Yes the old file is deleted before
            ' the rules are loaded from that path.
            If System.IO.File.Exists(strPath) Then
                If MessageBox.Show("'" & txtSetName.Text & ".res' already exists " & vbCr & _
                                    "Do you want to replace it?" & _
                                    "                     ", "Confirm Save", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                    System.IO.File.Delete(strPath)
                Else
                    txtSetName.Focus()
                    Return
                End If
            End If
        End If

        Dim dsCalendarResources As New GridEx.Rules
        dsCalendarResources = Gallanex.Common.Classes.Activities.LoadCalendarResourcesFromXML(HostFramework, strPath)
        ' This first pass disables every row and zeroes its order, so resources dropped from the
        ' selection end up disabled.
        For Each dr As DataRow In dsCalendarResources.Tables("Rules").Rows
            dr("isEnabled") = False
            dr("SortID") = 0
        Next

        For Each dr As DataRow In dsCalendarResources.Tables("Rules").Rows
            If AddingNew Then
                ' When editing, the row's Key column is compared with resource names rather than
                ' GUID keys.
                dr("isEnabled") = GetGuidString.Contains(dr("Key"))
            Else
                dr("isEnabled") = ("|" & GetNameString()).Contains("|" & CStr(dr("Key")) & "|")
            End If
            ' Enabled rows take their selected-list position as SortID, so a selected list of [B,
            ' A] gives B 0 and A 1.
            If dr("isEnabled") = True Then
                If AddingNew Then
                    dr("SortID") = GetSortID(dr("Key").ToString)
                Else
                    dr("SortID") = GetSortIDByName(dr("Key").ToString)
                End If
            End If
        Next
        ' Writing with the schema stores column types alongside the data in the file.
        dsCalendarResources.WriteXml(strPath, XmlWriteMode.WriteSchema)

        ' Returning OK tells the caller that the file was written; every early return above leaves
        ' the dialog open.
        DialogResult = Windows.Forms.DialogResult.OK
        Close()
    End Sub

#End Region


End Class
