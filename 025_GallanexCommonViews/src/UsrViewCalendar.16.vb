' LoadPreferences reads the user's calendar settings and applies them to the calendar, schedule
' and day-view controls, then loads grid and panel layouts, activity types and timeline settings.
' It first builds three preference stores: calendar, toolkit and extended-activity. The order
' matters: the calendar store takes its shared flag from the toolkit store, and the
' extended-activity store then reads that flag. Each stage sits in its own Try block, so a failure
' is logged and the next stage still runs. Most settings go to the controls of the passed
' UsrViewCalendar instance, while a few go to this instance's own Schedule1 and panels.
' BindSelectorsAll always runs last.
#Region " Imports "

Imports System.ComponentModel
Imports System.Windows.Forms
Imports System.Drawing

Imports Gallanex.Common.Classes
Imports Act.Data
Imports Act.Data.Relationship
Imports Act.Framework
Imports Act.Objects

Imports Janus.Windows
Imports Janus.Windows.GridEX
Imports Janus.Windows.UI.CommandBars
Imports Janus.Windows.CalendarCombo
Imports Janus.Windows.CalendarCombo.Design
Imports Janus.Windows.CalendarCombo.CalendarConstants
Imports Janus.Windows.Schedule
Imports Janus.Windows.TimeLine

Imports DevExpress.XtraCharts

#End Region

Partial Public Class UsrViewCalendar
    Inherits System.Windows.Forms.UserControl

