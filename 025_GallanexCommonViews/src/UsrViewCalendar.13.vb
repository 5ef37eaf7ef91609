' Keeps the calendar's colour rules in step across the rules list, the task grid, both schedule
' views and the timeline. BindColors loads the rule rows from the preferences XML file, wraps each
' row as a grid format condition, sorts them and binds that list to GridEXColorRules.
' BindColorsGridEx and BindColorsSchedule then read the list back through DataSource, so it must
' be bound before they run. Per-date background colours come from a second XML file and become
' working-hour exceptions. Ticking a rule in the rules grid writes its enabled flag back to the
' XML and refreshes the calendar, or defers the refresh while Ctrl or Shift is held.
#Region " Imports "

Imports Microsoft.Win32
Imports System.IO

Imports DevExpress.XtraPivotGrid
Imports DevExpress.XtraPivotGrid.Data
Imports Janus.Windows.GridEX
Imports Janus.Windows.GridEX.EditControls
Imports Janus.Windows.Schedule
Imports Janus.Windows.UI.CommandBars
Imports Janus.Windows.UI.StatusBar
Imports Janus.Windows.UI.Dock

Imports Act.UI
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Data
Imports Gallanex.Common.Dashboards
Imports Gallanex.Common.DocEngine
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.GridEx.Sorting
Imports Gallanex.Common.ImportEngine
Imports Gallanex.Common.ImportEngine.Base
Imports Gallanex.Common.Classes.Security
Imports Gallanex.Common.Toolkit
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.WebService
Imports Gallanex.UI
Imports Gallanex.UI.Designer

Imports Gdocs
Imports Gextension

#End Region

Partial Public Class UsrViewCalendar
    Inherits System.Windows.Forms.UserControl

