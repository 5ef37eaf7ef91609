' Lets the user choose which columns of a Janus GridEX opportunity-product grid are shown and in
' what order, and set grid-wide options for auto-resize, frozen columns and word wrap on the Name
' column. ShowDialog(grid) first decides which columns may appear in the chooser. It then splits
' them into two ArrayLists, available and visible, which back the two list boxes index for index.
' Add, Remove, Move Up and Move Down edit those lists and rebuild the list boxes, and column
' visibility and order reach the grid only when OK is clicked. The auto-size, frozen-column and
' multi-line controls instead write to the grid as soon as they change.
Imports Act.Framework.Opportunities
Imports Act.Framework.ComponentModel
Imports Gallanex.Common.Classes
Imports Janus.Windows.GridEX

Public Class frmSelectColumnsProducts
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Columns to be hidden, created on first add and kept sorted by caption so that an index in
    ''' lbAvail is the same index here.
    ''' </summary>
    Private mAvailableFields As ArrayList
    ''' <summary>
    ''' Columns to be shown, created on first add; their order here becomes grid positions 0, 1, 2
    ''' and so on when OK is clicked, and an index in lbVisible is the same index here.
    ''' </summary>
    Private mVisibleFields As ArrayList
    Private HostApplication As Act.UI.ActApplication
    Private HostFramework As Act.Framework.ActFramework
    Private UsrViewOpportunityList As Gallanex.Common.Views.UsrViewOpportunityList
    Private PreferencesOLP As Preferences_OpportunityList

    ''' <summary>
    ''' The host objects must be stored here before ShowDialog runs, because ShowDialog reads the
    ''' product field descriptors from HostFramework and FillAvailableList reads PreferencesOLP.
    ''' </summary>
    Sub New( _
        ByVal HostApplication As Act.UI.ActApplication, _
        ByVal HostFramework As Act.Framework.ActFramework, _
        ByVal UsrViewOpportunityList As UsrViewOpportunityList, _
        ByVal PreferencesOLP As Preferences_OpportunityList)

        MyBase.New()

        InitializeComponent()

        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.UsrViewOpportunityList = UsrViewOpportunityList
        Me.PreferencesOLP = PreferencesOLP

    End Sub

    Private mGrid As Janus.Windows.GridEX.GridEX
    ''' <summary>
    ''' Exposes the same field that ShowDialog assigns, and every event handler below acts on
    ''' whichever grid is stored there.
    ''' </summary>
    Public Property Grid() As Janus.Windows.GridEX.GridEX
        Get
            Return Me.mGrid
        End Get
        Set(ByVal Value As Janus.Windows.GridEX.GridEX)
            Me.mGrid = Value
        End Set
    End Property

    Public Overloads Function ShowDialog(ByVal grid As Janus.Windows.GridEX.GridEX) As DialogResult

        mGrid = grid

        lbAvail.DisplayMember = "Caption"
        lbVisible.DisplayMember = "Caption"

        ' Add product columns to the available columns
        Dim i As Integer
        ' The first pass sets ShowInFieldChooser for each column. A column is offered if its
        ' DataMember matches a super-product field name or if it is currently visible; a hidden
        ' column that is not a product field is left out of both lists.
        For i = 0 To mGrid.RootTable.Columns.Count - 1
            Dim col As Janus.Windows.GridEX.GridEXColumn = mGrid.RootTable.Columns.GetColumnInPosition(i)

            Dim bIsProduct As Boolean = False
            ' The descriptor array is fetched again for every column, and the inner loop stops at
            ' the first matching name.
            Dim products As Act.Framework.ComponentModel.DBFieldDescriptor() = HostFramework.Products.GetSuperProductFieldDescriptors
            Dim field As ProductFieldDescriptor
            Dim fld As Integer
            For fld = 0 To products.Length - 1
                field = CType(products(fld), ProductFieldDescriptor)
                If field.Name = col.DataMember Then
                    bIsProduct = True
                    col.ShowInFieldChooser = True
                    Exit For
                End If
            Next fld

            ' Remove the product from the selected columns (it wasn't found in the product fields)
            If (bIsProduct = False) And (col.Visible = False) Then
                col.ShowInFieldChooser = False
            End If

            If col.Visible Then
                col.ShowInFieldChooser = True
            End If

        Next i

        Dim j As Integer
        ' The second pass walks columns in their current position order, so the visible list
        ' starts in the grid's on-screen order. Both adds skip the refresh, and the list boxes are
        ' filled once below.
        For j = 0 To grid.RootTable.Columns.Count - 1
            Dim col As Janus.Windows.GridEX.GridEXColumn = grid.RootTable.Columns.GetColumnInPosition(j)

            ' Make sure all the avail lists at least have columns where Subsidiary / and other
            ' properties are defined
            If col.ShowInFieldChooser Then
                If col.Visible Then
                    Me.AddVisibleField(col, False)
                Else
                    Me.AddAvailableField(col, False)
                End If
            End If
        Next j

        ' Setting CheckState or Checked here raises the CheckedChanged handlers, which write the
        ' same value back to the grid; for auto-size, that handler also disables the frozen-column
        ' spinner.
        If mGrid.RootTable.Columns.Item("Name").WordWrap Then
            chkMultiLine.CheckState = CheckState.Checked
        Else
            chkMultiLine.CheckState = CheckState.Unchecked
        End If
        Me.FillAvailableList()
        Me.FillVisibleList()

        If mGrid.ColumnAutoResize Then
            Me.chkAutoSize.Checked = True
            Me.spnFrozen.Enabled = False
        Else
            Me.spnFrozen.Enabled = True
        End If
        ' Assigning Value raises spnFrozen_ValueChanged, which sets FrozenColumns to the value it
        ' already holds.
        Me.spnFrozen.Value = mGrid.FrozenColumns

        ' Runs the form modally; the call returns only after the form closes.
        Return Me.ShowDialog()

    End Function

    ''' <summary>
    ''' Appends without sorting, because sorting happens in FillAvailableList, which callers passing
    ''' refresh False must call themselves.
    ''' </summary>
    Private Sub AddAvailableField(ByVal column As Janus.Windows.GridEX.GridEXColumn, ByVal refresh As Boolean)

        If (Me.mAvailableFields Is Nothing) Then
            Me.mAvailableFields = New ArrayList
        End If

        mAvailableFields.Add(column)

        If refresh Then
            Me.FillAvailableList()
        End If

    End Sub

    Private Sub FillAvailableList()

        lbAvail.Items.Clear()

        Dim col As Janus.Windows.GridEX.GridEXColumn

        If (Not Me.mAvailableFields Is Nothing) Then

            Dim CI As System.Globalization.CompareInfo = System.Globalization.CultureInfo.InvariantCulture.CompareInfo
            Dim bSortDescending As Boolean = CBool(IIf(PreferencesOLP.GetValue("PullProductFields") = "TRUE", True, False))
            Dim sSortMethod As String = PreferencesOLP.GetValue("DisplayProductFields").ToString().ToUpper()

            ' Sort the available columns
            Dim colSortCaption As New Gallanex.Common.GridEx.Sorting.ColumnCaptionSort(System.Globalization.CultureInfo.InvariantCulture.CompareInfo, System.Globalization.CompareOptions.StringSort)
            ' The ArrayList itself is sorted, not just the display, so lbAvail lists items in the
            ' same order as mAvailableFields, and uiBtnAdd_Click can index the array by
            ' SelectedIndex.
            Me.mAvailableFields.Sort(colSortCaption)

        End If

        If (Not Me.mAvailableFields Is Nothing) Then
            For Each col In Me.mAvailableFields
                Me.lbAvail.Items.Add(GetColumnFriendlyName(col))
            Next

        End If

        ' Preselecting the first item lets Add work at once, and an empty list disables Add.
        If Me.lbAvail.Items.Count > 0 _
        Then
            Me.lbAvail.SelectedIndex = 0
            Me.uiBtnAdd.Enabled = True
        Else
            Me.uiBtnAdd.Enabled = False
        End If

    End Sub

    Private Sub AddVisibleField(ByVal column As Janus.Windows.GridEX.GridEXColumn, ByVal refresh As Boolean)

        If (Me.mVisibleFields Is Nothing) Then
            Me.mVisibleFields = New ArrayList
        End If

        Me.mVisibleFields.Add(column)

        If refresh Then
            Me.FillVisibleList()
        End If

    End Sub

    ''' <summary>
    ''' No sort is applied here, because the user's ordering of visible columns must be kept.
    ''' </summary>
    Private Sub FillVisibleList()

        Dim col As Janus.Windows.GridEX.GridEXColumn

        Me.lbVisible.Items.Clear()

        If (Not Me.mVisibleFields Is Nothing) Then
            For Each col In Me.mVisibleFields
                Me.lbVisible.Items.Add(GetColumnFriendlyName(col))
            Next
        End If

        If Me.lbVisible.Items.Count > 0 Then
            Me.lbVisible.SelectedIndex = 0
            Me.uiBtnRemove.Enabled = True
        Else
            Me.uiBtnRemove.Enabled = False
        End If

    End Sub


    ''' <summary>
    ''' With three items, index 0 enables only Move Down and index 2 enables only Move Up; with an
    ''' empty list the index is -1, so both buttons stay disabled.
    ''' </summary>
    Private Sub lbVisible_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbVisible.SelectedIndexChanged
        Me.uiBtnMoveUp.Enabled = (Me.lbVisible.SelectedIndex > 0)
        Me.uiBtnMoveDown.Enabled = (Me.lbVisible.SelectedIndex < (Me.lbVisible.Items.Count - 1))

    End Sub


    Private Sub lbAvail_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbAvail.DoubleClick
        Me.uiBtnAdd_Click(Nothing, EventArgs.Empty)
    End Sub

    Private Sub lbVisible_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbVisible.DoubleClick
        Me.uiBtnRemove_Click(Nothing, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' A column with an empty caption but a Tag shows the Tag text, and the caption Category is
    ''' shown as ID/Status; all other columns show their caption.
    ''' </summary>
    Public Function GetColumnFriendlyName(ByVal column As Janus.Windows.GridEX.GridEXColumn) As String

        If column.Caption.Length = 0 And column.Tag Is Nothing = False Then
            Return CStr(column.Tag)
        End If

        Select Case column.Caption
            Case "Category" : Return "ID/Status"
            Case Else : Return column.Caption
        End Select

    End Function


    ''' <summary>
    ''' Moves the selected available column to the end of the visible list and selects it there.
    ''' Refilling the available list re-sorts it and resets its selection, so the old index is
    ''' restored afterwards.
    ''' </summary>
    Private Sub uiBtnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnAdd.Click

        If (Not Me.lbAvail.SelectedIndex = -1) Then

            Dim iIndex As Integer = Me.lbAvail.SelectedIndex
            Dim Field As Janus.Windows.GridEX.GridEXColumn

            Field = CType(Me.mAvailableFields(iIndex), Janus.Windows.GridEX.GridEXColumn)

            Me.mAvailableFields.Remove(Field)
            Me.FillAvailableList()

            Me.AddVisibleField(Field, True)
            Me.lbVisible.SelectedIndex = Me.lbVisible.Items.Count - 1

            ' With three available items and index 2 removed, two remain, so index 2 is out of
            ' range and index 1 is selected; if none remain, Count - 1 is -1, which clears the
            ' selection.
            If iIndex < Me.lbAvail.Items.Count Then
                Me.lbAvail.SelectedIndex = iIndex
            Else
                Me.lbAvail.SelectedIndex = Me.lbAvail.Items.Count - 1
            End If


        End If

    End Sub


    ''' <summary>
    ''' Moves the selected visible column back to the available list.
    ''' </summary>
    Private Sub uiBtnRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnRemove.Click

        If Not Me.lbVisible.SelectedIndex = -1 Then

            Dim iIndex As Integer = Me.lbVisible.SelectedIndex
            Dim Field As Janus.Windows.GridEX.GridEXColumn

            Field = CType(Me.mVisibleFields(iIndex), Janus.Windows.GridEX.GridEXColumn)

            Me.mVisibleFields.Remove(Field)
            Me.FillVisibleList()

            Me.AddAvailableField(Field, True)
            ' AddAvailableField re-sorts the list, so the column can land anywhere, and IndexOf
            ' finds its new slot to keep it selected.
            Me.lbAvail.SelectedIndex = Me.mAvailableFields.IndexOf(Field)

            If iIndex < Me.lbVisible.Items.Count Then
                Me.lbVisible.SelectedIndex = iIndex
            Else
                Me.lbVisible.SelectedIndex = Me.lbVisible.Items.Count - 1
            End If

        End If

    End Sub

    ''' <summary>
    ''' The index is valid only because Move Up is disabled at index 0. For example, with A, B, C
    ''' and C selected at index 2, removing C leaves A, B, and inserting at 1 gives A, C, B with
    ''' index 1 selected.
    ''' </summary>
    Private Sub uiBtnMoveUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnMoveUp.Click

        Dim iIndex As Integer = Me.lbVisible.SelectedIndex
        Dim Field As Janus.Windows.GridEX.GridEXColumn

        Field = CType(Me.mVisibleFields(iIndex), Janus.Windows.GridEX.GridEXColumn)

        Me.mVisibleFields.Remove(Field)
        Me.mVisibleFields.Insert(iIndex - 1, Field)
        Me.FillVisibleList()

        Me.lbVisible.SelectedIndex = iIndex - 1

    End Sub

    ''' <summary>
    ''' Move Down is disabled on the last item, which keeps iIndex + 1 in range. With A, B, C and A
    ''' selected, removing A leaves B, C, and inserting at 1 gives B, A, C.
    ''' </summary>
    Private Sub uiBtnMoveDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnMoveDown.Click

        Dim iIndex As Integer = Me.lbVisible.SelectedIndex
        Dim Field As Janus.Windows.GridEX.GridEXColumn

        Field = CType(Me.mVisibleFields(iIndex), Janus.Windows.GridEX.GridEXColumn)

        Me.mVisibleFields.Remove(Field)
        Me.mVisibleFields.Insert(iIndex + 1, Field)
        Me.FillVisibleList()

        Me.lbVisible.SelectedIndex = iIndex + 1

    End Sub

    ''' <summary>
    ''' Hides every available column, then shows the visible ones and numbers their positions in
    ''' list order; this is the only place column visibility and order are written to the grid.
    ''' </summary>
    Private Sub uiBtnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnOK.Click

        If (Not Me.mAvailableFields Is Nothing) Then
            Dim col As Janus.Windows.GridEX.GridEXColumn
            For Each col In Me.mAvailableFields
                col.Visible = False
            Next
        End If

        If (Not Me.mVisibleFields Is Nothing) Then
            Dim iIndex As Integer = 0
            Dim col As Janus.Windows.GridEX.GridEXColumn
            For Each col In Me.mVisibleFields
                col.Visible = True
                col.Position = iIndex
                iIndex += 1
            Next
        End If

        Me.Close()

    End Sub

    ''' <summary>
    ''' sender is read through late binding, and while auto-resize is on the frozen-column spinner
    ''' is disabled.
    ''' </summary>
    Private Sub chkAutoSize_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkAutoSize.CheckedChanged
        mGrid.ColumnAutoResize = CBool(sender.Checked)

        If mGrid.ColumnAutoResize = True Then
            Me.spnFrozen.Enabled = False
        Else
            Me.spnFrozen.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Opens the column details form for the selected visible column; the Using block disposes that
    ''' form when it closes.
    ''' </summary>
    Private Sub uiBtnDetails_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnDetails.Click
        Dim col As Janus.Windows.GridEX.GridEXColumn

        If Not Me.lbVisible.SelectedIndex = -1 Then
            Dim iIndex As Integer = Me.lbVisible.SelectedIndex

            col = CType(Me.mVisibleFields(iIndex), Janus.Windows.GridEX.GridEXColumn)
            Using VarForm As New Gallanex.Common.GridEx.frmSelectColumnDetails()
                VarForm.SetPropertyGrid(col)
                VarForm.ShowDialog()
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Applies the spinner value to the grid at once, reading it from sender through late binding.
    ''' </summary>
    Private Sub spnFrozen_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles spnFrozen.ValueChanged
        mGrid.FrozenColumns = CInt(sender.value)
    End Sub

    ''' <summary>
    ''' Applies word wrap to the Name column at once, so the change is in place whether or not OK is
    ''' clicked.
    ''' </summary>
    Private Sub chkMultiLine_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkMultiLine.CheckedChanged
        If chkMultiLine.CheckState = CheckState.Checked Then
            mGrid.RootTable.Columns.Item("Name").WordWrap = True
        Else
            mGrid.RootTable.Columns.Item("Name").WordWrap = False
        End If
    End Sub
End Class
