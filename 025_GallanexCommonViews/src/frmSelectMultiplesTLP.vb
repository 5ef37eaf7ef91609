' Lets the user tick which task types, priorities, available users and options are enabled for a
' task list, and pick its date range. Five grids are bound to arrays held by the UsrViewTaskList
' passed to the constructor. Ticking a selector checkbox, or choosing Select All or Select None
' from the popup menu, changes isEnabled in that list's "Rules" table. The whole DataSet is then
' written to the XML file named by the preferences object, the task list rebinds from that file,
' and the grids rebind so their LoadingRow handlers restore each tick from the row's Enabled
' value. A right-click tags the shared menu items with a keyword, and that keyword decides which
' DataSet the menu handlers change.
Imports Gallanex.Common.Classes.CustomControls
Imports Gallanex.Common.ImportEngine
Imports System.Data
Imports Janus.Windows.GridEX
Imports Gallanex.Common.GridEx

Public Class frmSelectMultiplesTLP : Inherits FormGallanex

  ''' <summary>
  ''' Owns the arrays and DataSets. This form changes the DataSets in place, so its edits reach the
  ''' task list's state as well as the XML files.
  ''' </summary>
  Private UsrViewTaskList As UsrViewTaskList
  ''' <summary>
  ''' Supplies the XML file paths for each list and the stored date range start, end and current
  ''' values.
  ''' </summary>
  Private PreferencesTLP As Gallanex.Common.Classes.Preferences_TaskList
  Friend Sub New(ByVal UsrViewTaskList As UsrViewTaskList, ByVal PreferencesTLP As Gallanex.Common.Classes.Preferences_TaskList)
    InitializeComponent()
    Me.UsrViewTaskList = UsrViewTaskList
    Me.PreferencesTLP = PreferencesTLP
    ' Binding has to follow InitializeComponent, because the grids do not exist before it.
    BindGridExArrays()

  End Sub

