' Turns the current entity's saved date-range filter preference into a concrete start or end
' DateTime for the generic view. GetDateFromPrefs reads a range code from PreferencesEntity. It
' then picks bounds relative to today, or takes them from the host's week and month helpers, the
' quarter helpers or a stored custom range. When the code is empty, unknown or unreadable, it
' falls back to the minimum and maximum small-date constants from HostFramework.Activities. Each
' call computes both bounds but returns only the one its argument selects, so a caller needing a
' whole range calls it twice, once with 1 and once with 2.
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities
Imports Act.Framework
Imports Act.UI
Imports Gallanex.UI.Designer
Imports System.Windows.Forms
Imports Act.Framework.ImportEngine
Imports Act.Framework.ImportEngine.Enums
Imports Act.Framework.ImportEngine.Activities
Imports Janus.Windows.UI.Tab
Imports Janus.Windows.GridEX
Imports DevExpress.XtraBars
Imports DevExpress.XtraPivotGrid
Imports SmartComboBox = DevExpress.XtraEditors.CheckedComboBoxEdit
Imports DevExpress.XtraEditors.Filtering.Templates
Imports Gallanex.Common.Data
Imports Act.UI.Core
Imports DevExpress.Utils
Imports DevExpress.XtraCharts
Imports DevExpress.XtraPivotGrid.Customization
Imports System.Data.SqlClient
Imports Microsoft.Win32.TaskScheduler
Imports DevExpress.XtraCharts.Designer
Imports System.Math
Imports DevExpress.XtraGauges.Win.Gauges.Circular
Partial Public Class usrViewGeneric
    Inherits UserControl

    ''' <summary>
    ''' Returns the start bound for iDateType 1 and the end bound for 2. Preferences are read again
    ''' on every call, so a start and end fetched in two separate calls can straddle midnight or a
    ''' preference change. An exception outside the inner Try blocks is logged, and the function
    ''' then ends without a Return, which yields the default DateTime value.
    ''' </summary>
    Friend Function GetDateFromPrefs(ByVal iDateType As Integer) As DateTime
        Dim dtStart As DateTime
        Dim dtEnd As DateTime
        Try

            ' These two constants act as the open-ended bounds for the unlimited and fallback
            ' cases below.
            Dim sMinDateTime As String = HostFramework.Activities.MIN_SMALL_DATE_TIME
            Dim sMaxDateTime As String = HostFramework.Activities.MAX_SMALL_DATE_TIME

            ' Two-digit years are swapped for four-digit ones before parsing, because
            ' DateTime.Parse reads a two-digit year through the calendar's two-digit-year window,
            ' which would put "73" in 1973. Only these exact strings are replaced. Any other form
            ' is parsed as is, under the current culture.
            If sMinDateTime = "01/01/00" Then
                sMinDateTime = "01/01/1900"
            End If
            If sMaxDateTime = "06/06/73 11:59:59 PM" Then
                sMaxDateTime = "06/06/2073"
            End If

            dtStart = DateTime.Parse(sMinDateTime)
            dtEnd = DateTime.Parse(sMaxDateTime)
            ' Defaults to "0" so that a failed read leaves the full range. If GetValue returns
            ' Nothing, Select Case still takes the "0", "" branch, because VB treats a Nothing
            ' string as equal to "".
            Dim CurrentDateRange As String = "0"
            Try
                CurrentDateRange = PreferencesEntity.GetValue(EntityName & ".Filter.CurrentDateRange")
            Catch ex As Exception

            End Try
            ' Most relative codes branch the same way. In the task view, with a date field other
            ' than START_DATE_TIME, the bounds are local midnights, mostly passed through
            ' ToUniversalTime. Otherwise local dates are used directly.
            Select Case CurrentDateRange
                Case "0", ""
                    dtStart = DateTime.Parse(sMinDateTime)
                    dtEnd = DateTime.Parse(sMaxDateTime)
                Case "1"
                    ' AndAlso short-circuits, so the date-field preference is read only in the
                    ' task view. If that read throws, or returns Nothing so ToUpper
                    ' fails, control goes to the outer Catch.
                    If HostApplication.CurrentViewName = "Act.UI.ITaskView" AndAlso PreferencesEntity.GetValue(EntityName & ".Filter.CurrentDateField").ToUpper <> "START_DATE_TIME" Then
                        ' The task-view branch ends at 23:59:00 today. The other branch ends one
                        ' tick before tomorrow, at 23:59:59.9999999, because TimeSpan(1) is a
                        ' single 100-nanosecond tick.
                        dtStart = Now.Date
                        dtEnd = Now.Date.AddDays(1).AddMinutes(-1)
                    Else
                        dtStart = Date.Today
                        dtEnd = Date.Today.AddDays(1).Subtract(New TimeSpan(1))
                    End If
                Case "2"
                    If HostApplication.CurrentViewName = "Act.UI.ITaskView" AndAlso PreferencesEntity.GetValue(EntityName & ".Filter.CurrentDateField").ToUpper <> "START_DATE_TIME" Then
                        ' Tomorrow. With today as 10 March, the task-view branch gives 11 March
                        ' 00:00:00 to 11 March 23:59:59. The other branch runs from 11 March
                        ' 00:00:00 to one tick before 12 March.
                        dtStart = Date.Today.AddDays(1)
                        dtEnd = dtStart.Date.AddDays(1).AddSeconds(-1)
                    Else
                        dtStart = Date.Today.AddDays(1)
                        dtEnd = Date.Today.AddDays(2).Subtract(New TimeSpan(1))
                    End If
                Case "3"
                    If HostApplication.CurrentViewName = "Act.UI.ITaskView" AndAlso PreferencesEntity.GetValue(EntityName & ".Filter.CurrentDateField").ToUpper <> "START_DATE_TIME" Then
                        ' Yesterday, ending at 23:59:00 in the task-view branch and one tick
                        ' before today's midnight otherwise.
                        dtStart = Date.Today.AddDays(-1)
                        dtEnd = dtStart.AddDays(1).AddMinutes(-1)
                    Else
                        dtStart = Date.Today.AddDays(-1)
                        dtEnd = Date.Today.Subtract(New TimeSpan(1))
                    End If
                Case "4"
                    If HostApplication.CurrentViewName = "Act.UI.ITaskView" AndAlso PreferencesEntity.GetValue(EntityName & ".Filter.CurrentDateField").ToUpper <> "START_DATE_TIME" Then
                        ' Open start. The task-view end is today's midnight converted to UTC. The
                        ' other end is one second before today's midnight, so today itself is left
                        ' out.
                        dtStart = DateTime.Parse(sMinDateTime)
                        dtEnd = Date.Today.ToUniversalTime
                    Else
                        dtStart = DateTime.Parse(sMinDateTime)
                        dtEnd = Date.Today.AddSeconds(-1)
                    End If
                Case "5"
                    If HostApplication.CurrentViewName = "Act.UI.ITaskView" AndAlso PreferencesEntity.GetValue(EntityName & ".Filter.CurrentDateField").ToUpper <> "START_DATE_TIME" Then
                        ' From tomorrow's midnight to the maximum value, so today is excluded.
                        dtStart = Date.Today.AddDays(1).ToUniversalTime
                        dtEnd = DateTime.Parse(sMaxDateTime)
                    Else
                        dtStart = Date.Today.AddDays(1)
                        dtEnd = DateTime.Parse(sMaxDateTime)
                    End If
                Case "6"
                    If HostApplication.CurrentViewName = "Act.UI.ITaskView" AndAlso PreferencesEntity.GetValue(EntityName & ".Filter.CurrentDateField").ToUpper <> "START_DATE_TIME" Then
                        ' Like the previous code, but starting at today's midnight, so today is
                        ' included.
                        dtStart = Date.Today.ToUniversalTime
                        dtEnd = DateTime.Parse(sMaxDateTime)
                    Else
                        dtStart = Date.Today
                        dtEnd = DateTime.Parse(sMaxDateTime)
                    End If
                Case "7" 'Next7
                    If HostApplication.CurrentViewName = "Act.UI.ITaskView" AndAlso PreferencesEntity.GetValue(EntityName & ".Filter.CurrentDateField").ToUpper <> "START_DATE_TIME" Then
                        ' Adding eight days and subtracting one tick covers today plus the seven
                        ' following days. With today as 10 March, the range ends one tick before
                        ' 18 March, at the very end of 17 March.
                        dtStart = Date.Today.ToUniversalTime
                        dtEnd = Date.Today.ToUniversalTime.AddDays(8).Subtract(New TimeSpan(1))
                    Else
                        dtStart = Date.Today
                        dtEnd = Date.Today.AddDays(8).Subtract(New TimeSpan(1))
                    End If
                Case "8" 'Next30 
                    If HostApplication.CurrentViewName = "Act.UI.ITaskView" AndAlso PreferencesEntity.GetValue(EntityName & ".Filter.CurrentDateField").ToUpper <> "START_DATE_TIME" Then
                        dtStart = Date.Today.ToUniversalTime
                        ' Same construction with 31 days, giving today plus the next thirty. Code
                        ' 9 computes exactly this range too.
                        dtEnd = Date.Today.ToUniversalTime.AddDays(31).Subtract(New TimeSpan(1))
                    Else
                        dtStart = Date.Today
                        dtEnd = Date.Today.AddDays(31).Subtract(New TimeSpan(1))
                    End If
                Case "9" 'Next30 
                    If HostApplication.CurrentViewName = "Act.UI.ITaskView" AndAlso PreferencesEntity.GetValue(EntityName & ".Filter.CurrentDateField").ToUpper <> "START_DATE_TIME" Then
                        dtStart = Date.Today.ToUniversalTime
                        dtEnd = Date.Today.ToUniversalTime.AddDays(31).Subtract(New TimeSpan(1))
                    Else
                        dtStart = Date.Today
                        dtEnd = Date.Today.AddDays(31).Subtract(New TimeSpan(1))
                    End If
                Case "10" 'Next90
                    If HostApplication.CurrentViewName = "Act.UI.ITaskView" AndAlso PreferencesEntity.GetValue(EntityName & ".Filter.CurrentDateField").ToUpper <> "START_DATE_TIME" Then
                        dtStart = Date.Today.ToUniversalTime
                        ' 91 days: today plus the next ninety.
                        dtEnd = Date.Today.ToUniversalTime.AddDays(91).Subtract(New TimeSpan(1))
                    Else
                        dtStart = Date.Today
                        dtEnd = Date.Today.AddDays(91).Subtract(New TimeSpan(1))
                    End If
                Case "11"
                    If HostApplication.CurrentViewName = "Act.UI.ITaskView" AndAlso PreferencesEntity.GetValue(EntityName & ".Filter.CurrentDateField").ToUpper <> "START_DATE_TIME" Then
                        dtStart = Date.Today.ToUniversalTime
                        ' 181 days: today plus the next 180.
                        dtEnd = Date.Today.ToUniversalTime.AddDays(181).Subtract(New TimeSpan(1))
                    Else
                        dtStart = Date.Today
                        dtEnd = Date.Today.AddDays(181).Subtract(New TimeSpan(1))
                    End If
                Case "12"
                    If HostApplication.CurrentViewName = "Act.UI.ITaskView" AndAlso PreferencesEntity.GetValue(EntityName & ".Filter.CurrentDateField").ToUpper <> "START_DATE_TIME" Then
                        dtStart = DateTime.Parse(sMinDateTime)
                        ' From the minimum value through the last tick of today.
                        dtEnd = Date.Today.ToUniversalTime().AddDays(1).Subtract(New TimeSpan(1))
                    Else
                        dtStart = DateTime.Parse(sMinDateTime)
                        dtEnd = Date.Today.AddDays(1).Subtract(New TimeSpan(1))
                    End If
                Case "13" 'Past7 (From now)
                    If HostApplication.CurrentViewName = "Act.UI.ITaskView" AndAlso PreferencesEntity.GetValue(EntityName & ".Filter.CurrentDateField").ToUpper <> "START_DATE_TIME" Then
                        ' Starts seven days back and runs through the end of today, so eight
                        ' calendar days are covered. With today as 10 March, that is 3 March 00:00
                        ' to the last tick of 10 March.
                        dtStart = Date.Today.ToUniversalTime.AddDays(-7)
                        dtEnd = (Date.Today.ToUniversalTime.AddDays(1)).Subtract(New TimeSpan(1))
                    Else
                        dtStart = Date.Today.AddDays(-7)
                        dtEnd = (Date.Today.AddDays(1)).Subtract(New TimeSpan(1))
                    End If
                Case "14" 'Past30
                    If HostApplication.CurrentViewName = "Act.UI.ITaskView" AndAlso PreferencesEntity.GetValue(EntityName & ".Filter.CurrentDateField").ToUpper <> "START_DATE_TIME" Then
                        ' Thirty days back through the end of today. Code 15 repeats this range.
                        dtStart = Date.Today.ToUniversalTime.AddDays(-30)
                        dtEnd = (Date.Today.ToUniversalTime.AddDays(1)).Subtract(New TimeSpan(1))
                    Else
                        ' Thirty days back puts the start at midnight. With today as 31 May, that is
                        ' 1 May 00:00:00.
                        dtStart = Date.Today.AddDays(-30)
                        dtEnd = (Date.Today.AddDays(1)).Subtract(New TimeSpan(1))
                    End If
                Case "15" 'Past30
                    If HostApplication.CurrentViewName = "Act.UI.ITaskView" AndAlso PreferencesEntity.GetValue(EntityName & ".Filter.CurrentDateField").ToUpper <> "START_DATE_TIME" Then
                        dtStart = Date.Today.ToUniversalTime.AddDays(-30)
                        dtEnd = (Date.Today.ToUniversalTime.AddDays(1)).Subtract(New TimeSpan(1))
                    Else
                        dtStart = Date.Today.AddDays(-30)
                        dtEnd = (Date.Today.AddDays(1)).Subtract(New TimeSpan(1))
                    End If
                Case "16" 'Past90
                    If HostApplication.CurrentViewName = "Act.UI.ITaskView" AndAlso PreferencesEntity.GetValue(EntityName & ".Filter.CurrentDateField").ToUpper <> "START_DATE_TIME" Then
                        ' Ninety days back through the end of today.
                        dtStart = Date.Today.ToUniversalTime.AddDays(-90)
                        dtEnd = (Date.Today.ToUniversalTime.AddDays(1)).Subtract(New TimeSpan(1))
                    Else
                        dtStart = Date.Today.AddDays(-90)
                        dtEnd = (Date.Today.AddDays(1)).Subtract(New TimeSpan(1))
                    End If
                Case "17" 'Past180
                    If HostApplication.CurrentViewName = "Act.UI.ITaskView" AndAlso PreferencesEntity.GetValue(EntityName & ".Filter.CurrentDateField").ToUpper <> "START_DATE_TIME" Then
                        ' 180 days back through the end of today.
                        dtStart = Date.Today.ToUniversalTime.AddDays(-180)
                        dtEnd = (Date.Today.ToUniversalTime.AddDays(1)).Subtract(New TimeSpan(1))
                    Else
                        dtStart = Date.Today.AddDays(-180)
                        dtEnd = (Date.Today.AddDays(1)).Subtract(New TimeSpan(1))
                    End If
                Case "18"
                    ' Takes whatever CurrentWeek leaves in dtStart and dtEnd and moves both back
                    ' seven days. Code 26 moves them forward seven days instead.
                    HostApplication.UIActivityManager.CurrentWeek(dtStart, dtEnd)
                    dtStart = dtStart.AddDays(-7)
                    dtEnd = dtEnd.AddDays(-7)
                Case "19" 'Last Month
                    ' Both bounds come from the first of the current month at midnight. With today
                    ' as 15 March, the start is 1 February 00:00:00 and the end is 28 or 29
                    ' February 23:59:59.
                    dtStart = New Date(Date.Now.Year, Date.Now.Month, 1).AddMonths(-1)
                    dtEnd = New Date(Date.Now.Year, Date.Now.Month, 1).AddSeconds(-1)
                Case "20" 'Last Quarter
                    ' Both quarter helpers receive the date three months earlier, so from any day
                    ' of the current quarter they are handed a day in the previous quarter.
                    dtStart = FirstDayInQuarter(Now.Date.AddMonths(-3))
                    dtEnd = LastDayInQuarter(Now.Date.AddMonths(-3))
                Case "21" 'Last Year
                    ' The end is midnight on 1 January of the current year itself, unlike the
                    ' month codes, which subtract a second or a tick. Codes 25 and 29 build their
                    ' ends the same way.
                    dtStart = New Date(Now.Year - 1, 1, 1)
                    dtEnd = New Date(Now.Year, 1, 1)
                Case "22" 'Current Week
                    ' Both bounds come entirely from the host activity manager's CurrentWeek, and
                    ' from CurrentMonth in code 23.
                    HostApplication.UIActivityManager.CurrentWeek(dtStart, dtEnd)
                Case "23" 'Current Month
                    HostApplication.UIActivityManager.CurrentMonth(dtStart, dtEnd)
                Case "24" 'Current Quarter
                    ' Same helpers as code 20, but given today's date.
                    dtStart = FirstDayInQuarter(Now.Date)
                    dtEnd = LastDayInQuarter(Now.Date)
                Case "25" 'Current Year
                    dtStart = New Date(Now.Year, 1, 1)
                    dtEnd = New Date(Now.Year + 1, 1, 1)
                Case "26"
                    HostApplication.UIActivityManager.CurrentWeek(dtStart, dtEnd)
                    dtStart = dtStart.AddDays(7)
                    dtEnd = dtEnd.AddDays(7)
                Case "27" 'Next Month
                    dtStart = New Date(Date.Today.Year, Date.Today.Month, 1).AddMonths(1)
                    ' The end is one tick before the first day of the month after next. With today
                    ' as 15 March, that gives 1 April 00:00 to the last tick of 30 April.
                    dtEnd = New Date(Date.Today.Year, Date.Today.Month, 1).AddMonths(2).Subtract(New TimeSpan(1))
                Case "28" 'Next Quarter
                    ' This is the current quarter's number plus one. May gives (4 \ 3) + 2 = 3, so
                    ' the start is 1 January plus six months, which is 1 July, and the end is 1
                    ' October at midnight. From October to December the value is 5, and adding
                    ' twelve months rolls the start to 1 January of the next year.
                    Dim iQuarter As Integer = ((Now.Month - 1) \ 3) + 1 + 1
                    dtStart = New Date(Now.Year, 1, 1).AddMonths(3 * iQuarter - 3)
                    dtEnd = dtStart.AddMonths(3)
                Case "29" 'Next Year
                    dtStart = New Date(Now.Year + 1, 1, 1)
                    dtEnd = New Date(Now.Year + 2, 1, 1)
                Case "30" 'All Planned
                    ' Codes 30 to 34 all yield the full minimum-to-maximum range.
                    dtStart = DateTime.Parse(sMinDateTime)
                    dtEnd = DateTime.Parse(sMaxDateTime)
                Case "31" 'All Actual
                    dtStart = DateTime.Parse(sMinDateTime)
                    dtEnd = DateTime.Parse(sMaxDateTime)
                Case "32" 'All Baseline
                    dtStart = DateTime.Parse(sMinDateTime)
                    dtEnd = DateTime.Parse(sMaxDateTime)
                Case "33" 'All Forecast
                    dtStart = DateTime.Parse(sMinDateTime)
                    dtEnd = DateTime.Parse(sMaxDateTime)
                Case "34" 'All Allocated
                    dtStart = DateTime.Parse(sMinDateTime)
                    dtEnd = DateTime.Parse(sMaxDateTime)
                Case "35" 'Custom Range
                    Try
                        ' The non-short-circuit And evaluates both preference reads. When both are
                        ' non-empty, the end date is stretched to its last second, so a stored end
                        ' of 20 March becomes 20 March 23:59:59. A blank or Nothing value, or any
                        ' value that fails to parse, falls back to the full range.
                        If PreferencesEntity.GetValue(EntityName & ".Filter.CurrentDateRangeStart") <> String.Empty And _
                            PreferencesEntity.GetValue(EntityName & ".Filter.CurrentDateRangeEnd") <> String.Empty Then
                            dtStart = DateTime.Parse(PreferencesEntity.GetValue(EntityName & ".Filter.CurrentDateRangeStart"))
                            dtEnd = DateTime.Parse(PreferencesEntity.GetValue(EntityName & ".Filter.CurrentDateRangeEnd")).AddDays(1).AddSeconds(-1)
                        Else
                            dtStart = DateTime.Parse(sMinDateTime)
                            dtEnd = DateTime.Parse(sMaxDateTime)
                        End If
                    Catch ex As Exception
                        dtStart = DateTime.Parse(sMinDateTime)
                        dtEnd = DateTime.Parse(sMaxDateTime)
                    End Try
                ' Unrecognised codes also fall back to the full range.
                Case Else
                    dtStart = DateTime.Parse(sMinDateTime)
                    dtEnd = DateTime.Parse(sMaxDateTime)
            End Select

            ' Any other argument returns Nothing, which for a DateTime is its default value:
            ' midnight on 1 January of year 1.
            Select Case iDateType
                Case 1
                    Return dtStart
                Case 2
                    Return dtEnd
                Case Else
                    Return Nothing
            End Select
        Catch ex As Exception
            ' Logged under the "GetDates - " prefix. No Return follows, so the caller receives the
            ' default DateTime.
            LogError.Write(ex, "GetDates - ")
        End Try
    End Function

End Class
