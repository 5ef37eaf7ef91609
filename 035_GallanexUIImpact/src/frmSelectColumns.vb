' A modal dialog lets the user choose which columns of a GridEX root table are shown, in what
' order, and whether columns auto-resize or stay frozen. ShowDialog takes the grid, splits its
' columns into a visible list and an available list, and fills two list boxes from them. The add,
' remove and move handlers edit those ArrayLists and refill the boxes, and OK writes Visible and
' Position back to the grid. Auto-size and frozen-column changes reach the grid as soon as the
' controls change, not on OK.
Imports System.Globalization
Imports Janus.Windows.GridEX

Imports Gallanex.Common.GridEx.Sorting

Public Class frmSelectColumns
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex

    ''' <summary>
    ''' Each backing list holds GridEXColumn objects, and row i of its list box shows item i, so
    ''' handlers can use a list box index directly as an index into the list.
    ''' </summary>
    Private mAvailableFields As ArrayList
    Private mVisibleFields As ArrayList

    Private mGrid As Janus.Windows.GridEX.GridEX
    Public AssemblyInfo As New AssemblyInfoEx


    Public Property Grid() As Janus.Windows.GridEX.GridEX
        Get
            Return mGrid
        End Get
        Set(ByVal Value As Janus.Windows.GridEX.GridEX)
            mGrid = Value
        End Set
    End Property

    ''' <summary>
    ''' Stores the grid for the other handlers, builds both field lists, syncs the auto-size and
    ''' frozen controls with the grid, and then shows the form modally.
    ''' </summary>
    Public Overloads Function ShowDialog(ByVal grid As Janus.Windows.GridEX.GridEX) As DialogResult
        mGrid = grid
        ' set display members
        lbAvail.DisplayMember = "Caption"
        lbVisible.DisplayMember = "Caption"
        ' set field lists
        ' first, make all the fields available for chooser
        Dim i As Integer
        Dim col As GridEXColumn
        Dim gcol As GridEXColumn
        ' Every column is marked choosable first, so the check in the next loop passes for each
        ' column and each one ends up in exactly one list.
        For i = 0 To mGrid.RootTable.Columns.Count - 1 Step 1
            col = mGrid.RootTable.Columns.GetColumnInPosition(i)
            col.ShowInFieldChooser = True
        Next i


        ' Columns are walked by position, so the visible list starts out in the grid's current
        ' display order; refresh is False here so each box is filled only once, below.
        For i = 0 To grid.RootTable.Columns.Count - 1 Step 1
            gcol = grid.RootTable.Columns.GetColumnInPosition(i)
            If gcol.ShowInFieldChooser = True Then
                If gcol.Visible = True Then
                    AddVisibleField(gcol, False)
                Else
                    AddAvailableField(gcol, False)
                End If
            End If

        Next i

        ' fill lists
        FillAvailableList()
        FillVisibleList()

        ' Checking the box raises chkAutoSize_CheckedChanged, which writes the same value back to
        ' the grid and also disables the spinner.
        If mGrid.ColumnAutoResize Then
            chkAutoSize.Checked = True
            spnFrozen.Enabled = False
        Else
            spnFrozen.Enabled = True
        End If

        ' If this changes the spinner's value, spnFrozen_ValueChanged runs and writes the same
        ' count back to the grid.
        spnFrozen.Value = mGrid.FrozenColumns

        Return MyBase.ShowDialog()
    End Function

    ''' <summary>
    ''' Creates the list on first use; refresh is False when many fields are added in a row and True
    ''' when one field is moved by a button.
    ''' </summary>
    Private Sub AddAvailableField(ByVal column As GridEXColumn, ByVal refresh As Boolean)
        If mAvailableFields Is Nothing Then
            mAvailableFields = New ArrayList()
        End If
        mAvailableFields.Add(column)
        If refresh Then
            FillAvailableList()
        End If
    End Sub
    Private Sub FillAvailableList()
        lbAvail.Items.Clear()
        Dim f As GridEXColumn
        If mAvailableFields IsNot Nothing Then
            ' sort list
            Dim ci As CompareInfo
            ' Sorting uses the invariant culture with StringSort before the box is filled, so the
            ' backing list and the box rows keep the same order.
            ci = CultureInfo.InvariantCulture.CompareInfo
            Dim cs As New ColumnCaptionSort(ci, CompareOptions.StringSort)
            mAvailableFields.Sort(cs)
        End If

        If mAvailableFields IsNot Nothing Then
            For Each f In mAvailableFields
                lbAvail.Items.Add(GetColumnFriendlyName(f))
            Next
        End If

        ' Selecting row 0 when the box has rows lets Add work at once; Add is disabled when
        ' nothing is left to add.
        If lbAvail.Items.Count > 0 Then
            lbAvail.SelectedIndex = 0
            uiBtnAdd.Enabled = True
        Else
            uiBtnAdd.Enabled = False
        End If
    End Sub

    Private Sub AddVisibleField(ByVal column As GridEXColumn, ByVal refresh As Boolean)
        If mVisibleFields Is Nothing Then
            mVisibleFields = New ArrayList()
        End If

        mVisibleFields.Add(column)
        If refresh Then
            FillVisibleList()
        End If
    End Sub
    ''' <summary>
    ''' No sort here: the order of this list is the column order that OK applies to the grid.
    ''' </summary>
    Private Sub FillVisibleList()
        Dim f As GridEXColumn
        lbVisible.Items.Clear()
        If mVisibleFields IsNot Nothing Then
            For Each f In mVisibleFields
                lbVisible.Items.Add(GetColumnFriendlyName(f))

            Next
        End If

        If lbVisible.Items.Count > 0 Then
            lbVisible.SelectedIndex = 0
            uiBtnRemove.Enabled = True
        Else
            uiBtnRemove.Enabled = False
        End If
    End Sub


    Private Sub lbVisible_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbVisible.SelectedIndexChanged
        ' Example with 3 rows: selecting row 2 enables Up, and Down stays off because 2 is not
        ' less than 2.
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
    ''' Falls back to Tag only when the caption is empty and Tag is set; the caption "Category" is
    ''' shown as "ID/Status" and any other caption is shown unchanged.
    ''' </summary>
    Public Function GetColumnFriendlyName(ByVal column As GridEXColumn) As String
        ' Special cases
        If column.Caption.Length = 0 And column.Tag Is Nothing = False Then
            Return (CType(column.Tag, String))
        Else
            'check to see if caption is translatable
            Dim caption As String = column.Caption
            Select Case caption
                Case "Category"
                    Return ("ID/Status")
                Case Else
                    Return column.Caption
            End Select
        End If
    End Function


    Private Sub uiBtnAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiBtnAdd.Click
        If lbAvail.SelectedIndex <> -1 Then
            Dim index As Integer = lbAvail.SelectedIndex
            Dim field As GridEXColumn = CType(mAvailableFields(index), GridEXColumn)
            ' Remove works by reference and drops the column that was just read by index.
            mAvailableFields.Remove(field)
            FillAvailableList()
            AddVisibleField(field, True)
            lbVisible.SelectedIndex = lbVisible.Items.Count - 1
            ' Keeps the selection at the same row. Example: with 3 rows, removing row 2 leaves 2
            ' rows, so row 1 is selected; an empty box gets -1, which clears the selection.
            If index < lbAvail.Items.Count Then
                lbAvail.SelectedIndex = index
            Else
                lbAvail.SelectedIndex = lbAvail.Items.Count - 1
            End If
        Else
        End If
    End Sub


    Private Sub uiBtnRemove_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiBtnRemove.Click
        If lbVisible.SelectedIndex <> -1 Then
            Dim index As Integer = lbVisible.SelectedIndex
            Dim field As GridEXColumn = CType(mVisibleFields(index), GridEXColumn)
            mVisibleFields.Remove(field)
            FillVisibleList()
            AddAvailableField(field, True)
            lbAvail.SelectedIndex = lbAvail.Items.Count - 1
            If index < lbVisible.Items.Count Then
                lbVisible.SelectedIndex = index
            Else
                lbVisible.SelectedIndex = lbVisible.Items.Count - 1
            End If
        Else
        End If
    End Sub


    Private Sub uiBtnMoveUp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiBtnMoveUp.Click
        Dim index As Integer = lbVisible.SelectedIndex
        Dim field As GridEXColumn = CType(mVisibleFields(index), GridEXColumn)
        mVisibleFields.Remove(field)
        ' After the removal, inserting at index - 1 puts the field before its former neighbour;
        ' the button is enabled only when index is above 0.
        mVisibleFields.Insert(index - 1, field)
        FillVisibleList()
        lbVisible.SelectedIndex = index - 1
    End Sub


    Private Sub uiBtnMoveDown_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiBtnMoveDown.Click
        Dim index As Integer = lbVisible.SelectedIndex
        Dim field As GridEXColumn = CType(mVisibleFields(index), GridEXColumn)
        mVisibleFields.Remove(field)
        ' Example: [A,B,C] with A selected becomes [B,C], and inserting at 1 gives [B,A,C].
        mVisibleFields.Insert(index + 1, field)
        FillVisibleList()
        lbVisible.SelectedIndex = index + 1
    End Sub


    Private Sub uiBtnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiBtnOK.Click
        ' begin by setting all in available list to visible = false
        Dim column As GridEXColumn

        ' Available columns are hidden, but their Position values are left as they were.
        If mAvailableFields IsNot Nothing Then
            For Each column In mAvailableFields
                column.Visible = False
            Next
        End If

        ' now set visible items to visible in proper order
        If mVisibleFields IsNot Nothing Then
            ' Visible columns get positions 0, 1, 2… in list order, so the grid shows them in the
            ' order chosen in the dialog.
            Dim i As Integer = 0
            For Each column In mVisibleFields
                column.Visible = True
                column.Position = i
                i = i + 1
            Next
        End If

        Me.Close()
    End Sub


    Private Sub chkAutoSize_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkAutoSize.CheckedChanged
        ' sender is read late-bound; the grid changes right away, so closing without OK keeps this
        ' setting.
        mGrid.ColumnAutoResize = sender.Checked
        If mGrid.ColumnAutoResize Then 'You cant have frozen columns with auto-fit
            spnFrozen.Enabled = False
        Else
            spnFrozen.Enabled = True
        End If
    End Sub


    Private Sub uiBtnDetails_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiBtnDetails.Click
    End Sub


    Private Sub spnFrozen_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles spnFrozen.ValueChanged
        ' Reads the spinner value late-bound and applies it to the grid right away, like the
        ' auto-size setting.
        mGrid.FrozenColumns = sender.value


    End Sub

    Private Sub frmSelectColumns_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub


    Private Sub Label3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label3.Click

    End Sub
End Class
