' Runs a modal dialog that lets the user build up to four sort keys for a Janus GridEX root table,
' each as a column plus a direction. ShowDialog fills four combo boxes with the sortable columns,
' loads the grid's current sort keys into them, and shows the form. When the dialog returns OK, it
' replaces the grid's sort keys with the ones built from the slots. The SelectedIndexChanged
' handlers chain the slots so that a slot is usable only while the slot before it holds a column.
' Because of that chain, the chosen slots always run on from slot 0 without a gap.
Imports DevComponents.DotNetBar

Imports Gallanex.Common.Classes
Imports Gallanex.Common.Classes.Objects
Imports Janus.Windows.GridEX

Public Class frmSort
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds the sortable columns that are listed in every combo. It is created on first fill and
    ''' then sorted in place.
    ''' </summary>
    Private mVisibleFields As ArrayList

    Private _ACTTableType As ACTData.ACTTableName
    Private _PullProductFields As Boolean = False
    ''' <summary>
    ''' Passed with _EntityName to Sorting.GetColumnFriendlyName to build the display text of each
    ''' column item.
    ''' </summary>
    Private _DisplayProductFields As String = String.Empty

    Private _EntityName As String = String.Empty

    ''' <summary>
    ''' Leaves _EntityName as an empty string, which is then what the friendly-name lookup receives.
    ''' </summary>
    Public Sub New(ByVal sACTTableType As ACTData.ACTTableName, ByVal lPullProductFields As Boolean, _
                   ByVal sDisplayProductFields As String)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        _ACTTableType = sACTTableType
        _PullProductFields = lPullProductFields
        _DisplayProductFields = sDisplayProductFields

    End Sub

    ''' <summary>
    ''' Same as the other constructor, but it also keeps the entity name used when labelling
    ''' columns.
    ''' </summary>
    Public Sub New(ByVal sACTTableType As ACTData.ACTTableName, ByVal lPullProductFields As Boolean, _
                   ByVal sDisplayProductFields As String, ByVal sEntityName As String)
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        _ACTTableType = sACTTableType
        _PullProductFields = lPullProductFields
        _DisplayProductFields = sDisplayProductFields
        _EntityName = sEntityName
    End Sub

    ''' <summary>
    ''' The combos must be filled before any slot is set, because SetSortKey matches the grid's
    ''' column objects by reference against the combo items.
    ''' </summary>
    Public Overloads Function ShowDialog(ByVal grid As Janus.Windows.GridEX.GridEX, ByVal parent As System.Windows.Forms.Form) As System.Windows.Forms.DialogResult
        FillColumnListAll(grid.RootTable.Columns)

        With grid.RootTable.SortKeys
            If .Count = 0 Then
                ' With no existing keys, slot 0 is set to "(None)" and ascending. Its handler then
                ' disables every slot below it.
                SetSortKey(Nothing, True, cboColumn0, optAscending0, optDescending0)
            Else
                Dim sortKey As GridEXSortKey

                ' Slots are filled in order so each earlier slot's handler has already enabled
                ' the next one before it is set. A slot is set only when the slot before it
                ' holds a column.
                If .Count >= 1 Then
                    sortKey = .Item(0)
                    SetSortKey(sortKey.Column, sortKey.SortOrder = Janus.Windows.GridEX.SortOrder.Ascending, cboColumn0, optAscending0, optDescending0)
                End If

                If .Count >= 2 AndAlso cboColumn0.SelectedIndex > 0 Then
                    sortKey = .Item(1)
                    SetSortKey(sortKey.Column, sortKey.SortOrder = Janus.Windows.GridEX.SortOrder.Ascending, cboColumn1, optAscending1, optDescending1)
                End If

                If .Count >= 3 AndAlso cboColumn1.SelectedIndex > 0 Then
                    sortKey = .Item(2)
                    SetSortKey(sortKey.Column, sortKey.SortOrder = Janus.Windows.GridEX.SortOrder.Ascending, cboColumn2, optAscending2, optDescending2)
                End If

                If .Count >= 4 AndAlso cboColumn2.SelectedIndex > 0 Then
                    sortKey = .Item(3)
                    SetSortKey(sortKey.Column, sortKey.SortOrder = Janus.Windows.GridEX.SortOrder.Ascending, cboColumn3, optAscending3, optDescending3)
                End If
            End If
        End With

        ' The grid is changed only when the dialog returns OK. Cancel or closing the form leaves
        ' its sort keys as they were.
        If Me.ShowDialog(parent) = System.Windows.Forms.DialogResult.OK Then
            grid.RootTable.SortKeys.Clear()
            CreateSortKeys(grid)
        End If

        Return Me.DialogResult
    End Function

    ''' <summary>
    ''' Because the handlers reset every slot after a "(None)", the last slot with a column also
    ''' gives the key count. For example, columns in slots 0 and 1 with slot 2 at "(None)" give
    ''' keyCount 2 and a two-element array. With no column anywhere, keyCount stays 0 and the array
    ''' is empty.
    ''' </summary>
    Private Sub CreateSortKeys(ByVal grid As Janus.Windows.GridEX.GridEX)
        Dim keyCount As Integer

        If cboColumn3.SelectedIndex > 0 Then
            keyCount = 4
        ElseIf cboColumn2.SelectedIndex > 0 Then
            keyCount = 3
        ElseIf cboColumn1.SelectedIndex > 0 Then
            keyCount = 2
        ElseIf cboColumn0.SelectedIndex > 0 Then
            keyCount = 1
        End If

        Dim sortKeys(keyCount - 1) As GridEXSortKey

        If keyCount > 0 Then _
            sortKeys(0) = CreateSortKey(CType(CType(cboColumn0.SelectedItem, ObjectNamed).Value, GridEXColumn), optAscending0.Checked)

        If keyCount > 1 Then _
            sortKeys(1) = CreateSortKey(CType(CType(cboColumn1.SelectedItem, ObjectNamed).Value, GridEXColumn), optAscending1.Checked)

        If keyCount > 2 Then _
            sortKeys(2) = CreateSortKey(CType(CType(cboColumn2.SelectedItem, ObjectNamed).Value, GridEXColumn), optAscending2.Checked)

        If keyCount > 3 Then _
            sortKeys(3) = CreateSortKey(CType(CType(cboColumn3.SelectedItem, ObjectNamed).Value, GridEXColumn), optAscending3.Checked)

        grid.RootTable.SortKeys.AddRange(sortKeys)
    End Sub

    ''' <summary>
    ''' Sets only Descending explicitly. For an ascending choice it keeps the order a new
    ''' GridEXSortKey starts with.
    ''' </summary>
    Private Function CreateSortKey(ByVal column As GridEXColumn, ByVal ascending As Boolean) As GridEXSortKey
        Dim sortKey As New GridEXSortKey

        sortKey.Column = column
        If Not ascending Then
            sortKey.SortOrder = Janus.Windows.GridEX.SortOrder.Descending
        End If

        Return sortKey
    End Function

    ''' <summary>
    ''' Index 0 of every combo is a "(None)" item with no value. The rest of the code reads
    ''' SelectedIndex 0 as "no key" and anything above 0 as a column.
    ''' </summary>
    Private Sub FillColumnListAll(ByVal columns As GridEXColumnCollection)
        cboColumn0.DisplayMember = "Name"
        cboColumn0.Items.Clear()
        cboColumn0.Items.Add(New ObjectNamed(Nothing, "(None)"))

        cboColumn1.DisplayMember = "Name"
        cboColumn1.Items.Clear()
        cboColumn1.Items.Add(New ObjectNamed(Nothing, "(None)"))

        cboColumn2.DisplayMember = "Name"
        cboColumn2.Items.Clear()
        cboColumn2.Items.Add(New ObjectNamed(Nothing, "(None)"))

        cboColumn3.DisplayMember = "Name"
        cboColumn3.Items.Clear()
        cboColumn3.Items.Add(New ObjectNamed(Nothing, "(None)"))

        If mVisibleFields Is Nothing Then _
            mVisibleFields = New ArrayList

        Dim i As Integer
        Dim column As GridEXColumn

        For i = 0 To columns.Count - 1
            column = columns(i)
            ' A column is listed only when it both allows sorting and appears in the field
            ' chooser.
            If column.AllowSort And column.ShowInFieldChooser Then
                mVisibleFields.Add(column)
            End If
        Next

        Dim Info As System.Globalization.CompareInfo = _
            System.Globalization.CultureInfo.InvariantCulture.CompareInfo

        ' The order is set by Sorting.ColumnKeySort, using invariant-culture compare info with
        ' StringSort options.
        Dim StringComparer As New Sorting.ColumnKeySort(Info, System.Globalization.CompareOptions.StringSort)
        mVisibleFields.Sort(StringComparer)

        If Not mVisibleFields Is Nothing Then
            For Each column In mVisibleFields
                ' One item instance is added to all four combos, so each slot offers the same
                ' entries in the same order.
                Dim item As New ObjectNamed(column, Sorting.GetColumnFriendlyName(column, _DisplayProductFields, _EntityName))

                cboColumn0.Items.Add(item)
                cboColumn1.Items.Add(item)
                cboColumn2.Items.Add(item)
                cboColumn3.Items.Add(item)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Selects the combo item whose stored column is the same object as the given column. If no
    ''' item matches, such as for a column left out of the list, the combo keeps its current
    ''' selection and the following slots are skipped in ShowDialog.
    ''' </summary>
    Private Sub SetSortKey(ByVal column As GridEXColumn, ByVal ascending As Boolean, _
        ByVal combo As ComboBox, ByVal optAscending As RadioButton, ByVal optDescending As RadioButton)
        Dim t As ObjectNamed

        If column Is Nothing Then
            combo.SelectedIndex = 0
        Else
            For Each t In combo.Items
                If t.Value Is column Then
                    combo.SelectedItem = t
                    Exit For
                End If
            Next
        End If

        ' The direction is set even for "(None)". Those radio buttons are then disabled by the
        ' slot's handler.
        If ascending Then
            optAscending.Checked = True
        Else
            optDescending.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' Choosing "(None)" here resets slot 1 to "(None)", which fires slot 1's handler and clears
    ''' slots further down in turn. Choosing a column enables slot 1. If slot 1 has no selection yet
    ''' (-1), it is set to "(None)" so that its own handler disables the slots after it.
    ''' </summary>
    Private Sub cboColumn0_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboColumn0.SelectedIndexChanged
        If cboColumn0.SelectedIndex = 0 Then
            optAscending0.Enabled = False
            optDescending0.Enabled = False
            cboColumn1.SelectedIndex = 0
            cboColumn1.Enabled = False
        Else
            optAscending0.Enabled = True
            optDescending0.Enabled = True
            cboColumn1.Enabled = True
            If cboColumn1.SelectedIndex = -1 Then _
                cboColumn1.SelectedIndex = 0
        End If
    End Sub

    Private Sub cboColumn1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboColumn1.SelectedIndexChanged
        If cboColumn1.SelectedIndex = 0 Then
            optAscending1.Enabled = False
            optDescending1.Enabled = False
            cboColumn2.SelectedIndex = 0
            cboColumn2.Enabled = False
        Else
            optAscending1.Enabled = True
            optDescending1.Enabled = True
            cboColumn2.Enabled = True
            If cboColumn2.SelectedIndex = -1 Then _
                cboColumn2.SelectedIndex = 0
        End If
    End Sub

    Private Sub cboColumn2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboColumn2.SelectedIndexChanged
        If cboColumn2.SelectedIndex = 0 Then
            optAscending2.Enabled = False
            optDescending2.Enabled = False
            cboColumn3.SelectedIndex = 0
            cboColumn3.Enabled = False
        Else
            optAscending2.Enabled = True
            optDescending2.Enabled = True
            cboColumn3.Enabled = True
            If cboColumn3.SelectedIndex = -1 Then _
                cboColumn3.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' As the last slot, it only toggles its own direction buttons.
    ''' </summary>
    Private Sub cboColumn3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboColumn3.SelectedIndexChanged
        If cboColumn3.SelectedIndex = 0 Then
            optAscending3.Enabled = False
            optDescending3.Enabled = False
        Else
            optAscending3.Enabled = True
            optDescending3.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Falls back to the Tag text only when the caption is empty and a Tag exists. For example,
    ''' caption "" with Tag "Price" gives "Price", and caption "Cost" gives "Cost".
    ''' </summary>
    Public Function GetColumnFriendlyName(ByVal column As GridEXColumn) As String
        If column.Caption.Length = 0 And Not column.Tag Is Nothing Then
            Return CStr(column.Tag)
        Else
            Return column.Caption
        End If
    End Function

    ''' <summary>
    ''' Only closes the form. ShowDialog's OK check relies on the DialogResult the form has at that
    ''' point.
    ''' </summary>
    Private Sub uiBtnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnOK.Click
        Me.Close()
    End Sub

    Private Sub uiBtnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnClear.Click
        ' Resetting slot 0 to "(None)" starts the handler chain that clears every later slot.
        cboColumn0.SelectedIndex = 0
    End Sub

    Private Sub uiBtnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiBtnCancel.Click
        ' Closes without touching the grid, because ShowDialog applies keys only on an OK result.
        Me.Close()
    End Sub

End Class
