' Loads color rules from an XML preferences file, shows them in GridEXColorRules with a checkbox
' per rule, and applies the enabled ones to the task list grid and the Schedule1 and
' ScheduleDayView calendars. BindColors is the entry point: it rebuilds AryColorRules, binds it to
' GridEXColorRules, then calls BindColorsGridEx and BindColorsSchedule, which both read
' GridEXColorRules.DataSource and so depend on that binding being in place. BindColors then calls
' BindDateColors, which tints individual dates from a second XML file. Ticking or unticking a rule
' writes its enabled flag back to the rules file and refreshes the calendar. Most failures are
' caught; some are logged through LogError.Write and others are ignored.
Imports Janus.Windows.GridEX
Imports Janus.Windows.Schedule

Imports System.IO

Imports Gallanex.Common.GridEx
Imports Gallanex.Common.Utilities

Partial Public Class UsrViewCalendar
    Inherits System.Windows.Forms.UserControl

#Region " Custom Code"


    ''' <summary>
    ''' Shows the shared ContextMenuFilterPanels menu when the rules grid is right-clicked over rows
    ''' or empty space. It enables the selection items, disables the column items, hides the team
    ''' and resource set items, and sets each shared item's Tag to "GridEX_ColorRules" to mark the
    ''' grid the menu was opened over.
    ''' </summary>
    Public Sub GridEX_FilesColorRules_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GridEXColorRules.MouseDown
        Try
            If e.Button = Windows.Forms.MouseButtons.Right Then
                ' The ColumnHeader and Filter cases are empty, so a right-click on the header or
                ' the filter row shows no menu.
                Select Case GridEXColorRules.HitTest(e.X, e.Y)
                    Case GridArea.ColumnHeader
                    Case GridArea.Filter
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

                        ' The shared manager item is relabeled so that, opened from this grid, it
                        ' refers to color rules.
                        mnuActivityManager.Text = "Manage Color Rules..."
                        mnuActivityManager.ImageIndex = 87
                        mnuActivityManager.Tag = "GridEX_ColorRules"
                        mnuActivityManager.Enabled = Janus.Windows.UI.InheritableBoolean.True

                        mnuSelectTeams.Visible = Janus.Windows.UI.InheritableBoolean.False
                        mnuManageTeams.Visible = Janus.Windows.UI.InheritableBoolean.False
                        mnuUsersShowteams.Visible = Janus.Windows.UI.InheritableBoolean.False

                        mnuResourceSetBuilder.Visible = Janus.Windows.UI.InheritableBoolean.False
                        mnuSelectResourceSet.Visible = Janus.Windows.UI.InheritableBoolean.False

                        ContextMenuFilterPanels.Show(Me)
                End Select

            End If
        Catch ex As Exception
            LogError.Write(ex, "GridEX_FilesColorRules_MouseDown")
        End Try
    End Sub
    ''' <summary>
    ''' Row and FirstRow are read late-bound from sender, so this handler relies on sender being the
    ''' rules grid.
    ''' </summary>
    Private Sub GridEX_FilesColorRules_dblClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridEXColorRules.DoubleClick
        OpenColorRules(sender.Row, sender.FirstRow)
    End Sub
    ''' <summary>
    ''' Runs only for the selector (checkbox) column. It copies the current row's checked state into
    ''' every Rules table row whose Key matches, saves the whole dataset, and then either refreshes
    ''' the calendar at once or defers the refresh.
    ''' </summary>
    Private Sub GridEX_FilesColorRules_CellValueChanged(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEXColorRules.CellValueChanged
        Try
            If e.Column.ActAsSelector Then
                Dim isEnabled As Boolean = False

                isEnabled = GridEXColorRules.GetRow.IsChecked
                ' DataRow is the bound rule object, the same one the LoadingRow and FormattingRow
                ' handlers cast to myGridEXFormatCondition, and Key identifies the matching row in
                ' the Rules table.
                Dim Key As String = GridEXColorRules.GetRow.DataRow.Key

                ' Every row with a matching Key is updated, not only the first, so duplicate keys
                ' all receive the new flag.
                For Each row As DataRow In odsColorsRules.Tables("Rules").Rows
                    If row("Key") = Key Then row("isEnabled") = isEnabled
                Next
                ' The schema is written together with the data so that the file can be read back
                ' with its column types.
                odsColorsRules.WriteXml(PreferencesCVP.xmlFileNameColorRules, XmlWriteMode.WriteSchema)

                ' With exactly Ctrl or exactly Shift held, the refresh is deferred through
                ' NeedToRefreshAfterSelectingMultiples so that several rules can be toggled first.
                ' With Ctrl+Shift together, ModifierKeys equals Control Or Shift, which matches
                ' neither value, so the calendar refreshes immediately.
                If Control.ModifierKeys <> Keys.Control And Control.ModifierKeys <> Keys.Shift Then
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
    ''' Gives each record row a new GridEXFormatStyle built from its own rule's FormatStyle, so each
    ''' rule appears in the list in the colors it applies.
    ''' </summary>
    Private Sub GridEX_FilesColorRules_FormattingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEXColorRules.FormattingRow
        Try
            If e.Row.RowType = RowType.Record Then
                Dim FC As Gallanex.Common.GridEx.GridExFunctions.myGridEXFormatCondition
                FC = e.Row.DataRow
                e.Row.RowStyle = New GridEXFormatStyle(FC.FormatStyle)

            End If
        Catch ex As Exception
            LogError.Write(ex, "GridEX_FilesColorRules_FormattingRow")
        End Try
    End Sub
    ''' <summary>
    ''' Initializes each record row's checkbox from its rule's Enabled flag when the row loads.
    ''' After that, CellValueChanged keeps the file in step with the checkbox.
    ''' </summary>
    Private Sub GridEX_FilesColorRules_LoadingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEXColorRules.LoadingRow
        Try
            If e.Row.RowType = RowType.Record Then
                Dim FC As Gallanex.Common.GridEx.GridExFunctions.myGridEXFormatCondition
                FC = e.Row.DataRow
                e.Row.IsChecked = FC.Enabled
            End If
        Catch ex As Exception
            LogError.Write(ex, "GridEX_FilesColorRules_LoadingRow")
        End Try
    End Sub

    ''' <summary>
    ''' Rules are read from PreferencesCVP.xmlFileNameColorRules, not from the ColorFilename
    ''' argument. Each Rules row becomes a format condition built against GridExTaskList, and the
    ''' sorted list becomes the rules grid's data source. If loading fails, the exception is logged
    ''' and none of the later binding steps run.
    ''' </summary>
    Public Sub BindColors(ByVal ColorFilename As String)
        Try

            odsColorsRules = Gallanex.Common.Classes.Activities.LoadColorRulesFromXML(PreferencesCVP.xmlFileNameColorRules, "Impact - Calendar View Plus")

            AryColorRules = New ArrayList()
            For Each dr As DataRow In odsColorsRules.Tables("Rules").Rows
                AryColorRules.Add(GridExFunctions.GridExBaseCon(GridExTaskList, dr, 0))
            Next
            ' Sorting uses invariant-culture comparison, so the order is the same whatever the
            ' user's locale. StringSort treats hyphens and apostrophes as ordinary symbols instead
            ' of ignoring them.
            AryColorRules.Sort(New Sorting.ColumnKeySort(System.Globalization.CultureInfo.InvariantCulture.CompareInfo, _
                                    System.Globalization.CompareOptions.StringSort))

            ' Binding must finish before the next three calls, because BindColorsGridEx and
            ' BindColorsSchedule enumerate GridEXColorRules.DataSource.
            GridEXColorRules.SetDataBinding(AryColorRules, "")

            ' Today is highlighted before BindDateColors runs, so a stored color for today's date
            ' is applied after the yellow one.
            Schedule1.SetDateBackColor(DateTime.Today, Color.LightYellow)
            ScheduleDayView.SetDateBackColor(DateTime.Today, Color.LightYellow)

            BindColorsGridEx()
            BindColorsSchedule()
            BindDateColors()

        Catch ex As Exception
            LogError.Write(ex, "BindColors")
        End Try

    End Sub
    ''' <summary>
    ''' Reads per-date colors from PreferencesCVP.xmlFileNameDateColor. If the file is missing, the
    ''' current (possibly empty) dataset is written out to create it. Each row's Key is parsed as a
    ''' date and its Value1 as a 32-bit ARGB integer, and the date is then colored in the two
    ''' schedules and the timeline. A row that fails to parse is skipped silently, and the remaining
    ''' rows are still applied.
    ''' </summary>
    Private Sub BindDateColors()
        Try

            If File.Exists(PreferencesCVP.xmlFileNameDateColor) Then
                ' ReadXml adds rows to the existing table, so the rows are cleared first;
                ' otherwise every rebinding would duplicate the stored dates.
                odsDateColors.Tables(0).Rows.Clear()
                odsDateColors.ReadXml(PreferencesCVP.xmlFileNameDateColor)
            Else
                odsDateColors.WriteXml(PreferencesCVP.xmlFileNameDateColor)
            End If

            ' Existing exceptions are cleared on all three controls so that repeated calls replace
            ' the date colors instead of piling them up.
            Schedule1.WorkingHourSchema.Exceptions.Clear()
            ScheduleDayView.WorkingHourSchema.Exceptions.Clear()
            Timeline1.WorkingHourSchema.Exceptions.Clear()

            For Each dr As DataRow In odsDateColors.Tables(0).Rows
                Try
                    Dim dt As DateTime = Convert.ToDateTime(dr("Key"))
                    ' Value1 holds a signed ARGB integer; for example, -1 gives 0xFFFFFFFF, which
                    ' is opaque white.
                    Dim ColorDate As Color = System.Drawing.Color.FromArgb(Convert.ToInt32(dr("Value1")))
                    Schedule1.SetDateBackColor(dt, ColorDate)
                    ScheduleDayView.SetDateBackColor(dt, ColorDate)

                    Dim WHEx1 As New Janus.Windows.TimeLine.WorkingHourException
                    ' The timeline exception covers the whole day: for a Key of midnight on a
                    ' given date, the range runs from 00:00:00.000 to 23:59:59.999 of that date.
                    WHEx1.DateRange = New Janus.Windows.TimeLine.DateRange(dt, dt.AddDays(1).AddMilliseconds(-1))
                    WHEx1.HourRange.FormatStyle.BackColor = ColorDate
                    Timeline1.WorkingHourSchema.Exceptions.Add(WHEx1)

                    Dim WHEx3 As New Janus.Windows.Schedule.WorkingHourException
                    ' The schedule exceptions span only the working hours, offsetting dt by the
                    ' ticks of Schedule1's WorkStartTime and WorkEndTime. ScheduleDayView's
                    ' exception, built below, also uses Schedule1's times, not its own.
                    WHEx3.DateRange = New Janus.Windows.Schedule.DateRange(dt.AddTicks(Schedule1.WorkStartTime.Ticks), dt.AddTicks(Schedule1.WorkEndTime.Ticks))
                    WHEx3.HourRange.FormatStyle.BackColor = ColorDate
                    WHEx3.HourRange.AlternatingFormatStyle.BackColor = ColorDate
                    ' The Key is the date's default string form, so it follows the current
                    ' culture's date format.
                    WHEx3.Key = dt.ToString
                    Schedule1.WorkingHourSchema.Exceptions.Add(WHEx3)

                    ' A second exception with the same range, colors and key is built for the day
                    ' view, rather than reusing WHEx3.
                    Dim WHEx4 As New Janus.Windows.Schedule.WorkingHourException
                    WHEx4.DateRange = New Janus.Windows.Schedule.DateRange(dt.AddTicks(Schedule1.WorkStartTime.Ticks), dt.AddTicks(Schedule1.WorkEndTime.Ticks))
                    WHEx4.HourRange.FormatStyle.BackColor = ColorDate
                    WHEx4.HourRange.AlternatingFormatStyle.BackColor = ColorDate
                    WHEx4.Key = dt.ToString
                    ScheduleDayView.WorkingHourSchema.Exceptions.Add(WHEx4)

                Catch ex As Exception

                End Try

            Next

        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Rebuilds the task list grid's format conditions from scratch, adding the rule objects
    ''' themselves, and only those marked Enabled. If the "Show Cleared Tasks" preference is "TRUE",
    ''' the cleared-task condition is added after all of them.
    ''' </summary>
    Public Sub BindColorsGridEx()
        Try
            Me.GridExTaskList.RootTable.FormatConditions.Clear()
            For Each GridExFormatCondition As Gallanex.Common.GridEx.GridExFunctions.myGridEXFormatCondition In _
                            GridEXColorRules.DataSource

                Try
                    If GridExFormatCondition.Enabled Then Me.GridExTaskList.RootTable.FormatConditions.Add(GridExFormatCondition)
                Catch ex As Exception
                    ' This error is matched by its exact English message text and dropped
                    ' silently; any other error is logged and the loop moves on to the next rule.
                    Select Case ex.Message
                        Case "Value does not fall within the expected range."
                        Case Else
                            LogError.Write(ex, "GridExBindArray:oDSFilesColors")
                    End Select
                End Try

            Next

            If PreferencesCVP.GetValue("Show Cleared Tasks") = "TRUE" Then
                ' The cleared-task style name comes from the host's Scheduling/ClearingActivities
                ' preference, the same value that BindColorsSchedule reads for the calendars.
                Me.GridExTaskList.RootTable.FormatConditions.Add(GridExFunctions.GridExBaseConCleared(Me.GridExTaskList, HostFramework.Preferences.UserPreferences.GetStringValue("Scheduling/ClearingActivities")))
            End If

        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Converts each enabled color rule into a pair of schedule format conditions, one for
    ''' Schedule1 and one for ScheduleDayView. It then adds conditions for accepted and tentative
    ''' invitations, private items and cleared items, each in its own Try block. A failure in one
    ''' block, or in one rule, skips only that part. The tentative and private conditions go on
    ''' Schedule1 only.
    ''' </summary>
    Public Sub BindColorsSchedule()
        Dim CFO As Janus.Windows.Schedule.ConditionOperator
        Dim CFO2 As Janus.Windows.Schedule.ConditionOperator

        Try
            ' Exits before anything is cleared, so while Schedule1 has no fields, the conditions
            ' already on both schedules stay as they are.
            If Schedule1.Fields.Count = 0 Then
                Exit Sub
            End If

            Schedule1.FormatConditions.Clear()
            ScheduleDayView.FormatConditions.Clear()

            For Each GridExFormatCondition As Gallanex.Common.GridEx.GridExFunctions.myGridEXFormatCondition In _
                            GridEXColorRules.DataSource
                Try
                    With GridExFormatCondition
                        If GridExFormatCondition.Enabled Then

                            Dim ScheduleConditionFormat As New Janus.Windows.Schedule.ScheduleFormatCondition
                            Dim ScheduleConditionFormat2 As New Janus.Windows.Schedule.ScheduleFormatCondition

                            Dim FilterCondition As New ScheduleFilterCondition
                            Dim FilterCondition2 As New ScheduleFilterCondition

                            ' Any operator other than Equal is converted from the GridEX enum to
                            ' the Schedule enum by numeric value, which depends on the two enums
                            ' numbering their members alike. Equal is mapped by name.
                            If GridExFormatCondition.ConditionOperator <> Janus.Windows.GridEX.ConditionOperator.Equal Then
                                CFO = GridExFormatCondition.ConditionOperator
                                CFO2 = GridExFormatCondition.ConditionOperator
                            Else
                                CFO = Janus.Windows.Schedule.ConditionOperator.Equal
                                CFO2 = Janus.Windows.Schedule.ConditionOperator.Equal
                            End If

                            ' Both format conditions resolve the rule column's DataMember in
                            ' Schedule1.Fields; only FilterCondition2 looks the field up in
                            ' ScheduleDayView.Fields.
                            ScheduleConditionFormat = New ScheduleFormatCondition( _
                                                            Schedule1.Fields(GridExFormatCondition.Column.DataMember.ToString), _
                                                            CFO, GridExFormatCondition.Value1)

                            ScheduleConditionFormat2 = New ScheduleFormatCondition( _
                                                            Schedule1.Fields(GridExFormatCondition.Column.DataMember.ToString), _
                                                            CFO2, GridExFormatCondition.Value1)

                            FilterCondition = New ScheduleFilterCondition( _
                                                        Schedule1.Fields(GridExFormatCondition.Column.DataMember.ToString), _
                                                        CFO, GridExFormatCondition.Value1)

                            FilterCondition2 = New ScheduleFilterCondition( _
                                                       ScheduleDayView.Fields(GridExFormatCondition.Column.DataMember.ToString), _
                                                       CFO2, GridExFormatCondition.Value1)

                            ' Only the fore color, back color and the four font flags are copied
                            ' from the grid rule; no other style property is carried over to the
                            ' calendar.
                            ScheduleConditionFormat.FormatStyle = New ScheduleFormatStyle
                            ScheduleConditionFormat2.FormatStyle = New ScheduleFormatStyle
                            ScheduleConditionFormat.FormatStyle.ForeColor = _
                                                GridExFormatCondition.FormatStyle.ForeColor
                            ScheduleConditionFormat.FormatStyle.BackColor = _
                                                GridExFormatCondition.FormatStyle.BackColor

                            ScheduleConditionFormat.FormatStyle.FontBold = _
                                                GridExFormatCondition.FormatStyle.FontBold
                            ScheduleConditionFormat.FormatStyle.FontItalic = _
                                                GridExFormatCondition.FormatStyle.FontItalic
                            ScheduleConditionFormat.FormatStyle.FontStrikeout = _
                                                GridExFormatCondition.FormatStyle.FontStrikeout
                            ScheduleConditionFormat.FormatStyle.FontUnderline = _
                                                GridExFormatCondition.FormatStyle.FontUnderline

                            ScheduleConditionFormat2.FormatStyle.ForeColor = _
                                                GridExFormatCondition.FormatStyle.ForeColor
                            ScheduleConditionFormat2.FormatStyle.BackColor = _
                                                GridExFormatCondition.FormatStyle.BackColor

                            ScheduleConditionFormat2.FormatStyle.FontBold = _
                                                GridExFormatCondition.FormatStyle.FontBold
                            ScheduleConditionFormat2.FormatStyle.FontItalic = _
                                                GridExFormatCondition.FormatStyle.FontItalic
                            ScheduleConditionFormat2.FormatStyle.FontStrikeout = _
                                                GridExFormatCondition.FormatStyle.FontStrikeout
                            ScheduleConditionFormat2.FormatStyle.FontUnderline = _
                                                GridExFormatCondition.FormatStyle.FontUnderline


                            ' The match is defined by the filter condition assigned here, which
                            ' compares the same field, operator and Value1 as the rule.
                            ScheduleConditionFormat.FilterCondition = FilterCondition
                            ScheduleConditionFormat2.FilterCondition = FilterCondition2

                            ' Only the exact value "FALSE" gives a flat fill; any other value,
                            ' including an empty one, gives a vertical gradient from the back
                            ' color to Colors.Lighten of it with a factor of -0.15. Both views
                            ' take the gradient from the first condition's BackColor, which holds
                            ' the same rule color.
                            If PreferencesCVP.GetValue("Calendar.UseGradientFill") = "FALSE" Then
                                ScheduleConditionFormat.FormatStyle.BackgroundGradientMode = Janus.Windows.Schedule.BackgroundGradientMode.None
                                ScheduleConditionFormat.FormatStyle.BackColorGradient = ScheduleConditionFormat.FormatStyle.BackColor


                                ScheduleConditionFormat2.FormatStyle.BackgroundGradientMode = Janus.Windows.Schedule.BackgroundGradientMode.None
                                ScheduleConditionFormat2.FormatStyle.BackColorGradient = ScheduleConditionFormat.FormatStyle.BackColor
                            Else
                                ScheduleConditionFormat.FormatStyle.BackgroundGradientMode = Janus.Windows.Schedule.BackgroundGradientMode.Vertical
                                ScheduleConditionFormat.FormatStyle.BackColorGradient = Colors.Lighten(ScheduleConditionFormat.FormatStyle.BackColor, -0.15)

                                ScheduleConditionFormat2.FormatStyle.BackgroundGradientMode = Janus.Windows.Schedule.BackgroundGradientMode.Vertical
                                ScheduleConditionFormat2.FormatStyle.BackColorGradient = Colors.Lighten(ScheduleConditionFormat.FormatStyle.BackColor, -0.15)
                            End If

                            Schedule1.FormatConditions.Add(ScheduleConditionFormat)
                            ScheduleDayView.FormatConditions.Add(ScheduleConditionFormat2)


                        End If
                    End With

                Catch ex As Exception
                End Try
            Next

        Catch ex As Exception

        End Try

        Try
            ' When enabled, items whose InvitationStatus equals "Accepted" take a back color from
            ' the Calendar.ACTInvitationAcceptedColor preference, which is read as an ARGB integer
            ' string. An empty value falls back to the built-in number. A value that is not a
            ' number throws, and the whole block is skipped without logging.
            If PreferencesCVP.GetValue("Calendar.ACTInvitationAccepted") = "TRUE" Then
                Dim CFO5 As Janus.Windows.Schedule.ConditionOperator
                Dim ScheduleConditionFormat, ScheduleConditionFormat2 As New Janus.Windows.Schedule.ScheduleFormatCondition
                Dim FilterCondition As New ScheduleFilterCondition
                CFO5 = Janus.Windows.Schedule.ConditionOperator.Equal

                ScheduleConditionFormat = New ScheduleFormatCondition( _
                                                            Schedule1.Fields("InvitationStatus"), _
                                                            CFO5, "Accepted")
                ScheduleConditionFormat2 = New ScheduleFormatCondition( _
                                                            Schedule1.Fields("InvitationStatus"), _
                                                            CFO5, "Accepted")
                FilterCondition = New ScheduleFilterCondition( _
                                                        Schedule1.Fields("InvitationStatus"), _
                                                        CFO5, "Accepted")

                ScheduleConditionFormat.FormatStyle = New ScheduleFormatStyle
                ScheduleConditionFormat2.FormatStyle = New ScheduleFormatStyle
                Dim OtherColor As String
                OtherColor = PreferencesCVP.GetValue("Calendar.ACTInvitationAcceptedColor")
                If OtherColor = "" Then
                    ScheduleConditionFormat.FormatStyle.BackColor = Color.FromArgb("-5512063")
                    ScheduleConditionFormat2.FormatStyle.BackColor = Color.FromArgb("-5512063")
                Else
                    ScheduleConditionFormat.FormatStyle.BackColor = Color.FromArgb(OtherColor)
                    ScheduleConditionFormat2.FormatStyle.BackColor = Color.FromArgb(OtherColor)
                End If

                ScheduleConditionFormat.FilterCondition = FilterCondition
                ' Both views share one filter condition instance, which looks up InvitationStatus
                ' in Schedule1's fields.
                ScheduleConditionFormat2.FilterCondition = FilterCondition

                Schedule1.FormatConditions.Add(ScheduleConditionFormat)
                ScheduleDayView.FormatConditions.Add(ScheduleConditionFormat2)

            End If
        Catch ex As Exception

        End Try


        Try
            ' Same as the accepted case, but for "Tentative" and the
            ' Calendar.ACTInvitationTentativeColor preference, and it is added to Schedule1 only.
            If PreferencesCVP.GetValue("Calendar.ACTInvitationTentative") = "TRUE" Then
                Dim CFO5 As Janus.Windows.Schedule.ConditionOperator
                Dim ScheduleConditionFormat, ScheduleConditionFormat2 As New Janus.Windows.Schedule.ScheduleFormatCondition
                Dim FilterCondition As New ScheduleFilterCondition
                CFO5 = Janus.Windows.Schedule.ConditionOperator.Equal
                ScheduleConditionFormat = New ScheduleFormatCondition( _
                                                            Schedule1.Fields("InvitationStatus"), _
                                                            CFO5, "Tentative")

                FilterCondition = New ScheduleFilterCondition( _
                                                        Schedule1.Fields("InvitationStatus"), _
                                                        CFO5, "Tentative")

                ScheduleConditionFormat.FormatStyle = New ScheduleFormatStyle
                Dim OtherColor As String
                OtherColor = PreferencesCVP.GetValue("Calendar.ACTInvitationTentativeColor")
                If OtherColor = "" Then
                    ScheduleConditionFormat.FormatStyle.BackColor = Color.FromArgb("-5512063")
                Else
                    ScheduleConditionFormat.FormatStyle.BackColor = Color.FromArgb(OtherColor)
                End If
                ScheduleConditionFormat.FilterCondition = FilterCondition
                Schedule1.FormatConditions.Add(ScheduleConditionFormat)
            End If
        Catch ex As Exception

        End Try

        ' Always applied, with no preference involved: on Schedule1, items that are private and
        ' whose organizer is not the logged-in user are shown in light gray. The two tests are
        ' joined with And.
        Try

            Dim ScheduleConditionFormat As New Janus.Windows.Schedule.ScheduleFormatCondition
            Dim FilterCondition As New ScheduleFilterCondition


            ScheduleConditionFormat = New ScheduleFormatCondition( _
                                                        Schedule1.Fields("IsPrivate"), _
                                                        Janus.Windows.Schedule.ConditionOperator.Equal, True)
            FilterCondition = New ScheduleFilterCondition( _
                                                     Schedule1.Fields("IsPrivate"), _
                                                     Janus.Windows.Schedule.ConditionOperator.Equal, True)
            ' Without this second test, private items organized by the logged-in user would also
            ' be shown in gray.
            FilterCondition.AddCondition( _
                    Janus.Windows.Schedule.LogicalOperator.And, _
                    New ScheduleFilterCondition( _
                    Schedule1.Fields("IsLoggedUserOrganizer"), _
                    Janus.Windows.Schedule.ConditionOperator.Equal, False))

            ScheduleConditionFormat.FormatStyle = New ScheduleFormatStyle
            ScheduleConditionFormat.FormatStyle.BackColor = Color.LightGray

            ScheduleConditionFormat.FilterCondition = FilterCondition
            Schedule1.FormatConditions.Add(ScheduleConditionFormat)

        Catch ex As Exception

        End Try


        ' When cleared tasks are shown, items whose isCleared field is like "TRUE" (a pattern with
        ' no wildcards) are styled on both views. A ClearingActivities value of GREY or GRAY, in
        ' any case, gives a light gray back color; any other value gives strikeout text.
        Try
            If PreferencesCVP.GetValue("Show Cleared Tasks") = "TRUE" Then
                Dim ScheduleConditionFormat As New Janus.Windows.Schedule.ScheduleFormatCondition( _
                                                                Schedule1.Fields("isCleared"), _
                                                                Janus.Windows.Schedule.ConditionOperator.Like, "TRUE")
                Dim ScheduleConditionFormat2 As New Janus.Windows.Schedule.ScheduleFormatCondition( _
                                                               Schedule1.Fields("isCleared"), _
                                                               Janus.Windows.Schedule.ConditionOperator.Like, "TRUE")

                ScheduleConditionFormat.FormatStyle = New ScheduleFormatStyle
                ScheduleConditionFormat2.FormatStyle = New ScheduleFormatStyle
                ' The preference is read twice and upper-cased each time; if it cannot be read,
                ' the exception is logged below, unlike the silent blocks above.
                If HostFramework.Preferences.UserPreferences.GetStringValue("Scheduling/ClearingActivities").ToUpper = "GREY" Or HostFramework.Preferences.UserPreferences.GetStringValue("Scheduling/ClearingActivities").ToUpper = "GRAY" Then
                    ScheduleConditionFormat.FormatStyle.BackColor = System.Drawing.Color.LightGray
                    ScheduleConditionFormat2.FormatStyle.BackColor = System.Drawing.Color.LightGray
                Else
                    ScheduleConditionFormat.FormatStyle.FontStrikeout = Janus.Windows.Schedule.TriState.True
                    ScheduleConditionFormat2.FormatStyle.FontStrikeout = Janus.Windows.Schedule.TriState.True

                End If

                ' Both conditions get the key "IsCleared", so each can be found by key in its own
                ' view's FormatConditions collection.
                ScheduleConditionFormat.Key = "IsCleared"
                ScheduleConditionFormat2.Key = "IsCleared"

                Schedule1.FormatConditions.Add(ScheduleConditionFormat)
                ScheduleDayView.FormatConditions.Add(ScheduleConditionFormat2)
            End If

        Catch ex As Exception
            LogError.Write(ex, "Schedule:BindColor:CLEARED")
        End Try
    End Sub
#End Region



End Class
