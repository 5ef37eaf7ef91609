' A modal dialog for choosing which of a GridEX grid's root-table columns are shown and in what
' order. ShowDialog(grid) splits the columns into two lists of column objects, one of hidden
' (available) columns and one of visible columns. Each list is mirrored into its list box by a
' Fill method, so a box index is also the list index. Add, Remove and the move buttons edit only
' these lists; column visibility and position change only when OK is clicked. The auto-size
' checkbox and frozen-columns spinner, however, write to the grid as soon as they change.
Imports Gallanex.Common
Imports Janus.Windows.GridEX

Public Class frmSelectColumns

    ''' <summary>
    ''' Created on first use by AddAvailableField and left Nothing if no column is hidden, which is
    ''' why every reader checks for Nothing.
    ''' </summary>
    Private mAvailableFields As ArrayList
    ''' <summary>
    ''' Created on first use by AddVisibleField. Its order is the column order that OK applies to
    ''' the grid.
    ''' </summary>
    Private mVisibleFields As ArrayList
    Public AssemblyInfo As New UI.Impact.AssemblyInfoEx

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

#End Region

#Region " Properties "

    Private mGrid As Janus.Windows.GridEX.GridEX
    Public Property Grid() As Janus.Windows.GridEX.GridEX
        Get
            Return mGrid
        End Get
        Set(ByVal Value As Janus.Windows.GridEX.GridEX)
            mGrid = Value
        End Set
    End Property

#End Region

#Region " Methods "

    Public Overloads Function ShowDialog(ByVal grid As Janus.Windows.GridEX.GridEX) As DialogResult
        mGrid = grid


        lbAvail.DisplayMember = "Caption"
        lbVisible.DisplayMember = "Caption"

        Dim i As Integer
        ' Marks every column as shown in the field chooser, so the filter in the next loop lets
        ' all of them through.
        For i = 0 To mGrid.RootTable.Columns.Count - 1
            Dim col As Janus.Windows.GridEX.GridEXColumn
            col = mGrid.RootTable.Columns.GetColumnInPosition(i)
            col.ShowInFieldChooser = True
        Next

        ' Walks the columns by position, so the visible list starts out in the grid's current
        ' on-screen order. Refresh is False so that each list box is filled only once, after this
        ' loop.
        For i = 0 To grid.RootTable.Columns.Count - 1
            Dim col As Janus.Windows.GridEX.GridEXColumn
            col = grid.RootTable.Columns.GetColumnInPosition(i)
            If col.ShowInFieldChooser Then
                If col.Visible Then
                    AddVisibleField(col, False)
                Else
                    AddAvailableField(col, False)
                End If
            End If
        Next
        FillAvailableList()
        FillVisibleList()

        ' The frozen-columns spinner is enabled only when auto-resize is off. The same rule is
        ' kept in chkAutoSize_CheckedChanged.
        If mGrid.ColumnAutoResize Then
            chkAutoSize.Checked = True
            spnFrozen.Enabled = False
        Else
            spnFrozen.Enabled = True
        End If
        spnFrozen.Value = mGrid.FrozenColumns

        Return Me.ShowDialog()
    End Function

    Private Sub AddAvailableField(ByVal column As Janus.Windows.GridEX.GridEXColumn, ByVal refresh As Boolean)
        If mAvailableFields Is Nothing Then
            mAvailableFields = New ArrayList
        End If

        mAvailableFields.Add(column)

        If refresh Then
            FillAvailableList()
        End If

    End Sub

    ''' <summary>
    ''' Sorts the ArrayList itself before filling the box, not just the displayed items, so item i
    ''' in lbAvail still matches mAvailableFields(i) after every refill.
    ''' </summary>
    Private Sub FillAvailableList()
        lbAvail.Items.Clear()

        If mAvailableFields IsNot Nothing Then

            Dim z As System.Globalization.CompareInfo = System.Globalization.CultureInfo.InvariantCulture.CompareInfo
            Dim sorter As New Gallanex.Common.GridEx.Sorting.ColumnCaptionSort(z, Globalization.CompareOptions.StringSort)
            mAvailableFields.Sort(sorter)
        End If

        If mAvailableFields IsNot Nothing Then
            For Each col As Janus.Windows.GridEX.GridEXColumn In mAvailableFields
                lbAvail.Items.Add(Me.GetColumnFriendlyName(col))
            Next
        End If

        ' Selects the first item when there is one, and enables Add only when the box has items.
        If lbAvail.Items.Count > 0 Then
            lbAvail.SelectedIndex = 0
            uiBtnAdd.Enabled = True
        Else
            uiBtnAdd.Enabled = False
        End If
    End Sub

    Private Sub AddVisibleField(ByVal column As Janus.Windows.GridEX.GridEXColumn, ByVal refresh As Boolean)
        If mVisibleFields Is Nothing Then
            mVisibleFields = New ArrayList
        End If

        mVisibleFields.Add(column)

        If refresh Then
            FillVisibleList()
        End If

    End Sub

    ''' <summary>
    ''' Unlike the available list, this list is not sorted, because its order is the order the user
    ''' is arranging.
    ''' </summary>
    Private Sub FillVisibleList()
        lbVisible.Items.Clear()

        If mVisibleFields IsNot Nothing Then
            For Each col As Janus.Windows.GridEX.GridEXColumn In mVisibleFields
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

#End Region

