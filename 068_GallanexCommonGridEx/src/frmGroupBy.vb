Public Class frmGroupBy
    Private mGrid As Janus.Windows.GridEX.GridEX

    ''' <summary>
    ''' Builds new group objects from the current selections on each call.
    ''' </summary>
    Public Function getGroups() As Janus.Windows.GridEX.GridEXGroup()
        Return CreateGroups()
    End Function

    ''' <summary>
    ''' No Change maps to GroupMode.Default.
    ''' </summary>
    Public Function getGroupMode() As Janus.Windows.GridEX.GroupMode
        If radExpandAll.Checked Then
            getGroupMode = Janus.Windows.GridEX.GroupMode.Expanded
        ElseIf radCollapseAll.Checked Then
            getGroupMode = Janus.Windows.GridEX.GroupMode.Collapsed
        Else
            getGroupMode = Janus.Windows.GridEX.GroupMode.Default
        End If
    End Function

    ''' <summary>
    ''' The grid is read straight away, so it must already have its RootTable columns and groups.
    ''' </summary>
    Sub New(ByVal mGrid As Janus.Windows.GridEX.GridEX)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.mGrid = mGrid
        Me.InitilaizeUI()
    End Sub

    Public Sub InitilaizeUI()
        ' Set the contents of the column combo
        PopulateDropDowns(mGrid.RootTable.Columns)

        ' Initialize the form based on the Grouping of the grid
        Dim groups As Janus.Windows.GridEX.GridEXGroupCollection
        Dim group As Janus.Windows.GridEX.GridEXGroup
        groups = mGrid.RootTable.Groups

        ' Selecting (None) in the first combo moves it off -1, and the cascade sets every later
        ' combo to (None) and disables it.
        If groups.Count = 0 Then
            Me.SetGroup(Nothing, True, Me.cboColumn0, Me.optAscending0, Me.optDescending0)
        Else
            ' Group 0
            If groups.Count >= 1 Then
                group = groups.Item(0)
                Me.SetGroup(group.Column, group.SortOrder = Janus.Windows.GridEX.SortOrder.Ascending, Me.cboColumn0, Me.optAscending0, Me.optDescending0)
            End If

            ' Group 1
            If groups.Count >= 2 Then
                group = groups.Item(1)
                Me.SetGroup(group.Column, group.SortOrder = Janus.Windows.GridEX.SortOrder.Ascending, Me.cboColumn1, Me.optAscending1, Me.optDescending1)
            End If

            ' Group 2
            If groups.Count >= 3 Then
                group = groups.Item(2)
                Me.SetGroup(group.Column, group.SortOrder = Janus.Windows.GridEX.SortOrder.Ascending, Me.cboColumn2, Me.optAscending2, Me.optDescending2)
            End If

            ' Group 3
            If groups.Count >= 4 Then
                group = groups.Item(3)
                Me.SetGroup(group.Column, group.SortOrder = Janus.Windows.GridEX.SortOrder.Ascending, Me.cboColumn3, Me.optAscending3, Me.optDescending3)
            End If
        End If

        ' Clean up
        groups = Nothing
    End Sub


    ' Create a set of GridEXGroups that represent what is seletced on the form
    Private Function CreateGroups() As Janus.Windows.GridEX.GridEXGroup()
        ' Work out how many groups we will have
        Dim groupCount As Integer
        ' The highest non-(None) slot sets the most groups there can be. A group on a hidden column
        ' leaves its slot with no selection, so the chosen slots may have gaps.
        If cboColumn3.SelectedIndex > 0 Then
            groupCount = 4
        ElseIf cboColumn2.SelectedIndex > 0 Then
            groupCount = 3
        ElseIf cboColumn1.SelectedIndex > 0 Then
            groupCount = 2
        ElseIf cboColumn0.SelectedIndex > 0 Then
            groupCount = 1
        Else
            groupCount = 0
        End If

        ' Create the array of groups
        Dim groups(groupCount - 1) As Janus.Windows.GridEX.GridEXGroup

        ' Fill in the groups array, only from the slots with a column chosen, packed in order.
        Dim filled As Integer = 0
        If cboColumn0.SelectedIndex > 0 Then
            groups(filled) = Me.CreateGroup(DirectCast(cboColumn0.SelectedItem, Classes.Objects.ObjectNamed).Value, Me.optAscending0.Checked)
            filled += 1
        End If
        If cboColumn1.SelectedIndex > 0 Then
            groups(filled) = Me.CreateGroup(DirectCast(cboColumn1.SelectedItem, Classes.Objects.ObjectNamed).Value, Me.optAscending1.Checked)
            filled += 1
        End If
        If cboColumn2.SelectedIndex > 0 Then
            groups(filled) = Me.CreateGroup(DirectCast(cboColumn2.SelectedItem, Classes.Objects.ObjectNamed).Value, Me.optAscending2.Checked)
            filled += 1
        End If
        If cboColumn3.SelectedIndex > 0 Then
            groups(filled) = Me.CreateGroup(DirectCast(cboColumn3.SelectedItem, Classes.Objects.ObjectNamed).Value, Me.optAscending3.Checked)
            filled += 1
        End If
        ReDim Preserve groups(filled - 1)

        ' When no slot is chosen the array has upper bound -1, so an empty array is returned, not
        ' Nothing.
        Return groups
    End Function

    ' Create a GridEXGroup object based on column, sorted descending unless ascending is set
    Private Function CreateGroup(ByVal column As Janus.Windows.GridEX.GridEXColumn, ByVal ascending As Boolean) As Janus.Windows.GridEX.GridEXGroup
        Dim group As New Janus.Windows.GridEX.GridEXGroup

        group.Column = column
        ' For ascending, SortOrder is left at the value a new GridEXGroup starts with.
        If Not ascending Then
            group.SortOrder = Janus.Windows.GridEX.SortOrder.Descending
        End If

        Return group
    End Function

    ' Set the content of the combos to the columns that are visible in the
    ' supplied collection of columns.
    Private Sub PopulateDropDowns(ByVal columns As Janus.Windows.GridEX.GridEXColumnCollection)
        cboColumn0.DisplayMember = "Name"
        cboColumn0.Items.Clear()
        cboColumn0.Items.Add(New Classes.Objects.ObjectNamed(Nothing, "(None)"))

        cboColumn1.DisplayMember = "Name"
        cboColumn1.Items.Clear()
        cboColumn1.Items.Add(New Classes.Objects.ObjectNamed(Nothing, "(None)"))

        cboColumn2.DisplayMember = "Name"
        cboColumn2.Items.Clear()
        cboColumn2.Items.Add(New Classes.Objects.ObjectNamed(Nothing, "(None)"))

        cboColumn3.DisplayMember = "Name"
        cboColumn3.Items.Clear()
        cboColumn3.Items.Add(New Classes.Objects.ObjectNamed(Nothing, "(None)"))

        Dim column As Janus.Windows.GridEX.GridEXColumn
        Dim intCount As Integer

        For intCount = 0 To columns.Count - 1
            column = columns.Item(intCount)

            ' Only visible columns are offered, in the same order in all four combos. Index 0 is
            ' always the (None) entry, whose Value is Nothing.
            If column.Visible Then
                cboColumn0.Items.Add(New Classes.Objects.ObjectNamed(column, column.Caption))
                cboColumn1.Items.Add(New Classes.Objects.ObjectNamed(column, column.Caption))
                cboColumn2.Items.Add(New Classes.Objects.ObjectNamed(column, column.Caption))
                cboColumn3.Items.Add(New Classes.Objects.ObjectNamed(column, column.Caption))
            End If
        Next

    End Sub

    ' Set up the combobox and ascending/descending buttons based on column and ascending
    Private Sub SetGroup(ByVal column As Janus.Windows.GridEX.GridEXColumn, ByVal ascending As Boolean, ByVal combo As ComboBox, ByVal optAscending As RadioButton, ByVal optDescending As RadioButton)
        Dim namedColumn As Classes.Objects.ObjectNamed
        If column Is Nothing Then
            combo.SelectedIndex = 0
        Else
            For Each namedColumn In combo.Items
                ' Matches by reference. A column that is not in the list, such as a hidden one,
                ' matches nothing and leaves the combo's selection as it was.
                If namedColumn.Value Is column Then
                    combo.SelectedItem = namedColumn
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


    Private Sub cboColumn0_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboColumn0.SelectedIndexChanged
        If Me.cboColumn0.SelectedIndex = 0 Then
            ' (None) so disable and select (None) in all subsequent combos
            Me.optAscending0.Enabled = False
            Me.optDescending0.Enabled = False
            ' Setting the next combo to (None) raises its own handler, which clears the slot after
            ' it, so the reset runs down to the last combo.
            Me.cboColumn1.SelectedIndex = 0
            Me.cboColumn1.Enabled = False
        Else
            ' Not (None) so enable this and next combo
            Me.optAscending0.Enabled = True
            Me.optDescending0.Enabled = True
            Me.cboColumn1.Enabled = True

            ' After PopulateDropDowns the combos start at -1, so give the newly enabled slot
            ' (None). Setting it also runs that slot's handler, which sets up the slot after it.
            If Me.cboColumn1.SelectedIndex = -1 Then
                Me.cboColumn1.SelectedIndex = 0
            End If
        End If
    End Sub

    Private Sub cboColumn1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboColumn1.SelectedIndexChanged
        If Me.cboColumn1.SelectedIndex = 0 Then
            ' (None) so disable and select (None) in all subsequent combos
            Me.optAscending1.Enabled = False
            Me.optDescending1.Enabled = False
            Me.cboColumn2.SelectedIndex = 0
            Me.cboColumn2.Enabled = False
        Else
            ' Not (None) so enable this and next combo
            Me.optAscending1.Enabled = True
            Me.optDescending1.Enabled = True
            Me.cboColumn2.Enabled = True

            If Me.cboColumn2.SelectedIndex = -1 Then
                Me.cboColumn2.SelectedIndex = 0
            End If
        End If
    End Sub

    Private Sub cboColumn2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboColumn2.SelectedIndexChanged
        If Me.cboColumn2.SelectedIndex = 0 Then
            ' (None) so disable and select (None) in all subsequent combos
            Me.optAscending2.Enabled = False
            Me.optDescending2.Enabled = False
            Me.cboColumn3.SelectedIndex = 0
            Me.cboColumn3.Enabled = False
        Else
            ' Not (None) so enable this and next combo
            Me.optAscending2.Enabled = True
            Me.optDescending2.Enabled = True
            Me.cboColumn3.Enabled = True

            If Me.cboColumn3.SelectedIndex = -1 Then
                Me.cboColumn3.SelectedIndex = 0
            End If
        End If
    End Sub

    ''' <summary>
    ''' This is the last slot, so there is no later combo to enable or clear.
    ''' </summary>
    Private Sub cboColumn3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboColumn3.SelectedIndexChanged
        If Me.cboColumn3.SelectedIndex = 0 Then
            ' (None) so disable the sort order buttons
            Me.optAscending3.Enabled = False
            Me.optDescending3.Enabled = False
        Else
            ' Not (None) so enable the sort order buttons
            Me.optAscending3.Enabled = True
            Me.optDescending3.Enabled = True
        End If
    End Sub


    Private Sub uiBtnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnOK.Click
        Me.Close()
    End Sub

    Private Sub uiBtnClearAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnClearAll.Click
        ' Resetting the first combo clears all four slots through the cascade. The designer gives
        ' this button DialogResult Abort, which the caller can tell apart from OK and Cancel.
        cboColumn0.SelectedIndex = 0
    End Sub

    Private Sub uiBtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnCancel.Click
        Me.Close()
    End Sub
End Class
