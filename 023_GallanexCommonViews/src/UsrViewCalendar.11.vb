' Loads the calendar's colour rules, shows them in the rule grid, and applies them to the task
' grid, the two schedule views and an optional timeline. BindColors reads the rules from an XML
' preferences file into odsColorsRules, turns each row into a format condition, sorts the
' conditions and binds them to GridEXColorRules. BindColorsGridEx and BindColorsSchedule then read
' that bound list back as their source, so BindColors must bind the list before it calls them.
' Ticking a rule in the grid writes its enabled flag back to odsColorsRules and the XML file, then
' refreshes the calendar at once or defers the refresh while Ctrl or Shift is held. BindDateColors
' reads per-day background colours from a second XML file and applies them as day colours and
' working-hour exceptions.
Imports Gallanex.Common.GridEx
Imports Janus.Windows.GridEX
Imports Janus.Windows.Schedule
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Classes
Imports Janus.Windows.UI.CommandBars
Imports System.Globalization

Partial Public Class UsrViewCalendar
    Inherits System.Windows.Forms.UserControl

#Region "User Prefs"

    ''' <summary>
    ''' A right-click anywhere except the headers area or a column header sets up the shared
    ''' filter-panel context menu for colour rules. Each item is tagged "GridEX_ColorRules" to mark
    ''' this grid as its source, the column-shaping items are disabled, and the team and
    ''' resource-set items are hidden. The manager item is relabelled for colour rules, and the menu
    ''' is then shown over the control.
    ''' </summary>
    Public Sub GridEX_FilesColorRules_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GridEXColorRules.MouseDown

        Try
            If e.Button = MouseButtons.Right Then
                ' HitTest classifies the click point, and the two empty Case branches make header
                ' clicks do nothing, so the menu opens only over rows or empty grid space.
                Select Case GridEXColorRules.HitTest(e.X, e.Y)
                    Case GridArea.Headers
                    Case GridArea.ColumnHeader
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
                        ' These items are hidden explicitly on every open, so the menu lists only
                        ' rule-related commands whatever state it was left in before.
                        mnuSelectTeams.Visible = Janus.Windows.UI.InheritableBoolean.False
                        mnuManageTeams.Visible = Janus.Windows.UI.InheritableBoolean.False
                        mnuUsersShowteams.Visible = Janus.Windows.UI.InheritableBoolean.False
                        mnuResourceSetBuilder.Visible = Janus.Windows.UI.InheritableBoolean.False
                        mnuSelectResourceSet.Visible = Janus.Windows.UI.InheritableBoolean.False
                        ContextMenuFilterPanels.Show(Me)
                End Select
            End If
        Catch ex As Exception
            ' Errors are logged under the handler's name and go no further.
            LogError.Write(ex, "GridEX_FilesColorRules_MouseDown")
        End Try
    End Sub

    Private Sub GridEX_FilesColorRules_dblClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridEXColorRules.DoubleClick
        ' Row and FirstRow are resolved by late binding on sender, which is the rule grid raising
        ' the event, and both are passed straight to OpenColorRules.
        OpenColorRules(sender.Row, sender.FirstRow)
    End Sub

    Private Sub GridEX_FilesColorRules_CellValueChanged(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEXColorRules.CellValueChanged
        Dim check As Boolean
        Dim Key As String
        Try
            ' Only edits in the selector (checkbox) column are saved; changes to any other cell
            ' are ignored here.
            If e.Column.ActAsSelector Then
                check = False
                ' The checked state is read from the current row after the change, so it is the
                ' new value.
                check = GridEXColorRules.GetRow.IsChecked
                ' The key comes from the bound condition and is compared as a string against the
                ' "Key" column of the Rules table, so every row with a matching key takes the new
                ' state.
                Key = GridEXColorRules.GetRow.DataRow.Key

                For Each Rw As DataRow In odsColorsRules.Tables("Rules").Rows
                    If Rw.Item("Key").ToString = Key Then Rw("isEnabled") = check
                Next

                ' The whole dataset is rewritten, schema included, on every toggle, so the next
                ' BindColors load reads the change back.
                odsColorsRules.WriteXml(PreferencesCVP.xmlFileNameColorRules, XmlWriteMode.WriteSchema)

                ' Plain clicks refresh at once, while Ctrl or Shift clicks only set a flag for a
                ' later refresh. The tests use exact equality, so holding Ctrl and Shift together
                ' counts as neither and refreshes immediately.
                If ModifierKeys <> Keys.Control And ModifierKeys <> Keys.Shift Then
                    RefreshCalendar()
                Else
                    NeedToRefreshAfterSelectingMultiples = True
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "GridEX_FilesColorRules_CellValueChanged")
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Each record row is styled from its own condition's FormatStyle, so the rule list previews
    ''' how each rule will look. The cast holds because BindColors binds the grid to a list of these
    ''' conditions.
    ''' </summary>
    Private Sub GridEX_FilesColorRules_FormattingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEXColorRules.FormattingRow
        Try
            If e.Row.RowType = Janus.Windows.GridEX.RowType.Record Then
                With e.Row
                    Dim oo As Gallanex.Common.GridEx.GridExFunctions.myGridEXFormatCondition = CType(e.Row.DataRow, Gallanex.Common.GridEx.GridExFunctions.myGridEXFormatCondition)
                    .RowStyle = New GridEXFormatStyle(oo.FormatStyle)
                End With
            End If
        Catch ex As Exception
            LogError.Write(ex, "GridEX_FilesColorRules_FormattingRow")
        End Try
    End Sub

    ''' <summary>
    ''' As each record row loads, its checkbox takes the condition's Enabled flag, and the first
    ''' cell gets the "true" or "false" image from ImageListTrueFalsePrefs to match.
    ''' </summary>
    Private Sub GridEX_FilesColorRules_LoadingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEXColorRules.LoadingRow
        Try
            If e.Row.RowType = Janus.Windows.GridEX.RowType.Record Then
                ' The row's object is cast first to the project condition type and then up to
                ' GridEXFormatCondition to read Enabled.
                e.Row.IsChecked = CType(CType(e.Row.DataRow, Gallanex.Common.GridEx.GridExFunctions.myGridEXFormatCondition), Janus.Windows.GridEX.GridEXFormatCondition).Enabled
                e.Row.Cells(0).CellDisplayType = Janus.Windows.GridEX.ColumnType.CheckBox
                ' IIf looks up both images every time; only the one that is returned depends on
                ' IsChecked.
                e.Row.Cells(0).Image = IIf(e.Row.IsChecked, ImageListTrueFalsePrefs.Images.Item("true"), ImageListTrueFalsePrefs.Images.Item("false"))
            End If
        Catch ex As Exception
            LogError.Write(ex, "GridEX_FilesColorRules_LoadingRow")
        End Try
    End Sub

