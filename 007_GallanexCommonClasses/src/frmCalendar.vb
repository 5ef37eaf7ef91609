''' <summary>
''' Date-picker dialog whose chosen date is the selection of MonthCalendar1. Callers may set the
''' label and OK button text first. Shortcut buttons each select a single day relative to today, and
''' OK closes the dialog with DialogResult.OK.
''' </summary>
Public Class frmCalendar

    Sub SetLblText(ByVal sLblText As String)
        Me.lblText.Text = sLblText
    End Sub

    Sub SetbtnText(ByVal sBtnText As String)
        Me.uiBtnOK.Text = sBtnText
    End Sub

    Private Sub uiBtnReschedule_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnOK.Click

        ' DialogResult is set before Close so the caller can tell OK apart from Cancel.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub

    Private Sub uiBtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnCancel.Click

        Me.Close()

    End Sub

    Private Sub UiButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Start and end get the same date so exactly one day is selected, and Now.Date drops the
        ' time of day.
        Me.MonthCalendar1.SelectionStart = Now.Date
        Me.MonthCalendar1.SelectionEnd = Now.Date
    End Sub

    Private Sub UiButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiButton3.Click
        Me.MonthCalendar1.SelectionStart = Now.Date.AddDays(1)
        Me.MonthCalendar1.SelectionEnd = Now.Date.AddDays(1)
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        Me.MonthCalendar1.SelectionStart = Now.Date.AddDays(7)
        Me.MonthCalendar1.SelectionEnd = Now.Date.AddDays(7)

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        ' AddMonths clamps to the month's last day, so January 31 gives February 28 or 29.
        Me.MonthCalendar1.SelectionStart = Now.Date.AddMonths(1)
        Me.MonthCalendar1.SelectionEnd = Now.Date.AddMonths(1)

    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click

        Me.MonthCalendar1.SelectionStart = Now.Date.AddYears(1)
        Me.MonthCalendar1.SelectionEnd = Now.Date.AddYears(1)

    End Sub

End Class
