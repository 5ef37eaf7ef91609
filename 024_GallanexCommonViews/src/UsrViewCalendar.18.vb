' Applies a user's stored calendar preferences to the calendar user control. It first builds three
' preference stores from per-user folders under My Documents and the workgroup path, then reads
' text values from the calendar store to set up the month calendar, the schedule, the day-view
' schedule and the timeline. The stores must be created first, because every later block reads
' PreferencesCVP, and the extended-activity store takes its shared flag from it. The main stages
' each sit in their own Try that logs through LogError.Write, so a failure in one stage does not
' stop the next. Most settings go to the passed-in control instance, while grid layouts, panel
' layouts, tooltips and timeline tiers use this instance's own members.
#Region "Imports"

Imports System.Globalization
Imports System.configuration
Imports Janus.Windows
Imports Janus.Windows.UI
Imports Janus.Windows.GridEX
Imports DevComponents.DotNetBar
Imports Janus.Windows.CalendarCombo
Imports Janus.Windows.TimeLine
Imports Janus.Windows.Schedule
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports Microsoft.VisualBasic
Imports Act.Shared
Imports Act.Common
Imports Act.Common.Data
Imports Act.BackOffice
Imports Act.BackOffice.ACTGlobals
Imports Act.Framework.Globals
Imports Act.BackOffice.ACTClasses
Imports Act.Control
Imports Act.UI
Imports Act.Framework
Imports Act.System
Imports Act.Common.Forms
Imports Act.Common.Classes
Imports Gallanex.Classes
Imports Act.Shared.Collections
Imports Janus.Data
Imports Act.Common.UI
Imports DevExpress.XtraPivotGrid
Imports DevExpress.XtraCharts
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.Utilities
Imports Gallanex.Common
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Toolkit
Imports Gallanex.Common.WebService
Imports Gallanex.Common.Data
Imports Gallanex.Common.Classes.ClassStyleSheet
Imports Gallanex.Common.Classes.Classes
Imports Gallanex.Common.Utilities.StringFunctions
Imports Gallanex.Common.Utilities.ConfigFunctions
Imports Gallanex.Common.Utilities.LogError
Imports Gallanex.Views
Imports Gallanex.Common.Views.View
Imports gcalendar
Imports gextension
Imports gdata
Imports Microsoft
Imports Act.Shared.Licensing
#End Region

#Region "Calendar Form"

Partial Public Class UsrViewCalendar
    Inherits System.Windows.Forms.UserControl