#Region "Bind Colors"

    ''' <summary>
    ''' Column setup runs first and its failure is logged but does not stop the rules from loading.
    ''' Any failure from the load onward skips the remaining bindings and is logged.
    ''' </summary>
    Public Sub BindColors(ByVal ColorFilename As String)

        ' Columns are added to GridExTaskList before the rules are built against that grid in the
        ' loop below. A failure here is logged and does not stop the rules from loading.
        Try
            Activities.AddColumnsFromSQLTable(HostFramework, GridExTaskList, False)
        Catch ex As Exception
            LogError.Write(ex, "UsrViewCalendar:AddColumnsFromSQLTable")
        End Try

        Try
            ' The result replaces the shared odsColorsRules, which the cell-value handler later
            ' edits and saves back to the same file.
            odsColorsRules = Global.Gallanex.Common.Classes.Activities.LoadColorRulesFromXML(PreferencesCVP.xmlFileNameColorRules, "I-Calendar")

            ' A fresh list is built on each call, so rebinding replaces the previous rules instead
            ' of adding to them.
            AryColorRules = New ArrayList
            For Each Rw As DataRow In odsColorsRules.Tables("Rules").Rows
                ' Each row of the Rules table becomes one format condition built against
                ' GridExTaskList with the rules display type.
                AryColorRules.Add(Common.GridEx.GridExFunctions.GridExBaseCon(GridExTaskList, Rw, FormatConditionDisplayType.Rules))
            Next

            Dim Ninfo As CompareInfo = CultureInfo.InvariantCulture.CompareInfo
            ' The comparer uses invariant-culture comparison with StringSort, which ranks hyphens
            ' and apostrophes as ordinary symbols before letters and digits instead of nearly
            ' ignoring them. The order therefore does not change with the user's regional
            ' settings.
            Dim SCF As Common.GridEx.Sorting.ColumnKeySort = New Common.GridEx.Sorting.ColumnKeySort(Ninfo, CompareOptions.StringSort)

            ' The sorted order is the order shown in the rule grid and the order in which both
            ' bind methods add conditions later.
            AryColorRules.Sort(SCF)

            ' Binding with an empty data member makes the list itself the DataSource that
            ' BindColorsGridEx and BindColorsSchedule iterate, so those two calls must come after
            ' this line.
            GridEXColorRules.SetDataBinding(AryColorRules, "")

            BindColorsGridEx()
            BindColorsSchedule()

            ' The timeline is optional and, when present, receives the same sorted list.
            If Not Timeline Is Nothing Then Timeline.BindColors(AryColorRules)

            ' Date colours are applied last and are independent of the rule list.
            BindDateColors()

        Catch ex As Exception
            LogError.Write(ex, "BindColors")
        End Try

    End Sub

