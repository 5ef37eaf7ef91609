' The handlers frmPhoneDial (036) wires with AddHandler and no folder holds: Timer1_Tick,
' cboDuration_SelectedIndexChanged, cboDurationValue_SelectedIndexChanged. Written from the form:
' TotalTimeSpan is the banked time, StartTime the start of the running stretch; cboDuration shows the
' running total ("00:00:00" after Reset) and, while the timer runs, offers "+ 5 Minutes" / "- 5 Minutes";
' cboDurationValue (while stopped) sets the total ("15 Min", "1 Hr 30 Min"). The thresholds
' (minutes, from SetTimerPreferences) colour the form as the call runs long.
Partial Class frmPhoneDial

    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs)
        RunningTotalSpan = TotalTimeSpan.Add(Date.Now.Subtract(StartTime))
        ShowDuration()
        Dim appliedColor As Color = Color.White
        If numThres1 <> 0 AndAlso numThres1 <= RunningTotalSpan.TotalMinutes Then appliedColor = Thres1Color
        If numThres2 <> 0 AndAlso numThres2 <= RunningTotalSpan.TotalMinutes Then appliedColor = Thres2Color
        If numThres3 <> 0 AndAlso numThres3 <= RunningTotalSpan.TotalMinutes Then appliedColor = Thres3Color
        If appliedColor.ToArgb <> Me.BackColor.ToArgb Then Me.BackColor = appliedColor
    End Sub

    Private Sub cboDuration_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Showing the total sets the text, which clears the selection: only a picked item counts.
        If cboDuration.SelectedIndex < 0 OrElse cboDuration.Text.Trim = String.Empty Then Exit Sub
        Dim sItem As String = cboDuration.Text.Trim
        Dim span As TimeSpan = DurationOf(sItem)
        If sItem.StartsWith("+") Then
            TotalTimeSpan = TotalTimeSpan.Add(span)
        ElseIf sItem.StartsWith("-") Then
            TotalTimeSpan = TotalTimeSpan.Subtract(span)
        Else
            TotalTimeSpan = span
            StartTime = Date.Now
        End If
        RunningTotalSpan = TotalTimeSpan.Add(If(Timer1.Enabled, Date.Now.Subtract(StartTime), TimeSpan.Zero))
        ShowDuration()
    End Sub

    Private Sub cboDurationValue_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If cboDurationValue.SelectedIndex < 0 Then Exit Sub
        TotalTimeSpan = DurationOf(cboDurationValue.Text)
        StartTime = Date.Now
        RunningTotalSpan = TotalTimeSpan
        ShowDuration()
    End Sub

    ''' <summary>The hours and minutes an item names: "1 Hr 30 Min", "+ 2 Hours", "- 45 Minutes".</summary>
    Private Shared Function DurationOf(ByVal sItem As String) As TimeSpan
        Dim hours As Integer = 0, minutes As Integer = 0
        For Each m As System.Text.RegularExpressions.Match In System.Text.RegularExpressions.Regex.Matches(sItem, "(\d+)\s*(Hr|Hour|Min)", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
            If m.Groups(2).Value.ToUpper = "MIN" Then minutes += CInt(m.Groups(1).Value) Else hours += CInt(m.Groups(1).Value)
        Next
        Return New TimeSpan(hours, minutes, 0)
    End Function

    Private Sub ShowDuration()
        Dim span As TimeSpan = If(RunningTotalSpan < TimeSpan.Zero, TimeSpan.Zero, RunningTotalSpan)
        cboDuration.Text = CInt(System.Math.Floor(span.TotalHours)).ToString("00") & ":" & span.Minutes.ToString("00") & ":" & span.Seconds.ToString("00")
    End Sub
End Class
