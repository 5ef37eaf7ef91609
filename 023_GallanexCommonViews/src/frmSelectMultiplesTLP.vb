' Lets the user choose which task date range, types, priorities, available users and options the
' task list uses. Each of the five grids is bound to an array owned by the UsrViewTaskList passed
' in. Checking a row, or using the Select All / Select None popup, edits the matching "Rules"
' table in that control's DataSet, writes it to the XML file named by the preferences object, has
' the control rebind from that file, then rebinds the grids so their checkboxes show the new
' state. The popup's target grid travels in the menu items' Tag, set on a right mouse press, so
' the press must happen before the menu click. Date range choices go to preference keys, and
' "Custom..." opens a date picker dialog.
Imports Gallanex.Common.Utilities
Imports Janus.Windows.GridEX
Public Class frmSelectMultiplesTLP
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex

    ''' <summary>
    ''' Owner of the arrays and DataSets shown here; every edit is written into its DataSets and it
    ''' is asked to rebind from the saved XML.
    ''' </summary>
    Private UsrViewTaskList As UsrViewTaskList
    ''' <summary>
    ''' Supplies the XML file names for each rule set and stores the current date range values.
    ''' </summary>
    Private PreferencesTLP As Gallanex.Common.Classes.Preferences_TaskList


    Friend Sub New(ByVal UsrViewTaskList As UsrViewTaskList, ByVal PreferencesTLP As Gallanex.Common.Classes.Preferences_TaskList)

        '-- This call is required by the Windows Form Designer.
        InitializeComponent()

        '-- Add any initialization after the InitializeComponent() call.
        Me.UsrViewTaskList = UsrViewTaskList
        ' Both fields must be set before BindGridExArrays runs, because it reads the arrays
        ' through UsrViewTaskList.
        Me.PreferencesTLP = PreferencesTLP
        ' Fills the grids once on open; every later change calls the same method again to refresh
        ' them.
        Me.BindGridExArrays()
    End Sub

    ''' <summary>
    ''' Binds each grid straight to its array with an empty data member. It reads the arrays from
    ''' UsrViewTaskList each time, so after a Bind call on that control the grids show whatever
    ''' arrays the control holds now.
    ''' </summary>
    Private Sub BindGridExArrays()
        GridEX_DateRange.SetDataBinding(Me.UsrViewTaskList.AryTaskDates, "")
        GridEX_Types.SetDataBinding(Me.UsrViewTaskList.AryTaskTypes, "")
        GridEX_Priorities.SetDataBinding(Me.UsrViewTaskList.AryTaskPriorities, "")
        GridEX_AvailUsers.SetDataBinding(Me.UsrViewTaskList.AryTaskAvailUsers, "")
        GridEX_Options.SetDataBinding(Me.UsrViewTaskList.AryTaskOptions, "")

    End Sub
    ''' <summary>
    ''' Runs on any click in the date grid, but only acts when the first selected row's key is
    ''' "Custom...". With nothing selected, SelectedItems(0) throws and the error is only logged.
    ''' </summary>
    Private Sub GridEX_DateRange_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridEX_DateRange.Click
        Try
            'If User selects 'Custom' at DateRange then too show frmDateRange .
            If GridEX_DateRange.SelectedItems(0).GetRow.DataRow.key = "Custom..." Then

                ' Starts the picker at the stored range. DateTime.Parse uses the current culture,
                ' so a stored value it cannot read throws and is logged, and no dialog is shown.
                Using ftmp As New Gallanex.Common.Utilities.frmDateRange(DateTime.Parse(PreferencesTLP.GetValue("CurrentDateRangeStart")), DateTime.Parse((PreferencesTLP.GetValue("CurrentDateRangeEnd"))))
                    ' On Cancel the stored range stays unchanged.
                    If ftmp.ShowDialog() = DialogResult.OK Then

                        'If user DOES clickOK then chnage the Preferecne
                        PreferencesTLP.SetValue("CurrentDateRangeStart", Gallanex.Common.Utilities.frmDateRange.Calendar1SelectedDate.ToShortDateString)
                        ' Both dates are read from frmDateRange through the type name, not through
                        ' ftmp. They are stored as short date strings in the current culture,
                        ' which is the form the Parse calls above read back on the next
                        ' "Custom..." click.
                        PreferencesTLP.SetValue("CurrentDateRangeEnd", Gallanex.Common.Utilities.frmDateRange.Calendar2SelectedDate.ToShortDateString)

                    End If
                End Using
            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "GridEX_DateRange_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Stores the late-bound row of the sender under "CurrentDateRange" each time the selection
    ''' changes, including when the change comes from a rebind.
    ''' </summary>
    Private Sub GridEX_DateRange_SelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GridEX_DateRange.SelectionChanged
        Dim NewDateRangeKey As Boolean
        Try
            'Set new DateRAnge here
            PreferencesTLP.SetValue("CurrentDateRange", sender.row)

            NewDateRangeKey = False
            ' This inner Try swallows errors from reading SelectedItems(0), for example when
            ' nothing is selected. The preference written above is kept either way.
            Try
                If Not (GridEX_DateRange.SelectedItems(0).GetRow.DataRow.key = "Custom...") Then
                    NewDateRangeKey = True
                End If
            Catch ex As Exception
            End Try

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "GridEX_DateRange_SelectionChanged")
        End Try
    End Sub


    '--------------TASK TYPES---------------------
    Private Sub GridEX_Types_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GridEX_Types.MouseDown
        'If User right-clicks then popup with OPTIONS to ExpandAll / SelectAll 
        If e.Button = MouseButtons.Right Then
            ' The tag "GridEX_Tasks" selects the task types branch in both menu handlers below.
            MnuSelectAll.Tag = "GridEX_Tasks"
            mnuSelectNone.Tag = "GridEX_Tasks"
            ' Shows the popup on the form. The handler that later runs reads the Tag set just
            ' above.
            Me.ContextMenuPopup.Show(Me)
        End If
    End Sub

    ''' <summary>
    ''' Mirrors a checkbox change into the task types rules and saves it. Other columns are ignored.
    ''' </summary>
    Private Sub GridEX_Types_CellValueChanged(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEX_Types.CellValueChanged
        Dim Value As Boolean
        Dim Key As String
        Dim DR As DataRow
        Try
            If e.Column.ActAsSelector Then

                Value = False
                Value = GridEX_Types.GetRow.IsChecked
                ' The key of the current row is matched against Column2 of each rule, so every
                ' rule with that value takes the new state. For example, two rules whose Column2
                ' is "Call" are both set to False when the "Call" row is unchecked.
                Key = GridEX_Types.GetRow.DataRow.Key
                For Each DR In Me.UsrViewTaskList.oDSTasksTypes.Tables("Rules").Rows
                    ' Rows whose Column2 is DBNull are skipped before the comparison, so they keep
                    ' their isEnabled value.
                    If Not DR("Column2") Is DBNull.Value Then
                        If DR("Column2") = Key Then
                            DR("isEnabled") = Value
                        End If
                    End If
                Next
                ' Writing with the schema keeps column types when BindTypes reads the file back on
                ' the next line. The order write, rebind control, rebind grids is needed because
                ' each step reads what the step before it produced.
                Me.UsrViewTaskList.oDSTasksTypes.WriteXml(PreferencesTLP.xmlFileNameTaskTypes, XmlWriteMode.WriteSchema)
                'Now RE-Bind it againg to change the IsChecked info
                Me.UsrViewTaskList.BindTypes(PreferencesTLP.xmlFileNameTaskTypes)
                'Finally Bind our Controls
                Me.BindGridExArrays()
            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "GridEX_Types_CellValueChanged : ")
        End Try

    End Sub


    ''' <summary>
    ''' Sets each record row's checkbox from the Enabled flag of the bound object, which is cast
    ''' first to myGridEXFormatCondition and then to GridEXFormatCondition. Group and other
    ''' non-record rows are left alone, and a failed cast is logged.
    ''' </summary>
    Private Sub GridEX_Types_LoadingRow(ByVal sender As Object, ByVal e As RowLoadEventArgs) Handles GridEX_Types.LoadingRow
        Try
            If e.Row.RowType = RowType.Record Then
                e.Row.IsChecked = CType(CType(e.Row.DataRow, Gallanex.Common.GridEx.GridExFunctions.myGridEXFormatCondition), Janus.Windows.GridEX.GridEXFormatCondition).Enabled
            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "GridEX_Types_LoadingRow : ")
        End Try
    End Sub


    '--------------TASK Priroties---------------------
    Private Sub GridEX_Priorities_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GridEX_Priorities.MouseDown
        If e.Button = MouseButtons.Right Then
            ' Points both menu items at the priorities branch.
            MnuSelectAll.Tag = "GridEX_Priorities"
            mnuSelectNone.Tag = "GridEX_Priorities"
            Me.ContextMenuPopup.Show(Me)
        End If
    End Sub

    ''' <summary>
    ''' Handles priorities the same way as task types, matching the current row's key on Column2 in
    ''' the priorities rules.
    ''' </summary>
    Private Sub GridEX_Priorities_CellValueChanged(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEX_Priorities.CellValueChanged
        Dim Value As Boolean
        Dim Key As String
        Dim DR As DataRow
        Try
            If e.Column.ActAsSelector Then

                Value = False
                Value = GridEX_Priorities.GetRow.IsChecked
                Key = GridEX_Priorities.GetRow.DataRow.Key
                For Each DR In Me.UsrViewTaskList.oDSTasksPriorities.Tables("Rules").Rows
                    If Not DR("Column2") Is DBNull.Value Then
                        If DR("Column2") = Key Then
                            DR("isEnabled") = Value
                        End If
                    End If
                Next
                ' Priorities are saved to and reloaded from xmlFileNameCalendarPriorities.
                Me.UsrViewTaskList.oDSTasksPriorities.WriteXml(PreferencesTLP.xmlFileNameCalendarPriorities, XmlWriteMode.WriteSchema)
                'Now RE-Bind it againg to change the IsChecked info
                Me.UsrViewTaskList.BindPriorities(PreferencesTLP.xmlFileNameCalendarPriorities)
                'Finally Bind our Controls
                Me.BindGridExArrays()
            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "GridEX_Priorities_CellValueChanged  ")
        End Try
    End Sub

    ''' <summary>
    ''' Sets each record row's checkbox from the Enabled flag of its bound format condition, as for
    ''' task types.
    ''' </summary>
    Private Sub GridEX_Priorities_LoadingRow(ByVal sender As Object, ByVal e As RowLoadEventArgs) Handles GridEX_Priorities.LoadingRow
        Try
            If e.Row.RowType = RowType.Record Then
                e.Row.IsChecked = CType(CType(e.Row.DataRow, Gallanex.Common.GridEx.GridExFunctions.myGridEXFormatCondition), Janus.Windows.GridEX.GridEXFormatCondition).Enabled
            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "GridEX_Priorities_LoadingRow")
        End Try
    End Sub

    '--------------TASK AvailUsers---------------------
    Private Sub GridEX_AvailUsers_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GridEX_AvailUsers.MouseDown
        If e.Button = MouseButtons.Right Then
            ' Points both menu items at the available users branch.
            MnuSelectAll.Tag = "GridEX_AvailUsers"
            mnuSelectNone.Tag = "GridEX_AvailUsers"
            Me.ContextMenuPopup.Show(Me)
        End If
    End Sub

    ''' <summary>
    ''' Handles available users the same way, matching the current row's key on Column2 in that
    ''' DataSet's rules.
    ''' </summary>
    Private Sub GridEX_AvailUsers_CellValueChanged(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEX_AvailUsers.CellValueChanged
        Dim Value As Boolean
        Dim Key As String
        Dim DR As DataRow
        Try
            If e.Column.ActAsSelector Then

                Value = False
                Value = GridEX_AvailUsers.GetRow.IsChecked
                Key = GridEX_AvailUsers.GetRow.DataRow.Key
                For Each DR In Me.UsrViewTaskList.oDSTasksAvailUsers.Tables("Rules").Rows
                    If Not DR("Column2") Is DBNull.Value Then
                        If DR("Column2") = Key Then
                            DR("isEnabled") = Value
                        End If
                    End If
                Next
                ' Saves with the schema, then BindAvailUsers reads the same file back.
                Me.UsrViewTaskList.oDSTasksAvailUsers.WriteXml(PreferencesTLP.xmlFileNameTaskAvailUsers, XmlWriteMode.WriteSchema)
                'Now RE-Bind it againg to change the IsChecked info
                Me.UsrViewTaskList.BindAvailUsers(PreferencesTLP.xmlFileNameTaskAvailUsers)
                'Finally Bind our Controls
                Me.BindGridExArrays()
            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "GridEX_AvailUsers_CellValueChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Like the other LoadingRow handlers, but without a Try, so a failed cast reaches the grid
    ''' instead of being logged.
    ''' </summary>
    Private Sub GridEX_AvailUsers_LoadingRow(ByVal sender As Object, ByVal e As RowLoadEventArgs) Handles GridEX_AvailUsers.LoadingRow
        If e.Row.RowType = RowType.Record Then
            e.Row.IsChecked = CType(CType(e.Row.DataRow, Gallanex.Common.GridEx.GridExFunctions.myGridEXFormatCondition), Janus.Windows.GridEX.GridEXFormatCondition).Enabled
        End If
    End Sub

    '--------------TASK Options---------------------
    Private Sub GridEX_Options_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GridEX_Options.MouseDown
        If e.Button = MouseButtons.Right Then
            ' Points both menu items at the options branch.
            MnuSelectAll.Tag = "GridEX_Options"
            mnuSelectNone.Tag = "GridEX_Options"
            Me.ContextMenuPopup.Show(Me)
        End If
    End Sub

    ''' <summary>
    ''' Handles options. Unlike the other grids, it matches the current row's key against the "Key"
    ''' column.
    ''' </summary>
    Private Sub GridEX_Options_CellValueChanged(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEX_Options.CellValueChanged
        Dim Value As Boolean
        Dim Key As String
        Dim DR As DataRow
        Try
            If e.Column.ActAsSelector Then

                Value = False
                Value = GridEX_Options.GetRow.IsChecked
                Key = GridEX_Options.GetRow.DataRow.Key
                For Each DR In Me.UsrViewTaskList.oDSTasksOptions.Tables("Rules").Rows
                    ' The DBNull check is on Column2 while the match is on Key, so a rule with a
                    ' null Column2 is never updated here even if its Key matches.
                    If Not DR("Column2") Is DBNull.Value Then
                        If DR("Key") = Key Then
                            DR("isEnabled") = Value
                        End If
                    End If
                Next
                ' Saved with the schema, then reloaded by BindTaskOptions.
                Me.UsrViewTaskList.oDSTasksOptions.WriteXml(PreferencesTLP.xmlFileNameTaskOptions, XmlWriteMode.WriteSchema)
                'Now RE-Bind it againg to change the IsChecked info
                Me.UsrViewTaskList.BindTaskOptions(PreferencesTLP.xmlFileNameTaskOptions)
                'Finally Bind our Controls
                Me.BindGridExArrays()
            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "GridEX_Options_CellValueChanged")
        End Try
    End Sub

    Private Sub GridEX_Options_LoadingRow(ByVal sender As Object, ByVal e As RowLoadEventArgs) Handles GridEX_Options.LoadingRow
        If e.Row.RowType = RowType.Record Then
            e.Row.IsChecked = CType(CType(e.Row.DataRow, Gallanex.Common.GridEx.GridExFunctions.myGridEXFormatCondition), Janus.Windows.GridEX.GridEXFormatCondition).Enabled
        End If
    End Sub

    ''' <summary>
    ''' Enables every rule in the rule set named by the clicked item's Tag. Both sides of each
    ''' comparison are upper-cased, so the match ignores case. A Tag that is Nothing throws here,
    ''' and there is no Try.
    ''' </summary>
    Private Sub mnuSelectAll1_Click(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles MnuSelectAll.Click
        Dim tag As String
        Dim DR As DataRow
        tag = sender.tag.ToString.ToUpper

        'If the user has chosen 
        If tag = "GridEX_ColorRules".ToUpper Then
            'Find every row's 'Enabled' value and set them to TRUE
            For Each DR In Me.UsrViewTaskList.oDSTasksColorsRules.Tables("Rules").Rows
                ' Every color rule is set to the string "TRUE" and the file is saved. This branch
                ' calls no Bind method on the control.
                DR("isEnabled") = "TRUE"
            Next
            Me.UsrViewTaskList.oDSTasksColorsRules.WriteXml(PreferencesTLP.xmlFileNameColorRules, XmlWriteMode.WriteSchema)
            '------------------------------------------------
        ElseIf tag = "GridEX_DateRange".ToUpper Then

        ElseIf tag = "GridEX_Tasks".ToUpper Then

            ' Sets all task type rules, ignoring Column2 and Key, then saves and reloads them as
            ' the checkbox handler does.
            For Each DR In Me.UsrViewTaskList.oDSTasksTypes.Tables("Rules").Rows
                DR("isEnabled") = "TRUE"
            Next
            Me.UsrViewTaskList.oDSTasksTypes.WriteXml(PreferencesTLP.xmlFileNameTaskTypes, XmlWriteMode.WriteSchema)
            'Now RE-Bind it againg to change the IsChecked info
            Me.UsrViewTaskList.BindTypes(PreferencesTLP.xmlFileNameTaskTypes)
            '------------------------------------------------
        ElseIf tag = "GridEX_Priorities".ToUpper Then

            ' Same pattern for priorities, using the calendar priorities file.
            For Each DR In Me.UsrViewTaskList.oDSTasksPriorities.Tables("Rules").Rows
                DR("isEnabled") = "TRUE"
            Next
            Me.UsrViewTaskList.oDSTasksPriorities.WriteXml(PreferencesTLP.xmlFileNameCalendarPriorities, XmlWriteMode.WriteSchema)
            'Now RE-Bind it againg to change the IsChecked info
            Me.UsrViewTaskList.BindPriorities(PreferencesTLP.xmlFileNameCalendarPriorities)
            '------------------------------------------------
        ElseIf tag = "GridEX_AvailUsers".ToUpper Then

            ' Same pattern for available users.
            For Each DR In Me.UsrViewTaskList.oDSTasksAvailUsers.Tables("Rules").Rows
                DR("isEnabled") = "TRUE"
            Next
            Me.UsrViewTaskList.oDSTasksAvailUsers.WriteXml(PreferencesTLP.xmlFileNameTaskAvailUsers, XmlWriteMode.WriteSchema)
            'Now RE-Bind it againg to change the IsChecked info
            Me.UsrViewTaskList.BindAvailUsers(PreferencesTLP.xmlFileNameTaskAvailUsers)
            '------------------------------------------------
        ElseIf tag = "GridEX_Options".ToUpper Then
            ' Same pattern for options.
            For Each DR In Me.UsrViewTaskList.oDSTasksOptions.Tables("Rules").Rows
                DR("isEnabled") = "TRUE"
            Next
            Me.UsrViewTaskList.oDSTasksOptions.WriteXml(PreferencesTLP.xmlFileNameTaskOptions, XmlWriteMode.WriteSchema)
            'Now RE-Bind it againg to change the IsChecked info
            Me.UsrViewTaskList.BindTaskOptions(PreferencesTLP.xmlFileNameTaskOptions)

        End If

        ' Runs after any branch, including a Tag that matches none, so the grids always refresh.
        Me.BindGridExArrays()
    End Sub

    ''' <summary>
    ''' Same as Select All, with every rule in the chosen set disabled by storing the string
    ''' "FALSE". Case is again ignored in the Tag match.
    ''' </summary>
    Private Sub mnuSelectNone_Click(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuSelectNone.Click
        Dim tag As String
        Dim DR As DataRow
        tag = sender.tag.ToString.ToUpper

        'If the user has chosen 
        If tag = "GridEX_ColorRules".ToUpper Then

            'Find every row's 'Enabled' value and set them to FALSE
            For Each DR In Me.UsrViewTaskList.oDSTasksColorsRules.Tables("Rules").Rows
                ' Color rules are saved but not rebound, as in Select All.
                DR("isEnabled") = "FALSE"
            Next
            Me.UsrViewTaskList.oDSTasksColorsRules.WriteXml(PreferencesTLP.xmlFileNameColorRules, XmlWriteMode.WriteSchema)
            '------------------------------------------------
        ElseIf tag = "GridEX_DateRange".ToUpper Then

        ElseIf tag = "GridEX_Tasks".ToUpper Then

            ' Clears every task type rule, then saves and reloads from the file.
            For Each DR In Me.UsrViewTaskList.oDSTasksTypes.Tables("Rules").Rows
                DR("isEnabled") = "FALSE"
            Next
            Me.UsrViewTaskList.oDSTasksTypes.WriteXml(PreferencesTLP.xmlFileNameTaskTypes, XmlWriteMode.WriteSchema)
            'Now RE-Bind it againg to change the IsChecked info
            Me.UsrViewTaskList.BindTypes(PreferencesTLP.xmlFileNameTaskTypes)
            '------------------------------------------------
        ElseIf tag = "GridEX_Priorities".ToUpper Then

            ' Clears every priority rule, then saves and reloads.
            For Each DR In Me.UsrViewTaskList.oDSTasksPriorities.Tables("Rules").Rows
                DR("isEnabled") = "FALSE"
            Next
            Me.UsrViewTaskList.oDSTasksPriorities.WriteXml(PreferencesTLP.xmlFileNameCalendarPriorities, XmlWriteMode.WriteSchema)
            'Now RE-Bind it againg to change the IsChecked info
            Me.UsrViewTaskList.BindPriorities(PreferencesTLP.xmlFileNameCalendarPriorities)
            '------------------------------------------------
        ElseIf tag = "GridEX_AvailUsers".ToUpper Then

            ' Clears every available user rule, then saves and reloads.
            For Each DR In Me.UsrViewTaskList.oDSTasksAvailUsers.Tables("Rules").Rows
                DR("isEnabled") = "FALSE"
            Next
            Me.UsrViewTaskList.oDSTasksAvailUsers.WriteXml(PreferencesTLP.xmlFileNameTaskAvailUsers, XmlWriteMode.WriteSchema)
            'Now RE-Bind it againg to change the IsChecked info
            Me.UsrViewTaskList.BindAvailUsers(PreferencesTLP.xmlFileNameTaskAvailUsers)
            '------------------------------------------------
        ElseIf tag = "GridEX_Options".ToUpper Then
            ' Clears every option rule, then saves and reloads.
            For Each DR In Me.UsrViewTaskList.oDSTasksOptions.Tables("Rules").Rows
                DR("isEnabled") = "FALSE"
            Next
            Me.UsrViewTaskList.oDSTasksOptions.WriteXml(PreferencesTLP.xmlFileNameTaskOptions, XmlWriteMode.WriteSchema)
            'Now RE-Bind it againg to change the IsChecked info
            Me.UsrViewTaskList.BindTaskOptions(PreferencesTLP.xmlFileNameTaskOptions)

        End If

        'Finally Rebind the totes -----------
        Me.BindGridExArrays()
    End Sub


    Private Sub uiBtnClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiBtnClose.Click
        ' Every change is already saved to its XML file as it is made, so closing does not write
        ' anything further.
        Me.Close()

    End Sub
End Class
