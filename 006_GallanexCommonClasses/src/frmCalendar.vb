' A date-picking dialog built on MonthCalendar1. Preset buttons select a single day counted from
' today, while the plus buttons shift the start of the current selection. OK closes with
' DialogResult.OK, which lets the code that opened the dialog tell a confirmed date from a
' cancelled one.
Imports System.Windows.Forms
Imports Gallanex.Common.Classes.CustomControls
Imports Gallanex.Common.UI.ImpactControls

Public Class frmCalendar
    Inherits FormGallanex


    Public Sub SetLblText(ByVal sLblText As String)

    End Sub
    ''' <summary>
    ''' Only the OK button's caption changes, so the dialog can be relabelled for each use without
    ''' changing what OK returns.
    ''' </summary>
    Public Sub SetbtnText(ByVal sBtnText As String)
        uiBtnOK.Text = sBtnText
    End Sub

    Private Sub uiBtnReschedule_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnOK.Click
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub uiBtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnCancel.Click
        ' Closing a form opened with ShowDialog without setting DialogResult leaves the result as
        ' Cancel.
        Me.Close()

    End Sub

    Private Sub UiButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        MonthCalendar1.SelectionStart = Now.Date
        MonthCalendar1.SelectionEnd = Now.Date
    End Sub

    Private Sub UiButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiButton3.Click
        ' The same value is assigned to both the start and the end, so exactly one day is
        ' selected, and Now.Date drops the time of day.
        MonthCalendar1.SelectionStart = Now.Date.AddDays(1)
        MonthCalendar1.SelectionEnd = Now.Date.AddDays(1)
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        MonthCalendar1.SelectionStart = Now.Date.AddDays(7)
        MonthCalendar1.SelectionEnd = Now.Date.AddDays(7)
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' AddMonths clamps to the end of the month, so January 31 becomes February 28 or 29.
        MonthCalendar1.SelectionStart = Now.Date.AddMonths(1)
        MonthCalendar1.SelectionEnd = Now.Date.AddMonths(1)
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        MonthCalendar1.SelectionStart = Now.Date.AddYears(1)
        MonthCalendar1.SelectionEnd = Now.Date.AddYears(1)
    End Sub

    Private Sub btnPlusWeek_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPlusWeek.Click
        ' This steps from the current selection, not from today, so repeated clicks keep adding a
        ' week.
        MonthCalendar1.SelectionStart = MonthCalendar1.SelectionStart.AddDays(7)
    End Sub

    Private Sub btnPlusMonth_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPlusMonth.Click
        MonthCalendar1.SelectionStart = MonthCalendar1.SelectionStart.AddMonths(1)
    End Sub

    Private Sub btnPlusQuarter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPlusQuarter.Click
        ' A quarter here is a fixed 90 days rather than three calendar months, so January 1 in a
        ' non-leap year moves to April 1.
        MonthCalendar1.SelectionStart = MonthCalendar1.SelectionStart.AddDays(90)
    End Sub

End Class
