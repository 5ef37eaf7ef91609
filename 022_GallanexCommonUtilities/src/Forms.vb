''' <summary>
''' This class handles the common form manipulation functions that most every
''' Windows Form needs to perform.
''' </summary>
Public Class Forms

    ''' <summary>
    ''' Writes the form's location, size and maximized state under keys prefixed with the form's
    ''' Name. oPrefs is declared As Object, so its SetValue call is late-bound and any object with a
    ''' matching method is accepted. When lDesignerToolbarVisible is True, 24 is taken off the
    ''' stored height, so a 600-pixel-tall form is saved as 576.
    ''' </summary>
    Public Shared Function SavePosition(ByVal oForm As Form, ByRef oPrefs As Object, ByVal lDesignerToolbarVisible As Boolean) As Boolean
        Try
            Dim sFormName As String = oForm.Name


            oPrefs.SetValue(sFormName & ".X", oForm.Location.X)
            oPrefs.SetValue(sFormName & ".Y", oForm.Location.Y)
            If Not lDesignerToolbarVisible Then
                oPrefs.SetValue(sFormName & ".Width", oForm.Size.Width)
                oPrefs.SetValue(sFormName & ".Height", oForm.Size.Height)
            Else
                oPrefs.SetValue(sFormName & ".Width", oForm.Size.Width)
                oPrefs.SetValue(sFormName & ".Height", oForm.Size.Height - 24)
            End If
            ' Stored as the exact strings "TRUE" or "FALSE", which RestorePosition compares
            ' against with a case-sensitive equality.
            oPrefs.SetValue(sFormName & ".Maximized", IIf((oForm.WindowState = FormWindowState.Maximized), "TRUE", "FALSE"))

            Return True
        Catch loEx As Exception
            Throw loEx
        End Try
    End Function

    ''' <summary>
    ''' Reads back the keys SavePosition writes. Nothing changes unless the X key is non-empty, so a
    ''' form that was never saved keeps its default placement.
    ''' </summary>
    Public Shared Function RestorePosition(ByVal oForm As Form, ByRef oPrefs As Object) As Boolean
        Try
            Dim sFormName As String = oForm.Name


            If oPrefs.GetValue(sFormName & ".X") <> String.Empty Then


                If oPrefs.GetValue(sFormName & ".Maximized") = "TRUE" Then
                    oForm.WindowState = FormWindowState.Maximized
                Else
                    ' Both coordinates must be strictly positive, so a saved X of 0 or -8 leaves
                    ' the form where it is. Width and height are applied as stored, and the 24
                    ' pixels SavePosition may remove are not added back.
                    If (CInt(oPrefs.GetValue(sFormName & ".X")) > 0) And (CInt(oPrefs.GetValue(sFormName & ".Y")) > 0) Then
                        oForm.DesktopBounds = New Drawing.Rectangle(CInt(oPrefs.GetValue(sFormName & ".X")), CInt(oPrefs.GetValue(sFormName & ".Y")), CInt(oPrefs.GetValue(sFormName & ".Width")), CInt(oPrefs.GetValue(sFormName & ".Height")))
                        oForm.Location = New Drawing.Point(CInt(oPrefs.GetValue(sFormName & ".X")), CInt(oPrefs.GetValue(sFormName & ".Y")))
                    End If
                End If
            End If

            Return True
        Catch loEx As Exception
            Throw loEx
        End Try
    End Function

    ''' <summary>
    ''' Parses the three strings SaveControlGridView writes, each a run of "name:value;" entries.
    ''' For every grid column, the first entry matching that column supplies its display index,
    ''' width and visibility. Columns with no entry keep their current settings.
    ''' </summary>
    Public Shared Function RestoreControlGridView(ByVal oControl As DataGridView, ByRef oPrefs As Object) As Boolean
        Try
            Dim sIndex, sWidth, sVisible As String
            Dim oColumn As DataGridViewColumn

            sIndex = oPrefs.GetValue(oControl.Name & ".ColumnDisplayIndex")
            sWidth = oPrefs.GetValue(oControl.Name & ".ColumnWidth")
            sVisible = oPrefs.GetValue(oControl.Name & ".ColumnVisible")
            For Each oColumn In oControl.Columns
                Dim sIndexArray, sWidthArray, sVisibleArray As String
                For Each sIndexArray In sIndex.Split(";"c)
                    ' The match is an ordinal, case-sensitive prefix that includes the colon, so a
                    ' column named "Name" does not pick up an entry "NameFull:3".
                    If sIndexArray.StartsWith(oColumn.Name & ":", StringComparison.Ordinal) Then
                        ' The value is the text after the first colon, so the entry "Amount:2"
                        ' sets DisplayIndex to 2.
                        oColumn.DisplayIndex = Convert.ToInt32(sIndexArray.Substring(sIndexArray.IndexOf(":") + 1))
                        Exit For
                    End If
                Next
                For Each sWidthArray In sWidth.Split(";"c)
                    If sWidthArray.StartsWith(oColumn.Name & ":", StringComparison.Ordinal) Then
                        oColumn.Width = Convert.ToInt32(sWidthArray.Substring(sWidthArray.IndexOf(":") + 1))
                        Exit For
                    End If
                Next
                For Each sVisibleArray In sVisible.Split(";"c)
                    If sVisibleArray.StartsWith(oColumn.Name & ":", StringComparison.Ordinal) Then
                        ' Convert.ToBoolean accepts the "True" and "False" text that
                        ' Boolean.ToString produced when the settings were saved.
                        oColumn.Visible = Convert.ToBoolean(sVisibleArray.Substring(sVisibleArray.IndexOf(":") + 1))
                        Exit For
                    End If
                Next
            Next
            ' Sorting is restored only when a column name was saved. SortOrder is compared
            ' case-insensitively with "Ascending", and any other value sorts descending.
            If Not oPrefs.GetValue(oControl.Name & ".SortedColumn") = String.Empty Then
                For Each oColumn In oControl.Columns
                    If oPrefs.GetValue(oControl.Name & ".SortedColumn") = oColumn.Name Then
                        If oPrefs.getValue(oControl.Name & ".SortOrder").ToUpper = "Ascending".ToUpper Then
                            oControl.Sort(oColumn, System.ComponentModel.ListSortDirection.Ascending)
                        Else
                            oControl.Sort(oColumn, System.ComponentModel.ListSortDirection.Descending)
                        End If
                        Exit For
                    End If
                Next oColumn
            End If
            Return True
        Catch loEx As Exception
            Throw loEx
        End Try
    End Function

    ''' <summary>
    ''' Builds one string per property. For example, columns Id (width 50) and Name (width 120) give
    ''' the width string "Id:50;Name:120;". The trailing semicolon leaves an empty last item after
    ''' Split, which matches no column.
    ''' </summary>
    Public Shared Function SaveControlGridView(ByVal oControl As DataGridView, ByRef oPrefs As Object) As Boolean
        Try
            Dim sIndex, sWidth, sVisible As String
            Dim oColumn As DataGridViewColumn

            sIndex = String.Empty
            sWidth = String.Empty
            sVisible = String.Empty
            For Each oColumn In oControl.Columns
                sIndex &= oColumn.Name & ":" & oColumn.DisplayIndex.ToString & ";"
                sWidth &= oColumn.Name & ":" & oColumn.Width.ToString & ";"
                sVisible &= oColumn.Name & ":" & oColumn.Visible.ToString & ";"
            Next
            oPrefs.SetValue(oControl.Name & ".ColumnDisplayIndex", sIndex)
            oPrefs.SetValue(oControl.Name & ".ColumnWidth", sWidth)
            oPrefs.SetValue(oControl.Name & ".ColumnVisible", sVisible)
            If oControl.SortedColumn IsNot Nothing Then
                oPrefs.SetValue(oControl.Name & ".SortedColumn", oControl.SortedColumn.Name)
            Else
                ' The empty string tells RestoreControlGridView to skip sorting.
                oPrefs.SetValue(oControl.Name & ".SortedColumn", String.Empty)
            End If

            ' SortOrder.None is also stored as "Descending". It has no effect, because sorting is
            ' restored only when a column name was saved.
            If oControl.SortOrder = SortOrder.Ascending Then
                oPrefs.SetValue(oControl.Name & ".SortOrder", "Ascending")
            Else
                oPrefs.SetValue(oControl.Name & ".SortOrder", "Descending")
            End If

            Return True
        Catch loEx As Exception
            Throw loEx
        End Try
    End Function

End Class
