' A user control that pairs a date picker with a half-hour start-time list and an age box. The
' constructor fills cboStartTime in the current culture's clock style. CalculateAge compares
' DateTimePicker1.Value with the current clock and writes a short difference into txtAge. A future
' value gives a "+" string of years, months or days. A past value gives elapsed years, months and
' days, or only hours on the same calendar day. The Validating handler rewrites typed shorthand
' into the list's format. Both methods discard any exception, so a failure leaves the text as it
' was when the error occurred.
Imports System.Math

Public Class usrDateTimePicker

    Public Sub New()
        InitializeComponent()

        Me.BackColor = Color.Transparent
        ' A short time pattern ending in the "tt" designator means a 12-hour culture. Those
        ' cultures get entries with no leading zero and AM/PM, and other cultures get 24-hour
        ' entries with two-digit hours. Either way there are 48 entries, starting at midnight and
        ' stepping by half an hour.
        If System.Threading.Thread.CurrentThread.CurrentCulture.DateTimeFormat.ShortTimePattern.EndsWith("tt") Then
            Me.cboStartTime.Items.Add("12:00 AM")
            Me.cboStartTime.Items.Add("12:30 AM")
            Me.cboStartTime.Items.Add("1:00 AM")
            Me.cboStartTime.Items.Add("1:30 AM")
            Me.cboStartTime.Items.Add("2:00 AM")
            Me.cboStartTime.Items.Add("2:30 AM")
            Me.cboStartTime.Items.Add("3:00 AM")
            Me.cboStartTime.Items.Add("3:30 AM")
            Me.cboStartTime.Items.Add("4:00 AM")
            Me.cboStartTime.Items.Add("4:30 AM")
            Me.cboStartTime.Items.Add("5:00 AM")
            Me.cboStartTime.Items.Add("5:30 AM")
            Me.cboStartTime.Items.Add("6:00 AM")
            Me.cboStartTime.Items.Add("6:30 AM")
            Me.cboStartTime.Items.Add("7:00 AM")
            Me.cboStartTime.Items.Add("7:30 AM")
            Me.cboStartTime.Items.Add("8:00 AM")
            Me.cboStartTime.Items.Add("8:30 AM")
            Me.cboStartTime.Items.Add("9:00 AM")
            Me.cboStartTime.Items.Add("9:30 AM")
            Me.cboStartTime.Items.Add("10:00 AM")
            Me.cboStartTime.Items.Add("10:30 AM")
            Me.cboStartTime.Items.Add("11:00 AM")
            Me.cboStartTime.Items.Add("11:30 AM")
            Me.cboStartTime.Items.Add("12:00 PM")
            Me.cboStartTime.Items.Add("12:30 PM")
            Me.cboStartTime.Items.Add("1:00 PM")
            Me.cboStartTime.Items.Add("1:30 PM")
            Me.cboStartTime.Items.Add("2:00 PM")
            Me.cboStartTime.Items.Add("2:30 PM")
            Me.cboStartTime.Items.Add("3:00 PM")
            Me.cboStartTime.Items.Add("3:30 PM")
            Me.cboStartTime.Items.Add("4:00 PM")
            Me.cboStartTime.Items.Add("4:30 PM")
            Me.cboStartTime.Items.Add("5:00 PM")
            Me.cboStartTime.Items.Add("5:30 PM")
            Me.cboStartTime.Items.Add("6:00 PM")
            Me.cboStartTime.Items.Add("6:30 PM")
            Me.cboStartTime.Items.Add("7:00 PM")
            Me.cboStartTime.Items.Add("7:30 PM")
            Me.cboStartTime.Items.Add("8:00 PM")
            Me.cboStartTime.Items.Add("8:30 PM")
            Me.cboStartTime.Items.Add("9:00 PM")
            Me.cboStartTime.Items.Add("9:30 PM")
            Me.cboStartTime.Items.Add("10:00 PM")
            Me.cboStartTime.Items.Add("10:30 PM")
            Me.cboStartTime.Items.Add("11:00 PM")
            Me.cboStartTime.Items.Add("11:30 PM")

        Else
            Me.cboStartTime.Items.Add("00:00")
            Me.cboStartTime.Items.Add("00:30")
            Me.cboStartTime.Items.Add("01:00")
            Me.cboStartTime.Items.Add("01:30")
            Me.cboStartTime.Items.Add("02:00")
            Me.cboStartTime.Items.Add("02:30")
            Me.cboStartTime.Items.Add("03:00")
            Me.cboStartTime.Items.Add("03:30")
            Me.cboStartTime.Items.Add("04:00")
            Me.cboStartTime.Items.Add("04:30")
            Me.cboStartTime.Items.Add("05:00")
            Me.cboStartTime.Items.Add("05:30")
            Me.cboStartTime.Items.Add("06:00")
            Me.cboStartTime.Items.Add("06:30")
            Me.cboStartTime.Items.Add("07:00")
            Me.cboStartTime.Items.Add("07:30")
            Me.cboStartTime.Items.Add("08:00")
            Me.cboStartTime.Items.Add("08:30")
            Me.cboStartTime.Items.Add("09:00")
            Me.cboStartTime.Items.Add("09:30")
            Me.cboStartTime.Items.Add("10:00")
            Me.cboStartTime.Items.Add("10:30")
            Me.cboStartTime.Items.Add("11:00")
            Me.cboStartTime.Items.Add("11:30")
            Me.cboStartTime.Items.Add("12:00")
            Me.cboStartTime.Items.Add("12:30")
            Me.cboStartTime.Items.Add("13:00")
            Me.cboStartTime.Items.Add("13:30")
            Me.cboStartTime.Items.Add("14:00")
            Me.cboStartTime.Items.Add("14:30")
            Me.cboStartTime.Items.Add("15:00")
            Me.cboStartTime.Items.Add("15:30")
            Me.cboStartTime.Items.Add("16:00")
            Me.cboStartTime.Items.Add("16:30")
            Me.cboStartTime.Items.Add("17:00")
            Me.cboStartTime.Items.Add("17:30")
            Me.cboStartTime.Items.Add("18:00")
            Me.cboStartTime.Items.Add("18:30")
            Me.cboStartTime.Items.Add("19:00")
            Me.cboStartTime.Items.Add("19:30")
            Me.cboStartTime.Items.Add("20:00")
            Me.cboStartTime.Items.Add("20:30")
            Me.cboStartTime.Items.Add("21:00")
            Me.cboStartTime.Items.Add("21:30")
            Me.cboStartTime.Items.Add("22:00")
            Me.cboStartTime.Items.Add("22:30")
            Me.cboStartTime.Items.Add("23:00")
            Me.cboStartTime.Items.Add("23:30")
        End If
    End Sub

    Friend Sub CalculateAge()

        ' Any exception is caught and ignored, so txtAge keeps whatever it last held and the
        ' leading space may not be added.
        Try

            ' In the designer nothing is computed, but the space prefix after this block still
            ' runs.
            If Not Me.DesignMode Then

                ' Cleared first so that the early exit below leaves the box blank rather than
                ' showing a stale age.
                txtAge.Text = ""
                If Not IsDate(DateTimePicker1.Value) Then Exit Sub

                Dim iYear, iMonth, iDays, iHours As Integer

                If DateTimePicker1.Value > Now() Then
                    'appointment is in the future
                    iDays = New TimeSpan(CInt(DateDiff(DateInterval.Hour, Date.Now(), Me.DateTimePicker1.Value)), 0, 0).Days
                    iHours = New TimeSpan(CInt(DateDiff(DateInterval.Hour, Date.Now(), Me.DateTimePicker1.Value)), 0, 0).Hours

                    If pnlTime.Visible Then
                        txtAge.Text = "+" + (IIf(iDays <> 0, iDays & "d ", "") + IIf(iHours <> 0, iHours & "h ", ""))
                    Else
                        txtAge.Text = "+" + IIf(iDays <> 0, iDays & "d ", "")
                    End If

                    ' Every path below sets the final text. 400 days gives Floor(400/365.25)=1
                    ' year and Floor(400/(365.25/12))=13 minus 12 = 1 month, so "+1y 1m ". 40 days gives
                    ' "+1m 10d". Under a day shows "+0d".
                    If iDays > 365 Then
                        txtAge.Text = "+" & Convert.ToString(Math.Floor(iDays / 365.25)) & "y " & Convert.ToInt32(Math.Floor(iDays / (365.25 / 12)) - Math.Floor(iDays / 365.25) * 12).ToString & "m "
                    ElseIf iDays > 30 Then
                        txtAge.Text = "+" & Convert.ToInt32(Math.Floor(iDays / 30)).ToString & "m " & iDays - Convert.ToInt32(Math.Floor(iDays / 30)) * 30 & "d"
                    Else
                        txtAge.Text = "+" & iDays - Convert.ToInt32(Math.Floor(iDays / 30)) * 30 & "d"
                    End If

                Else
                    ' The past case subtracts year, month, day and hour fields separately and then
                    ' borrows. The result is a calendar difference, not a count of elapsed time.
                    iYear = DateTimePicker1.Value.Year
                    iMonth = DateTimePicker1.Value.Month
                    iDays = DateTimePicker1.Value.Day
                    iHours = DateTimePicker1.Value.Hour
                    iYear = Date.Now.Year - iYear
                    iMonth = Date.Now.Month - iMonth
                    iDays = Date.Now.Day - iDays
                    iHours = Date.Now.Hour - iHours

                    ' A negative day count borrows the length of the picked month, not the month
                    ' before today. For example, picked day 25 of month 1 and today day 10 of
                    ' month 3 give -15, then 31 - 15 = 16 days, and the month difference drops
                    ' from 2 to 1, so the text is "1m 16d".
                    If iDays < 0 Then
                        Select Case DateTimePicker1.Value.Month
                            Case 1, 3, 5, 7, 8, 10, 12

                                iDays = 31 - Math.Abs(iDays)

                            Case 4, 6, 9, 11

                                iDays = 30 - Math.Abs(iDays)

                            Case 2
                                ' February gets 29 days whenever the picked year divides evenly by
                                ' 4.
                                If DateTimePicker1.Value.Year Mod 4 = 0 Then
                                    iDays = 29 - Math.Abs(iDays)
                                Else
                                    iDays = 28 - Math.Abs(iDays)
                                End If

                        End Select


                        iMonth = iMonth - 1

                    End If
                    ' Months borrow from years. For example, picked month 11 and current month 2
                    ' give -9, which becomes 3 months with one year fewer.
                    If iMonth < 0 Then
                        iMonth = 12 - Math.Abs(iMonth)
                        iYear = iYear - 1
                    End If

                    ' On the same calendar day only the hour difference is shown. If the hour also
                    ' matches, the text is empty.
                    If iYear = 0 And iMonth = 0 And iDays = 0 Then
                        txtAge.Text = IIf(iHours <> 0, iHours & "h ", "")
                    Else
                        txtAge.Text = IIf(iYear <> 0, iYear & "y ", "") + IIf(iMonth <> 0, iMonth & "m ", "") + IIf(iDays <> 0, iDays & "d ", "")

                    End If

                End If

            End If


            ' The leading space is added on every path that reaches here, including design mode.
            ' The early exit above skips it.
            txtAge.Text = " " & txtAge.Text


        Catch ex As Exception

        End Try


    End Sub

    ''' <summary>
    ''' Runs when focus leaves the list and rewrites the text in stages whose order matters. A lone
    ''' digit gains ":00". Single A or P letters become " AM" or " PM". A missing designator is
    ''' supplied from the clock in 12-hour cultures. Finally, a colon is inserted based on the
    ''' length. For example, "930p" becomes "930 PM" and then "9:30 PM", and "9" becomes "9:00" plus
    ''' a designator.
    ''' </summary>
    Private Sub cboStartTime_Validating(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboStartTime.Validating

        Try

            If cboStartTime.Text.Length = 1 Then cboStartTime.Text = cboStartTime.Text & ":00"
            ' The IndexOf("AM") guard stops an existing "AM" from being expanded again. The text
            ' is upper-cased as a side effect.
            If cboStartTime.Text.ToUpper.IndexOf("AM") = -1 And cboStartTime.Text.ToUpper.IndexOf("A") <> -1 Then cboStartTime.Text = cboStartTime.Text.ToUpper.Replace("A", " AM")
            If cboStartTime.Text.ToUpper.IndexOf("PM") = -1 And cboStartTime.Text.ToUpper.IndexOf("P") <> -1 Then cboStartTime.Text = cboStartTime.Text.ToUpper.Replace("P", " PM")
            ' In 24-hour cultures no designator is added, so a four-character entry such as "1030"
            ' matches none of the length rules below and stays as typed.
            If cboStartTime.Text.ToUpper.IndexOf("PM") = -1 And cboStartTime.Text.ToUpper.IndexOf("AM") = -1 And System.Threading.Thread.CurrentThread.CurrentCulture.DateTimeFormat.ShortTimePattern.EndsWith("tt") Then
                ' Hours 12 and later count as afternoon, so text typed during the 12 o'clock
                ' hour gets PM.
                If Now.TimeOfDay.Hours >= 12 Then
                    cboStartTime.Text = cboStartTime.Text & " PM"
                Else
                    cboStartTime.Text = cboStartTime.Text & " AM"
                End If
            End If
            ' These lengths include the designator. "10 AM" (5) becomes "10:00 AM", "930 AM" (6)
            ' becomes "9:30 AM" and "1030 AM" (7) becomes "10:30 AM".
            If cboStartTime.Text.ToUpper.IndexOf(":") = -1 Then
                If cboStartTime.Text.Length = 5 And cboStartTime.Text.IndexOf(" ") = 2 Then
                    cboStartTime.Text = cboStartTime.Text.Substring(0, 2) & ":00" & cboStartTime.Text.Substring(2)
                ElseIf cboStartTime.Text.Length = 5 Then
                    cboStartTime.Text = cboStartTime.Text.Substring(0, 1) & ":" & cboStartTime.Text.Substring(1)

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
