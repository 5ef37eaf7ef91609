''' <summary>
''' Turns dates into short age strings. GetAge returns whole years from a birth date to a reference
''' date. CalculateAge returns either a forward offset such as "+3d 4h " or an elapsed age such as
''' "2y 5m ". The AgeInterval values are bit flags. Callers combine them with Or, and each Select
''' Case in CalculateAge matches the combined integer, so Year Or Month is 3. When AsOf is left at
''' its default it is replaced by Now.
''' </summary>
Public Class DateStrings
    Public Enum AgeInterval
        Year = 1
        Month = 2
        Day = 4
        Minute = 8
    End Enum
    Public Shared Function GetAge(ByVal Birthdate As Date, Optional ByVal AsOf As Date = #1/1/1700#) As String
        Dim relativeAge As Decimal
        Dim CYear As Integer
        Dim CMonth As Integer
        Dim CDay As Integer
        Dim CageYears As Integer

        Dim Day2 As Long
        Dim Day1 As Long

        If AsOf = "#1/1/1700#" Then AsOf = Now
        Day1 = DatePart(DateInterval.Day, Birthdate)
        Day2 = DatePart(DateInterval.Day, AsOf)
        CMonth = DatePart(DateInterval.Month, Birthdate)
        CYear = DatePart(DateInterval.Month, AsOf)
        ' DateDiff counts month boundaries crossed, so this is a month total. Dividing by 12 and
        ' flooring gives years, and the block below removes one year when the anniversary day has
        ' not yet arrived. For example, born 20 June 1990 and AsOf 10 June 2020: 360 months gives
        ' 30. The months match and 10 < 20, so the result is 29.
        CDay = DateDiff(DateInterval.Month, Birthdate, AsOf)
        relativeAge = CDay / 12
        CageYears = Math.Floor(relativeAge)

        ' CYear holds AsOf's month here, so this checks whether both dates fall in the same
        ' calendar month.
        If CMonth = CYear Then
            If Day2 < Day1 Then
                CageYears = CageYears - 1
            End If
        End If

        Return CageYears
    End Function
Public Shared Function CalculateAge(ByVal DateToCalculate As Date, ByVal AgeInterval As AgeInterval, Optional ByVal AsOf As Date = #1/1/1700#) As String
        ' Any exception is swallowed, and the function then returns Nothing.
        Try
            Dim AgeLng As String
            Dim CYear As Integer
            Dim Cmonth As Integer
            Dim CDay As Integer
            Dim cHour As Integer
            Dim TempSpan As TimeSpan

            If AsOf = "#1/1/1700#" Then AsOf = Now
            AgeLng = String.Empty
            ' A DateToCalculate later than AsOf produces a "+"-prefixed offset. Otherwise the
            ' earlier date is broken down into calendar years, months and days.
            If DateToCalculate > AsOf Then
                TempSpan = DateToCalculate - AsOf
                With TempSpan
                    CDay = .Days
                End With
                ' The total hour difference is wrapped in a TimeSpan, so .Hours keeps only the
                ' remainder after whole days. For example, 50 hours gives 2.
                TempSpan = New TimeSpan(DateDiff(DateInterval.Hour, AsOf, DateToCalculate), 0, 0)
                With TempSpan
                    cHour = .Hours
                End With
                Select Case AgeInterval
                    Case Gallanex.Common.Utilities.DateStrings.AgeInterval.Day
                        AgeLng = "+" + IIf(CDay <> 0, CStr(CDay) + "d ", "") + IIf(cHour <> 0, CStr(cHour) + "h ", "")
                    Case Gallanex.Common.Utilities.DateStrings.AgeInterval.Month
                        AgeLng = "+" + Convert.ToInt32(Math.Round(CDay / 30)).ToString + "m "
                    Case Gallanex.Common.Utilities.DateStrings.AgeInterval.Month Or Gallanex.Common.Utilities.DateStrings.AgeInterval.Day
                        ' This treats months as 30 days and puts the leftover days after them. For
                        ' example, 400 days gives "+13m 10d".
                        AgeLng = "+" + Convert.ToInt32(Math.Floor(CDay / 30)).ToString + "m " + (CDay - CInt(Math.Floor(CDay / 30)) * 30).ToString + "d"
                    Case Gallanex.Common.Utilities.DateStrings.AgeInterval.Year
                        AgeLng = "+" & Convert.ToString(Math.Floor(CDay / 365.25)) & "y "
                    Case Gallanex.Common.Utilities.DateStrings.AgeInterval.Year Or Gallanex.Common.Utilities.DateStrings.AgeInterval.Month
                        ' Years are approximated as 365.25 days and months as 30 days. The month
                        ' part is the total 30-day months minus 12 per year. For example, 400 days
                        ' gives 1y and 13 - 12 = 1m.
                        AgeLng = "+" & Convert.ToString(Math.Floor(CDay / 365.25)) & "y " & (Convert.ToInt32(Math.Floor(CDay / 30) - Math.Floor(CDay / 365.25) * 12)).ToString + "m "
                    Case Gallanex.Common.Utilities.DateStrings.AgeInterval.Year Or Gallanex.Common.Utilities.DateStrings.AgeInterval.Month Or Gallanex.Common.Utilities.DateStrings.AgeInterval.Day
                        AgeLng = "+" & Convert.ToString(Math.Floor(CDay / 365.25)) & "y " & (Convert.ToInt32(Math.Floor(CDay / 30) - Math.Floor(CDay / 365.25) * 12)).ToString + "m " & (CDay - CInt(Math.Floor(CDay / 30)) * 30).ToString + "d"
                    ' This covers every flag combination not listed, including Minute, and formats
                    ' it the same as Year Or Month Or Day.
                    Case Else
                        AgeLng = "+" & Convert.ToString(Math.Floor(CDay / 365.25)) & "y " & (Convert.ToInt32(Math.Floor(CDay / 30) - Math.Floor(CDay / 365.25) * 12)).ToString + "m " & (CDay - CInt(Math.Floor(CDay / 30)) * 30).ToString + "d"
                End Select

                Return AgeLng
            Else

                CYear = DateToCalculate.Year
                Cmonth = DateToCalculate.Month
                CDay = DateToCalculate.Day
                cHour = DateToCalculate.Hour

                ' Each field is subtracted separately. A negative day or month is then borrowed
                ' from the next larger unit below.
                CYear = AsOf.Year - CYear
                Cmonth = AsOf.Month - Cmonth
                CDay = AsOf.Day - CDay
                cHour = AsOf.Hour - cHour

                ' The borrow uses the length of DateToCalculate's month, with February having 29
                ' days when its year is divisible by 4. For example, 31 Jan to 1 Mar starts at 2
                ' months and -30 days, which becomes 1 month and 1 day.
                If CDay < 0 Then
                    Select Case DateToCalculate.Month
                        Case 1, 3, 5, 7, 8, 10, 12
                            CDay = 31 - Math.Abs(CDay)
                        Case 4, 6, 9, 11
                            CDay = 30 - Math.Abs(CDay)
                        Case 2
                            If DateToCalculate.Year Mod 4 = 0 Then
                                CDay = 29 - Math.Abs(CDay)
                            Else
                                CDay = 28 - Math.Abs(CDay)
                            End If
                    End Select
                    Cmonth = Cmonth - 1
                End If
                If Cmonth < 0 Then
                    Cmonth = 12 - Math.Abs(Cmonth)
                    CYear = CYear - 1
                End If

                ' "Today" is returned when the calendar parts are all zero, even if the hours
                ' differ.
                If CYear = 0 And Cmonth = 0 And CDay = 0 Then
                    AgeLng = "Today"
                Else
                    Select Case AgeInterval
                        Case Gallanex.Common.Utilities.DateStrings.AgeInterval.Day
                            ' The single-unit cases ignore the borrowed parts and recompute an
                            ' absolute total with DateDiff.
                            CDay = Math.Abs(DateDiff(DateInterval.Day, AsOf, DateToCalculate))
                            AgeLng = IIf(CDay <> 0, CStr(CDay) + "d ", "")
                        Case Gallanex.Common.Utilities.DateStrings.AgeInterval.Month
                            Cmonth = Math.Abs(DateDiff(DateInterval.Month, AsOf, DateToCalculate))
                            AgeLng = IIf(Cmonth <> 0, CStr(Cmonth) + "m ", "")
                        Case Gallanex.Common.Utilities.DateStrings.AgeInterval.Month Or DateStrings.AgeInterval.Day
                            ' Whole years are folded into the month count, so 1y 2m 3d shows as
                            ' "14m 3d ".
                            AgeLng = IIf(Cmonth + CYear * 12 <> 0, CStr(Cmonth + CYear * 12) + "m ", "") + IIf(CDay <> 0, CStr(CDay) + "d ", "")
                        Case Gallanex.Common.Utilities.DateStrings.AgeInterval.Year
                            CYear = Math.Abs(DateDiff(DateInterval.Year, AsOf, DateToCalculate))
                            AgeLng = IIf(CYear <> 0, CStr(CYear) + "y ", "")
                        Case Gallanex.Common.Utilities.DateStrings.AgeInterval.Year Or Gallanex.Common.Utilities.DateStrings.AgeInterval.Month
                            AgeLng = IIf(CYear <> 0, CStr(CYear) + "y ", "") + IIf(Cmonth <> 0, CStr(Cmonth) + "m ", "")
                        Case Gallanex.Common.Utilities.DateStrings.AgeInterval.Year Or Gallanex.Common.Utilities.DateStrings.AgeInterval.Month Or DateStrings.AgeInterval.Day
                            AgeLng = IIf(CYear <> 0, CStr(CYear) + "y ", "") + IIf(Cmonth <> 0, CStr(Cmonth) + "m ", "") + IIf(CDay <> 0, CStr(CDay) + "d ", "")
                        Case Else
                            ' Any other combination shows years and months even when they are
                            ' zero, for example "0y 3m ".
                            AgeLng = CStr(CYear) + "y " + CStr(Cmonth) + "m "
                    End Select
                End If
                Return AgeLng
            End If
        Catch ex As Exception

        End Try
    End Function
End Class
