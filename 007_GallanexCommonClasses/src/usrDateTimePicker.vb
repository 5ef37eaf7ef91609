''' <summary>
''' A designer-built control that pairs a date picker with a half-hour time list and a text box
''' showing how far the picked date lies from now. The constructor fills cboStartTime in the clock
''' style of the thread's culture: a 12-hour list with AM and PM when the short time pattern ends in
''' "tt", and a 24-hour list otherwise. CalculateAge reads DateTimePicker1 and writes txtAge, and
''' pnlTime's visibility decides whether hours appear. When focus leaves cboStartTime, the
''' Validating handler rewrites loosely typed times toward the list's form, using the same culture
''' test.
''' </summary>
Public Class usrDateTimePicker

    Public Sub New()
        InitializeComponent()

        ' Lets the parent's background show through the control's empty areas.
        Me.BackColor = System.Drawing.Color.Transparent

        ' A short time pattern ending in "tt" means the culture writes times with an AM/PM
        ' designator. The Validating handler uses the same test to decide whether to add a marker,
        ' so listed and typed times agree. Either branch adds 48 entries, one per half hour from
        ' midnight.
        If System.Threading.Thread.CurrentThread.CurrentCulture.DateTimeFormat.ShortTimePattern.EndsWith("tt") = True Then
            Me.cboStartTime.Items.Add(CStr("12:00 AM"))
            Me.cboStartTime.Items.Add(CStr("12:30 AM"))
            Me.cboStartTime.Items.Add(CStr("1:00 AM"))
            Me.cboStartTime.Items.Add(CStr("1:30 AM"))
            Me.cboStartTime.Items.Add(CStr("2:00 AM"))
            Me.cboStartTime.Items.Add(CStr("2:30 AM"))
            Me.cboStartTime.Items.Add(CStr("3:00 AM"))
            Me.cboStartTime.Items.Add(CStr("3:30 AM"))
            Me.cboStartTime.Items.Add(CStr("4:00 AM"))
            Me.cboStartTime.Items.Add(CStr("4:30 AM"))
            Me.cboStartTime.Items.Add(CStr("5:00 AM"))
            Me.cboStartTime.Items.Add(CStr("5:30 AM"))
            Me.cboStartTime.Items.Add(CStr("6:00 AM"))
            Me.cboStartTime.Items.Add(CStr("6:30 AM"))
            Me.cboStartTime.Items.Add(CStr("7:00 AM"))
            Me.cboStartTime.Items.Add(CStr("7:30 AM"))
            Me.cboStartTime.Items.Add(CStr("8:00 AM"))
            Me.cboStartTime.Items.Add(CStr("8:30 AM"))
            Me.cboStartTime.Items.Add(CStr("9:00 AM"))
            Me.cboStartTime.Items.Add(CStr("9:30 AM"))
            Me.cboStartTime.Items.Add(CStr("10:00 AM"))
            Me.cboStartTime.Items.Add(CStr("10:30 AM"))
            Me.cboStartTime.Items.Add(CStr("11:00 AM"))
            Me.cboStartTime.Items.Add(CStr("11:30 AM"))
            Me.cboStartTime.Items.Add(CStr("12:00 PM"))
            Me.cboStartTime.Items.Add(CStr("12:30 PM"))
            Me.cboStartTime.Items.Add(CStr("1:00 PM"))
            Me.cboStartTime.Items.Add(CStr("1:30 PM"))
            Me.cboStartTime.Items.Add(CStr("2:00 PM"))
            Me.cboStartTime.Items.Add(CStr("2:30 PM"))
            Me.cboStartTime.Items.Add(CStr("3:00 PM"))
            Me.cboStartTime.Items.Add(CStr("3:30 PM"))
            Me.cboStartTime.Items.Add(CStr("4:00 PM"))
            Me.cboStartTime.Items.Add(CStr("4:30 PM"))
            Me.cboStartTime.Items.Add(CStr("5:00 PM"))
            Me.cboStartTime.Items.Add(CStr("5:30 PM"))
            Me.cboStartTime.Items.Add(CStr("6:00 PM"))
            Me.cboStartTime.Items.Add(CStr("6:30 PM"))
            Me.cboStartTime.Items.Add(CStr("7:00 PM"))
            Me.cboStartTime.Items.Add(CStr("7:30 PM"))
            Me.cboStartTime.Items.Add(CStr("8:00 PM"))
            Me.cboStartTime.Items.Add(CStr("8:30 PM"))
            Me.cboStartTime.Items.Add(CStr("9:00 PM"))
            Me.cboStartTime.Items.Add(CStr("9:30 PM"))
            Me.cboStartTime.Items.Add(CStr("10:00 PM"))
            Me.cboStartTime.Items.Add(CStr("10:30 PM"))
            Me.cboStartTime.Items.Add(CStr("11:00 PM"))
            Me.cboStartTime.Items.Add(CStr("11:30 PM"))
        Else
            ' The 24-hour entries keep a leading zero on the hour, unlike the 12-hour list.
            Me.cboStartTime.Items.Add(CStr("00:00"))
            Me.cboStartTime.Items.Add(CStr("00:30"))
            Me.cboStartTime.Items.Add(CStr("01:00"))
            Me.cboStartTime.Items.Add(CStr("01:30"))
            Me.cboStartTime.Items.Add(CStr("02:00"))
            Me.cboStartTime.Items.Add(CStr("02:30"))
            Me.cboStartTime.Items.Add(CStr("03:00"))
            Me.cboStartTime.Items.Add(CStr("03:30"))
            Me.cboStartTime.Items.Add(CStr("04:00"))
            Me.cboStartTime.Items.Add(CStr("04:30"))
            Me.cboStartTime.Items.Add(CStr("05:00"))
            Me.cboStartTime.Items.Add(CStr("05:30"))
            Me.cboStartTime.Items.Add(CStr("06:00"))
            Me.cboStartTime.Items.Add(CStr("06:30"))
            Me.cboStartTime.Items.Add(CStr("07:00"))
            Me.cboStartTime.Items.Add(CStr("07:30"))
            Me.cboStartTime.Items.Add(CStr("08:00"))
            Me.cboStartTime.Items.Add(CStr("08:30"))
            Me.cboStartTime.Items.Add(CStr("09:00"))
            Me.cboStartTime.Items.Add(CStr("09:30"))
            Me.cboStartTime.Items.Add(CStr("10:00"))
            Me.cboStartTime.Items.Add(CStr("10:30"))
            Me.cboStartTime.Items.Add(CStr("11:00"))
            Me.cboStartTime.Items.Add(CStr("11:30"))
            Me.cboStartTime.Items.Add(CStr("12:00"))
            Me.cboStartTime.Items.Add(CStr("12:30"))
            Me.cboStartTime.Items.Add(CStr("13:00"))
            Me.cboStartTime.Items.Add(CStr("13:30"))
            Me.cboStartTime.Items.Add(CStr("14:00"))
            Me.cboStartTime.Items.Add(CStr("14:30"))
            Me.cboStartTime.Items.Add(CStr("15:00"))
            Me.cboStartTime.Items.Add(CStr("15:30"))
            Me.cboStartTime.Items.Add(CStr("16:00"))
            Me.cboStartTime.Items.Add(CStr("16:30"))
            Me.cboStartTime.Items.Add(CStr("17:00"))
            Me.cboStartTime.Items.Add(CStr("17:30"))
            Me.cboStartTime.Items.Add(CStr("18:00"))
            Me.cboStartTime.Items.Add(CStr("18:30"))
            Me.cboStartTime.Items.Add(CStr("19:00"))
            Me.cboStartTime.Items.Add(CStr("19:30"))
            Me.cboStartTime.Items.Add(CStr("20:00"))
            Me.cboStartTime.Items.Add(CStr("20:30"))
            Me.cboStartTime.Items.Add(CStr("21:00"))
            Me.cboStartTime.Items.Add(CStr("21:30"))
            Me.cboStartTime.Items.Add(CStr("22:00"))
            Me.cboStartTime.Items.Add(CStr("22:30"))
            Me.cboStartTime.Items.Add(CStr("23:00"))
            Me.cboStartTime.Items.Add(CStr("23:30"))
        End If
    End Sub

    ''' <summary>
    ''' Writes into txtAge the gap between DateTimePicker1's value and now. A future value gives a
    ''' "+" text built from whole hours. A past or equal value gives calendar years, months and
    ''' days, each field subtracted on its own. Any exception is swallowed, leaving txtAge as far as
    ''' it got.
    ''' </summary>
    Friend Sub CalculateAge()
        Dim lngYear As Integer
        Dim lngMonth As Integer
        Dim lngDay As Integer
        Dim lngHour As Integer

        Try
            ' In the designer no age is computed, but the leading-space step at the end still runs
            ' on the existing text.
            If Not Me.DesignMode Then
                Me.txtAge.Text = ""
                ' Leaving here skips the final leading-space step, so txtAge stays empty.
                If Not IsDate(Me.DateTimePicker1.Value) Then Exit Sub
                If Me.DateTimePicker1.Value > Now Then
                    Dim tsTemp As TimeSpan, tsDD As TimeSpan

                    Dim lngDD As Integer
                    Dim lngHH As Integer

                    ' DateDiff counts the hour boundaries crossed, and TimeSpan splits that count
                    ' into days and leftover hours; for example, 50 hours gives 2 days and 2
                    ' hours.
                    tsTemp = New TimeSpan(CInt(DateDiff(DateInterval.Hour, Date.Now, Me.DateTimePicker1.Value)), 0, 0)
                    tsDD = tsTemp
                    lngDD = tsDD.Days

                    tsTemp = New TimeSpan(CInt(DateDiff(DateInterval.Hour, Date.Now, Me.DateTimePicker1.Value)), 0, 0)
                    tsDD = tsTemp
                    lngHH = tsDD.Hours
                    ' With the time panel shown, the text carries hours, such as "+2d 2h ";
                    ' otherwise it shows only days, such as "+2d ". Zero parts are dropped.
                    If Me.pnlTime.Visible Then
                        Me.txtAge.Text = "+" + ( _
                               IIf(lngDD <> 0, lngDD & "d ", "") + _
                               IIf(lngHH <> 0, lngHH & "h ", ""))
                    Else
                        Me.txtAge.Text = "+" + _
                               IIf(lngDD <> 0, lngDD & "d ", "")
                    End If

                    ' Spans over a year or a month replace the text above. Years are days / 365.25
                    ' rounded down. Months are days / 30 rounded, less 12 per year, capped at 11.
                    ' For example, 400 days gives 1 year and round(13.33) - 12 = 1 month, so "+1y
                    ' 1m ".
                    If lngDD > 365 Then
                        Me.txtAge.Text = "+" & Convert.ToString(Math.Floor(lngDD / 365.25)) & "y " & Math.Min(11, Convert.ToInt32(Math.Round(lngDD / 30) - (Math.Floor(lngDD / 365.25) * 12))).ToString & "m "
                    ElseIf lngDD > 30 Then
                        ' Between 31 and 365 days the text shows whole 30-day months and the
                        ' remainder, so 45 days gives "+1m 15d".
                        Me.txtAge.Text = "+" & (Convert.ToInt32(Math.Floor(lngDD / 30))).ToString & "m " & (lngDD - Convert.ToInt32(Math.Floor(lngDD / 30)) * 30).ToString & "d"
                    ElseIf Not Me.pnlTime.Visible Then
                        ' Up to 30 days with the time panel hidden, the days are written again
                        ' without a trailing space; with the panel shown, the day-and-hour text
                        ' above stays.
                        Me.txtAge.Text = "+" & (lngDD - Convert.ToInt32(Math.Floor(lngDD / 30)) * 30).ToString & "d"
                    End If
                Else
                    lngYear = Me.DateTimePicker1.Value.Year
                    lngMonth = Me.DateTimePicker1.Value.Month
                    lngDay = Me.DateTimePicker1.Value.Day
                    lngHour = Me.DateTimePicker1.Value.Hour

                    lngYear = Date.Now.Year - lngYear
                    lngMonth = Date.Now.Month - lngMonth
                    lngDay = Date.Now.Day - lngDay
                    lngHour = Date.Now.Hour - lngHour
                    ' A negative day borrows the length of the picked date's month. Month - 1 is
                    ' zero-based, so 0 is January and 1 is February. For example, picked day 25 in
                    ' a 30-day month with today being day 10 gives -15, then 30 - 15 = 15 days,
                    ' and one month is taken away.
                    If lngDay < 0 Then
                        Select Case Me.DateTimePicker1.Value.Month - 1
                            Case 0, 2, 4, 6, 7, 9, 11
                                lngDay = 31 - Math.Abs(lngDay)
                            Case 3, 5, 8, 10
                                lngDay = 30 - Math.Abs(lngDay)
                            Case 1
                                ' Any year divisible by 4 counts as a leap year.
                                If Me.DateTimePicker1.Value.Year Mod 4 = 0 Then
                                    lngDay = 29 - Math.Abs(lngDay)
                                Else
                                    lngDay = 28 - Math.Abs(lngDay)
                                End If
                        End Select
                        lngMonth -= 1
                    End If
                    ' A negative month borrows a year: picked month 11 and current month 3 give
                    ' -8, which becomes 4 months and one year fewer.
                    If lngMonth < 0 Then
                        lngMonth = 12 - Math.Abs(lngMonth)
                        lngYear -= 1
                    End If
                    ' On the same date only hours are shown, such as "3h ". A value picked within
                    ' the current hour gives zero hours and an empty text.
                    If lngYear = 0 And lngMonth = 0 And lngDay = 0 Then
                        Me.txtAge.Text = IIf(lngHour <> 0, lngHour & "h ", "")
                    Else
                        ' Across dates, hours are left out and zero parts are omitted, for example
                        ' "1y 4m 15d ".
                        Me.txtAge.Text = IIf(lngYear <> 0, lngYear & "y ", "") + _
                            IIf(lngMonth <> 0, lngMonth & "m ", "") + _
                            IIf(lngDay <> 0, lngDay & "d ", "")
                    End If
                End If
            End If
            ' Adds a leading space to whatever text was set, including the empty text of a zero
            ' result.
            Me.txtAge.Text = " " & Me.txtAge.Text
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Turns typed times into "h:mm AM" form. The steps run in order, and each step reads the text
    ''' left by the one before it. An AM or PM marker is added only when the culture uses a 12-hour
    ''' clock.
    ''' </summary>
    Private Sub cboStartTime_Validating(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboStartTime.Validating
        ' Any exception is swallowed, leaving the text as rewritten so far.
        Try
            ' A lone digit becomes a whole hour, so "9" becomes "9:00".
            If cboStartTime.Text.Length = 1 Then cboStartTime.Text = cboStartTime.Text & ":00"
            ' The whole text is upper-cased, and every "A" widens to " AM", so "9:30a" becomes
            ' "9:30 AM". Text that already holds "AM" is left as is.
            If cboStartTime.Text.ToUpper.IndexOf("AM") = -1 And cboStartTime.Text.ToUpper.IndexOf("A") <> -1 Then cboStartTime.Text = cboStartTime.Text.ToUpper.Replace("A", " AM")

            ' "P" is handled the same way: "930p" becomes "930 PM", which the colon step below
            ' turns into "9:30 PM".
            If cboStartTime.Text.ToUpper.IndexOf("PM") = -1 And cboStartTime.Text.ToUpper.IndexOf("P") <> -1 Then cboStartTime.Text = cboStartTime.Text.ToUpper.Replace("P", " PM")

            ' When no marker was typed in a 12-hour culture, the marker follows the current clock
            ' rather than the typed hour, so "9:00" typed in the afternoon gives "9:00 PM".
            If cboStartTime.Text.ToUpper.IndexOf("PM") = -1 And cboStartTime.Text.ToUpper.IndexOf("AM") = -1 And System.Threading.Thread.CurrentThread.CurrentCulture.DateTimeFormat.ShortTimePattern.EndsWith("tt") = True Then
                If Now.TimeOfDay.Hours >= 12 Then
                    cboStartTime.Text = cboStartTime.Text & " PM"
                Else
                    cboStartTime.Text = cboStartTime.Text & " AM"
                End If
            End If

            ' Lengths other than 5, 6 and 7 get no colon; for example, "9a" ends as "9 AM".
            If cboStartTime.Text.ToUpper.IndexOf(":") = -1 Then
                ' In a 12-hour culture a marker was added first, so the lengths include " AM" or " PM". For
                ' example, "930 PM" becomes "9:30 PM" and "1030 AM" becomes "10:30 AM".
                If cboStartTime.Text.Length = 5 Then
                    ' Length 5 means a two-digit hour plus a marker, so "10 AM" becomes "10:00
                    ' AM".
                    cboStartTime.Text = cboStartTime.Text.Substring(0, 2) & ":00" & cboStartTime.Text.Substring(2)
                ElseIf cboStartTime.Text.Length = 6 Then
                    cboStartTime.Text = cboStartTime.Text.Substring(0, 1) & ":" & cboStartTime.Text.Substring(1)
                ElseIf cboStartTime.Text.Length = 7 Then
                    cboStartTime.Text = cboStartTime.Text.Substring(0, 2) & ":" & cboStartTime.Text.Substring(2)
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub
End Class