#Region " GUI Event Handlers "

    Private Sub lbVisible_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbVisible.SelectedIndexChanged
        ' MoveUp needs an item above the selection, and MoveDown needs one below it. The move
        ' handlers rely on this to keep index - 1 and index + 1 inside the list.
        uiBtnMoveUp.Enabled = (lbVisible.SelectedIndex > 0)
        uiBtnMoveDown.Enabled = (lbVisible.SelectedIndex < (lbVisible.Items.Count - 1))
    End Sub

    Private Sub lbAvail_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbAvail.DoubleClick
        uiBtnAdd_Click(Nothing, EventArgs.Empty)
    End Sub

    Private Sub lbVisible_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbVisible.DoubleClick
        uiBtnRemove_Click(Nothing, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Uses the Tag for a column whose caption is empty and whose Tag is set, shows the caption
    ''' "Category" as "ID/Status", and otherwise returns the caption unchanged.
    ''' </summary>
    Public Function GetColumnFriendlyName(ByVal column As Janus.Windows.GridEX.GridEXColumn) As String
        If column.Caption.Length = 0 And column.Tag IsNot Nothing Then
            Return column.Tag
        Else
            Select Case column.Caption
                Case "Category"
                    Return "ID/Status"
                Case Else
                    Return column.Caption
            End Select
        End If
    End Function

    ''' <summary>
    ''' Moves the selected column to the end of the visible list and selects it there. The available
    ''' box keeps the same index, or falls back to its last item. For example, with three available
    ''' items and index 2 selected, two items remain, so index 1 is selected; if none remain, Count
    ''' - 1 is -1 and clears the selection.
    ''' </summary>
    Private Sub uiBtnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnAdd.Click
        If lbAvail.SelectedIndex <> -1 Then
            Dim index As Integer = lbAvail.SelectedIndex
            Dim col As Janus.Windows.GridEX.GridEXColumn = mAvailableFields(index)
            mAvailableFields.Remove(col)
            FillAvailableList()
            AddVisibleField(col, True)
            Me.lbVisible.SelectedIndex = Me.lbVisible.Items.Count - 1
            If index < lbAvail.Items.Count Then
                lbAvail.SelectedIndex = index
            Else
                lbAvail.SelectedIndex = lbAvail.Items.Count - 1
            End If
        End If
    End Sub

    ''' <summary>
    ''' Mirrors uiBtnAdd_Click in the other direction. The column goes back into the available list,
    ''' which is re-sorted when it is refilled.
    ''' </summary>
    Private Sub uiBtnRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnRemove.Click
        If lbVisible.SelectedIndex <> -1 Then
            Dim index As Integer = lbVisible.SelectedIndex
            Dim col As Janus.Windows.GridEX.GridEXColumn = mVisibleFields(index)
            mVisibleFields.Remove(col)
            FillVisibleList()
            AddAvailableField(col, True)
            Me.lbAvail.SelectedIndex = Me.lbAvail.Items.Count - 1
            If index < lbVisible.Items.Count Then
                Me.lbVisible.SelectedIndex = index
            Else
                Me.lbVisible.SelectedIndex = lbVisible.Items.Count - 1
            End If
        End If
    End Sub

    Private Sub uiBtnMoveUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnMoveUp.Click
        ' For example, with index 3 selected, the column is removed and then inserted at 2, and
        ' the selection follows it to 2.
        Dim index As Integer = lbVisible.SelectedIndex
        Dim col As Janus.Windows.GridEX.GridEXColumn = mVisibleFields(index)
        mVisibleFields.Remove(col)
        mVisibleFields.Insert(index - 1, col)
        FillVisibleList()
        Me.lbVisible.SelectedIndex = index - 1
    End Sub

    Private Sub uiBtnMoveDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnMoveDown.Click
        Dim index As Integer = lbVisible.SelectedIndex
        Dim col As Janus.Windows.GridEX.GridEXColumn = mVisibleFields(index)
        mVisibleFields.Remove(col)
        mVisibleFields.Insert(index + 1, col)
        FillVisibleList()
        Me.lbVisible.SelectedIndex = index + 1
    End Sub

    ''' <summary>
    ''' Applies the lists to the grid. Available columns are hidden, and visible columns are shown
    ''' and given positions 0, 1, 2 and so on in list order. For example, a visible list of [B, A]
    ''' gives B position 0 and A position 1.
    ''' </summary>
    Private Sub uiBtnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnOK.Click

        If mAvailableFields IsNot Nothing Then
            For Each col As Janus.Windows.GridEX.GridEXColumn In mAvailableFields
                col.Visible = False
            Next
        End If

        If mVisibleFields IsNot Nothing Then
            Dim i As Integer = 0
            For Each col As Janus.Windows.GridEX.GridEXColumn In mVisibleFields
                col.Visible = True
                col.Position = i
                i += 1
            Next
        End If

        Me.Close()
    End Sub

    Private Sub chkAutoSize_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAutoSize.CheckedChanged

        ' Late-bound access to sender.Checked. The change is written to the grid at once, not
        ' deferred until OK.
        mGrid.ColumnAutoResize = sender.Checked
        If mGrid.ColumnAutoResize Then
            spnFrozen.Enabled = False
        Else
            spnFrozen.Enabled = True
        End If

    End Sub

    Private Sub uiBtnDetails_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnDetails.Click

    End Sub

    Private Sub spnFrozen_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles spnFrozen.ValueChanged
        ' Late-bound access to sender.Value, written straight to the grid. Setting spnFrozen.Value
        ' in ShowDialog also passes through here.
        mGrid.FrozenColumns = sender.Value
    End Sub

    Private Sub frmSelectColumns_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub Label3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label3.Click

    End Sub
#End Region

End Class
