' Lets the user choose which grid columns are shown and in what order, using two in-memory lists
' that mirror the two list boxes. ShowDialog sorts the grid's field-chooser columns into a hidden
' list and a visible list, then the Fill methods rebuild each list box from its list. The add,
' remove and move buttons shuffle columns between and within the lists, and OK writes Visible and
' Position back to the grid. Auto-resize and frozen-column changes are written to the grid at
' once, not on OK. Edit passes the selected visible column, with the host objects, table type and
' entity name, to GridExFunctions.
Imports System.Globalization
Imports Act.UI
Imports Act.Framework
Imports Janus.Windows.GridEX
Imports Janus.Windows.GridEX.EditControls
Imports Gallanex.Common.Classes.ACTData

Partial Public Class frmSelectColumns
    ''' <summary>
    ''' Each list holds GridEXColumn objects and is created on the first add, so either may stay
    ''' Nothing when the grid has no matching columns. mVisibleFields is kept in display order.
    ''' </summary>
    Private mAvailableFields As ArrayList
    Private mVisibleFields As ArrayList

    Private _sEntityname As String

    Private _sACTDatabasesTypes As ACTTableName

    Private HostApplication As ActApplication

    Private HostFramework As ActFramework

    Public Sub New(ByVal HostApplication As ActApplication, ByVal HostFramework As ActFramework)
        InitializeComponent()
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
    End Sub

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
    ''' sACTDatabasesTypes arrives as Object and is converted implicitly when assigned to the
    ''' ACTTableName property.
    ''' </summary>
    Public Function ShowDialog(ByVal ACTApp As ActApplication, ByVal sACTDatabasesTypes As Object, ByVal grid As Janus.Windows.GridEX.GridEX, ByVal sEntityName As String) As DialogResult
        mGrid = grid

        lbAvail.DisplayMember = "Caption"
        lbAvail.ValueMember = "Caption"
        lbAvail.Sorted = True
        lbVisible.DisplayMember = "Caption"

        Me.sEntityName = sEntityName

        Me.sACTDatabasesTypes = sACTDatabasesTypes

        Dim i As Integer

        Dim ACTFrm As Gallanex.Common.Utilities.frmProgressBar = New Gallanex.Common.Utilities.frmProgressBar

        ' The progress form is always created but shown only for more than 200 columns; for
        ' example, with 250 columns the bar reaches 250 on the last one. The loop tests Visible,
        ' so smaller grids skip the updates.
        If mGrid.RootTable.Columns.Count > 200 Then
            ACTFrm.ProgressBar1.Maximum = mGrid.RootTable.Columns.Count
            ACTFrm.Visible = True
            ACTFrm.Show()
            ACTFrm.Refresh()

        End If

        ' GetColumnInPosition walks columns in their current on-screen order, so the visible list
        ' starts in the grid's order. Columns with ShowInFieldChooser off go into neither list, so
        ' OK never touches them.
        For i = 0 To grid.RootTable.Columns.Count - 1
            If ACTFrm.Visible Then ACTFrm.ProgressBar1.Value = i + 1
            ' Keep in order
            Dim col As Janus.Windows.GridEX.GridEXColumn = grid.RootTable.Columns.GetColumnInPosition(i)

            If col.ShowInFieldChooser Then
                If col.Visible Then
                    ' Refresh is False during the bulk load, so each list box is filled once after
                    ' the loop.
                    AddVisibleField(col, False)

                Else
                    AddAvailableField(col, False)
                End If
            End If
        Next
        FillAvailableList()
        FillVisibleList()

        If mGrid.ColumnAutoResize Then
            chkAutoSize.Checked = True
            spnFrozen.Enabled = False

        Else
            spnFrozen.Enabled = True
        End If

        ' Setting Value raises ValueChanged, which writes the same count back to the grid.
        spnFrozen.Value = CType(mGrid.FrozenColumns, Decimal)

        ACTFrm.Close()

        Return MyBase.ShowDialog(CType(MyBase.Parent, IWin32Window))

    End Function

    Private Sub AddAvailableField(ByVal column As GridEXColumn, ByVal refresh As Boolean)
        If mAvailableFields Is Nothing Then
            mAvailableFields = New ArrayList()
        End If

        mAvailableFields.Add(column)

        If refresh Then
            FillAvailableList()
        End If
    End Sub

    ''' <summary>
    ''' The whole list is re-sorted on every refill, so a column returned from the visible side
    ''' lands in sorted order rather than at the end. Because lbAvail also sorts its own items, list
    ''' box indexes need not match mAvailableFields indexes.
    ''' </summary>
    Private Sub FillAvailableList()
        lbAvail.Items.Clear()
        If mAvailableFields IsNot Nothing Then
            Dim comparer As CompareInfo = CultureInfo.InvariantCulture.CompareInfo
            Dim col As Sorting.ColumnKeySort = New Sorting.ColumnKeySort(comparer, CompareOptions.StringSort)
            mAvailableFields.Sort(col)
        End If
        If mAvailableFields IsNot Nothing Then
            For Each column As GridEXColumn In mAvailableFields
                lbAvail.Items.Add(GetColumnFriendlyName(column))
            Next
        End If
        ' Add is enabled only while there is something to add, and the first item is preselected.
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
    ''' Items are added in mVisibleFields order, so a list box index equals the array index; the
    ''' remove, move, edit and details handlers rely on this.
    ''' </summary>
    Private Sub FillVisibleList()
        lbVisible.Items.Clear()
        If mVisibleFields IsNot Nothing Then
            For Each column As GridEXColumn In mVisibleFields
                lbVisible.Items.Add(GetColumnFriendlyName(column))
            Next
        End If
        If lbVisible.Items.Count > 0 Then
            lbVisible.SelectedIndex = 0
            uiBtnRemove.Enabled = True
        Else
            uiBtnRemove.Enabled = False
        End If
    End Sub

    Private Sub lbVisible_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles lbVisible.SelectedIndexChanged
        ' Move up is off for the first row and move down for the last.
        uiBtnMoveUp.Enabled = lbVisible.SelectedIndex > 0
        uiBtnMoveDown.Enabled = lbVisible.SelectedIndex < (lbVisible.Items.Count - 1)
        'VIEW SELECTED COLUMN:

        If lbVisible.SelectedIndex = -1 Then Return
        Dim CurrentIndex As Integer = lbVisible.SelectedIndex
        Dim column As GridEXColumn = CType(mVisibleFields(CurrentIndex), GridEXColumn)
        ' The button shows the raw Caption, not the friendly name.
        uiBtnEdit.Text = "Edit column : " & column.Caption
    End Sub

    Private Sub lbAvail_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles lbAvail.DoubleClick
        uiBtnAdd_Click(Nothing, EventArgs.Empty)
    End Sub

    Private Sub lbVisible_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles lbVisible.DoubleClick
        uiBtnRemove_Click(Nothing, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' A blank caption falls back to the Tag text, so Caption "" with Tag "Phone" gives "Phone". A
    ''' blank caption with no Tag gives "". The "Category" column is shown as "ID/Status".
    ''' </summary>
    Public Function GetColumnFriendlyName(ByVal column As GridEXColumn) As String
        If (column.Caption.Length = 0) And (column.Tag IsNot Nothing) Then
            Return CStr(column.Tag)
        Else
            Select Case column.Caption
                Case "Category"
                    Return "ID/Status"
                Case Else
                    Return column.Caption
            End Select
        End If
    End Function

    Private Sub uiBtnAdd_Click(ByVal sender As Object, ByVal e As EventArgs) Handles uiBtnAdd.Click
        If lbAvail.SelectedIndex = -1 Then Return
        Dim column As GridEXColumn = Nothing
        Dim index As Integer = lbAvail.SelectedIndex
        ' The column is found by its display name, not by index, because the two sorts can order
        ' things differently. If two columns share a name, the first one in the list wins.
        For Each col As GridEXColumn In mAvailableFields
            If GetColumnFriendlyName(col) = lbAvail.SelectedItem Then
                column = col
                Exit For
            End If
        Next col
        mAvailableFields.Remove(column)
        FillAvailableList()
        AddVisibleField(column, True)
        ' The added column is appended to the end of the visible order and selected.
        lbVisible.SelectedIndex = lbVisible.Items.Count - 1
        ' This keeps the selection in the same slot. If the last item was taken, it steps back
        ' one: with 5 items and index 4 taken, 4 remain and index 3 is selected.
        If index < lbAvail.Items.Count Then
            lbAvail.SelectedIndex = index
        Else
            lbAvail.SelectedIndex = lbAvail.Items.Count - 1
        End If
    End Sub

    Private Sub uiBtnRemove_Click(ByVal sender As Object, ByVal e As EventArgs) Handles uiBtnRemove.Click
        If lbVisible.SelectedIndex = -1 Then Return
        Dim index As Integer = lbVisible.SelectedIndex
        Dim column As GridEXColumn = CType(mVisibleFields(index), GridEXColumn)
        mVisibleFields.Remove(column)
        FillVisibleList()
        AddAvailableField(column, True)
        ' The returned column is reselected by name in the freshly sorted list.
        lbAvail.SelectedItem = GetColumnFriendlyName(column)
        If index < lbVisible.Items.Count Then
            lbVisible.SelectedIndex = index
        Else
            lbVisible.SelectedIndex = lbVisible.Items.Count - 1
        End If
    End Sub

    Private Sub uiBtnMoveUp_Click(ByVal sender As Object, ByVal e As EventArgs) Handles uiBtnMoveUp.Click
        Dim index As Integer = lbVisible.SelectedIndex
        Dim column As GridEXColumn = CType(mVisibleFields(index), GridEXColumn)
        mVisibleFields.Remove(column)
        ' This relies on the button being disabled at index 0. Removing first and then inserting
        ' at index - 1 swaps the item with the one above it.
        mVisibleFields.Insert(index - 1, column)
        FillVisibleList()
        lbVisible.SelectedIndex = index - 1
    End Sub

    Private Sub uiBtnMoveDown_Click(ByVal sender As Object, ByVal e As EventArgs) Handles uiBtnMoveDown.Click
        Dim index As Integer = lbVisible.SelectedIndex

        Dim column As GridEXColumn = CType(mVisibleFields(index), GridEXColumn)
        mVisibleFields.Remove(column)
        ' After Remove the list is one shorter, so inserting at index + 1 places the item after
        ' its old neighbour: in [A,B,C], moving A gives [B,C] and then [B,A,C].
        mVisibleFields.Insert(index + 1, column)
        FillVisibleList()
        lbVisible.SelectedIndex = index + 1
    End Sub

    Private Sub uiBtnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles uiBtnOK.Click

        ' Hidden columns are switched off first. Visible ones then get positions 0, 1, 2… in list
        ' order, so the grid matches the right-hand list. Closing the form any other way skips
        ' this step.
        If mAvailableFields IsNot Nothing Then
            For Each column As GridEXColumn In mAvailableFields
                column.Visible = False
            Next column
        End If

        If mVisibleFields IsNot Nothing Then
            Dim i As Integer = 0
            For Each column As GridEXColumn In mVisibleFields
                column.Visible = True
                column.Position = i
                i += 1
            Next column
        End If

        Close()
    End Sub

    Private Sub chkAutoSize_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkAutoSize.CheckedChanged
        ' Sender is read late-bound. The frozen-column spinner is disabled while auto-resize is
        ' on.
        mGrid.ColumnAutoResize = sender.Checked
        If mGrid.ColumnAutoResize Then
            spnFrozen.Enabled = False
        Else
            spnFrozen.Enabled = True
        End If

    End Sub


    Private Sub uiBtnDetails_Click(sender As Object, e As EventArgs)

        'VIEW SELECTED COLUMN DETAILS:

        If lbVisible.SelectedIndex = -1 Then Return

        Dim index As Integer = lbVisible.SelectedIndex
        ' The column is read by index from mVisibleFields and opened in a modal details form.
        Dim column As GridEXColumn = CType(mVisibleFields(index), GridEXColumn)

        Dim editfrm As New frmSelectColumnDetails(column)

        editfrm.ShowDialog()
    End Sub

    Public Property sEntityName() As String
        Get
            Return _sEntityname
        End Get
        Set(ByVal value As String)
            _sEntityname = value
        End Set
    End Property

    Public Property sACTDatabasesTypes() As ACTTableName
        Get
            Return _sACTDatabasesTypes
        End Get
        Set(ByVal value As ACTTableName)
            _sACTDatabasesTypes = value
        End Set
    End Property
    Private Sub uiBtnEdit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles uiBtnEdit.Click
        'VIEW SELECTED COLUMN:

        If lbVisible.SelectedIndex = -1 Then Return
        Dim CurrentIndex As Integer = lbVisible.SelectedIndex

        ' The table type and entity name stored by ShowDialog are passed through with the column,
        ' which is read by index from the visible list.
        GridExFunctions.GridExColumnEdit(HostApplication, HostFramework, sACTDatabasesTypes, sEntityName, CType(mVisibleFields(CurrentIndex), GridEXColumn))

    End Sub

    Private Sub spnFrozen_ValueChanged(sender As Object, e As EventArgs) Handles spnFrozen.ValueChanged
        ' The value is read late-bound and applied to the grid immediately, whether or not OK is
        ' pressed.
        mGrid.FrozenColumns = sender.value
    End Sub


End Class
