' Loads the calendar designer's saved preferences into its controls and into form-level fields
' that other parts of the class read, such as the data sets for resources, priorities, types and
' users, and the screen, print and tooltip fonts. Almost every value arrives as a string from
' PreferencesCVP, with a few per-database switches from PreferencesToolkit, and is mapped onto a
' check box, radio button, combo index, slider or color. The work sits in two outer Try blocks so
' that a failure while loading the data sets or column options does not stop the display options
' from loading. Nested Try blocks supply fallback fonts and colors when a stored value will not
' convert. The method ends by attaching the handlers for the column order list and the column mode
' radios, after every control has been given its stored state.
Imports DevExpress.XtraBars.Ribbon
Imports Janus.Windows.Schedule
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Classes
Imports Act.Framework
Imports Act.UI.ActUserLogin
Imports Gallanex.UI.Designer
Imports Act.UI
Imports Act.Framework.Activities
Imports Janus.Windows.Ribbon
Imports Janus.Windows.Schedule.Panel
Imports Janus.Windows.UI.CommandBars
Imports Act.Shared.Collections
Imports System.ComponentModel
Imports Janus.Windows.UI
Imports Janus.Windows.UI.Dock
Imports Janus.Windows.SchedulePrinting
Imports Microsoft.Win32.TaskScheduler
Imports Janus.Windows.UI.StateManagement
Imports Act.Framework.UserSetting
Imports Gallanex.Common.GridEx
Imports Act.Framework.Security
Imports Janus.Windows.TimeLine
Imports Act.UI.Core
Imports System.Runtime.InteropServices
Imports DevExpress.XtraBars
Imports System.ComponentModel.Design
Imports System.Drawing.Design
Imports System.Security.Permissions
Imports System.Threading.Thread
Imports System.Security.Principal
Imports Act.UI.ClientRuntime
Imports System.Threading
Imports Janus.Windows.GridEX.EditControls
Imports Gallanex.Common.Toolkit
Imports Gallanex.Common.Toolkit.idea
Imports Janus.Data
Imports Janus.Windows.TaskLayout
Imports DevExpress.XtraReports.UI
Imports DevExpress.XtraPrinting
Imports System.Globalization

Partial Public Class frmDesignerCal
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex


