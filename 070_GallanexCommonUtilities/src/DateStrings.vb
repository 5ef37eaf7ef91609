''' <summary>
''' Builds short age and elapsed-time strings from dates, measured against Now unless an AsOf date
''' is given; an AsOf of #1/1/1700# is treated as "not supplied". GetAge returns whole years from
''' month counts, adjusted when the birthday month has been reached but the day has not.
''' CalculateAge handles future dates with fixed 30-day months and 365.25-day years, prefixed with
''' "+". It handles past dates with calendar field differences and borrowing. AgeInterval flags are
''' added together to choose which units appear. The two methods share no state.
''' </summary>
Public Class DateStrings
    ''' <summary>
    ''' Values are distinct powers of two, so sums such as Year + Month (3) or Year + Month + Day
    ''' (7) name unique combinations that CalculateAge matches directly.
    ''' </summary>
    Public Enum AgeInterval
        Year = 1
        Month = 2
        Day = 4
        Minute = 8
    End Enum

    ''' <summary>
    ''' Returns the age as of a date (or now) based on the difference between the passed date and
    ''' either today or a specified date.
    ''' </summary>
    ''' <param name="Birthdate">[Required] (DateTime). Birthdate to be evaluated.</param>
    ''' <param name="AsOf">[Optional] (DateTime). Date to be used to check against. If not
    ''' specified, Now will be used instead.</param>
    ''' <returns>String. Age as indicated by Birthdate up until AsOf.</returns>
    Public Shared Function GetAge(ByVal Birthdate As DateTime, Optional ByVal AsOf As DateTime = #1/1/1700#) As String
        Dim yearAdj, monthAdj, yearDiff, monthDiff As Integer
        Dim dayAdj, dayDiff As Long
        Dim fraction As Decimal
        If AsOf = #1/1/1700# Then AsOf = Now
        dayAdj = DatePart(DateInterval.Day, Birthdate)
        dayDiff = DatePart(DateInterval.Day, AsOf)
        monthAdj = DatePart(DateInterval.Month, Birthdate)
        monthDiff = DatePart(DateInterval.Month, AsOf)
        ' DateDiff by month counts month boundaries crossed and ignores the day, so 20 Jun 2000 to
        ' 10 Jun 2010 gives 120.
        yearAdj = DateDiff(DateInterval.Month, Birthdate, AsOf)
        fraction = yearAdj / 12
        yearDiff = Math.Floor(fraction)
        ' Only a same-month AsOf is corrected: in the example, 120 / 12 = 10, and day 10 < 20
        ' drops it to 9.
        If monthAdj = monthDiff Then
            If dayDiff < dayAdj Then yearDiff -= 1
        End If
        ' The Integer is implicitly converted to the String return type.
        Return yearDiff
    End Function

    ''' <summary>
    ''' Breaks out a DateTime difference into years, months, days or hours from
    ''' now or a specified date.
    ''' </summary>
    ''' <param name="DateToCalculate">Datetime value to break out.</param>
    ''' <param name="AsOf">Datetime value indicating when to calculate from (optional).</param>
    ''' <returns>Difference between DateToCalculate and either Now or AsOf</returns>
    Public Shared Function CalculateAge(ByVal DateToCalculate As DateTime, ByVal AgeInterval As AgeInterval, _
                                  Optional ByVal AsOf As DateTime = #1/1/1700#) As String
        ' Any exception is caught and discarded, and the function then returns Nothing.
        Try
            If AsOf = #1/1/1700# Then AsOf = Now
            Dim yearsAgo, monthsAgo, daysAgo, hoursAgo As Integer, result As String = String.Empty
            ' Only a strictly later date takes this branch; an equal date falls through and yields
            ' "Today".
            If DateTime.Compare(DateToCalculate, AsOf) > 0 Then 'Future date
                Dim daysSpan As TimeSpan = DateToCalculate - AsOf
                daysAgo = daysSpan.Days
                ' Built from the total hour count, so Hours keeps only the remainder past whole
                ' days: 50 hours gives 2.
                Dim hoursSpan As New TimeSpan(DateDiff(DateInterval.Hour, AsOf, DateToCalculate), 0, 0)
                hoursAgo = hoursSpan.Hours
                Select Case AgeInterval
                    Case Gallanex.Common.Utilities.DateStrings.AgeInterval.Day
                        result = "+" + (IIf(daysAgo <> 0, CStr(daysAgo) + "d ", "") + IIf(hoursAgo <> 0, CStr(hoursAgo) + "h ", ""))
                    Case Gallanex.Common.Utilities.DateStrings.AgeInterval.Month
                        ' Converting a Double with CType rounds rather than floors, so 45 days
                        ' gives 45 / 30 = 1.5, which becomes 2.
                        result = "+" + CType(daysAgo / 30, Integer).ToString + "m "
                    Case Gallanex.Common.Utilities.DateStrings.AgeInterval.Month + Gallanex.Common.Utilities.DateStrings.AgeInterval.Day
                        result = "+" + CInt(Math.Floor(daysAgo / 30)).ToString + "m " + (daysAgo - CInt(Math.Floor(daysAgo / 30)) * 30).ToString + "d"
                    Case Gallanex.Common.Utilities.DateStrings.AgeInterval.Year
                        Result = "+" + Convert.ToString(Math.Floor(daysAgo / 365.25)) + "y "
                    Case Gallanex.Common.Utilities.DateStrings.AgeInterval.Year + Gallanex.Common.Utilities.DateStrings.AgeInterval.Month
                        ' Months are the total 30-day months minus 12 per counted year.
                        Result = "+" + Convert.ToString(Math.Floor(daysAgo / 365.25)) + "y " + CType(Math.Floor(daysAgo / 30) - Math.Floor(daysAgo / 365.25) * 12, Integer).ToString + "m "
                    Case Gallanex.Common.Utilities.DateStrings.AgeInterval.Year + Gallanex.Common.Utilities.DateStrings.AgeInterval.Month + Gallanex.Common.Utilities.DateStrings.AgeInterval.Day
                        ' 400 days gives floor(400 / 365.25) = 1y, floor(400 / 30) = 13 minus 12 =
                        ' 1m, and 400 - 390 = 10d, so "+1y 1m 10d".
                        Result = "+" + Convert.ToString(Math.Floor(daysAgo / 365.25)) + "y " + CType(Math.Floor(daysAgo / 30) - Math.Floor(daysAgo / 365.25) * 12, Integer).ToString + "m " + (daysAgo - CInt(Math.Floor(daysAgo / 30)) * 30).ToString + "d"
                    ' Combinations not listed above, including any sum with Minute, get the full
                    ' year-month-day form.
                    Case Else
                        Result = "+" + Convert.ToString(Math.Floor(daysAgo / 365.25)) + "y " + CType(Math.Floor(daysAgo / 30) - Math.Floor(daysAgo / 365.25) * 12, Integer).ToString + "m " + (daysAgo - CInt(Math.Floor(daysAgo / 30)) * 30).ToString + "d"
                End Select
            Else
                yearsAgo = DateToCalculate.Year
                monthsAgo = DateToCalculate.Month
                daysAgo = DateToCalculate.Day
                hoursAgo = DateToCalculate.Hour
                ' Field-by-field differences that may be negative until the borrow steps below.
                yearsAgo = AsOf.Year - yearsAgo
                monthsAgo = AsOf.Month - monthsAgo
                daysAgo = AsOf.Day - daysAgo
                hoursAgo = AsOf.Hour - hoursAgo
                ' A negative day borrows the length of DateToCalculate's month: 31 Jan to 1 Mar
                ' gives -30 days, which becomes 31 - 30 = 1, and months drop from 2 to 1.
                If daysAgo < 0 Then
                    Select Case DateToCalculate.Month
                        Case 1, 3, 5, 7, 8, 10, 12
                            daysAgo = 31 - Math.Abs(daysAgo)
                        Case 4, 6, 9, 11
                            daysAgo = 30 - Math.Abs(daysAgo)
                        Case 2
                            ' Leap years are decided only by divisibility by 4.
                            If DateToCalculate.Year Mod 4 = 0 Then
                                daysAgo = 29 - Math.Abs(daysAgo)
                            Else
                                daysAgo = 28 - Math.Abs(daysAgo)
                            End If
                    End Select
                    monthsAgo -= 1
                ElseIf hoursAgo < 0 Then
                End If
                ' A negative month borrows a year, so Nov 2019 to Feb 2020 gives -9 months, which
                ' becomes 3 months and 0 years.
                If monthsAgo < 0 Then
                    monthsAgo = 12 - Math.Abs(monthsAgo)
                    yearsAgo -= 1
                End If
                ' Hours are not considered, so any earlier time on the same calendar day reports
                ' "Today".
                If yearsAgo = 0 And monthsAgo = 0 And daysAgo = 0 Then
                    result = "Today"
                Else
                    Select Case AgeInterval
                        Case Gallanex.Common.Utilities.DateStrings.AgeInterval.Day
                            ' Single-unit cases ignore the borrowed fields and use DateDiff's
                            ' boundary count, so 31 Dec to 1 Jan counts as 1 year under Year.
                            daysAgo = Math.Abs(DateDiff(DateInterval.Day, AsOf, DateToCalculate))
                            result = CStr(daysAgo) + "d "
                        Case Gallanex.Common.Utilities.DateStrings.AgeInterval.Month
                            monthsAgo = Math.Abs(DateDiff(DateInterval.Month, AsOf, DateToCalculate))
                            Result = CStr(monthsAgo) + "m "
                        Case Gallanex.Common.Utilities.DateStrings.AgeInterval.Month + Gallanex.Common.Utilities.DateStrings.AgeInterval.Day
                            ' Years are folded into months, so 1y 2m is shown as "14m".
                            Result = IIf(monthsAgo + (yearsAgo * 12) <> 0, CStr(monthsAgo + (yearsAgo * 12)) + "m ", "") + IIf(daysAgo <> 0, CStr(daysAgo) + "d ", "")
                        Case Gallanex.Common.Utilities.DateStrings.AgeInterval.Year
                            yearsAgo = Math.Abs(DateDiff(DateInterval.Year, AsOf, DateToCalculate))
                            result = CStr(yearsAgo) + "y "
                        Case Gallanex.Common.Utilities.DateStrings.AgeInterval.Year + Gallanex.Common.Utilities.DateStrings.AgeInterval.Month
                            Result = IIf(yearsAgo <> 0, CStr(yearsAgo) + "y ", "") + IIf(monthsAgo <> 0, CStr(monthsAgo) + "m ", "")
                        Case Gallanex.Common.Utilities.DateStrings.AgeInterval.Year + Gallanex.Common.Utilities.DateStrings.AgeInterval.Month + Gallanex.Common.Utilities.DateStrings.AgeInterval.Day
                            Result = IIf(yearsAgo <> 0, CStr(yearsAgo) + "y ", "") + IIf(monthsAgo <> 0, CStr(monthsAgo) + "m ", "") + IIf(daysAgo <> 0, CStr(daysAgo) + "d ", "")
                        Case Else
                            ' Unlisted combinations always show years and months, even when they
                            ' are zero.
                            Result = CStr(yearsAgo) + "y " + CStr(monthsAgo) + "m "
                    End Select
                End If
            End If
            Return Result
        Catch ex As Exception

        End Try
    End Function

End Class
