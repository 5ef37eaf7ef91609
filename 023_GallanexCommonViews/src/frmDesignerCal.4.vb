' Copies the calendar designer form's control states into persistent storage when the user saves.
' SavePreferences writes calendar fields onto the drEntityProject row, stores most options as
' "TRUE"/"FALSE" strings through PreferencesCVP and database-scoped keys through
' PreferencesToolkit, and writes several DataSets to XML files whose paths PreferencesCVP
' supplies. For the chosen multiple-column mode, the method first renumbers SortID in that mode's
' rules table to follow the order in lstOrder, and then writes the table out. The work is split
' into two independent guarded blocks, and PreferencesSaved is raised after both have finished,
' including when they caught and logged an exception.
Imports Act.Framework
Imports Act.Framework.Views
Imports Act.Shared
Imports Act.UI
Imports Gallanex.Common.Classes.Objects
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.UI
Imports Gallanex.Common.Utilities
Imports Gallanex.UI.Designer
Imports Janus.Windows.FilterEditor
Imports Janus.Windows.GridEX
Imports Janus.Windows.Schedule
Imports Janus.Windows.GridEX.Design

Partial Public Class frmDesignerCal
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex

    ''' <summary>
    ''' Returns nothing, so callers learn that saving finished by handling PreferencesSaved. An
    ''' exception skips only the rest of the block it happens in. For example, a failure while
    ''' writing the Google XML file skips the column-mode saves that follow it, but the schedule and
    ''' font settings in the second block are still written.
    ''' </summary>
    Public Sub SavePreferences()
        ' This outer block covers the entity-project row, the general calendar switches, the
        ' activity-tracking keys, the timeline tiers and the multiple-column designer, up to the
        ' day-column count. All of these share the one catch that is labelled ColumnDesigner.
        Try
            ' Errors in this inner block are caught and logged; the preference writes
            ' below still run.
            Try
                ' Checked.ToString gives "True" or "False", and ToUpper turns that into "TRUE" or
                ' "FALSE", the same literals that the PreferencesCVP writes use. The same checkbox
                ' also feeds the database-scoped ActivityTracking.Switch key further down.
                drEntityProject.Item("CalendarSwitch") = (chkProjectMasterSwitch.Checked.ToString.ToUpper)
                drEntityProject.Item("CalendarDataEntryForm") = (cboDataEntry.Text)
                ' The start and end dates are stored as the combo's displayed text, not as a
                ' selected item object, so whatever text the combo shows is what gets saved.
                drEntityProject.Item("CalendarStartDate") = (cboStartDate.Text)
                drEntityProject.Item("CalendarEndDate") = (cboEndDate.Text)
                Dim Description As String = String.Empty
                ' The description always begins with the first label. The second label is appended
                ' after a ";" unless it reads "(none)". For example, "Regarding" with "(none)"
                ' gives "Regarding", and "Regarding" with "Location" gives "Regarding;Location".
                ' An empty first label with "Location" gives ";Location".
                Description &= cboLabel1.Text
                Description += IIf(cboLabel2.Text = "(none)", "", ";" & cboLabel2.Text)
                drEntityProject.Item("CalendarDescription") = (Description)
                ' AcceptChanges commits the pending edits as the row's original values, so the row
                ' and AvailViewsDataTable no longer report Modified rows. Any later GetChanges or
                ' RowState check will therefore find nothing to save.
                drEntityProject.AcceptChanges()
                AvailViewsDataTable.AcceptChanges()

            Catch ex As Exception
                Dim Description As String = ""
                ' The exception is only logged and not rethrown, so the calendar option writes
                ' below still run.
                Gallanex.Common.Utilities.LogError.Write(ex, "SavePreferences: EntityProject")
            End Try
            ' Each boolean option is stored as the string "TRUE" or "FALSE" rather than as a
            ' Boolean value.
            PreferencesCVP.SetValue("Calendar.Show.Cleared", IIf(chkShowCleared.Checked = True, "TRUE", "FALSE"))
            PreferencesCVP.SetValue("Calendar.Show.Private", IIf(chkShowPrivate.Checked = True, "TRUE", "FALSE"))
            PreferencesCVP.SetValue("Calendar.Hide.Timeless", IIf(chkHideTimeless.Checked = True, "TRUE", "FALSE"))
            PreferencesCVP.SetValue("Calendar.Show.OutlookTasks", IIf(chkShowOutlookTasks.Checked = True, "TRUE", "FALSE"))
            PreferencesCVP.SetValue("Calendar.Panels.Filter.Locked", IIf(chkLockFilterPanels.Checked = True, "TRUE", "FALSE"))
            PreferencesCVP.SetValue("Calendar.Color.UseACTColors", IIf(chkUseACTColors.Checked = True, "TRUE", "FALSE"))
            PreferencesCVP.SetValue("Calendar.UseGradientFill", IIf(UiChkGradientFill.Checked = True, "TRUE", "FALSE"))

            ' A failure while saving the views table is logged, and the remaining settings are
            ' still written. An empty table is a failed load (a load always adds the built-in
            ' views) and is not written over the user's file.
            Try
                If AvailViewsDataTable.Rows.Count > 0 Then PreferencesToolkit.SaveModulesDataSet(HostFramework, AvailViewsDataTable)
            Catch ex As Exception
                Gallanex.Common.Utilities.LogError.Write(ex, "SavePreferences: SaveSubEntitiesDataSet")
            End Try

            ' These keys are prefixed with HostFramework.CurrentDatabase, so each database keeps
            ' its own activity-tracking switches. If CurrentDatabase yields "Sales", the key
            ' becomes "Sales.ActivityTracking.Switch".
            PreferencesToolkit.SetValue(HostFramework.CurrentDatabase & ".ActivityTracking.Switch", chkProjectMasterSwitch.Checked.ToString.ToUpper)
            PreferencesToolkit.SetValue(HostFramework.CurrentDatabase & ".ActivityTracking.Switch.Calendar", chkProjectMasterSwitchCalendar.Checked.ToString.ToUpper)
            PreferencesToolkit.SetValue(HostFramework.CurrentDatabase & ".ActivityTracking.Switch.Timeline", chkProjectMasterSwitchTimeLine.Checked.ToString.ToUpper)
            PreferencesToolkit.SetValue(HostFramework.CurrentDatabase & ".ActivityTracking.Switch.Timeline.HideCore", chkProjectMasterSwitchTimeLineHide.Checked.ToString.ToUpper)

            ' When no custom table is selected, nothing is written, so this method leaves whatever
            ' value that key already held.
            If cboCustomTables.SelectedItem IsNot Nothing Then
                PreferencesToolkit.SetValue(HostFramework.CurrentDatabase & ".ActivityTracking.CustomTable", CType(cboCustomTables.SelectedItem, Act.Framework.CustomEntities.CustomEntityDescriptor).DisplayName)
            End If
            ' Unlike the custom table, each group combo writes an empty string when its selection
            ' is not a field descriptor, for example when nothing is selected. That means clearing
            ' a group also clears its stored key. Group 1 uses the key suffix "Group1", while
            ' groups 2 to 4 use "cboGroup2" through "cboGroup4", so code that reads these keys
            ' must use exactly these strings.
            If TypeOf (cboGroup1.SelectedItem) Is Act.Framework.CustomEntities.CustomEntityFieldDescriptor Then
                PreferencesToolkit.SetValue(HostFramework.CurrentDatabase & ".ActivityTracking.Switch.Timeline.Group1", CType(cboGroup1.SelectedItem, Act.Framework.CustomEntities.CustomEntityFieldDescriptor).DisplayName)
            Else
                PreferencesToolkit.SetValue(HostFramework.CurrentDatabase & ".ActivityTracking.Switch.Timeline.Group1", String.Empty)
            End If
            If TypeOf (cboGroup2.SelectedItem) Is Act.Framework.CustomEntities.CustomEntityFieldDescriptor Then
                PreferencesToolkit.SetValue(HostFramework.CurrentDatabase & ".ActivityTracking.Switch.Timeline.cboGroup2", CType(cboGroup2.SelectedItem, Act.Framework.CustomEntities.CustomEntityFieldDescriptor).DisplayName)
            Else
                PreferencesToolkit.SetValue(HostFramework.CurrentDatabase & ".ActivityTracking.Switch.Timeline.cboGroup2", String.Empty)
            End If
            If TypeOf (cboGroup3.SelectedItem) Is Act.Framework.CustomEntities.CustomEntityFieldDescriptor Then
                PreferencesToolkit.SetValue(HostFramework.CurrentDatabase & ".ActivityTracking.Switch.Timeline.cboGroup3", CType(cboGroup3.SelectedItem, Act.Framework.CustomEntities.CustomEntityFieldDescriptor).DisplayName)
            Else
                PreferencesToolkit.SetValue(HostFramework.CurrentDatabase & ".ActivityTracking.Switch.Timeline.cboGroup3", String.Empty)
            End If
            If TypeOf (cboGroup4.SelectedItem) Is Act.Framework.CustomEntities.CustomEntityFieldDescriptor Then
                PreferencesToolkit.SetValue(HostFramework.CurrentDatabase & ".ActivityTracking.Switch.Timeline.cboGroup4", CType(cboGroup4.SelectedItem, Act.Framework.CustomEntities.CustomEntityFieldDescriptor).DisplayName)
            Else
                PreferencesToolkit.SetValue(HostFramework.CurrentDatabase & ".ActivityTracking.Switch.Timeline.cboGroup4", String.Empty)
            End If

            ' Timeline settings follow. An interval is written only when its combo has a
            ' selection, using the item's ToString. When no selection exists, the stored interval
            ' is left unchanged.
            PreferencesCVP.SetValue("Calendar.AutoAdjustTimeline", IIf(chkAutoAdjustTimeline.Checked = True, "TRUE", "FALSE"))
            If cboTimescaleTiers.SelectedItem IsNot Nothing Then
                PreferencesCVP.SetValue("Timeline.TimescaleTiers", cboTimescaleTiers.SelectedItem.ToString)
            End If
            ' CInt rounds a fractional value to the nearest whole number, with halves going to the
            ' even number: 2.5 becomes 2 and 3.5 becomes 4. The tier counts below are passed
            ' without CInt.
            PreferencesCVP.SetValue("Timeline.IntervalSize", CInt(nudSize.Value))
            PreferencesCVP.SetValue("Timeline.RowHeight", CInt(nudHeight.Value))

            If cboTopTierInterval.SelectedItem IsNot Nothing Then
                PreferencesCVP.SetValue("Timeline.TopTier.Interval", cboTopTierInterval.SelectedItem.ToString)
            End If
            PreferencesCVP.SetValue("Timeline.TopTier.Count", nudTopTierCount.Value)
            If cboTopTierFormat.SelectedItem IsNot Nothing Then
                ' The cast requires the selected item to be a TimeLineComboItem. Any other item
                ' type throws InvalidCastException, which the outer catch logs, and every
                ' remaining write in the first block is then skipped. With no selection, the
                ' literal "Default" is stored instead.
                PreferencesCVP.SetValue("Timeline.TopTier.CustomFormat", CType(cboTopTierFormat.SelectedItem, TimeLineComboItem).Value)
            Else
                PreferencesCVP.SetValue("Timeline.TopTier.CustomFormat", "Default")
            End If
            If cboMiddleTierInterval.SelectedItem IsNot Nothing Then
                PreferencesCVP.SetValue("Timeline.MiddleTier.Interval", cboMiddleTierInterval.SelectedItem.ToString)
            End If
            PreferencesCVP.SetValue("Timeline.MiddleTier.Count", nudMiddleTierCount.Value)
            If cboMiddleTierFormat.SelectedItem IsNot Nothing Then
                PreferencesCVP.SetValue("Timeline.MiddleTier.CustomFormat", CType(cboMiddleTierFormat.SelectedItem, TimeLineComboItem).Value)
            Else
                PreferencesCVP.SetValue("Timeline.MiddleTier.CustomFormat", "Default")
            End If
            If cboBottomTierInterval.SelectedItem IsNot Nothing Then
                PreferencesCVP.SetValue("Timeline.BottomTier.Interval", cboBottomTierInterval.SelectedItem.ToString)
            End If
            PreferencesCVP.SetValue("Timeline.BottomTier.Count", nudBottomTierCount.Value)
            If cboBottomTierFormat.SelectedItem IsNot Nothing Then
                PreferencesCVP.SetValue("Timeline.BottomTier.CustomFormat", CType(cboBottomTierFormat.SelectedItem, TimeLineComboItem).Value)
            Else
                PreferencesCVP.SetValue("Timeline.BottomTier.CustomFormat", "Default")
            End If


            ' Only the All radio writes "FALSE" here. The User, Resource, Type and Priority radios
            ' write their own mode names further down, after the Google data is saved. If no radio
            ' is checked, Calendar.MultipleColumns is not written.
            If UiRadioAll.Checked = True Then
                PreferencesCVP.SetValue("Calendar.MultipleColumns", "FALSE")
            End If

            If uiChkColumnsOnMonthly.Checked = True Then
                PreferencesCVP.SetValue("Calendar.MultipleColumns.Monthly", "TRUE")
            Else
                PreferencesCVP.SetValue("Calendar.MultipleColumns.Monthly", "FALSE")
            End If

            If uiChkColumnsTaskListFilter.Checked Then
                PreferencesCVP.SetValue("Calendar.MultipleColumns.TaskList.Filter", "TRUE")
            Else
                PreferencesCVP.SetValue("Calendar.MultipleColumns.TaskList.Filter", "FALSE")
            End If

            ' The Google calendar DataSet is written on every save, whatever column mode is
            ' chosen. WriteSchema embeds the table schema in the file, so reading it back
            ' recreates the columns and their types.
            oDSCalendarGoogle.WriteXml(PreferencesCVP.xmlFileNameCalendarGoogle, XmlWriteMode.WriteSchema)

            ' Renumbering walks lstOrder in display order and gives consecutive SortIDs to
            ' matching rule rows. For example, with items A, B, C and rows keyed C and A, A gets 0
            ' and C gets 1. B has no row, so it uses no number. Rows whose key matches no item
            ' keep their old SortID.
            If UiRadioUser.Checked = True Then
                PreferencesCVP.SetValue("Calendar.MultipleColumns", "USER")
                Dim SortID As Integer = 0
                For Each oObject As ObjectNamed In lstOrder.Items
                    For Each drRow As DataRow In odsAvailUsers.Tables("Rules").Rows
                        If (oObject.Value).ToString = drRow("KEY").ToString Then
                            drRow("SortID") = SortID
                            SortID += 1
                        End If
                    Next
                Next
                ' The user rules are written only in User mode, so SortID changes made to other
                ' rule tables in this mode are not saved.
                odsAvailUsers.WriteXml(PreferencesCVP.xmlFileNameCalendarAvailUsers, XmlWriteMode.WriteSchema)
            End If

            If UiRadioResources.Checked = True Then
                PreferencesCVP.SetValue("Calendar.MultipleColumns", "RESOURCE")
                Dim SortID As Integer = 0
                For Each oObject As ObjectNamed In lstOrder.Items
                    For Each drRow As DataRow In odsResouces.Tables("Rules").Rows
                        ' A resource row matches either the plain item value or that value
                        ' followed by ".res". For example, item value "42" matches the KEY "42" or
                        ' the KEY "42.res". Because Or does not short-circuit, both comparisons
                        ' are always evaluated.
                        If (oObject.Value).ToString = drRow("KEY").ToString Or (oObject.Value).ToString & ".res" = drRow("KEY").ToString Then
                            drRow("SortID") = SortID
                            SortID += 1
                        End If
                    Next
                Next
                ' The target file depends on the stored ResourceSet.Switch value, not on any
                ' control in this method. The comparison is case-sensitive, so any value other
                ' than exactly "TRUE" sends the resources to the plain resources file.
                If PreferencesCVP.GetValue("ResourceSet.Switch") = "TRUE" Then
                    odsResouces.WriteXml(PreferencesCVP.xmlFileNameCalendarResourcesSets, XmlWriteMode.WriteSchema)
                Else
                    odsResouces.WriteXml(PreferencesCVP.xmlFileNameCalendarResources, XmlWriteMode.WriteSchema)
                End If
            End If

            If UiRadioType.Checked = True Then
                PreferencesCVP.SetValue("Calendar.MultipleColumns", "TYPE")
                Dim SortID As Integer = 0
                For Each oObject As ObjectNamed In lstOrder.Items
                    For Each drRow As DataRow In odsTypes.Tables("Rules").Rows
                        ' Type rules match on Column2 rather than KEY. The priority section below
                        ' does the same.
                        If (oObject.Value).ToString = drRow("Column2").ToString Then
                            drRow("SortID") = SortID
                            SortID += 1
                        End If
                    Next
                Next
                odsTypes.WriteXml(PreferencesCVP.xmlFileNameCalendarTypes, XmlWriteMode.WriteSchema)
            End If

            If UiRadioPriorityName.Checked = True Then
                PreferencesCVP.SetValue("Calendar.MultipleColumns", "PRIORITYNAME")
                Dim SortID As Integer = 0
                For Each oObject As ObjectNamed In lstOrder.Items
                    For Each drRow As DataRow In odsPriorities.Tables("Rules").Rows
                        If (oObject.Value).ToString = drRow("Column2").ToString Then
                            drRow("SortID") = SortID
                            SortID += 1
                        End If
                    Next
                Next
                odsPriorities.WriteXml(PreferencesCVP.xmlFileNameCalendarPriorities, XmlWriteMode.WriteSchema)
            End If

            ' These three settings are written in every column mode. The day-column count is
            ' stored as the string form of numDayColums.Value.
            PreferencesCVP.SetValue("Calendar.DisplayUnAssignedColumn", IIf(UiChkDisplayUnAssignedColumn.Checked = True, "TRUE", "FALSE"))
            PreferencesCVP.SetValue("Calendar.MultipleResources", IIf(UiChkDisplayMultipleResources.Checked = True, "TRUE", "FALSE"))
            PreferencesCVP.SetValue("Calendar.DayColumns", numDayColums.Value.ToString)
        Catch exxx As Exception
            Gallanex.Common.Utilities.LogError.Write(exxx, "SavePreferences:ColumnDesigner")
        End Try


        ' This second block is independent of the first, so the schedule, font, colour and
        ' invitation settings are saved even after the first block has logged an exception.
        Try
            PreferencesCVP.SetValue("Schedule.StopMouseDrag", IIf(chkAppointmentStopDrag.Checked, "TRUE", "FALSE"))
            PreferencesCVP.SetValue("Schedule.MouseDoubleClick", IIf(chkMouseDoubleClick.Checked, "TRUE", "FALSE"))
            PreferencesCVP.SetValue("Schedule.MouseDrag", IIf(chkMouseDrag.Checked, "TRUE", "FALSE"))
            ' The selected activity type is passed as the SelectedItem object itself rather than
            ' as its text. With no selection, that object is Nothing.
            PreferencesCVP.SetValue("Schedule.MouseDoubleClickActivityType", cboMouseDoubleClick.SelectedItem)
            PreferencesCVP.SetValue("Schedule.MouseDragActivityType", cboMouseDrag.SelectedItem)
            PreferencesCVP.SetValue("Calendar.AllowDrop", IIf(chkAllowDrop.Checked, "TRUE", "FALSE"))
            PreferencesCVP.SetValue("Calendar.BoldDatesMode", IIf(chkBolden.Checked, "TRUE", "FALSE"))
            PreferencesCVP.SetValue("Calendar.WeekNumbers", IIf(chkWeekNumbers.Checked, "TRUE", "FALSE"))

            ' A checked box stores "FREE", and an unchecked box stores "SCHEDULE".
            PreferencesCVP.SetValue("Calendar.SelectionStyle", IIf(chkSelectionStyle.Checked, "FREE", "SCHEDULE"))

            PreferencesCVP.SetValue("Schedule.WorkWeek.Monday", IIf(chkMonday.Checked, "TRUE", "FALSE"))
            PreferencesCVP.SetValue("Schedule.WorkWeek.Tuesday", IIf(chkTuesday.Checked, "TRUE", "FALSE"))
            PreferencesCVP.SetValue("Schedule.WorkWeek.Wednesday", IIf(chkWednesday.Checked, "TRUE", "FALSE"))
            PreferencesCVP.SetValue("Schedule.WorkWeek.Thursday", IIf(chkThursday.Checked, "TRUE", "FALSE"))
            PreferencesCVP.SetValue("Schedule.WorkWeek.Friday", IIf(chkFriday.Checked, "TRUE", "FALSE"))
            PreferencesCVP.SetValue("Schedule.WorkWeek.Saturday", IIf(chkSaturday.Checked, "TRUE", "FALSE"))
            PreferencesCVP.SetValue("Schedule.WorkWeek.Sunday", IIf(chkSunday.Checked, "TRUE", "FALSE"))
            ' The first day and the first week are stored as positions in their lists, not as
            ' their text. Reordering the combo items therefore changes what the stored numbers
            ' mean.
            PreferencesCVP.SetValue("Calendar.FirstDayOfWeek", cboFirstDay.SelectedIndex.ToString)
            PreferencesCVP.SetValue("Calendar.FirstWeekOfyear", cboFirstWeek.SelectedIndex.ToString)
            ' Work hours are stored as minutes after midnight. A start time of 08:30 is saved as
            ' 510, and an end time of 17:15 as 1035.
            PreferencesCVP.SetValue("Schedule.WorkStartTime", clcStartTime.Value.TimeOfDay.TotalMinutes)
            PreferencesCVP.SetValue("Schedule.WorkEndTime", clcEndTime.Value.TimeOfDay.TotalMinutes)
            ' The day start and end hours are also stored as list positions, so they depend on the
            ' order of cboDayStartHour and cboDayEndHour.
            PreferencesCVP.SetValue("Schedule.DayStartTime", cboDayStartHour.SelectedIndex.ToString)
            PreferencesCVP.SetValue("Schedule.DayEndTime", cboDayEndHour.SelectedIndex.ToString)
            If radBtn12.Checked Then
                PreferencesCVP.SetValue("Schedule.TimeFormat", "12")
            Else
                PreferencesCVP.SetValue("Schedule.TimeFormat", "24")
            End If

            PreferencesCVP.SetValue("Schedule.RowHeight", CInt(CStr(uitbarAppointmentHeight.Value)))
            ' Slider positions 0 to 5 map to interval names from five minutes up to sixty minutes.
            ' A value outside that range matches no Case, and no interval is written.
            Select Case uitbarTimeIncrements.Value

                Case 0 : PreferencesCVP.SetValue("Schedule.Interval", "FiveMinutes")
                Case 1 : PreferencesCVP.SetValue("Schedule.Interval", "TenMinutes")
                Case 2 : PreferencesCVP.SetValue("Schedule.Interval", "FifteenMinutes")
                Case 3 : PreferencesCVP.SetValue("Schedule.Interval", "TwentyMinutes")
                Case 4 : PreferencesCVP.SetValue("Schedule.Interval", "ThirtyMinutes")
                Case 5 : PreferencesCVP.SetValue("Schedule.Interval", "SixtyMinutes")

            End Select
            ' The hour format is saved as the SelectedIndex of cboHourFormat, so it too depends on
            ' the order of that combo's items.
            PreferencesCVP.SetValue("Calendar.HourFormat", cboHourFormat.SelectedIndex.ToString)
            If radBtn12.Checked Then
                PreferencesCVP.SetValue("Schedule.TimeFormat", "TwelveHours")
            Else
                PreferencesCVP.SetValue("Schedule.TimeFormat", "TwentyFourHours")
            End If
            ' The all-day banner height slider supplies the maximum number of all-day rows. The
            ' number of weeks shown in month view comes from its own slider.
            PreferencesCVP.SetValue("Schedule.MaxAllDayRows", uitbarBannerHeight.Value.ToString)
            PreferencesCVP.SetValue("Schedule.Month.NumberofWeeks", uitbarNumberOfWeeks.Value.ToString)
            PreferencesCVP.SetValue("Schedule.CompressWeenEnds", IIf(chkCompressWeenEnds.Checked, "TRUE", "FALSE"))
            ' Each font field is saved as five keys: name, size, bold, italic and underline. Size
            ' is the font's point size, so it can be fractional, such as 9.75. Whatever reads
            ' these keys must rebuild the font from all five.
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
            PreferencesCVP.SetValue("Schedule.SuperTooltip.Switch", IIf(uichkUseSuperTooltips.Checked, "TRUE", "FALSE"))
            PreferencesCVP.SetValue("Schedule.SuperTooltip.SwitchStandard", IIf(uichkUseSuperTooltipsStanard.Checked, "TRUE", "FALSE"))
            PreferencesCVP.SetValue("Schedule.SuperTooltip.SwitchExtended", IIf(uichkUseSuperTooltipsExtened.Checked, "TRUE", "FALSE"))
            ' The tooltip body font and footer font follow the same five-key pattern. The three
            ' tooltip switches above it decide whether the tooltips are used at all.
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
            ' The print fonts for day, week, month, date heading, header and footer use the same
            ' five-key pattern under Schedule.Print...Font.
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

            Dim DayColorsEnabled As Boolean = True

            ' Colours are stored as Color.ToArgb integers. Opaque white is saved as -1, and opaque
            ' black as -16777216.
            PreferencesCVP.SetValue("Schedule.WorkingHourBackgroundStyle.BackColor", UiColorButtonDay.SelectedColor.ToArgb)
            PreferencesCVP.SetValue("Schedule.NonWorkingHourBackgroundStyle.BackColor", UiColorButtonDayNon.SelectedColor.ToArgb)

            PreferencesCVP.SetValue("Schedule.WeekDaysBackgroundStyle.BackColor", UiColorButtonWeek.SelectedColor.ToArgb)

            PreferencesCVP.SetValue("Schedule.MonthDaysFormatStyle.BackColor", UiColorButtonMonth.SelectedColor.ToArgb)
            PreferencesCVP.SetValue("Schedule.AlternatingMonthDaysFormatStyle.BackColor", UiColorButtonMonthAlt.SelectedColor.ToArgb)
            PreferencesCVP.SetValue("Schedule.WorkStartTime", clcStartTime.Value.TimeOfDay.TotalMinutes)
            PreferencesCVP.SetValue("Schedule.WorkEndTime", clcEndTime.Value.TimeOfDay.TotalMinutes)
            PreferencesCVP.SetValue("Schedule.HideTime", IIf(UiChkHideTime.Checked, "TRUE", "FALSE"))
            PreferencesCVP.SetValue("Schedule.RowHeight", uitbarAppointmentHeight.Value)

            PreferencesCVP.SetValue("Schedule.HideIconAndText", IIf(UiChkHideIconAndText.Checked, "TRUE", "FALSE"))
            PreferencesCVP.SetValue("Schedule.UniquePanelsPosition", IIf(chkUniquePanelsPosition.Checked, "TRUE", "FALSE"))

            ' The invitation options are stored as "TRUE" or "FALSE" strings. The accepted and
            ' tentative colours are taken from the labels' BackColor and saved as ARGB integers,
            ' in the same way as the background colours above.
            PreferencesCVP.SetValue("Calendar.ACTInvitationAlwaysShow", IIf(chkInvitationShow.Checked, "TRUE", "FALSE"))
            PreferencesCVP.SetValue("Calendar.ACTInvitationAlwaysAccept", IIf(chkInvitationAccept.Checked, "TRUE", "FALSE"))
            PreferencesCVP.SetValue("Calendar.ACTInvitationStatus", IIf(chkInvitationStatus.Checked, "TRUE", "FALSE"))
            PreferencesCVP.SetValue("Calendar.ACTInvitationAccepted", IIf(ChkInvitationAcceptedColor.Checked, "TRUE", "FALSE"))
            PreferencesCVP.SetValue("Calendar.ACTInvitationTentative", IIf(ChkInvitationTentativeColor.Checked, "TRUE", "FALSE"))
            PreferencesCVP.SetValue("Calendar.ACTInvitationAcceptedColor", lblBkgAcceptedColor.BackColor.ToArgb)
            PreferencesCVP.SetValue("Calendar.ACTInvitationTentativeColor", lblBkgTentativeColor.BackColor.ToArgb)
        Catch ex As Exception
            ' Like the other catches, this one logs the exception without rethrowing it, so
            ' control always reaches the event below.
            Gallanex.Common.Utilities.LogError.Write(ex, "SavePreferences")

        End Try
        ' Raised once after both blocks. Listeners cannot tell from the event whether any part of
        ' the save failed and was only logged.
        RaiseEvent PreferencesSaved()
    End Sub

End Class