#Region "LOAD PREFERENCES"
    ''' <summary>
    ''' Reads preferences only and writes none back. The first Try fills the data sets and the
    ''' column and filter options, and logs under "LoadPreferences:ColumnDesigner". The second fills
    ''' the scheduling, font, color, tracking and invitation options, and logs under
    ''' "LoadPreferences". An exception ends only the block it occurs in, so a non-numeric
    ''' Calendar.DayColumns value skips LoadListBoxOrder while the work-week and font settings still
    ''' load.
    ''' </summary>
    Public Overloads Sub LoadPreferences()
        Try
            ' These results go into form fields, not locals, so they are what the rest of the
            ' class sees after this call. If any load throws, the fields assigned after it keep
            ' their earlier values and the remaining settings of this first block are skipped.
            AvailViewsDataTable = Gallanex.Common.Classes.PreferencesToolkit.LoadModulesDataSet(HostFramework)
            odsResouces = Activities.LoadCalendarResourcesFromXML(HostFramework, PreferencesCVP.xmlFileNameCalendarResources)
            odsPriorities = Activities.LoadCalendarPrioritiesFromXML(HostFramework, PreferencesCVP.xmlFileNameCalendarPriorities)
            odsTypes = Activities.LoadActivityTypesFromXML(HostFramework, PreferencesCVP.xmlFileNameCalendarTypes, True)
            odsAvailUsers = Activities.LoadCalendarAvailUsersFromXML(HostFramework, PreferencesCVP.xmlFileNameCalendarAvailUsers, Utilities.GallanexEnumorators.EntityTabMode.AllRecords)
            'Load Google Cals

            oDSCalendarGoogle = LoadCalendarGoogleFromXML(PreferencesCVP.xmlFileNameCalendarGoogle)

            'Create holiday colors
            CreateHolidayColors()

            'ShowCleared preference   
            If PreferencesCVP.GetValue("Calendar.Show.Cleared") = "TRUE" Then
                ' Each flag in this style is set only when the stored text is exactly "TRUE" under
                ' the default binary string comparison. An empty value or lowercase "true" takes
                ' the Else branch, so every check box is explicitly overwritten rather than left
                ' at its designer default.
                chkShowCleared.Checked = True
            Else
                chkShowCleared.Checked = False
            End If

            'ShowPrivate preference   
            If PreferencesCVP.GetValue("Calendar.Show.Private") = "TRUE" Then
                chkShowPrivate.Checked = True
            Else
                chkShowPrivate.Checked = False
            End If

            'Hide Timeless preference   
            If PreferencesCVP.GetValue("Calendar.Hide.Timeless") = "TRUE" Then
                chkHideTimeless.Checked = True
            Else
                chkHideTimeless.Checked = False
            End If

            'Show Outlook Tasks preference   
            If PreferencesCVP.GetValue("Calendar.Show.OutlookTasks") = "TRUE" Then
                chkShowOutlookTasks.Checked = True
            Else
                chkShowOutlookTasks.Checked = False
            End If

            'Popups preference
            If PreferencesCVP.GetValue("Calendar.Panels.Filter.Locked") = "TRUE" Then
                chkLockFilterPanels.Checked = True
            Else
                chkLockFilterPanels.Checked = False
            End If

            'Use ACT colors preference
            If PreferencesCVP.GetValue("Calendar.Color.UseACTColors") = "TRUE" Then
                chkUseACTColors.Checked = True
            Else
                chkUseACTColors.Checked = False
            End If
            ' UiChkGradientFill
            UiChkGradientFill.Checked = IIf(PreferencesCVP.GetValue("Calendar.UseGradientFill") = "FALSE", CheckState.Unchecked, CheckState.Checked)

            'Load google calendar 
            BindGoogleCalendar()

            ' The gradient fill line above follows the opposite rule: it stays checked unless the
            ' value is exactly "FALSE", so an empty value turns it on, and CheckState.Unchecked
            ' and CheckState.Checked convert to False and True when assigned to Checked. The
            ' monthly and task-list multi-column flags here go back to the exact "TRUE" rule.
            If PreferencesCVP.GetValue("Calendar.MultipleColumns.Monthly") = "TRUE" Then
                uiChkColumnsOnMonthly.Checked = True
            Else
                uiChkColumnsOnMonthly.Checked = False
            End If

            If PreferencesCVP.GetValue("Calendar.MultipleColumns.TaskList.Filter") = "TRUE" Then
                uiChkColumnsTaskListFilter.Checked = True
            Else
                uiChkColumnsTaskListFilter.Checked = False
            End If

            ' Calendar.MultipleColumns holds one of five mode strings, and each case sets the
            ' matching radio plus the enabled state of the order list, its move buttons, the user
            ' color button and the day-column count. Only "USER" enables UiColorButtonUsers, while
            ' USER, RESOURCE, TYPE and PRIORITYNAME all enable the ordering controls. Example: a
            ' stored "TYPE" checks UiRadioType, enables lstOrder and both move buttons, and
            ' disables the user color button.
            Select Case PreferencesCVP.GetValue("Calendar.MultipleColumns")
                ' "FALSE" disables every column control, including the day-column count and its
                ' label.
                Case "FALSE"
                    UiRadioAll.Checked = True
                    lstOrder.Enabled = False
                    UiBtnColumnsMoveUp.Enabled = False
                    uiBtnColumnsMoveDown.Enabled = False
                    UiColorButtonUsers.Enabled = False
                    numDayColums.Enabled = False
                    lblDayColums.Enabled = False

                Case "USER"
                    uiRadioUser.Checked = True
                    lstOrder.Enabled = True
                    UiBtnColumnsMoveUp.Enabled = True
                    uiBtnColumnsMoveDown.Enabled = True
                    UiColorButtonUsers.Enabled = True
                    numDayColums.Enabled = True
                    lblDayColums.Enabled = True
                Case "RESOURCE"
                    UiRadioResources.Checked = True
                    lstOrder.Enabled = True
                    UiBtnColumnsMoveUp.Enabled = True
                    uiBtnColumnsMoveDown.Enabled = True
                    UiColorButtonUsers.Enabled = False
                    numDayColums.Enabled = True
                    lblDayColums.Enabled = True
                Case "TYPE"
                    UiRadioType.Checked = True
                    lstOrder.Enabled = True
                    UiBtnColumnsMoveUp.Enabled = True
                    uiBtnColumnsMoveDown.Enabled = True
                    UiColorButtonUsers.Enabled = False
                    numDayColums.Enabled = True
                    lblDayColums.Enabled = True

                Case "PRIORITYNAME"
                    uiRadioPriorityName.Checked = True
                    lstOrder.Enabled = True
                    UiBtnColumnsMoveUp.Enabled = True
                    uiBtnColumnsMoveDown.Enabled = True
                    UiColorButtonUsers.Enabled = False
                    numDayColums.Enabled = True
                    lblDayColums.Enabled = True
                ' Any other value, an empty one included, also selects All and disables ordering.
                ' Unlike "FALSE", it leaves numDayColums and lblDayColums enabled.
                Case Else
                    UiRadioAll.Checked = True
                    lstOrder.Enabled = False
                    UiBtnColumnsMoveUp.Enabled = False
                    uiBtnColumnsMoveDown.Enabled = False
                    UiColorButtonUsers.Enabled = False
                    numDayColums.Enabled = True
                    lblDayColums.Enabled = True

            End Select
            If PreferencesCVP.GetValue("Calendar.DisplayUnAssignedColumn") = "TRUE" Then
                UiChkDisplayUnAssignedColumn.Checked = True
            Else
                UiChkDisplayUnAssignedColumn.Checked = False
            End If
            If PreferencesCVP.GetValue("Calendar.MultipleResources") = "TRUE" Then
                UiChkDisplayMultipleResources.Checked = True
            Else
                UiChkDisplayMultipleResources.Checked = False
            End If
            ' The count is applied only when a value is stored. Non-numeric text makes
            ' Convert.ToInt32 throw, which lands in the catch below and skips LoadListBoxOrder.
            If PreferencesCVP.GetValue("Calendar.DayColumns") <> "" Then
                numDayColums.Value = Convert.ToInt32(PreferencesCVP.GetValue("Calendar.DayColumns"))
            End If
            ' Runs last in this block, after the mode radio, the enabled state of the order
            ' controls and the day-column count have all been set from preferences.
            LoadListBoxOrder()

        Catch ex As Exception
            ' Logs and swallows the error, so the caller never sees a failure. Controls set before
            ' the failing line keep their new state, and those after it keep whatever they had.
            LogError.Write(ex, "LoadPreferences:ColumnDesigner")
        End Try

        ' A separate Try, so the display, font, color and invitation settings still load when the
        ' data-set or column section above failed.
        Try

            'Auto Adjust Timeline
            If PreferencesCVP.GetValue("Calendar.AutoAdjustTimeline") = "TRUE" Then
                chkAutoAdjustTimeline.Checked = True
            Else
                chkAutoAdjustTimeline.Checked = False
            End If

            ' Fills the timeline, custom-field and contact-field drop-downs; nothing later in this
            ' method selects an item in them.
            PopulateDropDownTimeLine()
            PopulateDropDownCustomFields()
            PopulateDropDownContactFields()

            If PreferencesCVP.GetValue("Schedule.StopMouseDrag") = "TRUE" Then
                chkAppointmentStopDrag.Checked = True
            Else
                chkAppointmentStopDrag.Checked = False
            End If

            If PreferencesCVP.GetValue("Schedule.MouseDoubleClick") = "TRUE" Then
                chkMouseDoubleClick.Checked = True
            Else
                chkMouseDoubleClick.Checked = False
            End If

            If PreferencesCVP.GetValue("Schedule.MouseDrag") = "TRUE" Then
                chkMouseDrag.Checked = True
            Else
                chkMouseDrag.Checked = False
            End If

            ' Both mouse combos get the same list of activity type names, rebuilt from the
            ' framework on every call. Clearing them first keeps a repeated call from appending
            ' duplicates.
            Dim activityTypes() As Act.Framework.Activities.ActivityType = HostFramework.Activities.GetActivityTypes(False)
            cboMouseDoubleClick.Items.Clear()
            cboMouseDrag.Items.Clear()
            For Each activityType As Act.Framework.Activities.ActivityType In activityTypes
                cboMouseDoubleClick.Items.Add(activityType.Name)
                cboMouseDrag.Items.Add(activityType.Name)
            Next
            ' The stored activity type is matched by its text against the Name strings just added,
            ' so it must equal one of them exactly to correspond to an item.
            cboMouseDoubleClick.SelectedItem = PreferencesCVP.GetValue("Schedule.MouseDoubleClickActivityType")
            cboMouseDrag.SelectedItem = PreferencesCVP.GetValue("Schedule.MouseDragActivityType")

            If PreferencesCVP.GetValue("Calendar.AllowDrop") = "TRUE" Then
                chkAllowDrop.Checked = True
            Else
                chkAllowDrop.Checked = False
            End If

            If PreferencesCVP.GetValue("Calendar.BoldDatesMode") = "TRUE" Then
                chkBolden.Checked = True
            Else
                chkBolden.Checked = False
            End If

            If PreferencesCVP.GetValue("Calendar.WeekNumbers") = "TRUE" Then
                chkWeekNumbers.Checked = True
            Else
                chkWeekNumbers.Checked = False
            End If

            ' Here the "on" value is "FREE" rather than "TRUE"; any other text, empty included,
            ' unchecks chkSelectionStyle.
            If PreferencesCVP.GetValue("Calendar.SelectionStyle") = "FREE" Then
                chkSelectionStyle.Checked = True
            Else
                chkSelectionStyle.Checked = False
            End If
            ' Each of the seven work-week days is read independently. With no stored values, all
            ' seven come out unchecked because an empty value takes the Else branch.
            If PreferencesCVP.GetValue("Schedule.WorkWeek.Monday") = "TRUE" Then
                chkMonday.Checked = True
            Else
                chkMonday.Checked = False
            End If
            If PreferencesCVP.GetValue("Schedule.WorkWeek.Tuesday") = "TRUE" Then
                chkTuesday.Checked = True
            Else
                chkTuesday.Checked = False
            End If
            If PreferencesCVP.GetValue("Schedule.WorkWeek.Wednesday") = "TRUE" Then
                chkWednesday.Checked = True
            Else
                chkWednesday.Checked = False
            End If
            If PreferencesCVP.GetValue("Schedule.WorkWeek.Thursday") = "TRUE" Then
                chkThursday.Checked = True
            Else
                chkThursday.Checked = False
            End If
            If PreferencesCVP.GetValue("Schedule.WorkWeek.Friday") = "TRUE" Then
                chkFriday.Checked = True
            Else
                chkFriday.Checked = False
            End If
            If PreferencesCVP.GetValue("Schedule.WorkWeek.Saturday") = "TRUE" Then
                chkSaturday.Checked = True
            Else
                chkSaturday.Checked = False
            End If
            If PreferencesCVP.GetValue("Schedule.WorkWeek.Sunday") = "TRUE" Then
                chkSunday.Checked = True
            Else
                chkSunday.Checked = False
            End If

            ' Each digit "0" to "7" is cast straight to the same-numbered CalendarDayOfWeek value.
            ' Anything else, empty included, falls back to 7, the same as a stored "7".
            Select Case PreferencesCVP.GetValue("Calendar.FirstDayOfWeek")
                Case "0"
                    cboFirstDay.SelectedItem = CType(0, Janus.Windows.Schedule.CalendarDayOfWeek)
                Case "1"
                    cboFirstDay.SelectedItem = CType(1, Janus.Windows.Schedule.CalendarDayOfWeek)
                Case "2"
                    cboFirstDay.SelectedItem = CType(2, Janus.Windows.Schedule.CalendarDayOfWeek)
                Case "3"
                    cboFirstDay.SelectedItem = CType(3, Janus.Windows.Schedule.CalendarDayOfWeek)
                Case "4"
                    cboFirstDay.SelectedItem = CType(4, Janus.Windows.Schedule.CalendarDayOfWeek)
                Case "5"
                    cboFirstDay.SelectedItem = CType(5, Janus.Windows.Schedule.CalendarDayOfWeek)
                Case "6"
                    cboFirstDay.SelectedItem = CType(6, Janus.Windows.Schedule.CalendarDayOfWeek)
                Case "7"
                    cboFirstDay.SelectedItem = CType(7, Janus.Windows.Schedule.CalendarDayOfWeek)
                Case Else
                    cboFirstDay.SelectedItem = CType(7, Janus.Windows.Schedule.CalendarDayOfWeek)
            End Select

            ' The stored digit is used directly as the combo index. Only "0" to "2" are
            ' recognised, and anything else selects index 0, so cboFirstWeek needs at least three
            ' items.
            Select Case PreferencesCVP.GetValue("Calendar.FirstWeekOfyear")
                Case "0"
                    cboFirstWeek.SelectedIndex = 0
                Case "1"
                    cboFirstWeek.SelectedIndex = 1
                Case "2"
                    cboFirstWeek.SelectedIndex = 2
                Case Else
                    cboFirstWeek.SelectedIndex = 0
            End Select

            ' The same pattern applies to the hour format, with indexes 0 to 3; unknown or empty
            ' values select index 0.
            Select Case PreferencesCVP.GetValue("Calendar.HourFormat")
                Case "0"
                    cboHourFormat.SelectedIndex = 0
                Case "1"
                    cboHourFormat.SelectedIndex = 1
                Case "2"
                    cboHourFormat.SelectedIndex = 2
                Case "3"
                    cboHourFormat.SelectedIndex = 3
                Case Else
                    cboHourFormat.SelectedIndex = 0
            End Select

            ' The stored work times are minutes after midnight, added to today's date; the string
            ' converts implicitly to a number for AddMinutes. Example: "510" gives 08:30 today.
            If PreferencesCVP.GetValue("Schedule.WorkStartTime") <> String.Empty Then
                clcStartTime.Value = Date.Today.Date.AddMinutes(PreferencesCVP.GetValue("Schedule.WorkStartTime"))
            Else
                ' With no stored value, the default is 480 minutes, which is 8 × 60, so 08:00.
                clcStartTime.Value = Date.Today.Date.AddMinutes(480)
            End If

            If PreferencesCVP.GetValue("Schedule.WorkEndTime") <> String.Empty Then
                clcEndTime.Value = Date.Today.Date.AddMinutes(PreferencesCVP.GetValue("Schedule.WorkEndTime"))
            Else
                ' The default end is 1020 minutes, which is 17 × 60, so 17:00.
                clcEndTime.Value = Date.Today.Date.AddMinutes(1020)
            End If

            If PreferencesCVP.GetValue("Schedule.DayStartTime") <> String.Empty Then
                ' Unlike the work times, the day start and end are stored as combo indexes, not
                ' minutes. The string converts to an integer, and an index outside the combo's
                ' item range throws into the outer catch, skipping everything after it in this
                ' block.
                cboDayStartHour.SelectedIndex = PreferencesCVP.GetValue("Schedule.DayStartTime")
            Else
                ' The defaults are index 7 here and index 19 for the end combo below.
                cboDayStartHour.SelectedIndex = 7
            End If

            If PreferencesCVP.GetValue("Schedule.DayEndTime") <> String.Empty Then
                cboDayEndHour.SelectedIndex = PreferencesCVP.GetValue("Schedule.DayEndTime")
            Else
                cboDayEndHour.SelectedIndex = 19
            End If

            ' Converts the interval name to a slider position from 0 (FiveMinutes) to 5
            ' (SixtyMinutes). An unrecognised name selects 3, the same as TwentyMinutes, and an
            ' empty value leaves the slider where it was.
            If PreferencesCVP.GetValue("Schedule.Interval") <> String.Empty Then
                Select Case PreferencesCVP.GetValue("Schedule.Interval")
                    Case "FiveMinutes"
                        UitbarTimeIncrements.Value = 0
                    Case "TenMinutes"
                        UitbarTimeIncrements.Value = 1
                    Case "FifteenMinutes"
                        UitbarTimeIncrements.Value = 2
                    Case "TwentyMinutes"
                        UitbarTimeIncrements.Value = 3
                    Case "ThirtyMinutes"
                        UitbarTimeIncrements.Value = 4
                    Case "SixtyMinutes"
                        UitbarTimeIncrements.Value = 5
                    Case Else
                        UitbarTimeIncrements.Value = 3
                End Select
            End If
            ' Runs even when no interval was stored, after the slider has its final position for
            ' this call.
            SetLabelTimeIncrements()

            If PreferencesCVP.GetValue("Schedule.TimeFormat") <> String.Empty Then
                ' Both "12" and "TwelveHours" count as the 12-hour format. Any other non-empty
                ' value selects 24 hours, and an empty value leaves both radio buttons untouched.
                If PreferencesCVP.GetValue("Schedule.TimeFormat") = "12" Or
