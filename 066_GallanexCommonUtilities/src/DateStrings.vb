''' <summary>
''' Turns a pair of dates into age text: GetAge gives whole years as a string, and CalculateAge
''' builds a short label such as "4y 1m 16d" whose parts are chosen by an AgeInterval value. Both
''' treat the sentinel date 1/1/1700 as "not given" and use the current time instead. CalculateAge
''' takes one of two paths. A later target date gives a "+"-prefixed label built from a day count
''' split into 30-day months and 365.25-day years. An earlier or equal target date gives a calendar
''' difference that borrows days and months.
''' </summary>
Public Class DateStrings

    ''' <summary>
    ''' Values work as bit flags, so a combination is the sum of Year=1, Month=2 and Day=4, and
    ''' CalculateAge matches on those sums.
    ''' </summary>
    Public Enum AgeInterval
        Year = 1
        Month = 2
        Day = 4
        ''' <summary>
        ''' No CalculateAge case tests for 8, so Minute falls through to the Case Else format.
        ''' </summary>
        Minute = 8
        ' The names callers pass for the same parts and their sums.
        Years = 1
        Yeas = 1
        Months = 2
        Days = 4
        YearsMonths = 3
        YearMonths = 3
        YearMonth = 3
        Years_And_Months = 3
        MonthsDays = 6
        MonthDays = 6
        MonthDay = 6
        Months_And_Days = 6
        YearsMonthsDays = 7
        YearMonthDay = 7
        YMD = 7
        Years_Months_And_Days = 7
    End Enum

    ''' <summary>
    ''' Returns the age in number of years of the birthdate specified as of the date specified.
    ''' </summary>
    ''' <param name="Birthdate">Date to calculate</param>
    ''' <param name="AsOf">Date to compare to</param>
    ''' <returns>Number of years</returns>
    Public Shared Function GetAge(ByVal Birthdate As Date, Optional ByVal AsOf As Date = #1/1/1700#) As String
        ' Any real date passed as AsOf is kept; only the sentinel is swapped for the current
        ' moment.
        If AsOf = #1/1/1700# Then AsOf = Date.Now
        Dim intMonthAsOf, intMonth As Integer
        Dim ytdDays, ytdDaysAsOf As Long
        Dim intAge, _
        intMonthsDiff As Integer
        Dim dblAge As Decimal

        ytdDays = DatePart(DateInterval.Day, Birthdate)
        ytdDaysAsOf = DatePart(DateInterval.Day, AsOf)

        intMonth = DatePart(DateInterval.Month, Birthdate)
        intMonthAsOf = DatePart(DateInterval.Month, AsOf)

        ' DateDiff by month counts month boundaries crossed and ignores the day of the month, so
        ' the count can be one too high within the birth month.
        intMonthsDiff = DateDiff(DateInterval.Month, Birthdate, AsOf)

        dblAge = intMonthsDiff / 12
        ' Floor turns the month count into completed years. For example, 3/15/2000 to 3/10/2024
        ' gives 288 months, and 288/12 gives 24.
        intAge = Math.Floor(dblAge)

        ' Test to see if person is of age
        If intMonth = intMonthAsOf Then
            ' When the as-of date is in the birth month but before the birth day, the birthday
            ' hasn't come yet. In the example above, 10 < 15 gives 23.
            If ytdDaysAsOf < ytdDays Then
                intAge -= 1
            End If
        End If
        ' The Integer is widened to the String return type on return.
        Return intAge
    End Function

    Public Shared Function CalculateAge(ByVal DateToCalculate As Date, ByVal AgeInterval As AgeInterval, Optional ByVal AsOf As Date = #1/1/1700#) As String
        ' Any exception is caught and ignored, and the function then ends without a Return, so the
        ' caller gets Nothing.
        Try
            If AsOf = #1/1/1700# Then AsOf = Date.Now
            Dim strAge As String = String.Empty
            Dim wdAge, wyAge, wmAge, wdaAge As Integer
            Dim lyAge, lmAge, ldaAge, lhAge As Integer
            Dim wdDiff, whDiff As Integer

            ' Only a strictly later target date takes this path; an equal date goes to the past
            ' path and can yield "Today".
            If DateToCalculate > AsOf Then
                wdDiff = (DateToCalculate - AsOf).Days
                wdAge = wdDiff
                ' The TimeSpan keeps only the hours left over after whole days. For example, 50
                ' hours gives 2.
                whDiff = New TimeSpan(DateDiff(DateInterval.Hour, AsOf, DateToCalculate), 0, 0).Hours
                Select Case AgeInterval
                    Case Gallanex.Common.Utilities.DateStrings.AgeInterval.Day
                        strAge = "+" & IIf(wdAge <> 0, wdAge & "d ", "") + IIf(whDiff <> 0, whDiff & "h ", "")
                    Case Gallanex.Common.Utilities.DateStrings.AgeInterval.Month
                        ' Math.Round uses banker's rounding, so 45 days gives 1.5, which rounds to
                        ' 2, while 75 days gives 2.5, which also rounds to 2.
                        wmAge = Math.Round(wdAge / 30)
                        strAge = "+" & Convert.ToInt32(wmAge).ToString & "m "
                    Case AgeInterval.Month + AgeInterval.Day
                        ' Months are whole 30-day blocks and the days are the remainder, so 75
                        ' days gives "+2m 15d".
                        wmAge = Math.Floor(wdAge / 30)
                        wdaAge = wdAge - (Math.Floor(wdAge / 30) * 30)
                        strAge = "+" & Convert.ToInt32(wmAge).ToString & "m " & Convert.ToInt32(wdaAge).ToString & "d"
                    Case Gallanex.Common.Utilities.DateStrings.AgeInterval.Year
                        wyAge = Math.Floor(wdAge / 365.25)
                        strAge = "+" & Convert.ToString(wyAge) & "y "
                    Case AgeInterval.Year + AgeInterval.Month
                        wyAge = Math.Floor(wdAge / 365.25)
                        ' Months are counted from day 0 and then reduced by the years' worth. For
                        ' 400 days, that is floor(13.33) = 13, minus 12, which gives "+1y 1m ".
                        wmAge = Math.Floor(wdAge / 30) - (Math.Floor(wdAge / 365.25) * 12)
                        strAge = "+" & Convert.ToString(wyAge) & "y " & Convert.ToInt32(wmAge).ToString() & "m "
                    Case DateStrings.AgeInterval.Year + DateStrings.AgeInterval.Day + DateStrings.AgeInterval.Month
                        wyAge = Math.Floor(wdAge / 365.25)
                        wmAge = Math.Floor(wdAge / 30) - (Math.Floor(wdAge / 365.25) * 12)
                        wdaAge = wdAge - (Math.Floor(wdAge / 30) * 30)
                        strAge = "+" & Convert.ToString(wyAge) & "y " & Convert.ToInt32(wmAge).ToString() & "m " & Convert.ToInt32(wdaAge).ToString & "d"
                    ' Any other value, including Minute and unlisted sums, gets the full years,
                    ' months and days form.
                    Case Else
                        wyAge = Math.Floor(wdAge / 365.25)
                        wmAge = Math.Floor(wdAge / 30) - (Math.Floor(wdAge / 365.25) * 12)
                        wdaAge = wdAge - (Math.Floor(wdAge / 30) * 30)
                        strAge = "+" & Convert.ToString(wyAge) & "y " & Convert.ToInt32(wmAge).ToString & "m " & Convert.ToInt32(wdaAge).ToString & "d"
                End Select
            Else
                ' The past path subtracts year, month and day separately and then borrows from the
                ' larger part when a smaller part goes negative.
                lyAge = DateToCalculate.Year
                lmAge = DateToCalculate.Month
                ldaAge = DateToCalculate.Day
                lhAge = DateToCalculate.Hour
                lyAge = AsOf.Year - lyAge
                lmAge = AsOf.Month - lmAge
                ldaAge = AsOf.Day - ldaAge
                lhAge = AsOf.Hour - lhAge
                If ldaAge < 0 Then
                    ' The borrow uses the length of the start date's month. For example, 1/20/2020
                    ' to 3/5/2024 gives -15 days, which becomes 31-15 = 16 with 1 month, so the
                    ' result is "4y 1m 16d".
                    Select Case DateToCalculate.Month
                        Case 1, 3, 5, 7, 8, 10, 12
                            ldaAge = 31 - Math.Abs(ldaAge)
                        Case 4, 6, 9, 11
                            ldaAge = 30 - Math.Abs(ldaAge)
                        Case 2
                            ' Leap years are decided by Year Mod 4 alone.
                            If DateToCalculate.Year Mod 4 = 0 Then
                                ldaAge = 29 - Math.Abs(ldaAge)
                            Else
                                ldaAge = 28 - Math.Abs(ldaAge)
                            End If
                    End Select
                    lmAge -= 1
                Else
                    If lhAge < 0 Then
                    End If
                End If
                ' A negative month difference borrows 12 months from the year count.
                If lmAge < 0 Then
                    lmAge = 12 - Math.Abs(lmAge)
                    lyAge -= 1
                End If
                ' Hours are not part of this test, so any two moments on the same calendar day
                ' give "Today".
                If lyAge = 0 And lmAge = 0 And ldaAge = 0 Then
                    strAge = "Today"
                Else
                    Select Case AgeInterval
                        Case Gallanex.Common.Utilities.DateStrings.AgeInterval.Day
                            ' The single-unit cases use DateDiff totals made positive with Abs
                            ' rather than the borrowed parts. For example, DateDiff by year counts
                            ' year boundaries, so 12/31/2023 to 1/1/2024 gives 1.
                            ldaAge = Math.Abs(DateDiff(DateInterval.Day, AsOf, DateToCalculate))
                            strAge = ldaAge & "d "
                        Case Gallanex.Common.Utilities.DateStrings.AgeInterval.Month
                            lmAge = Math.Abs(DateDiff(DateInterval.Month, AsOf, DateToCalculate))
                            strAge = lmAge & "m "
                        Case AgeInterval.Month + AgeInterval.Day
                            ' Years are folded into months. Zero parts are left out, but a
                            ' combination such as 1/1/2024 to 1/1/2024 never gets here because it
                            ' becomes "Today".
                            strAge = IIf(lmAge + (lyAge * 12) <> 0, (lmAge + (lyAge * 12)) & "m ", "") &
                            IIf(ldaAge <> 0, ldaAge & "d ", "")
                        Case Gallanex.Common.Utilities.DateStrings.AgeInterval.Year
                            lyAge = Math.Abs(DateDiff(DateInterval.Year, AsOf, DateToCalculate))
                            strAge = lyAge & "y "
                        Case AgeInterval.Year + AgeInterval.Month
                            strAge = IIf(lyAge <> 0, lyAge & "y ", "") &
                            IIf(lmAge <> 0, lmAge & "m ", "")
                        Case DateStrings.AgeInterval.Year + DateStrings.AgeInterval.Month + DateStrings.AgeInterval.Day
                            strAge = IIf(lyAge <> 0, lyAge & "y ", "") &
                            IIf(lmAge <> 0, lmAge & "m ", "") & _
                            IIf(ldaAge <> 0, ldaAge & "d ", "")
                        Case Else
                            ' Unlike the named combinations, this form always prints years and
                            ' months, even when they are 0.
                            strAge = "" &
                            Convert.ToString(lyAge) & "y " &
                            Convert.ToInt32(lmAge).ToString & "m "
                    End Select
                End If
            End If
            ' The past-path labels have no "+" prefix, and most end with a trailing space.
            Return strAge
        Catch ex As Exception
        End Try

    End Function


End Class
