' A date-picking dialog whose callers may set its caption and confirm-button text before showing
' it modally. Preset buttons move the calendar's single-day selection to dates relative to today.
' The confirm button closes with DialogResult.OK, and the cancel button closes without setting a
' result.
Imports System.Windows.Forms
Imports Gallanex.Common.Classes.CustomControls

Public Class frmCalendar

#Region "Methods"

    Public Sub SetLblText(ByVal sLblText As String)
        pnlMain.Text = sLblText
    End Sub

    Public Sub SetbtnText(ByVal sBtnText As String)
        uiBtnOK.Text = sBtnText
    End Sub

    Private Sub uiBtnReschedule_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiBtnOK.Click
        ' Setting OK before Close lets a ShowDialog caller tell a confirmation apart from a
        ' cancel.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Close()
    End Sub

    Private Sub uiBtnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiBtnCancel.Click
        ' With DialogResult left unset, closing a modal form makes ShowDialog return Cancel.
        Me.Close()
    End Sub

#End Region

    Private Sub UiButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.MonthCalendar1.SelectionStart = Now.Date
        Me.MonthCalendar1.SelectionEnd = Now.Date
    End Sub

    Private Sub UiButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiButton3.Click
        ' Start and end are set to the same date so exactly one day is selected, and Now.Date
        ' drops the time of day.
        Me.MonthCalendar1.SelectionStart = Now.Date.AddDays(1)
        Me.MonthCalendar1.SelectionEnd = Now.Date.AddDays(1)
    End Sub

    Private Sub Button2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.MonthCalendar1.SelectionStart = Now.Date.AddDays(7)
        Me.MonthCalendar1.SelectionEnd = Now.Date.AddDays(7)
    End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' AddMonths clamps to the end of the month, so January 31 becomes the last day of
        ' February.
        Me.MonthCalendar1.SelectionStart = Now.Date.AddMonths(1)
        Me.MonthCalendar1.SelectionEnd = Now.Date.AddMonths(1)
    End Sub

    Private Sub Button3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button3.Click
        Me.MonthCalendar1.SelectionStart = Now.Date.AddYears(1)
        ' AddYears from February 29 gives February 28 in a non-leap year.
        Me.MonthCalendar1.SelectionEnd = Now.Date.AddYears(1)
    End Sub
End Class