#Region " Form Methods "

    Public Sub LoadPreferences(ByVal UsrViewCalendar As UsrViewCalendar)
        ' Reset at the start of every load; the layout calls further down pass
        ' EntityManagerProject.
        _EntityManagerProject = Nothing

        '*********************************************************************************************************************

        Try
            'load the Preference files
            PreferencesCVP = New Gallanex.Common.Classes.Preferences_Calendar(System.Environment.GetFolderPath(Environment.SpecialFolder.Personal) + "\\Gallanex Impact V5\Gallanex.Views.Calendar\", HostFramework.SupplementalFileManager.Workgroup.Path.ToString, HostFramework.CurrentDatabase.ToString)
        Catch ea As Exception
            ' A failure here is only logged, so later steps that read PreferencesCVP can throw and
            ' be logged in their own blocks.
            Gallanex.Common.Utilities.LogError.Write(ea, "usrViewCalendarLoadPreferences:NewPreferences")
        End Try

        Try
            ' The toolkit store is built from the same three inputs as the calendar store: a
            ' folder under the user's Personal folder, the workgroup path and the current
            ' database.
            Preferences = New Gallanex.Common.Classes.Preferences_Impact(System.Environment.GetFolderPath(Environment.SpecialFolder.Personal) + "\\Gallanex Impact V5\Gallanex.UI.Toolkit\", HostFramework.SupplementalFileManager.Workgroup.Path.ToString, HostFramework.CurrentDatabase)

            Preferences.CurrentDatabaseName = HostFramework.CurrentDatabase

            ' The available views table comes from the toolkit store's module data set, loaded
            ' through the host framework.
            Me.AvailViewsDataTable = Preferences.LoadModulesDataSet(HostFramework)

            ' This must run after both stores exist and before the extended-activity store below,
            ' which reads the copied flag.
            PreferencesCVP.SharedPreferences = Preferences.SharedPreferences

        Catch eacreate As Exception
            ' If this block fails, the shared flag is not copied, and the extended-activity store
            ' below works from whatever SharedPreferences the calendar store already holds.
            Gallanex.Common.Utilities.LogError.Write(eacreate, "usrViewCalendarLoadPreferences:NewPreferencesDIT")
        End Try

        Try
            ' Shared mode is on only when the flag is exactly "TRUE"; any other value, including
            ' empty, gives False.
            PreferencesEntityExtended = New Preferences_View(System.Environment.GetFolderPath(Environment.SpecialFolder.Personal) + "\\Gallanex Impact V5\Gallanex.UI.Toolkit\", HostFramework.SupplementalFileManager.Workgroup.Path.ToString, HostFramework.CurrentDatabase, ACTData.GALLANEX_EXTENDED_ACTIVITY, IIf(PreferencesCVP.SharedPreferences = "TRUE", True, False), String.Empty)

        Catch einitEXIF As Exception

            ' A failure here is logged, and the preference and layout steps below still run.
            Gallanex.Common.Utilities.LogError.Write(einitEXIF, "usrViewCalendarLoadPreferences:PreferencesEntityExtended")

        End Try
        '*********************************************************************************************************************************
        SetDefaultPreferences()
        '**************************
        Try

            'load the layout file for grid
            Gallanex.Common.GridEx.GridExFunctions.GridExLoadLayouts(PreferencesCVP.CurrentDatabaseFolder & PreferencesCVP.xmlFileNameCurrentLayoutSchedule, String.Empty, usrGridExSchedule.GridEXTasks, HostFramework, String.Empty, ACTData.ACTTableName.TASKS, EntityManagerProject)

            ' Both grids are loaded from the calendar store's database folder joined with a layout
            ' file name, and both use the TASKS table.
            Gallanex.Common.GridEx.GridExFunctions.GridExLoadLayouts(PreferencesCVP.CurrentDatabaseFolder & PreferencesCVP.xmlFileNameCurrentLayoutTaskList, String.Empty, Me.GridExTaskList, HostFramework, String.Empty, ACTData.ACTTableName.TASKS, EntityManagerProject)

            ' With unique panel positions on, each schedule view has its own layout file: the
            ' panel layout name, then "." and the view name. If that file is missing, nothing is
            ' loaded and there is no fallback to the shared file.
            If PreferencesCVP.GetValue("Schedule.UniquePanelsPosition") = "TRUE" Then
                If System.IO.File.Exists(PreferencesCVP.xmlFileNamePanelLayout & "." & Schedule1.View.ToString) Then
                    ' Schedule1 here is this instance's control, so its current view picks which
                    ' file is loaded.
                    Gallanex.Common.GridEx.PanelFunctions.PanelLoadLayouts(PreferencesCVP.xmlFileNamePanelLayout & "." & Schedule1.View.ToString, Me.UiPanelManager1)
                End If

            ElseIf System.IO.File.Exists(PreferencesCVP.xmlFileNamePanelLayout) Then
                'load the Panels
                Gallanex.Common.GridEx.PanelFunctions.PanelLoadLayouts(PreferencesCVP.xmlFileNamePanelLayout, Me.UiPanelManager1)

            End If

            'load all the options
            'check the panels to see if they should be locked
            If PreferencesCVP.GetValue("Calendar.Panels.Filter.Locked") = "TRUE" Then
                ' Locking the filter panels turns off both dragging and dropping, so the user
                ' can't rearrange the panels.
                Me.UiPanelManager1.AllowPanelDrag = False
                Me.UiPanelManager1.AllowPanelDrop = False
            Else
                Me.UiPanelManager1.AllowPanelDrag = True
                ' Any value other than exactly "TRUE" leaves the panels movable.
                Me.UiPanelManager1.AllowPanelDrop = True
            End If

            ' Without a timeline the view falls back to schedule mode before the schedule settings
            ' below are applied.
            If Me.Timeline Is Nothing Then Me.setViewMode(ViewMode.Schedule)

            ' Each boolean preference is a case-sensitive compare with "TRUE", so "True" or an
            ' empty value counts as False.
            UsrViewCalendar.calendar1.AllowDrop = IIf(PreferencesCVP.GetValue("Calendar.AllowDrop") = "TRUE", True, False)
            UsrViewCalendar.calendar1.BoldDatesMode = IIf(PreferencesCVP.GetValue("Calendar.BoldDatesMode") = "TRUE", Janus.Windows.Schedule.BoldDatesMode.BoldedDates, Janus.Windows.Schedule.BoldDatesMode.None)
            UsrViewCalendar.calendar1.WeekNumbers = IIf(PreferencesCVP.GetValue("Calendar.WeekNumbers") = "TRUE", True, False)

            ' The work week is built as a bit-flag union of the days marked "TRUE". For example,
            ' Monday and Wednesday set gives Monday Or Wednesday.
            Dim SWorkDays As ScheduleDayOfWeek
            SWorkDays = 0
            If PreferencesCVP.GetValue("Schedule.WorkWeek.Monday") = "TRUE" Then SWorkDays = SWorkDays Or ScheduleDayOfWeek.Monday
            If PreferencesCVP.GetValue("Schedule.WorkWeek.Tuesday") = "TRUE" Then SWorkDays = SWorkDays Or ScheduleDayOfWeek.Tuesday
            If PreferencesCVP.GetValue("Schedule.WorkWeek.Wednesday") = "TRUE" Then SWorkDays = SWorkDays Or ScheduleDayOfWeek.Wednesday
            If PreferencesCVP.GetValue("Schedule.WorkWeek.Thursday") = "TRUE" Then SWorkDays = SWorkDays Or ScheduleDayOfWeek.Thursday
            If PreferencesCVP.GetValue("Schedule.WorkWeek.Friday") = "TRUE" Then SWorkDays = SWorkDays Or ScheduleDayOfWeek.Friday
            If PreferencesCVP.GetValue("Schedule.WorkWeek.Saturday") = "TRUE" Then SWorkDays = SWorkDays Or ScheduleDayOfWeek.Saturday
            If PreferencesCVP.GetValue("Schedule.WorkWeek.Sunday") = "TRUE" Then SWorkDays = SWorkDays Or ScheduleDayOfWeek.Sunday
            ' If no day is marked, the week falls back to Monday to Friday rather than an empty
            ' work week.
            If SWorkDays = 0 Then SWorkDays = ScheduleDayOfWeek.Monday Or ScheduleDayOfWeek.Tuesday Or ScheduleDayOfWeek.Wednesday Or ScheduleDayOfWeek.Thursday Or ScheduleDayOfWeek.Friday
            ' This sets this instance's Schedule1, not the one on the passed control.
            Schedule1.WorkWeek = SWorkDays

            ' Stored as a digit: "0" means the control's default, and "1" to "7" map to Sunday
            ' through Saturday.
            Dim sFirstDayOfWeek As String = PreferencesCVP.GetValue("Calendar.FirstDayOfWeek")

            If sFirstDayOfWeek = "0" Then
                UsrViewCalendar.calendar1.FirstDayOfWeek = Janus.Windows.Schedule.CalendarDayOfWeek.Default
            ElseIf sFirstDayOfWeek = "1" Then
                UsrViewCalendar.calendar1.FirstDayOfWeek = Janus.Windows.Schedule.CalendarDayOfWeek.Sunday
            ElseIf sFirstDayOfWeek = "2" Then
                UsrViewCalendar.calendar1.FirstDayOfWeek = Janus.Windows.Schedule.CalendarDayOfWeek.Monday
            ElseIf sFirstDayOfWeek = "3" Then
                UsrViewCalendar.calendar1.FirstDayOfWeek = Janus.Windows.Schedule.CalendarDayOfWeek.Tuesday
            ElseIf sFirstDayOfWeek = "4" Then
                UsrViewCalendar.calendar1.FirstDayOfWeek = Janus.Windows.Schedule.CalendarDayOfWeek.Wednesday
            ElseIf sFirstDayOfWeek = "5" Then
                UsrViewCalendar.calendar1.FirstDayOfWeek = Janus.Windows.Schedule.CalendarDayOfWeek.Thursday
            ElseIf sFirstDayOfWeek = "6" Then
                UsrViewCalendar.calendar1.FirstDayOfWeek = Janus.Windows.Schedule.CalendarDayOfWeek.Friday
            ElseIf sFirstDayOfWeek = "7" Then
                ' "7" is the last mapped value; anything outside "0" to "7" is handled by the
                ' branch below.
                UsrViewCalendar.calendar1.FirstDayOfWeek = Janus.Windows.Schedule.CalendarDayOfWeek.Saturday
            Else
                ' Empty or unrecognised values keep the default first day of the week.
                UsrViewCalendar.calendar1.FirstDayOfWeek = Janus.Windows.Schedule.CalendarDayOfWeek.Default

            End If

            Dim sWeekRule As String
            ' The key is spelled "FirstWeekOfyear", and that spelling must match the stored key.
            ' "0", "1" and "2" map to FirstDay, FirstFullWeek and FirstFourDayWeek.
            sWeekRule = PreferencesCVP.GetValue("Calendar.FirstWeekOfyear")
            If sWeekRule = "0" Then
                UsrViewCalendar.calendar1.WeekRule = Globalization.CalendarWeekRule.FirstDay
            ElseIf sWeekRule = "1" Then
                UsrViewCalendar.calendar1.WeekRule = Globalization.CalendarWeekRule.FirstFullWeek
            ElseIf sWeekRule = "2" Then
                UsrViewCalendar.calendar1.WeekRule = Globalization.CalendarWeekRule.FirstFourDayWeek
            Else
                ' An empty or unknown rule falls back to FirstDay, the same as "0".
                UsrViewCalendar.calendar1.WeekRule = Globalization.CalendarWeekRule.FirstDay
            End If
            Dim sWorkStart As String = String.Empty
            ' The work start is stored as minutes after midnight. For example, "510" gives
            ' TimeSpan(0, 510, 0), which is 08:30. A non-numeric value throws and jumps to the
            ' outer catch, which skips every remaining setting.
            sWorkStart = PreferencesCVP.GetValue("Schedule.WorkStartTime")
            If sWorkStart <> String.Empty Then
                ' The schedule and the separate day view are always given the same work hours.
                UsrViewCalendar.Schedule1.WorkStartTime = New TimeSpan(0, sWorkStart, 0)
                UsrViewCalendar.ScheduleDayView.WorkStartTime = New TimeSpan(0, sWorkStart, 0)
            Else
                ' 8 * 60 = 480 minutes, so the default work start is 08:00.
                UsrViewCalendar.Schedule1.WorkStartTime = New TimeSpan(0, 8 * 60, 0)
                UsrViewCalendar.ScheduleDayView.WorkStartTime = New TimeSpan(0, 8 * 60, 0)
            End If

            ' The same variable is reused for the work end, again in minutes after midnight.
            sWorkStart = PreferencesCVP.GetValue("Schedule.WorkEndTime")
            If sWorkStart <> String.Empty Then
                UsrViewCalendar.Schedule1.WorkEndTime = New TimeSpan(0, sWorkStart, 0)
                UsrViewCalendar.ScheduleDayView.WorkEndTime = New TimeSpan(0, sWorkStart, 0)
            Else
                ' 17 * 60 = 1020 minutes, so the default work end is 17:00.
                UsrViewCalendar.Schedule1.WorkEndTime = New TimeSpan(0, 17 * 60, 0)
                UsrViewCalendar.ScheduleDayView.WorkEndTime = New TimeSpan(0, 17 * 60, 0)
            End If

            Dim sDayStartHour As String
            sDayStartHour = PreferencesCVP.GetValue("Schedule.DayStartTime")
            If sDayStartHour <> String.Empty Then
                ' Only whole hours from 0 to 24 inclusive are applied. An out-of-range value such
                ' as "25" is ignored, and the control keeps its current start hour.
                If CInt(sDayStartHour) >= 0 And CInt(sDayStartHour) <= 24 Then
                    UsrViewCalendar.Schedule1.DayStartHour = sDayStartHour
                    UsrViewCalendar.ScheduleDayView.DayStartHour = sDayStartHour
                End If
            End If

            Dim sDayEndHour As String
            sDayEndHour = PreferencesCVP.GetValue("Schedule.DayEndTime")
            If sDayEndHour <> String.Empty Then
                ' The same 0 to 24 check applies to the end hour. The start and end hours are not
                ' checked against each other.
                If CInt(sDayEndHour) >= 0 And CInt(sDayEndHour) <= 24 Then
                    UsrViewCalendar.Schedule1.DayEndHour = sDayEndHour
                    UsrViewCalendar.ScheduleDayView.DayEndHour = sDayEndHour
                End If
            End If

            ' Only the exact text "TwentyFourHours" selects the 24-hour format; any other value,
            ' including empty, gives twelve hours.
            If PreferencesCVP.GetValue("Schedule.TimeFormat") = "TwentyFourHours" Then
                UsrViewCalendar.Schedule1.TimeFormat = Janus.Windows.Schedule.TimeFormat.TwentyFourHours
                UsrViewCalendar.ScheduleDayView.TimeFormat = Janus.Windows.Schedule.TimeFormat.TwentyFourHours
            Else
                UsrViewCalendar.Schedule1.TimeFormat = Janus.Windows.Schedule.TimeFormat.TwelveHours
                UsrViewCalendar.ScheduleDayView.TimeFormat = Janus.Windows.Schedule.TimeFormat.TwelveHours
            End If

            ' A row count of 0 also hides the all-day area. Any other count shows it. An empty
            ' value leaves the current row count.
            If PreferencesCVP.GetValue("Schedule.MaxAllDayRows") <> String.Empty Then
                ' The string is converted to the row count on this instance's Schedule1, while the
                ' check below reads the passed control's Schedule1.
                Schedule1.MaxAllDayRows = PreferencesCVP.GetValue("Schedule.MaxAllDayRows")
            End If
            If UsrViewCalendar.Schedule1.MaxAllDayRows = 0 Then
                UsrViewCalendar.Schedule1.ShowAllDayArea = False
            Else
                UsrViewCalendar.Schedule1.ShowAllDayArea = True
            End If
            Dim sInterval As String
            sInterval = PreferencesCVP.GetValue("Schedule.Interval")
            ' The interval is stored as the enum member's name. Empty or unknown names fall back
            ' to ThirtyMinutes.
            If sInterval = "FiveMinutes" Then
                UsrViewCalendar.Schedule1.Interval = Janus.Windows.Schedule.Interval.FiveMinutes
                UsrViewCalendar.ScheduleDayView.Interval = Janus.Windows.Schedule.Interval.FiveMinutes
            ElseIf sInterval = "TenMinutes" Then
                UsrViewCalendar.Schedule1.Interval = Janus.Windows.Schedule.Interval.TenMinutes
                UsrViewCalendar.ScheduleDayView.Interval = Janus.Windows.Schedule.Interval.TenMinutes
            ElseIf sInterval = "FifteenMinutes" Then
                UsrViewCalendar.Schedule1.Interval = Janus.Windows.Schedule.Interval.FifteenMinutes
                UsrViewCalendar.ScheduleDayView.Interval = Janus.Windows.Schedule.Interval.FifteenMinutes
            ElseIf sInterval = "TwentyMinutes" Then
                UsrViewCalendar.Schedule1.Interval = Janus.Windows.Schedule.Interval.TwentyMinutes
                UsrViewCalendar.ScheduleDayView.Interval = Janus.Windows.Schedule.Interval.TwentyMinutes
            ElseIf sInterval = "ThirtyMinutes" Then
                UsrViewCalendar.Schedule1.Interval = Janus.Windows.Schedule.Interval.ThirtyMinutes
                UsrViewCalendar.ScheduleDayView.Interval = Janus.Windows.Schedule.Interval.ThirtyMinutes
            ElseIf sInterval = "SixtyMinutes" Then
                UsrViewCalendar.Schedule1.Interval = Janus.Windows.Schedule.Interval.SixtyMinutes
                UsrViewCalendar.ScheduleDayView.Interval = Janus.Windows.Schedule.Interval.SixtyMinutes
            Else
                UsrViewCalendar.Schedule1.Interval = Janus.Windows.Schedule.Interval.ThirtyMinutes
                UsrViewCalendar.ScheduleDayView.Interval = Janus.Windows.Schedule.Interval.ThirtyMinutes
            End If
            ' Hiding times turns the clocks off, and the branch below then picks ClockStyle 2;
            ' showing them picks ClockStyle 0.
            If PreferencesCVP.GetValue("Schedule.HideTime") = "TRUE" Then
                UsrViewCalendar.Schedule1.ShowTimeAsClocks = False
            Else
                UsrViewCalendar.Schedule1.ShowTimeAsClocks = True
            End If
            UsrViewCalendar.Schedule1.ClockStyle = 2
            If Not UsrViewCalendar.Schedule1.ShowTimeAsClocks Then
                UsrViewCalendar.Schedule1.ClockStyle = 2
            Else
                UsrViewCalendar.Schedule1.ClockStyle = 0
            End If

            ' The inner Try wraps only the tooltip setup, so a bad tooltip font is ignored
            ' silently and the day, week and month fonts are still applied.
            Try
                Try

                    ' The super tooltip is on unless the value is exactly "FALSE", so an empty
                    ' value turns it on. The plain schedule tooltips are switched off so that only
                    ' one kind shows.
                    If PreferencesCVP.GetValue("Schedule.SuperTooltip.Switch") <> "FALSE" Then
                        UsrViewCalendar.Schedule1.ShowToolTips = False
                        UsrViewCalendar.ShowSuperToolTip = True

                        ' The font style is a sum of flags. Regular is zero, so Bold TRUE, Italic
                        ' FALSE and Underline TRUE gives Bold plus Underline. An empty or
                        ' non-numeric size makes the Single conversion throw, which lands in the
                        ' empty catch below.
                        UsrViewCalendar.SuperToolTip.FooterFont = New System.Drawing.Font(PreferencesCVP.GetValue("Schedule.SuperTooltipFooterFont.Name"), CType(PreferencesCVP.GetValue("Schedule.SuperTooltipFooterFont.Size"), Single), IIf(PreferencesCVP.GetValue("Schedule.SuperTooltipFooterFont.Bold") = "TRUE", FontStyle.Bold, FontStyle.Regular) + IIf(PreferencesCVP.GetValue("Schedule.SuperTooltipFooterFont.Italic") = "TRUE", FontStyle.Italic, FontStyle.Regular) + IIf(PreferencesCVP.GetValue("Schedule.SuperTooltipFooterFont.Underline") = "TRUE", FontStyle.Underline, FontStyle.Regular), System.Drawing.GraphicsUnit.Point)
                        UsrViewCalendar.SuperToolTip.Font = New System.Drawing.Font(PreferencesCVP.GetValue("Schedule.SuperTooltipFont.Name"), CType(PreferencesCVP.GetValue("Schedule.SuperTooltipFont.Size"), Single), IIf(PreferencesCVP.GetValue("Schedule.SuperTooltipFont.Bold") = "TRUE", FontStyle.Bold, FontStyle.Regular) + IIf(PreferencesCVP.GetValue("Schedule.SuperTooltipFont.Italic") = "TRUE", FontStyle.Italic, FontStyle.Regular) + IIf(PreferencesCVP.GetValue("Schedule.SuperTooltipFont.Underline") = "TRUE", FontStyle.Underline, FontStyle.Regular), System.Drawing.GraphicsUnit.Point)

                    Else
                        UsrViewCalendar.Schedule1.ShowToolTips = True
                        UsrViewCalendar.ShowSuperToolTip = False
                    End If

                Catch e As Exception

                End Try

                ' Each view font is rebuilt only when its size is stored; without a size the
                ' control keeps its current font.
                If PreferencesCVP.GetValue("Schedule.DayViewFont.Size") <> String.Empty Then
                    UsrViewCalendar.ScheduleDayView.DayFont = New System.Drawing.Font(PreferencesCVP.GetValue("Schedule.DayViewFont.Name"), CType(PreferencesCVP.GetValue("Schedule.DayViewFont.Size"), Single), IIf(PreferencesCVP.GetValue("Schedule.DayViewFont.Bold") = "TRUE", FontStyle.Bold, FontStyle.Regular) + IIf(PreferencesCVP.GetValue("Schedule.DayViewFont.Italic") = "TRUE", FontStyle.Italic, FontStyle.Regular) + IIf(PreferencesCVP.GetValue("Schedule.DayViewFont.Underline") = "TRUE", FontStyle.Underline, FontStyle.Regular), System.Drawing.GraphicsUnit.Point)
                End If
                If PreferencesCVP.GetValue("Schedule.DayFont.Size") <> String.Empty Then
                    ' The day, week and month fonts of Schedule1 use separate keys, built the same
                    ' way as the day-view font above.
                    UsrViewCalendar.Schedule1.DayFont = New System.Drawing.Font(PreferencesCVP.GetValue("Schedule.DayFont.Name"), CType(PreferencesCVP.GetValue("Schedule.DayFont.Size"), Single), IIf(PreferencesCVP.GetValue("Schedule.DayFont.Bold") = "TRUE", FontStyle.Bold, FontStyle.Regular) + IIf(PreferencesCVP.GetValue("Schedule.DayFont.Italic") = "TRUE", FontStyle.Italic, FontStyle.Regular) + IIf(PreferencesCVP.GetValue("Schedule.DayFont.Underline") = "TRUE", FontStyle.Underline, FontStyle.Regular), System.Drawing.GraphicsUnit.Point)
                End If
                If PreferencesCVP.GetValue("Schedule.WeekFont.Size") <> String.Empty Then
                    UsrViewCalendar.Schedule1.WeekFont = New System.Drawing.Font(PreferencesCVP.GetValue("Schedule.WeekFont.Name"), CType(PreferencesCVP.GetValue("Schedule.WeekFont.Size"), Single), IIf(PreferencesCVP.GetValue("Schedule.WeekFont.Bold") = "TRUE", FontStyle.Bold, FontStyle.Regular) + IIf(PreferencesCVP.GetValue("Schedule.WeekFont.Italic") = "TRUE", FontStyle.Italic, FontStyle.Regular) + IIf(PreferencesCVP.GetValue("Schedule.WeekFont.Underline") = "TRUE", FontStyle.Underline, FontStyle.Regular), System.Drawing.GraphicsUnit.Point)
                End If
                If PreferencesCVP.GetValue("Schedule.MonthFont.Size") <> String.Empty Then
                    UsrViewCalendar.Schedule1.MonthFont = New System.Drawing.Font(PreferencesCVP.GetValue("Schedule.MonthFont.Name"), CType(PreferencesCVP.GetValue("Schedule.MonthFont.Size"), Single), IIf(PreferencesCVP.GetValue("Schedule.MonthFont.Bold") = "TRUE", FontStyle.Bold, FontStyle.Regular) + IIf(PreferencesCVP.GetValue("Schedule.MonthFont.Italic") = "TRUE", FontStyle.Italic, FontStyle.Regular) + IIf(PreferencesCVP.GetValue("Schedule.MonthFont.Underline") = "TRUE", FontStyle.Underline, FontStyle.Regular), System.Drawing.GraphicsUnit.Point)
                End If

            Catch eFonts As Exception

            End Try

            ' The key is spelled "CompressWeenEnds", and that spelling must match the stored key.
            UsrViewCalendar.Schedule1.CompressWeekEnds = IIf(PreferencesCVP.GetValue("Schedule.CompressWeenEnds") = "TRUE", True, False)

            Dim scolor As String = String.Empty
            ' Colours are stored as signed ARGB integers in text form and converted to an Integer
            ' for Color.FromArgb. A non-numeric value throws and skips the rest of the block.
            scolor = PreferencesCVP.GetValue("Schedule.WorkingHourBackgroundStyle.BackColor")
            If scolor <> String.Empty Then
                UsrViewCalendar.Schedule1.WorkingHourBackgroundStyle.BackColor = System.Drawing.Color.FromArgb(scolor)
                UsrViewCalendar.ScheduleDayView.WorkingHourBackgroundStyle.BackColor = System.Drawing.Color.FromArgb(scolor)
            End If
            scolor = PreferencesCVP.GetValue("Schedule.NonWorkingHourBackgroundStyle.BackColor")
            If scolor <> String.Empty Then
                ' A stored "-1" is replaced with a fixed colour value. This happens only for the
                ' non-working-hour and alternating-month-day colours, not for the other three.
                If scolor = "-1" Then scolor = "-526345"
                ' The non-working-hour setting is written to HourBackgroundStyle, which is the
                ' general hour background, on both controls.
                UsrViewCalendar.Schedule1.HourBackgroundStyle.BackColor = System.Drawing.Color.FromArgb(scolor)
                UsrViewCalendar.ScheduleDayView.HourBackgroundStyle.BackColor = System.Drawing.Color.FromArgb(scolor)
            End If
            scolor = PreferencesCVP.GetValue("Schedule.WeekDaysBackgroundStyle.BackColor")
            If scolor <> String.Empty Then
                UsrViewCalendar.Schedule1.WeekDaysBackgroundStyle.BackColor = System.Drawing.Color.FromArgb(scolor)
                UsrViewCalendar.ScheduleDayView.WeekDaysBackgroundStyle.BackColor = System.Drawing.Color.FromArgb(scolor)
            End If
            scolor = PreferencesCVP.GetValue("Schedule.MonthDaysFormatStyle.BackColor")
            If scolor <> String.Empty Then
                UsrViewCalendar.Schedule1.MonthDaysFormatStyle.BackColor = System.Drawing.Color.FromArgb(scolor)
                UsrViewCalendar.ScheduleDayView.MonthDaysFormatStyle.BackColor = System.Drawing.Color.FromArgb(scolor)
            End If
            scolor = PreferencesCVP.GetValue("Schedule.AlternatingMonthDaysFormatStyle.BackColor")
            If scolor <> String.Empty Then

                If scolor = "-1" Then scolor = "-526345"
                UsrViewCalendar.Schedule1.AlternatingMonthDaysFormatStyle.BackColor = System.Drawing.Color.FromArgb(scolor)
                UsrViewCalendar.ScheduleDayView.AlternatingMonthDaysFormatStyle.BackColor = System.Drawing.Color.FromArgb(scolor)
            End If

            ' The number of month weeks and the row height are applied only when stored, and are
            ' converted from text as they are assigned.
            If PreferencesCVP.GetValue("Schedule.Month.NumberofWeeks") <> String.Empty Then UsrViewCalendar.Schedule1.Weeks = PreferencesCVP.GetValue("Schedule.Month.NumberofWeeks")
            If PreferencesCVP.GetValue("Schedule.RowHeight") <> String.Empty Then UsrViewCalendar.Schedule1.RowHeight = PreferencesCVP.GetValue("Schedule.RowHeight")

            '********************************************************************************************************************************
            'add handlers for the toolbars
            AddHandlersToolbar()

        Catch eALL As Exception
            ' Any exception in this block lands here. The settings after the failing line, and the
            ' toolbar handlers, are skipped, but the activity types, the timeline and the selector
            ' binding below still run.
            Gallanex.Common.Utilities.LogError.Write(eALL, "UsrViewCalendar:LoadPreferences")

        End Try

        ' The activity-type file names come from the toolkit store, not the calendar store, so
        ' this block depends on the toolkit store having been created.
        Try
            'THE DEFAULT FOR THIS IS THE CONTAINER FOR THE ACTIVITY FORM
            odsTypesEditForms = Gallanex.Common.Classes.Activities.LoadActivityTypesFromXML(HostFramework, Preferences.xmlFileNameCalendarTypesEditForm, False)
            ' If the edit-form load throws, the projects load is skipped as well, because both
            ' calls share one Try block.
            odsTypesProjects = Gallanex.Common.Classes.Activities.LoadActivityTypesFromXML(HostFramework, Preferences.xmlFileNameCalendarTypesProjects, False)
        Catch ePREFCATEDITFORM As Exception
            Gallanex.Common.Utilities.LogError.Write(ePREFCATEDITFORM, "UsrViewCalendar:LoadPreferences:odsTypesEditForms")

        End Try

        Try
            ' The timeline receives the calendar store itself, so it reads the same settings
            ' source as the schedule.
            If Not Me.Timeline Is Nothing Then
                Timeline.LoadPreferences(PreferencesCVP)
            End If
        Catch eTIMELINUSR As Exception
            Gallanex.Common.Utilities.LogError.Write(eTIMELINUSR, "UsrViewCalendar:LoadPreferences:TimeLine")
        End Try

        ' Outside every Try block, so it runs after any logged failure, and any exception it
        ' throws goes to the caller.
        Call BindSelectorsAll()

    End Sub

#End Region

End Class