PreferencesCVP.GetValue("Schedule.TimeFormat") = "TwelveHours" Then
                    radBtn12.Checked = True
                Else
                    radBtn24.Checked = True
                End If
            End If

            If PreferencesCVP.GetValue("Schedule.HideTime") = "TRUE" Then
                UiChkHideTime.Checked = True
            Else
                UiChkHideTime.Checked = False
            End If

            ' Checked only for an exact "TRUE"; the IIf gives the same result as the If/Else
            ' pattern used elsewhere.
            UiChkHideIconAndText.Checked = IIf(PreferencesCVP.GetValue("Schedule.HideIconAndText") = "TRUE", True, False)

            If PreferencesCVP.GetValue("Schedule.RowHeight") <> String.Empty Then
                ' "-1" is treated like an empty value, so the height slider keeps its current
                ' position. Any other stored text is converted to a number and assigned to the
                ' slider directly.
                If PreferencesCVP.GetValue("Schedule.RowHeight") <> "-1" Then
                    UitbarAppointmentHeight.Value = PreferencesCVP.GetValue("Schedule.RowHeight")
                End If

            End If

            ' The banner-height and number-of-weeks sliders take the stored text converted to a
            ' number, with no range check in this method.
            If PreferencesCVP.GetValue("Schedule.MaxAllDayRows") <> String.Empty Then
                UitbarBannerHeight.Value = PreferencesCVP.GetValue("Schedule.MaxAllDayRows")
            End If

            If PreferencesCVP.GetValue("Schedule.Month.NumberofWeeks") <> String.Empty Then
                UitbarNumberOfWeeks.Value = PreferencesCVP.GetValue("Schedule.Month.NumberofWeeks")
            End If

            If PreferencesCVP.GetValue("Schedule.UniquePanelsPosition") = "TRUE" Then
                ChkUniquePanelsPosition.Checked = True
            Else
                ChkUniquePanelsPosition.Checked = False
            End If

            'font settings

            If PreferencesCVP.GetValue("Schedule.DayViewFont.Size") <> String.Empty Then
                ' The style is built by adding flags, where each IIf gives either its flag or
                ' FontStyle.Regular, which is 0. Example: Bold "TRUE", Italic "FALSE" and
                ' Underline "TRUE" give 1 + 0 + 4 = 5, which is Bold plus Underline. The size is
                ' parsed by Convert.ToSingle with the current culture and applied in points. Only
                ' the Size key decides whether a stored font is used.
                DayViewFont = New Font(PreferencesCVP.GetValue("Schedule.DayViewFont.Name"),
                                                                Convert.ToSingle(PreferencesCVP.GetValue("Schedule.DayViewFont.Size")),
                                                                IIf(PreferencesCVP.GetValue("Schedule.DayViewFont.Bold") = "TRUE", FontStyle.Bold, FontStyle.Regular) +
                                                                IIf(PreferencesCVP.GetValue("Schedule.DayViewFont.Italic") = "TRUE", FontStyle.Italic, FontStyle.Regular) +
                                                                IIf(PreferencesCVP.GetValue("Schedule.DayViewFont.Underline") = "TRUE", FontStyle.Underline, FontStyle.Regular), GraphicsUnit.Point)
            Else
                ' With no stored size, the view font falls back to the fixed 8-point default; the
                ' day, week and month fonts below follow the same rule with their own keys.
                DayViewFont = New Font("Microsoft Sans Serif", 8)
            End If

            ' Unlike the print fonts further down, these screen fonts have no Try of their own. A
            ' size that will not parse throws to the outer catch, and the rest of this block,
            ' including the handler attachment, is skipped.
            If PreferencesCVP.GetValue("Schedule.DayFont.Size") <> String.Empty Then
                DayFont = New Font(PreferencesCVP.GetValue("Schedule.DayFont.Name"),
                                                                Convert.ToSingle(PreferencesCVP.GetValue("Schedule.DayFont.Size")),
                                                                IIf(PreferencesCVP.GetValue("Schedule.DayFont.Bold") = "TRUE", FontStyle.Bold, FontStyle.Regular) +
                                                                IIf(PreferencesCVP.GetValue("Schedule.DayFont.Italic") = "TRUE", FontStyle.Italic, FontStyle.Regular) +
                                                                IIf(PreferencesCVP.GetValue("Schedule.DayFont.Underline") = "TRUE", FontStyle.Underline, FontStyle.Regular), GraphicsUnit.Point)
            Else
                DayFont = New Font("Microsoft Sans Serif", 8)
            End If

            If PreferencesCVP.GetValue("Schedule.WeekFont.Size") <> String.Empty Then
                WeekFont = New Font(PreferencesCVP.GetValue("Schedule.WeekFont.Name"),
                                                                Convert.ToSingle(PreferencesCVP.GetValue("Schedule.WeekFont.Size")),
                                                                IIf(PreferencesCVP.GetValue("Schedule.WeekFont.Bold") = "TRUE", FontStyle.Bold, FontStyle.Regular) +
                                                                IIf(PreferencesCVP.GetValue("Schedule.WeekFont.Italic") = "TRUE", FontStyle.Italic, FontStyle.Regular) +
                                                                IIf(PreferencesCVP.GetValue("Schedule.WeekFont.Underline") = "TRUE", FontStyle.Underline, FontStyle.Regular), GraphicsUnit.Point)
            Else
                WeekFont = New Font("Microsoft Sans Serif", 8)
            End If

            If PreferencesCVP.GetValue("Schedule.MonthFont.Size") <> String.Empty Then
                MonthFont = New Font(PreferencesCVP.GetValue("Schedule.MonthFont.Name"),
                                                                Convert.ToSingle(PreferencesCVP.GetValue("Schedule.MonthFont.Size")),
                                                                IIf(PreferencesCVP.GetValue("Schedule.MonthFont.Bold") = "TRUE", FontStyle.Bold, FontStyle.Regular) +
                                                                IIf(PreferencesCVP.GetValue("Schedule.MonthFont.Italic") = "TRUE", FontStyle.Italic, FontStyle.Regular) +
                                                                IIf(PreferencesCVP.GetValue("Schedule.MonthFont.Underline") = "TRUE", FontStyle.Underline, FontStyle.Regular), GraphicsUnit.Point)
            Else
                MonthFont = New Font("Microsoft Sans Serif", 8)
            End If

            ' These three default to on: they are unchecked only for an exact "FALSE", so an empty
            ' value checks them.
            uichkUseSuperTooltips.Checked = IIf(PreferencesCVP.GetValue("Schedule.SuperTooltip.Switch") <> "FALSE", True, False)
            uichkUseSuperTooltipsStanard.Checked = IIf(PreferencesCVP.GetValue("Schedule.SuperTooltip.SwitchStandard") <> "FALSE", True, False)
            uichkUseSuperTooltipsExtened.Checked = IIf(PreferencesCVP.GetValue("Schedule.SuperTooltip.SwitchExtended") <> "FALSE", True, False)

            ' Covers the tooltip and print fonts together. Any failure here sends all six print
            ' fonts to the fallbacks in the catch, even those already built before the failing
            ' line.
            Try
                ' The two tooltip fonts have no empty-value check. When no tooltip size is stored,
                ' Convert.ToSingle or the Font constructor throws and control goes straight to the
                ' catch. That leaves TooltipFont and TooltipFooterFont with whatever they held
                ' before and resets the print fonts.
                TooltipFooterFont = New Font(PreferencesCVP.GetValue("Schedule.SuperTooltipFooterFont.Name"),
                                                                Convert.ToSingle(PreferencesCVP.GetValue("Schedule.SuperTooltipFooterFont.Size")),
                                                                IIf(PreferencesCVP.GetValue("Schedule.SuperTooltipFooterFont.Bold") = "TRUE", FontStyle.Bold, FontStyle.Regular) +
                                                                IIf(PreferencesCVP.GetValue("Schedule.SuperTooltipFooterFont.Italic") = "TRUE", FontStyle.Italic, FontStyle.Regular) +
                                                                IIf(PreferencesCVP.GetValue("Schedule.SuperTooltipFooterFont.Underline") = "TRUE", FontStyle.Underline, FontStyle.Regular), GraphicsUnit.Point)

                TooltipFont = New Font(PreferencesCVP.GetValue("Schedule.SuperTooltipFont.Name"),
                                                                Convert.ToSingle(PreferencesCVP.GetValue("Schedule.SuperTooltipFont.Size")),
                                                                IIf(PreferencesCVP.GetValue("Schedule.SuperTooltipFont.Bold") = "TRUE", FontStyle.Bold, FontStyle.Regular) +
                                                                IIf(PreferencesCVP.GetValue("Schedule.SuperTooltipFont.Italic") = "TRUE", FontStyle.Italic, FontStyle.Regular) +
                                                                IIf(PreferencesCVP.GetValue("Schedule.SuperTooltipFont.Underline") = "TRUE", FontStyle.Underline, FontStyle.Regular), GraphicsUnit.Point)


                ' The print fonts follow the screen-font rule: they are built from stored values
                ' when a size exists, and otherwise use the fixed 8-point default.
                If PreferencesCVP.GetValue("Schedule.PrintDayFont.Size") <> String.Empty Then
                    PrintDayFont = New Font(PreferencesCVP.GetValue("Schedule.PrintDayFont.Name"),
                                                                    Convert.ToSingle(PreferencesCVP.GetValue("Schedule.PrintDayFont.Size")),
                                                                    IIf(PreferencesCVP.GetValue("Schedule.PrintDayFont.Bold") = "TRUE", FontStyle.Bold, FontStyle.Regular) +
                                                                    IIf(PreferencesCVP.GetValue("Schedule.PrintDayFont.Italic") = "TRUE", FontStyle.Italic, FontStyle.Regular) +
                                                                    IIf(PreferencesCVP.GetValue("Schedule.PrintDayFont.Underline") = "TRUE", FontStyle.Underline, FontStyle.Regular), GraphicsUnit.Point)
                Else
                    PrintDayFont = New Font("Microsoft Sans Serif", 8)
                End If

                If PreferencesCVP.GetValue("Schedule.PrintWeekFont.Size") <> String.Empty Then
                    PrintWeekFont = New Font(PreferencesCVP.GetValue("Schedule.PrintWeekFont.Name"),
                                                                    Convert.ToSingle(PreferencesCVP.GetValue("Schedule.PrintWeekFont.Size")),
                                                                    IIf(PreferencesCVP.GetValue("Schedule.PrintWeekFont.Bold") = "TRUE", FontStyle.Bold, FontStyle.Regular) +
                                                                    IIf(PreferencesCVP.GetValue("Schedule.PrintWeekFont.Italic") = "TRUE", FontStyle.Italic, FontStyle.Regular) +
                                                                    IIf(PreferencesCVP.GetValue("Schedule.PrintWeekFont.Underline") = "TRUE", FontStyle.Underline, FontStyle.Regular), GraphicsUnit.Point)
                Else
                    PrintWeekFont = New Font("Microsoft Sans Serif", 8)
                End If

                If PreferencesCVP.GetValue("Schedule.PrintMonthFont.Size") <> String.Empty Then
                    PrintMonthFont = New Font(PreferencesCVP.GetValue("Schedule.PrintMonthFont.Name"),
                                                                    Convert.ToSingle(PreferencesCVP.GetValue("Schedule.PrintMonthFont.Size")),
                                                                    IIf(PreferencesCVP.GetValue("Schedule.PrintMonthFont.Bold") = "TRUE", FontStyle.Bold, FontStyle.Regular) +
                                                                    IIf(PreferencesCVP.GetValue("Schedule.PrintMonthFont.Italic") = "TRUE", FontStyle.Italic, FontStyle.Regular) +
                                                                    IIf(PreferencesCVP.GetValue("Schedule.PrintMonthFont.Underline") = "TRUE", FontStyle.Underline, FontStyle.Regular), GraphicsUnit.Point)
                Else
                    PrintMonthFont = New Font("Microsoft Sans Serif", 8)
                End If

                If PreferencesCVP.GetValue("Schedule.PrintDateHeadingFont.Size") <> String.Empty Then
                    PrintDateHeadingFont = New Font(PreferencesCVP.GetValue("Schedule.PrintDateHeadingFont.Name"),
                                                                    Convert.ToSingle(PreferencesCVP.GetValue("Schedule.PrintDateHeadingFont.Size")),
                                                                    IIf(PreferencesCVP.GetValue("Schedule.PrintDateHeadingFont.Bold") = "TRUE", FontStyle.Bold, FontStyle.Regular) +
                                                                    IIf(PreferencesCVP.GetValue("Schedule.PrintDateHeadingFont.Italic") = "TRUE", FontStyle.Italic, FontStyle.Regular) +
                                                                    IIf(PreferencesCVP.GetValue("Schedule.PrintDateHeadingFont.Underline") = "TRUE", FontStyle.Underline, FontStyle.Regular), GraphicsUnit.Point)
                Else
                    PrintDateHeadingFont = New Font("Microsoft Sans Serif", 8)
                End If


                If PreferencesCVP.GetValue("Schedule.PrintHeaderFont.Size") <> String.Empty Then
                    PrintHeaderFont = New Font(PreferencesCVP.GetValue("Schedule.PrintHeaderFont.Name"),
                                                                    Convert.ToSingle(PreferencesCVP.GetValue("Schedule.PrintHeaderFont.Size")),
                                                                    IIf(PreferencesCVP.GetValue("Schedule.PrintHeaderFont.Bold") = "TRUE", FontStyle.Bold, FontStyle.Regular) +
                                                                    IIf(PreferencesCVP.GetValue("Schedule.PrintHeaderFont.Italic") = "TRUE", FontStyle.Italic, FontStyle.Regular) +
                                                                    IIf(PreferencesCVP.GetValue("Schedule.PrintHeaderFont.Underline") = "TRUE", FontStyle.Underline, FontStyle.Regular), GraphicsUnit.Point)
                Else
                    PrintHeaderFont = New Font("Microsoft Sans Serif", 8)
                End If


                If PreferencesCVP.GetValue("Schedule.PrintFooterFont.Size") <> String.Empty Then
                    PrintFooterFont = New Font(PreferencesCVP.GetValue("Schedule.PrintFooterFont.Name"),
                                                                    Convert.ToSingle(PreferencesCVP.GetValue("Schedule.PrintFooterFont.Size")),
                                                                    IIf(PreferencesCVP.GetValue("Schedule.PrintFooterFont.Bold") = "TRUE", FontStyle.Bold, FontStyle.Regular) +
                                                                    IIf(PreferencesCVP.GetValue("Schedule.PrintFooterFont.Italic") = "TRUE", FontStyle.Italic, FontStyle.Regular) +
                                                                    IIf(PreferencesCVP.GetValue("Schedule.PrintFooterFont.Underline") = "TRUE", FontStyle.Underline, FontStyle.Regular), GraphicsUnit.Point)
                Else
                    PrintFooterFont = New Font("Microsoft Sans Serif", 8)
                End If

            Catch ex As Exception
                ' The fallback copies the screen fonts loaded earlier in this block. The day, week
                ' and month print fonts come from their screen counterparts, and the date heading,
                ' header and footer come from DayFont. Clone gives each field its own Font object,
                ' so this catch relies on DayFont, WeekFont and MonthFont already being set.
                PrintDayFont = DayFont.Clone
                PrintWeekFont = WeekFont.Clone
                PrintMonthFont = MonthFont.Clone
                PrintDateHeadingFont = DayFont.Clone
                PrintHeaderFont = DayFont.Clone
                PrintFooterFont = DayFont.Clone
            End Try

            'get working hour background values
            Try
                ' Each color is stored as integer text and unpacked with Color.FromArgb. Text that
                ' will not convert throws, and the catch supplies a fixed default. Each button has
                ' its own Try, so one bad value does not affect the others.
                UiColorButtonDay.SelectedColor = System.Drawing.Color.FromArgb(PreferencesCVP.GetValue("Schedule.WorkingHourBackgroundStyle.BackColor"))
            Catch ex As Exception
                UiColorButtonDay.SelectedColor = Color.White
            End Try

            'get NON working hour background values
            Try
                UiColorButtonDayNon.SelectedColor = System.Drawing.Color.FromArgb(PreferencesCVP.GetValue("Schedule.NonWorkingHourBackgroundStyle.BackColor"))
            Catch ex As Exception
                ' The non-working-hour and alternating-month defaults are fixed ARGB integers
                ' rather than named colors.
                UiColorButtonDayNon.SelectedColor = System.Drawing.Color.FromArgb(-526345)
            End Try

            'get week working hour background values
            Try
                UiColorButtonWeek.SelectedColor = System.Drawing.Color.FromArgb(PreferencesCVP.GetValue("Schedule.WeekDaysBackgroundStyle.BackColor"))
            Catch ex As Exception
                UiColorButtonWeek.SelectedColor = Color.White
            End Try

            'get Month working hour background values
            Try
                UiColorButtonMonth.SelectedColor = System.Drawing.Color.FromArgb(PreferencesCVP.GetValue("Schedule.MonthDaysFormatStyle.BackColor"))
            Catch ex As Exception
                UiColorButtonMonth.SelectedColor = Color.White
            End Try

            Try
                UiColorButtonMonthAlt.SelectedColor = System.Drawing.Color.FromArgb(PreferencesCVP.GetValue("Schedule.AlternatingMonthDaysFormatStyle.BackColor"))
            Catch ex As Exception
                UiColorButtonMonthAlt.SelectedColor = System.Drawing.Color.FromArgb(-1644826)
            End Try

            'Preview colors
            Try
                ' The three preview labels share one Try, so a bad value for any one of them
                ' resets all three to white. They re-read the same keys as the buttons above
                ' rather than copying the buttons' resolved colors.
                lblDayColor.BackColor = System.Drawing.Color.FromArgb(PreferencesCVP.GetValue("Schedule.WorkingHourBackgroundStyle.BackColor"))
                lblWeekColor.BackColor = System.Drawing.Color.FromArgb(PreferencesCVP.GetValue("Schedule.WeekDaysBackgroundStyle.BackColor"))
                lblMonthColor.BackColor = System.Drawing.Color.FromArgb(PreferencesCVP.GetValue("Schedule.MonthDaysFormatStyle.BackColor"))
            Catch ex As Exception
                lblDayColor.BackColor = Color.White
                lblWeekColor.BackColor = Color.White
                lblMonthColor.BackColor = Color.White
            End Try

            'compress weekends
            If PreferencesCVP.GetValue("Schedule.CompressWeenEnds") = "TRUE" Then
                chkCompressWeenEnds.Checked = True
            Else
                chkCompressWeenEnds.Checked = False
            End If

            ' Binds the custom table list. The loop below selects the first item whose DisplayName
            ' matches the stored table name case-insensitively, since both sides are upper-cased;
            ' with no match, the loop leaves the selection as it was.
            cboCustomTables.DataSource = CustomSubEntity.GetCustomSubEntities(HostFramework, False, False)
            cboCustomTables.DisplayMember = "Displayname"
            'project master switch
            chkProjectMasterSwitch.Checked = IIf(PreferencesToolkit.GetValue(HostFramework.CurrentDatabase & ".ActivityTracking.Switch") = "TRUE", True, False)
            ' These switches and the custom table name are read through PreferencesToolkit with
            ' keys prefixed by the current database name, so each database keeps its own values.
            ' For a database named Sales, this key is "Sales.ActivityTracking.Switch.Calendar".
            ' Each switch is on only for an exact "TRUE".
            chkProjectMasterSwitchCalendar.Checked = IIf(PreferencesToolkit.GetValue(HostFramework.CurrentDatabase & ".ActivityTracking.Switch.Calendar") = "TRUE", True, False)
            chkProjectMasterSwitchTimeLine.Checked = IIf(PreferencesToolkit.GetValue(HostFramework.CurrentDatabase & ".ActivityTracking.Switch.Timeline") = "TRUE", True, False)
            chkProjectMasterSwitchTimeLineHide.Checked = IIf(PreferencesToolkit.GetValue(HostFramework.CurrentDatabase & ".ActivityTracking.Switch.Timeline.HideCore") = "TRUE", True, False)
            'project defined table
            For Each objcustos As Act.Framework.CustomEntities.CustomEntityDescriptor In cboCustomTables.Items
                ' The loop variable is typed as CustomEntityDescriptor, so every item in the bound
                ' list must be of that type for the iteration to succeed.
                If objcustos.DisplayName.ToUpper = PreferencesToolkit.GetValue(HostFramework.CurrentDatabase & ".ActivityTracking.CustomTable").ToUpper Then
                    cboCustomTables.SelectedItem = objcustos
                    Exit For
                End If
            Next

            ' The invitation flags follow the exact "TRUE" rule, so an empty value leaves each one
            ' unchecked.
            chkInvitationShow.Checked = IIf(PreferencesCVP.GetValue("Calendar.ACTInvitationAlwaysShow") = "TRUE", True, False)
            chkInvitationAccept.Checked = IIf(PreferencesCVP.GetValue("Calendar.ACTInvitationAlwaysAccept") = "TRUE", True, False)
            chkInvitationStatus.Checked = IIf(PreferencesCVP.GetValue("Calendar.ACTInvitationStatus") = "TRUE", True, False)
            ChkInvitationAcceptedColor.Checked = IIf(PreferencesCVP.GetValue("Calendar.ACTInvitationAccepted") = "TRUE", True, False)
            ChkInvitationTentativeColor.Checked = IIf(PreferencesCVP.GetValue("Calendar.ACTInvitationTentative") = "TRUE", True, False)

            ' An empty stored color uses a fixed ARGB default, written as a string that converts
            ' to an integer at run time. These lines have no Try of their own, so a non-numeric
            ' stored color throws to the outer catch and skips the description members and handler
            ' attachment below.
            If PreferencesCVP.GetValue("Calendar.ACTInvitationAcceptedColor") = String.Empty Then
                lblBkgAcceptedColor.BackColor = System.Drawing.Color.FromArgb("-5512063")
            Else
                lblBkgAcceptedColor.BackColor = System.Drawing.Color.FromArgb(PreferencesCVP.GetValue("Calendar.ACTInvitationAcceptedColor"))
            End If
            If PreferencesCVP.GetValue("Calendar.ACTInvitationTentativeColor") = String.Empty Then
                lblBkgTentativeColor.BackColor = System.Drawing.Color.FromArgb("-786188")
            Else
                lblBkgTentativeColor.BackColor = System.Drawing.Color.FromArgb(PreferencesCVP.GetValue("Calendar.ACTInvitationTentativeColor"))
            End If

            ' Kept as the raw stored string; nothing in this method parses or validates it.
            sDescriptionMembers = PreferencesCVP.GetValue("Schedule.DescriptionMembers")

            'reassign handler
            AddHandler lstOrder.SelectedIndexChanged, AddressOf lstOrder_SelectedIndexChanged
            ' These handlers are attached only after every control above has its loaded state, so
            ' the radio changes made in the earlier Select do not reach UiRadio_CheckedChanged
            ' through these subscriptions. All five radios share the one handler. AddHandler adds
            ' a new subscription each time it runs, so each call of this method adds one more per
            ' event.
            AddHandler UiRadioAll.CheckedChanged, AddressOf UiRadio_CheckedChanged
            AddHandler uiRadioUser.CheckedChanged, AddressOf UiRadio_CheckedChanged
            AddHandler UiRadioResources.CheckedChanged, AddressOf UiRadio_CheckedChanged
            AddHandler UiRadioType.CheckedChanged, AddressOf UiRadio_CheckedChanged
            AddHandler UiRadioPriorityName.CheckedChanged, AddressOf UiRadio_CheckedChanged

        Catch ex As Exception
            ' Logs under "LoadPreferences" and returns normally. A failure part-way leaves the
            ' later controls and the handlers above unset, with no signal to the caller.
            Gallanex.Common.Utilities.LogError.Write(ex, "LoadPreferences")
        End Try

    End Sub
#End Region

End Class
