Imports Gallanex.Common.Classes
Imports Gallanex.Common.Classes.Objects
Imports Janus.Windows.GridEX

' The sort dialog as the views (usrViewGeneric's OpenSort) and Classes' attached lists open it: made
' on the grid, shown with ShowDialog(), the chosen keys read back with GetSortKeys and put on the grid
' by the caller. No folder holds this form of frmSort; written from those callers over 016's dialog.
Partial Public Class frmSort

    ''' <summary>
    ''' Fills the column lists from the grid and preselects its current sort keys, as
    ''' ShowDialog(grid, parent) does. The sort criteria (the views' current sort, Nothing from
    ''' the attached lists) are not read: the grid's keys are the ones shown.
    ''' </summary>
    Public Sub New(ByVal sACTTableType As ACTData.ACTTableName, ByVal grid As Janus.Windows.GridEX.GridEX, ByVal SortCriteria As Object)
        Me.New(sACTTableType, False, String.Empty)
        FillColumnListAll(grid.RootTable.Columns)
        Dim combos() As ComboBox = {cboColumn0, cboColumn1, cboColumn2, cboColumn3}
        Dim ascending() As RadioButton = {optAscending0, optAscending1, optAscending2, optAscending3}
        Dim descending() As RadioButton = {optDescending0, optDescending1, optDescending2, optDescending3}
        With grid.RootTable.SortKeys
            If .Count = 0 Then
                SetSortKey(Nothing, True, cboColumn0, optAscending0, optDescending0)
            Else
                ' Slots are filled in order so each earlier slot's handler has already enabled
                ' the next one before it is set.
                For i As Integer = 0 To System.Math.Min(.Count, 4) - 1
                    SetSortKey(.Item(i).Column, .Item(i).SortOrder = Janus.Windows.GridEX.SortOrder.Ascending, combos(i), ascending(i), descending(i))
                Next
            End If
        End With
    End Sub

    ''' <summary>
    ''' The keys chosen, in slot order, up to the first slot left at "(None)"; an empty array when
    ''' none is chosen.
    ''' </summary>
    Public Function GetSortKeys() As GridEXSortKey()
        Dim combos() As ComboBox = {cboColumn0, cboColumn1, cboColumn2, cboColumn3}
        Dim ascending() As RadioButton = {optAscending0, optAscending1, optAscending2, optAscending3}
        Dim keys As New List(Of GridEXSortKey)
        For i As Integer = 0 To 3
            If combos(i).SelectedIndex <= 0 Then Exit For
            keys.Add(CreateSortKey(CType(CType(combos(i).SelectedItem, ObjectNamed).Value, GridEXColumn), ascending(i).Checked))
        Next
        Return keys.ToArray
    End Function

End Class
