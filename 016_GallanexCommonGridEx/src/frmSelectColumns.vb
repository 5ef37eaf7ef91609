' A modal dialog for choosing which grid columns are shown and in what order. ShowDialog must be
' called with the grid first: it walks the columns in display order and splits those offered in
' the field chooser into a visible list and an available list, based on each column's Visible
' flag. Add, Remove, Move Up and Move Down change only these two lists and then refill the list
' boxes, so a list box index always matches a list index. Only OK writes Visible and Position back
' to the columns, while the auto-size checkbox and the frozen-column spinner change the grid as
' soon as they are used.
Imports System.Globalization
Imports Janus.Windows.GridEX

Public Class frmSelectColumns
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Hidden columns the user can add. The list is created on first use, so it stays Nothing when
    ''' no column qualifies, and it is re-sorted on every refill.
    ''' </summary>
    Private mAvailableFields As ArrayList
    ''' <summary>
    ''' Columns to show, in the order they will get as Position when OK is clicked.
    ''' </summary>
    Private mVisibleFields As ArrayList
    ''' <summary>
    ''' Kept from the constructor only so they can be passed to GridExColumnEdit.
    ''' </summary>
    Private HostApplication As Act.UI.ActApplication
    Private HostFramework As Act.Framework.ActFramework
    Public Sub New(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework

    End Sub
    ''' <summary>
    ''' Set by ShowDialog; the checkbox and spinner handlers write straight to it, so it must be set
    ''' before they fire.
    ''' </summary>
    Private mGrid As Janus.Windows.GridEX.GridEX
    Public Property Grid() As Janus.Windows.GridEX.GridEX
        Get
            Return mGrid
        End Get
        Set(ByVal Value As Janus.Windows.GridEX.GridEX)
            mGrid = Value
        End Set
    End Property
    Public Overloads Function ShowDialog(ByVal ACTApp As Act.UI.ActApplication, ByVal sACTDatabasesTypes As Object, ByVal grid As Janus.Windows.GridEX.GridEX, ByVal sEntityName As String) As DialogResult
        mGrid = grid
        lbAvail.DisplayMember = "Caption"
        lbVisible.DisplayMember = "Caption"
        Me.sEntityName = sEntityName
        ' CType throws if the caller passes anything other than an ACTTableName.
        Me.sACTDatabasesTypes = CType(sACTDatabasesTypes, Gallanex.Common.Classes.ACTData.ACTTableName)

        Dim col As GridEXColumn
        Dim ProgressForm As New Gallanex.Common.Utilities.frmProgressBar
        Dim i As Integer
        ' The progress form only appears above 200 columns. With 250 columns, Maximum is 250 and
        ' the last pass sets Value to 250. Otherwise the form is never shown, the Visible test in
        ' the loop skips updates, and Close still runs.
        If mGrid.RootTable.Columns.Count > 200 Then
            ProgressForm.ProgressBar1.Maximum = mGrid.RootTable.Columns.Count
            ProgressForm.Visible = True
            ProgressForm.Show()
            ProgressForm.Refresh()
        End If

        For i = 0 To grid.RootTable.Columns.Count - 1
            If ProgressForm.Visible Then ProgressForm.ProgressBar1.Value = i + 1
            ' Walking by position, not by collection index, makes the visible list start in the
            ' current on-screen order.
            col = grid.RootTable.Columns.GetColumnInPosition(i)
            ' Columns hidden from the field chooser go into neither list, so OK never changes
            ' them.
            If col.ShowInFieldChooser Then
                If col.Visible Then
                    ' Refresh is off here because both lists are filled once after the loop.
                    AddVisibleField(col, False)
                Else
                    AddAvailableField(col, False)
                End If
            End If
        Next
        FillAvailableList()
        FillVisibleList()
        If mGrid.ColumnAutoResize Then
            ' Setting Checked raises CheckedChanged, which writes the same value back to the grid.
            chkAutoSize.Checked = True
            spnFrozen.Enabled = False
        Else
            spnFrozen.Enabled = True
        End If
        ' This also raises ValueChanged, which writes the same count back to FrozenColumns.
        spnFrozen.Value = mGrid.FrozenColumns
        ProgressForm.Close()
        Return ShowDialog(Me.Parent)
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
    Private Sub FillAvailableList()
        Dim column As Janus.Windows.GridEX.GridEXColumn
        lbAvail.Items.Clear()

        If Not mAvailableFields Is Nothing Then
            Dim ColComparer As System.Collections.IComparer
            Dim enUSComparer As CompareInfo = CultureInfo.InvariantCulture.CompareInfo
            ' The list is sorted with the invariant culture's string sort before the box is
            ' filled, so box order and list order stay the same.
            ColComparer = New Sorting.ColumnKeySort(enUSComparer, CompareOptions.StringSort)
            mAvailableFields.Sort(ColComparer)
        End If

        If Not mAvailableFields Is Nothing Then
            For Each column In mAvailableFields
                lbAvail.Items.Add(GetColumnFriendlyName(column))
            Next
        End If

        ' Selecting the first item keeps Add usable; with an empty list the button is disabled.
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
    Private Sub FillVisibleList()
        Dim column As Janus.Windows.GridEX.GridEXColumn
        lbVisible.Items.Clear()
        If Not mVisibleFields Is Nothing Then
            For Each column In mVisibleFields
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
    Private Sub lbVisible_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles lbVisible.SelectedIndexChanged
        ' With three items, index 0 disables Up and index 2 disables Down, so the move handlers
        ' never go outside the list.
        uiBtnMoveUp.Enabled = lbVisible.SelectedIndex > 0
        uiBtnMoveDown.Enabled = lbVisible.SelectedIndex < lbVisible.Items.Count - 1
        If lbVisible.SelectedIndex <> -1 Then
            Dim i As Int32
            Dim column As Janus.Windows.GridEX.GridEXColumn

            i = lbVisible.SelectedIndex
            ' Visible box items were added in list order, so the box index reads the matching
            ' column.
            column = mVisibleFields.Item(i)
            Me.uiBtnEdit.Text = "Edit column : " & column.Caption
        End If

    End Sub
    Private Sub lbAvail_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbAvail.DoubleClick
        Call uiBtnAdd_Click(Nothing, System.EventArgs.Empty)
    End Sub
    Private Sub lbVisible_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbVisible.DoubleClick
        Call uiBtnRemove_Click(Nothing, System.EventArgs.Empty)
    End Sub
    Public Function GetColumnFriendlyName(ByVal column As GridEXColumn) As String
        ' A column with no caption but a Tag shows the Tag text, and the caption "Category" shows
        ' as "ID/Status". These are display strings only, since columns are always looked up
        ' through the field lists by index.
        If column.Caption.Length = 0 And Not column.Tag Is Nothing Then
            Return CType(column.Tag, String)
        Else
            Select Case column.Caption
                Case "Category"
                    Return "ID/Status"
                Case Else
                    Return column.Caption
            End Select
        End If
    End Function
    Private Sub uiBtnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnAdd.Click
        If lbAvail.SelectedIndex <> -1 Then
            Dim i As Int32
            Dim Column As Janus.Windows.GridEX.GridEXColumn

            i = lbAvail.SelectedIndex
            Column = mAvailableFields.Item(i)
            ' The column is removed by reference, added to the end of the visible list and
            ' selected there.
            mAvailableFields.Remove(Column)

            FillAvailableList()
            AddVisibleField(Column, True)
            lbVisible.SelectedIndex = lbVisible.Items.Count - 1

            ' Keeps the selection at the same slot, or the last one. For example, taking index 4
            ' of 5 leaves 4 items, so index 3 is selected.
            If i < lbAvail.Items.Count Then
                lbAvail.SelectedIndex = i
            Else
                lbAvail.SelectedIndex = lbAvail.Items.Count - 1
            End If
        End If
    End Sub
    Private Sub uiBtnRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnRemove.Click
        If lbVisible.SelectedIndex <> -1 Then
            Dim i As Int32
            Dim column As Janus.Windows.GridEX.GridEXColumn

            i = lbVisible.SelectedIndex
            column = mVisibleFields.Item(i)
            mVisibleFields.Remove(column)

            FillVisibleList()
            AddAvailableField(column, True)
            ' The available list is re-sorted on refill, so the column's new place is found with
            ' IndexOf instead of using i.
            lbAvail.SelectedIndex = mAvailableFields.IndexOf(column)
            If i < lbVisible.Items.Count Then
                lbVisible.SelectedIndex = i
            Else
                lbVisible.SelectedIndex = lbVisible.Items.Count - 1
            End If
        End If

    End Sub
    Private Sub uiBtnMoveUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles uiBtnMoveUp.Click
        Dim i As Int32
        Dim column As Janus.Windows.GridEX.GridEXColumn

        i = lbVisible.SelectedIndex
        ' This relies on Up being enabled only for index > 0. Removing and inserting at i - 1
        ' swaps the column with the one before it, for example from 2 to 1.
        column = mVisibleFields.Item(i)
        mVisibleFields.Remove(column)
        mVisibleFields.Insert(i - 1, column)
        FillVisibleList()
        lbVisible.SelectedIndex = i - 1

    End Sub
    Private Sub uiBtnMoveDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles uiBtnMoveDown.Click
        Dim i As Int32
        Dim column As Janus.Windows.GridEX.GridEXColumn

        i = lbVisible.SelectedIndex
        column = mVisibleFields.Item(i)
        mVisibleFields.Remove(column)
        ' After Remove the list is one shorter, so inserting at i + 1 puts the column after its
        ' former successor. For example, [A,B,C] with B selected becomes [A,C] and then [A,C,B].
        mVisibleFields.Insert(i + 1, column)
        FillVisibleList()
        lbVisible.SelectedIndex = i + 1

    End Sub
    Private Sub uiBtnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnOK.Click
        Dim i As Int32
        Dim column As Janus.Windows.GridEX.GridEXColumn

        ' Visibility and order are written to the grid only here. Every available column is
        ' hidden, and visible ones get Position 0, 1, 2 and so on in list order.
        If Not mAvailableFields Is Nothing Then
            For Each column In mAvailableFields
                column.Visible = False
            Next
        End If

        If Not mVisibleFields Is Nothing Then
            i = 0
            For Each column In mVisibleFields
                column.Visible = True
                column.Position = i
                i = i + 1
            Next
        End If

        Me.Close()

    End Sub
    Private Sub chkAutoSize_CheckedChanged( _
    ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAutoSize.CheckedChanged

        ' Late-bound read of the checkbox state. It applies to the grid at once, without waiting
        ' for OK.
        mGrid.ColumnAutoResize = sender.Checked
        If mGrid.ColumnAutoResize Then
            spnFrozen.Enabled = False
        Else
            spnFrozen.Enabled = True
        End If
    End Sub
    Private Sub uiBtnDetails_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If lbVisible.SelectedIndex <> -1 Then
            Dim i As Int32
            Dim column As Janus.Windows.GridEX.GridEXColumn
            i = lbVisible.SelectedIndex
            column = mVisibleFields.Item(i)

            ' The property grid edits the live column object, so its changes do not wait for OK.
            Dim frm As New frmSelectColumnDetails
            frm.propertyGrid1.SelectedObject = column
            frm.ShowDialog()
        End If

    End Sub

    Private Sub uiBtnEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnEdit.Click
        If lbVisible.SelectedIndex <> -1 Then
            Dim i As Int32
            i = lbVisible.SelectedIndex
            ' Passes the selected column with the host objects and the table and entity values
            ' stored by ShowDialog.
            GridExFunctions.GridExColumnEdit(HostApplication, HostFramework, sACTDatabasesTypes, sEntityName, _
            mVisibleFields.Item(i))
        End If
    End Sub
    Dim _sEntityname As String
    Public Property sEntityName() As String
        Get
            Return _sEntityname
        End Get
        Set(ByVal value As String)
            _sEntityname = value
        End Set
    End Property
    ''' <summary>
    ''' Set by ShowDialog from its Object argument and used only for the column edit call.
    ''' </summary>
    Private _sACTDatabasesTypes As Gallanex.Common.Classes.ACTData.ACTTableName
    Public Property sACTDatabasesTypes() As Gallanex.Common.Classes.ACTData.ACTTableName
        Get
            Return _sACTDatabasesTypes
        End Get
        Set(ByVal Value As Gallanex.Common.Classes.ACTData.ACTTableName)
            _sACTDatabasesTypes = Value
        End Set
    End Property

    Private Sub spnFrozen_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles spnFrozen.ValueChanged
        ' Late-bound read of the spinner value, applied to the grid immediately.
        mGrid.FrozenColumns = sender.value
    End Sub
End Class