#Region "Preferences"


    ''' <summary>
    ''' Loads the form preferences and settings
    ''' </summary>
    Public Sub LoadPreferences(ByVal UsrViewCalendar As UsrViewCalendar)

        ' Clears the project entity manager field at the start of every load; the
        ' EntityManagerProject value passed to both grid layout loads further down is read after
        ' this reset, within the same call.
        _EntityManagerProject = Nothing

        ' Calendar preferences come from a per-user folder under My Documents, scoped by the
        ' workgroup path and the current database name. If construction throws, the error is
        ' logged and loading continues, but each later block reads PreferencesCVP, so those blocks
        ' work with whatever that field then holds and may fail and log in turn.
        Try
            PreferencesCVP = New Classes.Preferences_Calendar(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\Gallanex Impact V4\\" & "Gallanex.Views.Calendar\", HostFramework.SupplementalFileManager.Workgroup.Path.ToString, HostFramework.CurrentDatabase.ToString)
        Catch ex As Exception
            LogError.Write(ex, "usrViewCalendarLoadPreferences:NewPreferences")
        End Try

        ' The toolkit store uses the same per-user base folder with a different subfolder; its
        ' database name is set after construction and before the sub-entity data set is requested
        ' from it. If the constructor throws, oDSSubEntities is not reassigned.
        Try
            PreferencesDIT = New Classes.Preferences_Impact(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\Gallanex Impact V4\\" & "Gallanex.UI.Toolkit\", HostFramework.SupplementalFileManager.Workgroup.Path.ToString)
            PreferencesDIT.CurrentDatabaseName = HostFramework.CurrentDatabase
            oDSSubEntities = PreferencesDIT.GetSubEntitiesDataSet(HostFramework)
        Catch ex As Exception
            LogError.Write(ex, "usrViewCalendarLoadPreferences:NewPreferencesDIT")
        End Try

        ' The extended-activity store takes its shared flag from the calendar store: only the
        ' exact text "TRUE" in SharedPreferences gives True, while "true", empty or any other text
        ' gives False. If PreferencesCVP is Nothing here, reading it throws and only this block is
        ' skipped.
        Try
            PreferencesEntityExtended = New Classes.Preferences_View(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\Gallanex Impact V4\\" & "Gallanex.UI.Toolkit\", _
                                                                     HostFramework.SupplementalFileManager.Workgroup.Path.ToString, _
                                                                    HostFramework.CurrentDatabase, _
                                                                    ACTData.GALLANEX_EXTENDED_ACTIVITY, _
                                                                    IIf(PreferencesCVP.SharedPreferences = "TRUE", _
                                                                    True, _
                                                                    False), _
                                                                    String.Empty)

        Catch ex As Exception
            LogError.Write(ex, "usrViewCalendarLoadPreferences:PreferencesEntityExtended")
        End Try

        ' Everything from here to AddHandlersToolbar shares one Try, so a conversion error in any
        ' numeric or colour setting stops all remaining settings in this block and is logged under
        ' "UsrViewCalendar:LoadPreferences".
        Try
            ' Layouts for the schedule's task grid and for the task list are loaded from files in
            ' the current database folder; both calls pass the Activity table name and the project
            ' entity manager.
            GridExLoadLayouts(PreferencesCVP.CurrentDatabaseFolder & PreferencesCVP.xmlFileNameCurrentLayoutSchedule, String.Empty, usrGridExSchedule.GridEXTasks, HostFramework, String.Empty, ACTData.ACTTableName.Activity, EntityManagerProject)
            GridExLoadLayouts(PreferencesCVP.CurrentDatabaseFolder & PreferencesCVP.xmlFileNameCurrentLayoutTaskList, String.Empty, GridExTaskList, HostFramework, String.Empty, ACTData.ACTTableName.Activity, EntityManagerProject)
            ' When panel positions are kept per schedule view, the view's name is appended to the
            ' layout file name after a dot, so base name N and view V load N.V; otherwise one file
            ' N serves all views.
            If PreferencesCVP.GetValue("Schedule.UniquePanelsPosition") = "TRUE" Then
                Gallanex.Common.GridEx.PanelFunctions.PanelLoadLayouts(PreferencesCVP.xmlFileNamePanelLayout & "." & Schedule1.View.ToString, UiPanelManager1)
            Else
                Gallanex.Common.GridEx.PanelFunctions.PanelLoadLayouts(PreferencesCVP.xmlFileNamePanelLayout, UiPanelManager1)
            End If

            ' Boolean preferences are stored as text and compared exactly with "TRUE"; a missing
            ' key, empty text or other casing turns the option off. For BoldDatesMode, TRUE
            ' selects Date and anything else selects Day.
            UsrViewCalendar.calendar1.AllowDrop = IIf(PreferencesCVP.GetValue("Calendar.AllowDrop") = "TRUE", True, False)
            UsrViewCalendar.calendar1.BoldDatesMode = IIf(PreferencesCVP.GetValue("Calendar.BoldDatesMode") = "TRUE", BoldDatesMode.Date, BoldDatesMode.Day)
            UsrViewCalendar.calendar1.WeekNumbers = IIf(PreferencesCVP.GetValue("Calendar.WeekNumbers") = "TRUE", True, False)

            ' The work week is built as a flag set with one bit per day whose key is "TRUE". For
            ' example, Monday and Thursday set to TRUE give Monday Or Thursday, and every other
            ' day stays non-working.
            Dim oScheduleDayOfWeekWork As ScheduleDayOfWeek = ScheduleDayOfWeek.None
            If PreferencesCVP.GetValue("Schedule.WorkWeek.Monday") = "TRUE" Then
                oScheduleDayOfWeekWork = oScheduleDayOfWeekWork Or ScheduleDayOfWeek.Monday
            End If
            If PreferencesCVP.GetValue("Schedule.WorkWeek.Tuesday") = "TRUE" Then
                oScheduleDayOfWeekWork = oScheduleDayOfWeekWork Or ScheduleDayOfWeek.Tuesday
            End If
            If PreferencesCVP.GetValue("Schedule.WorkWeek.Wednesday") = "TRUE" Then
                oScheduleDayOfWeekWork = oScheduleDayOfWeekWork Or ScheduleDayOfWeek.Wednesday
            End If
            If PreferencesCVP.GetValue("Schedule.WorkWeek.Thursday") = "TRUE" Then
                oScheduleDayOfWeekWork = oScheduleDayOfWeekWork Or ScheduleDayOfWeek.Thursday
            End If
            If PreferencesCVP.GetValue("Schedule.WorkWeek.Friday") = "TRUE" Then
                oScheduleDayOfWeekWork = oScheduleDayOfWeekWork Or ScheduleDayOfWeek.Friday
            End If
            If PreferencesCVP.GetValue("Schedule.WorkWeek.Saturday") = "TRUE" Then
                oScheduleDayOfWeekWork = oScheduleDayOfWeekWork Or ScheduleDayOfWeek.Saturday
            End If
            If PreferencesCVP.GetValue("Schedule.WorkWeek.Sunday") = "TRUE" Then
                oScheduleDayOfWeekWork = oScheduleDayOfWeekWork Or ScheduleDayOfWeek.Sunday
            End If
            ' With no working day selected, the work week falls back to Monday through Friday, so
            ' this method never assigns an empty work week.
            If oScheduleDayOfWeekWork = ScheduleDayOfWeek.None Then
                oScheduleDayOfWeekWork = ScheduleDayOfWeek.Monday Or ScheduleDayOfWeek.Tuesday Or ScheduleDayOfWeek.Wednesday Or ScheduleDayOfWeek.Thursday Or ScheduleDayOfWeek.Friday
            End If
            ' Schedule1 and Timeline1 receive the same flag value, which keeps the work weeks of
            ' the two views equal.
            UsrViewCalendar.Schedule1.WorkWeek = oScheduleDayOfWeekWork
            UsrViewCalendar.Timeline1.WorkWeek = oScheduleDayOfWeekWork

            ' Stored digits map to days: "0" gives None, "1" through "7" give Monday through
            ' Sunday, and any other text, including empty, gives Sunday. Only calendar1 is
            ' affected.
            Select Case PreferencesCVP.GetValue("Calendar.FirstDayOfWeek")
                Case "0"
                    UsrViewCalendar.calendar1.FirstDayOfWeek = CalendarDayOfWeek.None
                Case "1"
                    UsrViewCalendar.calendar1.FirstDayOfWeek = CalendarDayOfWeek.Monday
                Case "2"
                    UsrViewCalendar.calendar1.FirstDayOfWeek = CalendarDayOfWeek.Tuesday
                Case "3"
                    UsrViewCalendar.calendar1.FirstDayOfWeek = CalendarDayOfWeek.Wednesday
                Case "4"
                    UsrViewCalendar.calendar1.FirstDayOfWeek = CalendarDayOfWeek.Thursday
                Case "5"
                    UsrViewCalendar.calendar1.FirstDayOfWeek = CalendarDayOfWeek.Friday
                Case "6"
                    UsrViewCalendar.calendar1.FirstDayOfWeek = CalendarDayOfWeek.Saturday
                Case "7"
                    UsrViewCalendar.calendar1.FirstDayOfWeek = CalendarDayOfWeek.Sunday
                Case Else
                    UsrViewCalendar.calendar1.FirstDayOfWeek = CalendarDayOfWeek.Sunday
            End Select

            ' The first-week-of-year rule uses CalendarWeekRule from System.Globalization: "0" is
            ' FirstDay, "1" FirstFullWeek, "2" FirstFourDayWeek, and anything else FirstDay. It is
            ' applied only to calendar1.
            Select Case PreferencesCVP.GetValue("Calendar.FirstWeekOfyear")
                Case "0"
                    UsrViewCalendar.calendar1.WeekRule = CalendarWeekRule.FirstDay
                Case "1"
                    UsrViewCalendar.calendar1.WeekRule = CalendarWeekRule.FirstFullWeek
                Case "2"
                    UsrViewCalendar.calendar1.WeekRule = CalendarWeekRule.FirstFourDayWeek
                Case Else
                    UsrViewCalendar.calendar1.WeekRule = CalendarWeekRule.FirstDay
            End Select

            Dim sValue As String = String.Empty

            ' Work start is stored as minutes after midnight, so "540" becomes TimeSpan(0, 540,
            ' 0), which is 9:00, on Schedule1, ScheduleDayView and Timeline1. An empty value uses
            ' 480 minutes, which is 8:00; non-numeric text makes CInt throw and ends this block.
            sValue = PreferencesCVP.GetValue("Schedule.WorkStartTime")
            If sValue <> String.Empty Then
                UsrViewCalendar.Schedule1.WorkStartTime = New TimeSpan(0, CInt(sValue), 0)
                UsrViewCalendar.ScheduleDayView.WorkStartTime = New TimeSpan(0, CInt(sValue), 0)
                UsrViewCalendar.Timeline1.WorkStartTime = New TimeSpan(0, CInt(sValue), 0)
            Else
                UsrViewCalendar.Schedule1.WorkStartTime = New TimeSpan(0, 480, 0)
                UsrViewCalendar.ScheduleDayView.WorkStartTime = New TimeSpan(0, 480, 0)
                UsrViewCalendar.Timeline1.WorkStartTime = New TimeSpan(0, 480, 0)
            End If

            ' Work end uses the same minutes-after-midnight format; the empty-value default of
            ' 1020 minutes is 17:00.
            sValue = PreferencesCVP.GetValue("Schedule.WorkEndTime")
            If sValue <> String.Empty Then
                UsrViewCalendar.Schedule1.WorkEndTime = New TimeSpan(0, CInt(sValue), 0)
                UsrViewCalendar.ScheduleDayView.WorkEndTime = New TimeSpan(0, CInt(sValue), 0)
                UsrViewCalendar.Timeline1.WorkEndTime = New TimeSpan(0, CInt(sValue), 0)
            Else
                UsrViewCalendar.Schedule1.WorkEndTime = New TimeSpan(0, 1020, 0)
                UsrViewCalendar.ScheduleDayView.WorkEndTime = New TimeSpan(0, 1020, 0)
                UsrViewCalendar.Timeline1.WorkEndTime = New TimeSpan(0, 1020, 0)
            End If

            Dim sValue2 As String = String.Empty

            ' Day start is a whole hour accepted only from 0 to 24 inclusive; an out-of-range
            ' number such as 25, or an empty value, leaves the current hour unchanged. It goes to
            ' Schedule1 and ScheduleDayView only, not to the timeline.
            sValue2 = PreferencesCVP.GetValue("Schedule.DayStartTime")
            If sValue2 <> String.Empty Then
                If CInt(sValue2) >= 0 And CInt(sValue2) <= 24 Then
                    UsrViewCalendar.Schedule1.DayStartHour = CInt(sValue2)
                    UsrViewCalendar.ScheduleDayView.DayStartHour = CInt(sValue2)
                End If
            Else
            End If

            Dim sValue1 As String = String.Empty

            ' Day end follows the same 0 to 24 rule; for example "18" sets DayEndHour to 18 on
            ' both schedules, while "30" is ignored.
            sValue1 = PreferencesCVP.GetValue("Schedule.DayEndTime")
            If sValue1 <> String.Empty Then
                If CInt(sValue1) >= 0 And CInt(sValue1) <= 24 Then
                    UsrViewCalendar.Schedule1.DayEndHour = CInt(sValue1)
                    UsrViewCalendar.ScheduleDayView.DayEndHour = CInt(sValue1)
                End If
            Else
            End If


            ' Only the exact text "TwentyFourHours" selects 24-hour time; every other value,
            ' including empty, gives 12-hour time on all three views. The schedules and the
            ' timeline use separate TimeFormat enums from their own namespaces.
            If PreferencesCVP.GetValue("Schedule.TimeFormat") = "TwentyFourHours" Then
                UsrViewCalendar.Schedule1.TimeFormat = Janus.Windows.Schedule.TimeFormat.Hours24
                UsrViewCalendar.ScheduleDayView.TimeFormat = Janus.Windows.Schedule.TimeFormat.Hours24
                UsrViewCalendar.Timeline1.TimeFormat = Janus.Windows.TimeLine.TimeFormat.Hours24
            Else
                UsrViewCalendar.Schedule1.TimeFormat = Janus.Windows.Schedule.TimeFormat.Hours12
                UsrViewCalendar.ScheduleDayView.TimeFormat = Janus.Windows.Schedule.TimeFormat.Hours12
                UsrViewCalendar.Timeline1.TimeFormat = Janus.Windows.TimeLine.TimeFormat.Hours12
            End If

            ' The preference string, when stored, is converted implicitly to an integer. A
            ' non-numeric value throws, so the remaining settings in this block are not applied.
            ' An empty value leaves the current row count. A value of 0 hides the all-day area,
            ' and any other number shows it.
            If PreferencesCVP.GetValue("Schedule.MaxAllDayRows") <> String.Empty Then
                UsrViewCalendar.Schedule1.MaxAllDayRows = PreferencesCVP.GetValue("Schedule.MaxAllDayRows")
            End If
            If UsrViewCalendar.Schedule1.MaxAllDayRows = 0 Then
                UsrViewCalendar.Schedule1.ShowAllDayArea = False
            Else
                UsrViewCalendar.Schedule1.ShowAllDayArea = True
            End If

            ' Stored interval names map to slot lengths on both schedules; "SixtyMinutes" maps to
            ' OneHour, and an unknown or empty name falls back to ThirtyMinutes.
            Select Case PreferencesCVP.GetValue("Schedule.Interval")
                Case "FiveMinutes"
                    UsrViewCalendar.Schedule1.Interval = Interval.FiveMinutes
                    UsrViewCalendar.ScheduleDayView.Interval = Interval.FiveMinutes
                Case "TenMinutes"
                    UsrViewCalendar.Schedule1.Interval = Interval.TenMinutes
                    UsrViewCalendar.ScheduleDayView.Interval = Interval.TenMinutes
                Case "FifteenMinutes"
                    UsrViewCalendar.Schedule1.Interval = Interval.FifteenMinutes
                    UsrViewCalendar.ScheduleDayView.Interval = Interval.FifteenMinutes
                Case "TwentyMinutes"
                    UsrViewCalendar.Schedule1.Interval = Interval.TwentyMinutes
                    UsrViewCalendar.ScheduleDayView.Interval = Interval.TwentyMinutes
                Case "ThirtyMinutes"
                    UsrViewCalendar.Schedule1.Interval = Interval.ThirtyMinutes
                    UsrViewCalendar.ScheduleDayView.Interval = Interval.ThirtyMinutes
                Case "SixtyMinutes"
                    UsrViewCalendar.Schedule1.Interval = Interval.OneHour
                    UsrViewCalendar.ScheduleDayView.Interval = Interval.OneHour
                Case Else
                    UsrViewCalendar.Schedule1.Interval = Interval.ThirtyMinutes
                    UsrViewCalendar.ScheduleDayView.Interval = Interval.ThirtyMinutes
            End Select


            ' HideTime set to "TRUE" turns the clock display off; any other value turns it on.
            If PreferencesCVP.GetValue("Schedule.HideTime") = "TRUE" Then
                UsrViewCalendar.Schedule1.ShowTimeAsClocks = False
            Else
                UsrViewCalendar.Schedule1.ShowTimeAsClocks = True
            End If

            ' ClockStyle is reset to NoClocks and then chosen from ShowTimeAsClocks, so shown
            ' clocks use the TwentyFourHour style whatever TimeFormat was chosen above.
            UsrViewCalendar.Schedule1.ClockStyle = ClockStyle.NoClocks
            If UsrViewCalendar.Schedule1.ShowTimeAsClocks = False Then
                UsrViewCalendar.Schedule1.ClockStyle = ClockStyle.NoClocks
            Else
                UsrViewCalendar.Schedule1.ClockStyle = ClockStyle.TwentyFourHour
            End If

            ' This outer Try has an empty Catch: a failure while building the day-view, day, week
            ' or month fonts skips the fonts after it without logging, and the method carries on
            ' with CompressWeekEnds.
            Try
                Try
                    ' Super tooltips are on unless the switch is exactly "FALSE", so a missing or
                    ' empty switch enables them. The flags are set before the fonts are built; if
                    ' a font size is empty or non-numeric, CSng throws, the empty inner Catch
                    ' swallows it, super tooltips stay on with the fonts they already had, and the
                    ' view fonts below still run.
                    If PreferencesCVP.GetValue("Schedule.SuperTooltip.Switch") <> "FALSE" Then
                        Schedule1.ShowToolTips = False
                        ShowSuperToolTip = True

                        ' Font styles are added together from IIf results; because Regular is 0,
                        ' Bold 1, Italic 2 and Underline 4, the sum equals the combined flags.
                        ' Bold and Underline set to TRUE give 1 + 0 + 4 = 5, which is Bold plus
                        ' Underline.
                        SuperToolTip.FooterFont = New Font(PreferencesCVP.GetValue("Schedule.SuperTooltipFooterFont.Name"), _
                                     CSng(PreferencesCVP.GetValue("Schedule.SuperTooltipFooterFont.Size")), _
                                     IIf(PreferencesCVP.GetValue("Schedule.SuperTooltipFooterFont.Bold") = "TRUE", FontStyle.Bold, FontStyle.Regular) + _
                                     IIf(PreferencesCVP.GetValue("Schedule.SuperTooltipFooterFont.Italic") = "TRUE", FontStyle.Italic, FontStyle.Regular) + _
                                     IIf(PreferencesCVP.GetValue("Schedule.SuperTooltipFooterFont.Underline") = "TRUE", FontStyle.Underline, FontStyle.Regular), _
                                     GraphicsUnit.Point)

                        ' The body font is built from the SuperTooltipFont keys in the same way,
                        ' and it is reached only when the footer font was built without error.
                        SuperToolTip.Font = New Font(PreferencesCVP.GetValue("Schedule.SuperTooltipFont.Name"), _
                                     CSng(PreferencesCVP.GetValue("Schedule.SuperTooltipFont.Size")), _
                                     IIf(PreferencesCVP.GetValue("Schedule.SuperTooltipFont.Bold") = "TRUE", FontStyle.Bold, FontStyle.Regular) + _
                                     IIf(PreferencesCVP.GetValue("Schedule.SuperTooltipFont.Italic") = "TRUE", FontStyle.Italic, FontStyle.Regular) + _
                                     IIf(PreferencesCVP.GetValue("Schedule.SuperTooltipFont.Underline") = "TRUE", FontStyle.Underline, FontStyle.Regular), _
                                     GraphicsUnit.Point)

                    Else
                        Schedule1.ShowToolTips = True
                        ShowSuperToolTip = False
                    End If
                Catch ex As Exception
                End Try

                ' Each view font is replaced only when its Size key is non-empty; the Name key is
                ' not checked and goes straight to the Font constructor.
                If PreferencesCVP.GetValue("Schedule.DayViewFont.Size") <> String.Empty Then
                    UsrViewCalendar.ScheduleDayView.DayFont = New Font(PreferencesCVP.GetValue("Schedule.DayViewFont.Name"), _
                                 CSng(PreferencesCVP.GetValue("Schedule.DayViewFont.Size")), _
                                 IIf(PreferencesCVP.GetValue("Schedule.DayViewFont.Bold") = "TRUE", FontStyle.Bold, FontStyle.Regular) + _
                                 IIf(PreferencesCVP.GetValue("Schedule.DayViewFont.Italic") = "TRUE", FontStyle.Italic, FontStyle.Regular) + _
                                 IIf(PreferencesCVP.GetValue("Schedule.DayViewFont.Underline") = "TRUE", FontStyle.Underline, FontStyle.Regular), _
                                 GraphicsUnit.Point)
                End If

                ' The schedule's day font is separate from the ScheduleDayView font above, and
                ' each reads its own group of keys.
                If PreferencesCVP.GetValue("Schedule.DayFont.Size") <> String.Empty Then
                    UsrViewCalendar.Schedule1.DayFont = New Font(PreferencesCVP.GetValue("Schedule.DayFont.Name"), _
                                 CSng(PreferencesCVP.GetValue("Schedule.DayFont.Size")), _
                                 IIf(PreferencesCVP.GetValue("Schedule.DayFont.Bold") = "TRUE", FontStyle.Bold, FontStyle.Regular) + _
                                 IIf(PreferencesCVP.GetValue("Schedule.DayFont.Italic") = "TRUE", FontStyle.Italic, FontStyle.Regular) + _
                                 IIf(PreferencesCVP.GetValue("Schedule.DayFont.Underline") = "TRUE", FontStyle.Underline, FontStyle.Regular), _
                                 GraphicsUnit.Point)
                End If

                If PreferencesCVP.GetValue("Schedule.WeekFont.Size") <> String.Empty Then
                    UsrViewCalendar.Schedule1.WeekFont = New Font(PreferencesCVP.GetValue("Schedule.WeekFont.Name"), _
                                 CSng(PreferencesCVP.GetValue("Schedule.WeekFont.Size")), _
                                 IIf(PreferencesCVP.GetValue("Schedule.WeekFont.Bold") = "TRUE", FontStyle.Bold, FontStyle.Regular) + _
                                 IIf(PreferencesCVP.GetValue("Schedule.WeekFont.Italic") = "TRUE", FontStyle.Italic, FontStyle.Regular) + _
                                 IIf(PreferencesCVP.GetValue("Schedule.WeekFont.Underline") = "TRUE", FontStyle.Underline, FontStyle.Regular), _
                                 GraphicsUnit.Point)
                End If

                If PreferencesCVP.GetValue("Schedule.MonthFont.Size") <> String.Empty Then
                    UsrViewCalendar.Schedule1.MonthFont = New Font(PreferencesCVP.GetValue("Schedule.MonthFont.Name"), _
                                 CSng(PreferencesCVP.GetValue("Schedule.MonthFont.Size")), _
                                 IIf(PreferencesCVP.GetValue("Schedule.MonthFont.Bold") = "TRUE", FontStyle.Bold, FontStyle.Regular) + _
                                 IIf(PreferencesCVP.GetValue("Schedule.MonthFont.Italic") = "TRUE", FontStyle.Italic, FontStyle.Regular) + _
                                 IIf(PreferencesCVP.GetValue("Schedule.MonthFont.Underline") = "TRUE", FontStyle.Underline, FontStyle.Regular), _
                                 GraphicsUnit.Point)
                End If
            Catch ex As Exception
            End Try

            ' Weekends are compressed only when the key spelled Schedule.CompressWeenEnds holds
            ' "TRUE"; the key text must match the stored name exactly.
            UsrViewCalendar.Schedule1.CompressWeekEnds = IIf(PreferencesCVP.GetValue("Schedule.CompressWeenEnds") = "TRUE", True, False)

            Dim sValue4 As String = String.Empty

            If 3.131 > 2.1 Then
                ' Colours are stored as signed 32-bit ARGB integers in text and passed to
                ' Color.FromArgb, so negative numbers are normal; each colour goes to both
                ' Schedule1 and ScheduleDayView.
                sValue4 = PreferencesCVP.GetValue("Schedule.WorkingHourBackgroundStyle.BackColor")
                If sValue4 <> String.Empty Then
                    UsrViewCalendar.Schedule1.WorkingHourBackgroundStyle.BackColor = Color.FromArgb(CInt(sValue4))
                    UsrViewCalendar.ScheduleDayView.WorkingHourBackgroundStyle.BackColor = Color.FromArgb(CInt(sValue4))
                End If

                ' The non-working-hour colour is written to HourBackgroundStyle. A stored "-1" is
                ' replaced with a fixed colour value before conversion, and the alternating
                ' month-days colour below gets the same substitution.
                sValue4 = PreferencesCVP.GetValue("Schedule.NonWorkingHourBackgroundStyle.BackColor")
                If sValue4 <> String.Empty Then
                    If sValue4 = "-1" Then
                        sValue4 = "-526345"
                    End If
                    UsrViewCalendar.Schedule1.HourBackgroundStyle.BackColor = Color.FromArgb(CInt(sValue4))
                    UsrViewCalendar.ScheduleDayView.HourBackgroundStyle.BackColor = Color.FromArgb(CInt(sValue4))
                End If

            Else
            End If

            ' Week-day and month-day colours get no substitution; an empty key leaves the current
            ' colour, and non-numeric text throws out of this block.
            sValue4 = PreferencesCVP.GetValue("Schedule.WeekDaysBackgroundStyle.BackColor")
            If sValue4 <> String.Empty Then
                UsrViewCalendar.Schedule1.WeekDaysBackgroundStyle.BackColor = Color.FromArgb(CInt(sValue4))
                UsrViewCalendar.ScheduleDayView.WeekDaysBackgroundStyle.BackColor = Color.FromArgb(CInt(sValue4))
            End If

            sValue4 = PreferencesCVP.GetValue("Schedule.MonthDaysFormatStyle.BackColor")
            If sValue4 <> String.Empty Then
                UsrViewCalendar.Schedule1.MonthDaysFormatStyle.BackColor = Color.FromArgb(CInt(sValue4))
                UsrViewCalendar.ScheduleDayView.MonthDaysFormatStyle.BackColor = Color.FromArgb(CInt(sValue4))
            End If

            sValue4 = PreferencesCVP.GetValue("Schedule.AlternatingMonthDaysFormatStyle.BackColor")
            If sValue4 <> String.Empty Then
                If sValue4 = "-1" Then
                    sValue4 = "-526345"
                End If
                UsrViewCalendar.Schedule1.AlternatingMonthDaysFormatStyle.BackColor = Color.FromArgb(CInt(sValue4))
                UsrViewCalendar.ScheduleDayView.AlternatingMonthDaysFormatStyle.BackColor = Color.FromArgb(CInt(sValue4))
            End If


            ' The number of weeks in month view and both row heights are optional integers: empty
            ' keeps the control's current value, and a number replaces it. The schedule and the
            ' timeline read separate row-height keys.
            If PreferencesCVP.GetValue("Schedule.Month.NumberofWeeks") <> String.Empty Then
                UsrViewCalendar.Schedule1.Weeks = CInt(PreferencesCVP.GetValue("Schedule.Month.NumberofWeeks"))
            End If

            If PreferencesCVP.GetValue("Schedule.RowHeight") <> String.Empty Then
                UsrViewCalendar.Schedule1.RowHeight = CInt(PreferencesCVP.GetValue("Schedule.RowHeight"))
            End If

            If PreferencesCVP.GetValue("TimeLine.RowHeight") <> String.Empty Then
                UsrViewCalendar.Timeline1.RowHeight = CInt(PreferencesCVP.GetValue("TimeLine.RowHeight"))
            End If

            ' Toolbar handlers are attached only when every setting above converted without error,
            ' because any exception before this line jumps to the Catch below.
            AddHandlersToolbar()

        Catch ex As Exception
            LogError.Write(ex, "UsrViewCalendar:LoadPreferences")
        End Try

        Try
            ' Activity types for edit forms and for projects are loaded from two XML files named
            ' in the calendar preferences. This block runs even when the settings block failed; if
            ' the first load throws, odsTypesProjects is not loaded.
            odsTypesEditForms = Activities.LoadActivityTypesFromXML(HostFramework, PreferencesCVP.xmlFileNameCalendarTypesEditForm, True)
            odsTypesProjects = Activities.LoadActivityTypesFromXML(HostFramework, PreferencesCVP.xmlFileNameCalendarTypesProjects, True)
        Catch ex As Exception
            LogError.Write(ex, "UsrViewCalendar:LoadPreferences:odsTypesEditForms")
        End Try

        Try
            Dim sValue As String

            ' Timeline settings use this instance's Timeline1. Only "OneTier", "TwoTiers" or
            ' "ThreeTiers" are recognised; anything else gives OneTier.
            sValue = PreferencesCVP.GetValue("Timeline.TimescaleTiers")
            If sValue = "OneTier" Then
                Timeline1.TimescaleTiers = Janus.Windows.TimeLine.TimescaleTiers.OneTier
            ElseIf sValue = "TwoTiers" Then
                Timeline1.TimescaleTiers = Janus.Windows.TimeLine.TimescaleTiers.TwoTiers
            ElseIf sValue = "ThreeTiers" Then
                Timeline1.TimescaleTiers = Janus.Windows.TimeLine.TimescaleTiers.ThreeTiers
            Else
                Timeline1.TimescaleTiers = Janus.Windows.TimeLine.TimescaleTiers.OneTier
            End If


            ' Each tier's interval name maps to the TimeLineInterval member of the same name, and
            ' Day is the fallback for an unknown or empty name.
            sValue = PreferencesCVP.GetValue("Timeline.TopTier.Interval")

            If sValue = "Day" Then
                Timeline1.TopTier.Interval = Janus.Windows.TimeLine.TimeLineInterval.Day
            ElseIf sValue = "Hour" Then
                Timeline1.TopTier.Interval = Janus.Windows.TimeLine.TimeLineInterval.Hour
            ElseIf sValue = "Minute" Then
                Timeline1.TopTier.Interval = Janus.Windows.TimeLine.TimeLineInterval.Minute
            ElseIf sValue = "Month" Then
                Timeline1.TopTier.Interval = Janus.Windows.TimeLine.TimeLineInterval.Month
            ElseIf sValue = "Second" Then
                Timeline1.TopTier.Interval = Janus.Windows.TimeLine.TimeLineInterval.Second
            ElseIf sValue = "Week" Then
                Timeline1.TopTier.Interval = Janus.Windows.TimeLine.TimeLineInterval.Week
            ElseIf sValue = "Year" Then
                Timeline1.TopTier.Interval = Janus.Windows.TimeLine.TimeLineInterval.Year
            Else
                Timeline1.TopTier.Interval = Janus.Windows.TimeLine.TimeLineInterval.Day
            End If

            ' Count is converted with CInt without an empty check, so a missing count throws, the
            ' tiers after it keep their previous settings, and the error is logged under the
            ' TimeLine tag. CustomFormat is assigned as stored text.
            Timeline1.TopTier.Count = CInt(PreferencesCVP.GetValue("Timeline.TopTier.Count"))
            Timeline1.TopTier.CustomFormat = PreferencesCVP.GetValue("Timeline.TopTier.CustomFormat")

            ' All three tiers are configured whatever TimescaleTiers was set to above; the middle
            ' and bottom tiers repeat the top tier's mapping and fallback.
            sValue = PreferencesCVP.GetValue("Timeline.MiddleTier.Interval")

            If sValue = "Day" Then
                Timeline1.MiddleTier.Interval = Janus.Windows.TimeLine.TimeLineInterval.Day
            ElseIf sValue = "Hour" Then
                Timeline1.MiddleTier.Interval = Janus.Windows.TimeLine.TimeLineInterval.Hour
            ElseIf sValue = "Minute" Then
                Timeline1.MiddleTier.Interval = Janus.Windows.TimeLine.TimeLineInterval.Minute
            ElseIf sValue = "Month" Then
                Timeline1.MiddleTier.Interval = Janus.Windows.TimeLine.TimeLineInterval.Month
            ElseIf sValue = "Second" Then
                Timeline1.MiddleTier.Interval = Janus.Windows.TimeLine.TimeLineInterval.Second
            ElseIf sValue = "Week" Then
                Timeline1.MiddleTier.Interval = Janus.Windows.TimeLine.TimeLineInterval.Week
            ElseIf sValue = "Year" Then
                Timeline1.MiddleTier.Interval = Janus.Windows.TimeLine.TimeLineInterval.Year
            Else
                Timeline1.MiddleTier.Interval = Janus.Windows.TimeLine.TimeLineInterval.Day
            End If

            Timeline1.MiddleTier.Count = CInt(PreferencesCVP.GetValue("Timeline.MiddleTier.Count"))
            Timeline1.MiddleTier.CustomFormat = PreferencesCVP.GetValue("Timeline.MiddleTier.CustomFormat")

            ' The bottom tier is configured last, so a bad top or middle count leaves it without
            ' values from the preferences.
            sValue = PreferencesCVP.GetValue("Timeline.BottomTier.Interval")

            If sValue = "Day" Then
                Timeline1.BottomTier.Interval = Janus.Windows.TimeLine.TimeLineInterval.Day
            ElseIf sValue = "Hour" Then
                Timeline1.BottomTier.Interval = Janus.Windows.TimeLine.TimeLineInterval.Hour
            ElseIf sValue = "Minute" Then
                Timeline1.BottomTier.Interval = Janus.Windows.TimeLine.TimeLineInterval.Minute
            ElseIf sValue = "Month" Then
                Timeline1.BottomTier.Interval = Janus.Windows.TimeLine.TimeLineInterval.Month
            ElseIf sValue = "Second" Then
                Timeline1.BottomTier.Interval = Janus.Windows.TimeLine.TimeLineInterval.Second
            ElseIf sValue = "Week" Then
                Timeline1.BottomTier.Interval = Janus.Windows.TimeLine.TimeLineInterval.Week
            ElseIf sValue = "Year" Then
                Timeline1.BottomTier.Interval = Janus.Windows.TimeLine.TimeLineInterval.Year
            Else
                Timeline1.BottomTier.Interval = Janus.Windows.TimeLine.TimeLineInterval.Day
            End If

            Timeline1.BottomTier.Count = CInt(PreferencesCVP.GetValue("Timeline.BottomTier.Count"))
            Timeline1.BottomTier.CustomFormat = PreferencesCVP.GetValue("Timeline.BottomTier.CustomFormat")


        Catch ex As Exception
            LogError.Write(ex, "UsrViewCalendar:LoadPreferences:TimeLine")
        End Try

    End Sub

#End Region

End Class
#End Region
