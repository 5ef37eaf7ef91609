Imports System.Configuration
Imports System.Management
Imports System.IO


''' <summary>
''' Shared helpers that store window and grid layout under keys made of the form or grid Name plus a
''' suffix, so two forms or grids with the same Name share one set of entries. The preference object
''' is late bound, and any object with GetValue and SetValue by string key will do. Each function
''' returns True or rethrows, never False.
''' </summary>
Public Class Forms

    ' Scope: internal method use
    ' Parameters: FORM object ; reference to preference collection object
    ' Returns: True if successful
    ' Purpose: Save form position coordinates to database
    Public Overloads Shared Function SavePosition(ByVal oForm As Form, ByRef oPrefs As Object, ByVal lDesignerToolbarVisible As Boolean) As Boolean

        Dim sFormName As String

        Try

            ' get the form name since we use it a lot
            sFormName = oForm.Name

            ' Location is stored even for a maximized form. Restore reads X both as the "anything
            ' saved" marker and for the off-screen check.
            With oPrefs
                ' store location data
                .SetValue(sFormName & ".X", oForm.Location.X)
                .SetValue(sFormName & ".Y", oForm.Location.Y)

                ' saving the size is a little more involved because
                ' the toolbar may be visible

                ' if the toolbar is visible, subtract 24 pixels from
                ' our saved size for the toolbar
                If lDesignerToolbarVisible = False Then

                    ' store size data
                    .SetValue(sFormName & ".Width", oForm.Size.Width)
                    ' With the toolbar hidden, the size is stored exactly as it is.
                    .SetValue(sFormName & ".Height", oForm.Size.Height)

                Else

                    ' store size data
                    .SetValue(sFormName & ".Width", oForm.Size.Width)
                    ' With the toolbar visible, 24 pixels are taken off the height. A 600 pixel
                    ' form is stored as 576, so restoring it gives a 576 pixel form.
                    .SetValue(sFormName & ".Height", oForm.Size.Height - 24)

                End If

                ' add maximized setting to pref file
                .SetValue(sFormName & ".Maximized", IIf(oForm.WindowState = FormWindowState.Maximized, "TRUE", "FALSE"))

            End With

            ' success
            Return True

        Catch ex As Exception

            ' punt!
            Throw ex

        End Try

    End Function

    ' Scope: internal method use
    ' Parameters: FORM object ; reference to preference collection object
    ' Returns: True if successful
    ' Purpose: Restore form position coordinates from database
    Public Overloads Shared Function RestorePosition(ByVal oForm As Form, ByRef oPrefs As Object) As Boolean

        Dim sFormName As String

        Try

            ' get the form name since we use it a lot
            sFormName = oForm.Name

            ' An empty X means nothing was saved, so the form keeps its designer layout. A
            ' maximized form only gets its WindowState set, and its normal bounds are left alone.
            ' Bounds are applied only when both X and Y are strictly positive, so a form saved at
            ' 0 or to the left of or above the primary screen opens where the designer puts it.
            ' Non-numeric values throw from CType.
            With oPrefs
                ' change form state
                ' set to Maximized but *only* if
                ' setting is available
                If .GetValue(sFormName & ".X") <> "" Then

                    ' handle window state
                    If .GetValue(sFormName & ".Maximized") = "TRUE" Then

                        ' maximize the window
                        oForm.WindowState = FormWindowState.Maximized

                    Else

                        ' *** need to restore form to current position

                        ' check to ensure that the form will open onto a visible
                        '  portion of the screen because X and Y can become
                        '  negative if the user switches from multiple monitors
                        '  to a single monitor. To test this, I open the form,
                        '  move the form to screen 2, open UserEdit, Close form:
                        '  form is destroyed. Switch to single monitor (screen 2 is off) and
                        '  open form, Guess what's off the visible screen.
                        '  If we run into this problem there is no visible way to
                        '  move the form back to the visible portion of
                        '  the screen through the GUI
                        If CType(.GetValue(sFormName & ".X"), Integer) > 0 _
                              And CType(.GetValue(sFormName & ".Y"), Integer) > 0 Then

                            ' position the form
                            oForm.DesktopBounds = New Rectangle( _
                               CType(.GetValue(sFormName & ".X"), Integer), _
                               CType(.GetValue(sFormName & ".Y"), Integer), _
                               CType(.GetValue(sFormName & ".Width"), Integer), _
                               CType(.GetValue(sFormName & ".Height"), Integer))

                            ' set the form as the default
                            oForm.Location = New Point( _
                               CType(.GetValue(sFormName & ".X"), Integer), _
                               CType(.GetValue(sFormName & ".Y"), Integer))

                        End If

                    End If

                End If

            End With

            ' success
            Return True

        Catch ex As Exception

            ' punt!
            Throw ex

        End Try

    End Function

    ' Scope: internal method use
    ' Parameters: DataGridView oControl
    ' Returns: True if successful
    ' Purpose: Restore GridView column positions and visibility
    Public Overloads Shared Function RestoreControlGridView(ByVal oControl As DataGridView, ByRef oPrefs As Object) As Boolean

        ' define some things
        Dim sColumnDisplayIndex As String
        Dim sColumnWidth As String
        Dim sColumnVisible As String

        ' set up column iterator
        Dim oColumn As DataGridViewColumn
        Dim sField As String
        Dim sWidth As String
        Dim sVisible As String

        Try

            ' get our strings
            sColumnDisplayIndex = oPrefs.GetValue(oControl.Name & ".ColumnDisplayIndex")
            ' These are the "Name:value;" lists written by SaveControlGridView. A column with no
            ' entry keeps its current display index, width and visibility. The trailing ";" gives
            ' an empty last field, which matches no column.
            sColumnWidth = oPrefs.GetValue(oControl.Name & ".ColumnWidth")
            ' Visibility is parsed with Convert.ToBoolean, so the values must be "True" or
            ' "False", as Boolean.ToString writes them.
            sColumnVisible = oPrefs.GetValue(oControl.Name & ".ColumnVisible")

            ' loop thru the columns and set their display index, width, and visiblity
            For Each oColumn In oControl.Columns

                ' set Display order Index
                For Each sField In sColumnDisplayIndex.Split(";")

                    ' does the entry start with the column name
                    If sField.StartsWith(oColumn.Name & ":", StringComparison.Ordinal) Then

                        ' get the column order and set it
                        oColumn.DisplayIndex = Convert.ToInt32( _
                           sField.Substring(sField.IndexOf(":") + 1))

                        ' leave
                        Exit For

                    End If

                Next

                ' set Column Width
                For Each sWidth In sColumnWidth.Split(";")

                    ' does the entry start with the column name
                    If sWidth.StartsWith(oColumn.Name & ":", StringComparison.Ordinal) Then

                        ' get the column width and set it
                        oColumn.Width = Convert.ToInt32( _
                           sWidth.Substring(sWidth.IndexOf(":") + 1))

                        ' leave
                        Exit For

                    End If

                Next

                ' set Column Visibility
                For Each sVisible In sColumnVisible.Split(";")

                    ' does the entry start with the column name
                    If sVisible.StartsWith(oColumn.Name & ":", StringComparison.Ordinal) Then

                        ' get the column visibility and set it
                        oColumn.Visible = Convert.ToBoolean( _
                           sVisible.Substring(sVisible.IndexOf(":") + 1))

                        ' leave
                        Exit For

                    End If

                Next

            Next

            ' now sort the grid by the previous sort field and order
            If Not oPrefs.GetValue(oControl.Name & ".SortedColumn") = String.Empty Then

                ' cycle through the columns and sort by the column
                ' in question
                For Each oColumn In oControl.Columns
                    ' The saved sort applies only if a column with that name still exists. The
                    ' order is compared without regard to case, and anything other than
                    ' "ascending", including an empty value, sorts descending.
                    If oPrefs.GetValue(oControl.Name & ".SortedColumn") = oColumn.Name Then

                        ' sort the column
                        If oPrefs.getValue(oControl.Name & ".SortOrder").ToUpper = "Ascending".ToUpper Then

                            oControl.Sort(oColumn, System.ComponentModel.ListSortDirection.Ascending)

                        Else

                            oControl.Sort(oColumn, System.ComponentModel.ListSortDirection.Descending)

                        End If

                        ' leave
                        Exit For

                    End If
                Next



            End If

            ' success
            Return True

        Catch ex As Exception

            ' punt!
            Throw ex

        End Try

    End Function
    ' Scope: internal method use
    ' Parameters: DataGridView oControl
    ' Returns: True if successful
    ' Purpose: Save GridView column positions and visibility
    Public Overloads Shared Function SaveControlGridView(ByVal oControl As DataGridView, ByRef oPrefs As Object) As Boolean

        Dim sColumnDisplayIndex As String
        Dim sColumnWidth As String
        Dim sColumnVisible As String

        ' set up column iterator
        Dim oColumn As DataGridViewColumn

        ' Each list ends with ";" after every entry. For example, columns Id (width 50) and Name
        ' (width 120) give "Id:50;Name:120;".
        Try

            ' empty our string variable
            sColumnDisplayIndex = String.Empty
            sColumnWidth = String.Empty
            sColumnVisible = String.Empty

            ' iterate through the columns
            For Each oColumn In oControl.Columns

                ' add a (column name, Display order Index) to the string
                sColumnDisplayIndex += oColumn.Name & ":" & oColumn.DisplayIndex.ToString & ";"

                ' add a (column name, Width) to the string
                sColumnWidth += oColumn.Name & ":" & oColumn.Width.ToString & ";"

                ' add a (column name, Visibility flag) to the string
                sColumnVisible += oColumn.Name & ":" & oColumn.Visible.ToString & ";"

            Next

            ' store the column order
            oPrefs.SetValue(oControl.Name & ".ColumnDisplayIndex", sColumnDisplayIndex)

            ' store the column widths
            oPrefs.SetValue(oControl.Name & ".ColumnWidth", sColumnWidth)

            ' store the column visibilities
            oPrefs.SetValue(oControl.Name & ".ColumnVisible", sColumnVisible)

            ' now save sort information
            If oControl.SortedColumn IsNot Nothing Then
                ' Storing an empty name when the grid is unsorted makes a later restore skip
                ' sorting, so an old sort is not reapplied.
                oPrefs.SetValue(oControl.Name & ".SortedColumn", oControl.SortedColumn.Name)
            Else
                oPrefs.SetValue(oControl.Name & ".SortedColumn", String.Empty)
            End If

            ' An unsorted grid (SortOrder.None) is stored as "Descending". Restore ignores this
            ' because SortedColumn is empty.
            If oControl.SortOrder = SortOrder.Ascending Then

                ' save the sort order for the control
                oPrefs.SetValue(oControl.Name & ".SortOrder", "Ascending")

            Else

                ' save the sort order for the control
                oPrefs.SetValue(oControl.Name & ".SortOrder", "Descending")

            End If

            ' success
            Return True

        Catch ex As Exception

            ' punt!
            Throw ex

        End Try

    End Function


End Class
