''' <summary>
''' Lets the user choose which task dates, types, priorities, available users and options are in
''' effect, through five grids bound to arrays held on the UsrViewTaskList passed in. Ticking a
''' selector cell copies the tick into isEnabled on the matching Rules rows of that list's DataSet.
''' The DataSet is then written with its schema to the XML file named in the task-list preferences,
''' UsrViewTaskList is asked to bind again from that file, and the grids here are rebound.
''' Right-clicking a grid stores a tag naming that grid on the Select All and Select None menu items
''' and opens the popup, so those menu handlers know which DataSet to change in bulk. The date-range
''' grid instead records its choice in preferences and, for the Custom... row, opens a date-range
''' dialog.
''' </summary>
Public Class frmSelectMultiplesTLP


    ''' <summary>
    ''' Source of the arrays, DataSets and Bind methods this form reads and refreshes; assigned only
    ''' in the constructor.
    ''' </summary>
    Private UsrViewTaskList As UsrViewTaskList
    ''' <summary>
    ''' Supplies the stored date range values and the XML file names each DataSet is saved to and
    ''' reloaded from.
    ''' </summary>
    Private PreferencesTLP As Classes.Preferences_TaskList
    ''' <summary>
    ''' InitializeComponent must run first so the grids exist before BindGridExArrays binds them.
    ''' </summary>
    Friend Sub New(ByVal UsrViewTaskList As UsrViewTaskList, ByVal PreferencesTLP As Classes.Preferences_TaskList)
        Me.InitializeComponent()
        Me.UsrViewTaskList = UsrViewTaskList
        Me.PreferencesTLP = PreferencesTLP
        Me.BindGridExArrays()
    End Sub

    ''' <summary>
    ''' Binds the five grids to the arrays currently on UsrViewTaskList; called after each change so
    ''' the grids bind again once a Bind method on the list has run.
    ''' </summary>
    Private Sub BindGridExArrays()
        GridEX_DateRange.SetDataBinding(Me.UsrViewTaskList.AryTaskDates, "")
        GridEX_Types.SetDataBinding(Me.UsrViewTaskList.AryTaskTypes, "")
        GridEX_Priorities.SetDataBinding(Me.UsrViewTaskList.AryTaskPriorities, "")
        GridEX_AvailUsers.SetDataBinding(Me.UsrViewTaskList.AryTaskAvailUsers, "")
        GridEX_Options.SetDataBinding(Me.UsrViewTaskList.AryTaskOptions, "")
    End Sub
    ''' <summary>
    ''' Only a click on the row keyed Custom... does anything: the dialog opens seeded with the
    ''' stored start and end dates, and on OK the chosen dates are saved back as short date strings.
    ''' Any failure, such as an empty selection or a stored value DateTime.Parse cannot read, goes
    ''' to the error log instead of being raised.
    ''' </summary>
    Private Sub GridEX_DateRange_Click(ByVal sender As Object, ByVal e As EventArgs) Handles GridEX_DateRange.Click
        Try
            If GridEX_DateRange.SelectedItems(0).GetRow().DataRow.key = "Custom..." Then
                ' Both stored values must parse as dates; otherwise the exception skips the dialog
                ' and is logged.
                Using dr As New Gallanex.Common.Utilities.frmDateRange(DateTime.Parse(Me.PreferencesTLP.GetValue("CurrentDateRangeStart")), DateTime.Parse(Me.PreferencesTLP.GetValue("CurrentDateRangeEnd")))
                    If dr.ShowDialog() = DialogResult.OK Then
                        'get the data   
                        Me.PreferencesTLP.SetValue("CurrentDateRangeStart", Utilities.frmDateRange.Calendar1SelectedDate.ToShortDateString)
                        ' The chosen dates are read from shared members of the frmDateRange class,
                        ' not from the dr instance.
                        Me.PreferencesTLP.SetValue("CurrentDateRangeEnd", Utilities.frmDateRange.Calendar2SelectedDate.ToShortDateString)
                    End If
                End Using
            End If
        Catch ex As Exception
            Utilities.LogError.Write(ex, "GridEX_DateRange_Click")
        End Try
    End Sub
    ''' <summary>
    ''' Stores the sender's row as text under CurrentDateRange, then checks whether the selected row
    ''' is anything other than the Custom... entry.
    ''' </summary>
    Private Sub GridEX_DateRange_SelectionChanged(ByVal sender As Object, ByVal e As EventArgs) Handles GridEX_DateRange.SelectionChanged
        Try
            ' sender.row is resolved late-bound at run time, so a sender without a row member
            ' throws into the outer Catch and is logged.
            Me.PreferencesTLP.SetValue("CurrentDateRange", CStr(sender.row))
            Dim bDontReset As Boolean = False

            Try

                ' If SelectedItems has no entry, the index fails and the empty inner Catch absorbs
                ' it, so only failures outside this block reach the log.
                If Not GridEX_DateRange.SelectedItems(0).GetRow().DataRow.key = "Custom..." Then
                    bDontReset = True
                End If
            Catch ex As Exception

            End Try
        Catch ex As Exception
            Utilities.LogError.Write(ex, "GridEX_DateRange_SelectionChanged")
        End Try

    End Sub
    ''' <summary>
    ''' Runs on MouseDown; a right-button press tags both menu items with GridEX_Tasks, which the
    ''' Select All and Select None handlers map to the task types DataSet, and then opens the popup.
    ''' </summary>
    Private Sub GridEX_Types_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GridEX_Types.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Me.MnuSelectAll.Tag = "GridEX_Tasks"
            Me.mnuSelectNone.Tag = "GridEX_Tasks"
            Me.ContextMenuPopup.Show(Me)
        End If
    End Sub

    ''' <summary>
    ''' Runs only for the selector column. The current row's check state is copied to isEnabled on
    ''' each Rules row whose Column2 equals that row's Key. For example, unticking a row keyed X
    ''' sets isEnabled to False on every Rules row whose Column2 is X, then saves and reloads.
    ''' </summary>
    Private Sub GridEX_Types_CellValueChanged(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEX_Types.CellValueChanged
        Try
            If e.Column.ActAsSelector Then
                Dim bChecked As Boolean = False
                bChecked = Me.GridEX_Types.GetRow.IsChecked
                Dim sKey As String = Me.GridEX_Types.GetRow.DataRow.Key
                For Each dr As DataRow In Me.UsrViewTaskList.oDSTasksTypes.Tables("Rules").Rows
                    ' Rules rows whose Column2 is null are skipped before the comparison.
                    If Not dr.Item("Column2") Is DBNull.Value Then
                        If dr.Item("Column2") = sKey Then
                            dr.Item("isEnabled") = bChecked
                        End If
                    End If
                Next
                ' The file is written first because BindTypes is given that same file name;
                ' BindGridExArrays comes last so the grids bind again after BindTypes has run.
                Me.UsrViewTaskList.oDSTasksTypes.WriteXml(Me.PreferencesTLP.xmlFileNameTaskTypes, XmlWriteMode.WriteSchema)
                Me.UsrViewTaskList.BindTypes(Me.PreferencesTLP.xmlFileNameTaskTypes)
                Me.BindGridExArrays()
            End If
        Catch ex As Exception
            Utilities.LogError.Write(ex, "GridEX_Types_CellValueChanged : ")
        End Try
    End Sub

    ''' <summary>
    ''' Sets each record row's checkbox from the Enabled property of its bound item, cast to
    ''' myGridEXFormatCondition; an item of another type fails the cast and is logged.
    ''' </summary>
    Private Sub GridEX_Types_LoadingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEX_Types.LoadingRow
        Try
            If e.Row.RowType = Janus.Windows.GridEX.RowType.Record Then
                e.Row.IsChecked = CType(e.Row.DataRow, GridEx.GridExFunctions.myGridEXFormatCondition).Enabled
            End If
        Catch ex As Exception
            Utilities.LogError.Write(ex, "GridEX_Types_LoadingRow : ")
        End Try
    End Sub
    ''' <summary>
    ''' Runs on MouseDown; a right-button press tags the menu items with GridEX_Priorities before
    ''' the popup opens.
    ''' </summary>
    Private Sub GridEX_Priorities_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GridEX_Priorities.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Me.MnuSelectAll.Tag = "GridEX_Priorities"
            Me.mnuSelectNone.Tag = "GridEX_Priorities"
            Me.ContextMenuPopup.Show(Me)
        End If
    End Sub

    ''' <summary>
    ''' Same flow as the types grid, applied to the priorities DataSet; the file written is
    ''' xmlFileNameCalendarPriorities, which BindPriorities is then given.
    ''' </summary>
    Private Sub GridEX_Priorities_CellValueChanged(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEX_Priorities.CellValueChanged
        Try
            If e.Column.ActAsSelector Then
                Dim bChecked As Boolean = False
                bChecked = Me.GridEX_Priorities.GetRow.IsChecked
                Dim sKey As String = Me.GridEX_Priorities.GetRow.DataRow.Key
                For Each dr As DataRow In Me.UsrViewTaskList.oDSTasksPriorities.Tables("Rules").Rows
                    If Not dr.Item("Column2") Is DBNull.Value Then
                        If dr.Item("Column2") = sKey Then
                            dr.Item("isEnabled") = bChecked
                        End If
                    End If
                Next
                Me.UsrViewTaskList.oDSTasksPriorities.WriteXml(Me.PreferencesTLP.xmlFileNameCalendarPriorities, XmlWriteMode.WriteSchema)
                Me.UsrViewTaskList.BindPriorities(Me.PreferencesTLP.xmlFileNameCalendarPriorities)
                Me.BindGridExArrays()
            End If
        Catch ex As Exception
            Utilities.LogError.Write(ex, "GridEX_Priorities_CellValueChanged  ")
        End Try
    End Sub

    ''' <summary>
    ''' Fills the priorities checkboxes from each bound item's Enabled value, as the types grid
    ''' does.
    ''' </summary>
    Private Sub GridEX_Priorities_LoadingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEX_Priorities.LoadingRow
        Try

            If e.Row.RowType = Janus.Windows.GridEX.RowType.Record Then
                e.Row.IsChecked = CType(e.Row.DataRow, GridEx.GridExFunctions.myGridEXFormatCondition).Enabled
            End If
        Catch ex As Exception
            Utilities.LogError.Write(ex, "GridEX_Priorities_LoadingRow")
        End Try
    End Sub
    ''' <summary>
    ''' Runs on MouseDown; a right-button press tags the menu items with GridEX_AvailUsers.
    ''' </summary>
    Private Sub GridEX_AvailUsers_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GridEX_AvailUsers.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Me.MnuSelectAll.Tag = "GridEX_AvailUsers"
            Me.mnuSelectNone.Tag = "GridEX_AvailUsers"
            Me.ContextMenuPopup.Show(Me)
        End If
    End Sub

    ''' <summary>
    ''' Matches Column2 against the selected row's Key, as for types, then saves the available users
    ''' DataSet and passes its file to BindAvailUsers.
    ''' </summary>
    Private Sub GridEX_AvailUsers_CellValueChanged(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEX_AvailUsers.CellValueChanged
        Try
            If e.Column.ActAsSelector Then
                Dim bChecked As Boolean = False
                bChecked = Me.GridEX_AvailUsers.GetRow.IsChecked
                Dim sKey As String = Me.GridEX_AvailUsers.GetRow.DataRow.Key
                For Each dr As DataRow In Me.UsrViewTaskList.oDSTasksAvailUsers.Tables("Rules").Rows
                    If Not dr.Item("Column2") Is DBNull.Value Then
                        If dr.Item("Column2") = sKey Then
                            dr.Item("isEnabled") = bChecked
                        End If
                    End If
                Next
                Me.UsrViewTaskList.oDSTasksAvailUsers.WriteXml(Me.PreferencesTLP.xmlFileNameTaskAvailUsers, XmlWriteMode.WriteSchema)
                Me.UsrViewTaskList.BindAvailUsers(Me.PreferencesTLP.xmlFileNameTaskAvailUsers)
                Me.BindGridExArrays()
            End If
        Catch ex As Exception
            Utilities.LogError.Write(ex, "GridEX_AvailUsers_CellValueChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Unlike the types and priorities versions, this handler has no Try, so a failed cast escapes
    ''' from the LoadingRow event.
    ''' </summary>
    Private Sub GridEX_AvailUsers_LoadingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEX_AvailUsers.LoadingRow
        If e.Row.RowType = Janus.Windows.GridEX.RowType.Record Then
            e.Row.IsChecked = CType(e.Row.DataRow, GridEx.GridExFunctions.myGridEXFormatCondition).Enabled
        End If
    End Sub
    ''' <summary>
    ''' Runs on MouseDown; a right-button press tags the menu items with GridEX_Options.
    ''' </summary>
    Private Sub GridEX_Options_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GridEX_Options.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Me.MnuSelectAll.Tag = "GridEX_Options"
            Me.mnuSelectNone.Tag = "GridEX_Options"
            Me.ContextMenuPopup.Show(Me)
        End If
    End Sub

    ''' <summary>
    ''' Rows with a null Column2 are still skipped, but a row is matched on its Key column.
    ''' </summary>
    Private Sub GridEX_Options_CellValueChanged(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEX_Options.CellValueChanged
        Try
            If e.Column.ActAsSelector Then
                Dim bChecked As Boolean = False
                bChecked = Me.GridEX_Options.GetRow.IsChecked
                Dim sKey As String = Me.GridEX_Options.GetRow.DataRow.Key
                For Each dr As DataRow In Me.UsrViewTaskList.oDSTasksOptions.Tables("Rules").Rows
                    If Not dr.Item("Column2") Is DBNull.Value Then
                        ' Compares the Rules row's Key column, not Column2, with the selected grid
                        ' row's Key.
                        If dr.Item("Key") = sKey Then
                            dr.Item("isEnabled") = bChecked
                        End If
                    End If
                Next
                Me.UsrViewTaskList.oDSTasksOptions.WriteXml(Me.PreferencesTLP.xmlFileNameTaskOptions, XmlWriteMode.WriteSchema)
                Me.UsrViewTaskList.BindTaskOptions(Me.PreferencesTLP.xmlFileNameTaskOptions)
                Me.BindGridExArrays()
            End If
        Catch ex As Exception
            Utilities.LogError.Write(ex, "GridEX_Options_CellValueChanged")

        End Try
    End Sub

    ''' <summary>
    ''' No Try here either; a bound item that is not a myGridEXFormatCondition raises from the
    ''' event.
    ''' </summary>
    Private Sub GridEX_Options_LoadingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEX_Options.LoadingRow
        If e.Row.RowType = Janus.Windows.GridEX.RowType.Record Then
            e.Row.IsChecked = CType(e.Row.DataRow, GridEx.GridExFunctions.myGridEXFormatCondition).Enabled

        End If
    End Sub

    ''' <summary>
    ''' Upper-cases both the tag and each grid name before comparing, so the match ignores case. The
    ''' matching branch writes the string TRUE into isEnabled on each Rules row, saves the DataSet
    ''' with its schema, and hands the file to the list's Bind method. The color rules branch saves
    ''' without a Bind call, and the date range branch changes nothing.
    ''' </summary>
    Private Sub mnuSelectAll1_Click(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles MnuSelectAll.Click

        ' A right-click handler must have set the tag first; with no tag, ToString throws, and
        ' this handler has no Try.
        Dim tagValue As String = sender.tag.ToString.ToUpper

        If tagValue = "GridEX_ColorRules".ToUpper Then
            For Each dr As DataRow In Me.UsrViewTaskList.oDSTasksColorsRules.Tables("Rules").Rows
                dr.Item("isEnabled") = "TRUE"
            Next
            Me.UsrViewTaskList.oDSTasksColorsRules.WriteXml(Me.PreferencesTLP.xmlFileNameColorRules, XmlWriteMode.WriteSchema)
        ElseIf tagValue = "GridEX_DateRange".ToUpper Then
        ElseIf tagValue = "GridEX_Tasks".ToUpper Then
            For Each dr As DataRow In Me.UsrViewTaskList.oDSTasksTypes.Tables("Rules").Rows
                dr.Item("isEnabled") = "TRUE"
            Next
            Me.UsrViewTaskList.oDSTasksTypes.WriteXml(Me.PreferencesTLP.xmlFileNameTaskTypes, XmlWriteMode.WriteSchema)
            Me.UsrViewTaskList.BindTypes(Me.PreferencesTLP.xmlFileNameTaskTypes)
        ElseIf tagValue = "GridEX_Priorities".ToUpper Then

            For Each dr As DataRow In Me.UsrViewTaskList.oDSTasksPriorities.Tables("Rules").Rows
                dr.Item("isEnabled") = "TRUE"
            Next
            Me.UsrViewTaskList.oDSTasksPriorities.WriteXml(Me.PreferencesTLP.xmlFileNameCalendarPriorities, XmlWriteMode.WriteSchema)
            Me.UsrViewTaskList.BindPriorities(Me.PreferencesTLP.xmlFileNameCalendarPriorities)

        ElseIf tagValue = "GridEX_AvailUsers".ToUpper Then
            For Each dr As DataRow In Me.UsrViewTaskList.oDSTasksAvailUsers.Tables("Rules").Rows
                dr.Item("isEnabled") = "TRUE"
            Next
            Me.UsrViewTaskList.oDSTasksAvailUsers.WriteXml(Me.PreferencesTLP.xmlFileNameTaskAvailUsers, XmlWriteMode.WriteSchema)
            Me.UsrViewTaskList.BindAvailUsers(Me.PreferencesTLP.xmlFileNameTaskAvailUsers)
        ElseIf tagValue = "GridEX_Options".ToUpper Then
            For Each dr As DataRow In Me.UsrViewTaskList.oDSTasksOptions.Tables("Rules").Rows
                dr.Item("isEnabled") = "TRUE"
            Next
            Me.UsrViewTaskList.oDSTasksOptions.WriteXml(Me.PreferencesTLP.xmlFileNameTaskOptions, XmlWriteMode.WriteSchema)
            Me.UsrViewTaskList.BindTaskOptions(Me.PreferencesTLP.xmlFileNameTaskOptions)
        End If

        ' Runs whichever branch was taken, including a tag that matched none of them.
        Me.BindGridExArrays()
    End Sub
    ''' <summary>
    ''' Mirror of Select All: each branch writes the string FALSE into isEnabled, saves the same
    ''' file and makes the same Bind call as its Select All counterpart.
    ''' </summary>
    Private Sub mnuSelectNone_Click(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuSelectNone.Click
        Dim tagValue As String = sender.tag.ToString.ToUpper
        If tagValue = "GridEX_ColorRules".ToUpper Then
            For Each dr As DataRow In Me.UsrViewTaskList.oDSTasksColorsRules.Tables("Rules").Rows
                dr.Item("isEnabled") = "FALSE"
            Next
            Me.UsrViewTaskList.oDSTasksColorsRules.WriteXml(Me.PreferencesTLP.xmlFileNameColorRules, XmlWriteMode.WriteSchema)
        ElseIf tagValue = "GridEX_DateRange".ToUpper Then
        ElseIf tagValue = "GridEX_Tasks".ToUpper Then
            For Each dr As DataRow In Me.UsrViewTaskList.oDSTasksTypes.Tables("Rules").Rows
                dr.Item("isEnabled") = "FALSE"
            Next
            Me.UsrViewTaskList.oDSTasksTypes.WriteXml(Me.PreferencesTLP.xmlFileNameTaskTypes, XmlWriteMode.WriteSchema)
            Me.UsrViewTaskList.BindTypes(Me.PreferencesTLP.xmlFileNameTaskTypes)
        ElseIf tagValue = "GridEX_Priorities".ToUpper Then
            For Each dr As DataRow In Me.UsrViewTaskList.oDSTasksPriorities.Tables("Rules").Rows
                dr.Item("isEnabled") = "FALSE"
            Next
            Me.UsrViewTaskList.oDSTasksPriorities.WriteXml(Me.PreferencesTLP.xmlFileNameCalendarPriorities, XmlWriteMode.WriteSchema)
            Me.UsrViewTaskList.BindPriorities(Me.PreferencesTLP.xmlFileNameCalendarPriorities)
        ElseIf tagValue = "GridEX_AvailUsers".ToUpper Then
            For Each dr As DataRow In Me.UsrViewTaskList.oDSTasksAvailUsers.Tables("Rules").Rows
                dr.Item("isEnabled") = "FALSE"
            Next
            Me.UsrViewTaskList.oDSTasksAvailUsers.WriteXml(Me.PreferencesTLP.xmlFileNameTaskAvailUsers, XmlWriteMode.WriteSchema)
            Me.UsrViewTaskList.BindAvailUsers(Me.PreferencesTLP.xmlFileNameTaskAvailUsers)
        ElseIf tagValue = "GridEX_Options".ToUpper Then
            For Each dr As DataRow In Me.UsrViewTaskList.oDSTasksOptions.Tables("Rules").Rows
                dr.Item("isEnabled") = "FALSE"
            Next
            Me.UsrViewTaskList.oDSTasksOptions.WriteXml(Me.PreferencesTLP.xmlFileNameTaskOptions, XmlWriteMode.WriteSchema)
            Me.UsrViewTaskList.BindTaskOptions(Me.PreferencesTLP.xmlFileNameTaskOptions)
        End If
        Me.BindGridExArrays()
    End Sub

    ''' <summary>
    ''' Closes the form only; each change was already written to its XML file when it was made.
    ''' </summary>
    Private Sub uiBtnClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles uiBtnClose.Click
        Me.Close()
    End Sub
End Class
