' Gathers the settings shown on the calendar designer form and stores them in several places.
' Project-level calendar fields go into the entity project row. Most display options go to
' PreferencesCVP as string keys. Activity-tracking switches go to PreferencesToolkit under keys
' prefixed with the current database name. Several DataSets (available views, the Google calendar
' set, and the user, resource, type and priority column rules) are written out as files.
' SavePreferences runs two separate outer Try blocks: a failure in the column-designer half skips
' the rest of that half, but the appointment, font and colour half still runs. PreferencesSaved is
' raised after both halves have been tried.
#Region " Imports "

Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Classes.Objects
Imports Gallanex.Common.Classes.CustomControls

Imports Act.Framework.Utilities
Imports Act.Framework.CustomEntities
Imports Act.Framework.MutableEntities
Imports Act.Framework.AppointmentTypes

Imports Janus.Windows.GridEX

Imports System.Data
Imports System.ComponentModel
Imports System.Data.SqlClient

#End Region

Partial Public Class frmDesignerCal
    Inherits FormGallanex

    ''' <summary>
    ''' Writes every preference the form edits, with no return value and no rethrow, so callers
    ''' learn nothing about failures except through the error log. The PreferencesSaved event fires
    ''' afterwards, even when some writes were logged as failed. Values are read straight from the
    ''' controls, so the form must already hold the state the user intends to keep.
    ''' </summary>
    Public Sub SavePreferences()

        ' This outer Try covers the project row, calendar filters, timeline, column-designer
        ' ordering and the Google calendar file. An exception after the inner Try blocks, such as
        ' a failed XML write, skips every later write in this block up to the logging at the end.
        Try

            ' Any failure while writing the project row is caught and logged here so the rest of
            ' the preferences still save.
            Try
                ' Checked.ToString.ToUpper yields "TRUE" or "FALSE", the same spelling the IIf
                ' calls below produce, so readers of these values can compare against one pair of
                ' strings.
                drEntityProject("CalendarSwitch") = chkProjectMasterSwitch.Checked.ToString.ToUpper
                drEntityProject("CalendarDataEntryForm") = cboDataEntry.Text
                drEntityProject("CalendarStartDate") = cboStartDate.Text
                drEntityProject("CalendarEndDate") = cboEndDate.Text

                ' The description is built from one or two label choices joined by a semicolon.
                ' For example, "Subject" and "Location" give "Subject;Location". If the second box
                ' shows "(none)", only "Subject" is stored. If the second box text is empty
                ' instead, the result is "Subject;" with a trailing separator.
                Dim sDescription As String = String.Empty
                sDescription += cboLabel1.Text
                sDescription += IIf(cboLabel2.Text = "(none)", "", ";" + cboLabel2.Text)
                drEntityProject("CalendarDescription") = sDescription

                ' AcceptChanges commits the pending edits so the row and the views table report
                ' RowState Unchanged. A later RejectChanges can no longer undo them, and anything
                ' that looks for modified rows will find none.
                drEntityProject.AcceptChanges()
                AvailViewsDataTable.AcceptChanges()
            Catch ex As Exception
                Dim sMessage As String = ""
                ' The tag identifies this inner block in the log, separate from the outer
                ' "SavePreferences:ColumnDesigner" entry.
                LogError.Write(ex, "SavePreferences: EntityProject")
            End Try

            ' Boolean options are stored as the strings "TRUE" and "FALSE" rather than as
            ' Booleans, so code that reads these keys has to compare text.
            PreferencesCVP.SetValue("Calendar.Show.Cleared", IIf(chkShowCleared.Checked = True, "TRUE", "FALSE"))
            PreferencesCVP.SetValue("Calendar.Show.Private", IIf(chkShowPrivate.Checked = True, "TRUE", "FALSE"))
            PreferencesCVP.SetValue("Calendar.Hide.Timeless", IIf(chkHideTimeless.Checked = True, "TRUE", "FALSE"))
            PreferencesCVP.SetValue("Calendar.Show.OutlookTasks", IIf(chkShowOutlookTasks.Checked = True, "TRUE", "FALSE"))
            PreferencesCVP.SetValue("Calendar.Panels.Filter.Locked", IIf(chkLockFilterPanels.Checked = True, "TRUE", "FALSE"))
            PreferencesCVP.SetValue("Calendar.Color.UseACTColors", IIf(chkUseACTColors.Checked = True, "TRUE", "FALSE"))
            PreferencesCVP.SetValue("Calendar.UseGradientFill", IIf(UiChkGradientFill.Checked = True, "TRUE", "FALSE"))

            Try
                ' This has its own Try so that a failed table save is logged and the activity
                ' tracking switches below are still written. An empty table is a failed load (a
                ' load always adds the built-in views) and is not written over the user's file.
                If AvailViewsDataTable.Rows.Count > 0 Then PreferencesToolkit.SaveModulesDataSet(HostFramework, AvailViewsDataTable)
            Catch ex As Exception
                LogError.Write(ex, "SavePreferences: SaveSubEntitiesDataSet")
            End Try

            ' Each of these keys is prefixed with HostFramework.CurrentDatabase, so every database
            ' keeps its own switches. With a database named Demo, the first key becomes
            ' "Demo.ActivityTracking.Switch".
            PreferencesToolkit.SetValue(HostFramework.CurrentDatabase + ".ActivityTracking.Switch", chkProjectMasterSwitch.Checked.ToString.ToUpper)
            PreferencesToolkit.SetValue(HostFramework.CurrentDatabase + ".ActivityTracking.Switch.Calendar", chkProjectMasterSwitchCalendar.Checked.ToString.ToUpper)
            PreferencesToolkit.SetValue(HostFramework.CurrentDatabase + ".ActivityTracking.Switch.Timeline", chkProjectMasterSwitchTimeLine.Checked.ToString.ToUpper)
            PreferencesToolkit.SetValue(HostFramework.CurrentDatabase + ".ActivityTracking.Switch.Timeline.HideCore", chkProjectMasterSwitchTimeLineHide.Checked.ToString.ToUpper)

            ' The custom table is remembered by its DisplayName, not by an object. When nothing is
            ' selected no write happens, so the previously stored table name stays in place.
            If cboCustomTables.SelectedItem IsNot Nothing Then PreferencesToolkit.SetValue(HostFramework.CurrentDatabase + ".ActivityTracking.CustomTable", CType(cboCustomTables.SelectedItem, CustomEntityDescriptor).DisplayName)

            ' Only a real field descriptor is stored, by DisplayName. Any other selection,
            ' including Nothing or a placeholder item, writes String.Empty and clears the grouping
            ' level. The same rule repeats for the four group boxes, though only the first key
            ' uses "Group1" while the others embed the combo names "cboGroup2" to "cboGroup4".
            If TypeOf cboGroup1.SelectedItem Is CustomEntityFieldDescriptor Then
                PreferencesToolkit.SetValue(HostFramework.CurrentDatabase + ".ActivityTracking.Switch.Timeline.Group1", CType(CType(cboGroup1.SelectedItem, CustomEntityFieldDescriptor), MutableEntityFieldDescriptor).DisplayName)
            Else
                PreferencesToolkit.SetValue(HostFramework.CurrentDatabase + ".ActivityTracking.Switch.Timeline.Group1", String.Empty)
            End If
            If TypeOf cboGroup2.SelectedItem Is CustomEntityFieldDescriptor Then
                PreferencesToolkit.SetValue(HostFramework.CurrentDatabase + ".ActivityTracking.Switch.Timeline.cboGroup2", CType(CType(cboGroup2.SelectedItem, CustomEntityFieldDescriptor), MutableEntityFieldDescriptor).DisplayName)
            Else
                PreferencesToolkit.SetValue(HostFramework.CurrentDatabase + ".ActivityTracking.Switch.Timeline.cboGroup2", String.Empty)
            End If
            If TypeOf cboGroup3.SelectedItem Is CustomEntityFieldDescriptor Then
                PreferencesToolkit.SetValue(HostFramework.CurrentDatabase + ".ActivityTracking.Switch.Timeline.cboGroup3", CType(CType(cboGroup3.SelectedItem, CustomEntityFieldDescriptor), MutableEntityFieldDescriptor).DisplayName)
            Else
                PreferencesToolkit.SetValue(HostFramework.CurrentDatabase + ".ActivityTracking.Switch.Timeline.cboGroup3", String.Empty)
            End If
            If TypeOf cboGroup4.SelectedItem Is CustomEntityFieldDescriptor Then
                PreferencesToolkit.SetValue(HostFramework.CurrentDatabase + ".ActivityTracking.Switch.Timeline.cboGroup4", CType(CType(cboGroup4.SelectedItem, CustomEntityFieldDescriptor), MutableEntityFieldDescriptor).DisplayName)
            Else
                PreferencesToolkit.SetValue(HostFramework.CurrentDatabase + ".ActivityTracking.Switch.Timeline.cboGroup4", String.Empty)
            End If


            PreferencesCVP.SetValue("Calendar.AutoAdjustTimeline", IIf(chkAutoAdjustTimeline.Checked = True, "TRUE", "FALSE"))

            ' Tier interval keys are written only when an item is selected. An empty combo
            ' therefore leaves the earlier stored interval untouched, unlike the format keys,
            ' which fall back to "Default".
            If cboTimescaleTiers.SelectedItem IsNot Nothing Then PreferencesCVP.SetValue("Timeline.TimescaleTiers", cboTimescaleTiers.SelectedItem.ToString)
            ' Convert.ToInt32 on the Decimal from a NumericUpDown rounds to the nearest integer,
            ' with halves going to the even value. For example, 2.5 becomes 2 and 3.5 becomes 4.
            PreferencesCVP.SetValue("Timeline.IntervalSize", Convert.ToInt32(nudSize.Value))
            PreferencesCVP.SetValue("Timeline.RowHeight", Convert.ToInt32(nudHeight.Value))
            If cboTopTierInterval.SelectedItem IsNot Nothing Then PreferencesCVP.SetValue("Timeline.TopTier.Interval", cboTopTierInterval.SelectedItem.ToString)
            ' The tier counts are passed as the raw Decimal Value, without the Int32 conversion
            ' applied to size and height, so the stored text may keep a decimal form.
            PreferencesCVP.SetValue("Timeline.TopTier.Count", nudTopTierCount.Value)
            If cboTopTierFormat.SelectedItem IsNot Nothing Then
                ' Format combos hold TimeLineComboItem objects, and their Value is stored rather
                ' than the displayed text. Casting any other item type here would throw and abort
                ' the rest of this outer block.
                PreferencesCVP.SetValue("Timeline.TopTier.CustomFormat", CType(cboTopTierFormat.SelectedItem, TimeLineComboItem).Value)
            Else
                PreferencesCVP.SetValue("Timeline.TopTier.CustomFormat", "Default")
            End If

            If cboMiddleTierInterval.SelectedItem IsNot Nothing Then PreferencesCVP.SetValue("Timeline.MiddleTier.Interval", cboMiddleTierInterval.SelectedItem.ToString)
            PreferencesCVP.SetValue("Timeline.MiddleTier.Count", nudMiddleTierCount.Value)
            If cboMiddleTierFormat.SelectedItem IsNot Nothing Then
                PreferencesCVP.SetValue("Timeline.MiddleTier.CustomFormat", CType(cboMiddleTierFormat.SelectedItem, TimeLineComboItem).Value)
            Else
                PreferencesCVP.SetValue("Timeline.MiddleTier.CustomFormat", "Default")
            End If

            If cboBottomTierInterval.SelectedItem IsNot Nothing Then PreferencesCVP.SetValue("Timeline.BottomTier.Interval", cboBottomTierInterval.SelectedItem.ToString)
            PreferencesCVP.SetValue("Timeline.BottomTier.Count", nudBottomTierCount.Value)

            If cboBottomTierFormat.SelectedItem IsNot Nothing Then
                PreferencesCVP.SetValue("Timeline.BottomTier.CustomFormat", CType(cboBottomTierFormat.SelectedItem, TimeLineComboItem).Value)
            Else
                PreferencesCVP.SetValue("Timeline.BottomTier.CustomFormat", "Default")
            End If

            ' Only the "all" radio writes FALSE here. The other column modes write USER, RESOURCE,
            ' TYPE or PRIORITYNAME in their own branches below. If no radio is checked, the key
            ' keeps its previous value.
            If UiRadioAll.Checked = True Then PreferencesCVP.SetValue("Calendar.MultipleColumns", "FALSE")

            ' This flag and the task-list flag below are written whatever column mode is chosen.
            ' The Google calendar DataSet is then written to its file with its schema on every
            ' save, before the mode-specific ordering.
            If uiChkColumnsOnMonthly.Checked = True Then
                PreferencesCVP.SetValue("Calendar.MultipleColumns.Monthly", "TRUE")
            Else
                PreferencesCVP.SetValue("Calendar.MultipleColumns.Monthly", "FALSE")
            End If

            If uiChkColumnsTaskListFilter.Checked = True Then
                PreferencesCVP.SetValue("Calendar.MultipleColumns.TaskList.Filter", "TRUE")
            Else
                PreferencesCVP.SetValue("Calendar.MultipleColumns.TaskList.Filter", "FALSE")
            End If

            'Google Calendar
            oDSCalendarGoogle.WriteXml(PreferencesCVP.xmlFileNameCalendarGoogle, System.Data.XmlWriteMode.WriteSchema)

            '---------------------------Multiple Columns Users ---------------------------------------------------
            If UiRadioUser.Checked = True Then

                ' In user mode, the order the user arranged in lstOrder is copied into the SortID
                ' column of the matching "Rules" rows. Only this mode's file is rewritten.
                PreferencesCVP.SetValue("Calendar.MultipleColumns", "USER")
                ' The counter advances once per matched row, not per list item. List items with no
                ' matching row use no number, and rows not in the list keep whatever SortID they
                ' had.
                Dim i As Integer = 0
                Dim oUser As ObjectNamed
                Dim rowXRef As DataRow

                For Each oUser In lstOrder.Items

                    For Each rowXRef In odsAvailUsers.Tables("Rules").Rows

                        ' Worked example: lstOrder holds A, B, C and the rules rows have KEY B
                        ' then A. A is matched first and gets 0, B gets 1, and C matches nothing.
                        ' The comparison is between an item's Value and a DataRow field object, so
                        ' it relies on late-bound equality.
                        If oUser.Value = rowXRef("KEY") Then
                            rowXRef("SortID") = i : i = i + 1
                        End If

                    Next

                Next

                ' The file is written with its schema so that a later load can restore the column
                ' types, including SortID.
                odsAvailUsers.WriteXml(PreferencesCVP.xmlFileNameCalendarAvailUsers, XmlWriteMode.WriteSchema)
            End If

            '---------------------------Multiple Columns Resource ------------------------------------------------
            If UiRadioResources.Checked = True Then

                ' Resource mode uses the same SortID ordering scheme, but against the resources
                ' DataSet.
                PreferencesCVP.SetValue("Calendar.MultipleColumns", "RESOURCE")
                Dim i As Integer = 0
                Dim oResource As ObjectNamed
                Dim rowXRef As DataRow

                For Each oResource In lstOrder.Items

                    For Each rowXRef In odsResouces.Tables("Rules").Rows
                        ' A resource can appear as a plain key or with a ".res" suffix. For an
                        ' item "Room1", rows keyed "Room1" and "Room1.res" both match and receive
                        ' consecutive SortIDs, such as 3 and 4. The non-short-circuit Or evaluates
                        ' both comparisons every time.
                        If oResource.Value = rowXRef("KEY") Or
                        oResource.Value + ".res" = rowXRef("KEY") Then
                            rowXRef("SortID") = i : i = i + 1
                        End If
                    Next

                Next
                ' The same ordered DataSet goes to one of two files depending on the
                ' "ResourceSet.Switch" preference. Switching that preference later makes the other
                ' file's order apply.
                If PreferencesCVP.GetValue("ResourceSet.Switch") = "TRUE" Then
                    odsResouces.WriteXml(PreferencesCVP.xmlFileNameCalendarResourcesSets, XmlWriteMode.WriteSchema)
                Else
                    odsResouces.WriteXml(PreferencesCVP.xmlFileNameCalendarResources, XmlWriteMode.WriteSchema)
                End If
            End If

            '---------------------------Multiple Columns Type  ---------------------------------------------------
            If UiRadioType.Checked = True Then
                ' Type mode matches list items against the "Column2" field of each rule row
                ' instead of "KEY". Otherwise the numbering works as in user mode.
                PreferencesCVP.SetValue("Calendar.MultipleColumns", "TYPE")
                Dim i As Integer = 0
                Dim oActivityType As ObjectNamed
                Dim rowXRef As DataRow

                For Each oActivityType In lstOrder.Items

                    For Each rowXRef In odsTypes.Tables("Rules").Rows

                        If oActivityType.Value = rowXRef("Column2") Then
                            rowXRef("SortID") = i : i = i + 1
                        End If

                    Next

                Next
                odsTypes.WriteXml(PreferencesCVP.xmlFileNameCalendarTypes, XmlWriteMode.WriteSchema)

            End If

            '---------------------------Multiple Columns Priority  ---------------------------------------------------
            If UiRadioPriorityName.Checked = True Then
                ' Priority mode also matches on "Column2" and numbers matched rows in list order
                ' before writing the priorities file.
                PreferencesCVP.SetValue("Calendar.MultipleColumns", "PRIORITYNAME")
                Dim i As Integer = 0
                Dim oPriority As ObjectNamed
                Dim rowXRef As DataRow

                For Each oPriority In lstOrder.Items

                    For Each rowXRef In odsPriorities.Tables("Rules").Rows

                        If oPriority.Value = rowXRef("Column2") Then
                            rowXRef("SortID") = i : i = i + 1
                        End If

                    Next

                Next
                odsPriorities.WriteXml(PreferencesCVP.xmlFileNameCalendarPriorities, XmlWriteMode.WriteSchema)


            End If

            ' These two flags sit after the mode-specific writes. An exception in any file write
            ' above means they are not saved on that call.
            PreferencesCVP.SetValue("Calendar.DisplayUnAssignedColumn", IIf(UiChkDisplayUnAssignedColumn.Checked = True, "TRUE", "FALSE"))
            PreferencesCVP.SetValue("Calendar.MultipleResources", IIf(UiChkDisplayMultipleResources.Checked = True, "TRUE", "FALSE"))

        Catch ex As Exception
            ' A single log entry covers every failure in this outer block that the inner Try
            ' blocks did not catch.
            LogError.Write(ex, "SavePreferences:ColumnDesigner")
        End Try

        ' This second block is independent of the first, so appointment, calendar, font and colour
        ' settings are still written when the column-designer half has failed.
        Try

            '---------------------------Appointments  --------------------------------------------------------------

            PreferencesCVP.SetValue("Schedule.StopMouseDrag", IIf(chkAppointmentStopDrag.Checked = True, "TRUE", "FALSE"))

            PreferencesCVP.SetValue("Schedule.MouseDoubleClick", IIf(chkMouseDoubleClick.Checked = True, "TRUE", "FALSE"))
            PreferencesCVP.SetValue("Schedule.MouseDrag", IIf(chkMouseDrag.Checked = True, "TRUE", "FALSE"))
            ' The activity type names come from SelectedItem through CStr, so the stored value is
            ' whatever that item converts to as text.
            PreferencesCVP.SetValue("Schedule.MouseDoubleClickActivityType", CStr(cboMouseDoubleClick.SelectedItem))
            PreferencesCVP.SetValue("Schedule.MouseDragActivityType", CStr(cboMouseDrag.SelectedItem))
            PreferencesCVP.SetValue("Calendar.AllowDrop", IIf(chkAllowDrop.Checked = True, "TRUE", "FALSE"))
            PreferencesCVP.SetValue("Calendar.BoldDatesMode", IIf(chkBolden.Checked = True, "TRUE", "FALSE"))
            PreferencesCVP.SetValue("Calendar.WeekNumbers", IIf(chkWeekNumbers.Checked = True, "TRUE", "FALSE"))
            ' The selection style has no Boolean form: a checked box stores "FREE" and an
            ' unchecked one stores "SCHEDULE".
            PreferencesCVP.SetValue("Calendar.SelectionStyle", IIf(chkSelectionStyle.Checked = True, "FREE", "SCHEDULE"))

            '---------------------------Calendar----------------------------------------------------
            '---------------------------Work Week---------------------------------------------------

            PreferencesCVP.SetValue("Schedule.WorkWeek.Monday", IIf(chkMonday.Checked = True, "TRUE", "FALSE"))
            PreferencesCVP.SetValue("Schedule.WorkWeek.Tuesday", IIf(chkTuesday.Checked = True, "TRUE", "FALSE"))
            PreferencesCVP.SetValue("Schedule.WorkWeek.Wednesday", IIf(chkWednesday.Checked = True, "TRUE", "FALSE"))
            PreferencesCVP.SetValue("Schedule.WorkWeek.Thursday", IIf(chkThursday.Checked = True, "TRUE", "FALSE"))
            PreferencesCVP.SetValue("Schedule.WorkWeek.Friday", IIf(chkFriday.Checked = True, "TRUE", "FALSE"))
            PreferencesCVP.SetValue("Schedule.WorkWeek.Saturday", IIf(chkSaturday.Checked = True, "TRUE", "FALSE"))
            PreferencesCVP.SetValue("Schedule.WorkWeek.Sunday", IIf(chkSunday.Checked = True, "TRUE", "FALSE"))

            ' These store the combo positions, not day names. For example, the third entry is
            ' stored as "2". With nothing selected, the stored value is "-1".
            PreferencesCVP.SetValue("Calendar.FirstDayOfWeek", cboFirstDay.SelectedIndex.ToString)
            PreferencesCVP.SetValue("Calendar.FirstWeekOfyear", cboFirstWeek.SelectedIndex.ToString)

            ' Work hours are kept as minutes since midnight. For example, 8:30 AM gives
            ' TimeOfDay.TotalMinutes 510, stored as "510", and 5:00 PM gives "1020". The same two
            ' keys are written again, with the same values, near the end of this block.
            PreferencesCVP.SetValue("Schedule.WorkStartTime", CStr(clcStartTime.Value.TimeOfDay.TotalMinutes()))
            PreferencesCVP.SetValue("Schedule.WorkEndTime", CStr(clcEndTime.Value.TimeOfDay.TotalMinutes()))

            ' The day start and end store SelectedIndex, not an hour value, so the stored number
            ' only means something relative to the order of the combo's items.
            PreferencesCVP.SetValue("Schedule.DayStartTime", cboDayStartHour.SelectedIndex.ToString)
            PreferencesCVP.SetValue("Schedule.DayEndTime", cboDayEndHour.SelectedIndex.ToString)

            If radBtn12.Checked = True Then
                PreferencesCVP.SetValue("Schedule.TimeFormat", "12")
            Else
                PreferencesCVP.SetValue("Schedule.TimeFormat", "24")
            End If

            PreferencesCVP.SetValue("Schedule.RowHeight", CStr(uitbarAppointmentHeight.Value))

            ' Trackbar positions 0 to 5 map to interval names. For example, position 2 stores
            ' "FifteenMinutes". A value outside 0 to 5 matches no Case, and the key keeps its
            ' earlier value.
            Select Case uitbarTimeIncrements.Value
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

            ' The hour format is also stored by combo position rather than by text.
            PreferencesCVP.SetValue("Calendar.HourFormat", cboHourFormat.SelectedIndex.ToString)

            ' The time format key written earlier in this block as "12" or "24" is written again
            ' here with "TwelveHours" or "TwentyFourHours".
            If radBtn12.Checked = True Then
                PreferencesCVP.SetValue("Schedule.TimeFormat", "TwelveHours")
            Else
                PreferencesCVP.SetValue("Schedule.TimeFormat", "TwentyFourHours")
            End If

            ' Trackbar values are stored as their integer text, so the banner height, for example,
            ' stores "3" for position 3.
            PreferencesCVP.SetValue("Schedule.MaxAllDayRows", uitbarBannerHeight.Value.ToString)
            PreferencesCVP.SetValue("Schedule.Month.NumberofWeeks", uitbarNumberOfWeeks.Value.ToString)


            PreferencesCVP.SetValue("Schedule.CompressWeenEnds", IIf(chkCompressWeenEnds.Checked = True, "TRUE", "FALSE"))

            ' Each font is split into five keys: name, size, and three style flags. CStr formats
            ' the size using the current culture, so 8.25 may be stored as "8,25" on a machine
            ' using a decimal comma.
            PreferencesCVP.SetValue("Schedule.DayViewFont.Name", DayViewFont.Name)
            PreferencesCVP.SetValue("Schedule.DayViewFont.Size", CStr(DayViewFont.Size))
            PreferencesCVP.SetValue("Schedule.DayViewFont.Bold", CStr(IIf(DayViewFont.Bold = True, "TRUE", "FALSE")))
            PreferencesCVP.SetValue("Schedule.DayViewFont.Italic", CStr(IIf(DayViewFont.Italic = True, "TRUE", "FALSE")))
            PreferencesCVP.SetValue("Schedule.DayViewFont.Underline", CStr(IIf(DayViewFont.Underline = True, "TRUE", "FALSE")))

            PreferencesCVP.SetValue("Schedule.DayFont.Name", DayFont.Name)
            PreferencesCVP.SetValue("Schedule.DayFont.Size", CStr(DayFont.Size))
            PreferencesCVP.SetValue("Schedule.DayFont.Bold", CStr(IIf(DayFont.Bold = True, "TRUE", "FALSE")))
            PreferencesCVP.SetValue("Schedule.DayFont.Italic", CStr(IIf(DayFont.Italic = True, "TRUE", "FALSE")))
            PreferencesCVP.SetValue("Schedule.DayFont.Underline", CStr(IIf(DayFont.Underline = True, "TRUE", "FALSE")))

            PreferencesCVP.SetValue("Schedule.WeekFont.Name", WeekFont.Name)
            PreferencesCVP.SetValue("Schedule.WeekFont.Size", CStr(WeekFont.Size))
            PreferencesCVP.SetValue("Schedule.WeekFont.Bold", CStr(IIf(WeekFont.Bold = True, "TRUE", "FALSE")))
            PreferencesCVP.SetValue("Schedule.WeekFont.Italic", CStr(IIf(WeekFont.Italic = True, "TRUE", "FALSE")))
            PreferencesCVP.SetValue("Schedule.WeekFont.Underline", CStr(IIf(WeekFont.Underline = True, "TRUE", "FALSE")))

            PreferencesCVP.SetValue("Schedule.MonthFont.Name", MonthFont.Name)
            PreferencesCVP.SetValue("Schedule.MonthFont.Size", CStr(MonthFont.Size))
            PreferencesCVP.SetValue("Schedule.MonthFont.Bold", CStr(IIf(MonthFont.Bold = True, "TRUE", "FALSE")))
            PreferencesCVP.SetValue("Schedule.MonthFont.Italic", CStr(IIf(MonthFont.Italic = True, "TRUE", "FALSE")))
            PreferencesCVP.SetValue("Schedule.MonthFont.Underline", CStr(IIf(MonthFont.Underline = True, "TRUE", "FALSE")))


            ' The standard and extended tooltip switches are saved independently of the main
            ' switch, so either can hold "TRUE" while the main switch holds "FALSE".
            PreferencesCVP.SetValue("Schedule.SuperTooltip.Switch", CStr(IIf(uichkUseSuperTooltips.Checked = True, "TRUE", "FALSE")))
            PreferencesCVP.SetValue("Schedule.SuperTooltip.SwitchStandard", CStr(IIf(uichkUseSuperTooltipsStanard.Checked = True, "TRUE", "FALSE")))
            PreferencesCVP.SetValue("Schedule.SuperTooltip.SwitchExtended", CStr(IIf(uichkUseSuperTooltipsExtened.Checked = True, "TRUE", "FALSE")))

            PreferencesCVP.SetValue("Schedule.SuperTooltipFont.Name", TooltipFont.Name)
            PreferencesCVP.SetValue("Schedule.SuperTooltipFont.Size", CStr(TooltipFont.Size))
            PreferencesCVP.SetValue("Schedule.SuperTooltipFont.Bold", CStr(IIf(TooltipFont.Bold = True, "TRUE", "FALSE")))
            PreferencesCVP.SetValue("Schedule.SuperTooltipFont.Italic", CStr(IIf(TooltipFont.Italic = True, "TRUE", "FALSE")))
            PreferencesCVP.SetValue("Schedule.SuperTooltipFont.Underline", CStr(IIf(TooltipFont.Underline = True, "TRUE", "FALSE")))

            PreferencesCVP.SetValue("Schedule.SuperTooltipFooterFont.Name", TooltipFooterFont.Name)
            PreferencesCVP.SetValue("Schedule.SuperTooltipFooterFont.Size", CStr(TooltipFooterFont.Size))
            PreferencesCVP.SetValue("Schedule.SuperTooltipFooterFont.Bold", CStr(IIf(TooltipFooterFont.Bold = True, "TRUE", "FALSE")))
            PreferencesCVP.SetValue("Schedule.SuperTooltipFooterFont.Italic", CStr(IIf(TooltipFooterFont.Italic = True, "TRUE", "FALSE")))
            PreferencesCVP.SetValue("Schedule.SuperTooltipFooterFont.Underline", CStr(IIf(TooltipFooterFont.Underline = True, "TRUE", "FALSE")))


            'Printing
            PreferencesCVP.SetValue("Schedule.PrintDayFont.Name", PrintDayFont.Name)
            PreferencesCVP.SetValue("Schedule.PrintDayFont.Size", CStr(PrintDayFont.Size))
            PreferencesCVP.SetValue("Schedule.PrintDayFont.Bold", CStr(IIf(PrintDayFont.Bold = True, "TRUE", "FALSE")))
            PreferencesCVP.SetValue("Schedule.PrintDayFont.Italic", CStr(IIf(PrintDayFont.Italic = True, "TRUE", "FALSE")))
            PreferencesCVP.SetValue("Schedule.PrintDayFont.Underline", CStr(IIf(PrintDayFont.Underline = True, "TRUE", "FALSE")))
            PreferencesCVP.SetValue("Schedule.PrintWeekFont.Name", PrintWeekFont.Name)
            PreferencesCVP.SetValue("Schedule.PrintWeekFont.Size", CStr(PrintWeekFont.Size))
            PreferencesCVP.SetValue("Schedule.PrintWeekFont.Bold", CStr(IIf(PrintWeekFont.Bold = True, "TRUE", "FALSE")))
            PreferencesCVP.SetValue("Schedule.PrintWeekFont.Italic", CStr(IIf(PrintWeekFont.Italic = True, "TRUE", "FALSE")))
            PreferencesCVP.SetValue("Schedule.PrintWeekFont.Underline", CStr(IIf(PrintWeekFont.Underline = True, "TRUE", "FALSE")))
            PreferencesCVP.SetValue("Schedule.PrintMonthFont.Name", PrintMonthFont.Name)
            PreferencesCVP.SetValue("Schedule.PrintMonthFont.Size", CStr(PrintMonthFont.Size))
            PreferencesCVP.SetValue("Schedule.PrintMonthFont.Bold", CStr(IIf(PrintMonthFont.Bold = True, "TRUE", "FALSE")))
            PreferencesCVP.SetValue("Schedule.PrintMonthFont.Italic", CStr(IIf(PrintMonthFont.Italic = True, "TRUE", "FALSE")))
            PreferencesCVP.SetValue("Schedule.PrintMonthFont.Underline", CStr(IIf(PrintMonthFont.Underline = True, "TRUE", "FALSE")))
            PreferencesCVP.SetValue("Schedule.PrintDateHeadingFont.Name", PrintDateHeadingFont.Name)
            PreferencesCVP.SetValue("Schedule.PrintDateHeadingFont.Size", CStr(PrintDateHeadingFont.Size))
            PreferencesCVP.SetValue("Schedule.PrintDateHeadingFont.Bold", CStr(IIf(PrintDateHeadingFont.Bold = True, "TRUE", "FALSE")))
            PreferencesCVP.SetValue("Schedule.PrintDateHeadingFont.Italic", CStr(IIf(PrintDateHeadingFont.Italic = True, "TRUE", "FALSE")))
            PreferencesCVP.SetValue("Schedule.PrintDateHeadingFont.Underline", CStr(IIf(PrintDateHeadingFont.Underline = True, "TRUE", "FALSE")))
            PreferencesCVP.SetValue("Schedule.PrintHeaderFont.Name", PrintHeaderFont.Name)
            PreferencesCVP.SetValue("Schedule.PrintHeaderFont.Size", CStr(PrintHeaderFont.Size))
            PreferencesCVP.SetValue("Schedule.PrintHeaderFont.Bold", CStr(IIf(PrintHeaderFont.Bold = True, "TRUE", "FALSE")))
            PreferencesCVP.SetValue("Schedule.PrintHeaderFont.Italic", CStr(IIf(PrintHeaderFont.Italic = True, "TRUE", "FALSE")))
            PreferencesCVP.SetValue("Schedule.PrintHeaderFont.Underline", CStr(IIf(PrintHeaderFont.Underline = True, "TRUE", "FALSE")))
            PreferencesCVP.SetValue("Schedule.PrintFooterFont.Name", PrintFooterFont.Name)
            PreferencesCVP.SetValue("Schedule.PrintFooterFont.Size", CStr(PrintFooterFont.Size))
            PreferencesCVP.SetValue("Schedule.PrintFooterFont.Bold", CStr(IIf(PrintFooterFont.Bold = True, "TRUE", "FALSE")))
            PreferencesCVP.SetValue("Schedule.PrintFooterFont.Italic", CStr(IIf(PrintFooterFont.Italic = True, "TRUE", "FALSE")))
            PreferencesCVP.SetValue("Schedule.PrintFooterFont.Underline", CStr(IIf(PrintFooterFont.Underline = True, "TRUE", "FALSE")))

            '----------------Daily View--------------------------------------------------------
            PreferencesCVP.SetValue("Schedule.WorkingHourBackgroundStyle.BackColor", UiColorButtonDay.SelectedColor.ToArgb)
            ' Background colours are stored as ToArgb integers, including alpha. For example,
            ' opaque white is stored as -1, because its ARGB value FFFFFFFF read as a signed Int32
            ' is -1.
            PreferencesCVP.SetValue("Schedule.NonWorkingHourBackgroundStyle.BackColor", UiColorButtonDayNon.SelectedColor.ToArgb)

            '----------------Weekly View-------------------------------------------------------
            PreferencesCVP.SetValue("Schedule.WeekDaysBackgroundStyle.BackColor", UiColorButtonWeek.SelectedColor.ToArgb)


            '----------------Monthly View-----------------------------------------------------
            PreferencesCVP.SetValue("Schedule.MonthDaysFormatStyle.BackColor", UiColorButtonMonth.SelectedColor.ToArgb)
            PreferencesCVP.SetValue("Schedule.AlternatingMonthDaysFormatStyle.BackColor", UiColorButtonMonthAlt.SelectedColor.ToArgb)

            '---------------------------Calendar----------------------------------------------------
            PreferencesCVP.SetValue("Schedule.WorkStartTime", CStr(clcStartTime.Value.TimeOfDay.TotalMinutes()))
            PreferencesCVP.SetValue("Schedule.WorkEndTime", CStr(clcEndTime.Value.TimeOfDay.TotalMinutes()))
            ' The work times and row height written here repeat the values already written above
            ' from the same controls, so both writes store identical data.
            PreferencesCVP.SetValue("Schedule.HideTime", CStr(IIf(UiChkHideTime.Checked = True, "TRUE", "FALSE")))
            PreferencesCVP.SetValue("Schedule.RowHeight", CStr(uitbarAppointmentHeight.Value))
            PreferencesCVP.SetValue("Schedule.HideIconAndText", CStr(IIf(UiChkHideIconAndText.Checked = True, "TRUE", "FALSE")))

            PreferencesCVP.SetValue("Schedule.UniquePanelsPosition", CStr(IIf(chkUniquePanelsPosition.Checked = True, "TRUE", "FALSE")))

            ' > 9.1 ACT Invitations and Meetings
            PreferencesCVP.SetValue("Calendar.ACTInvitationAlwaysShow", IIf(chkInvitationShow.Checked = True, "TRUE", "FALSE"))
            ' The invitation colours below are read from the BackColor of the preview labels, not
            ' from a colour picker. Whatever colour those labels display is the value stored as an
            ' ARGB integer.
            PreferencesCVP.SetValue("Calendar.ACTInvitationAlwaysAccept", IIf(chkInvitationAccept.Checked = True, "TRUE", "FALSE"))
            PreferencesCVP.SetValue("Calendar.ACTInvitationStatus", IIf(chkInvitationStatus.Checked = True, "TRUE", "FALSE"))
            PreferencesCVP.SetValue("Calendar.ACTInvitationAccepted", IIf(ChkInvitationAcceptedColor.Checked = True, "TRUE", "FALSE"))
            PreferencesCVP.SetValue("Calendar.ACTInvitationTentative", IIf(ChkInvitationTentativeColor.Checked = True, "TRUE", "FALSE"))
            PreferencesCVP.SetValue("Calendar.ACTInvitationAcceptedColor", lblBkgAcceptedColor.BackColor.ToArgb)
            PreferencesCVP.SetValue("Calendar.ACTInvitationTentativeColor", lblBkgTentativeColor.BackColor.ToArgb)


        Catch ex As Exception
            ' Failures anywhere in the second block are logged under this plain tag, which
            ' distinguishes them from the column-designer block.
            LogError.Write(ex, "SavePreferences")
        End Try

        ' The event is raised after both Try blocks, whether or not they logged errors, so
        ' handlers cannot assume every value was saved.
        RaiseEvent PreferencesSaved()
    End Sub

End Class
