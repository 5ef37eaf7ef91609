' Provides a date picker user control with a half-hour start-time combo box and an age readout.
' The constructor fills cboStartTime with 48 half-hour strings. They use AM/PM form when the
' current culture's short time pattern ends with "tt", and 24-hour form otherwise. CalculateAge
' compares DateTimePicker1 with the current clock and writes the span into txtAge, with a "+"
' prefix for future dates and a format that also depends on whether pnlTime is visible. The
' Validating handler rewrites loosely typed text in cboStartTime, and the same culture test
' decides whether an AM or PM designator is appended.
Option Strict Off
Public Class usrDateTimePicker
	Public Sub New()
		' This call is required by the Windows Form Designer.
		InitializeComponent()
		' Add any initialization after the InitializeComponent() call.
		Me.BackColor = Color.Transparent
		' A short time pattern ending in "tt", such as "h:mm tt", puts the AM/PM designator last,
		' so the list is built in 12-hour form; any other pattern gets zero-padded 24-hour
		' entries.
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

	''' <summary>
	''' Recomputes txtAge from DateTimePicker1 against the current clock. In design mode it only
	''' adds the leading space, and any exception leaves txtAge with whatever text was set before
	''' the failure.
	''' </summary>
	Friend Sub CalculateAge()
		Try
			If Not Me.DesignMode Then
				Me.txtAge.Text = ""
				If Not IsDate(Me.DateTimePicker1.Value) Then Exit Sub
				Dim iDiffYear, iDiffMonth, iDiffDay, iDiffHour As Integer
				If Me.DateTimePicker1.Value > Now() Then
					' DateDiff counts whole hour boundaries between now and the picked value, and
					' the TimeSpan splits that count. For example, 50 hours gives Days 2 and Hours
					' 2, so with pnlTime visible the text is "+2d 2h ".
					Dim t As New TimeSpan(CInt(DateDiff(DateInterval.Hour, Date.Now, Me.DateTimePicker1.Value)), 0, 0)
					iDiffDay = t.Days
					t = New TimeSpan(CInt(DateDiff(DateInterval.Hour, Date.Now, Me.DateTimePicker1.Value)), 0, 0)
					iDiffHour = t.Hours
					If Me.pnlTime.Visible Then
						Me.txtAge.Text = "+" + (IIf(iDiffDay <> 0, iDiffDay & "d ", "") + IIf(iDiffHour <> 0, iDiffHour & "h ", ""))
					Else
						Me.txtAge.Text = "+" + IIf(iDiffDay <> 0, iDiffDay & "d ", "")
					End If

					If iDiffDay > 365 Then
						' Over a year, years are floor(days / 365.25) and months are floor(days /
						' (365.25 / 12)) minus twelve per year. For example, 400 days gives 1 year and
						' floor(13.14) - 12 = 1 month, shown as "+1y 1m ".
						Me.txtAge.Text = "+" & Convert.ToString(System.Math.Floor(iDiffDay / 365.25)) & "y " & Convert.ToInt32(System.Math.Floor(iDiffDay / (365.25 / 12)) - System.Math.Floor(iDiffDay / 365.25) * 12).ToString & "m "
					ElseIf iDiffDay > 30 Then
						' From 31 to 365 days, months are whole 30-day blocks and days are the remainder
						' after them. For example, 40 days gives "+1m 10d".
						Me.txtAge.Text = "+" & Convert.ToInt32(System.Math.Floor((CDbl(iDiffDay) / 30))).ToString & "m " & (iDiffDay - (Convert.ToInt32(System.Math.Floor((CDbl(iDiffDay) / 30))) * 30)).ToString & "d"
					ElseIf Not Me.pnlTime.Visible Then
						' With pnlTime hidden and at most 30 days, only the day count is shown;
						' for example, 12 days gives "+12d". With pnlTime visible, the
						' day-and-hour text from above is kept.
						Me.txtAge.Text = "+" & (iDiffDay - (Convert.ToInt32(System.Math.Floor((CDbl(iDiffDay) / 30))) * 30)).ToString & "d"
					End If
				Else
					' For past dates the span comes from subtracting calendar fields one by one
					' and then borrowing, not from a TimeSpan.
					iDiffYear = Me.DateTimePicker1.Value.Year
					iDiffMonth = Me.DateTimePicker1.Value.Month
					iDiffDay = Me.DateTimePicker1.Value.Day
					iDiffHour = Me.DateTimePicker1.Value.Hour

					iDiffYear = Now.Year - iDiffYear
					iDiffMonth = Now.Month - iDiffMonth
					iDiffDay = Now.Day - iDiffDay
					iDiffHour = Now.Hour - iDiffHour

					' A negative day count borrows the length of the picked month. For example,
					' picking 25 January 2000 with today 10 March 2024 gives 24 years, 2 months
					' and -15 days. January has 31 days, so days become 16 and months 1, shown as
					' "24y 1m 16d ".
					If iDiffDay < 0 Then
						Select Case Me.DateTimePicker1.Value.Month
							Case 1, 3, 5, 7, 8, 10, 12
								iDiffDay = 31 - System.Math.Abs(iDiffDay)
							Case 4, 6, 9, 11
								iDiffDay = 30 - System.Math.Abs(iDiffDay)
							Case 2
								' February counts as 29 days in any year divisible by 4.
								If Me.DateTimePicker1.Value.Year Mod 4 = 0 Then
									iDiffDay = 29 - System.Math.Abs(iDiffDay)
								Else
									iDiffDay = 28 - System.Math.Abs(iDiffDay)
								End If
						End Select
						iDiffMonth = iDiffMonth - 1
					End If

					' A month count still negative after the day borrow takes twelve months from
					' the year.
					If iDiffMonth < 0 Then
						iDiffMonth = 12 - System.Math.Abs(iDiffMonth)
						iDiffYear = iDiffYear - 1
					End If

					' All three counts are zero only on the same calendar date as today. Then the
					' text falls back to the hour difference, and it is empty when the hour
					' matches too.
					If iDiffYear = 0 And iDiffMonth = 0 And iDiffDay = 0 Then
						Me.txtAge.Text = IIf(iDiffHour <> 0, iDiffHour & "h ", "")
					Else
						Me.txtAge.Text = IIf(iDiffYear <> 0, iDiffYear & "y ", "") + IIf(iDiffMonth <> 0, iDiffMonth & "m ", "") + IIf(iDiffDay <> 0, iDiffDay & "d ", "")
					End If
				End If
			End If
			' The leading space is added after every completed computation, and also in design
			' mode.
			Me.txtAge.Text = " " + Me.txtAge.Text
		Catch ex As Exception

		End Try
	End Sub

	''' <summary>
	''' Normalizes typed text in cboStartTime in a fixed order: pad a lone character, expand a or p
	''' into a designator, append a designator by the current clock, then insert a missing colon by
	''' text length. An exception leaves the text as far as it got.
	''' </summary>
	Private Sub cboStartTime_Validating(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboStartTime.Validating
		Try
			' A single character such as "9" becomes "9:00".
			If Me.cboStartTime.Text.Length = 1 Then
				Me.cboStartTime.Text = Me.cboStartTime.Text + ":00"
			End If
			' Every A in the upper-cased text is replaced, so "9a" becomes "9 AM", and the whole
			' text is left upper-cased.
			If Me.cboStartTime.Text.ToUpper.IndexOf("AM") = -1 And Me.cboStartTime.Text.ToUpper.IndexOf("A") <> -1 Then
				Me.cboStartTime.Text = Me.cboStartTime.Text.ToUpper.Replace("A", " AM")
			End If

			If Me.cboStartTime.Text.ToUpper.IndexOf("PM") = -1 And Me.cboStartTime.Text.ToUpper.IndexOf("P") <> -1 Then
				Me.cboStartTime.Text = Me.cboStartTime.Text.ToUpper.Replace("P", " PM")
			End If

			' With no designator typed in a 12-hour culture, PM is appended from 12:00 onward by
			' the current clock, so noon hours get PM.
			If Me.cboStartTime.Text.ToUpper.IndexOf("PM") = -1 And Me.cboStartTime.Text.ToUpper.IndexOf("AM") = -1 And System.Threading.Thread.CurrentThread.CurrentCulture.DateTimeFormat.ShortTimePattern.EndsWith("tt") Then
				If Now.TimeOfDay.Hours >= 12 Then
					Me.cboStartTime.Text = Me.cboStartTime.Text + " PM"
				Else
					Me.cboStartTime.Text = Me.cboStartTime.Text + " AM"
				End If
			End If

			' Without a colon, the length decides where it goes. "10 PM" (5 characters, space at
			' index 2) becomes "10:00 PM", "930 AM" (6) becomes "9:30 AM", and "1030 PM" (7)
			' becomes "10:30 PM"; other lengths stay unchanged.
			If Me.cboStartTime.Text.ToUpper.IndexOf(":") = -1 Then
				Select Case Me.cboStartTime.Text.Length
					Case 5
						If Me.cboStartTime.Text.IndexOf(" ") = 2 Then
							Me.cboStartTime.Text = Me.cboStartTime.Text.Substring(0, 2) + ":00" + Me.cboStartTime.Text.Substring(2)
						Else
							Me.cboStartTime.Text = Me.cboStartTime.Text.Substring(0, 1) + ":" + Me.cboStartTime.Text.Substring(1)
						End If
					Case 6
						Me.cboStartTime.Text = Me.cboStartTime.Text.Substring(0, 1) + ":" + Me.cboStartTime.Text.Substring(1)
					Case 7
						Me.cboStartTime.Text = Me.cboStartTime.Text.Substring(0, 2) + ":" + Me.cboStartTime.Text.Substring(2)
				End Select
			End If
		Catch ex As Exception
		End Try
	End Sub
End Class