#Region " Datasets "

  ''' <summary>
  ''' Called again after every change. Rebinding makes each grid reload its rows and raise
  ''' LoadingRow, which is what refreshes the check marks from the freshly rebuilt arrays. The empty
  ''' data member binds each grid to the list itself.
  ''' </summary>
  Private Sub BindGridExArrays()
    Me.GridEX_DateRange.SetDataBinding(Me.UsrViewTaskList.AryTaskDates, "")
    Me.GridEX_Types.SetDataBinding(Me.UsrViewTaskList.AryTaskTypes, "")
    Me.GridEX_Priorities.SetDataBinding(Me.UsrViewTaskList.AryTaskPriorities, "")
    Me.GridEX_AvailUsers.SetDataBinding(Me.UsrViewTaskList.AryTaskAvailUsers, "")
    Me.GridEX_Options.SetDataBinding(Me.UsrViewTaskList.AryTaskOptions, "")
  End Sub

#End Region

#Region " Date Range "

  Private Sub GridEX_DateRange_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridEX_DateRange.Click
    Try
      ' SelectedItems(0) throws when nothing is selected; the exception is caught and logged
      ' below. Only the "Custom..." row opens the dialog.
      If GridEX_DateRange.SelectedItems(0).GetRow.DataRow.key = "Custom..." Then
        ' The stored start and end strings seed the dialog. If either one cannot be parsed,
        ' DateTime.Parse throws, the error is logged and no dialog appears.
        Using f As New Gallanex.Common.Utilities.frmDateRange(DateTime.Parse(PreferencesTLP.GetValue("CurrentDateRangeStart")), DateTime.Parse(PreferencesTLP.GetValue("CurrentDateRangeEnd")))
          If f.ShowDialog = Windows.Forms.DialogResult.OK Then
            PreferencesTLP.SetValue("CurrentDateRangeStart", Gallanex.Common.Utilities.frmDateRange.Calendar1SelectedDate.ToShortDateString)
            PreferencesTLP.SetValue("CurrentDateRangeEnd", Gallanex.Common.Utilities.frmDateRange.Calendar2SelectedDate.ToShortDateString)
          End If
        End Using
      End If
    Catch ex As Exception
      Utilities.LogError.Write(ex, "GridEX_DateRange_Click")
    End Try

  End Sub

  Private Sub GridEX_DateRange_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridEX_DateRange.SelectionChanged
    Try
      ' The value stored is whatever the late-bound Row property of the sender returns.
      PreferencesTLP.SetValue("CurrentDateRange", sender.row)
      Dim FleSaveRequired As Boolean = False
      ' This inner Try swallows the exception from SelectedItems(0) on an empty selection, which
      ' leaves FleSaveRequired False. Any selected row other than "Custom..." sets it True.
      Try
        If Not (GridEX_DateRange.SelectedItems(0).GetRow.DataRow.key = "Custom...") Then
          FleSaveRequired = True
        End If

      Catch ex1 As Exception

      End Try

    Catch ex As Exception
      Utilities.LogError.Write(ex, "GridEX_DateRange_SelectionChanged")
    End Try
  End Sub

#End Region

#Region " Types Methods "

  ''' <summary>
  ''' Attached to MouseDown. A right-click tags both menu items "GridEX_Tasks", the keyword the
  ''' Select All and Select None handlers map to the task types DataSet.
  ''' </summary>
  Private Sub GridEX_Types_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GridEX_Types.MouseDown
    If e.Button = Windows.Forms.MouseButtons.Right Then
      mnuSelectAll.Tag = "GridEX_Tasks"
      mnuSelectNone.Tag = "GridEX_Tasks"
      ContextMenuPopup.Show(Me)
    End If
  End Sub

  ''' <summary>
  ''' Acts only on the selector column. Every Rules row whose Column2 equals the clicked row's Key
  ''' gets the new checked state. For example, ticking a row with Key "Call" enables every rule
  ''' whose Column2 is "Call", and several rules can share one key.
  ''' </summary>
  Private Sub GridEX_Types_CellValueChanged(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEX_Types.CellValueChanged
    Try
      If e.Column.ActAsSelector Then
        Dim SetState As Boolean = False
        'CHECK OR UNCHECK ITEM
        SetState = GridEX_Types.GetRow.IsChecked
        Dim Key As String = GridEX_Types.GetRow.DataRow.Key
        For Each dr As DataRow In Me.UsrViewTaskList.oDSTasksTypes.Tables.Item("Rules").Rows
          ' The DBNull test comes first and AndAlso stops there. Comparing DBNull with a string
          ' through late binding would throw.
          If Not dr.Item("Column2") Is DBNull.Value AndAlso dr.Item("Column2") = Key Then
            dr.Item("isEnabled") = SetState
          End If
        Next
        ' The schema is written with the data so that the file can be read back with the same
        ' columns. BindTypes is handed this same file, so the write must come first or the bind
        ' would see the old state.
        Me.UsrViewTaskList.oDSTasksTypes.WriteXml(PreferencesTLP.xmlFileNameTaskTypes, XmlWriteMode.WriteSchema)
        Me.UsrViewTaskList.BindTypes(PreferencesTLP.xmlFileNameTaskTypes)
        ' Rebinding the grids lets GridEX_Types_LoadingRow set each tick from the rebuilt data.
        BindGridExArrays()
      End If
    Catch ex As Exception
      Utilities.LogError.Write(ex, "GridEX_Types_CellValueChanged : ")
    End Try
  End Sub

  ''' <summary>
  ''' Only record rows carry a myGridEXFormatCondition, so header and group rows are skipped. A
  ''' record whose DataRow is another type makes the cast fail, and that failure is logged.
  ''' </summary>
  Private Sub GridEX_Types_LoadingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEX_Types.LoadingRow
    Try
      If e.Row.RowType = RowType.Record Then
        e.Row.IsChecked = CType(e.Row.DataRow, Gallanex.Common.GridEx.GridExFunctions.myGridEXFormatCondition).Enabled
      End If
    Catch ex As Exception
      Utilities.LogError.Write(ex, "GridEX_Types_LoadingRow : ")
    End Try
  End Sub

#End Region

#Region " Priorities Methods "

  ''' <summary>
  ''' Tags the shared menu items so that Select All and Select None act on the priorities DataSet.
  ''' </summary>
  Private Sub GridEX_Priorities_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GridEX_Priorities.MouseDown
    If e.Button = Windows.Forms.MouseButtons.Right Then
      mnuSelectAll.Tag = "GridEX_Priorities"
      mnuSelectNone.Tag = "GridEX_Priorities"
      ContextMenuPopup.Show(Me)
    End If
  End Sub

  ''' <summary>
  ''' Follows the same pattern as the types handler, against the priorities DataSet and the
  ''' CalendarPriorities file.
  ''' </summary>
  Private Sub GridEX_Priorities_CellValueChanged(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEX_Priorities.CellValueChanged
    Try
      If e.Column.ActAsSelector Then
        Dim SetState As Boolean = False
        'CHECK OR UNCHECK ITEM
        SetState = GridEX_Priorities.GetRow.IsChecked
        Dim Key As String = GridEX_Priorities.GetRow.DataRow.Key
        For Each dr As DataRow In Me.UsrViewTaskList.oDSTasksPriorities.Tables.Item("Rules").Rows
          If Not dr.Item("Column2") Is DBNull.Value AndAlso dr.Item("Column2") = Key Then
            dr.Item("isEnabled") = SetState
          End If
        Next
        ' The file is written before BindPriorities reads it, for the same reason as in the types
        ' handler.
        Me.UsrViewTaskList.oDSTasksPriorities.WriteXml(PreferencesTLP.xmlFileNameCalendarPriorities, XmlWriteMode.WriteSchema)
        Me.UsrViewTaskList.BindPriorities(PreferencesTLP.xmlFileNameCalendarPriorities)
        BindGridExArrays()
      End If

    Catch ex As Exception
      Utilities.LogError.Write(ex, "GridEX_Priorities_CellValueChanged  ")
    End Try
  End Sub

  Private Sub GridEX_Priorities_LoadingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEX_Priorities.LoadingRow
    Try
      If e.Row.RowType = RowType.Record Then
        e.Row.IsChecked = CType(e.Row.DataRow, Gallanex.Common.GridEx.GridExFunctions.myGridEXFormatCondition).Enabled
      End If

    Catch ex As Exception
      Utilities.LogError.Write(ex, "GridEX_Priorities_LoadingRow")
    End Try
  End Sub

#End Region

#Region " AvailUsers Methods "

  ''' <summary>
  ''' Tags the shared menu items so that the menu handlers act on the available users DataSet.
  ''' </summary>
  Private Sub GridEX_AvailUsers_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GridEX_AvailUsers.MouseDown
    If e.Button = Windows.Forms.MouseButtons.Right Then
      mnuSelectAll.Tag = "GridEX_AvailUsers"
      mnuSelectNone.Tag = "GridEX_AvailUsers"
      ContextMenuPopup.Show(Me)
    End If

  End Sub

  ''' <summary>
  ''' Follows the same pattern: matching rules are updated by Column2, then the available users file
  ''' is written and rebound.
  ''' </summary>
  Private Sub GridEX_AvailUsers_CellValueChanged(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEX_AvailUsers.CellValueChanged
    Try
      If e.Column.ActAsSelector Then
        Dim SetState As Boolean = False
        'CHECK OR UNCHECK ITEM
        SetState = GridEX_AvailUsers.GetRow.IsChecked
        Dim Key As String = GridEX_AvailUsers.GetRow.DataRow.Key
        For Each dr As DataRow In Me.UsrViewTaskList.oDSTasksAvailUsers.Tables.Item("Rules").Rows
          If Not dr.Item("Column2") Is DBNull.Value AndAlso dr.Item("Column2") = Key Then
            dr.Item("isEnabled") = SetState
          End If
        Next
        Me.UsrViewTaskList.oDSTasksAvailUsers.WriteXml(PreferencesTLP.xmlFileNameTaskAvailUsers, XmlWriteMode.WriteSchema)
        Me.UsrViewTaskList.BindAvailUsers(PreferencesTLP.xmlFileNameTaskAvailUsers)
        BindGridExArrays()
      End If
    Catch ex As Exception
      Utilities.LogError.Write(ex, "GridEX_AvailUsers_CellValueChanged")
    End Try
  End Sub

  ''' <summary>
  ''' This handler has no Try block, so a failed cast propagates out of the grid's row-loading event
  ''' instead of being logged.
  ''' </summary>
  Private Sub GridEX_AvailUsers_LoadingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEX_AvailUsers.LoadingRow
    If e.Row.RowType = RowType.Record Then
      e.Row.IsChecked = CType(e.Row.DataRow, Gallanex.Common.GridEx.GridExFunctions.myGridEXFormatCondition).Enabled
    End If
  End Sub

#End Region

#Region " Options Methods "

  ''' <summary>
  ''' Tags the shared menu items so that the menu handlers act on the options DataSet.
  ''' </summary>
  Private Sub GridEX_Options_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GridEX_Options.MouseDown
    If e.Button = Windows.Forms.MouseButtons.Right Then
      mnuSelectAll.Tag = "GridEX_Options"
      mnuSelectNone.Tag = "GridEX_Options"
      ContextMenuPopup.Show(Me)
    End If

  End Sub

  ''' <summary>
  ''' Same flow as the other selector handlers, writing to the task options file and rebinding
  ''' through BindTaskOptions.
  ''' </summary>
  Private Sub GridEX_Options_CellValueChanged(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEX_Options.CellValueChanged
    Try
      If e.Column.ActAsSelector Then
        Dim SetState As Boolean = False
        'CHECK OR UNCHECK ITEM
        SetState = GridEX_Options.GetRow.IsChecked
        Dim Key As String = GridEX_Options.GetRow.DataRow.Key
        For Each dr As DataRow In Me.UsrViewTaskList.oDSTasksOptions.Tables.Item("Rules").Rows
          If Not dr.Item("Column2") Is DBNull.Value AndAlso dr.Item("Key") = Key Then
            dr.Item("isEnabled") = SetState
          End If
        Next
        Me.UsrViewTaskList.oDSTasksOptions.WriteXml(PreferencesTLP.xmlFileNameTaskOptions, XmlWriteMode.WriteSchema)
        Me.UsrViewTaskList.BindTaskOptions(PreferencesTLP.xmlFileNameTaskOptions)
        BindGridExArrays()
      End If
    Catch ex As Exception
      Utilities.LogError.Write(ex, "GridEX_Options_CellValueChanged")
    End Try
  End Sub

  ''' <summary>
  ''' Sets each options row's tick from its Enabled value, like the other LoadingRow handlers.
  ''' </summary>
  Private Sub GridEX_Options_LoadingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEX_Options.LoadingRow
    If e.Row.RowType = RowType.Record Then
      e.Row.IsChecked = CType(e.Row.DataRow, Gallanex.Common.GridEx.GridExFunctions.myGridEXFormatCondition).Enabled
    End If
  End Sub

#End Region

  ''' <summary>
  ''' Tag must already hold a keyword set by a right-click. The Tag is read late-bound and is not
  ''' guarded here, so with no Tag set the call throws before any branch runs. Both sides are
  ''' uppercased, so the comparison ignores case.
  ''' </summary>
  Private Sub mnuSelectAll1_Click(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles MnuSelectAll.Click
    Dim AryKeyword As String = sender.tag.ToString.ToUpper
    ' The color rules list is written to its file but has no rebind call in this branch. The date
    ' range branch deliberately changes nothing.
    If AryKeyword = "GridEX_ColorRules".ToUpper Then
      For Each dr As DataRow In UsrViewTaskList.oDSTasksColorsRules.Tables.Item("Rules").Rows
        ' Every rule in the table is switched on, whatever its key.
        dr.Item("isEnabled") = "TRUE"
      Next
      UsrViewTaskList.oDSTasksColorsRules.WriteXml(PreferencesTLP.xmlFileNameColorRules, XmlWriteMode.WriteSchema)
    ElseIf AryKeyword = "GridEX_DateRange".ToUpper Then
      'Do Nothing
    ElseIf AryKeyword = "GridEX_Tasks".ToUpper Then
      For Each dr As DataRow In UsrViewTaskList.oDSTasksTypes.Tables.Item("Rules").Rows
        dr.Item("isEnabled") = "TRUE"
      Next
      ' Write, then rebind from the same file, in the same order the selector handlers use.
      UsrViewTaskList.oDSTasksTypes.WriteXml(PreferencesTLP.xmlFileNameTaskTypes, XmlWriteMode.WriteSchema)
      Me.UsrViewTaskList.BindTypes(PreferencesTLP.xmlFileNameTaskTypes)
    ElseIf AryKeyword = "GridEX_Priorities".ToUpper Then
      For Each dr As DataRow In UsrViewTaskList.oDSTasksPriorities.Tables.Item("Rules").Rows
        dr.Item("isEnabled") = "TRUE"
      Next
      UsrViewTaskList.oDSTasksPriorities.WriteXml(PreferencesTLP.xmlFileNameCalendarPriorities, XmlWriteMode.WriteSchema)
      Me.UsrViewTaskList.BindPriorities(PreferencesTLP.xmlFileNameCalendarPriorities)
    ElseIf AryKeyword = "GridEX_AvailUsers".ToUpper Then
      For Each dr As DataRow In UsrViewTaskList.oDSTasksAvailUsers.Tables.Item("Rules").Rows
        dr.Item("isEnabled") = "TRUE"
      Next
      UsrViewTaskList.oDSTasksAvailUsers.WriteXml(PreferencesTLP.xmlFileNameTaskAvailUsers, XmlWriteMode.WriteSchema)
      Me.UsrViewTaskList.BindAvailUsers(PreferencesTLP.xmlFileNameTaskAvailUsers)
    ElseIf AryKeyword = "GridEX_Options".ToUpper Then
      For Each dr As DataRow In UsrViewTaskList.oDSTasksOptions.Tables.Item("Rules").Rows
        dr.Item("isEnabled") = "TRUE"
      Next
      UsrViewTaskList.oDSTasksOptions.WriteXml(PreferencesTLP.xmlFileNameTaskOptions, XmlWriteMode.WriteSchema)
      Me.UsrViewTaskList.BindTaskOptions(PreferencesTLP.xmlFileNameTaskOptions)
    End If
    ' Runs for every keyword, including ones that match no branch, so the grids always reflect the
    ' current arrays after the menu closes.
    BindGridExArrays()
  End Sub

  ''' <summary>
  ''' Mirror of Select All: the same keyword dispatch, but every matched rule gets "FALSE".
  ''' </summary>
  Private Sub mnuSelectNone_Click(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuSelectNone.Click
    Dim AryKeyword As String = sender.tag.ToString.ToUpper
    If AryKeyword = "GridEX_ColorRules".ToUpper Then
      ' Every color rule is switched off; as in Select All, this branch only writes the file.
      For Each dr As DataRow In UsrViewTaskList.oDSTasksColorsRules.Tables.Item("Rules").Rows
        dr.Item("isEnabled") = "FALSE"
      Next
      UsrViewTaskList.oDSTasksColorsRules.WriteXml(PreferencesTLP.xmlFileNameColorRules, XmlWriteMode.WriteSchema)
    ElseIf AryKeyword = "GridEX_DateRange".ToUpper Then
      'Do Nothing
    ElseIf AryKeyword = "GridEX_Tasks".ToUpper Then
      For Each dr As DataRow In UsrViewTaskList.oDSTasksTypes.Tables.Item("Rules").Rows
        dr.Item("isEnabled") = "FALSE"
      Next
      UsrViewTaskList.oDSTasksTypes.WriteXml(PreferencesTLP.xmlFileNameTaskTypes, XmlWriteMode.WriteSchema)
      Me.UsrViewTaskList.BindTypes(PreferencesTLP.xmlFileNameTaskTypes)
    ElseIf AryKeyword = "GridEX_Priorities".ToUpper Then
      For Each dr As DataRow In UsrViewTaskList.oDSTasksPriorities.Tables.Item("Rules").Rows
        dr.Item("isEnabled") = "FALSE"
      Next
      UsrViewTaskList.oDSTasksPriorities.WriteXml(PreferencesTLP.xmlFileNameCalendarPriorities, XmlWriteMode.WriteSchema)
      Me.UsrViewTaskList.BindPriorities(PreferencesTLP.xmlFileNameCalendarPriorities)
    ElseIf AryKeyword = "GridEX_AvailUsers".ToUpper Then
      For Each dr As DataRow In UsrViewTaskList.oDSTasksAvailUsers.Tables.Item("Rules").Rows
        dr.Item("isEnabled") = "FALSE"
      Next
      UsrViewTaskList.oDSTasksAvailUsers.WriteXml(PreferencesTLP.xmlFileNameTaskAvailUsers, XmlWriteMode.WriteSchema)
      Me.UsrViewTaskList.BindAvailUsers(PreferencesTLP.xmlFileNameTaskAvailUsers)
    ElseIf AryKeyword = "GridEX_Options".ToUpper Then
      For Each dr As DataRow In UsrViewTaskList.oDSTasksOptions.Tables.Item("Rules").Rows
        dr.Item("isEnabled") = "FALSE"
      Next
      UsrViewTaskList.oDSTasksOptions.WriteXml(PreferencesTLP.xmlFileNameTaskOptions, XmlWriteMode.WriteSchema)
      Me.UsrViewTaskList.BindTaskOptions(PreferencesTLP.xmlFileNameTaskOptions)
    End If
    ' Rebinds the grids whichever branch ran, so the cleared ticks show at once.
    BindGridExArrays()
  End Sub

  ''' <summary>
  ''' Changes are saved as each one is made, so closing does not need to write anything.
  ''' </summary>
  Private Sub uiBtnClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiBtnClose.Click
    Me.Close()
  End Sub

End Class
