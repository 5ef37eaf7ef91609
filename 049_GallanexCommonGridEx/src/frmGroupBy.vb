' Dialog for choosing up to four grouping levels for a GridEX grid's root table, each a column
' with a sort direction, plus whether groups start expanded or collapsed. The constructor stores
' the grid, fills four combo boxes with a "(None)" entry and the visible columns, then selects the
' grid's current groups slot by slot. Each combo's change handler enables that slot's direction
' options and, when the slot is "(None)", resets and disables the next slot, so the events cascade
' down the chain. The form never writes to the grid; a caller reads getGroups and getGroupMode,
' which rebuild their results from the controls' current state.
Imports Janus.Windows.GridEX
Public Class frmGroupBy

    ''' <summary>
    ''' Grid passed to the constructor; it is only read, for its root table's columns and existing
    ''' groups.
    ''' </summary>
    Private mGrid As Janus.Windows.GridEX.GridEX

    ' Get the groups.
    Public Function getGroups() As Janus.Windows.GridEX.GridEXGroup()
        ' Built fresh from the combos on each call, so an empty array comes back when slot 0 is
        ' "(None)".
        Return CreateGroups()
    End Function

    ' Get the expand/collapse mode.
    Public Function getGroupMode() As Janus.Windows.GridEX.GroupMode
        ' Expand all is tested before collapse all; with neither checked the grid's DefaultExpand
        ' mode is returned.
        If radExpandAll.Checked Then
            Return Janus.Windows.GridEX.GroupMode.Expanded
        ElseIf radCollapseAll.Checked Then
            Return Janus.Windows.GridEX.GroupMode.Collapsed
        Else
            Return Janus.Windows.GridEX.GroupMode.DefaultExpand
        End If
    End Function
    Public Sub New(ByVal mGrid As Janus.Windows.GridEX.GridEX)

        ' This call is required by the Windows.Forms Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.mGrid = mGrid
        ' Must come after InitializeComponent and the mGrid assignment, because it fills the
        ' designer-created combos from mGrid's columns.
        InitilaizeUI()
    End Sub

    Public Sub InitilaizeUI()
        ' The combos are refilled first so that SetGroup can find each existing group's column
        ' among their items.
        PopulateDropDowns(mGrid.RootTable.Columns)

        Dim grp As Janus.Windows.GridEX.GridEXGroup
        With mGrid.RootTable.Groups
            If .Count = 0 Then
                ' After Items.Clear the combo has no selection, so selecting "(None)" here raises
                ' its change handler, which resets and disables slots 1 to 3 in turn.
                SetGroup(Nothing, True, cboColumn0, optAscending0, optDescending0)
            Else
                If .Count >= 1 Then
                    grp = .Item(0)
                    ' Selecting a column raises the slot's handler, which enables the next slot
                    ' and, since that slot has no selection yet, sets it to "(None)" and so
                    ' disables the slots after it; the next SetGroup then applies its own group.
                    ' Groups beyond the fourth are not shown.
                    SetGroup(grp.Column, grp.SortOrder = Janus.Windows.GridEX.SortOrder.Ascending, cboColumn0, optAscending0, optDescending0)
                End If
                If .Count >= 2 Then
                    grp = .Item(1)
                    SetGroup(grp.Column, grp.SortOrder = Janus.Windows.GridEX.SortOrder.Ascending, cboColumn1, optAscending1, optDescending1)
                End If
                If .Count >= 3 Then
                    grp = .Item(2)
                    SetGroup(grp.Column, grp.SortOrder = Janus.Windows.GridEX.SortOrder.Ascending, cboColumn2, optAscending2, optDescending2)
                End If
                If .Count >= 4 Then
                    grp = .Item(3)
                    SetGroup(grp.Column, grp.SortOrder = Janus.Windows.GridEX.SortOrder.Ascending, cboColumn3, optAscending3, optDescending3)
                End If
            End If
        End With
    End Sub

    Private Function CreateGroups() As Janus.Windows.GridEX.GridEXGroup()
        Dim groups() As Janus.Windows.GridEX.GridEXGroup
        Dim count As Integer

        ' Index 0 is "(None)" and -1 means no selection, so only indexes above 0 count. The
        ' highest chosen slot gives the most groups there can be: a group on a hidden column
        ' leaves its slot with no selection, so the array is trimmed to the slots filled below.
        ' Example: slots 0 and 1 chosen, slots 2 and 3 "(None)", so count = 2.
        If cboColumn3.SelectedIndex > 0 Then
            count = 4
        ElseIf cboColumn2.SelectedIndex > 0 Then
            count = 3
        ElseIf cboColumn1.SelectedIndex > 0 Then
            count = 2
        ElseIf cboColumn0.SelectedIndex > 0 Then
            count = 1
        Else
            count = 0
        End If

        ' With count 0 this is ReDim groups(-1), a zero-length array rather than Nothing.
        ReDim groups(count - 1)

        Dim filled As Integer = 0
        If cboColumn0.SelectedIndex > 0 Then
            ' Only slots with a column chosen are added, packed in order. Index 0 is the
            ' "(None)" item, so its Value is never cast here.
            groups(filled) = CreateGroup(CType(CType(cboColumn0.SelectedItem, Gallanex.Common.Classes.Objects.ObjectNamed).Value, Janus.Windows.GridEX.GridEXColumn), optAscending0.Checked)
            filled += 1
        End If
        If cboColumn1.SelectedIndex > 0 Then
            groups(filled) = CreateGroup(CType(CType(cboColumn1.SelectedItem, Gallanex.Common.Classes.Objects.ObjectNamed).Value, Janus.Windows.GridEX.GridEXColumn), optAscending1.Checked)
            filled += 1
        End If
        If cboColumn2.SelectedIndex > 0 Then
            groups(filled) = CreateGroup(CType(CType(cboColumn2.SelectedItem, Gallanex.Common.Classes.Objects.ObjectNamed).Value, Janus.Windows.GridEX.GridEXColumn), optAscending2.Checked)
            filled += 1
        End If
        If cboColumn3.SelectedIndex > 0 Then
            groups(filled) = CreateGroup(CType(CType(cboColumn3.SelectedItem, Gallanex.Common.Classes.Objects.ObjectNamed).Value, Janus.Windows.GridEX.GridEXColumn), optAscending3.Checked)
            filled += 1
        End If
        ' Shrinks the array to the slots actually added; with filled 0 it again gives an empty
        ' array.
        ReDim Preserve groups(filled - 1)

        Return groups
    End Function

    ''' <summary>
    ''' Only descending is set explicitly, so an ascending group keeps the SortOrder a new
    ''' GridEXGroup starts with.
    ''' </summary>
    Private Function CreateGroup(ByVal column As Janus.Windows.GridEX.GridEXColumn, ByVal ascending As Boolean) As Janus.Windows.GridEX.GridEXGroup
        Dim grp As New Janus.Windows.GridEX.GridEXGroup()
        grp.Column = column
        If Not ascending Then
            grp.SortOrder = Janus.Windows.GridEX.SortOrder.Descending
        End If
        Return grp
    End Function

    ''' <summary>
    ''' Gives all four combos the same list: "(None)" at index 0 with a Nothing value, then one
    ''' entry per visible column in collection order, shown by caption through the Name display
    ''' member. Each combo gets its own ObjectNamed instances, but they wrap the same column
    ''' objects, which SetGroup's reference comparison relies on.
    ''' </summary>
    Private Sub PopulateDropDowns(ByVal columns As Janus.Windows.GridEX.GridEXColumnCollection)
        cboColumn0.DisplayMember = "Name"
        cboColumn0.Items.Clear()
        cboColumn0.Items.Add(New Gallanex.Common.Classes.Objects.ObjectNamed(Nothing, "(None)"))
        cboColumn1.DisplayMember = "Name"
        cboColumn1.Items.Clear()
        cboColumn1.Items.Add(New Gallanex.Common.Classes.Objects.ObjectNamed(Nothing, "(None)"))
        cboColumn2.DisplayMember = "Name"
        cboColumn2.Items.Clear()
        cboColumn2.Items.Add(New Gallanex.Common.Classes.Objects.ObjectNamed(Nothing, "(None)"))
        cboColumn3.DisplayMember = "Name"
        cboColumn3.Items.Clear()
        cboColumn3.Items.Add(New Gallanex.Common.Classes.Objects.ObjectNamed(Nothing, "(None)"))

        Dim column As Janus.Windows.GridEX.GridEXColumn
        For i As Integer = 0 To columns.Count - 1
            column = columns(i)
            If column.Visible Then
                cboColumn0.Items.Add(New Gallanex.Common.Classes.Objects.ObjectNamed(column, column.Caption))
                cboColumn1.Items.Add(New Gallanex.Common.Classes.Objects.ObjectNamed(column, column.Caption))
                cboColumn2.Items.Add(New Gallanex.Common.Classes.Objects.ObjectNamed(column, column.Caption))
                cboColumn3.Items.Add(New Gallanex.Common.Classes.Objects.ObjectNamed(column, column.Caption))
            End If
        Next
    End Sub

    ''' <summary>
    ''' Matches by reference, so only the very column object from mGrid is found; if no item
    ''' matches, as with a hidden column, the combo keeps its current selection. The direction
    ''' option is set in every case, even for "(None)".
    ''' </summary>
    Private Sub SetGroup(ByVal column As Janus.Windows.GridEX.GridEXColumn, ByVal ascending As Boolean, ByVal combo As System.Windows.Forms.ComboBox, ByVal optAscending As System.Windows.Forms.RadioButton, ByVal optDescending As System.Windows.Forms.RadioButton)
        If column Is Nothing Then
            combo.SelectedIndex = 0
        Else
            For Each item As Gallanex.Common.Classes.Objects.ObjectNamed In combo.Items
                If item.Value Is column Then
                    combo.SelectedItem = item
                    Exit For
                End If
            Next
        End If

        If ascending Then
            optAscending.Checked = True
        Else
            optDescending.Checked = True
        End If
    End Sub

    Private Sub cboColumn0_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboColumn0.SelectedIndexChanged
        ' Choosing "(None)" disables this slot's direction and forces the next slot to "(None)",
        ' whose own handler repeats this down to slot 3. Example: slots 0 to 2 chosen, slot 0
        ' reset, so slots 1, 2 and 3 all become "(None)" and are disabled.
        If cboColumn0.SelectedIndex = 0 Then
            optAscending0.Enabled = False
            optDescending0.Enabled = False
            cboColumn1.SelectedIndex = 0
            cboColumn1.Enabled = False
        Else
            optAscending0.Enabled = True
            optDescending0.Enabled = True
            cboColumn1.Enabled = True
            ' Only a slot with no selection is set to "(None)"; a column already chosen in the
            ' next slot is kept when this slot changes to another column.
            If cboColumn1.SelectedIndex = -1 Then
                cboColumn1.SelectedIndex = 0
            End If
        End If
    End Sub

    Private Sub cboColumn1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboColumn1.SelectedIndexChanged
        If cboColumn1.SelectedIndex = 0 Then
            optAscending1.Enabled = False
            optDescending1.Enabled = False
            cboColumn2.SelectedIndex = 0
            cboColumn2.Enabled = False
        Else
            optAscending1.Enabled = True
            optDescending1.Enabled = True
            cboColumn2.Enabled = True
            If cboColumn2.SelectedIndex = -1 Then
                cboColumn2.SelectedIndex = 0
            End If
        End If
    End Sub

    Private Sub cboColumn2_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboColumn2.SelectedIndexChanged
        If cboColumn2.SelectedIndex = 0 Then
            optAscending2.Enabled = False
            optDescending2.Enabled = False
            cboColumn3.SelectedIndex = 0
            cboColumn3.Enabled = False
        Else
            optAscending2.Enabled = True
            optDescending2.Enabled = True
            cboColumn3.Enabled = True
            If cboColumn3.SelectedIndex = -1 Then
                cboColumn3.SelectedIndex = 0
            End If
        End If
    End Sub

    Private Sub cboColumn3_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboColumn3.SelectedIndexChanged
        ' Last slot, so there is no further slot to reset or enable.
        If cboColumn3.SelectedIndex = 0 Then
            optAscending3.Enabled = False
            optDescending3.Enabled = False
        Else
            optAscending3.Enabled = True
            optDescending3.Enabled = True
        End If
    End Sub

    Private Sub uiBtnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiBtnOK.Click
        ' OK and Cancel both only close the form; neither applies anything to mGrid.
        Me.Close()
    End Sub

    Private Sub uiBtnClearAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiBtnClearAll.Click
        ' Resetting slot 0 clears every later slot through the handler cascade; the direction
        ' options keep their checked state but are disabled.
        cboColumn0.SelectedIndex = 0
    End Sub

    Private Sub uiBtnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiBtnCancel.Click
        Me.Close()
    End Sub
End Class