#Region " 'Filter's color rules menus "

    'Color tasks rules
    Public Sub GridEX_FilesColorRules_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GridEXColorRules.MouseDown
        ' Only a right click does anything. A hit on the column header or the group-by box falls
        ' into the empty Case and shows no menu. Every other area reconfigures the menu items for
        ' the colour-rules grid on each click, tagging them "GridEX_ColorRules" and hiding the
        ' team and resource-set entries.
        Try
            If e.Button = Windows.Forms.MouseButtons.Right Then
                Select Case GridEXColorRules.HitTest(e.X, e.Y)
                    Case GridArea.ColumnHeader, GridArea.GroupByBox
                    Case Else
                        mnuSelectAll.Enabled = Janus.Windows.UI.InheritableBoolean.True
                        mnuSelectNone.Enabled = Janus.Windows.UI.InheritableBoolean.True
                        mnuSelectorRefresh.Enabled = Janus.Windows.UI.InheritableBoolean.True
                        mnuSelectAll.Tag = "GridEX_ColorRules"
                        mnuSelectNone.Tag = "GridEX_ColorRules"
                        mnuSelectorRefresh1.Tag = "GridEX_ColorRules"
                        mnuMakeUniqColumns.Tag = "GridEX_ColorRules"
                        mnuMakeUniqColumns.Text = "Unique column"
                        mnuMakeSingleColumn.Tag = "GridEX_ColorRules"
                        mnuMakeUniqColumns.Enabled = Janus.Windows.UI.InheritableBoolean.False
                        mnuMakeSingleColumn.Enabled = Janus.Windows.UI.InheritableBoolean.False
                        mnuActivityManager.Text = "Manage Color Rules..."
                        mnuActivityManager.ImageIndex = 87
                        mnuActivityManager.Tag = "GridEX_ColorRules"
                        mnuActivityManager.Enabled = Janus.Windows.UI.InheritableBoolean.True
                        mnuSelectTeams.Visible = Janus.Windows.UI.InheritableBoolean.False
                        mnuManageTeams.Visible = Janus.Windows.UI.InheritableBoolean.False
                        mnuUsersShowteams.Visible = Janus.Windows.UI.InheritableBoolean.False
                        mnuResourceSetBuilder.Visible = Janus.Windows.UI.InheritableBoolean.False
                        mnuSelectResourceSet.Visible = Janus.Windows.UI.InheritableBoolean.False
                        ' Show(Me) opens the configured menu relative to this user control.
                        ContextMenuFilterPanels.Show(Me)
                End Select
            End If
        Catch ex As Exception
            LogError.Write(ex, "GridEX_FilesColorRules_MouseDown")
        End Try
    End Sub

    Private Sub GridEX_FilesColorRules_dblClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridEXColorRules.DoubleClick
        ' sender is typed Object, so Row and FirstRow are resolved by late binding at run time on
        ' the GridEX that raised the event.
        OpenColorRules(sender.Row, sender.FirstRow)
    End Sub

    Private Sub GridEX_FilesColorRules_CellValueChanged(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEXColorRules.CellValueChanged
        Try
            ' Only the selector (checkbox) column is acted on; edits to any other column change
            ' nothing here.
            If e.Column.ActAsSelector Then
                Dim IsChecked As Boolean

                IsChecked = False

                ' GetRow returns the current row, which is taken to be the row whose checkbox just
                ' changed.
                IsChecked = GridEXColorRules.GetRow.IsChecked

                ' The bound item is the rule object, and its Key is matched against the "Key"
                ' column of the Rules table below.
                Dim tmpKey As String = GridEXColorRules.GetRow.DataRow.Key

                ' Every row carrying that key gets the new flag, so rows with duplicate keys
                ' toggle together.
                For Each dr As DataRow In odsColorsRules.Tables("Rules").Rows
                    If dr("Key") = tmpKey Then
                        dr("isEnabled") = IsChecked
                    End If
                Next

                ' The schema is written along with the data so that column types survive when
                ' BindColors reloads the file.
                odsColorsRules.WriteXml(PreferencesCVP.xmlFileNameColorRules, XmlWriteMode.WriteSchema)

                ' The refresh runs only when the modifier state is exactly neither Ctrl nor Shift.
                ' With Ctrl held, the refresh is deferred through
                ' NeedToRefreshAfterSelectingMultiples so several ticks cause one redraw.
                ' Ctrl+Shift together equals neither value, so it refreshes at once.
                If Not Control.ModifierKeys = Keys.Control And Not Control.ModifierKeys = Keys.Shift Then
                    Me.RefreshCalendar()
                Else
                    NeedToRefreshAfterSelectingMultiples = True
                End If

            End If
        Catch ex As Exception
            LogError.Write(ex, "GridEX_FilesColorRules_CellValueChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Each record row is styled from the rule it represents, so the list previews every rule's own
    ''' colours and fonts.
    ''' </summary>
    Private Sub GridEX_FilesColorRules_FormattingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEXColorRules.FormattingRow
        Try

            If e.Row.RowType = RowType.Record Then

                Dim objRules As myGridEXFormatCondition = CType(e.Row.DataRow, myGridEXFormatCondition)
                e.Row.RowStyle = New GridEXFormatStyle(objRules.FormatStyle)

            End If
        Catch ex As Exception
            LogError.Write(ex, "GridEX_FilesColorRules_FormattingRow")
        End Try
    End Sub

    ''' <summary>
    ''' The checkbox mirrors the rule's Enabled flag as rows load; CellValueChanged does the reverse
    ''' and pushes the checkbox back into the data.
    ''' </summary>
    Private Sub GridEX_FilesColorRules_LoadingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEXColorRules.LoadingRow
        Try

            If e.Row.RowType = RowType.Record Then

                Dim objRules As myGridEXFormatCondition = CType(e.Row.DataRow, myGridEXFormatCondition)
                e.Row.IsChecked = objRules.Enabled

            End If
        Catch ex As Exception
            LogError.Write(ex, "GridEX_FilesColorRules_LoadingRow")
        End Try
    End Sub

#End Region

#Region " Rule Engine: Colors "

    ''' <summary>
    ''' Rebuilds all colouring from the rules XML file: load, wrap, sort, bind, then push into the
    ''' task grid, the schedules, the timeline and the date colours. The binding must come first,
    ''' because the two Bind methods after it iterate GridEXColorRules.DataSource.
    ''' </summary>
    Sub BindColors(ByVal ColorFilename As String)
        Try
            ' VB names are case-insensitive, so this is the same dataset that CellValueChanged
            ' later edits and rewrites.
            oDSColorsRules = Activities.LoadColorRulesFromXML(PreferencesCVP.xmlFileNameColorRules, "Impact - Calendar View Plus")
            AryColorRules = New System.Collections.ArrayList

            For Each drTmp As DataRow In oDSColorsRules.Tables("Rules").Rows
                ' Each condition is built against GridExTaskList's columns, in file row order,
                ' before sorting.
                AryColorRules.Add(GridExBaseCon(Me.GridExTaskList, drTmp, 0))
            Next
            Dim invariantCI As System.Globalization.CompareInfo = System.Globalization.CultureInfo.InvariantCulture.CompareInfo
            ' The comparer uses an invariant culture, so the rule order does not depend on the
            ' machine's locale. StringSort treats hyphens and apostrophes as ordinary symbols that
            ' sort ahead of letters and digits.
            Dim strCH As New ColumnKeySort(invariantCI, System.Globalization.CompareOptions.StringSort)
            AryColorRules.Sort(strCH)

            Me.GridEXColorRules.SetDataBinding(AryColorRules, "")

            BindColorsGridEx()
            BindColorsSchedule()
            ' The timeline may not exist, so it is only coloured when it is present.
            If Not Timeline Is Nothing Then
                Timeline.BindColors(AryColorRules)
            End If

            ' Date colours are applied last, after the rule conditions.
            BindDateColors()

        Catch ex As Exception
            LogError.Write(ex, "BindColors")
        End Try
    End Sub

    Private Sub BindDateColors()
        Try
            ' When the file exists, the rows are cleared before ReadXml so that repeated calls do
            ' not pile up duplicate rows. When it is missing, the current table is written out so
            ' that the file exists on the next call.
            If System.IO.File.Exists(PreferencesCVP.xmlFileNameDateColor) Then
                Me.oDSDateColors.Tables(0).Rows.Clear()
                Me.oDSDateColors.ReadXml(PreferencesCVP.xmlFileNameDateColor)
            Else
                Me.oDSDateColors.WriteXml(PreferencesCVP.xmlFileNameDateColor)
            End If

            ' All exception lists are emptied first, so each run replaces the previous date
            ' colours instead of adding to them.
            Me.Schedule1.WorkingHourSchema.Exceptions.Clear()
            Me.ScheduleDayView.WorkingHourSchema.Exceptions.Clear()
            If Not Timeline Is Nothing Then
                Me.Timeline.WorkingHourSchema.Exceptions.Clear()
            End If

            For Each drDateColor As DataRow In Me.oDSDateColors.Tables(0).Rows
                ' Each row has its own Try, so a row whose Key is not a date or whose Value1 is
                ' not an integer is skipped and the other rows still apply.
                Try
                    Dim dtDateColor As Date = Convert.ToDateTime(drDateColor("Key"))
                    ' Value1 holds a signed ARGB integer of the kind Color.ToArgb returns.
                    Dim intColorDate As System.Drawing.Color = Drawing.Color.FromArgb(Convert.ToInt32(drDateColor("Value1")))

                    Me.Schedule1.SetDateBackColor(dtDateColor, intColorDate)
                    Me.ScheduleDayView.SetDateBackColor(dtDateColor, intColorDate)
                    If Not Timeline Is Nothing Then
                        Dim ExceptionNon As New Janus.Windows.TimeLine.WorkingHourException
                        ' On the timeline the exception spans the whole day, from the date's
                        ' midnight to one millisecond before the next midnight.
                        ExceptionNon.DateRange = New Janus.Windows.TimeLine.DateRange(dtDateColor, dtDateColor.AddDays(1).AddMilliseconds(-1))
                        ExceptionNon.HourRange.FormatStyle.BackColor = intColorDate
                        Me.Timeline.WorkingHourSchema.Exceptions.Add(ExceptionNon)
                    End If

                    Dim Exception As New Janus.Windows.Schedule.WorkingHourException
                    ' On the schedules the exception spans only working hours. For example, a
                    ' WorkStartTime of 08:00 and a WorkEndTime of 17:00 give 08:00 to 17:00 on
                    ' that date. Both schedules use Schedule1's hours.
                    Exception.DateRange = New Janus.Windows.Schedule.DateRange(dtDateColor.AddTicks(Schedule1.WorkStartTime.Ticks), dtDateColor.AddTicks(Schedule1.WorkEndTime.Ticks))
                    Exception.HourRange.FormatStyle.BackColor = intColorDate
                    Exception.HourRange.AlternatingFormatStyle.BackColor = intColorDate
                    ' The key is the date's text form in the current culture.
                    Exception.Key = dtDateColor.ToString

                    Me.Schedule1.WorkingHourSchema.Exceptions.Add(Exception)


                    ' The day view gets its own exception object, built the same way, rather than
                    ' the one already added to Schedule1.
                    Dim Exception1 As New Janus.Windows.Schedule.WorkingHourException
                    Exception1.DateRange = New Janus.Windows.Schedule.DateRange(dtDateColor.AddTicks(Schedule1.WorkStartTime.Ticks), dtDateColor.AddTicks(Schedule1.WorkEndTime.Ticks))
                    Exception1.HourRange.FormatStyle.BackColor = intColorDate
                    Exception1.HourRange.AlternatingFormatStyle.BackColor = intColorDate
                    Exception1.Key = dtDateColor.ToString

                    Me.ScheduleDayView.WorkingHourSchema.Exceptions.Add(Exception1)
                Catch

                End Try


            Next


        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the task grid's conditions from the enabled rules in the bound rules list, then
    ''' appends the cleared-activity condition when that option is on.
    ''' </summary>
    Sub BindColorsGridEx()
        Try

            'Clear the list 
            Me.GridExTaskList.RootTable.FormatConditions.Clear()

            'Acá inserta la lista de colores en el Grid
            Dim objRules As myGridEXFormatCondition
            ' DataSource is the ArrayList bound in BindColors, and each item is treated as a
            ' myGridEXFormatCondition.
            For Each objRules In Me.GridEXColorRules.DataSource
                Try
                    If objRules.Enabled Then
                        ' The rule object itself is added as the grid's condition. Disabled rules
                        ' are left out entirely rather than added in an inactive state.
                        Me.GridExTaskList.RootTable.FormatConditions.Add(objRules)
                    End If
                Catch ex As Exception
                    'Value does not fall within the expected range.
                    Select Case ex.Message
                        ' A failure with exactly this message is passed over silently; every other
                        ' failure is logged. Either way, the loop moves on to the next rule.
                        Case "Value does not fall within the expected range."
                        Case Else
                            LogError.Write(ex, "GridExBindArray:oDSFilesColors")
                    End Select

                End Try
            Next

            ' The cleared condition is added after all rules, and its style comes from the user's
            ' ClearingActivities preference.
            If PreferencesCVP.GetValue("Calendar.Show.Cleared") = "TRUE" Then
                Me.GridExTaskList.RootTable.FormatConditions.Add(GridExBaseConCleared(Me.GridExTaskList, HostFramework.Preferences.UserPreferences.GetStringValue("Scheduling/ClearingActivities")))
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the conditions of both schedule views. Each enabled rule becomes a pair of
    ''' conditions, one per view. Then the invitation-status, private and cleared conditions are
    ''' appended, each in its own Try so that a failure in one does not stop the rest.
    ''' </summary>
    Sub BindColorsSchedule()
        Try
            'Clear the lists
            Me.Schedule1.FormatConditions.Clear()
            Me.ScheduleDayView.FormatConditions.Clear()

            ' Today's date is tinted light yellow on both views before any rule is applied.
            Me.Schedule1.SetDateBackColor(Date.Today, System.Drawing.Color.LightYellow)
            Me.ScheduleDayView.SetDateBackColor(Date.Today, System.Drawing.Color.LightYellow)

            Me.Schedule1.HighlightCurrentTime = Janus.Windows.Schedule.TriState.True


            ' The wait cursor is shown while the rules are converted.
            With New WaitCursor
                ' Return leaves the whole Sub, not just this block. So when Schedule1 has no
                ' fields yet, the invitation, private and cleared conditions are skipped as well.
                If Me.Schedule1.Fields.Count = 0 Then Return

                Dim objRules As myGridEXFormatCondition

                For Each objRules In Me.GridEXColorRules.DataSource
                    Try
                        If objRules.Enabled Then


                            Dim Condition As New ScheduleFormatCondition
                            Dim Condition1 As New ScheduleFormatCondition

                            Dim Condition2 As New ScheduleFilterCondition
                            Dim Condition3 As New ScheduleFilterCondition
                            Dim ScheduleFilterOperator As Janus.Windows.Schedule.ConditionOperator
                            Dim ScheduleFilterOperator2 As Janus.Windows.Schedule.ConditionOperator


                            ' The GridEX operator is assigned to the schedule's operator type by
                            ' its numeric value. When the rule's operator is None, both operators
                            ' keep their default value of 0.
                            If objRules.ConditionOperator <> Janus.Windows.GridEX.ConditionOperator.None Then
                                ScheduleFilterOperator = objRules.ConditionOperator
                                ScheduleFilterOperator2 = objRules.ConditionOperator
                            End If


                            ' The schedule field is looked up by the rule column's DataMember. If
                            ' a view has no such field, the resulting error is swallowed by this
                            ' rule's Catch and only that rule is dropped.
                            Condition2 = New ScheduleFilterCondition(Schedule1.Fields(objRules.Column.DataMember.ToString), ScheduleFilterOperator, objRules.Value1)
                            Condition3 = New ScheduleFilterCondition(Me.ScheduleDayView.Fields(objRules.Column.DataMember.ToString), ScheduleFilterOperator2, objRules.Value1)

                            ' Fresh styles are created and only the colours and the four font
                            ' flags are carried over from the grid rule; no other style property
                            ' reaches the schedules.
                            Condition.FormatStyle = New ScheduleFormatStyle()
                            Condition1.FormatStyle = New ScheduleFormatStyle()

                            Condition.FormatStyle.ForeColor = objRules.FormatStyle.ForeColor
                            Condition.FormatStyle.BackColor = objRules.FormatStyle.BackColor
                            Condition.FormatStyle.FontBold = objRules.FormatStyle.FontBold
                            Condition.FormatStyle.FontItalic = objRules.FormatStyle.FontItalic
                            Condition.FormatStyle.FontStrikeout = objRules.FormatStyle.FontStrikeout
                            Condition.FormatStyle.FontUnderline = objRules.FormatStyle.FontUnderline

                            Condition1.FormatStyle.ForeColor = objRules.FormatStyle.ForeColor
                            Condition1.FormatStyle.BackColor = objRules.FormatStyle.BackColor
                            Condition1.FormatStyle.FontBold = objRules.FormatStyle.FontBold
                            Condition1.FormatStyle.FontItalic = objRules.FormatStyle.FontItalic
                            Condition1.FormatStyle.FontStrikeout = objRules.FormatStyle.FontStrikeout
                            Condition1.FormatStyle.FontUnderline = objRules.FormatStyle.FontUnderline

                            Condition.FilterCondition = Condition2
                            Condition1.FilterCondition = Condition3
                            ' Only the exact value "FALSE" gives a solid fill, with the gradient
                            ' colour set equal to the back colour. Any other value gives a
                            ' vertical gradient into Colors.Lighten of the back colour with -0.15.
                            If PreferencesCVP.GetValue("Calendar.UseGradientFill") = "FALSE" Then
                                Condition.FormatStyle.BackgroundGradientMode = Janus.Windows.Schedule.BackgroundGradientMode.Solid
                                Condition.FormatStyle.BackColorGradient = Condition.FormatStyle.BackColor

                                Condition1.FormatStyle.BackgroundGradientMode = Janus.Windows.Schedule.BackgroundGradientMode.Solid
                                Condition1.FormatStyle.BackColorGradient = Condition.FormatStyle.BackColor
                            Else
                                Condition.FormatStyle.BackgroundGradientMode = Janus.Windows.Schedule.BackgroundGradientMode.Vertical
                                Condition.FormatStyle.BackColorGradient = Colors.Lighten(Condition.FormatStyle.BackColor, -0.15)

                                Condition1.FormatStyle.BackgroundGradientMode = Janus.Windows.Schedule.BackgroundGradientMode.Vertical
                                Condition1.FormatStyle.BackColorGradient = Colors.Lighten(Condition.FormatStyle.BackColor, -0.15)
                            End If

                            Me.Schedule1.FormatConditions.Add(Condition)
                            Me.ScheduleDayView.FormatConditions.Add(Condition1)

                        End If
                    Catch ex As System.Exception


                    End Try
                Next
            End With

        Catch ex As Exception

        End Try
        ' Invitation-status colouring applies only when its preference is exactly "TRUE".
        Try

            If PreferencesCVP.GetValue("Calendar.ACTInvitationAccepted") = "TRUE" Then
                Dim Condition As New ScheduleFormatCondition
                Dim Condition1 As New ScheduleFormatCondition

                Dim Condition2 As New ScheduleFilterCondition
                Dim objTmpClearingFilterOperator As Janus.Windows.Schedule.ConditionOperator
                objTmpClearingFilterOperator = 0
                Condition = New ScheduleFormatCondition(Schedule1.Fields("InvitationStatus"), objTmpClearingFilterOperator, "Accepted")
                Condition1 = New ScheduleFormatCondition(Me.ScheduleDayView.Fields("InvitationStatus"), objTmpClearingFilterOperator, "Accepted")

                Condition2 = New ScheduleFilterCondition(Schedule1.Fields("InvitationStatus"), objTmpClearingFilterOperator, "Accepted")

                Condition.FormatStyle = New ScheduleFormatStyle()
                Condition1.FormatStyle = New ScheduleFormatStyle()
                ' An empty preference falls back to a fixed ARGB value. Otherwise the text must
                ' parse as an integer, or CInt throws and this whole condition is abandoned
                ' silently.
                Dim strColor As String = PreferencesCVP.GetValue("Calendar.ACTInvitationAcceptedColor")
                If strColor = String.Empty Then
                    Condition.FormatStyle.BackColor = System.Drawing.Color.FromArgb(CInt("-5512063"))
                    Condition1.FormatStyle.BackColor = System.Drawing.Color.FromArgb(CInt("-5512063"))
                Else
                    Condition.FormatStyle.BackColor = System.Drawing.Color.FromArgb(CInt(strColor))
                    Condition1.FormatStyle.BackColor = System.Drawing.Color.FromArgb(CInt(strColor))
                End If


                Condition.FilterCondition = Condition2
                Me.Schedule1.FormatConditions.Add(Condition)
                Me.ScheduleDayView.FormatConditions.Add(Condition1)

            End If
        Catch ex As Exception

        End Try
        Try

            ' Tentative invitations get a condition on Schedule1 only; the day view is not given
            ' one.
            If PreferencesCVP.GetValue("Calendar.ACTInvitationTentative") = "TRUE" Then
                Dim Condition As New ScheduleFormatCondition
                Dim Condition1 As New ScheduleFormatCondition

                Dim Condition2 As New ScheduleFilterCondition
                Dim objTmpClearingFilterOperator As Janus.Windows.Schedule.ConditionOperator
                objTmpClearingFilterOperator = 0
                Condition = New ScheduleFormatCondition(Schedule1.Fields("InvitationStatus"), objTmpClearingFilterOperator, "Tentative")


                Condition2 = New ScheduleFilterCondition(Schedule1.Fields("InvitationStatus"), objTmpClearingFilterOperator, "Tentative")

                Condition.FormatStyle = New ScheduleFormatStyle()
                Dim strColor As String = PreferencesCVP.GetValue("Calendar.ACTInvitationTentativeColor")
                If strColor = String.Empty Then
                    Condition.FormatStyle.BackColor = System.Drawing.Color.FromArgb(CInt("-5512063"))
                Else
                    Condition.FormatStyle.BackColor = System.Drawing.Color.FromArgb(CInt(strColor))
                End If


                Condition.FilterCondition = Condition2
                Me.Schedule1.FormatConditions.Add(Condition)

            End If
        Catch ex As Exception

        End Try


        'Private
        Try
            Dim Condition As New ScheduleFormatCondition
            Dim Condition2 As New ScheduleFilterCondition

            ' Private items are greyed when IsPrivate is True And IsLoggedUserOrganizer is False,
            ' which is why a compound filter is attached. This applies to Schedule1 only and does
            ' not depend on any preference.
            Condition = New ScheduleFormatCondition(Schedule1.Fields("IsPrivate"), 0, True)

            Condition2 = New ScheduleFilterCondition(Schedule1.Fields("IsPrivate"), 0, True)
            Condition2.AddCondition(Janus.Windows.Schedule.LogicalOperator.And, New ScheduleFilterCondition(Schedule1.Fields("IsLoggedUserOrganizer"), 0, False))

            Condition.FormatStyle = New ScheduleFormatStyle()
            Condition.FormatStyle.BackColor = System.Drawing.Color.LightGray
            Condition.FilterCondition = Condition2

            Me.Schedule1.FormatConditions.Add(Condition)
        Catch ex As Exception

        End Try

        'Clearing
        Try

            ' The cleared styling needs the same "TRUE" preference that BindColorsGridEx checks.
            If PreferencesCVP.GetValue("Calendar.Show.Cleared") = "TRUE" Then
                Dim ConditionEntrega As New ScheduleFormatCondition(Schedule1.Fields("isCleared"), Janus.Windows.Schedule.ConditionOperator.Equal, "TRUE")
                Dim ConditionEntrega1 As New ScheduleFormatCondition(Me.ScheduleDayView.Fields("isCleared"), Janus.Windows.Schedule.ConditionOperator.Equal, "TRUE")

                ConditionEntrega.FormatStyle = New ScheduleFormatStyle()
                ConditionEntrega1.FormatStyle = New ScheduleFormatStyle()

                ' The comparison ignores case, so "grey" and "Gray" both give a light-grey
                ' background. Any other value, including empty, strikes the text through instead.
                If HostFramework.Preferences.UserPreferences.GetStringValue("Scheduling/ClearingActivities").ToUpper() = "GREY" Or HostFramework.Preferences.UserPreferences.GetStringValue("Scheduling/ClearingActivities").ToUpper() = "GRAY" Then
                    ConditionEntrega.FormatStyle.BackColor = Color.LightGray
                    ConditionEntrega1.FormatStyle.BackColor = Color.LightGray
                Else
                    ConditionEntrega.FormatStyle.FontStrikeout = Janus.Windows.Schedule.TriState.True
                    ConditionEntrega1.FormatStyle.FontStrikeout = Janus.Windows.Schedule.TriState.True

                End If

                ' Both conditions are keyed "IsCleared" so they can be found by name in their
                ' collections.
                ConditionEntrega.Key = "IsCleared"
                ConditionEntrega1.Key = "IsCleared"

                Me.Schedule1.FormatConditions.Add(ConditionEntrega)
                Me.ScheduleDayView.FormatConditions.Add(ConditionEntrega1)
            End If
        Catch ex As Exception
            LogError.Write(ex, "Schedule:BindColor:CLEARED")
        End Try

    End Sub

    ''' <summary>
    ''' Builds a comma-terminated list of the Column2 values of enabled rows in oDSPriorities. For
    ''' example, rows naming "Priority" and "Status" give "Priority,Status,". No matching rows give
    ''' an empty string, and an error is logged and returns Nothing.
    ''' </summary>
    Public Function GetDataMembersColorRule() As String
        Try

            Dim strDatamembers As String = String.Empty
            Dim dr As DataRow
            For Each dr In oDSPriorities.Tables("Rules").Rows
                ' The check is done by late-bound comparison against the text "TRUE". And
                ' evaluates both sides, so a DBNull in either column throws and is caught below.
                If dr("isEnabled") = "TRUE" And dr("Column2") <> String.Empty Then
                    strDatamembers = strDatamembers + dr("Column2") + ","
                End If
            Next

            Return strDatamembers
        Catch ex As Exception
            LogError.Write(ex, "GetDataMembersColorRule")
            GetDataMembersColorRule = Nothing
        End Try
    End Function

#End Region


End Class
