' Turns a named date range such as "Last Month" or "Custom..." into start and end DateTimes, and
' then into a SQL-style condition on a given field. GetDateRangeWhereString calls
' GetDateFromRangeString once for each end. It spots an open bound by comparing against the same
' fixed minimum and maximum dates that GetDateFromRangeString uses for unbounded ranges. Ranges
' are worked out from the local clock, and most ends fall just before the next period starts. When
' building the condition fails, the error is logged and the result is Nothing.
Imports System
Imports System.Xml.Xsl
Imports System.Xml.XPath
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports System.Globalization

Public Class Dates

    ''' <summary>
    ''' Works out both ends of the named range on every call, then returns the start when
    ''' ReturnStartDate is True and the end otherwise. Range text that matches no case leaves both
    ''' ends at Date.Now. The two custom strings are read only for "Custom...".
    ''' </summary>
    Public Shared Function GetDateFromRangeString(ByVal TableName As String, ByVal DateRangeText As String, ByVal ReturnStartDate As Boolean, ByVal CurrentDateRangeStart As String, ByVal CurrentDateRangeEnd As String) As Date

        Try

            Dim StartDate As DateTime = Date.Now
            Dim EndDate As DateTime = Date.Now

            'use min/max possible dates here
            Dim sysMinDate As String = Nothing
            Dim sysMaxDate As String = Nothing
            ' GetDateRangeWhereString detects an open bound by comparing with these same dates,
            ' read with the invariant culture, so both places must change together.
            sysMinDate = "1/1/1753 12:00:00 AM"
            sysMaxDate = "1/1/9999 11:59:59 PM"

            ' For ACTIVITY the open bounds become one year either side of now. "All Dates", "Past"
            ' and the other open-ended ranges for that table then no longer match the fixed
            ' bounds, so they produce a BETWEEN condition instead of no condition.
            Select Case TableName.ToUpper
                Case "ACTIVITY"
                    sysMinDate = (Now().AddYears(-1)).ToString(CultureInfo.InvariantCulture)
                    sysMaxDate = (Now().AddYears(1)).ToString(CultureInfo.InvariantCulture)
            End Select

            Select Case DateRangeText

                Case "All Dates", ""
                    StartDate = Date.Parse(sysMinDate, CultureInfo.InvariantCulture)
                    EndDate = Date.Parse(sysMaxDate, CultureInfo.InvariantCulture)

                Case "Today"
                    StartDate = Date.Today
                    ' Subtracting one tick gives 23:59:59.9999999 today, so the range includes
                    ' both of its ends.
                    EndDate = (Date.Today.AddDays(1).Subtract(New TimeSpan(1)))

                Case "Tomorrow"
                    StartDate = Date.Today.AddDays(1)
                    EndDate = (Date.Today.AddDays(2).Subtract(New TimeSpan(1)))

                Case "Yesterday"
                    StartDate = Date.Today.AddDays(-1)
                    EndDate = (Date.Today.Subtract(New TimeSpan(1)))

                Case "Past"
                    StartDate = Date.Parse(sysMinDate, CultureInfo.InvariantCulture)
                    EndDate = (Date.Today.Subtract(New TimeSpan(1)))

                Case "Future"
                    StartDate = (Date.Today.AddDays(1))
                    EndDate = Date.Parse(sysMaxDate, CultureInfo.InvariantCulture)

                Case "Today and Future"
                    StartDate = Date.Today
                    EndDate = Date.Parse(sysMaxDate, CultureInfo.InvariantCulture)

                Case "Today and Past"
                    StartDate = Date.Parse(sysMinDate, CultureInfo.InvariantCulture)
                    EndDate = (Date.Today.AddDays(1).Subtract(New TimeSpan(1)))

                Case "Today and Next 7 days"
                    StartDate = Date.Today
                    EndDate = (Date.Today.AddDays(8).Subtract(New TimeSpan(1)))

                Case "Today and Next 30 days"
                    StartDate = Date.Today
                    EndDate = (Date.Today.AddDays(31).Subtract(New TimeSpan(1)))

                Case "Today and Next 90 days"
                    StartDate = Date.Today
                    EndDate = (Date.Today.AddDays(91).Subtract(New TimeSpan(1)))

                Case "Today and Last 7 days"
                    StartDate = (Date.Today.AddDays(-7).Subtract(New TimeSpan(1)))
                    EndDate = (Date.Today.AddDays(1).Subtract(New TimeSpan(1)))

                Case "Today and Last 30 days"
                    StartDate = (Date.Today.AddDays(-30).Subtract(New TimeSpan(1)))
                    EndDate = (Date.Today.AddDays(1).Subtract(New TimeSpan(1)))

                Case "Today and Last 90 days"
                    StartDate = (Date.Today.AddDays(-90).Subtract(New TimeSpan(1)))
                    EndDate = (Date.Today.AddDays(1).Subtract(New TimeSpan(1)))

                Case "Last Week"
                    ' DayOfWeek counts Sunday as 0, so weeks run Sunday to Saturday. On a
                    ' Wednesday this runs from the Sunday ten days back to 23:59:59 on the
                    ' Saturday just gone. The week and month cases stop one second, not one tick,
                    ' before the next period.
                    StartDate = ((Today.AddDays(0 - Today.DayOfWeek)).AddDays(-7))
                    EndDate = ((Today.AddDays(0 - Today.DayOfWeek)).AddSeconds(-1))

                Case "Last Month"
                    ' In March this gives 1 Feb to 23:59:59 on the last day of February. The day
                    ' count of the month comes from AddMonths and AddSeconds, so leap years need
                    ' no special case.
                    StartDate = ((New Date(Date.Now.Year, Date.Now.Month, 1)).AddMonths(-1))
                    EndDate = ((New Date(Date.Now.Year, Date.Now.Month, 1)).AddSeconds(-1))

                Case "Last Quarter"
                    Dim q As Integer
                    ' q is the current quarter minus one, 0 to 3. In May q is 1, giving 1 Jan to
                    ' the last tick of 31 Mar. In February q is 0, giving 1 Oct to 31 Dec of the
                    ' previous year.
                    q = ((Now.Month - 1) \ 3 + 1) - 1
                    StartDate = New DateTime(Now.Year, 3 * q + 1, 1).AddMonths(-3)
                    EndDate = (New DateTime(Now.Year, 3 * q + 1, 1)).Subtract(New TimeSpan(1))

                Case "Last Year"
                    StartDate = (New DateTime(Now.Year - 1, 1, 1))
                    ' Ends one tick before midnight on 1 Jan of the current year.
                    EndDate = (New DateTime(Now.Year, 1, 1)).Subtract(New TimeSpan(1))

                Case "Current Week"
                    StartDate = (Today.AddDays(0 - Today.DayOfWeek))
                    EndDate = ((Today.AddDays(0 - Today.DayOfWeek)).AddDays(7).AddSeconds(-1))

                Case "Current Month"
                    StartDate = (New Date(Date.Now.Year, Date.Now.Month, 1))
                    EndDate = ((New Date(Date.Now.Year, Date.Now.Month, 1)).AddMonths(1).AddSeconds(-1))

                Case "Current Quarter"
                    Dim q As Integer
                    ' q is the current quarter, 1 to 4. In August q is 3, so the range runs from 1
                    ' Jul to the last tick of 30 Sep.
                    q = (Date.Now.Month - 1) \ 3 + 1
                    StartDate = New DateTime(Date.Now.Year, 3 * q - 2, 1)
                    EndDate = (New DateTime(Date.Now.Year, 3 * q - 2, 1)).AddMonths(3).Subtract(New TimeSpan(1))
                Case "Current Year"
                    StartDate = (New DateTime(Date.Now.Year, 1, 1))
                    EndDate = (New DateTime(Date.Now.Year + 1, 1, 1)).Subtract(New TimeSpan(1))

                Case "Next Week"
                    StartDate = ((Today.AddDays(0 - Today.DayOfWeek)).AddDays(7))
                    EndDate = ((Today.AddDays(0 - Today.DayOfWeek)).AddDays(14).AddSeconds(-1))

                Case "Next Month"
                    StartDate = (New Date(Date.Today.Year, Date.Today.Month, 1).AddMonths(1))
                    EndDate = (New Date(Date.Today.Year, Date.Today.Month, 1).AddMonths(2).Subtract(New TimeSpan(1)))

                Case "Next Quarter"
                    Dim q As Integer
                    ' Adding months to 1 Jan lets q run past 4. In November q is 5, which gives 1
                    ' Jan to the last tick of 31 Mar of next year.
                    q = ((Now.Month - 1) \ 3 + 1) + 1
                    StartDate = New DateTime(Now.Year, 1, 1).AddMonths(3 * q - 3)
                    EndDate = (New DateTime(Now.Year, 1, 1)).AddMonths(3 * q).Subtract(New TimeSpan(1))

                Case "Next Year"
                    StartDate = (New DateTime(Date.Now.Year + 1, 1, 1))
                    EndDate = New DateTime(Date.Now.Year + 2, 1, 1).Subtract(New TimeSpan(1))

                ' The custom strings are parsed with the current culture, unlike the fixed bounds.
                ' If either one is empty or fails to parse, both ends fall back to the open
                ' bounds.
                Case "Custom..."
                    Try
                        If CurrentDateRangeStart <> String.Empty And _
                            CurrentDateRangeEnd <> String.Empty Then

                            StartDate = Date.Parse(CurrentDateRangeStart)
                            EndDate = Date.Parse(CurrentDateRangeEnd)

                        Else

                            StartDate = Date.Parse(sysMinDate, CultureInfo.InvariantCulture)
                            EndDate = Date.Parse(sysMaxDate, CultureInfo.InvariantCulture)

                        End If
                    Catch ex As Exception
                        StartDate = Date.Parse(sysMinDate, CultureInfo.InvariantCulture)
                        EndDate = Date.Parse(sysMaxDate, CultureInfo.InvariantCulture)
                    End Try


            End Select

            If ReturnStartDate Then
                Return StartDate
            Else
                Return EndDate
            End If

        Catch ex As Exception
            Throw (ex)
        End Try


    End Function

    ''' <summary>
    ''' Returns an empty string when both ends are the fixed open bounds, a one-sided &gt;= or &lt;=
    ''' condition when only one is, and a BETWEEN condition otherwise. DateRangeField is inserted
    ''' exactly as given. Dates are moved from local time to UTC and written in the current
    ''' culture's default format.
    ''' </summary>
    Public Shared Function GetDateRangeWhereString(ByVal TableName As String, ByVal DateRangeText As String, ByVal DateRangeField As String, ByVal CurrentDateRangeStart As String, ByVal CurrentDateRangeEnd As String) As String

        Try
            Dim StartDate As DateTime = Date.Now
            Dim EndDate As DateTime = Date.Now
            ' Both ends are taken again if the day changed between them.
            Dim dtToday As Date
            Do
                dtToday = Date.Today
                StartDate = GetDateFromRangeString(TableName, DateRangeText, True, CurrentDateRangeStart, CurrentDateRangeEnd)
                EndDate = GetDateFromRangeString(TableName, DateRangeText, False, CurrentDateRangeStart, CurrentDateRangeEnd)
            Loop Until dtToday = Date.Today

            Dim OpenStart As Date = Date.Parse("1/1/1753 12:00:00 AM", CultureInfo.InvariantCulture)
            Dim OpenEnd As Date = Date.Parse("1/1/9999 11:59:59 PM", CultureInfo.InvariantCulture)
            ' Exact equality works because both the fixed strings and the culture are the same
            ' ones GetDateFromRangeString parses.
            If StartDate = OpenStart And EndDate = OpenEnd Then
                Return String.Empty
            Else

                If EndDate = OpenEnd Then
                    Return "( " & DateRangeField & " >= '" & StartDate.ToUniversalTime.ToString & "' )"
                End If

                If StartDate = OpenStart Then
                    Return "( " & DateRangeField & " <= '" & EndDate.ToUniversalTime.ToString & "' )"
                End If

                ' Like the one-sided forms, this converts its bounds to UTC before formatting.
                Return "( " & DateRangeField & " BETWEEN '" & StartDate.ToUniversalTime.ToString & "' AND '" & EndDate.ToUniversalTime.ToString & "' )"

            End If

        Catch ex As Exception
            ' After logging, the function falls through and returns Nothing. Callers must tell
            ' this apart from the empty string, which means no filter.
            LogError.Write(ex, "GetDates - " + DateRangeText)
        End Try

        Return Nothing

    End Function


End Class
