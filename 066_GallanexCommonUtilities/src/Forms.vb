' Saves and restores a form's position, size and maximized state, and a DataGridView's column
' order, widths, visibility and sort, through a preferences object whose SetValue and GetValue
' calls are bound at run time. Each value is stored under the form's or grid's Name plus a suffix
' such as ".X" or ".ColumnWidth", so each Save method and its Restore partner must agree on key
' names and formats. Column settings are packed into one string per property as "Name:value;"
' pairs. A Restore call can only apply what an earlier Save call, or other code using the same
' keys, stored.
Imports System.ComponentModel
Imports System.Windows.Forms

Public Class Forms

    Public Shared Function SavePosition(ByVal oForm As System.Windows.Forms.Form, ByRef oPrefs As Object, ByVal lDesignerToolbarVisible As Boolean) As Boolean
        Try
            Dim lsKey As String = oForm.Name

            oPrefs.SetValue(lsKey & ".X", oForm.Location.X)
            oPrefs.SetValue(lsKey & ".Y", oForm.Location.Y)

            'Sometimes when you email a report, there are issues with the location
            If lDesignerToolbarVisible = False Then
                oPrefs.SetValue(lsKey & ".Width", oForm.Size.Width)
                oPrefs.SetValue(lsKey & ".Height", oForm.Size.Height)
            Else
                oPrefs.SetValue(lsKey & ".Width", oForm.Size.Width)
                ' When the designer toolbar is visible the stored height is 24 less than the
                ' form's, so a 600-high form is saved as 576. The width is saved unchanged either
                ' way.
                oPrefs.SetValue(lsKey & ".Height", oForm.Size.Height - 24)
            End If

            ' Stored as the text TRUE or FALSE, which RestorePosition compares against "TRUE".
            oPrefs.SetValue(lsKey & ".Maximized", IIf(oForm.WindowState = FormWindowState.Maximized, "TRUE", "FALSE"))

            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Shared Function RestorePosition(ByVal oForm As System.Windows.Forms.Form, ByRef oPrefs As Object) As Boolean
        Try
            Dim lsKey As String = oForm.Name

            'look for a key named x in oprefs - if found then do the rest...
            If oPrefs.GetValue(lsKey & ".X") <> String.Empty Then
                ' For a maximized form only WindowState is set. The stored bounds are not applied
                ' in that case.
                If oPrefs.GetValue(lsKey & ".Maximized") = "TRUE" Then
                    oForm.WindowState = FormWindowState.Maximized
                Else
                    ' Bounds are applied only when both X and Y are above zero, so a form saved at
                    ' X=0, Y=100 keeps its current placement. Because And evaluates both sides,
                    ' both values are always read and converted.
                    If CInt(oPrefs.GetValue(lsKey & ".X")) > 0 And CInt(oPrefs.GetValue(lsKey & ".Y")) > 0 Then
                        oForm.DesktopBounds = New System.Drawing.Rectangle(CInt(oPrefs.GetValue(lsKey & ".X")), CInt(oPrefs.GetValue(lsKey & ".Y")), CInt(oPrefs.GetValue(lsKey & ".Width")), CInt(oPrefs.GetValue(lsKey & ".Height")))
                        oForm.Location = New System.Drawing.Point(CInt(oPrefs.GetValue(lsKey & ".X")), CInt(oPrefs.GetValue(lsKey & ".Y")))
                    End If
                End If
            End If

            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Shared Function RestoreControlGridView(ByVal oControl As System.Windows.Forms.DataGridView, ByRef oPrefs As Object) As Boolean
        Try
            ' Each string is split again for every column. A column with no matching entry keeps
            ' its current setting.
            Dim lsColumnDisplayIndex As String = oPrefs.GetValue(oControl.Name & ".ColumnDisplayIndex")
            Dim lsColumnWidth As String = oPrefs.GetValue(oControl.Name & ".ColumnWidth")
            Dim lsColumnVisible As String = oPrefs.GetValue(oControl.Name & ".ColumnVisible")

            For Each column As DataGridViewColumn In oControl.Columns

                'Restore this column's display index
                Dim saDIArray = lsColumnDisplayIndex.Split(";")
                Dim lsThisColumnDI As String
                For Each lsThisColumnDI In saDIArray
                    ' Matching is ordinal and includes the colon, so in "colA:2;colAB:0;" the
                    ' column colA matches only its own entry and gets DisplayIndex 2. The value is
                    ' everything after the first colon.
                    If lsThisColumnDI.StartsWith(column.Name & ":", StringComparison.Ordinal) Then
                        column.DisplayIndex = Convert.ToInt32(lsThisColumnDI.Substring(lsThisColumnDI.IndexOf(":") + 1))
                        Exit For
                    End If
                Next

                'Restore this column's width
                Dim saWidthArray = lsColumnWidth.Split(";")
                Dim lsThisColumnWidth As String
                For Each lsThisColumnWidth In saWidthArray
                    If lsThisColumnWidth.StartsWith(column.Name & ":", StringComparison.Ordinal) Then
                        column.Width = Convert.ToInt32(lsThisColumnWidth.Substring(lsThisColumnWidth.IndexOf(":") + 1))
                        Exit For
                    End If
                Next

                'Restore this column's visibility
                Dim saVisibleArray = lsColumnVisible.Split(";")
                Dim lsThisColumnVisible As String
                For Each lsThisColumnVisible In saVisibleArray
                    If lsThisColumnVisible.StartsWith(column.Name & ":", StringComparison.Ordinal) Then
                        ' Convert.ToBoolean reads the "True" or "False" text that
                        ' SaveControlGridView writes with Boolean.ToString.
                        column.Visible = Convert.ToBoolean(lsThisColumnVisible.Substring(lsThisColumnVisible.IndexOf(":") + 1))
                        Exit For
                    End If
                Next
            Next

            'Restore the sorted column
            If Not (oPrefs.GetValue(oControl.Name & ".SortedColumn") = String.Empty) Then
                For Each column As DataGridViewColumn In oControl.Columns

                    If oPrefs.GetValue(oControl.Name & ".SortedColumn") = column.Name Then
                        ' The comparison ignores case, and any order text other than Ascending
                        ' sorts the column descending.
                        If oPrefs.getValue(oControl.Name & ".SortOrder").ToUpper() = CStr("Ascending").ToUpper() Then
                            oControl.Sort(column, ListSortDirection.Ascending)
                        Else
                            oControl.Sort(column, ListSortDirection.Descending)
                        End If
                        Exit For
                    End If
                Next
            End If

            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Shared Function SaveControlGridView(ByVal oControl As System.Windows.Forms.DataGridView, ByRef oPrefs As Object) As Boolean
        Try
            Dim lsColumnDisplayIndex As String = String.Empty
            Dim lsColumnWidth As String = String.Empty
            Dim lsColumnVisible As String = String.Empty
            For Each column As DataGridViewColumn In oControl.Columns

                ' Each pair ends with a semicolon, so every saved string ends with one and its
                ' last split element is empty, which matches no column on restore.
                lsColumnDisplayIndex = lsColumnDisplayIndex & column.Name & ":" & column.DisplayIndex.ToString & ";"
                lsColumnWidth = lsColumnWidth & column.Name & ":" & column.Width.ToString & ";"
                lsColumnVisible = lsColumnVisible & column.Name & ":" & column.Visible.ToString() & ";"
            Next
            oPrefs.SetValue(oControl.Name & ".ColumnDisplayIndex", lsColumnDisplayIndex)
            oPrefs.SetValue(oControl.Name & ".ColumnWidth", lsColumnWidth)
            oPrefs.SetValue(oControl.Name & ".ColumnVisible", lsColumnVisible)

            ' Sort keys are written only when the grid has a sorted column. Otherwise this method
            ' leaves any earlier SortedColumn and SortOrder values untouched.
            If (Not oControl.SortedColumn Is Nothing) Then
                oPrefs.SetValue(oControl.Name & ".SortedColumn", oControl.SortedColumn.Name)
                If oControl.SortOrder = System.Windows.Forms.SortOrder.Ascending Then
                    oPrefs.SetValue(oControl.Name & ".SortOrder", "Ascending")
                Else
                    oPrefs.SetValue(oControl.Name & ".SortOrder", "Descending")
                End If
            End If

            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function

End Class
