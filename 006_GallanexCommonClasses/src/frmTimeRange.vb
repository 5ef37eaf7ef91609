' Shows a list of the 48 half-hour times of a day for a DevExpress DateEdit and writes the chosen
' time back into that editor. The constructor stores the editor and then fills the list. Each
' entry pairs minutes since midnight with a label in 12-hour or 24-hour form, chosen from the
' current culture. The entry that matches the editor's current time is preselected. Clicking an
' entry replaces the editor's time of day, keeps its date, and closes the form, which also closes
' itself when it loses focus.
Imports Gallanex.Common.Classes.Objects

Public Class frmTimeRange
    ''' <summary>
    ''' The editor whose value is read when the form opens and overwritten when an entry is clicked;
    ''' it is set once in the constructor and used by the later handlers.
    ''' </summary>
    Dim DateEdit As DevExpress.XtraEditors.DateEdit

    Public Sub New(ByVal DateEdit1 As DevExpress.XtraEditors.DateEdit)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        DateEdit = DateEdit1
        ' Filling has to come after the field assignment, because Popuplate reads DateEdit's font
        ' and its current time.
        Popuplate()

    End Sub
    ''' <summary>
    ''' Builds the entries and selects the current one. Any exception inside is caught and dropped,
    ''' so a failure leaves the list partly filled or unselected and shows no message.
    ''' </summary>
    Private Sub Popuplate()
        Try
            ' The list is told to show each entry's Name and use its Value. The click handlers
            ' read Value as minutes since midnight.
            Me.lstTime.ValueMember = "Value"
            Me.lstTime.DisplayMember = "Name"
            Me.lstTime.Items.Clear()
            ' Copying the editor's font keeps the list text matching the field it belongs to.
            Me.lstTime.Font = DateEdit.Font
            ' A short time pattern ending in the AM/PM designator "tt" selects the 12-hour labels,
            ' and any other pattern gets the 24-hour ones. Both branches add the same 48 values,
            ' from 0 to 1410 in steps of 30, so only the shown text differs.
            If Threading.Thread.CurrentThread.CurrentCulture.DateTimeFormat.ShortTimePattern.EndsWith("tt") Then
                Me.lstTime.Items.Add(New ObjectNamed(0, "12:00 AM"))
                Me.lstTime.Items.Add(New ObjectNamed(30, "12:30 AM"))
                Me.lstTime.Items.Add(New ObjectNamed(60, "1:00 AM"))
                Me.lstTime.Items.Add(New ObjectNamed(90, "1:30 AM"))
                Me.lstTime.Items.Add(New ObjectNamed(120, "2:00 AM"))
                Me.lstTime.Items.Add(New ObjectNamed(150, "2:30 AM"))
                Me.lstTime.Items.Add(New ObjectNamed(180, "3:00 AM"))
                Me.lstTime.Items.Add(New ObjectNamed(210, "3:30 AM"))
                Me.lstTime.Items.Add(New ObjectNamed(240, "4:00 AM"))
                Me.lstTime.Items.Add(New ObjectNamed(270, "4:30 AM"))
                Me.lstTime.Items.Add(New ObjectNamed(300, "5:00 AM"))
                Me.lstTime.Items.Add(New ObjectNamed(330, "5:30 AM"))
                Me.lstTime.Items.Add(New ObjectNamed(360, "6:00 AM"))
                Me.lstTime.Items.Add(New ObjectNamed(390, "6:30 AM"))
                Me.lstTime.Items.Add(New ObjectNamed(420, "7:00 AM"))
                Me.lstTime.Items.Add(New ObjectNamed(450, "7:30 AM"))
                Me.lstTime.Items.Add(New ObjectNamed(480, "8:00 AM"))
                Me.lstTime.Items.Add(New ObjectNamed(510, "8:30 AM"))
                Me.lstTime.Items.Add(New ObjectNamed(540, "9:00 AM"))
                Me.lstTime.Items.Add(New ObjectNamed(570, "9:30 AM"))
                Me.lstTime.Items.Add(New ObjectNamed(600, "10:00 AM"))
                Me.lstTime.Items.Add(New ObjectNamed(630, "10:30 AM"))
                Me.lstTime.Items.Add(New ObjectNamed(660, "11:00 AM"))
                Me.lstTime.Items.Add(New ObjectNamed(690, "11:30 AM"))
                ' Noon is 720 minutes and is labelled 12:00 PM, while midnight at 0 is labelled
                ' 12:00 AM.
                Me.lstTime.Items.Add(New ObjectNamed(720, "12:00 PM"))
                Me.lstTime.Items.Add(New ObjectNamed(750, "12:30 PM"))
                Me.lstTime.Items.Add(New ObjectNamed(780, "1:00 PM"))
                Me.lstTime.Items.Add(New ObjectNamed(810, "1:30 PM"))
                Me.lstTime.Items.Add(New ObjectNamed(840, "2:00 PM"))
                Me.lstTime.Items.Add(New ObjectNamed(870, "2:30 PM"))
                Me.lstTime.Items.Add(New ObjectNamed(900, "3:00 PM"))
                Me.lstTime.Items.Add(New ObjectNamed(930, "3:30 PM"))
                Me.lstTime.Items.Add(New ObjectNamed(960, "4:00 PM"))
                Me.lstTime.Items.Add(New ObjectNamed(990, "4:30 PM"))
                Me.lstTime.Items.Add(New ObjectNamed(1020, "5:00 PM"))
                Me.lstTime.Items.Add(New ObjectNamed(1050, "5:30 PM"))
                Me.lstTime.Items.Add(New ObjectNamed(1080, "6:00 PM"))
                Me.lstTime.Items.Add(New ObjectNamed(1110, "6:30 PM"))
                Me.lstTime.Items.Add(New ObjectNamed(1140, "7:00 PM"))
                Me.lstTime.Items.Add(New ObjectNamed(1170, "7:30 PM"))
                Me.lstTime.Items.Add(New ObjectNamed(1200, "8:00 PM"))
                Me.lstTime.Items.Add(New ObjectNamed(1230, "8:30 PM"))
                Me.lstTime.Items.Add(New ObjectNamed(1260, "9:00 PM"))
                Me.lstTime.Items.Add(New ObjectNamed(1290, "9:30 PM"))
                Me.lstTime.Items.Add(New ObjectNamed(1320, "10:00 PM"))
                Me.lstTime.Items.Add(New ObjectNamed(1350, "10:30 PM"))
                Me.lstTime.Items.Add(New ObjectNamed(1380, "11:00 PM"))
                Me.lstTime.Items.Add(New ObjectNamed(1410, "11:30 PM"))
            Else
                ' The 24-hour labels are zero-padded, so 90 minutes shows as 01:30.
                Me.lstTime.Items.Add(New ObjectNamed(0, "00:00"))
                Me.lstTime.Items.Add(New ObjectNamed(30, "00:30"))
                Me.lstTime.Items.Add(New ObjectNamed(60, "01:00"))
                Me.lstTime.Items.Add(New ObjectNamed(90, "01:30"))
                Me.lstTime.Items.Add(New ObjectNamed(120, "02:00"))
                Me.lstTime.Items.Add(New ObjectNamed(150, "02:30"))
                Me.lstTime.Items.Add(New ObjectNamed(180, "03:00"))
                Me.lstTime.Items.Add(New ObjectNamed(210, "03:30"))
                Me.lstTime.Items.Add(New ObjectNamed(240, "04:00"))
                Me.lstTime.Items.Add(New ObjectNamed(270, "04:30"))
                Me.lstTime.Items.Add(New ObjectNamed(300, "05:00"))
                Me.lstTime.Items.Add(New ObjectNamed(330, "05:30"))
                Me.lstTime.Items.Add(New ObjectNamed(360, "06:00"))
                Me.lstTime.Items.Add(New ObjectNamed(390, "06:30"))
                Me.lstTime.Items.Add(New ObjectNamed(420, "07:00"))
                Me.lstTime.Items.Add(New ObjectNamed(450, "07:30"))
                Me.lstTime.Items.Add(New ObjectNamed(480, "08:00"))
                Me.lstTime.Items.Add(New ObjectNamed(510, "08:30"))
                Me.lstTime.Items.Add(New ObjectNamed(540, "09:00"))
                Me.lstTime.Items.Add(New ObjectNamed(570, "09:30"))
                Me.lstTime.Items.Add(New ObjectNamed(600, "10:00"))
                Me.lstTime.Items.Add(New ObjectNamed(630, "10:30"))
                Me.lstTime.Items.Add(New ObjectNamed(660, "11:00"))
                Me.lstTime.Items.Add(New ObjectNamed(690, "11:30"))
                Me.lstTime.Items.Add(New ObjectNamed(720, "12:00"))
                Me.lstTime.Items.Add(New ObjectNamed(750, "12:30"))
                Me.lstTime.Items.Add(New ObjectNamed(780, "13:00"))
                Me.lstTime.Items.Add(New ObjectNamed(810, "13:30"))
                Me.lstTime.Items.Add(New ObjectNamed(840, "14:00"))
                Me.lstTime.Items.Add(New ObjectNamed(870, "14:30"))
                Me.lstTime.Items.Add(New ObjectNamed(900, "15:00"))
                Me.lstTime.Items.Add(New ObjectNamed(930, "15:30"))
                Me.lstTime.Items.Add(New ObjectNamed(960, "16:00"))
                Me.lstTime.Items.Add(New ObjectNamed(990, "16:30"))
                Me.lstTime.Items.Add(New ObjectNamed(1020, "17:00"))
                Me.lstTime.Items.Add(New ObjectNamed(1050, "17:30"))
                Me.lstTime.Items.Add(New ObjectNamed(1080, "18:00"))
                Me.lstTime.Items.Add(New ObjectNamed(1110, "18:30"))
                Me.lstTime.Items.Add(New ObjectNamed(1140, "19:00"))
                Me.lstTime.Items.Add(New ObjectNamed(1170, "19:30"))
                Me.lstTime.Items.Add(New ObjectNamed(1200, "20:00"))
                Me.lstTime.Items.Add(New ObjectNamed(1230, "20:30"))
                Me.lstTime.Items.Add(New ObjectNamed(1260, "21:00"))
                Me.lstTime.Items.Add(New ObjectNamed(1290, "21:30"))
                Me.lstTime.Items.Add(New ObjectNamed(1320, "22:00"))
                Me.lstTime.Items.Add(New ObjectNamed(1350, "22:30"))
                Me.lstTime.Items.Add(New ObjectNamed(1380, "23:00"))
                Me.lstTime.Items.Add(New ObjectNamed(1410, "23:30"))
            End If

            ' Entries are checked in ascending order, and the loop stops at the first exact match.
            ' A time of 13:30 gives 810 minutes and selects that entry. A time of 13:45 gives 825,
            ' matches nothing and leaves no item selected. A stray second also blocks a match,
            ' because TotalMinutes keeps the fraction.
            For Each item1 As ObjectNamed In lstTime.Items
                If item1.Value = DateEdit.DateTime.TimeOfDay.TotalMinutes Then
                    lstTime.SelectedItem = item1
                    Exit For
                End If
            Next

        Catch ex As Exception

        End Try
    End Sub

    Private Sub lstTime_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstTime.SelectedIndexChanged
    End Sub

    Private Sub lstTime_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstTime.MouseDoubleClick
        ' Date drops the editor's old time of day, and then the entry's minutes are added back.
        ' For example, a value of 810 yields 13:30 on the same day, with seconds reset to zero.
        DateEdit.DateTime = DateEdit.DateTime.Date.AddMinutes(CDbl(CType(lstTime.SelectedItem, Gallanex.Common.Classes.Objects.ObjectNamed).Value))
        Me.Close()
    End Sub

    Private Sub lstTime_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstTime.MouseClick
        ' This applies the same update as the double-click handler, but on a single click, so
        ' choosing an entry takes one click.
        DateEdit.DateTime = DateEdit.DateTime.Date.AddMinutes(CDbl(CType(lstTime.SelectedItem, Gallanex.Common.Classes.Objects.ObjectNamed).Value))
        Me.Close()
    End Sub

    ''' <summary>
    ''' Closing when focus leaves lets a click elsewhere dismiss the list without changing the
    ''' editor.
    ''' </summary>
    Private Sub frmTimeRange_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Deactivate
        Me.Close()
    End Sub
End Class
