' Date helpers: a whole-year age, time strings shortened by a format code, and a date moved
' forward by business days; the shared functions keep no state.
Imports System.Math
Imports VB = Microsoft.VisualBasic
Imports Gallanex.Common.Utilities

Public Class DateString

    ''' <summary>
    ''' Counts calendar months with DateDiff, divides by 12 and floors, then subtracts one when both
    ''' dates share a month and the as-of day is earlier: 15 Mar 2000 to 10 Mar 2020 gives 240, then
    ''' 20, then 19. The Integer result is converted to String on return.
    ''' </summary>
    Public Shared Function GetAge(ByVal Birthdate As Date, Optional ByVal AsOf As Date = #1/1/1700#) As String

        ' The 1700 default marks "no date given" and is replaced by the current time.
        If AsOf = CDate("#1/1/1700#") Then
            AsOf = DateTime.Now

        End If

        Dim nickage As Decimal

        Dim nickm, nickb, nicky, nickyears As Integer

        Dim nickd, nickA As Long

        nickd = DatePart(DateInterval.Day, Birthdate)

        nickA = DatePart(DateInterval.Day, AsOf)

        nickb = DatePart(DateInterval.Month, Birthdate)

        nickm = DatePart(DateInterval.Month, AsOf)

        nicky = DateDiff(DateInterval.Month, Birthdate, AsOf)

        nickage = nicky / 12

        nickyears = Floor(nickage)

        If nickb = nickm Then

            If nickA < nickd Then

                nickyears = nickyears - 1

            End If

        End If

        Return nickyears

    End Function

    ''' <summary>
    ''' Codes 1 to 3 drop every ":00", so "9:00 AM" becomes "9 AM", "9am" or "9a" in turn; code 0
    ''' and any other code return the text unchanged.
    ''' </summary>
    Public Shared Function GetFormattedTime(TimeString As String, HourFormat As Integer) _
        As String

        Try

            Select Case HourFormat
                Case 0
                    Return TimeString

                Case 1
                    Return TimeString.Replace(":00", "")


                Case 2
                    Return TimeString.Replace(":00", "").Replace(" AM", "am").Replace(" PM", "pm")


                Case 3
                    Return TimeString.Replace(":00", "").Replace(" AM", "a").Replace(" PM", "p")


                Case Else
                    Return TimeString
            End Select

        Catch ex As Exception

        End Try


    End Function


    ''' <summary>
    ''' A weekend start counts as one day already used; each step jumps a Saturday or Sunday to
    ''' Tuesday, and a result on a weekend moves to Monday, so Friday plus one gives Monday.
    ''' </summary>
    Public Shared Function GetBusinessDays(ByVal StartDate As Date, ByVal NumberOfBusinessDays As Integer) As Date

        If StartDate.DayOfWeek = DayOfWeek.Saturday Or StartDate.DayOfWeek = DayOfWeek.Sunday Then NumberOfBusinessDays -= 1
        Dim Counter As Integer = 0
        For Counter = 1 To NumberOfBusinessDays
            Select Case StartDate.DayOfWeek
                Case DayOfWeek.Sunday
                    StartDate = StartDate.AddDays(2)
                Case DayOfWeek.Monday To DayOfWeek.Friday
                    StartDate = StartDate.AddDays(1)
                Case DayOfWeek.Saturday
                    StartDate = StartDate.AddDays(3)
            End Select
        Next
        If StartDate.DayOfWeek = DayOfWeek.Saturday Then StartDate = StartDate.AddDays(2) Else If StartDate.DayOfWeek = DayOfWeek.Sunday Then StartDate = _
        StartDate.AddDays(1)
        Return StartDate
    End Function

End Class
