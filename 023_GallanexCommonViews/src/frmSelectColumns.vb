' Lets the user choose which root-table columns of a Janus GridEX are shown and in what order, and
' set the grid's auto-resize and frozen-column options. ShowDialog splits the columns into two
' ArrayLists by their current visibility, fills the two list boxes from them and opens the modal
' form. The add, remove and move handlers change the ArrayLists and then refill the list boxes, so
' list box index i always matches ArrayList element i. Column visibility and order reach the grid
' only in the OK handler, while the check box and spinner change the grid as soon as they change.
Imports Janus.Windows.GridEX
Imports Janus.Windows.EditControls
Imports System.Globalization
Imports System.Windows.Forms.ComboBox
Imports Gallanex.Common.Classes.CustomControls
Imports System.Collections
Imports DevExpress.XtraEditors
Imports Gallanex.Common.GridEx.Sorting
Public Class frmSelectColumns
    Inherits FormGallanex

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Hidden columns; the list is re-sorted by caption each time the available list box is
    ''' refilled, and stays Nothing until a column is added.
    ''' </summary>
    Private mAvailableFields As ArrayList
    ''' <summary>
    ''' Shown columns in the order the user arranged; the OK handler turns this order into grid
    ''' positions.
    ''' </summary>
    Private mVisibleFields As ArrayList
    Private mGrid As Janus.Windows.GridEX.GridEX

    Public Property Grid() As Janus.Windows.GridEX.GridEX
        Get
            Return mGrid
        End Get
        Set(ByVal value As Janus.Windows.GridEX.GridEX)
            mGrid = value
        End Set
    End Property

    ''' <summary>
    ''' Columns are read by position, so the visible list starts in the grid's current display
    ''' order.
    ''' </summary>
    Function ShowDialog(ByVal grid As Janus.Windows.GridEX.GridEX) As DialogResult
        mGrid = grid
        Me.lbAvail.DisplayMember = "Caption"
        Me.lbVisible.DisplayMember = "Caption"

        Dim i As Integer
        Dim col As GridEXColumn

        For i = 0 To mGrid.RootTable.Columns.Count - 1
            col = mGrid.RootTable.Columns.GetColumnInPosition(i)
            col.ShowInFieldChooser = True
        Next

        For i = 0 To grid.RootTable.Columns.Count - 1
            col = grid.RootTable.Columns.GetColumnInPosition(i)
            If col.ShowInFieldChooser Then
                If col.Visible Then
                    ' Refresh is False so the list boxes are filled once after the loop rather
                    ' than once per column.
                    Me.AddVisibleField(col, False)
                Else
                    Me.AddAvailableField(col, False)
                End If
            End If
        Next

        Me.FillAvailableList()
        Me.FillVisibleList()

        ' mGrid must already be assigned here because setting the check box and spinner raises
        ' their change handlers, which write straight back to mGrid.
        If mGrid.ColumnAutoResize Then
            Me.chkAutoSize.Checked = True
            spnFrozen.Enabled = False
        Else
            spnFrozen.Enabled = True
        End If
        spnFrozen.Value = mGrid.FrozenColumns
        Return MyBase.ShowDialog()
    End Function

    Private Sub AddAvailableField(ByVal column As GridEXColumn, ByVal refresh As Boolean)
        If mAvailableFields Is Nothing Then mAvailableFields = New ArrayList
        mAvailableFields.Add(column)
        If refresh Then Me.FillAvailableList()
    End Sub

    ''' <summary>
    ''' Sorting happens in place on the backing list before the items are added, so lbAvail's
    ''' indexes keep matching mAvailableFields after every refill.
    ''' </summary>
    Private Sub FillAvailableList()
        Dim col As GridEXColumn
        lbAvail.Items.Clear()

        If mAvailableFields IsNot Nothing Then
            Dim cmp As CompareInfo = CultureInfo.InvariantCulture.CompareInfo
            Dim oSort As New ColumnCaptionSort(cmp, CompareOptions.StringSort)
            mAvailableFields.Sort(oSort)
        End If

        If mAvailableFields IsNot Nothing Then
            For Each col In mAvailableFields
                lbAvail.Items.Add(Me.GetColumnFriendlyName(col))
            Next
        End If

        ' Selecting the first item keeps Add usable; an empty list disables it.
        If lbAvail.Items.Count > 0 Then
            lbAvail.SelectedIndex = 0
            uiBtnAdd.Enabled = True
        Else
            uiBtnAdd.Enabled = False
        End If
    End Sub

    Private Sub AddVisibleField(ByVal column As GridEXColumn, ByVal refresh As Boolean)
        If mVisibleFields Is Nothing Then mVisibleFields = New ArrayList
        mVisibleFields.Add(column)
        If refresh Then Me.FillVisibleList()
    End Sub

    ''' <summary>
    ''' No sort here, since the order of the visible list is the user's chosen column order.
    ''' </summary>
    Private Sub FillVisibleList()
        Dim col As GridEXColumn
        lbVisible.Items.Clear()

        If mVisibleFields IsNot Nothing Then
            For Each col In mVisibleFields
                lbVisible.Items.Add(Me.GetColumnFriendlyName(col))
            Next
        End If

        If lbVisible.Items.Count > 0 Then
            lbVisible.SelectedIndex = 0
            uiBtnRemove.Enabled = True
        Else
            uiBtnRemove.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' For example, with three items, index 0 disables Move Up and index 2 disables Move Down,
    ''' which keeps the move handlers inside the list bounds.
    ''' </summary>
    Private Sub lbVisible_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles lbVisible.SelectedIndexChanged
        uiBtnMoveUp.Enabled = (lbVisible.SelectedIndex > 0)
        uiBtnMoveDown.Enabled = (lbVisible.SelectedIndex < lbVisible.Items.Count - 1)
    End Sub

    Private Sub lbAvail_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles lbAvail.DoubleClick
        Me.uiBtnAdd_Click(Nothing, EventArgs.Empty)
    End Sub

    Private Sub lbVisible_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles lbVisible.DoubleClick
        Me.uiBtnRemove_Click(Nothing, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' An empty caption with a Tag shows the Tag instead, and the caption "Category" is shown as
    ''' "ID/Status"; any other caption is returned unchanged.
    ''' </summary>
    Function GetColumnFriendlyName(ByVal column As GridEXColumn) As String
        If column.Caption.Length = 0 And column.Tag IsNot Nothing Then
            Return column.Tag
        Else
            Select Case column.Caption
                Case "Category"
                    Return "ID/Status"
            End Select

            Return column.Caption
        End If
    End Function

    ''' <summary>
    ''' The chosen column is appended to the end of the visible list and selected there. The
    ''' available selection stays at the same index, or moves to the new last item, so with four
    ''' items and index 3 removed the selection lands on index 2.
    ''' </summary>
    Private Sub uiBtnAdd_Click(ByVal sender As Object, ByVal e As EventArgs) Handles uiBtnAdd.Click
        If lbAvail.SelectedIndex = -1 Then Exit Sub
        Dim remIndex As Integer = lbAvail.SelectedIndex
        Dim col As GridEXColumn = mAvailableFields(remIndex)
        mAvailableFields.Remove(col)
        Me.FillAvailableList()

        Me.AddVisibleField(col, True)
        lbVisible.SelectedIndex = lbVisible.Items.Count - 1
        If remIndex < lbAvail.Items.Count Then
            lbAvail.SelectedIndex = remIndex
        Else
            lbAvail.SelectedIndex = lbAvail.Items.Count - 1
        End If
    End Sub

    ''' <summary>
    ''' The column goes back into the available list, which is re-sorted on refill, so its new index
    ''' is looked up with IndexOf instead of reusing the old one.
    ''' </summary>
    Private Sub uiBtnRemove_Click(ByVal sender As Object, ByVal e As EventArgs) Handles uiBtnRemove.Click
        If lbVisible.SelectedIndex = -1 Then Exit Sub
        Dim remIndex As Integer = lbVisible.SelectedIndex
        Dim col As GridEXColumn = mVisibleFields(remIndex)
        mVisibleFields.Remove(col)
        Me.FillVisibleList()

        Me.AddAvailableField(col, True)
        lbAvail.SelectedIndex = mAvailableFields.IndexOf(col)
        If remIndex < lbVisible.Items.Count Then
            lbVisible.SelectedIndex = remIndex
        Else
            lbVisible.SelectedIndex = lbVisible.Items.Count - 1
        End If
    End Sub

    ''' <summary>
    ''' Relies on the button being enabled only when the selected index is above 0; for example, the
    ''' item at index 2 is removed, reinserted at 1 and selected again at 1.
    ''' </summary>
    Private Sub uiBtnMoveUp_Click(ByVal sender As Object, ByVal e As EventArgs) Handles uiBtnMoveUp.Click
        Dim remIndex As Integer = lbVisible.SelectedIndex
        Dim col As GridEXColumn = mVisibleFields(remIndex)
        mVisibleFields.Remove(col)
        mVisibleFields.Insert(remIndex - 1, col)
        Me.FillVisibleList()
        lbVisible.SelectedIndex = remIndex - 1
    End Sub

    ''' <summary>
    ''' Mirrors the Move Up handler; the button is disabled on the last item, so remIndex + 1 stays
    ''' within the list.
    ''' </summary>
    Private Sub uiBtnMoveDown_Click(ByVal sender As Object, ByVal e As EventArgs) Handles uiBtnMoveDown.Click
        Dim remIndex As Integer = lbVisible.SelectedIndex
        Dim col As GridEXColumn = mVisibleFields(remIndex)
        mVisibleFields.Remove(col)
        mVisibleFields.Insert(remIndex + 1, col)
        Me.FillVisibleList()
        lbVisible.SelectedIndex = remIndex + 1
    End Sub

    ''' <summary>
    ''' Available columns are hidden, and visible columns get positions 0, 1, 2 and so on in list
    ''' order, which applies the user's order to the grid.
    ''' </summary>
    Private Sub uiBtnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles uiBtnOK.Click
        Dim col As GridEXColumn
        If mAvailableFields IsNot Nothing Then
            For Each col In mAvailableFields
                col.Visible = False
            Next
        End If

        If mVisibleFields IsNot Nothing Then
            Dim I As Integer = 0
            For Each col In mVisibleFields
                col.Visible = True
                col.Position = I
                I += 1
            Next
        End If

        Me.Close()
    End Sub

    Private Sub chkAutoSize_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkAutoSize.CheckedChanged
        mGrid.ColumnAutoResize = DirectCast(sender, CheckEdit).Checked
        If mGrid.ColumnAutoResize Then
            spnFrozen.Enabled = False
        Else
            spnFrozen.Enabled = True
        End If
    End Sub

    Private Sub uiBtnDetails_Click(ByVal sender As Object, ByVal e As EventArgs) Handles uiBtnDetails.Click
    End Sub

    ''' <summary>
    ''' The frozen count goes to the grid at once rather than waiting for OK.
    ''' </summary>
    Private Sub spnFrozen_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles spnFrozen.ValueChanged
        mGrid.FrozenColumns = spnFrozen.Value
    End Sub

    Private Sub frmSelectColumns_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load

    End Sub

    Private Sub Label3_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Label3.Click

    End Sub
End Class