#End Region

#Region "Bind Data Colors"
    ''' <summary>
    ''' Per-day colours are read from their XML file and applied to all the views. Each row holds a
    ''' date in "Key" and an ARGB integer in "Value1".
    ''' </summary>
    Private Sub BindDateColors()

        ' Any failure reading the file or clearing the exceptions ends the method silently.
        Try
            ' The table is cleared before reading because ReadXml adds to the rows already there.
            ' If the file is missing, the current dataset is written out to create it.
            If IO.File.Exists(PreferencesCVP.xmlFileNameDateColor) Then
                odsDateColors.Tables(0).Rows.Clear()
                odsDateColors.ReadXml(PreferencesCVP.xmlFileNameDateColor)
            Else
                odsDateColors.WriteXml(PreferencesCVP.xmlFileNameDateColor)
            End If

            ' Existing exceptions are cleared in every view, so repeated calls replace the date
            ' colours instead of stacking them.
            Schedule1.WorkingHourSchema.Exceptions.Clear()
            ScheduleDayView.WorkingHourSchema.Exceptions.Clear()
            If Not Timeline Is Nothing Then Timeline.WorkingHourSchema.Exceptions.Clear()
            Dim odxExcDayView As Janus.Windows.Schedule.WorkingHourException


            For Each Rw As DataRow In odsDateColors.Tables(0).Rows
                ' Each row has its own handler, so a row whose date or colour cannot be converted
                ' is skipped and the rest are still applied.
                Try
                    Dim DtTime As Date = Convert.ToDateTime(Rw.Item("Key"))
                    Dim MyColor As Color = Color.FromArgb(Convert.ToInt32(Rw.Item("Value1")))
                    ' SetDateBackColor colours the day cell, while the exceptions below colour the
                    ' hour slots within that day.
                    Schedule1.SetDateBackColor(DtTime, MyColor)
                    ScheduleDayView.SetDateBackColor(DtTime, MyColor)

                    If Not Timeline Is Nothing Then
                        Dim odxExcTimeline As Janus.Windows.TimeLine.WorkingHourException = New Janus.Windows.TimeLine.WorkingHourException
                        ' The timeline exception covers the whole day. A midnight Key yields
                        ' midnight to 23:59:59.999, ending one millisecond before the next day
                        ' starts.
                        odxExcTimeline.DateRange = New Janus.Windows.TimeLine.DateRange(DtTime, DtTime.AddDays(1).AddMilliseconds(-1))
                        odxExcTimeline.HourRange.FormatStyle.BackColor = MyColor
                        Timeline.WorkingHourSchema.Exceptions.Add(odxExcTimeline)
                    End If


                    Dim odxExc As Janus.Windows.Schedule.WorkingHourException = New Janus.Windows.Schedule.WorkingHourException
                    ' The schedule exception covers only working hours: the date plus
                    ' WorkStartTime up to the date plus WorkEndTime. With 08:00 and 17:00, a
                    ' midnight Key gives 08:00–17:00 that day, and a Key that carries a time part
                    ' shifts the range by that time.
                    odxExc.DateRange = New Janus.Windows.Schedule.DateRange(DtTime.AddTicks(Schedule1.WorkStartTime.Ticks), DtTime.AddTicks(Schedule1.WorkEndTime.Ticks))
                    odxExc.HourRange.FormatStyle.BackColor = MyColor
                    odxExc.HourRange.AlternatingFormatStyle.BackColor = MyColor
                    ' The key is the date's ToString text under the current culture.
                    odxExc.Key = DtTime.ToString
                    Schedule1.WorkingHourSchema.Exceptions.Add(odxExc)

                    odxExcDayView = New Janus.Windows.Schedule.WorkingHourException
                    ' The day-view range also uses Schedule1's working hours, so both views mark
                    ' the same span.
                    odxExcDayView.DateRange = New Janus.Windows.Schedule.DateRange(DtTime.AddTicks(Schedule1.WorkStartTime.Ticks), DtTime.AddTicks(Schedule1.WorkEndTime.Ticks))
                    odxExcDayView.HourRange.FormatStyle.BackColor = MyColor
                    odxExcDayView.HourRange.AlternatingFormatStyle.BackColor = MyColor
                    odxExcDayView.Key = DtTime.ToString
                    ScheduleDayView.WorkingHourSchema.Exceptions.Add(odxExcDayView)

                    Dim odxExc1 As Janus.Windows.Schedule.WorkingHourException = New Janus.Windows.Schedule.WorkingHourException
                    odxExc1.DateRange = New Janus.Windows.Schedule.DateRange(DtTime.AddTicks(Schedule1.WorkStartTime.Ticks), DtTime.AddTicks(Schedule1.WorkEndTime.Ticks))
                    odxExc1.HourRange.FormatStyle.BackColor = MyColor
                    odxExc1.HourRange.AlternatingFormatStyle.BackColor = MyColor
                    odxExc1.Key = DtTime.ToString

                Catch ex As Exception
                End Try

            Next
        Catch
        End Try
    End Sub
