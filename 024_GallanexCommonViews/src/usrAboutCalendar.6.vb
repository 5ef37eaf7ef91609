' Copies the state of the calendar preferences control into PreferencesCVP key/value settings and
' into several XML dataset files, then raises PreferencesSaved. The work sits in two independent
' Try blocks. The first covers general switches, sub-entities, timeline tiers and the column
' designer, meaning the grouping mode and the column order. The second covers mouse behaviour, the
' work week, times, fonts, colours, auto-refresh and invitations. An exception is logged and ends
' only its own block, so the second block runs even when the first fails. Most flags are stored as
' the strings "TRUE" or "FALSE".
Imports gData
Imports gExtension
Imports gCalendar
Imports System.Data.SqlClient
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Data
Imports DevComponents.DotNetBar
Imports Gallanex.Common.WebService

Imports DevExpress.Charts.Model
Imports DevExpress.Charts.Native
Imports DevExpress.XtraCharts

Imports DevExpress.XtraCharts.Printing


Partial Public Class usrAboutCalendar
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Writes every setting shown on the control. Nothing is returned and no exception leaves the
    ''' method: failures are only logged through LogError.Write, and the saved event is raised in
    ''' every case.
    ''' </summary>
    Public Sub SavePreferences()

        ' Loop variable for the lbOrder items. Its Value is compared against a key column of the
        ' matching "Rules" table when the column order is rebuilt.
        Dim oObj As Gallanex.Common.Classes.Objects.ObjectNamed


        Dim oRow As DataRow
        ' Running SortID counter. It is reset to 0 before each grouping mode's loop, so each
        ' mode's order is numbered from zero.
        Dim iRow As Integer


        Try

            PreferencesCVP.SetValue("FormFloat", IIf(Me.UiChkFloat.Checked, "TRUE", "FALSE"))

            PreferencesCVP.SetValue("Calendar.UseGradientFill", IIf(Me.UiChkGradientFill.Checked, "TRUE", "FALSE"))
            PreferencesCVP.SetValue("MasterSwitch", IIf(Me.UiChkMasterSwitch.Checked, "TRUE", "FALSE"))
            ' Nested Try, so a failure saving the sub-entities dataset is logged on its own and
            ' the timeline and column settings below are still written.
            Try
                PreferencesToolkit.SaveSubEntitiesDataSet(Me.oDSSubEntities)
            Catch ex As Exception
                LogError.Write(ex, "SavePreferences: SaveSubEntitiesDataSet")

            End Try


            PreferencesCVP.SetValue("Calendar.AutoAdjustTimeline", IIf(Me.chkAutoAdjustTimeline.Checked, "TRUE", "FALSE"))
            ' Needs an item selected in each tier interval combo. With none, SelectedItem is
            ' Nothing and ToString throws, and the outer Catch then skips every later setting in
            ' this first block.
            PreferencesCVP.SetValue("Timeline.TimescaleTiers", Me.cboTimescaleTiers.SelectedItem.ToString)
            ' CType from the spinner's Decimal to Integer rounds to the nearest even integer on a
            ' .5 tie, so 2.5 would be stored as 2.
            PreferencesCVP.SetValue("Timeline.IntervalSize", CType(Me.nudSize.Value, Integer))
            PreferencesCVP.SetValue("Timeline.RowHeight", CType(Me.nudHeight.Value, Integer))
            PreferencesCVP.SetValue("Timeline.TopTier.Interval", Me.cboTopTierInterval.SelectedItem.ToString)
            ' The count is passed as the spinner's Decimal, without the Integer conversion used
            ' for the interval size and row height.
            PreferencesCVP.SetValue("Timeline.TopTier.Count", (Me.nudTopTierCount.Value))

            ' A tier with no format chosen stores the literal "Default" instead of a
            ' TimeLineComboItem value. The same rule applies to the middle and bottom tiers below.
            If Not (Me.cboTopTierFormat.SelectedItem Is Nothing) Then
                PreferencesCVP.SetValue("Timeline.TopTier.CustomFormat", CType(Me.cboTopTierFormat.SelectedItem, TimeLineComboItem).Value)

            Else
                PreferencesCVP.SetValue("Timeline.TopTier.CustomFormat", "Default")

            End If

            PreferencesCVP.SetValue("Timeline.MiddleTier.Interval", Me.cboMiddleTierInterval.SelectedItem.ToString)
            PreferencesCVP.SetValue("Timeline.MiddleTier.Count", (Me.nudMiddleTierCount.Value))
            If Not (Me.cboMiddleTierFormat.SelectedItem Is Nothing) Then
                PreferencesCVP.SetValue("Timeline.MiddleTier.CustomFormat", CType(Me.cboMiddleTierFormat.SelectedItem, TimeLineComboItem).Value)

            Else
                PreferencesCVP.SetValue("Timeline.MiddleTier.CustomFormat", "Default")

            End If

            'BottomTier   
            PreferencesCVP.SetValue("Timeline.BottomTier.Interval", Me.cboBottomTierInterval.SelectedItem.ToString)
            PreferencesCVP.SetValue("Timeline.BottomTier.Count", (Me.nudBottomTierCount.Value))
            If Not (Me.cboBottomTierFormat.SelectedItem Is Nothing) Then
                PreferencesCVP.SetValue("Timeline.BottomTier.CustomFormat", CType(Me.cboBottomTierFormat.SelectedItem, TimeLineComboItem).Value)

            Else
                PreferencesCVP.SetValue("Timeline.BottomTier.CustomFormat", "Default")

            End If


            ' Only the "All" choice writes FALSE here. The user, resource, type and priority
            ' choices below write their own value to the same key, and with no radio checked the
            ' previous value stays.
            If Me.UiRadioAll.Checked Then

                PreferencesCVP.SetValue("Calendar.MultipleColumns", "FALSE")

            End If

            If Me.uiChkColumnsOnMonthly.Checked Then

                PreferencesCVP.SetValue("Calendar.MultipleColumns.Monthly", "TRUE")

            Else
                PreferencesCVP.SetValue("Calendar.MultipleColumns.Monthly", "FALSE")

            End If

            If Me.uiChkColumnsTaskListFilter.Checked Then

                PreferencesCVP.SetValue("Calendar.MultipleColumns.TaskList.Filter", "TRUE")

            Else
                PreferencesCVP.SetValue("Calendar.MultipleColumns.TaskList.Filter", "FALSE")

            End If

            If Me.uiChkOnlyActiveUsers.Checked Then

                PreferencesCVP.SetValue("Calendar.OnlyActiveUsers", "TRUE")

            Else
                PreferencesCVP.SetValue("Calendar.OnlyActiveUsers", "FALSE")

            End If



            ' Written with its schema so the column types can be restored when the file is read
            ' back.
            Me.oDSCalendarGoogle.WriteXml(PreferencesCVP.xmlFileNameCalendarGoogle, XmlWriteMode.WriteSchema)



            ' Rebuilds the user column order. For each list item, in displayed order, every
            ' "Rules" row whose KEY equals its Value gets the next SortID. For example, with list
            ' values A then B and rows keyed B and A, row A gets 0 and row B gets 1. Rows with no
            ' list item keep their old SortID.
            If Me.UiRadioUser.Checked Then

                PreferencesCVP.SetValue("Calendar.MultipleColumns", "USER")

                iRow = 0

                For Each oObj In Me.lbOrder.Items

                    ' Scans every row for each list item, so a KEY present in several rows numbers
                    ' each of those rows in turn.
                    For Each oRow In Me.odsAvailUsers.Tables("Rules").Rows

                        If oObj.Value = oRow.Item("KEY") Then

                            oRow.Item("SortID") = iRow
                            iRow += 1

                        End If

                    Next

                Next


                ' The dataset is saved only after the SortIDs are updated, so the file holds the
                ' new order.
                Me.odsAvailUsers.WriteXml(PreferencesCVP.xmlFileNameCalendarAvailUsers, XmlWriteMode.WriteSchema)

            End If

            ' Same ordering pass, over the resources dataset instead.
            If Me.UiRadioResources.Checked Then

                PreferencesCVP.SetValue("Calendar.MultipleColumns", "RESOURCE")

                iRow = 0

                For Each oObj In Me.lbOrder.Items

                    For Each oRow In Me.odsResouces.Tables("Rules").Rows


                        ' A list value matches a row keyed either exactly or with ".res" appended,
                        ' so "Room1" matches KEY "Room1" and KEY "Room1.res". Or does not
                        ' short-circuit, so both comparisons are evaluated for each row.
                        If oObj.Value = oRow.Item("KEY") Or
                            oObj.Value + ".res" = oRow.Item("KEY") Then

                            oRow.Item("SortID") = iRow
                            iRow += 1

                        End If

                    Next

                Next

                ' "ResourceSet.Switch" is read, not set, by this method. Its current value decides
                ' which of the two resource files receives the same dataset.
                If (PreferencesCVP.GetValue("ResourceSet.Switch") = "TRUE") Then
                    Me.odsResouces.WriteXml(PreferencesCVP.xmlFileNameCalendarResourcesSets, XmlWriteMode.WriteSchema)

                Else
                    Me.odsResouces.WriteXml(PreferencesCVP.xmlFileNameCalendarResources, XmlWriteMode.WriteSchema)

                End If
            End If

            ' Types and priorities are ordered the same way, but they match the list value against
            ' "Column2" rather than "KEY".
            If Me.UiRadioType.Checked Then
                PreferencesCVP.SetValue("Calendar.MultipleColumns", "TYPE")

                iRow = 0

                For Each oObj In Me.lbOrder.Items

                    For Each oRow In Me.odsTypes.Tables("Rules").Rows

                        If oObj.Value = oRow.Item("Column2") Then

                            oRow.Item("SortID") = iRow
                            iRow += 1

                        End If

                    Next

                Next


                ' Saved only when this mode is selected, so the other modes' files are left
                ' unchanged.
                Me.odsTypes.WriteXml(PreferencesCVP.xmlFileNameCalendarTypes, XmlWriteMode.WriteSchema)

            End If


            If Me.UiRadioPriorityName.Checked Then
                PreferencesCVP.SetValue("Calendar.MultipleColumns", "PRIORITYNAME")

                iRow = 0

                For Each oObj In Me.lbOrder.Items

                    For Each oRow In Me.odsPriorities.Tables("Rules").Rows

                        If oObj.Value = oRow.Item("Column2") Then

                            oRow.Item("SortID") = iRow
                            iRow += 1

                        End If

                    Next

                Next

                Me.odsPriorities.WriteXml(PreferencesCVP.xmlFileNameCalendarPriorities, XmlWriteMode.WriteSchema)

            End If
            ' These three flags are still inside the first Try, so an exception anywhere earlier
            ' in the block leaves them unsaved.
            PreferencesCVP.SetValue("Calendar.MultipleViews", IIf(Me.UiChkWeekMonthUniqCalendar.Checked, "TRUE", "FALSE"))

            PreferencesCVP.SetValue("Calendar.DisplayUnAssignedColumn", IIf(Me.UiChkDisplayUnAssignedColumn.Checked, "TRUE", "FALSE"))
            PreferencesCVP.SetValue("Calendar.MultipleResources", IIf(Me.UiChkDisplayMultipleResources.Checked, "TRUE", "FALSE"))

        Catch ex As Exception
            ' Logs and moves on without rethrowing, so the second block below still runs.
            LogError.Write(ex, "SavePreferences:ColumnDesigner")

        End Try

        ' Second independent block. It saves the project and edit-form type datasets first, then
        ' the schedule and display settings.
        Try
            Me.odsTypesProjects.WriteXml(PreferencesCVP.xmlFileNameCalendarTypesProjects, XmlWriteMode.WriteSchema)
            Me.odsTypesEditForms.WriteXml(PreferencesCVP.xmlFileNameCalendarTypesEditForm, XmlWriteMode.WriteSchema)

            PreferencesCVP.SetValue("Schedule.StopMouseDrag", IIf(Me.chkAppointmentStopDrag.Checked, "TRUE", "FALSE"))
            PreferencesCVP.SetValue("Schedule.MouseDoubleClick", IIf(Me.chkMouseDoubleClick.Checked, "TRUE", "FALSE"))
            PreferencesCVP.SetValue("Schedule.MouseDrag", IIf(Me.chkMouseDrag.Checked, "TRUE", "FALSE"))

            ' CStr does not throw when no activity type is selected, unlike the ToString calls on
            ' the timeline combos above.
            PreferencesCVP.SetValue("Schedule.MouseDoubleClickActivityType", CStr(Me.cboMouseDoubleClick.SelectedItem))
            PreferencesCVP.SetValue("Schedule.MouseDragActivityType", CStr(Me.cboMouseDrag.SelectedItem))

            PreferencesCVP.SetValue("Calendar.AllowDrop", IIf(Me.chkAllowDrop.Checked, "TRUE", "FALSE"))
            PreferencesCVP.SetValue("Calendar.BoldDatesMode", IIf(Me.chkBolden.Checked, "TRUE", "FALSE"))
            PreferencesCVP.SetValue("Calendar.WeekNumbers", IIf(Me.chkWeekNumbers.Checked, "TRUE", "FALSE"))
            ' Stores a mode word, "FREE" or "SCHEDULE", rather than TRUE/FALSE.
            PreferencesCVP.SetValue("Calendar.SelectionStyle", IIf(Me.chkSelectionStyle.Checked, "FREE", "SCHEDULE"))

            PreferencesCVP.SetValue("Schedule.WorkWeek.Monday", IIf(Me.chkMonday.Checked, "TRUE", "FALSE"))
            PreferencesCVP.SetValue("Schedule.WorkWeek.Tuesday", IIf(Me.chkTuesday.Checked, "TRUE", "FALSE"))
            PreferencesCVP.SetValue("Schedule.WorkWeek.Wednesday", IIf(Me.chkWednesday.Checked, "TRUE", "FALSE"))
            PreferencesCVP.SetValue("Schedule.WorkWeek.Thursday", IIf(Me.chkThursday.Checked, "TRUE", "FALSE"))
            PreferencesCVP.SetValue("Schedule.WorkWeek.Friday", IIf(Me.chkFriday.Checked, "TRUE", "FALSE"))
            PreferencesCVP.SetValue("Schedule.WorkWeek.Saturday", IIf(Me.chkSaturday.Checked, "TRUE", "FALSE"))
            PreferencesCVP.SetValue("Schedule.WorkWeek.Sunday", IIf(Me.chkSunday.Checked, "TRUE", "FALSE"))

            ' The combo index is stored, not its text, so the item order in these combos defines
            ' what the saved number means.
            PreferencesCVP.SetValue("Calendar.FirstDayOfWeek", Me.cboFirstDay.SelectedIndex.ToString)
            PreferencesCVP.SetValue("Calendar.FirstWeekOfyear", Me.cboFirstWeek.SelectedIndex.ToString)

            ' Stored as minutes since midnight, taken from the time part only. For example, 08:30
            ' is stored as 510.
            PreferencesCVP.SetValue("Schedule.WorkStartTime", CType(Me.clcStartTime.Value, Date).TimeOfDay.TotalMinutes)
            PreferencesCVP.SetValue("Schedule.WorkEndTime", CType(Me.clcEndTime.Value, Date).TimeOfDay.TotalMinutes)

            ' The day start and end hours are stored as the selected combo indexes, not as
            ' minutes.
            PreferencesCVP.SetValue("Schedule.DayStartTime", Me.cboDayStartHour.SelectedIndex.ToString)
            PreferencesCVP.SetValue("Schedule.DayEndTime", Me.cboDayEndHour.SelectedIndex.ToString)

            If radBtn12.Checked Then
                PreferencesCVP.SetValue("Schedule.TimeFormat", "12")
            Else
                PreferencesCVP.SetValue("Schedule.TimeFormat", "24")
            End If
            PreferencesCVP.SetValue("Schedule.RowHeight", Me.uitbarAppointmentHeight.Value)

            ' Maps the trackbar position to an interval name. For example, position 2 stores
            ' "FifteenMinutes". A value outside 0 to 5 leaves the key unchanged.
            Select Case Me.uitbarTimeIncrements.Value
                Case 0
                    PreferencesCVP.SetValue("Schedule.Interval", "FiveMinutes")

                Case 1
                    PreferencesCVP.SetValue("Schedule.Interval", "TenMinutes")

                Case 2
                    PreferencesCVP.SetValue("Schedule.Interval", "FifteenMinutes")

                Case 3
                    PreferencesCVP.SetValue("Schedule.Interval", "TwentyMinutes")

                Case 4
                    PreferencesCVP.SetValue("Schedule.Interval", "ThirtyMinutes")
                Case 5
                    PreferencesCVP.SetValue("Schedule.Interval", "SixtyMinutes")

            End Select

            ' Stored as the combo index, like the first-day and first-week settings.
            PreferencesCVP.SetValue("Calendar.HourFormat", Me.cboHourFormat.SelectedIndex.ToString)

            ' Overwrites the "12"/"24" value written above, so after this method the key holds
            ' "TwelveHours" or "TwentyFourHours".
            If Me.radBtn12.Checked Then
                PreferencesCVP.SetValue("Schedule.TimeFormat", "TwelveHours")

            Else
                PreferencesCVP.SetValue("Schedule.TimeFormat", "TwentyFourHours")

            End If


            ' Both trackbar values are stored as strings.
            PreferencesCVP.SetValue("Schedule.MaxAllDayRows", Me.uitbarBannerHeight.Value.ToString)
            PreferencesCVP.SetValue("Schedule.Month.NumberofWeeks", Me.uitbarNumberOfWeeks.Value.ToString)

            PreferencesCVP.SetValue("Schedule.CompressWeenEnds", IIf(chkCompressWeenEnds.Checked, "TRUE", "FALSE"))

            ' Each font is split into five keys: name, size in its own unit, and the bold, italic
            ' and underline flags. Every font below follows the same pattern, so code that reads
            ' them back must rebuild each font from all five keys.
            PreferencesCVP.SetValue("Schedule.DayViewFont.Name", DayViewFont.Name)
            PreferencesCVP.SetValue("Schedule.DayViewFont.Size", DayViewFont.Size)
            PreferencesCVP.SetValue("Schedule.DayViewFont.Bold", IIf(DayViewFont.Bold, "TRUE", "FALSE"))
            PreferencesCVP.SetValue("Schedule.DayViewFont.Italic", IIf(DayViewFont.Italic, "TRUE", "FALSE"))
            PreferencesCVP.SetValue("Schedule.DayViewFont.Underline", IIf(DayViewFont.Underline, "TRUE", "FALSE"))

            PreferencesCVP.SetValue("Schedule.DayFont.Name", DayFont.Name)
            PreferencesCVP.SetValue("Schedule.DayFont.Size", DayFont.Size)
            PreferencesCVP.SetValue("Schedule.DayFont.Bold", IIf(DayFont.Bold, "TRUE", "FALSE"))
            PreferencesCVP.SetValue("Schedule.DayFont.Italic", IIf(DayFont.Italic, "TRUE", "FALSE"))
            PreferencesCVP.SetValue("Schedule.DayFont.Underline", IIf(DayFont.Underline, "TRUE", "FALSE"))


            PreferencesCVP.SetValue("Schedule.WeekFont.Name", WeekFont.Name)
            PreferencesCVP.SetValue("Schedule.WeekFont.Size", WeekFont.Size)
            PreferencesCVP.SetValue("Schedule.WeekFont.Bold", IIf(WeekFont.Bold, "TRUE", "FALSE"))
            PreferencesCVP.SetValue("Schedule.WeekFont.Italic", IIf(WeekFont.Italic, "TRUE", "FALSE"))
            PreferencesCVP.SetValue("Schedule.WeekFont.Underline", IIf(WeekFont.Underline, "TRUE", "FALSE"))

            PreferencesCVP.SetValue("Schedule.MonthFont.Name", MonthFont.Name)
            PreferencesCVP.SetValue("Schedule.MonthFont.Size", MonthFont.Size)
            PreferencesCVP.SetValue("Schedule.MonthFont.Bold", IIf(MonthFont.Bold, "TRUE", "FALSE"))
            PreferencesCVP.SetValue("Schedule.MonthFont.Italic", IIf(MonthFont.Italic, "TRUE", "FALSE"))
            PreferencesCVP.SetValue("Schedule.MonthFont.Underline", IIf(MonthFont.Underline, "TRUE", "FALSE"))

            ' The master tooltip switch and its standard and extended variants are saved as
            ' separate flags, one per checkbox.
            PreferencesCVP.SetValue("Schedule.SuperTooltip.Switch", IIf(Me.uichkUseSuperTooltips.Checked, "TRUE", "FALSE"))
            PreferencesCVP.SetValue("Schedule.SuperTooltip.SwitchStandard", IIf(Me.uichkUseSuperTooltipsStanard.Checked, "TRUE", "FALSE"))
            PreferencesCVP.SetValue("Schedule.SuperTooltip.SwitchExtended", IIf(Me.uichkUseSuperTooltipsExtened.Checked, "TRUE", "FALSE"))

            PreferencesCVP.SetValue("Schedule.SuperTooltipFont.Name", TooltipFont.Name)
            PreferencesCVP.SetValue("Schedule.SuperTooltipFont.Size", TooltipFont.Size)
            PreferencesCVP.SetValue("Schedule.SuperTooltipFont.Bold", IIf(TooltipFont.Bold, "TRUE", "FALSE"))
            PreferencesCVP.SetValue("Schedule.SuperTooltipFont.Italic", IIf(TooltipFont.Italic, "TRUE", "FALSE"))
            PreferencesCVP.SetValue("Schedule.SuperTooltipFont.Underline", IIf(TooltipFont.Underline, "TRUE", "FALSE"))


            PreferencesCVP.SetValue("Schedule.SuperTooltipFooterFont.Name", TooltipFooterFont.Name)
            PreferencesCVP.SetValue("Schedule.SuperTooltipFooterFont.Size", TooltipFooterFont.Size)
            PreferencesCVP.SetValue("Schedule.SuperTooltipFooterFont.Bold", IIf(TooltipFooterFont.Bold, "TRUE", "FALSE"))
            PreferencesCVP.SetValue("Schedule.SuperTooltipFooterFont.Italic", IIf(TooltipFooterFont.Italic, "TRUE", "FALSE"))
            PreferencesCVP.SetValue("Schedule.SuperTooltipFooterFont.Underline", IIf(TooltipFooterFont.Underline, "TRUE", "FALSE"))

            PreferencesCVP.SetValue("Schedule.PrintDayFont.Name", PrintDayFont.Name)
            PreferencesCVP.SetValue("Schedule.PrintDayFont.Size", PrintDayFont.Size)
            PreferencesCVP.SetValue("Schedule.PrintDayFont.Bold", IIf(PrintDayFont.Bold, "TRUE", "FALSE"))
            PreferencesCVP.SetValue("Schedule.PrintDayFont.Italic", IIf(PrintDayFont.Italic, "TRUE", "FALSE"))
            PreferencesCVP.SetValue("Schedule.PrintDayFont.Underline", IIf(PrintDayFont.Underline, "TRUE", "FALSE"))

            PreferencesCVP.SetValue("Schedule.PrintWeekFont.Name", PrintWeekFont.Name)
            PreferencesCVP.SetValue("Schedule.PrintWeekFont.Size", PrintWeekFont.Size)
            PreferencesCVP.SetValue("Schedule.PrintWeekFont.Bold", IIf(PrintWeekFont.Bold, "TRUE", "FALSE"))
            PreferencesCVP.SetValue("Schedule.PrintWeekFont.Italic", IIf(PrintWeekFont.Italic, "TRUE", "FALSE"))
            PreferencesCVP.SetValue("Schedule.PrintWeekFont.Underline", IIf(PrintWeekFont.Underline, "TRUE", "FALSE"))

            PreferencesCVP.SetValue("Schedule.PrintMonthFont.Name", PrintMonthFont.Name)
            PreferencesCVP.SetValue("Schedule.PrintMonthFont.Size", PrintMonthFont.Size)
            PreferencesCVP.SetValue("Schedule.PrintMonthFont.Bold", IIf(PrintMonthFont.Bold, "TRUE", "FALSE"))
            PreferencesCVP.SetValue("Schedule.PrintMonthFont.Italic", IIf(PrintMonthFont.Italic, "TRUE", "FALSE"))
            PreferencesCVP.SetValue("Schedule.PrintMonthFont.Underline", IIf(PrintMonthFont.Underline, "TRUE", "FALSE"))

            PreferencesCVP.SetValue("Schedule.PrintDateHeadingFont.Name", PrintDateHeadingFont.Name)
            PreferencesCVP.SetValue("Schedule.PrintDateHeadingFont.Size", PrintDateHeadingFont.Size)
            PreferencesCVP.SetValue("Schedule.PrintDateHeadingFont.Bold", IIf(PrintDateHeadingFont.Bold, "TRUE", "FALSE"))
            PreferencesCVP.SetValue("Schedule.PrintDateHeadingFont.Italic", IIf(PrintDateHeadingFont.Italic, "TRUE", "FALSE"))
            PreferencesCVP.SetValue("Schedule.PrintDateHeadingFont.Underline", IIf(PrintDateHeadingFont.Underline, "TRUE", "FALSE"))

            PreferencesCVP.SetValue("Schedule.PrintHeaderFont.Name", PrintHeaderFont.Name)
            PreferencesCVP.SetValue("Schedule.PrintHeaderFont.Size", PrintHeaderFont.Size)
            PreferencesCVP.SetValue("Schedule.PrintHeaderFont.Bold", IIf(PrintHeaderFont.Bold, "TRUE", "FALSE"))
            PreferencesCVP.SetValue("Schedule.PrintHeaderFont.Italic", IIf(PrintHeaderFont.Italic, "TRUE", "FALSE"))
            PreferencesCVP.SetValue("Schedule.PrintHeaderFont.Underline", IIf(PrintHeaderFont.Underline, "TRUE", "FALSE"))

            PreferencesCVP.SetValue("Schedule.PrintFooterFont.Name", PrintFooterFont.Name)
            PreferencesCVP.SetValue("Schedule.PrintFooterFont.Size", PrintFooterFont.Size)
            PreferencesCVP.SetValue("Schedule.PrintFooterFont.Bold", IIf(PrintFooterFont.Bold, "TRUE", "FALSE"))
            PreferencesCVP.SetValue("Schedule.PrintFooterFont.Italic", IIf(PrintFooterFont.Italic, "TRUE", "FALSE"))
            PreferencesCVP.SetValue("Schedule.PrintFooterFont.Underline", IIf(PrintFooterFont.Underline, "TRUE", "FALSE"))

            ' The condition is constant, so the colour branch always runs and the empty Else never
            ' does.
            If True Then
                ' Colours are stored as ToArgb integers, alpha included. For example, opaque white
                ' is stored as -1.
                PreferencesCVP.SetValue("Schedule.WorkingHourBackgroundStyle.BackColor", CType(Me.UiColorButtonDay.SelectedColor, System.Drawing.Color).ToArgb())

                PreferencesCVP.SetValue("Schedule.NonWorkingHourBackgroundStyle.BackColor", CType(Me.UiColorButtonDayNon.SelectedColor, System.Drawing.Color).ToArgb())

                PreferencesCVP.SetValue("Schedule.WeekDaysBackgroundStyle.BackColor", CType(Me.UiColorButtonWeek.SelectedColor, System.Drawing.Color).ToArgb())
                PreferencesCVP.SetValue("Schedule.MonthDaysFormatStyle.BackColor", CType(Me.UiColorButtonMonth.SelectedColor, System.Drawing.Color).ToArgb())
                PreferencesCVP.SetValue("Schedule.AlternatingMonthDaysFormatStyle.BackColor", CType(Me.UiColorButtonMonthAlt.SelectedColor, System.Drawing.Color).ToArgb())

            Else

            End If

            PreferencesCVP.SetValue("Schedule.WorkStartTime", CType(Me.clcStartTime.Value, Date).TimeOfDay.TotalMinutes)
            PreferencesCVP.SetValue("Schedule.WorkEndTime", CType(Me.clcEndTime.Value, Date).TimeOfDay.TotalMinutes)

            ' Hide-time and hide-icon-and-text are separate flags, each written from its own
            ' checkbox.
            PreferencesCVP.SetValue("Schedule.HideTime", IIf(Me.UiChkHideTime.Checked, "TRUE", "FALSE"))
            PreferencesCVP.SetValue("Schedule.RowHeight", Me.uitbarAppointmentHeight.Value)
            PreferencesCVP.SetValue("Schedule.HideIconAndText", IIf(Me.UiChkHideIconAndText.Checked, "TRUE", "FALSE"))

            PreferencesCVP.SetValue("Calendar.AutoRefresh", IIf(Me.chkAutoRefresh.Checked, "TRUE", "FALSE"))
            ' A trackbar value of 0 is stored as 0.5, so the lowest position means a half-minute
            ' refresh. Any other position is stored as whole minutes, such as 3 for three minutes.
            PreferencesCVP.SetValue("Calendar.AutoRefreshMinutes", IIf(Me.uitbarTimerInterval.Value = 0, 0.5, Me.uitbarTimerInterval.Value))

            PreferencesCVP.SetValue("Schedule.UniquePanelsPosition", IIf(Me.chkUniquePanelsPosition.Checked, "TRUE", "FALSE"))

            ' Each invitation option is a separate flag. The accepted and tentative colour flags
            ' are saved apart from the colours themselves.
            PreferencesCVP.SetValue("Calendar.ACTInvitationAlwaysShow", IIf(Me.chkInvitationShow.Checked, "TRUE", "FALSE"))
            PreferencesCVP.SetValue("Calendar.ACTInvitationAlwaysAccept", IIf(chkInvitationAccept.Checked, "TRUE", "FALSE"))
            PreferencesCVP.SetValue("Calendar.ACTInvitationStatus", IIf(chkInvitationStatus.Checked, "TRUE", "FALSE"))
            PreferencesCVP.SetValue("Calendar.ACTInvitationAccepted", IIf(Me.ChkInvitationAcceptedColor.Checked, "TRUE", "FALSE"))
            PreferencesCVP.SetValue("Calendar.ACTInvitationTentative", IIf(Me.ChkInvitationTentativeColor.Checked, "TRUE", "FALSE"))

            ' The invitation colours are read from the preview labels' BackColor rather than from
            ' colour buttons.
            PreferencesCVP.SetValue("Calendar.ACTInvitationAcceptedColor", CType(Me.lblBkgAcceptedColor.BackColor, System.Drawing.Color).ToArgb())
            PreferencesCVP.SetValue("Calendar.ACTInvitationTentativeColor", CType(Me.lblBkgTentativeColor.BackColor, System.Drawing.Color).ToArgb())

        Catch ex As Exception
            ' A failure here skips the remaining settings in this block only. Everything already
            ' written stays in PreferencesCVP.
            LogError.Write(ex, "SavePreferences")

        End Try

        ' Raised after both blocks whatever they logged, so listeners cannot tell from the event
        ' alone whether every setting was saved.
        RaiseEvent PreferencesSaved()

    End Sub


End Class
