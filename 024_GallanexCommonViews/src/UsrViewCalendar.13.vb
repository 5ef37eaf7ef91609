' Turns user preferences into icon rules on three Janus views (Schedule1, ScheduleDayView and
' Timeline1), and drives the small grid that picks the schedule's date range. ApplyIconConditions
' works in groups, each switched on by a preference string. For each icon it appends a bitmap to
' the shared ImageListAppointments and then adds one condition per view that points at that
' bitmap's index. Each condition therefore has to be built right after its own image is added. The
' date-range grid is filled by BindDateRange from rows made in LoadXMLFile_DateRangeDefaults, and
' its click and selection events turn the row key into a setScheduleMode call. The selection
' handler is attached at run time through addhandlerGridEX_DateRange rather than with Handles, and
' the toolbar buttons switch between schedule and timeline modes or jump to today.
Imports Janus.Windows.GridEX
Imports Janus.Windows.CalendarCombo
Imports Janus.Windows.Schedule
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities.Types
Imports Gallanex.Common.GridEx
Imports Janus.Windows.TimeLine
Imports Janus.Windows.UI

Partial Public Class UsrViewCalendar
    Inherits System.Windows.Forms.UserControl


#Region "ScheduleView"

#Region "Apply Icons to Views"
    ''' <summary>
    ''' Builds every icon rule from scratch on each call and keeps no record of what was added
    ''' before. Every image index it writes is read off ImageListAppointments.Images.Count at the
    ''' moment of use, so the statements inside each group must stay in their present order.
    ''' </summary>
    Private Sub ApplyIconConditions()
        Try
            ' All three views share one image list, so a single index written into a condition
            ' picks the same bitmap in whichever view shows it.
            Schedule1.ImageList = ImageListAppointments
            ScheduleDayView.ImageList = ImageListAppointments
            Timeline1.ImageList = ImageListAppointments

            ' Each group runs only when its preference value equals the string "TRUE"; any other
            ' value, or no value, skips the group and adds no images.
            If PreferencesCVP.GetValue("Schedule.DisplayIconsType") = "TRUE" Then
                'Add Appointment Types as conditions
                For Each ActType As Act.Framework.Activities.ActivityType In HostFramework.Activities.GetActivityTypes(True)
                    'AddImage into ImageList
                    ImageListAppointments.Images.Add(ActType.Name, ActType.Image)

                    Dim myFormatCondition As Janus.Windows.Schedule.ScheduleFormatCondition
                    'Schedule1
                    myFormatCondition = New Janus.Windows.Schedule.ScheduleFormatCondition(Schedule1.Fields("ico_TypeName"), Janus.Windows.Schedule.ConditionOperator.Equal, ActType.Name)
                    ' Count - 1 is the index of the image added just above. For example, if the
                    ' list held 3 images before the Add, the new one sits at index 3 and this
                    ' condition shows it. ImageIndex1 is the slot that holds the activity-type
                    ' icon.
                    myFormatCondition.ImageIndex1 = ImageListAppointments.Images.Count - 1
                    Schedule1.FormatConditions.Add(myFormatCondition)

                    'DayView
                    myFormatCondition = New Janus.Windows.Schedule.ScheduleFormatCondition(Schedule1.Fields("ico_TypeName"), Janus.Windows.Schedule.ConditionOperator.Equal, ActType.Name)
                    ' Reads Count again. Nothing has been added since the previous read, so the
                    ' day view gets the same index as Schedule1.
                    myFormatCondition.ImageIndex1 = ImageListAppointments.Images.Count - 1
                    ScheduleDayView.FormatConditions.Add(myFormatCondition)

                    'TimeLine
                    Dim myFormatCondition_TL As Janus.Windows.TimeLine.TimeLineFormatCondition
                    ' Timeline conditions have only one ImageIndex property, so every group in
                    ' this method sets that same property on the timeline, whereas the schedule
                    ' views use separate numbered slots.
                    myFormatCondition_TL = New Janus.Windows.TimeLine.TimeLineFormatCondition(Timeline1.Fields("ico_TypeName"), Janus.Windows.TimeLine.ConditionOperator.Equal, ActType.Name)
                    myFormatCondition_TL.ImageIndex = ImageListAppointments.Images.Count - 1
                    Timeline1.FormatConditions.Add(myFormatCondition_TL)
                Next
            End If

            ' Six invitation states, each with its own bitmap. Each state's condition compares
            ' ico_Invitation with an exact string: Green, GreenRed, GreenYellow, Yellow, YellowRed
            ' or Red. A field value outside these six gets no invitation icon.
            If PreferencesCVP.GetValue("Schedule.DisplayIconsInvitations") = "TRUE" Then
                Dim myFormatCondition As Janus.Windows.Schedule.ScheduleFormatCondition
                'Add Green

                ImageListAppointments.Images.Add(Utilities.Images.GetEmbeddedBitmap("Appointment_InvitationGreenCircle.bmp"))
                myFormatCondition = New Janus.Windows.Schedule.ScheduleFormatCondition(Schedule1.Fields("ico_Invitation"), Janus.Windows.Schedule.ConditionOperator.Equal, "Green")
                ' Invitation icons use ImageIndex2, so they sit beside the activity-type icon in
                ' ImageIndex1 and do not replace it.
                myFormatCondition.ImageIndex2 = ImageListAppointments.Images.Count - 1
                Schedule1.FormatConditions.Add(myFormatCondition)

                myFormatCondition = New Janus.Windows.Schedule.ScheduleFormatCondition(Schedule1.Fields("ico_Invitation"), Janus.Windows.Schedule.ConditionOperator.Equal, "Green")
                myFormatCondition.ImageIndex2 = ImageListAppointments.Images.Count - 1
                ScheduleDayView.FormatConditions.Add(myFormatCondition)

                Dim myFormatCondition_TL As Janus.Windows.TimeLine.TimeLineFormatCondition
                myFormatCondition_TL = New Janus.Windows.TimeLine.TimeLineFormatCondition(Timeline1.Fields("ico_Invitation"), Janus.Windows.TimeLine.ConditionOperator.Equal, "Green")
                myFormatCondition_TL.ImageIndex = ImageListAppointments.Images.Count - 1
                Timeline1.FormatConditions.Add(myFormatCondition_TL)

                'Add GreenRed
                ImageListAppointments.Images.Add(Utilities.Images.GetEmbeddedBitmap("Appointment_InvitationGreenRedCircle.bmp"))
                myFormatCondition = New Janus.Windows.Schedule.ScheduleFormatCondition(Schedule1.Fields("ico_Invitation"), Janus.Windows.Schedule.ConditionOperator.Equal, "GreenRed")
                myFormatCondition.ImageIndex2 = ImageListAppointments.Images.Count - 1
                Schedule1.FormatConditions.Add(myFormatCondition)

                myFormatCondition = New Janus.Windows.Schedule.ScheduleFormatCondition(Schedule1.Fields("ico_Invitation"), Janus.Windows.Schedule.ConditionOperator.Equal, "GreenRed")
                myFormatCondition.ImageIndex2 = ImageListAppointments.Images.Count - 1
                ScheduleDayView.FormatConditions.Add(myFormatCondition)

                myFormatCondition_TL = New Janus.Windows.TimeLine.TimeLineFormatCondition(Timeline1.Fields("ico_Invitation"), Janus.Windows.TimeLine.ConditionOperator.Equal, "GreenRed")
                myFormatCondition_TL.ImageIndex = ImageListAppointments.Images.Count - 1
                Timeline1.FormatConditions.Add(myFormatCondition_TL)

                'Add GreenYellow
                ImageListAppointments.Images.Add(Utilities.Images.GetEmbeddedBitmap("Appointment_InvitationGreenYellowCircle.bmp"))
                myFormatCondition = New Janus.Windows.Schedule.ScheduleFormatCondition(Schedule1.Fields("ico_Invitation"), Janus.Windows.Schedule.ConditionOperator.Equal, "GreenYellow")
                myFormatCondition.ImageIndex2 = ImageListAppointments.Images.Count - 1
                Schedule1.FormatConditions.Add(myFormatCondition)

                myFormatCondition = New Janus.Windows.Schedule.ScheduleFormatCondition(Schedule1.Fields("ico_Invitation"), Janus.Windows.Schedule.ConditionOperator.Equal, "GreenYellow")
                myFormatCondition.ImageIndex2 = ImageListAppointments.Images.Count - 1
                ScheduleDayView.FormatConditions.Add(myFormatCondition)

                myFormatCondition_TL = New Janus.Windows.TimeLine.TimeLineFormatCondition(Timeline1.Fields("ico_Invitation"), Janus.Windows.TimeLine.ConditionOperator.Equal, "GreenYellow")
                myFormatCondition_TL.ImageIndex = ImageListAppointments.Images.Count - 1
                Timeline1.FormatConditions.Add(myFormatCondition_TL)

                'Add Yellow
                ImageListAppointments.Images.Add(Utilities.Images.GetEmbeddedBitmap("Appointment_InvitationYellowCircle.bmp"))
                myFormatCondition = New Janus.Windows.Schedule.ScheduleFormatCondition(Schedule1.Fields("ico_Invitation"), Janus.Windows.Schedule.ConditionOperator.Equal, "Yellow")
                myFormatCondition.ImageIndex2 = ImageListAppointments.Images.Count - 1
                Schedule1.FormatConditions.Add(myFormatCondition)

                myFormatCondition = New Janus.Windows.Schedule.ScheduleFormatCondition(Schedule1.Fields("ico_Invitation"), Janus.Windows.Schedule.ConditionOperator.Equal, "Yellow")
                myFormatCondition.ImageIndex2 = ImageListAppointments.Images.Count - 1
                ScheduleDayView.FormatConditions.Add(myFormatCondition)

                myFormatCondition_TL = New Janus.Windows.TimeLine.TimeLineFormatCondition(Timeline1.Fields("ico_Invitation"), Janus.Windows.TimeLine.ConditionOperator.Equal, "Yellow")
                myFormatCondition_TL.ImageIndex = ImageListAppointments.Images.Count - 1
                Timeline1.FormatConditions.Add(myFormatCondition_TL)

                'Add YellowRed
                ImageListAppointments.Images.Add(Utilities.Images.GetEmbeddedBitmap("Appointment_InvitationYellowRedCircle.bmp"))
                myFormatCondition = New Janus.Windows.Schedule.ScheduleFormatCondition(Schedule1.Fields("ico_Invitation"), Janus.Windows.Schedule.ConditionOperator.Equal, "YellowRed")
                myFormatCondition.ImageIndex2 = ImageListAppointments.Images.Count - 1
                Schedule1.FormatConditions.Add(myFormatCondition)

                myFormatCondition = New Janus.Windows.Schedule.ScheduleFormatCondition(Schedule1.Fields("ico_Invitation"), Janus.Windows.Schedule.ConditionOperator.Equal, "YellowRed")
                myFormatCondition.ImageIndex2 = ImageListAppointments.Images.Count - 1
                ScheduleDayView.FormatConditions.Add(myFormatCondition)

                myFormatCondition_TL = New Janus.Windows.TimeLine.TimeLineFormatCondition(Timeline1.Fields("ico_Invitation"), Janus.Windows.TimeLine.ConditionOperator.Equal, "YellowRed")
                myFormatCondition_TL.ImageIndex = ImageListAppointments.Images.Count - 1
                Timeline1.FormatConditions.Add(myFormatCondition_TL)

                'Add Red
                ImageListAppointments.Images.Add(Utilities.Images.GetEmbeddedBitmap("Appointment_InvitationRedCircle.bmp"))
                myFormatCondition = New Janus.Windows.Schedule.ScheduleFormatCondition(Schedule1.Fields("ico_Invitation"), Janus.Windows.Schedule.ConditionOperator.Equal, "Red")
                myFormatCondition.ImageIndex2 = ImageListAppointments.Images.Count - 1
                Schedule1.FormatConditions.Add(myFormatCondition)

                myFormatCondition = New Janus.Windows.Schedule.ScheduleFormatCondition(Schedule1.Fields("ico_Invitation"), Janus.Windows.Schedule.ConditionOperator.Equal, "Red")
                myFormatCondition.ImageIndex2 = ImageListAppointments.Images.Count - 1
                ScheduleDayView.FormatConditions.Add(myFormatCondition)

                myFormatCondition_TL = New Janus.Windows.TimeLine.TimeLineFormatCondition(Timeline1.Fields("ico_Invitation"), Janus.Windows.TimeLine.ConditionOperator.Equal, "Red")
                myFormatCondition_TL.ImageIndex = ImageListAppointments.Images.Count - 1
                Timeline1.FormatConditions.Add(myFormatCondition_TL)
            End If

            ' Secondary flags: details, recurrence, alarm and privacy. Each adds one image and
            ' three conditions, in the same add-then-index order as the groups above.
            If PreferencesCVP.GetValue("Schedule.DisplayIconsSecondary") = "TRUE" Then
                Dim myFormatCondition As Janus.Windows.Schedule.ScheduleFormatCondition

                'Has Detail Icon
                ImageListAppointments.Images.Add(Utilities.Images.GetEmbeddedBitmap("Appointment_hasDetails.bmp"))
                ' Uses NotIsNull, so this rule matches on ico_hasDetails holding any non-null
                ' value, not on the value being equal to True.
                myFormatCondition = New Janus.Windows.Schedule.ScheduleFormatCondition(Schedule1.Fields("ico_hasDetails"), Janus.Windows.Schedule.ConditionOperator.NotIsNull, True)
                myFormatCondition.ImageIndex2 = ImageListAppointments.Images.Count - 1
                Schedule1.FormatConditions.Add(myFormatCondition)

                myFormatCondition = New Janus.Windows.Schedule.ScheduleFormatCondition(Schedule1.Fields("ico_hasDetails"), Janus.Windows.Schedule.ConditionOperator.NotIsNull, True)
                myFormatCondition.ImageIndex2 = ImageListAppointments.Images.Count - 1
                ScheduleDayView.FormatConditions.Add(myFormatCondition)

                Dim myFormatCondition_TL As Janus.Windows.TimeLine.TimeLineFormatCondition
                myFormatCondition_TL = New Janus.Windows.TimeLine.TimeLineFormatCondition(Timeline1.Fields("ico_hasDetails"), Janus.Windows.TimeLine.ConditionOperator.NotIsNull, True)
                myFormatCondition_TL.ImageIndex = ImageListAppointments.Images.Count - 1
                Timeline1.FormatConditions.Add(myFormatCondition_TL)

                'Is Recurring Condition
                ImageListAppointments.Images.Add(Utilities.Images.GetEmbeddedBitmap("Appointment_isRecurring.bmp"))
                myFormatCondition = New Janus.Windows.Schedule.ScheduleFormatCondition(Schedule1.Fields("ico_IsRecurringEvent"), Janus.Windows.Schedule.ConditionOperator.Equal, True)
                ' Recurring events use slot ImageIndex3. The alarm rule below also writes
                ' ImageIndex3, and the activity-series rule does too.
                myFormatCondition.ImageIndex3 = ImageListAppointments.Images.Count - 1
                Schedule1.FormatConditions.Add(myFormatCondition)

                myFormatCondition = New Janus.Windows.Schedule.ScheduleFormatCondition(Schedule1.Fields("ico_IsRecurringEvent"), Janus.Windows.Schedule.ConditionOperator.Equal, True)
                myFormatCondition.ImageIndex3 = ImageListAppointments.Images.Count - 1
                ScheduleDayView.FormatConditions.Add(myFormatCondition)

                myFormatCondition_TL = New Janus.Windows.TimeLine.TimeLineFormatCondition(Timeline1.Fields("ico_IsRecurringEvent"), Janus.Windows.TimeLine.ConditionOperator.Equal, True)
                myFormatCondition_TL.ImageIndex = ImageListAppointments.Images.Count - 1
                Timeline1.FormatConditions.Add(myFormatCondition_TL)

                'IsAlarmed Condition

                ImageListAppointments.Images.Add(Utilities.Images.GetEmbeddedBitmap("Appointment_isAlarmed.bmp"))
                myFormatCondition = New Janus.Windows.Schedule.ScheduleFormatCondition(Schedule1.Fields("ico_IsAlarmed"), Janus.Windows.Schedule.ConditionOperator.Equal, True)
                myFormatCondition.ImageIndex3 = ImageListAppointments.Images.Count - 1
                Schedule1.FormatConditions.Add(myFormatCondition)


                myFormatCondition = New Janus.Windows.Schedule.ScheduleFormatCondition(Schedule1.Fields("ico_IsAlarmed"), Janus.Windows.Schedule.ConditionOperator.Equal, True)
                myFormatCondition.ImageIndex3 = ImageListAppointments.Images.Count - 1
                ScheduleDayView.FormatConditions.Add(myFormatCondition)

                myFormatCondition_TL = New Janus.Windows.TimeLine.TimeLineFormatCondition(Timeline1.Fields("ico_IsAlarmed"), Janus.Windows.TimeLine.ConditionOperator.Equal, True)
                myFormatCondition_TL.ImageIndex = ImageListAppointments.Images.Count - 1
                Timeline1.FormatConditions.Add(myFormatCondition_TL)

                'IsPrivate Condition
                ImageListAppointments.Images.Add(Utilities.Images.GetEmbeddedBitmap("Appointment_isPrivate.bmp"))

                myFormatCondition = New Janus.Windows.Schedule.ScheduleFormatCondition(Schedule1.Fields("ico_IsPrivate"), Janus.Windows.Schedule.ConditionOperator.Equal, True)
                ' Private items use ImageIndex4, the same slot the project-totals rules write
                ' further down.
                myFormatCondition.ImageIndex4 = ImageListAppointments.Images.Count - 1
                Schedule1.FormatConditions.Add(myFormatCondition)

                myFormatCondition = New Janus.Windows.Schedule.ScheduleFormatCondition(Schedule1.Fields("ico_IsPrivate"), Janus.Windows.Schedule.ConditionOperator.Equal, True)
                myFormatCondition.ImageIndex4 = ImageListAppointments.Images.Count - 1
                ScheduleDayView.FormatConditions.Add(myFormatCondition)

                myFormatCondition_TL = New Janus.Windows.TimeLine.TimeLineFormatCondition(Timeline1.Fields("ico_IsPrivate"), Janus.Windows.TimeLine.ConditionOperator.Equal, True)
                myFormatCondition_TL.ImageIndex = ImageListAppointments.Images.Count - 1
                Timeline1.FormatConditions.Add(myFormatCondition_TL)
            End If

            ' Activity-series group: one bitmap, and three rules matching ico_ActivitySeries equal
            ' to True.
            If PreferencesCVP.GetValue("Schedule.DisplayIconsActivitySeries") = "TRUE" Then
                Dim myFormatCondition As Janus.Windows.Schedule.ScheduleFormatCondition

                'Activity Series Icon
                ImageListAppointments.Images.Add(Utilities.Images.GetEmbeddedBitmap("Appointment_ActivitySeries.bmp"))
                myFormatCondition = New Janus.Windows.Schedule.ScheduleFormatCondition(Schedule1.Fields("ico_ActivitySeries"), Janus.Windows.Schedule.ConditionOperator.Equal, True)
                myFormatCondition.ImageIndex3 = ImageListAppointments.Images.Count - 1
                Schedule1.FormatConditions.Add(myFormatCondition)

                myFormatCondition = New Janus.Windows.Schedule.ScheduleFormatCondition(Schedule1.Fields("ico_ActivitySeries"), Janus.Windows.Schedule.ConditionOperator.Equal, True)
                myFormatCondition.ImageIndex3 = ImageListAppointments.Images.Count - 1
                ScheduleDayView.FormatConditions.Add(myFormatCondition)

                Dim myFormatCondition_TL As Janus.Windows.TimeLine.TimeLineFormatCondition
                myFormatCondition_TL = New Janus.Windows.TimeLine.TimeLineFormatCondition(Timeline1.Fields("ico_ActivitySeries"), Janus.Windows.TimeLine.ConditionOperator.Equal, True)
                myFormatCondition_TL.ImageIndex = ImageListAppointments.Images.Count - 1
                Timeline1.FormatConditions.Add(myFormatCondition_TL)
            End If

            ' Project icons come in two parts. The first is one rule for ico_ProjectTotals. The
            ' second is one rule per custom view whose CalendarSwitch is on; it matches
            ' EntityManagerName against that view's Name.
            If PreferencesCVP.GetValue("Schedule.DisplayIconProjectTotals") = "TRUE" Then
                Dim myFormatCondition As Janus.Windows.Schedule.ScheduleFormatCondition

                Dim ImgRetrieved As Bitmap = Nothing
                ' EntityManagerProjectBitmap can be Nothing, and the next line then falls back to
                ' the embedded bitmap. That way a real image always reaches Images.Add.
                ImgRetrieved = EntityManagerProjectBitmap

                'If no project icon use default star
                If ImgRetrieved Is Nothing Then ImgRetrieved = Utilities.Images.GetEmbeddedBitmap("Appointment_ProjectTotals.bmp")
                ' Images added only by this group: 1 + the number of switched custom views. For
                ' example, with two such rows this group adds three images.
                ImageListAppointments.Images.Add(ImgRetrieved)

                'Default Show the Projects Root Node Calendarization Icon
                myFormatCondition = New Janus.Windows.Schedule.ScheduleFormatCondition(Schedule1.Fields("ico_ProjectTotals"), Janus.Windows.Schedule.ConditionOperator.Equal, True)
                myFormatCondition.ImageIndex4 = ImageListAppointments.Images.Count - 1
                Schedule1.FormatConditions.Add(myFormatCondition)

                myFormatCondition = New Janus.Windows.Schedule.ScheduleFormatCondition(Schedule1.Fields("ico_ProjectTotals"), Janus.Windows.Schedule.ConditionOperator.Equal, True)
                myFormatCondition.ImageIndex4 = ImageListAppointments.Images.Count - 1
                ScheduleDayView.FormatConditions.Add(myFormatCondition)

                'Default Show the Projects Root Node Calendarization Icon
                Dim myFormatCondition_TL As Janus.Windows.TimeLine.TimeLineFormatCondition
                myFormatCondition_TL = New Janus.Windows.TimeLine.TimeLineFormatCondition(Timeline1.Fields("ico_ProjectTotals"), Janus.Windows.TimeLine.ConditionOperator.Equal, True)
                myFormatCondition_TL.ImageIndex = ImageListAppointments.Images.Count - 1
                Timeline1.FormatConditions.Add(myFormatCondition_TL)


                'Check if any other project filters have icon property.
                For Each row As DataRow In oDSSubEntities.Tables("CustomViews").Rows
                    ' AndAlso stops before the comparison when CalendarSwitch is DBNull, so a null
                    ' cell is skipped instead of being compared with True.
                    If row("CalendarSwitch") IsNot System.DBNull.Value AndAlso row("CalendarSwitch") = True Then

                        ImgRetrieved = Nothing
                        ' Reads the same EntityManagerProjectBitmap for every row, but still adds
                        ' a new list entry per row. Each row's rules then get their own index.
                        ImgRetrieved = EntityManagerProjectBitmap

                        'If no project icon use default star
                        If ImgRetrieved Is Nothing Then ImgRetrieved = Utilities.Images.GetEmbeddedBitmap("Appointment_ProjectTotals.bmp")
                        ImageListAppointments.Images.Add(ImgRetrieved)

                        ' Compares EntityManagerName with the raw Name cell of this custom-view
                        ' row, so only items whose manager name equals it exactly get this row's
                        ' icon.
                        myFormatCondition = New Janus.Windows.Schedule.ScheduleFormatCondition(Schedule1.Fields("EntityManagerName"), Janus.Windows.Schedule.ConditionOperator.Equal, row("Name"))
                        myFormatCondition.ImageIndex4 = ImageListAppointments.Images.Count - 1
                        Schedule1.FormatConditions.Add(myFormatCondition)

                        myFormatCondition = New Janus.Windows.Schedule.ScheduleFormatCondition(Schedule1.Fields("EntityManagerName"), Janus.Windows.Schedule.ConditionOperator.Equal, row("Name"))
                        myFormatCondition.ImageIndex4 = ImageListAppointments.Images.Count - 1
                        ScheduleDayView.FormatConditions.Add(myFormatCondition)

                        myFormatCondition_TL = New Janus.Windows.TimeLine.TimeLineFormatCondition(Timeline1.Fields("EntityManagerName"), Janus.Windows.TimeLine.ConditionOperator.Equal, row("Name"))
                        myFormatCondition_TL.ImageIndex = ImageListAppointments.Images.Count - 1
                        Timeline1.FormatConditions.Add(myFormatCondition_TL)

                    End If
                Next
            End If
        Catch ex As Exception
            ' Any exception is logged and swallowed. Images and conditions added before the
            ' failure stay in place, so a failed run can leave only some groups set up.
            LogError.Write(ex, "ApplyIconConditions")
        End Try
    End Sub
#End Region

#Region "Toolbar Routines"
    ''' <summary>
    ''' Any mode other than Schedule, not only Timeline, switches to Schedule. Two clicks in a row
    ''' return to the starting mode.
    ''' </summary>
    Private Sub uiBtnToggleView_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiBtnViewMode.Click

        If ViewModeCurrent = ViewMode.Schedule Then
            setViewMode(ViewMode.Timeline)
        Else
            setViewMode(ViewMode.Schedule)
        End If
        ' Always refreshes the menu state against Schedule1, whichever mode was just chosen.
        SetMenuConditions(Schedule1)

    End Sub
    ''' <summary>
    ''' Hands off to GoToToday and adds no logic of its own.
    ''' </summary>
    Private Sub UibtnGotoToday_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles UibtnGotoToday.Click
        GoToToday()
    End Sub
