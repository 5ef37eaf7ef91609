' LoadPreferences fills the calendar designer's controls and font fields from stored preference
' strings, read mostly through PreferencesCVP and, for task tracking, through PreferencesToolkit.
' The work is split into two Try blocks. The first loads the resource, priority, type, user,
' module and Google data sets and sets up the multiple-columns group. The second sets up timeline,
' mouse, work-week, time, font, colour, task-tracking and invitation settings. Because of this
' split, a failure in the columns part is logged and the rest still loads. Most flags count as on
' only for the exact string TRUE, and the method attaches the column-ordering and radio event
' handlers as its very last step.
Imports Gallanex.Common.Utilities

Partial Public Class frmDesignerCal
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex

    ''' <summary>
    ''' Reads only stored preferences and host data; it writes controls, the data set fields, the
    ''' font fields and sDescriptionMembers, and saves nothing back.
    ''' </summary>
    Public Sub LoadPreferences()

        ' Any exception here skips the rest of this block, leaving the remaining column controls
        ' at their current values, but the second block below still runs.
        Try
            'Modules
            AvailViewsDataTable = PreferencesToolkit.LoadModulesDataSet(HostFramework)

            ' The four activity data sets are loaded through the shared Activities helpers, each
            ' from the XML file name held in PreferencesCVP and with the host framework passed in.
            odsResouces = Gallanex.Common.Classes.Activities.LoadCalendarResourcesFromXML(HostFramework, PreferencesCVP.xmlFileNameCalendarResources)
            odsPriorities = Gallanex.Common.Classes.Activities.LoadCalendarPrioritiesFromXML(HostFramework, PreferencesCVP.xmlFileNameCalendarPriorities)
            odsTypes = Gallanex.Common.Classes.Activities.LoadActivityTypesFromXML(HostFramework, PreferencesCVP.xmlFileNameCalendarTypes, True)
            odsAvailUsers = Gallanex.Common.Classes.Activities.LoadCalendarAvailUsersFromXML(HostFramework, PreferencesCVP.xmlFileNameCalendarAvailUsers)
            ' Unlike the four loads above, the Google data set comes from this form's own loader
            ' and takes only the file name.
            oDSCalendarGoogle = LoadCalendarGoogleFromXML(PreferencesCVP.xmlFileNameCalendarGoogle)

            CreateHolidayColors()


            ' Only the exact string TRUE checks the box; an empty, missing or differently cased
            ' value leaves it unchecked.
            If PreferencesCVP.GetValue("Calendar.Show.Cleared") = "TRUE" Then chkShowCleared.Checked = True Else chkShowCleared.Checked = False
            If PreferencesCVP.GetValue("Calendar.Show.Private") = "TRUE" Then chkShowPrivate.Checked = True Else chkShowPrivate.Checked = False
            If PreferencesCVP.GetValue("Calendar.Hide.Timeless") = "TRUE" Then chkHideTimeless.Checked = True Else chkHideTimeless.Checked = False
            If PreferencesCVP.GetValue("Calendar.Show.OutlookTasks") = "TRUE" Then chkShowOutlookTasks.Checked = True Else chkShowOutlookTasks.Checked = False
            If PreferencesCVP.GetValue("Calendar.Panels.Filter.Locked") = "TRUE" Then chkLockFilterPanels.Checked = True Else chkLockFilterPanels.Checked = False

            If PreferencesCVP.GetValue("Calendar.Color.UseACTColors") = "TRUE" Then chkUseACTColors.Checked = True Else chkUseACTColors.Checked = False
            ' This default is inverted: every value except FALSE, including an empty one, checks
            ' the box. The CheckState result becomes a Boolean because Unchecked is 0 and Checked
            ' is 1.
            UiChkGradientFill.Checked = IIf(PreferencesCVP.GetValue("Calendar.UseGradientFill") = "FALSE", System.Windows.Forms.CheckState.Unchecked, System.Windows.Forms.CheckState.Checked)
            ' Runs after oDSCalendarGoogle has been assigned above, so the Google calendar binding
            ' sees the freshly loaded data set.
            BindGoogleCalendar()
            'Multiple Columns

            If PreferencesCVP.GetValue("Calendar.MultipleColumns.Monthly") = "TRUE" Then uiChkColumnsOnMonthly.Checked = True Else uiChkColumnsOnMonthly.Checked = False
            If PreferencesCVP.GetValue("Calendar.MultipleColumns.TaskList.Filter") = "TRUE" Then uiChkColumnsTaskListFilter.Checked = True Else uiChkColumnsTaskListFilter.Checked = False
            ' The column mode selects one radio and decides whether the order list and its move
            ' buttons are usable. FALSE and any unknown value both fall back to the All radio with
            ' ordering disabled. Only USER enables the user colour button; for example, RESOURCE
            ' checks the resources radio and enables lstOrder and both move buttons but disables
            ' UiColorButtonUsers.
            Select Case PreferencesCVP.GetValue("Calendar.MultipleColumns")
                Case "FALSE"
                    Me.UiRadioAll.Checked = True
                    Me.lstOrder.Enabled = False
                    Me.uiBtnColumnsMoveUp.Enabled = False
                    Me.uiBtnColumnsMoveDown.Enabled = False
                    Me.UiColorButtonUsers.Enabled = False
                Case "USER"
                    Me.UiRadioUser.Checked = True
                    Me.lstOrder.Enabled = True
                    Me.uiBtnColumnsMoveUp.Enabled = True
                    Me.uiBtnColumnsMoveDown.Enabled = True
                    Me.UiColorButtonUsers.Enabled = True
                Case "RESOURCE"
                    Me.UiRadioResources.Checked = True
                    Me.lstOrder.Enabled = True
                    Me.uiBtnColumnsMoveUp.Enabled = True
                    Me.uiBtnColumnsMoveDown.Enabled = True
                    Me.UiColorButtonUsers.Enabled = False
                Case "TYPE"
                    Me.UiRadioType.Checked = True
                    Me.lstOrder.Enabled = True
                    Me.uiBtnColumnsMoveUp.Enabled = True
                    Me.uiBtnColumnsMoveDown.Enabled = True
                    Me.UiColorButtonUsers.Enabled = False
                Case "PRIORITYNAME"
                    Me.UiRadioPriorityName.Checked = True
                    Me.lstOrder.Enabled = True
                    Me.uiBtnColumnsMoveUp.Enabled = True
                    Me.uiBtnColumnsMoveDown.Enabled = True
                    Me.UiColorButtonUsers.Enabled = False
                Case Else
                    Me.UiRadioAll.Checked = True
                    Me.lstOrder.Enabled = False
                    Me.uiBtnColumnsMoveUp.Enabled = False
                    Me.uiBtnColumnsMoveDown.Enabled = False
                    Me.UiColorButtonUsers.Enabled = False
            End Select

            ' IIf evaluates both branches and returns Object, which is converted back to Boolean
            ' for Checked; only TRUE gives True.
            Me.UiChkDisplayUnAssignedColumn.Checked = IIf(PreferencesCVP.GetValue("Calendar.DisplayUnAssignedColumn") = "TRUE", True, False)
            Me.UiChkDisplayMultipleResources.Checked = IIf(PreferencesCVP.GetValue("Calendar.MultipleResources") = "TRUE", True, False)

            ' Called after the mode radio has been checked above, so the list is filled with that
            ' mode already selected.
            LoadListBoxOrder()

        Catch ex As Exception
            ' The tag differs from the one in the second block's handler, so the log shows which
            ' half failed.
            LogError.Write(ex, "LoadPreferences:ColumnDesigner")
        End Try

        ' This block covers everything after the column settings; an exception anywhere in it
        ' jumps to the final logger and skips all later steps, including the handler attachment at
        ' the end.
        Try
            'End Multiple Columns

            chkAutoAdjustTimeline.Checked = IIf(PreferencesCVP.GetValue("Calendar.AutoAdjustTimeline") = "TRUE", System.Windows.Forms.CheckState.Checked, System.Windows.Forms.CheckState.Unchecked)
            ' The three drop-downs are filled before any later step that might read them.
            PopulateDropDownTimeLine()
            PopulateDropDownCustomFields()
            PopulateDropDownContactFields()


            ' The stop-drag box is independent of the mouse-drag box below; each reads its own
            ' key.
            chkAppointmentStopDrag.Checked = IIf(PreferencesCVP.GetValue("Schedule.StopMouseDrag") = "TRUE", True, False)

            chkMouseDoubleClick.Checked = IIf(PreferencesCVP.GetValue("Schedule.MouseDoubleClick") = "TRUE", True, False)
            chkMouseDrag.Checked = IIf(PreferencesCVP.GetValue("Schedule.MouseDrag") = "TRUE", True, False)
            ' The activity types come from the host framework, not from the XML file loaded into
            ' odsTypes.
            Dim activityTypes As Act.Framework.Activities.ActivityType() = HostFramework.Activities.GetActivityTypes(False)
            ' Both combos are cleared first so that calling this method again does not duplicate
            ' their entries.
            cboMouseDoubleClick.Items.Clear()
            cboMouseDrag.Items.Clear()
            Dim activitytype As Act.Framework.Activities.ActivityType
            ' Both combos receive the same names in the same order.
            For Each activitytype In activityTypes
                cboMouseDoubleClick.Items.Add(activitytype.Name)
                cboMouseDrag.Items.Add(activitytype.Name)
            Next
            ' The stored value is matched against the activity type names just added, so it only
            ' selects an entry if it equals one of those names.
            cboMouseDoubleClick.SelectedItem = PreferencesCVP.GetValue("Schedule.MouseDoubleClickActivityType")
            cboMouseDrag.SelectedItem = PreferencesCVP.GetValue("Schedule.MouseDragActivityType")
            chkAllowDrop.Checked = IIf(PreferencesCVP.GetValue("Calendar.AllowDrop") = "TRUE", True, False)

            chkBolden.Checked = IIf(PreferencesCVP.GetValue("Calendar.BoldDatesMode") = "TRUE", True, False)
            chkWeekNumbers.Checked = IIf(PreferencesCVP.GetValue("Calendar.WeekNumbers") = "TRUE", True, False)
            ' This box checks on the value FREE, not TRUE; any other stored value leaves it
            ' unchecked.
            chkSelectionStyle.Checked = IIf(PreferencesCVP.GetValue("Calendar.SelectionStyle") = "FREE", True, False)
            ' Each work-week day is a separate TRUE-gated flag; none depends on the others.
            chkMonday.Checked = IIf(PreferencesCVP.GetValue("Schedule.WorkWeek.Monday") = "TRUE", True, False)
            chkTuesday.Checked = IIf(PreferencesCVP.GetValue("Schedule.WorkWeek.Tuesday") = "TRUE", True, False)
            chkWednesday.Checked = IIf(PreferencesCVP.GetValue("Schedule.WorkWeek.Wednesday") = "TRUE", True, False)
            chkThursday.Checked = IIf(PreferencesCVP.GetValue("Schedule.WorkWeek.Thursday") = "TRUE", True, False)
            chkFriday.Checked = IIf(PreferencesCVP.GetValue("Schedule.WorkWeek.Friday") = "TRUE", True, False)
            chkSaturday.Checked = IIf(PreferencesCVP.GetValue("Schedule.WorkWeek.Saturday") = "TRUE", True, False)
            chkSunday.Checked = IIf(PreferencesCVP.GetValue("Schedule.WorkWeek.Sunday") = "TRUE", True, False)

            ' Stored digits 0 to 6 map to Sunday through Saturday; 7 and every other value,
            ' including empty, select Default.
            Select Case PreferencesCVP.GetValue("Calendar.FirstDayOfWeek")
                Case "0" : cboFirstDay.SelectedItem = Janus.Windows.Schedule.CalendarDayOfWeek.Sunday
                Case "1" : cboFirstDay.SelectedItem = Janus.Windows.Schedule.CalendarDayOfWeek.Monday
                Case "2" : cboFirstDay.SelectedItem = Janus.Windows.Schedule.CalendarDayOfWeek.Tuesday
                Case "3" : cboFirstDay.SelectedItem = Janus.Windows.Schedule.CalendarDayOfWeek.Wednesday
                Case "4" : cboFirstDay.SelectedItem = Janus.Windows.Schedule.CalendarDayOfWeek.Thursday
                Case "5" : cboFirstDay.SelectedItem = Janus.Windows.Schedule.CalendarDayOfWeek.Friday
                Case "6" : cboFirstDay.SelectedItem = Janus.Windows.Schedule.CalendarDayOfWeek.Saturday
                Case "7" : cboFirstDay.SelectedItem = Janus.Windows.Schedule.CalendarDayOfWeek.Default
                Case Else : cboFirstDay.SelectedItem = Janus.Windows.Schedule.CalendarDayOfWeek.Default
            End Select

            ' Only 0, 1 and 2 are recognised as indexes; anything else selects index 0.
            Select Case PreferencesCVP.GetValue("Calendar.FirstWeekOfyear")
                Case "0" : cboFirstWeek.SelectedIndex = 0
                Case "1" : cboFirstWeek.SelectedIndex = 1
                Case "2" : cboFirstWeek.SelectedIndex = 2
                Case Else : cboFirstWeek.SelectedIndex = 0
            End Select

            ' Indexes 0 to 3 pass straight through; any other value selects index 0.
            Select Case PreferencesCVP.GetValue("Calendar.HourFormat")
                Case "0" : cboHourFormat.SelectedIndex = 0
                Case "1" : cboHourFormat.SelectedIndex = 1
                Case "2" : cboHourFormat.SelectedIndex = 2
                Case "3" : cboHourFormat.SelectedIndex = 3
                Case Else : cboHourFormat.SelectedIndex = 0
            End Select

            ' Work start and end are stored as minutes after midnight and added to today's date.
            ' For example, 540 gives 09:00, and the empty-value defaults give 480 = 08:00 and 1020
            ' = 17:00. A non-numeric value makes CType throw and the method jumps to the final
            ' logger.
            If PreferencesCVP.GetValue("Schedule.WorkStartTime") <> String.Empty Then
                clcStartTime.Value = Date.Today.Date.AddMinutes(CType(PreferencesCVP.GetValue("Schedule.WorkStartTime"), Double))
            Else
                clcStartTime.Value = Date.Today.Date.AddMinutes(480)
            End If
            ' Same minutes-after-midnight rule as the start time.
            If PreferencesCVP.GetValue("Schedule.WorkEndTime") <> String.Empty Then
                clcEndTime.Value = Date.Today.Date.AddMinutes(CType(PreferencesCVP.GetValue("Schedule.WorkEndTime"), Double))
            Else
                clcEndTime.Value = Date.Today.Date.AddMinutes(1020)
            End If

            If PreferencesCVP.GetValue("Schedule.DayStartTime") <> String.Empty Then
                ' The stored value is used directly as an index into the combo's items, not as a
                ' clock time. An index outside the item range throws and ends this block.
                cboDayStartHour.SelectedIndex = CType(PreferencesCVP.GetValue("Schedule.DayStartTime"), Integer)
            Else
                ' Defaults are item positions 7 and 19 in the combos.
                cboDayStartHour.SelectedIndex = 7
            End If

            If PreferencesCVP.GetValue("Schedule.DayEndTime") <> String.Empty Then
                cboDayEndHour.SelectedIndex = CType(PreferencesCVP.GetValue("Schedule.DayEndTime"), Integer)
            Else
                cboDayEndHour.SelectedIndex = 19
            End If

            ' Interval names map to trackbar positions 0 to 5, from FiveMinutes to SixtyMinutes.
            ' An unrecognised name takes position 3, the TwentyMinutes slot, while an empty value
            ' leaves the trackbar where it was.
            If PreferencesCVP.GetValue("Schedule.Interval") <> String.Empty Then
                Select Case PreferencesCVP.GetValue("Schedule.Interval")
                    Case "FiveMinutes" : uitbarTimeIncrements.Value = 0
                    Case "TenMinutes" : uitbarTimeIncrements.Value = 1
                    Case "FifteenMinutes" : uitbarTimeIncrements.Value = 2
                    Case "TwentyMinutes" : uitbarTimeIncrements.Value = 3
                    Case "ThirtyMinutes" : uitbarTimeIncrements.Value = 4
                    Case "SixtyMinutes" : uitbarTimeIncrements.Value = 5
                    Case Else : uitbarTimeIncrements.Value = 3
                End Select
            End If
            ' Called whether or not the interval was read, so the label always matches the
            ' trackbar's current position.
            SetLabelTimeIncrements()

            ' An empty value leaves both radios as they are; any non-empty value other than the
            ' two 12-hour spellings selects 24-hour.
            If PreferencesCVP.GetValue("Schedule.TimeFormat") <> String.Empty Then
                'Portuguese XML Language File has '12' instead of 'TwelveHours'
                'English XML Language File has 'TwelveHours'
                If PreferencesCVP.GetValue("Schedule.TimeFormat") = "12" Or PreferencesCVP.GetValue("Schedule.TimeFormat") = "TwelveHours" Then
                    radBtn12.Checked = True
                Else
                    radBtn24.Checked = True
                End If
            End If

            If PreferencesCVP.GetValue("Schedule.HideTime") = "TRUE" Then UiChkHideTime.Checked = True Else UiChkHideTime.Checked = False
            UiChkHideIconAndText.Checked = IIf(PreferencesCVP.GetValue("Schedule.HideIconAndText") = "TRUE", True, False)

            ' Both empty and -1 leave the appointment height trackbar unchanged; other values must
            ' parse as Integer and fit the trackbar range.
            If PreferencesCVP.GetValue("Schedule.RowHeight") <> String.Empty AndAlso PreferencesCVP.GetValue("Schedule.RowHeight") <> "-1" Then
                uitbarAppointmentHeight.Value = CType(PreferencesCVP.GetValue("Schedule.RowHeight"), Integer)
            End If

            ' The banner height and number-of-weeks trackbars are only set when a value is stored.
            If PreferencesCVP.GetValue("Schedule.MaxAllDayRows") <> String.Empty Then
                uitbarBannerHeight.Value = CType(PreferencesCVP.GetValue("Schedule.MaxAllDayRows"), Integer)
            End If


            If PreferencesCVP.GetValue("Schedule.Month.NumberofWeeks") <> String.Empty Then
                uitbarNumberOfWeeks.Value = CType(PreferencesCVP.GetValue("Schedule.Month.NumberofWeeks"), Integer)
            End If

            ' TRUE-gated like the other flags; unchecked by default.
            Me.chkUniquePanelsPosition.Checked = IIf(PreferencesCVP.GetValue("Schedule.UniquePanelsPosition") = "TRUE", True, False)

            'DayViewFont Font
            If PreferencesCVP.GetValue("Schedule.DayViewFont.Size") <> String.Empty Then
                ' Only the size key gates this branch; the name is used as stored. The style is
                ' the sum of three IIf terms, where Regular is 0, Bold is 1, Italic is 2 and
                ' Underline is 4, so the sum matches a bitwise Or. For example, Bold TRUE, Italic
                ' FALSE and Underline TRUE give 1 + 0 + 4 = 5, which is Bold plus Underline.
                DayViewFont = New Font(PreferencesCVP.GetValue("Schedule.DayViewFont.Name"), CType(PreferencesCVP.GetValue("Schedule.DayViewFont.Size"), Single), _
                CType(IIf(PreferencesCVP.GetValue("Schedule.DayViewFont.Bold") = "TRUE", FontStyle.Bold, FontStyle.Regular) + _
                IIf(PreferencesCVP.GetValue("Schedule.DayViewFont.Italic") = "TRUE", FontStyle.Italic, FontStyle.Regular) + _
                IIf(PreferencesCVP.GetValue("Schedule.DayViewFont.Underline") = "TRUE", FontStyle.Underline, FontStyle.Regular), Integer), GraphicsUnit.Point)
            Else
                'make sure settings are not empty if case they delete from registry.setting
                DayViewFont = New Font("Microsoft Sans Serif", 8)
            End If

            'Day view font
            If PreferencesCVP.GetValue("Schedule.DayFont.Size") <> String.Empty Then
                ' Same construction as DayViewFont, read from the DayFont keys, with the same
                ' 8-point fallback.
                DayFont = New Font(PreferencesCVP.GetValue("Schedule.DayFont.Name"), CType(PreferencesCVP.GetValue("Schedule.DayFont.Size"), Single), _
                CType(IIf(PreferencesCVP.GetValue("Schedule.DayFont.Bold") = "TRUE", FontStyle.Bold, FontStyle.Regular) + _
                IIf(PreferencesCVP.GetValue("Schedule.DayFont.Italic") = "TRUE", FontStyle.Italic, FontStyle.Regular) + _
                IIf(PreferencesCVP.GetValue("Schedule.DayFont.Underline") = "TRUE", FontStyle.Underline, FontStyle.Regular), Integer), GraphicsUnit.Point)
            Else
                'make sure settings are not empty if case they delete from registry.setting
                DayFont = New Font("Microsoft Sans Serif", 8)
            End If


            'Week view font
            If PreferencesCVP.GetValue("Schedule.WeekFont.Size") <> String.Empty Then
                ' Same pattern for the week view keys.
                WeekFont = New Font(PreferencesCVP.GetValue("Schedule.WeekFont.Name"), CType(PreferencesCVP.GetValue("Schedule.WeekFont.Size"), Single), _
                CType(IIf(PreferencesCVP.GetValue("Schedule.WeekFont.Bold") = "TRUE", FontStyle.Bold, FontStyle.Regular) + _
                IIf(PreferencesCVP.GetValue("Schedule.WeekFont.Italic") = "TRUE", FontStyle.Italic, FontStyle.Regular) + _
                IIf(PreferencesCVP.GetValue("Schedule.WeekFont.Underline") = "TRUE", FontStyle.Underline, FontStyle.Regular), Integer), GraphicsUnit.Point)
            Else
                'make sure settings are not empty if case they delete from registry.setting
                WeekFont = New Font("Microsoft Sans Serif", 8)
            End If

            'Month view font
            If PreferencesCVP.GetValue("Schedule.MonthFont.Size") <> String.Empty Then
                ' Same pattern for the month view keys; DayFont, WeekFont and MonthFont are always
                ' assigned by this point, which the catch below relies on.
                MonthFont = New Font(PreferencesCVP.GetValue("Schedule.MonthFont.Name"), CType(PreferencesCVP.GetValue("Schedule.MonthFont.Size"), Single), _
                    CType(IIf(PreferencesCVP.GetValue("Schedule.MonthFont.Bold") = "TRUE", FontStyle.Bold, FontStyle.Regular) + _
                    IIf(PreferencesCVP.GetValue("Schedule.MonthFont.Italic") = "TRUE", FontStyle.Italic, FontStyle.Regular) + _
                    IIf(PreferencesCVP.GetValue("Schedule.MonthFont.Underline") = "TRUE", FontStyle.Underline, FontStyle.Regular), Integer), GraphicsUnit.Point)
            Else
                'make sure settings are not empty if case they delete from registry.setting
                MonthFont = New Font("Microsoft Sans Serif", 8)
            End If

            'Super tooltips
            Me.uichkUseSuperTooltips.Checked = IIf(PreferencesCVP.GetValue("Schedule.SuperTooltip.Switch") <> "FALSE", True, False)
            ' The tooltip switches use the opposite default: anything but FALSE, including an
            ' empty value, checks the box.
            Me.uichkUseSuperTooltipsStanard.Checked = IIf(PreferencesCVP.GetValue("Schedule.SuperTooltip.SwitchStandard") <> "FALSE", True, False)
            Me.uichkUseSuperTooltipsExtened.Checked = IIf(PreferencesCVP.GetValue("Schedule.SuperTooltip.SwitchExtended") <> "FALSE", True, False)
            ' The tooltip fonts have no empty-size guard, so a missing size throws here. The catch
            ' then gives all six print fonts copies of the screen fonts, even those already
            ' loaded, and the two tooltip fonts keep whatever they held before.
            Try
                'SuperTooltip footer font
                TooltipFooterFont = New Font(PreferencesCVP.GetValue("Schedule.SuperTooltipFooterFont.Name"), CType(PreferencesCVP.GetValue("Schedule.SuperTooltipFooterFont.Size"), Single), _
                                CType(IIf(PreferencesCVP.GetValue("Schedule.SuperTooltipFooterFont.Bold") = "TRUE", FontStyle.Bold, FontStyle.Regular) + _
                                IIf(PreferencesCVP.GetValue("Schedule.SuperTooltipFooterFont.Italic") = "TRUE", FontStyle.Italic, FontStyle.Regular) + _
                                IIf(PreferencesCVP.GetValue("Schedule.SuperTooltipFooterFont.Underline") = "TRUE", FontStyle.Underline, FontStyle.Regular), Integer), GraphicsUnit.Point)
                'SuperTooltip font
                TooltipFont = New Font(PreferencesCVP.GetValue("Schedule.SuperTooltipFont.Name"), CType(PreferencesCVP.GetValue("Schedule.SuperTooltipFont.Size"), Single), _
                                CType(IIf(PreferencesCVP.GetValue("Schedule.SuperTooltipFont.Bold") = "TRUE", FontStyle.Bold, FontStyle.Regular) + _
                                IIf(PreferencesCVP.GetValue("Schedule.SuperTooltipFont.Italic") = "TRUE", FontStyle.Italic, FontStyle.Regular) + _
                                IIf(PreferencesCVP.GetValue("Schedule.SuperTooltipFont.Underline") = "TRUE", FontStyle.Underline, FontStyle.Regular), Integer), GraphicsUnit.Point)

                'PrintDay view font
                If PreferencesCVP.GetValue("Schedule.PrintDayFont.Size") <> String.Empty Then
                    PrintDayFont = New Font(PreferencesCVP.GetValue("Schedule.PrintDayFont.Name"), CType(PreferencesCVP.GetValue("Schedule.PrintDayFont.Size"), Single), _
                    CType(IIf(PreferencesCVP.GetValue("Schedule.PrintDayFont.Bold") = "TRUE", FontStyle.Bold, FontStyle.Regular) + _
                    IIf(PreferencesCVP.GetValue("Schedule.PrintDayFont.Italic") = "TRUE", FontStyle.Italic, FontStyle.Regular) + _
                    IIf(PreferencesCVP.GetValue("Schedule.PrintDayFont.Underline") = "TRUE", FontStyle.Underline, FontStyle.Regular), Integer), GraphicsUnit.Point)
                Else
                    'make sure settings are not empty if case they delete from registry.setting
                    PrintDayFont = New Font("Microsoft Sans Serif", 8)
                End If

                'PrintWeek view font
                If PreferencesCVP.GetValue("Schedule.PrintWeekFont.Size") <> String.Empty Then
                    PrintWeekFont = New Font(PreferencesCVP.GetValue("Schedule.PrintWeekFont.Name"), CType(PreferencesCVP.GetValue("Schedule.PrintWeekFont.Size"), Single), _
                    CType(IIf(PreferencesCVP.GetValue("Schedule.PrintWeekFont.Bold") = "TRUE", FontStyle.Bold, FontStyle.Regular) + _
                    IIf(PreferencesCVP.GetValue("Schedule.PrintWeekFont.Italic") = "TRUE", FontStyle.Italic, FontStyle.Regular) + _
                    IIf(PreferencesCVP.GetValue("Schedule.PrintWeekFont.Underline") = "TRUE", FontStyle.Underline, FontStyle.Regular), Integer), GraphicsUnit.Point)
                Else
                    'make sure settings are not empty if case they delete from registry.setting
                    PrintWeekFont = New Font("Microsoft Sans Serif", 8)
                End If

                'PrintMonth view font
                If PreferencesCVP.GetValue("Schedule.PrintMonthFont.Size") <> String.Empty Then
                    PrintMonthFont = New Font(PreferencesCVP.GetValue("Schedule.PrintMonthFont.Name"), CType(PreferencesCVP.GetValue("Schedule.PrintMonthFont.Size"), Single), _
                        CType(IIf(PreferencesCVP.GetValue("Schedule.PrintMonthFont.Bold") = "TRUE", FontStyle.Bold, FontStyle.Regular) + _
                        IIf(PreferencesCVP.GetValue("Schedule.PrintMonthFont.Italic") = "TRUE", FontStyle.Italic, FontStyle.Regular) + _
                        IIf(PreferencesCVP.GetValue("Schedule.PrintMonthFont.Underline") = "TRUE", FontStyle.Underline, FontStyle.Regular), Integer), GraphicsUnit.Point)
                Else
                    'make sure settings are not empty if case they delete from registry.setting
                    PrintMonthFont = New Font("Microsoft Sans Serif", 8)
                End If

                'PrintDateHeading view font
                If PreferencesCVP.GetValue("Schedule.PrintDateHeadingFont.Size") <> String.Empty Then
                    PrintDateHeadingFont = New Font(PreferencesCVP.GetValue("Schedule.PrintDateHeadingFont.Name"), CType(PreferencesCVP.GetValue("Schedule.PrintDateHeadingFont.Size"), Single), _
                    CType(IIf(PreferencesCVP.GetValue("Schedule.PrintDateHeadingFont.Bold") = "TRUE", FontStyle.Bold, FontStyle.Regular) + _
                    IIf(PreferencesCVP.GetValue("Schedule.PrintDateHeadingFont.Italic") = "TRUE", FontStyle.Italic, FontStyle.Regular) + _
                    IIf(PreferencesCVP.GetValue("Schedule.PrintDateHeadingFont.Underline") = "TRUE", FontStyle.Underline, FontStyle.Regular), Integer), GraphicsUnit.Point)
                Else
                    'make sure settings are not empty if case they delete from registry.setting
                    PrintDateHeadingFont = New Font("Microsoft Sans Serif", 8)
                End If


                'PrintHeader Font
                If PreferencesCVP.GetValue("Schedule.PrintHeaderFont.Size") <> String.Empty Then
                    PrintHeaderFont = New Font(PreferencesCVP.GetValue("Schedule.PrintHeaderFont.Name"), CType(PreferencesCVP.GetValue("Schedule.PrintHeaderFont.Size"), Single), _
                    CType(IIf(PreferencesCVP.GetValue("Schedule.PrintHeaderFont.Bold") = "TRUE", FontStyle.Bold, FontStyle.Regular) + _
                    IIf(PreferencesCVP.GetValue("Schedule.PrintHeaderFont.Italic") = "TRUE", FontStyle.Italic, FontStyle.Regular) + _
                    IIf(PreferencesCVP.GetValue("Schedule.PrintHeaderFont.Underline") = "TRUE", FontStyle.Underline, FontStyle.Regular), Integer), GraphicsUnit.Point)
                Else
                    'make sure settings are not empty if case they delete from registry.setting
                    PrintHeaderFont = New Font("Microsoft Sans Serif", 8)
                End If

                'PrintFooter Font
                If PreferencesCVP.GetValue("Schedule.PrintFooterFont.Size") <> String.Empty Then
                    PrintFooterFont = New Font(PreferencesCVP.GetValue("Schedule.PrintFooterFont.Name"), CType(PreferencesCVP.GetValue("Schedule.PrintFooterFont.Size"), Single), _
                    CType(IIf(PreferencesCVP.GetValue("Schedule.PrintFooterFont.Bold") = "TRUE", FontStyle.Bold, FontStyle.Regular) + _
                    IIf(PreferencesCVP.GetValue("Schedule.PrintFooterFont.Italic") = "TRUE", FontStyle.Italic, FontStyle.Regular) + _
                    IIf(PreferencesCVP.GetValue("Schedule.PrintFooterFont.Underline") = "TRUE", FontStyle.Underline, FontStyle.Regular), Integer), GraphicsUnit.Point)
                Else
                    'make sure settings are not empty if case they delete from registry.setting
                    PrintFooterFont = New Font("Microsoft Sans Serif", 8)
                End If

            Catch ex As Exception
                ' Clone gives each print font its own Font instance instead of sharing the screen
                ' font object. The date heading, header and footer all fall back to DayFont.
                PrintDayFont = CType(DayFont.Clone, Font)
                PrintWeekFont = CType(WeekFont.Clone, Font)
                PrintMonthFont = CType(MonthFont.Clone, Font)
                PrintDateHeadingFont = CType(DayFont.Clone, Font)
                PrintHeaderFont = CType(DayFont.Clone, Font)
                PrintFooterFont = CType(DayFont.Clone, Font)
            End Try

            Try
                ' Colours are stored as signed 32-bit ARGB integers. Each button has its own Try,
                ' so one bad or empty value resets only that button to its fixed default.
                UiColorButtonDay.SelectedColor = Color.FromArgb(CType(PreferencesCVP.GetValue("Schedule.WorkingHourBackgroundStyle.BackColor"), Integer))
            Catch ex As Exception
                UiColorButtonDay.SelectedColor = Color.White
            End Try
            Try
                UiColorButtonDayNon.SelectedColor = Color.FromArgb(CType(PreferencesCVP.GetValue("Schedule.NonWorkingHourBackgroundStyle.BackColor"), Integer))
            Catch ex As Exception
                UiColorButtonDayNon.SelectedColor = Color.FromArgb(-526345)
            End Try
            Try
                UiColorButtonWeek.SelectedColor = Color.FromArgb(CType(PreferencesCVP.GetValue("Schedule.WeekDaysBackgroundStyle.BackColor"), Integer))
            Catch ex As Exception
                UiColorButtonWeek.SelectedColor = Color.White
            End Try
            Try
                UiColorButtonMonth.SelectedColor = Color.FromArgb(CType(PreferencesCVP.GetValue("Schedule.MonthDaysFormatStyle.BackColor"), Integer))
            Catch ex As Exception
                UiColorButtonMonth.SelectedColor = Color.White
            End Try
            Try
                UiColorButtonMonthAlt.SelectedColor = Color.FromArgb(CType(PreferencesCVP.GetValue("Schedule.AlternatingMonthDaysFormatStyle.BackColor"), Integer))
            Catch ex As Exception
                UiColorButtonMonthAlt.SelectedColor = Color.FromArgb(-1644826)
            End Try
            Try
                ' These three labels share one Try, so a single bad value turns all three white,
                ' including any already set from valid values.
                lblDayColor.BackColor = Color.FromArgb(CType(PreferencesCVP.GetValue("Schedule.WorkingHourBackgroundStyle.BackColor"), Integer))
                lblWeekColor.BackColor = Color.FromArgb(CType(PreferencesCVP.GetValue("Schedule.WeekDaysBackgroundStyle.BackColor"), Integer))
                lblMonthColor.BackColor = Color.FromArgb(CType(PreferencesCVP.GetValue("Schedule.MonthDaysFormatStyle.BackColor"), Integer))
            Catch ex As Exception
                lblDayColor.BackColor = Color.White
                lblWeekColor.BackColor = Color.White
                lblMonthColor.BackColor = Color.White
            End Try

            ' TRUE-gated; the key is read exactly as spelled here.
            If PreferencesCVP.GetValue("Schedule.CompressWeenEnds") = "TRUE" Then chkCompressWeenEnds.Checked = True Else chkCompressWeenEnds.Checked = False

            'Customtable data entity mapping
            cboCustomTables.DataSource = CType(Gallanex.Common.Classes.CustomSubEntity.GetCustomSubEntities(HostFramework, False, False), List(Of Object))
            ' The combo is bound to the custom sub-entity list and shows each item's Displayname;
            ' the loop below reads these items as CustomEntityDescriptor.
            cboCustomTables.DisplayMember = "Displayname"


            'Task preferences
            chkProjectMasterSwitch.Checked = IIf(PreferencesToolkit.GetValue(Me.HostFramework.CurrentDatabase & ".ActivityTracking.Switch") = "TRUE", True, False)
            ' Task-tracking keys are read through PreferencesToolkit and prefixed with the current
            ' database name, so each database keeps its own switches. For example, a database
            ' named Sales reads Sales.ActivityTracking.Switch.Calendar.
            chkProjectMasterSwitchCalendar.Checked = IIf(PreferencesToolkit.GetValue(Me.HostFramework.CurrentDatabase & ".ActivityTracking.Switch.Calendar") = "TRUE", True, False)
            chkProjectMasterSwitchTimeLine.Checked = IIf(PreferencesToolkit.GetValue(Me.HostFramework.CurrentDatabase & ".ActivityTracking.Switch.Timeline") = "TRUE", True, False)
            chkProjectMasterSwitchTimeLineHide.Checked = IIf(PreferencesToolkit.GetValue(Me.HostFramework.CurrentDatabase & ".ActivityTracking.Switch.Timeline.HideCore") = "TRUE", True, False)

            'Custom entity
            Dim cvd As Act.Framework.CustomEntities.CustomEntityDescriptor
            ' Every bound item must be a CustomEntityDescriptor; otherwise the loop throws and the
            ' method jumps to the final logger.
            For Each cvd In cboCustomTables.Items
                ' Both sides are upper-cased, so the match ignores case. The first match is
                ' selected and the loop stops; with no match, the combo keeps the selection it got
                ' from binding.
                If cvd.DisplayName.ToUpper = PreferencesToolkit.GetValue(Me.HostFramework.CurrentDatabase & ".ActivityTracking.CustomTable").ToUpper Then
                    cboCustomTables.SelectedItem = cvd
                    Exit For
                End If
            Next
            'Invitation always show
            chkInvitationShow.Checked = IIf(PreferencesCVP.GetValue("Calendar.ACTInvitationAlwaysShow") = "TRUE", True, False)
            ' The invitation show, accept and status flags are each TRUE-gated and default to
            ' unchecked.
            chkInvitationAccept.Checked = IIf(PreferencesCVP.GetValue("Calendar.ACTInvitationAlwaysAccept") = "TRUE", True, False)
            chkInvitationStatus.Checked = IIf(PreferencesCVP.GetValue("Calendar.ACTInvitationStatus") = "TRUE", True, False)

            'Accepted
            ChkInvitationAcceptedColor.Checked = IIf(PreferencesCVP.GetValue("Calendar.ACTInvitationAccepted") = "TRUE", True, False)
            ' These two boxes only record whether the accepted and tentative colours are switched
            ' on; the colours themselves are read below.
            ChkInvitationTentativeColor.Checked = IIf(PreferencesCVP.GetValue("Calendar.ACTInvitationTentative") = "TRUE", True, False)

            ' An empty value gives a fixed default ARGB colour. Unlike the background colours
            ' above, a non-numeric value is not caught here and ends the whole block.
            If PreferencesCVP.GetValue("Calendar.ACTInvitationAcceptedColor") = "" Then
                Me.lblBkgAcceptedColor.BackColor = Color.FromArgb(CType("-5512063", Integer))
            Else
                Me.lblBkgAcceptedColor.BackColor = Color.FromArgb(CType(PreferencesCVP.GetValue("Calendar.ACTInvitationAcceptedColor"), Integer))
            End If

            ' Same empty-or-parse rule as the accepted colour, with its own fixed default.
            If PreferencesCVP.GetValue("Calendar.ACTInvitationTentativeColor") = "" Then
                Me.lblBkgTentativeColor.BackColor = Color.FromArgb(CType("-786188", Integer))
            Else
                Me.lblBkgTentativeColor.BackColor = Color.FromArgb(CType(PreferencesCVP.GetValue("Calendar.ACTInvitationTentativeColor"), Integer))
            End If

            'Schedule.DescriptionMembers
            Me.sDescriptionMembers = PreferencesCVP.GetValue("Schedule.DescriptionMembers")
            ' The handlers are attached only after every control above has been set, so those
            ' load-time changes do not reach the handlers through these subscriptions. If anything
            ' earlier in this block throws, none of them is attached; all five radios share the
            ' same CheckedChanged handler.
            AddHandler lstOrder.SelectedIndexChanged, AddressOf Me.lstOrder_SelectedIndexChanged
            AddHandler UiRadioAll.CheckedChanged, AddressOf Me.UiRadio_CheckedChanged
            AddHandler UiRadioUser.CheckedChanged, AddressOf Me.UiRadio_CheckedChanged
            AddHandler UiRadioResources.CheckedChanged, AddressOf Me.UiRadio_CheckedChanged
            AddHandler UiRadioType.CheckedChanged, AddressOf Me.UiRadio_CheckedChanged
            AddHandler UiRadioPriorityName.CheckedChanged, AddressOf Me.UiRadio_CheckedChanged

        Catch ex As Exception
            ' Logged under a plain LoadPreferences tag, separate from the column-designer tag used
            ' by the first block.
            LogError.Write(ex, "LoadPreferences")
        End Try
    End Sub

End Class
