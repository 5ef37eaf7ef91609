Imports System.Text.RegularExpressions

''' <summary>
''' The duration lists of the history dialog: cboDurationValue (preset lengths, offered while the
''' timer is stopped) and cboDuration (lengths while stopped, plus and minus adjustments while it
''' runs). Both set TotalTimeSpan, the time the saved history covers, and show it in cboDuration.
''' </summary>
Partial Public Class frmRecordHistoryExtended

    ''' <summary>Reads "15 Min", "1 Hr 30 Min", "2 Hours", "+ 5 Minutes", "- 1 Hour" and the like.</summary>
    Private Shared Function DurationFromText(ByVal Text As String, ByRef Sign As String) As TimeSpan?
        Dim m As Match = Regex.Match(Text.Trim(), "^([+-])?\s*(?:(\d+)\s*(?:Hr|Hour|Hours))?\s*(?:(\d+)\s*(?:Min|Minute|Minutes))?$", RegexOptions.IgnoreCase)
        If Not m.Success OrElse (m.Groups(2).Value = String.Empty AndAlso m.Groups(3).Value = String.Empty) Then Return Nothing
        Sign = m.Groups(1).Value
        Dim Hours As Integer = If(m.Groups(2).Value = String.Empty, 0, CInt(m.Groups(2).Value))
        Dim Minutes As Integer = If(m.Groups(3).Value = String.Empty, 0, CInt(m.Groups(3).Value))
        Return New TimeSpan(Hours, Minutes, 0)
    End Function

    Private Sub ShowTotalTimeSpan()
        Me.cboDuration.Text = New TimeSpan(TotalTimeSpan.Hours + TotalTimeSpan.Days * 24, TotalTimeSpan.Minutes, TotalTimeSpan.Seconds).ToString()
    End Sub

    ''' <summary>A preset length chosen while the timer is stopped replaces the total.</summary>
    Private Sub cboDurationValue_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim Sign As String = String.Empty
            Dim Duration As TimeSpan? = DurationFromText(CStr(Me.cboDurationValue.Text), Sign)
            If Not Duration.HasValue Then Exit Sub
            LastTimeSpan = TotalTimeSpan
            TotalTimeSpan = Duration.Value
            ' The next run of the timer counts from now on top of the chosen length.
            StartTime = DateTime.Now
            ShowTotalTimeSpan()
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "cboDurationValue_SelectedIndexChanged")
        End Try
    End Sub

    ''' <summary>
    ''' While the timer runs, "+ N" adds to and "- N" takes from the total (not below zero); while it
    ''' is stopped, a length replaces the total. The empty entry and the shown total itself change
    ''' nothing.
    ''' </summary>
    Private Sub cboDuration_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboDuration.SelectedIndexChanged
        Try
            Dim Sign As String = String.Empty
            Dim Duration As TimeSpan? = DurationFromText(CStr(Me.cboDuration.Text), Sign)
            If Not Duration.HasValue Then Exit Sub
            LastTimeSpan = TotalTimeSpan
            Select Case Sign
                Case "+"
                    TotalTimeSpan = TotalTimeSpan.Add(Duration.Value)
                Case "-"
                    TotalTimeSpan = TotalTimeSpan.Subtract(Duration.Value)
                    If TotalTimeSpan < TimeSpan.Zero Then TotalTimeSpan = TimeSpan.Zero
                Case Else
                    TotalTimeSpan = Duration.Value
                    StartTime = DateTime.Now
            End Select
            ShowTotalTimeSpan()
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "cboDuration_SelectedIndexChanged")
        End Try
    End Sub

End Class