#End Region

#Region "BindColorGridEx"

    ''' <summary>
    ''' The task grid's conditions are cleared, then each enabled condition from the rule grid's
    ''' DataSource is added in list order. If the rule grid has no data source yet, the loop fails
    ''' and the outer handler ends the method silently.
    ''' </summary>
    Public Sub BindColorsGridEx()

        Try
            GridExTaskList.RootTable.FormatConditions.Clear()

            Dim gCondition As Common.GridEx.GridExFunctions.myGridEXFormatCondition
            ' The typed loop variable casts each item in the bound list to the project condition
            ' type.
            For Each gCondition In GridEXColorRules.DataSource
                Try
                    If gCondition.Enabled Then GridExTaskList.RootTable.FormatConditions.Add(gCondition)
                Catch ex As Exception
                    ' Failures are told apart by exact message text. This out-of-range message is
                    ' skipped silently and anything else is logged, and in both cases the loop
                    ' goes on to the next rule.
                    Select Case ex.Message
                        Case "Value does not fall within the expected range."

                        Case Else
                            LogError.Write(ex, "GridExBindArray:oDSFilesColors")
                    End Select
                End Try
            Next

            ' When cleared activities are shown, a condition built from the ClearingActivities
            ' user preference is appended after all the rule conditions.
            If PreferencesCVP.GetValue("Calendar.Show.Cleared") = "TRUE" Then
                GridExTaskList.RootTable.FormatConditions.Add(Common.GridEx.GridExFunctions.GridExBaseConCleared(GridExTaskList, HostFramework.Preferences.UserPreferences.GetStringValue("Scheduling/ClearingActivities")))
            End If

        Catch ex As Exception
        End Try

    End Sub

#End Region

#Region "BindColorsSchedule"

    ''' <summary>
    ''' Today is tinted in both schedule views and the current time is highlighted. Rule conditions
    ''' are then rebuilt, followed by fixed conditions for invitations, private appointments and
    ''' cleared activities.
    ''' </summary>
    Public Sub BindColorsSchedule()

        Try
            Schedule1.SetDateBackColor(Date.Today, Color.LightYellow)
            ScheduleDayView.SetDateBackColor(Date.Today, Color.LightYellow)
            Schedule1.HighlightCurrentTime = Janus.Windows.Schedule.TriState.True

            ' Conditions are cleared first, so rebinding replaces the schedule colours rather
            ' than adding to them.
            Schedule1.FormatConditions.Clear()
            ScheduleDayView.FormatConditions.Clear()

            ' With no fields bound yet, the method leaves here after clearing, so the invitation,
            ' private and cleared conditions below are skipped as well.
            If Schedule1.Fields.Count = 0 Then Exit Sub


            Dim gCondition As Common.GridEx.GridExFunctions.myGridEXFormatCondition
            ' Each rule gets a separate condition for the month and day views, because the two
            ' controls need their own field objects.
            For Each gCondition In GridEXColorRules.DataSource
                Dim ScheduleFormatCondition As ScheduleFormatCondition
                Dim ScheduleFilterCondition As ScheduleFilterCondition
                Dim ScheduleFormatConditionDayView As ScheduleFormatCondition
                Dim ScheduleFilterConditionDayView As ScheduleFilterCondition
                Dim ConditionOperator As Janus.Windows.Schedule.ConditionOperator
                Dim ConditionOperatorDayView As Janus.Windows.Schedule.ConditionOperator

                ' This handler swallows any failure for a single rule, so one bad rule is left out
                ' and the rest are still applied.
                Try
                    If gCondition.Enabled() Then
                        ScheduleFormatCondition = New ScheduleFormatCondition
                        ScheduleFormatConditionDayView = New ScheduleFormatCondition
                        ScheduleFilterCondition = New ScheduleFilterCondition
                        ScheduleFilterConditionDayView = New ScheduleFilterCondition

                        ' An operator of 0 is replaced by Equal. Any other value is converted to
                        ' the schedule's ConditionOperator by its underlying number.
                        If gCondition.ConditionOperator <> 0 Then
                            ConditionOperator = gCondition.ConditionOperator
                            ConditionOperatorDayView = gCondition.ConditionOperator
                        Else
                            ConditionOperator = Janus.Windows.Schedule.ConditionOperator.Equal
                            ConditionOperatorDayView = Janus.Windows.Schedule.ConditionOperator.Equal
                        End If

                        ' Rules without a column are skipped. For the rest, the schedule field is
                        ' looked up by the column's DataMember name and compared with Value1.
                        If Not gCondition.Column Is Nothing Then

                            ScheduleFilterCondition = New ScheduleFilterCondition(Schedule1.Fields.Item(gCondition.Column.DataMember.ToString), ConditionOperator, gCondition.Value1)
                            ScheduleFilterConditionDayView = New ScheduleFilterCondition(ScheduleDayView.Fields.Item(gCondition.Column.DataMember.ToString), ConditionOperatorDayView, gCondition.Value1)

                            ScheduleFormatCondition.FormatStyle = New ScheduleFormatStyle
                            ScheduleFormatConditionDayView.FormatStyle = New ScheduleFormatStyle
                            ScheduleFormatCondition.FormatStyle.ForeColor = gCondition.FormatStyle.ForeColor
                            ScheduleFormatCondition.FormatStyle.BackColor = gCondition.FormatStyle.BackColor
                            ScheduleFormatCondition.FormatStyle.FontBold = gCondition.FormatStyle.FontBold
                            ScheduleFormatCondition.FormatStyle.FontItalic = gCondition.FormatStyle.FontItalic
                            ScheduleFormatCondition.FormatStyle.FontStrikeout = gCondition.FormatStyle.FontStrikeout
                            ScheduleFormatCondition.FormatStyle.FontUnderline = gCondition.FormatStyle.FontUnderline

                            ScheduleFormatConditionDayView.FormatStyle.ForeColor = gCondition.FormatStyle.ForeColor
                            ScheduleFormatConditionDayView.FormatStyle.BackColor = gCondition.FormatStyle.BackColor
                            ScheduleFormatConditionDayView.FormatStyle.FontBold = gCondition.FormatStyle.FontBold
                            ScheduleFormatConditionDayView.FormatStyle.FontItalic = gCondition.FormatStyle.FontItalic
                            ScheduleFormatConditionDayView.FormatStyle.FontStrikeout = gCondition.FormatStyle.FontStrikeout
                            ScheduleFormatConditionDayView.FormatStyle.FontUnderline = gCondition.FormatStyle.FontUnderline

                            ScheduleFormatCondition.FilterCondition = ScheduleFilterCondition
                            ScheduleFormatConditionDayView.FilterCondition = ScheduleFilterConditionDayView

                            ' Only the exact text "FALSE" turns gradients off, giving a flat fill
                            ' whose end colour equals the back colour. Any other value, empty
                            ' included, gives a vertical gradient toward Colors.Lighten of the
                            ' back colour with factor -0.15.
                            If PreferencesCVP.GetValue("Calendar.UseGradientFill") = "FALSE" Then

                                ScheduleFormatCondition.FormatStyle.BackgroundGradientMode = Janus.Windows.Schedule.BackgroundGradientMode.None
                                ScheduleFormatCondition.FormatStyle.BackColorGradient = ScheduleFormatCondition.FormatStyle.BackColor

                                ScheduleFormatConditionDayView.FormatStyle.BackgroundGradientMode = Janus.Windows.Schedule.BackgroundGradientMode.None
                                ' The day-view end colour comes from the month-view condition's
                                ' BackColor, which holds the same rule colour.
                                ScheduleFormatConditionDayView.FormatStyle.BackColorGradient = ScheduleFormatCondition.FormatStyle.BackColor

                            Else

                                ScheduleFormatCondition.FormatStyle.BackgroundGradientMode = Janus.Windows.Schedule.BackgroundGradientMode.Vertical
                                ScheduleFormatCondition.FormatStyle.BackColorGradient = Colors.Lighten(ScheduleFormatCondition.FormatStyle.BackColor, -0.15)

                                ScheduleFormatConditionDayView.FormatStyle.BackgroundGradientMode = Janus.Windows.Schedule.BackgroundGradientMode.Vertical
                                ScheduleFormatConditionDayView.FormatStyle.BackColorGradient = Colors.Lighten(ScheduleFormatCondition.FormatStyle.BackColor, -0.15)
                            End If
                            ' Only the Schedule1 condition gets AllowMerge, its first field and
                            ' the rule key; the day-view copy keeps the defaults.
                            ScheduleFormatCondition.AllowMerge = True
                            ScheduleFormatCondition.Field = Schedule1.Fields(0)
                            ScheduleFormatCondition.Key = gCondition.Key

                            Schedule1.FormatConditions.Add(ScheduleFormatCondition)
                            ScheduleDayView.FormatConditions.Add(ScheduleFormatConditionDayView)

                        End If

                    End If
                Catch ex As Exception
                End Try
            Next
        Catch ex As Exception
        End Try

        Try
            ' Accepted invitations match InvitationStatus equal to "Accepted". The colour
            ' preference string is converted to an integer implicitly inside Color.FromArgb. An
            ' empty preference falls back to a fixed ARGB constant.
            If PreferencesCVP.GetValue("Calendar.ACTInvitationAccepted") = "TRUE" Then
                Dim ScheduleFormatCondition As New ScheduleFormatCondition
                Dim ScheduleFormatConditionDayView As New ScheduleFormatCondition
                Dim ScheduleFilterCondition As New ScheduleFilterCondition
                Dim ConditionOperator As Janus.Windows.Schedule.ConditionOperator = Janus.Windows.Schedule.ConditionOperator.Equal

                ScheduleFormatCondition = New ScheduleFormatCondition(Schedule1.Fields.Item("InvitationStatus"), ConditionOperator, "Accepted")
                ScheduleFormatConditionDayView = New ScheduleFormatCondition(ScheduleDayView.Fields.Item("InvitationStatus"), ConditionOperator, "Accepted")
                ScheduleFilterCondition = New ScheduleFilterCondition(Schedule1.Fields.Item("InvitationStatus"), ConditionOperator, "Accepted")

                ScheduleFormatCondition.FormatStyle = New ScheduleFormatStyle
                ScheduleFormatConditionDayView.FormatStyle = New ScheduleFormatStyle
                Dim ColorString As String = PreferencesCVP.GetValue("Calendar.ACTInvitationAcceptedColor")

                If ColorString = String.Empty Then
                    ScheduleFormatCondition.FormatStyle.BackColor = Color.FromArgb("-5512063")
                    ScheduleFormatConditionDayView.FormatStyle.BackColor = Color.FromArgb("-5512063")
                Else
                    ScheduleFormatCondition.FormatStyle.BackColor = Color.FromArgb(ColorString)
                    ScheduleFormatConditionDayView.FormatStyle.BackColor = Color.FromArgb(ColorString)
                End If

                ScheduleFormatCondition.FilterCondition = ScheduleFilterCondition

                Schedule1.FormatConditions.Add(ScheduleFormatCondition)
                ScheduleDayView.FormatConditions.Add(ScheduleFormatConditionDayView)
            End If
        Catch ex As Exception
        End Try

        Try
            ' Tentative invitations are coloured the same way, but only in Schedule1.
            If PreferencesCVP.GetValue("Calendar.ACTInvitationTentative") = "TRUE" Then
                Dim ScheduleFormatCondition As New ScheduleFormatCondition
                Dim ScheduleFormatConditionDayView As New ScheduleFormatCondition
                Dim ScheduleFilterCondition As New ScheduleFilterCondition
                Dim ConditionOperator As Janus.Windows.Schedule.ConditionOperator = Janus.Windows.Schedule.ConditionOperator.Equal

                ScheduleFormatCondition = New ScheduleFormatCondition(Schedule1.Fields.Item("InvitationStatus"), ConditionOperator, "Tentative")
                ScheduleFilterCondition = New ScheduleFilterCondition(Schedule1.Fields.Item("InvitationStatus"), ConditionOperator, "Tentative")

                ScheduleFormatCondition.FormatStyle = New ScheduleFormatStyle
                Dim ColorString As String = PreferencesCVP.GetValue("Calendar.ACTInvitationTentativeColor")

                If ColorString = String.Empty Then
                    ScheduleFormatCondition.FormatStyle.BackColor = Color.FromArgb("-5512063")
                Else
                    ScheduleFormatCondition.FormatStyle.BackColor = Color.FromArgb(ColorString)
                End If

                ScheduleFormatCondition.FilterCondition = ScheduleFilterCondition
                Schedule1.FormatConditions.Add(ScheduleFormatCondition)
            End If
        Catch ex As Exception
        End Try

        ' This condition is added on every call with no preference check. It greys appointments
        ' that are private and whose organizer is not the logged-in user, since both criteria are
        ' joined with And.
        Try
            Dim ScheduleFormatCondition As New ScheduleFormatCondition
            Dim ScheduleFilterCondition As New ScheduleFilterCondition
            ScheduleFormatCondition = New ScheduleFormatCondition(Schedule1.Fields.Item("IsPrivate"), Janus.Windows.Schedule.ConditionOperator.Equal, True)
            ScheduleFilterCondition = New ScheduleFilterCondition(Schedule1.Fields.Item("IsPrivate"), Janus.Windows.Schedule.ConditionOperator.Equal, True)
            ScheduleFilterCondition.AddCondition(Janus.Windows.Schedule.LogicalOperator.And, New ScheduleFilterCondition(Schedule1.Fields.Item("IsLoggedUserOrganizer"), Janus.Windows.Schedule.ConditionOperator.Equal, False))
            ScheduleFormatCondition.FormatStyle = New ScheduleFormatStyle
            ScheduleFormatCondition.FormatStyle.BackColor = Color.LightGray
            ScheduleFormatCondition.FilterCondition = ScheduleFilterCondition
            Schedule1.FormatConditions.Add(ScheduleFormatCondition)
        Catch ex As Exception
        End Try

        Try
            ' Cleared activities match when isCleared begins with "TRUE". A ClearingActivities
            ' preference of "GREY" or "GRAY", in any letter case, gives a light grey background,
            ' and any other value strikes the text through instead.
            If PreferencesCVP.GetValue("Calendar.Show.Cleared") = "TRUE" Then

                Dim ScheduleFormatCondition As ScheduleFormatCondition = New ScheduleFormatCondition(Schedule1.Fields.Item("isCleared"), Janus.Windows.Schedule.ConditionOperator.BeginsWith, "TRUE")
                Dim ScheduleFormatConditionDayView As ScheduleFormatCondition = New ScheduleFormatCondition(ScheduleDayView.Fields.Item("isCleared"), Janus.Windows.Schedule.ConditionOperator.BeginsWith, "TRUE")

                ScheduleFormatCondition.FormatStyle = New ScheduleFormatStyle
                ScheduleFormatConditionDayView.FormatStyle = New ScheduleFormatStyle

                If HostFramework.Preferences.UserPreferences.GetStringValue("Scheduling/ClearingActivities").ToUpper = "GREY" Or HostFramework.Preferences.UserPreferences.GetStringValue("Scheduling/ClearingActivities").ToUpper = "GRAY" Then
                    ScheduleFormatCondition.FormatStyle.BackColor = Drawing.Color.LightGray
                    ScheduleFormatConditionDayView.FormatStyle.BackColor = Drawing.Color.LightGray
                Else
                    ScheduleFormatCondition.FormatStyle.FontStrikeout = Janus.Windows.Schedule.TriState.True
                    ScheduleFormatConditionDayView.FormatStyle.FontStrikeout = Janus.Windows.Schedule.TriState.True
                End If
                ' Both views share the key "IsCleared", so the condition can be found by that name
                ' in each collection.
                ScheduleFormatCondition.Key = "IsCleared"
                ScheduleFormatConditionDayView.Key = "IsCleared"

                Schedule1.FormatConditions.Add(ScheduleFormatCondition)
                ScheduleDayView.FormatConditions.Add(ScheduleFormatConditionDayView)
            End If
        Catch ex As Exception
            ' Unlike the earlier blocks, a failure here is logged.
            LogError.Write(ex, "Schedule:BindColor:CLEARED")
        End Try
    End Sub

#End Region

End Class
