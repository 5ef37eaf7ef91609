Option Strict On

Public Class DateString

    ''' <summary>
    ''' Returns Age given a birthdate
    ''' </summary>
    ''' <param name="Birthdate"></param>
    ''' <returns></returns>
    ''' <remarks>Derived from calculation found in DB sproc to move value.  Assumes to evaluate through 12 month period of today's date!</remarks>
    Public Shared Function GetAge(ByVal Birthdate As Date,
                                  Optional ByVal AsOf As Date = #1/1/1700#) As String
        ' DateDiff by month counts month boundaries crossed and ignores the day. Only a through
        ' date in the birth month can count one year too many.
        Dim ThroughDate As Date
        Dim TotalMonths As Integer
        Dim TotalYears As Integer
        Dim Remainder As Decimal
        Dim EndMonthDay As Long
        Dim StartMonthDay As Long
        Dim EndYearMonth As Integer
        Dim StartYearMonth As Integer


        'if given a specific through date then use
        If AsOf = CDate("#1/1/1700#") Then
            ' The 1/1/1700 default stands for no AsOf and selects the current date and time.
            ThroughDate = Date.Now
        Else
            ThroughDate = AsOf
        End If

        ' get total days for both, compare, decrement year count as appropriate.
        'this is done so as not differentiate dates between 28 and 31 in the month compare
        StartMonthDay = DatePart(DateInterval.Day, Birthdate)
        EndMonthDay = DatePart(DateInterval.Day, ThroughDate)

        'get month elements
        StartYearMonth = DatePart(DateInterval.Month, Birthdate)
        EndYearMonth = DatePart(DateInterval.Month, ThroughDate)

        'get total year/month difference
        TotalMonths = CInt(DateDiff(DateInterval.Month, Birthdate, ThroughDate))

        'get years to reduce (+ remainder months)
        Remainder = CDec(TotalMonths / 12)

        'get +/- years
        TotalYears = Convert.ToInt32(System.Math.Floor(Remainder))

        'adjust for matching months
        If StartYearMonth = EndYearMonth Then
            ' Example: born 3/15/2000 and through 3/10/2024 gives 288 months and 24 years, then 23
            ' because the 15th is not reached yet. Through 2/20/2024 gives 287 months, which
            ' floors to 23 with no adjustment.
            If EndMonthDay < StartMonthDay Then
                TotalYears -= 1
            End If
        End If

        Return CStr(TotalYears)
    End Function

    ''' <summary>
    ''' Helper function to format a time string based on configured and/or supplied data
    ''' </summary>
    ''' <param name="TimeString">required value to be modified</param>
    ''' <param name="HourFormat">integer value 0-3<br/>
    ''' if not valid value passed, then the time string is returned unchanged
    ''' </param>
    ''' <returns>String</returns>
    ''' <remarks>
    ''' Param 'HourFormat' should be one of:<br/>
    ''' 0 = "8:00 AM 5:00 PM"?<br/>
    ''' 1 = "8 AM 5 PM"?<br/>
    ''' 2 = "8am 5pm"?<br/>
    ''' 3 = "8a 5p"?</remarks>
    Public Shared Function GetFormattedTime(ByVal TimeString As String, ByVal HourFormat As Integer) As String

        Try

            ' Replace is case-sensitive and removes every ":00", so "8:30 AM" keeps its minutes
            ' and format 2 gives "8:30am".
            Select Case HourFormat
                Case 0
                    Return TimeString
                Case 1
                    Return TimeString.Replace(":00", "")
                Case 2
                    ' ":00" is removed before the AM/PM swap, so "8:00 AM" becomes "8 AM" and then
                    ' "8am".
                    Return TimeString.Replace(":00", "").Replace(" AM", "am").Replace(" PM", "pm")
                Case 3
                    Return TimeString.Replace(":00", "").Replace(" AM", "a").Replace(" PM", "p")
                Case Else
                    Return TimeString
            End Select

        Catch ex As Exception

        End Try

        ' Reached only when a Replace throws, as with a Nothing TimeString in formats 1 to 3.
        ' Formats 0 and other values pass Nothing straight back.
        Return Nothing
    End Function

    ''' <summary>
    ''' Adds business days to a given date to get the final date
    ''' </summary>
    ''' <param name="StartDate">The date to add the days to</param>
    ''' <param name="NumberOfBusinessDays">The number of business days to add</param>
    ''' <returns>The final date</returns>
    ''' <remarks></remarks>
    Public Overloads Shared Function GetBusinessDays(ByVal StartDate As System.DateTime, ByVal NumberOfBusinessDays As Integer) As DateTime

        ' If the date falls on a weekend then decrement loop by 1
        ' will add a day at the end to properly orient the date.
        If StartDate.DayOfWeek = DayOfWeek.Saturday Or StartDate.DayOfWeek = DayOfWeek.Sunday Then

            ' A weekend start is moved to Monday by the final adjustment, and that move counts as
            ' one of the days. Example: Saturday plus 1 runs no loop and ends on Monday.
            NumberOfBusinessDays -= 1

        End If

        Dim i As Integer = 0

        ' A count of zero or less runs no steps, so a weekday start comes back unchanged with its
        ' time of day.
        For i = 1 To NumberOfBusinessDays

            ' Moves StartDate forward by one business day, stepping over weekend days (Sat/Sun).
            Select Case StartDate.DayOfWeek

                Case DayOfWeek.Sunday
                    StartDate = StartDate.AddDays(2)
                Case DayOfWeek.Monday
                    StartDate = StartDate.AddDays(1)
                Case DayOfWeek.Tuesday
                    StartDate = StartDate.AddDays(1)
                Case DayOfWeek.Wednesday
                    StartDate = StartDate.AddDays(1)
                Case DayOfWeek.Thursday
                    StartDate = StartDate.AddDays(1)
                Case DayOfWeek.Friday
                    StartDate = StartDate.AddDays(1)
                Case DayOfWeek.Saturday
                    ' Friday steps onto Saturday, and the next step jumps to Tuesday, which covers
                    ' Monday too. Example: Friday plus 2 gives Tuesday.
                    StartDate = StartDate.AddDays(3)
            End Select

        Next

        ' Add some additional days if the final date falls on a weekend (Saturday / Sunday).
        If StartDate.DayOfWeek = DayOfWeek.Saturday Then
            ' Example: Thursday plus 2 lands on Saturday and is moved to Monday.
            StartDate = StartDate.AddDays(2)
        ElseIf StartDate.DayOfWeek = DayOfWeek.Sunday Then
            StartDate = StartDate.AddDays(1)
        End If

        Return StartDate

    End Function

End Class