#End Region

#Region "GridEX For Date Ranges"
    ''' <summary>
    ''' Handles a click on the date-range grid. It reads the key of the first selected row, turns it
    ''' to upper case, and maps it to a schedule mode.
    ''' </summary>
    Private Sub GridEX_DateRange_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridEX_DateRange.Click
        Try
            ' SelectedItems(0) throws when nothing is selected; the Catch below logs that case.
            ' Upper-casing lets the stored key "WorkWeek" match "WORKWEEK". Unlike the selection
            ' handler, this handler has no TODAY case.
            Select Case GridEX_DateRange.SelectedItems(0).GetRow.DataRow.key.toupper
                Case "DAY", "DAY VIEW"
                    ' Every branch passes False as the second argument to setScheduleMode.
                    setScheduleMode(ScheduleMode.DayView, False)
                Case "WORKWEEK", "WORK WEEK VIEW"
                    setScheduleMode(ScheduleMode.WorkWeek, False)
                Case "WEEK", "WEEK VIEW"
                    setScheduleMode(ScheduleMode.WeekView, False)
                Case "MONTH", "MONTH VIEW"
                    setScheduleMode(ScheduleMode.MonthView, False)
            End Select
        Catch ex As Exception
            LogError.Write(ex, "GridEX_DateRange_Click")
        End Try
    End Sub
    ''' <summary>
    ''' Has no Handles clause. It receives events only after addhandlerGridEX_DateRange has attached
    ''' it, and stops after removehandlerGridEX_DateRange.
    ''' </summary>
    Private Sub GridEX_DateRange_SelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try

            ' Same mapping as the click handler, plus a TODAY key that calls GoToToday. Keys that
            ' match no case are ignored.
            Select Case GridEX_DateRange.SelectedItems(0).GetRow.DataRow.key.toupper
                Case "TODAY"
                    GoToToday()
                Case "DAY", "DAY VIEW"
                    setScheduleMode(ScheduleMode.DayView, False)
                Case "WORKWEEK", "WORK WEEK VIEW"
                    setScheduleMode(ScheduleMode.WorkWeek, False)
                Case "WEEK", "WEEK VIEW"
                    setScheduleMode(ScheduleMode.WeekView, False)
                Case "MONTH", "MONTH VIEW"
                    setScheduleMode(ScheduleMode.MonthView, False)
            End Select
        Catch ex As Exception
            LogError.Write(ex, "GridEX_DateRange_SelectionChanged")
        End Try
    End Sub
    ''' <summary>
    ''' Sets each record row's icon from its upper-cased Text caption. Group, header and other
    ''' non-record rows are left alone.
    ''' </summary>
    Private Sub GridEX_DateRange_FormattingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEX_DateRange.FormattingRow
        Try
            If e.Row.RowType = Janus.Windows.GridEX.RowType.Record Then
                Dim myCaption As String
                ' Captions outside the five listed cases leave the cell without an image.
                myCaption = e.Row.Cells("Text").Text.ToUpper
                Select Case myCaption
                    Case "DAY VIEW"
                        e.Row.Cells("Text").Image = ImgPanels.Images("DayView.bmp")
                    Case "WORK WEEK VIEW"
                        e.Row.Cells("Text").Image = ImgPanels.Images("WorkWeekView.bmp")
                    Case "WEEK VIEW"
                        e.Row.Cells("Text").Image = ImgPanels.Images("WeekView.bmp")
                    Case "MONTH VIEW"
                        e.Row.Cells("Text").Image = ImgPanels.Images("MonthView.bmp")
                    Case "TIME LINE VIEW"
                        e.Row.Cells("Text").Image = ImgPanels.Images("TimeLine.bmp")
                End Select
            End If
        Catch ex As Exception
            ' Errors are logged under the name given here, which is not this method's own name.
            LogError.Write(ex, "GridEX_ColorRules_FormattingRow")
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the date-range rows, wraps each one through GridExFunctions.GridExBase into a new
    ''' AryDatesRange, and then makes sure the selection handler is attached exactly once.
    ''' </summary>
    Private Sub BindDateRange(ByVal SetHandlerOnStartUp As Boolean)
        Try
            LoadXMLFile_DateRangeDefaults() 'Load Default XML

            'Add Extended Data to ArrayList
            AryDatesRange = New ArrayList
            Dim UIDColumn As Guid
            For Each row As DataRow In oDSDateRange.Tables("Rules").Rows
                ' Reads rows in the table's insertion order: Day, Work Week, Week and Month, as
                ' added by LoadXMLFile_DateRangeDefaults.
                AryDatesRange.Add(GridExFunctions.GridExBase(GridEX_DateRange, row, 0, "Column2", UIDColumn))
            Next
            ' Re-attaching is harmless because the helper removes any existing subscription first.
            addhandlerGridEX_DateRange()
            ' Binds only when the grid has no data source yet. On later calls the grid keeps the
            ' source it already has.
            If GridEX_DateRange.DataSource Is Nothing Then
                GridEX_DateRange.SetDataBinding(AryDatesRange, "")
            End If

        Catch ex As Exception
            LogError.Write(ex, "BindDateRange")
        End Try
    End Sub
    ''' <summary>
    ''' Clears the Rules table and adds four fixed rows, with no file read despite the name. Each
    ''' Key value is what the grid handlers compare after ToUpper.
    ''' </summary>
    Private Sub LoadXMLFile_DateRangeDefaults()
        Try
            ' Clearing first stops repeated calls from piling up duplicate rows.
            oDSDateRange.Tables("Rules").Rows.Clear()


            Dim row As DataRow
            row = oDSDateRange.Tables("Rules").NewRow
            row("Column2") = "Day View"
            row("isEnabled") = False
            row("Key") = "Day"
            ' SortID runs 2 to 5 across the four rows. Every row starts with isEnabled set to
            ' False.
            row("SortID") = 2
            oDSDateRange.Tables("Rules").Rows.Add(row)

            row = oDSDateRange.Tables("Rules").NewRow
            row("Column2") = "Work Week View"
            row("isEnabled") = False
            row("Key") = "WorkWeek"
            row("SortID") = 3
            oDSDateRange.Tables("Rules").Rows.Add(row)

            row = oDSDateRange.Tables("Rules").NewRow
            row("Column2") = "Week View"
            row("isEnabled") = False
            row("Key") = "Week"
            row("SortID") = 4
            oDSDateRange.Tables("Rules").Rows.Add(row)

            row = oDSDateRange.Tables("Rules").NewRow
            row("Column2") = "Month View"
            row("isEnabled") = False
            row("Key") = "Month"
            row("SortID") = 5
            oDSDateRange.Tables("Rules").Rows.Add(row)
        Catch ex As Exception
            LogError.Write(ex, "LoadXMLFile_DateRangeDefaults")
        End Try
    End Sub

    ''' <summary>
    ''' RemoveHandler does nothing when the delegate is not attached. Removing before adding
    ''' therefore keeps at most one subscription, so a change of selection never runs the handler
    ''' twice.
    ''' </summary>
    Private Sub addhandlerGridEX_DateRange()
        RemoveHandler GridEX_DateRange.SelectionChanged, AddressOf GridEX_DateRange_SelectionChanged
        AddHandler GridEX_DateRange.SelectionChanged, AddressOf GridEX_DateRange_SelectionChanged
    End Sub
    ''' <summary>
    ''' Detaches the selection handler, so changes of selection made in code do not trigger mode
    ''' switches until addhandlerGridEX_DateRange is called again.
    ''' </summary>
    Private Sub removehandlerGridEX_DateRange()
        RemoveHandler GridEX_DateRange.SelectionChanged, AddressOf GridEX_DateRange_SelectionChanged
    End Sub
#End Region

#End Region

End Class
