Imports Gallanex.Common.GridEx

' Members 024's calendar refresh (RefreshCalendar, UsrViewCalendar.5.vb of 024, the copy this view
' builds) names that 025's copy of the view holds under other names or in another form; and, as no
' folder holds them, the calendar's handler of ACT!'s View > Refresh and its print to a workbook.
Partial Public Class UsrViewCalendar

    Private _Timeline1 As Janus.Windows.TimeLine.TimeLine

    ''' <summary>
    ''' The Janus time line 024's refresh fills: the one this view's usrTimeLine shows, once the
    ''' time line view is made (on the first switch to it); until then a time line of its own, not
    ''' shown.
    ''' </summary>
    Friend ReadOnly Property Timeline1() As Janus.Windows.TimeLine.TimeLine
        Get
            If Timeline IsNot Nothing Then Return Timeline.TimeLineControl
            If _Timeline1 Is Nothing Then _Timeline1 = New Janus.Windows.TimeLine.TimeLine
            Return _Timeline1
        End Get
    End Property

    ''' <summary>
    ''' The custom tables and their calendar settings ("CustomViews"), as the preferences keep them.
    ''' </summary>
    Friend ReadOnly Property oDSSubEntities() As DataSet
        Get
            Return Preferences.GetSubEntitiesDataSet(HostFramework)
        End Get
    End Property

    ''' <summary>
    ''' The owner columns of the schedule: 024's name of SetScheduleOwners.
    ''' </summary>
    Private Sub CalendarMultipleColumns()
        SetScheduleOwners()
    End Sub

    ''' <summary>
    ''' ACT!'s View > Refresh reloads the calendar while it shows.
    ''' </summary>
    Private Sub ACTRefreshMenu_Click() Handles ACTRefreshMenu.Click
        RefreshCalendar()
    End Sub

    ''' <summary>
    ''' Prints the schedule's dates to a workbook, through GridEx's schedule printing: the day, the
    ''' work week (the days ticked), the week or the month the schedule shows, each from its template
    ''' in the shared folder (Calendar Day/Work Week/Week/Month.xls; a blank workbook where the
    ''' template is missing).
    ''' </summary>
    Private Sub PrintPreview(ByVal HostApplication As Object, ByVal Schedule As Janus.Windows.Schedule.Schedule, ByVal TemplateFolder As String, ByVal Title As String,
                             ByVal Monday As Boolean, ByVal Tuesday As Boolean, ByVal Wednesday As Boolean, ByVal Thursday As Boolean, ByVal Friday As Boolean, ByVal Saturday As Boolean, ByVal Sunday As Boolean,
                             ByVal FirstDate As Date, ByVal FontName As String, ByVal FontSize As String, ByVal ShowTime As Boolean)
        Dim Folder As String = TemplateFolder
        If Folder <> String.Empty AndAlso Not Folder.EndsWith("\") Then Folder &= "\"
        Select Case Schedule.View
            Case Janus.Windows.Schedule.ScheduleView.Day
                ScheduleFunctions.PrintPreviewDaily(Schedule, Title, Folder & "Calendar Day.xls", FontName, FontSize, ShowTime)
            Case Janus.Windows.Schedule.ScheduleView.WorkWeek
                Dim Days As Integer = 0
                For Each Day As Boolean In New Boolean() {Monday, Tuesday, Wednesday, Thursday, Friday, Saturday, Sunday}
                    If Day Then Days += 1
                Next
                ScheduleFunctions.PrintPreviewWorkWeek(Schedule, Title, Folder & "Calendar Work Week.xls", Days, FirstDate, FontName, FontSize, ShowTime)
            Case Janus.Windows.Schedule.ScheduleView.Week
                ScheduleFunctions.PrintPreviewWeek(Schedule, Title, Folder & "Calendar Week.xls", FirstDate, FontName, FontSize, ShowTime)
            Case Else
                ScheduleFunctions.PrintPreviewMonth(Schedule, Title, Folder & "Calendar Month.xls", FirstDate, FontName, FontSize, ShowTime)
        End Select
    End Sub

End Class
