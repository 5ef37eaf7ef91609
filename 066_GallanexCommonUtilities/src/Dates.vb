' Builds a list of named date-range choices into a DataSet and turns a chosen name into a start
' date, an end date or a text filter clause over a date field. LoadXMLFile_DateRangeDefaults fills
' the "Rules" table, whose Key texts are the strings that GetDateFromRangeString matches in its
' Select Case. GetDateRangeWhereString calls GetDateFromRangeString once for each end and builds
' the filter from the pair. The two quarter helpers give GetDateFromRangeString its "Current
' Quarter" bounds. An open end is marked by two fixed dates that GetDateFromRangeString and
' GetDateRangeWhereString must agree on.
Imports Microsoft.VisualBasic.DateAndTime
Imports System.Globalization

''' <summary>
''' Every member is Shared and the class holds no fields, so calls share no state beyond the clock
''' and the current culture.
''' </summary>
Public Class Dates

	''' <summary>
	''' Replaces every row of the caller's "Rules" table with 36 fixed choices, numbered by SortID
	''' from 1 to 36, and returns the same DataSet it was given. The table must already exist and
	''' have Column2, isEnabled, Key and SortID columns; otherwise the error is logged and the
	''' function returns Nothing, since no Return runs.
	''' </summary>
	Public Shared Function LoadXMLFile_DateRangeDefaults(ByVal dsDateRange As DataSet) As DataSet
		Try

			' Clearing first keeps repeated calls from stacking duplicate choices.
			dsDateRange.Tables("Rules").Rows.Clear()

			Dim row As DataRow

			' Only this first row is enabled; every later row sets isEnabled to False.
			row = dsDateRange.Tables("Rules").NewRow()
			row("Column2") = "All Dates"
			row("isEnabled") = True
			' Key holds the same text as Column2 and must match a Case label in
			' GetDateFromRangeString exactly, including case and the trailing dots of "Custom...".
			row("Key") = "All Dates"
			row("SortID") = 1
			dsDateRange.Tables("Rules").Rows.Add(row)

			row = dsDateRange.Tables("Rules").NewRow()
			row("Column2") = "Today"
			row("isEnabled") = False
			row("Key") = "Today"
			row("SortID") = 2
			dsDateRange.Tables("Rules").Rows.Add(row)

			row = dsDateRange.Tables("Rules").NewRow()
			row("Column2") = "Tomorrow"
			row("isEnabled") = False
			row("Key") = "Tomorrow"
			row("SortID") = 3
			dsDateRange.Tables("Rules").Rows.Add(row)

			row = dsDateRange.Tables("Rules").NewRow()
			row("Column2") = "Yesterday"
			row("isEnabled") = False
			row("Key") = "Yesterday"
			row("SortID") = 4
			dsDateRange.Tables("Rules").Rows.Add(row)

			row = dsDateRange.Tables("Rules").NewRow()
			row("Column2") = "Past"
			row("isEnabled") = False
			row("Key") = "Past"
			row("SortID") = 5
			dsDateRange.Tables("Rules").Rows.Add(row)

			row = dsDateRange.Tables("Rules").NewRow()
			row("Column2") = "Future"
			row("isEnabled") = False
			row("Key") = "Future"
			row("SortID") = 6
			dsDateRange.Tables("Rules").Rows.Add(row)

			row = dsDateRange.Tables("Rules").NewRow()
			row("Column2") = "Today and Future"
			row("isEnabled") = False
			row("Key") = "Today and Future"
			row("SortID") = 7
			dsDateRange.Tables("Rules").Rows.Add(row)

			row = dsDateRange.Tables("Rules").NewRow()
			row("Column2") = "Today and Next 7 days"
			row("isEnabled") = False
			row("Key") = "Today and Next 7 days"
			row("SortID") = 8
			dsDateRange.Tables("Rules").Rows.Add(row)

			row = dsDateRange.Tables("Rules").NewRow()
			row("Column2") = "Today and Next 30 days"
			row("isEnabled") = False
			row("Key") = "Today and Next 30 days"
			row("SortID") = 9
			dsDateRange.Tables("Rules").Rows.Add(row)

			row = dsDateRange.Tables("Rules").NewRow()
			row("Column2") = "Today and Next 60 days"
			row("isEnabled") = False
			row("Key") = "Today and Next 60 days"
			row("SortID") = 10
			dsDateRange.Tables("Rules").Rows.Add(row)

			row = dsDateRange.Tables("Rules").NewRow()
			row("Column2") = "Today and Next 90 days"
			row("isEnabled") = False
			row("Key") = "Today and Next 90 days"
			row("SortID") = 11
			dsDateRange.Tables("Rules").Rows.Add(row)

			row = dsDateRange.Tables("Rules").NewRow()
			row("Column2") = "Today and Next 180 days"
			row("isEnabled") = False
			row("Key") = "Today and Next 180 days"
			row("SortID") = 12
			dsDateRange.Tables("Rules").Rows.Add(row)

			row = dsDateRange.Tables("Rules").NewRow()
			row("Column2") = "Today and Past"
			row("isEnabled") = False
			row("Key") = "Today and Past"
			row("SortID") = 13
			dsDateRange.Tables("Rules").Rows.Add(row)

			row = dsDateRange.Tables("Rules").NewRow()
			row("Column2") = "Today and Last 7 days"
			row("isEnabled") = False
			row("Key") = "Today and Last 7 days"
			row("SortID") = 14
			dsDateRange.Tables("Rules").Rows.Add(row)

			row = dsDateRange.Tables("Rules").NewRow()
			row("Column2") = "Today and Last 30 days"
			row("isEnabled") = False
			row("Key") = "Today and Last 30 days"
			row("SortID") = 15
			dsDateRange.Tables("Rules").Rows.Add(row)

			row = dsDateRange.Tables("Rules").NewRow()
			row("Column2") = "Today and Last 60 days"
			row("isEnabled") = False
			row("Key") = "Today and Last 60 days"
			row("SortID") = 16
			dsDateRange.Tables("Rules").Rows.Add(row)

			row = dsDateRange.Tables("Rules").NewRow()
			row("Column2") = "Today and Last 90 days"
			row("isEnabled") = False
			row("Key") = "Today and Last 90 days"
			row("SortID") = 17
			dsDateRange.Tables("Rules").Rows.Add(row)

			row = dsDateRange.Tables("Rules").NewRow()
			row("Column2") = "Today and Last 180 days"
			row("isEnabled") = False
			row("Key") = "Today and Last 180 days"
			row("SortID") = 18
			dsDateRange.Tables("Rules").Rows.Add(row)

			row = dsDateRange.Tables("Rules").NewRow()
			row("Column2") = "Last Week"
			row("isEnabled") = False
			row("Key") = "Last Week"
			row("SortID") = 19
			dsDateRange.Tables("Rules").Rows.Add(row)

			row = dsDateRange.Tables("Rules").NewRow()
			row("Column2") = "Last Month"
			row("isEnabled") = False
			row("Key") = "Last Month"
			row("SortID") = 20
			dsDateRange.Tables("Rules").Rows.Add(row)

			row = dsDateRange.Tables("Rules").NewRow()
			row("Column2") = "Last Quarter"
			row("isEnabled") = False
			row("Key") = "Last Quarter"
			row("SortID") = 21
			dsDateRange.Tables("Rules").Rows.Add(row)

			row = dsDateRange.Tables("Rules").NewRow()
			row("Column2") = "Last Year"
			row("isEnabled") = False
			row("Key") = "Last Year"
			row("SortID") = 22
			dsDateRange.Tables("Rules").Rows.Add(row)

			row = dsDateRange.Tables("Rules").NewRow()
			row("Column2") = "Current Week"
			row("isEnabled") = False
			row("Key") = "Current Week"
			row("SortID") = 23
			dsDateRange.Tables("Rules").Rows.Add(row)

			row = dsDateRange.Tables("Rules").NewRow()
			row("Column2") = "Current Month"
			row("isEnabled") = False
			row("Key") = "Current Month"
			row("SortID") = 24
			dsDateRange.Tables("Rules").Rows.Add(row)

			row = dsDateRange.Tables("Rules").NewRow()
			row("Column2") = "Current Quarter"
			row("isEnabled") = False
			row("Key") = "Current Quarter"
			row("SortID") = 25
			dsDateRange.Tables("Rules").Rows.Add(row)

			row = dsDateRange.Tables("Rules").NewRow()
			row("Column2") = "Current Year"
			row("isEnabled") = False
			row("Key") = "Current Year"
			row("SortID") = 26
			dsDateRange.Tables("Rules").Rows.Add(row)

			row = dsDateRange.Tables("Rules").NewRow()
			row("Column2") = "Next Week"
			row("isEnabled") = False
			row("Key") = "Next Week"
			row("SortID") = 27
			dsDateRange.Tables("Rules").Rows.Add(row)

			row = dsDateRange.Tables("Rules").NewRow()
			row("Column2") = "Next Month"
			row("isEnabled") = False
			row("Key") = "Next Month"
			row("SortID") = 28
			dsDateRange.Tables("Rules").Rows.Add(row)

			row = dsDateRange.Tables("Rules").NewRow()
			row("Column2") = "Next Quarter"
			row("isEnabled") = False
			row("Key") = "Next Quarter"
			row("SortID") = 29
			dsDateRange.Tables("Rules").Rows.Add(row)

			row = dsDateRange.Tables("Rules").NewRow()
			row("Column2") = "Next Year"
			row("isEnabled") = False
			row("Key") = "Next Year"
			row("SortID") = 30
			dsDateRange.Tables("Rules").Rows.Add(row)

			' GetDateFromRangeString has no Case for the "Older Than" keys, so for these texts
			' both ends stay at the moment of the call.
			row = dsDateRange.Tables("Rules").NewRow()
			row("Column2") = "Older Than 30 days"
			row("isEnabled") = False
			row("Key") = "Older Than 30 days"
			row("SortID") = 31
			dsDateRange.Tables("Rules").Rows.Add(row)

			row = dsDateRange.Tables("Rules").NewRow()
			row("Column2") = "Older Than 60 days"
			row("isEnabled") = False
			row("Key") = "Older Than 60 days"
			row("SortID") = 32
			dsDateRange.Tables("Rules").Rows.Add(row)

			row = dsDateRange.Tables("Rules").NewRow()
			row("Column2") = "Older Than 90 days"
			row("isEnabled") = False
			row("Key") = "Older Than 90 days"
			row("SortID") = 33
			dsDateRange.Tables("Rules").Rows.Add(row)

			row = dsDateRange.Tables("Rules").NewRow()
			row("Column2") = "Older Than 180 days"
			row("isEnabled") = False
			row("Key") = "Older Than 180 days"
			row("SortID") = 34
			dsDateRange.Tables("Rules").Rows.Add(row)

			row = dsDateRange.Tables("Rules").NewRow()
			row("Column2") = "Older Than a year"
			row("isEnabled") = False
			row("Key") = "Older Than a year"
			row("SortID") = 35
			dsDateRange.Tables("Rules").Rows.Add(row)

			' Choosing this key makes GetDateFromRangeString read the caller's own start and end
			' strings.
			row = dsDateRange.Tables("Rules").NewRow()
			row("Column2") = "Custom..."
			row("isEnabled") = False
			row("Key") = "Custom..."
			row("SortID") = 36
			dsDateRange.Tables("Rules").Rows.Add(row)

			Return dsDateRange
		Catch ex As Exception
			LogError.Write(ex, "LoadXMLFile_DateRangeDefaults")
		End Try
	End Function

	''' <summary>
	''' Maps a range name to a pair of dates and returns only the start or only the end, as
	''' ReturnStartDate picks. Most ends are one tick before the next period begins, so a BETWEEN
	''' test that includes its end stops inside the last day. Errors are rethrown.
	''' </summary>
	Public Shared Function GetDateFromRangeString(ByVal TableName As String, ByVal DateRangeText As String, ByVal ReturnStartDate As Boolean, ByVal CurrentDateRangeStart As String, ByVal CurrentDateRangeEnd As String) As Date
		Try

			' Text that matches no Case leaves both ends at this moment, the time of the call.
			Dim rtnResult As DateTime = DateTime.Now
			Dim rtnEndResult As DateTime = DateTime.Now
			' These exact texts double as markers for an open start or end.
			' GetDateRangeWhereString tests for these dates, read with the invariant culture, so
			' changing either value here means changing it there too.
			Dim MinDateValue As String = "1/1/1753 12:00:00 AM"
			Dim MaxDateValue As String = "1/1/9999 11:59:59 PM"

			'If Activity table then default to between one year before and one year in future so that all tasks, recurrences, and rollovers will show up on the default view
			If TableName.ToUpper = "ACTIVITY" Then
				' For the Activity table, matched without regard to case, the open bounds become
				' one year before and after now. These no longer equal the fixed markers, so
				' GetDateRangeWhereString writes a BETWEEN clause spanning two years even for "All
				' Dates".
				MinDateValue = DateAdd(DateInterval.Year, -1, DateAndTime.Now).ToString(CultureInfo.InvariantCulture)
				MaxDateValue = DateAdd(DateInterval.Year, 1, DateAndTime.Now).ToString(CultureInfo.InvariantCulture)
			End If

			Select Case DateRangeText

				' An empty text is treated as "All Dates".
				Case "All Dates", ""
					rtnResult = Date.Parse(MinDateValue, CultureInfo.InvariantCulture)
					rtnEndResult = Date.Parse(MaxDateValue, CultureInfo.InvariantCulture)

				Case "Today"
					rtnResult = Date.Today
					' Midnight tomorrow less one tick, so the day ends at 23:59:59.9999999.
					rtnEndResult = DateAdd(DateInterval.Day, 1, Date.Today).Subtract(New System.TimeSpan(1))

				Case "Tomorrow"
					rtnResult = DateAdd(DateInterval.Day, 1, Date.Today)
					rtnEndResult = DateAdd(DateInterval.Day, 2, Date.Today).Subtract(New System.TimeSpan(1))

				Case "Yesterday"
					rtnResult = DateAdd(DateInterval.Day, -1, Date.Today)
					' Adding zero days leaves today's midnight; one tick earlier is the last
					' instant of yesterday.
					rtnEndResult = DateAdd(DateInterval.Day, 0, Date.Today).Subtract(New System.TimeSpan(1))

				Case "Past"
					rtnResult = Date.Parse(MinDateValue, CultureInfo.InvariantCulture)
					' Ends one tick before today's midnight, so today itself is excluded.
					rtnEndResult = Date.Today.Subtract(New System.TimeSpan(1))

				Case "Future"
					rtnResult = DateAdd(DateInterval.Day, 1, Date.Today)
					rtnEndResult = Date.Parse(MaxDateValue, CultureInfo.InvariantCulture)

				Case "Today and Future"
					rtnResult = Date.Today
					rtnEndResult = Date.Parse(MaxDateValue, CultureInfo.InvariantCulture)

				Case "Today and Past"
					rtnResult = Date.Parse(MinDateValue, CultureInfo.InvariantCulture)
					rtnEndResult = DateAdd(DateInterval.Day, 1, Date.Today).Subtract(New System.TimeSpan(1))

				Case "Today and Next 7 days"
					rtnResult = Date.Today
					' Eight days ahead less one tick covers today plus seven whole days; the 30,
					' 60, 90 and 180 cases add one more day than their number in the same way.
					rtnEndResult = DateAdd(DateInterval.Day, 8, Date.Today).Subtract(New System.TimeSpan(1))

				Case "Today and Next 30 days"
					rtnResult = Date.Today
					rtnEndResult = DateAdd(DateInterval.Day, 31, Date.Today).Subtract(New System.TimeSpan(1))

				Case "Today and Next 60 days"
					rtnResult = Date.Today
					rtnEndResult = DateAdd(DateInterval.Day, 61, Date.Today).Subtract(New System.TimeSpan(1))

				Case "Today and Next 90 days"
					rtnResult = Date.Today
					rtnEndResult = DateAdd(DateInterval.Day, 91, Date.Today).Subtract(New System.TimeSpan(1))

				Case "Today and Next 180 days"
					rtnResult = Date.Today
					rtnEndResult = DateAdd(DateInterval.Day, 181, Date.Today).Subtract(New System.TimeSpan(1))

				Case "Today and Last 7 days"
					' If today is the 10th, this is the 2nd at 23:59:59.9999999, so the range
					' holds the 3rd through the 10th; the longer "Last" cases follow the same
					' pattern.
					rtnResult = DateAdd(DateInterval.Day, -7, Date.Today).Subtract(New System.TimeSpan(1))
					rtnEndResult = DateAdd(DateInterval.Day, 1, Date.Today).Subtract(New System.TimeSpan(1))

				Case "Today and Last 30 days"
					rtnResult = DateAdd(DateInterval.Day, -30, Date.Today).Subtract(New System.TimeSpan(1))
					rtnEndResult = DateAdd(DateInterval.Day, 1, Date.Today).Subtract(New System.TimeSpan(1))

				Case "Today and Last 60 days"
					rtnResult = DateAdd(DateInterval.Day, -60, Date.Today).Subtract(New System.TimeSpan(1))
					rtnEndResult = DateAdd(DateInterval.Day, 1, Date.Today).Subtract(New System.TimeSpan(1))

				Case "Today and Last 90 days"
					rtnResult = DateAdd(DateInterval.Day, -90, Date.Today).Subtract(New System.TimeSpan(1))
					rtnEndResult = DateAdd(DateInterval.Day, 1, Date.Today).Subtract(New System.TimeSpan(1))

				Case "Today and Last 180 days"
					rtnResult = DateAdd(DateInterval.Day, -180, Date.Today).Subtract(New System.TimeSpan(1))
					rtnEndResult = DateAdd(DateInterval.Day, 1, Date.Today).Subtract(New System.TimeSpan(1))

				Case "Last Week"
					' DayOfWeek counts Sunday as 0, so subtracting it reaches this week's Sunday.
					' On a Wednesday it steps back 3 days, then 7 more to the previous Sunday; the
					' end is one second before this Sunday.
					rtnResult = DateAdd(DateInterval.Day, -DateAndTime.Today.DayOfWeek, DateAndTime.Today)
					rtnResult = DateAdd(DateInterval.Day, -7, rtnResult) 'last sunday
					rtnEndResult = DateAdd(DateInterval.Day, -DateAndTime.Today.DayOfWeek, DateAndTime.Today)
					rtnEndResult = DateAdd(DateInterval.Second, -1, rtnEndResult) 'Saturday - also need to subtract a second so it does not run into another day 

				Case "Last Month"
					rtnResult = New Date(DateAndTime.Now.Year, DateAndTime.Now.Month, 1)
					' In January this steps back to December 1 of last year, since DateAdd rolls
					' the year.
					rtnResult = DateAdd(DateInterval.Month, -1, rtnResult) 'last Month
					rtnEndResult = New Date(DateAndTime.Now.Year, DateAndTime.Now.Month, 1) 'current first day of the month
					rtnEndResult = DateAdd(DateInterval.Second, -1, rtnEndResult) 'last Month - also need to subtract a second so it does not run into another day 

				Case "Last Quarter"
					'Formulas   Qtr = Int((Month([Date]) - 1) / 3) + 1 
					Dim QuarterAmount As Integer = Int((DateAndTime.Now.Month - 1) / 3) + 1 - 1
					rtnResult = DateSerial(DateAndTime.Now.Year, (3 * QuarterAmount) - 2, 1)
					rtnEndResult = DateSerial(DateAndTime.Now.Year, (3 * QuarterAmount) + 1, 1)
					rtnEndResult = rtnEndResult.Subtract(New System.TimeSpan(1)) 'one tick before the first day of the next quarter

				Case "Last Year"
					rtnResult = New Date(DateAndTime.Now.Year - 1, 1, 1)
					' The end is the last tick before January 1 of this year, since BETWEEN includes its end.
					rtnEndResult = New Date(DateAndTime.Now.Year, 1, 1).Subtract(New System.TimeSpan(1))

				Case "Current Week"
					' Sunday of this week through one second before the next Sunday.
					rtnResult = DateAdd(DateInterval.Day, -DateAndTime.Today.DayOfWeek, DateAndTime.Today)
					rtnEndResult = DateAdd(DateInterval.Day, -DateAndTime.Today.DayOfWeek, DateAndTime.Today)
					rtnEndResult = DateAdd(DateInterval.Day, 7, rtnEndResult) 'take last sunday and add seven day to get current next sunday
					rtnEndResult = DateAdd(DateInterval.Second, -1, rtnEndResult) 'Saturday - also need to subtract a second so it does not run into another day

				Case "Current Month"
					rtnResult = New Date(DateAndTime.Now.Year, DateAndTime.Now.Month, 1)
					rtnEndResult = New Date(DateAndTime.Now.Year, DateAndTime.Now.Month, 1)
					rtnEndResult = DateAdd(DateInterval.Month, 1, rtnEndResult) 'current first day of next month
					rtnEndResult = DateAdd(DateInterval.Second, -1, rtnEndResult) 'last day of current month - also need to subtract a second so it does not run into another day

				Case "Current Quarter"
					' Both helpers return dates at midnight, so the end steps one day past the
					' quarter's last day and back one tick.
					rtnResult = FirstDayInQuarter(DateAndTime.Now.Date)
					rtnEndResult = DateAdd(DateInterval.Day, 1, LastDayInQuarter(DateAndTime.Now.Date)).Subtract(New System.TimeSpan(1))

				Case "Current Year"
					rtnResult = New Date(DateAndTime.Now.Year, 1, 1)
					rtnEndResult = New Date(DateAndTime.Now.Year + 1, 1, 1).Subtract(New System.TimeSpan(1))

				Case "Next Week"
					rtnResult = DateAdd(DateInterval.Day, -DateAndTime.Today.DayOfWeek, DateAndTime.Today)
					' Both ends start from this week's Sunday, so next week runs from 7 to 14 days
					' after it, less one second.
					rtnResult = DateAdd(DateInterval.Day, 7, rtnResult) 'take this sunday and add seven day to get next sunday
					rtnEndResult = DateAdd(DateInterval.Day, -DateAndTime.Today.DayOfWeek, DateAndTime.Today)
					rtnEndResult = DateAdd(DateInterval.Day, 14, rtnEndResult) 'take this sunday and add 14 days to get the sunday after next week
					rtnEndResult = DateAdd(DateInterval.Second, -1, rtnEndResult) 'saturday of next week - also need to subtract a second so it does not run into another day 
				Case "Next Month"
					rtnResult = Date.Today
					' Adding 1 - Day moves to the first of the month; on the 17th that adds -16
					' days.
					rtnResult = DateAdd(DateInterval.Day, 1 - Date.Today.Day, rtnResult) 'first day of current month
					rtnResult = DateAdd(DateInterval.Month, 1, rtnResult) 'current first day of next month

					rtnEndResult = Date.Today
					rtnEndResult = DateAdd(DateInterval.Day, 1 - Date.Today.Day, rtnEndResult)
					' Two months after the first of this month, less one tick, is the last instant
					' of next month; DateAdd rolls December into the next year.
					rtnEndResult = DateAdd(DateInterval.Month, 2, rtnEndResult) 'first day of the month after next
					rtnEndResult = rtnEndResult.Subtract(New System.TimeSpan(1))

				Case "Next Quarter"
					'Formulas   Qtr = Int((Month([Date]) - 1) / 3) + 1 
					Dim QuarterAmount As Integer = Int((DateAndTime.Now.Month - 1) / 3) + 1 + 1
					rtnResult = DateSerial(DateAndTime.Now.Year, (3 * QuarterAmount) - 2, 1)
					rtnEndResult = DateSerial(DateAndTime.Now.Year, (3 * QuarterAmount) + 1, 1)
					rtnEndResult = rtnEndResult.Subtract(New System.TimeSpan(1)) 'one tick before the first day of the following quarter

				Case "Next Year"
					rtnResult = New Date(DateAndTime.Now.Year + 1, 1, 1)
					rtnEndResult = New Date(DateAndTime.Now.Year + 2, 1, 1).Subtract(New System.TimeSpan(1))

				Case "Custom..."
					Try
						' Both strings must be non-empty. They are parsed with the current
						' culture, not the invariant one, so their text must follow the user's
						' date format.
						If CurrentDateRangeStart <> String.Empty And CurrentDateRangeEnd <> String.Empty Then
							rtnResult = Date.Parse(CurrentDateRangeStart)
							rtnEndResult = Date.Parse(CurrentDateRangeEnd)
						Else
							rtnResult = Date.Parse(MinDateValue, CultureInfo.InvariantCulture)
							rtnEndResult = Date.Parse(MaxDateValue, CultureInfo.InvariantCulture)
						End If
					Catch ex As Exception
						' Text that cannot be parsed falls back to the fully open range rather
						' than failing the call.
						rtnResult = Date.Parse(MinDateValue, CultureInfo.InvariantCulture)
						rtnEndResult = Date.Parse(MaxDateValue, CultureInfo.InvariantCulture)
					End Try

			End Select

			' Both ends are always computed but only one is returned, so a caller that needs both
			' calls twice.
			If ReturnStartDate Then
				Return rtnResult
			Else
				Return rtnEndResult
			End If
		Catch ex As Exception
			Throw ex
		End Try
	End Function

	''' <summary>
	''' Returns midnight on the first day of the quarter holding dtmDate. Date.MinValue is treated
	''' as no date and replaced by today.
	''' </summary>
	Public Shared Function FirstDayInQuarter(ByVal dtmDate As Date) As Date
		If dtmDate = Date.MinValue Then
			dtmDate = Now.Date
		End If
		' For month 8, Int(7 / 3) * 3 + 1 = 7, giving July 1.
		Return DateSerial(Year(dtmDate), Int(((Month(dtmDate)) - 1) / 3) * 3 + 1, 1)
	End Function

	''' <summary>
	''' Returns midnight on the last day of the quarter holding dtmDate, with Date.MinValue again
	''' meaning today.
	''' </summary>
	Public Shared Function LastDayInQuarter(ByVal dtmDate As Date) As Date
		If dtmDate = Date.MinValue Then
			dtmDate = Now.Date
		End If
		' Day 0 in DateSerial is the last day of the month before. For month 5, Int(4 / 3) * 3 + 4
		' = 7, and day 0 of month 7 is June 30.
		Return DateSerial(Year(dtmDate), Int(((Month(dtmDate)) - 1) / 3) * 3 + 4, 0)
	End Function

	''' <summary>
	''' Builds a filter clause on DateRangeField for the named range. It returns an empty string
	''' when both ends are open, a one-sided comparison when one end is open, and a BETWEEN
	''' otherwise. On error it logs and returns Nothing, which differs from the empty string.
	''' </summary>
	Public Shared Function GetDateRangeWhereString(ByVal TableName As String, ByVal DateRangeText As String, ByVal DateRangeField As String, ByVal CurrentDateRangeStart As String, ByVal CurrentDateRangeEnd As String) As String
		Try
			Dim rtnResult As DateTime = DateTime.Now
			Dim rtnEndResult As DateTime = DateTime.Now

			'********************************
			'* now figure date range and end dates based on the selection
			'********************************
			' Both ends are taken again if the day changed between them.
			Dim dtToday As Date
			' If midnight passes after the start is taken, "Today" could end on the next day.
			' Checking the date again after both calls and repeating when it moved keeps both ends
			' on the same day.
			Do
				dtToday = Date.Today
				rtnResult = GetDateFromRangeString(TableName, DateRangeText, True, CurrentDateRangeStart, CurrentDateRangeEnd)

				rtnEndResult = GetDateFromRangeString(TableName, DateRangeText, False, CurrentDateRangeStart, CurrentDateRangeEnd)
			Loop Until dtToday = Date.Today

			' These must equal the MinDateValue and MaxDateValue defaults in
			' GetDateFromRangeString, since only exact equality marks an end as open.
			Dim OpenStart As Date = Date.Parse("1/1/1753 12:00:00 AM", CultureInfo.InvariantCulture)
			Dim OpenEnd As Date = Date.Parse("1/1/9999 11:59:59 PM", CultureInfo.InvariantCulture)
			' Both ends are compared against the fixed bounds read with the invariant culture. An
			' empty result means no date filter at all.
			If rtnResult = OpenStart And rtnEndResult = OpenEnd Then
				Return String.Empty
			End If

			'start date given
			If rtnEndResult = OpenEnd Then
				' Only the start is bounded. Like the BETWEEN branch, it is written in UTC.
				Return "( " & DateRangeField & " >= '" & rtnResult.ToUniversalTime.ToString & "' )"
			ElseIf rtnResult = OpenStart Then 'end date given
				' Only the end is bounded when the start equals the open marker.
				Return "( " & DateRangeField & " <= '" & rtnEndResult.ToUniversalTime.ToString & "' )"
			Else
				' Each end is treated as local time and shifted to UTC, then formatted by ToString
				' with the current culture's default pattern. The quoted text in the clause
				' therefore changes with the thread culture.
				Return "( " & DateRangeField & " BETWEEN '" & rtnResult.ToUniversalTime.ToString & "' AND '" & rtnEndResult.ToUniversalTime.ToString & "' )"
			End If
		Catch ex As Exception
			' The message names the range text so a failing choice can be found in the log.
			LogError.Write(ex, "GetDates - " & DateRangeText)
		End Try
	End Function


End Class
