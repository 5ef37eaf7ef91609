''' <summary>
''' Shared helpers that accept loosely typed Object values and return date parts, date differences,
''' clock readings, shifted dates, rounded or compared numbers, and converted or combined strings.
''' Input that is Nothing or not a date yields 0, an empty string or a default DateTime, so callers
''' get a value instead of an exception for those cases. Any other exception is caught and thrown
''' again, so it still reaches the caller. The methods share no state; Round(value) hands off to
''' Round(value, precision), and the number conversions depend on Strings.StripNonNumeric.
''' </summary>
Public Class Value

    Public Shared Function GetDayOfWeek(dt1 As Object) As Integer
        Try
            ' Nothing or a string that IsDate rejects returns 0. Because DayOfWeek counts Sunday
            ' as 0 through Saturday as 6, a Sunday date also returns 0.
            If Not IsDate(dt1) Or Not IsDate(dt1) Then Return 0

            Return CDate(dt1).DayOfWeek
        Catch ex As Exception
            Throw (ex)
        End Try
    End Function
    Public Shared Function GetDayOfMonth(dt1 As Object) As Integer
        Try
            If Not IsDate(dt1) Or Not IsDate(dt1) Then Return 0

            ' Day is 1 to 31, so 0 only comes from the non-date guard above.
            Return CDate(dt1).Day
        Catch ex As Exception
            Throw (ex)
        End Try
    End Function
    Public Shared Function GetDayOfYear(dt1 As Object) As Integer
        Try
            If Not IsDate(dt1) Or Not IsDate(dt1) Then Return 0

            ' DayOfYear runs 1 to 366, with 366 only in leap years.
            Return CDate(dt1).DayOfYear
        Catch ex As Exception
            Throw (ex)
        End Try
    End Function

    Public Shared Function GetDay(dt1 As Object) As Integer
        Try
            If Not IsDate(dt1) Or Not IsDate(dt1) Then Return 0

            ' This gives the same result as GetDayOfMonth.
            Return CDate(dt1).Day
        Catch ex As Exception
            Throw (ex)
        End Try
    End Function
    Public Shared Function GetMonth(dt1 As Object) As Integer
        Try
            If Not IsDate(dt1) Or Not IsDate(dt1) Then Return 0

            Return CDate(dt1).Month
        Catch ex As Exception
            Throw (ex)
        End Try
    End Function
    Public Shared Function GetHour(dt1 As Object) As Integer
        Try
            If Not IsDate(dt1) Or Not IsDate(dt1) Then Return 0

            ' Hour is 0 to 23, so a date at midnight returns the same 0 as a non-date.
            Return CDate(dt1).Hour
        Catch ex As Exception
            Throw (ex)
        End Try
    End Function
    Public Shared Function GetYear(dt1 As Object) As Integer
        Try
            If Not IsDate(dt1) Or Not IsDate(dt1) Then Return 0

            Return CDate(dt1).Year
        Catch ex As Exception
            Throw (ex)
        End Try
    End Function

    Public Shared Function DateDiffDay(dt1 As Object, dt2 As Object) As Integer
        Try
            ' If either argument fails IsDate, the result is 0, the same as when both values fall
            ' on one day.
            If Not IsDate(dt1) Or Not IsDate(dt2) Then Return 0
            ' DateDiff counts boundaries crossed from dt1 to dt2, so the result is negative when
            ' dt2 is earlier; 23:59 on one day to 00:01 the next gives 1. The week settings passed
            ' in only matter for week intervals and do not change day counts.
            Return CInt(DateDiff(DateInterval.Day, CDate(dt1), CDate(dt2), FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1))
        Catch ex As Exception
            Throw (ex)
        End Try
    End Function
    Public Shared Function DateDiffHour(dt1 As Object, dt2 As Object) As Integer
        Try
            If Not IsDate(dt1) Or Not IsDate(dt2) Then Return 0
            Return CInt(DateDiff(DateInterval.Hour, CDate(dt1), CDate(dt2), FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1))
        Catch ex As Exception
            Throw (ex)
        End Try
    End Function
    Public Shared Function DateDiffMinute(dt1 As Object, dt2 As Object) As Integer
        Try
            If Not IsDate(dt1) Or Not IsDate(dt2) Then Return 0
            ' DateDiff returns a Long and CInt narrows it, so a span over 2,147,483,647 minutes
            ' (about 4,083 years) raises an OverflowException that the Catch throws again.
            Return CInt(DateDiff(DateInterval.Minute, CDate(dt1), CDate(dt2), FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1))
        Catch ex As Exception
            Throw (ex)
        End Try
    End Function
    Public Shared Function DateDiffMonth(dt1 As Object, dt2 As Object) As Integer
        Try
            If Not IsDate(dt1) Or Not IsDate(dt2) Then Return 0
            ' Only calendar months are compared, so the last day of one month to the first day of
            ' the next gives 1.
            Return CInt(DateDiff(DateInterval.Month, CDate(dt1), CDate(dt2), FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1))
        Catch ex As Exception
            Throw (ex)
        End Try
    End Function
    Public Shared Function DateDiffYear(dt1 As Object, dt2 As Object) As Integer
        Try
            If Not IsDate(dt1) Or Not IsDate(dt2) Then Return 0
            ' Only year numbers are compared: 31 December to 1 January of the next year gives 1.
            Return CInt(DateDiff(DateInterval.Year, CDate(dt1), CDate(dt2), FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1))
        Catch ex As Exception
            Throw (ex)
        End Try
    End Function
    Public Shared Function CurrentHour() As Integer
        Try
            ' The Current methods read the local clock separately on every call, so two of them
            ' called in a row can straddle a change of hour or day.
            Return DateTime.Now.Hour
        Catch ex As Exception
            Throw (ex)
        End Try
    End Function
    Public Shared Function CurrentMinute() As Integer
        Try
            Return DateTime.Now.Minute
        Catch ex As Exception
            Throw (ex)
        End Try
    End Function
    Public Shared Function CurrentDay() As DateTime
        Try
            ' Date drops the time, giving midnight today, while CurrentDate keeps the time of day.
            Return DateTime.Now.Date
        Catch ex As Exception
            Throw (ex)
        End Try
    End Function
    Public Shared Function CurrentDate() As DateTime
        Try
            Return DateTime.Now
        Catch ex As Exception
            Throw (ex)
        End Try
    End Function
    Public Shared Function CurrentDateShort() As String
        Try
            ' The short and long string forms follow the current thread culture, so the same day
            ' prints differently on machines with different regional settings.
            Return DateTime.Now.Date.ToShortDateString
        Catch ex As Exception
            Throw (ex)
        End Try
    End Function
    Public Shared Function CurrentDateLong() As String
        Try
            Return DateTime.Now.Date.ToLongDateString
        Catch ex As Exception
            Throw (ex)
        End Try
    End Function
    Public Shared Function CurrentMonth() As Integer
        Try
            Return DateTime.Now.Month
        Catch ex As Exception
            Throw (ex)
        End Try
    End Function
    Public Shared Function CurrentYear() As Integer
        Try
            Return Now.Year
        Catch ex As Exception
            Throw (ex)
        End Try
    End Function

    Public Shared Function AddDays(dt As Object, val As Integer) As DateTime
        Try
            ' A non-date yields DateTime.MinValue instead of an exception. A result past the year
            ' 9999 still throws ArgumentOutOfRangeException.
            If Not IsDate(dt) Then Return New DateTime()

            Return CDate(dt).AddDays(val)
        Catch ex As Exception
            Throw (ex)
        End Try
    End Function
    Public Shared Function AddHours(dt As Object, val As Integer) As DateTime
        Try
            If Not IsDate(dt) Then Return New DateTime()

            Return CDate(dt).AddHours(val)
        Catch ex As Exception
            Throw (ex)
        End Try
    End Function
    Public Shared Function AddMonths(dt As Object, val As Integer) As DateTime
        Try
            If Not IsDate(dt) Then Return New DateTime()

            ' AddMonths keeps the day where it can and clamps it otherwise: 31 January plus 1
            ' gives the last day of February.
            Return CDate(dt).AddMonths(val)
        Catch ex As Exception
            Throw (ex)
        End Try
    End Function
    Public Shared Function AddMinutes(dt As Object, val As Integer) As DateTime
        Try
            If Not IsDate(dt) Then Return New DateTime()

            Return CDate(dt).AddMinutes(val)
        Catch ex As Exception
            Throw (ex)
        End Try
    End Function
    Public Shared Function AddYears(dt As Object, val As Integer) As DateTime
        Try
            If Not IsDate(dt) Then Return New DateTime()

            Return CDate(dt).AddYears(val)
        Catch ex As Exception
            Throw (ex)
        End Try
    End Function


    Public Shared Function Ceiling(value As Object) As Decimal
        Try
            ' A Nothing value is treated as 0.
            If value Is Nothing Then Return 0

            ' Only Integer, Decimal and Double values are rounded up, for example 2.1 to 3 and
            ' -2.1 to -2. Any other type falls through to CDec unchanged, so the string "2.5"
            ' returns 2.5.
            If TypeOf value Is Integer Then Return CDec(Math.Ceiling(value))
            If TypeOf value Is Decimal Then Return CDec(Math.Ceiling(value))
            If TypeOf value Is Double Then Return CDec(Math.Ceiling(value))
            Return CDec(value)
        Catch ex As Exception
            Throw (ex)
        End Try
    End Function
    Public Shared Function Floor(value As Object) As Decimal
        Try
            If value Is Nothing Then Return 0

            ' Floor rounds toward negative infinity: 2.9 gives 2 and -2.1 gives -3. Types other
            ' than these three are converted without rounding.
            If TypeOf value Is Integer Then Return CDec(Math.Floor(value))
            If TypeOf value Is Decimal Then Return CDec(Math.Floor(value))
            If TypeOf value Is Double Then Return CDec(Math.Floor(value))
            Return CDec(value)
        Catch ex As Exception
            Throw (ex)
        End Try
    End Function

    Public Shared Function Round(value As Object) As Double
        Try
            If value Is Nothing Then Return 0

            ' This passes precision 0, so the result is a whole number.
            Return Round(value, 0)
        Catch ex As Exception
            Throw (ex)
        End Try
    End Function
    Public Shared Function Round(value As Object, precision As Integer) As Double
        Try
            If value Is Nothing Then Return 0

            ' Math.Round rounds midpoints to the nearest even digit by default: 2.5 gives 2, 3.5
            ' gives 4, and Round(1.245, 2) can give 1.24. A precision outside the range the chosen
            ' overload allows raises ArgumentOutOfRangeException.
            If TypeOf value Is Integer Then Return CDbl(System.Math.Round(value, precision))
            If TypeOf value Is Decimal Then Return CDbl(System.Math.Round(value, precision))
            If TypeOf value Is Double Then Return CDbl(System.Math.Round(value, precision))
            ' Other types are converted with CDbl without rounding.
            Return CDbl(value)
        Catch ex As Exception
            Throw (ex)
        End Try
    End Function


    Public Shared Function Absolute(value1 As Object) As Double
        Try
            ' A Nothing value counts as 0, so the result is 0.
            If value1 Is Nothing Then value1 = 0

            Return CDbl(System.Math.Abs(value1))
        Catch ex As Exception
            Throw (ex)
        End Try
    End Function
    Public Shared Function Maximum(value1 As Object, value2 As Object) As Double
        Try
            If value2 Is Nothing Then value2 = 0
            If value1 Is Nothing Then value1 = 0

            ' Only value1's type picks the branch; value2 is converted by late binding to fit. A
            ' Nothing value counts as 0, so Maximum(Nothing, -3) gives 0.
            If TypeOf value1 Is Integer Then Return CDbl(System.Math.Max(value1, value2))
            If TypeOf value1 Is Decimal Then Return CDbl(System.Math.Max(value1, value2))
            If TypeOf value1 Is Double Then Return CDbl(System.Math.Max(value1, value2))
            ' When value1 is some other type, such as Long or String, value2 is ignored:
            ' Maximum(5L, 9) gives 5.
            Return CDbl(value1)
        Catch ex As Exception
            Throw (ex)
        End Try
    End Function
    Public Shared Function Minimum(value1 As Object, value2 As Object) As Double
        Try
            If value2 Is Nothing Then value2 = 0
            If value1 Is Nothing Then value1 = 0

            If TypeOf value1 Is Integer Then Return CDbl(System.Math.Min(value1, value2))
            If TypeOf value1 Is Decimal Then Return CDbl(System.Math.Min(value1, value2))
            If TypeOf value1 Is Double Then Return CDbl(System.Math.Min(value1, value2))
            ' Here too a value1 of another type returns value1 whatever value2 holds.
            Return CDbl(value1)
        Catch ex As Exception
            Throw (ex)
        End Try
    End Function


    Public Shared Function ConvertToString(value1 As Object) As String
        Try
            If value1 Is Nothing Then Return String.Empty

            ' Each non-Nothing value is returned as its ToString result.
            Return value1.ToString
        Catch ex As Exception
            Throw (ex)
        End Try
    End Function
    Public Shared Function ConvertToDate(value1 As Object) As Date
        Try
            If value1 Is Nothing Then Return New Date()

            ' A value that IsDate rejects does not meet a Return, so the function ends with the
            ' default Date, the same result as for Nothing.
            If IsDate(value1) Then Return Convert.ToDateTime(value1)
        Catch ex As Exception
            Throw (ex)
        End Try
    End Function
    Public Shared Function ConvertToNumber(value1 As Object) As Integer
        Try
            If value1 Is Nothing Then Return 0

            ' The value is first passed through StripNonNumeric and the result is given to
            ' Convert.ToInt32. Any format or overflow exception from that conversion reaches the
            ' caller through the Catch.
            Return Convert.ToInt32(Gallanex.Common.Utilities.Strings.StripNonNumeric(value1))
        Catch ex As Exception
            Throw (ex)
        End Try
    End Function
    Public Shared Function ConvertToDecimal(value1 As Object) As Decimal
        Try
            If value1 Is Nothing Then Return 0

            ' This matches ConvertToNumber but converts to Decimal, so a fractional part survives
            ' the conversion.
            Return Convert.ToDecimal(Gallanex.Common.Utilities.Strings.StripNonNumeric(value1))
        Catch ex As Exception
            Throw (ex)
        End Try
    End Function

    Public Shared Function ToProper(value1 As Object) As String
        Try
            If value1 Is Nothing Then Return String.Empty

            ' ToTitleCase uses the current culture's TextInfo and capitalises the first letter of
            ' each word, so "hello world" becomes "Hello World". Words written entirely in
            ' capitals are left as they are.
            Return System.Threading.Thread.CurrentThread.CurrentCulture.TextInfo.ToTitleCase(value1)
        Catch ex As Exception
            Throw (ex)
        End Try
    End Function
    Public Shared Function Join(value1 As Object, value2 As Object) As String
        Try
            If value1 Is Nothing Then value1 = String.Empty
            If value2 Is Nothing Then value2 = String.Empty

            ' A space goes in only when the first value is non-empty: Join("", "b") gives "b", but
            ' Join("a", "") gives "a " with a trailing space.
            Return value1.ToString + IIf(value1.ToString.Length > 0, " ", "") + value2.ToString
        Catch ex As Exception
            Throw (ex)
        End Try
    End Function

End Class
