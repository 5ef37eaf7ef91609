' Sets up the calendar control's appointment icons and the picker that chooses which range of
' dates the schedule shows. ApplyIconConditions reads display preferences and appends bitmaps to
' one shared image list. For each bitmap it adds a matching format condition to the main schedule,
' to the day-view schedule and, when one exists, to the timeline, each pointing at the image just
' added. BindDateRange rebuilds the four view rows, binds them to the date-range grid and only
' then attaches the SelectionChanged handler. Clicks and selection changes in that grid map a row
' key to a schedule mode, while the view-mode button flips between schedule and timeline.
Imports Act.Framework
Imports Gallanex.Common.Classes
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.Utilities


Partial Public Class UsrViewCalendar
      Inherits System.Windows.Forms.UserControl

#Region " Fields to move "

#End Region

    ''' <summary>
    ''' Registers icons in a fixed group order: activity types, invitation states, secondary flags,
    ''' activity series, then project totals, each group gated by its own preference string. Every
    ''' image is appended to ImageListAppointments, and every condition reads Images.Count - 1 right
    ''' after that append, so each condition points at its own image. Nothing here clears the image
    ''' list or any condition collection, so each call appends to whatever they already hold. On an
    ''' exception, work already done stays in place and the remaining groups are skipped.
    ''' </summary>
    Private Sub ApplyIconConditions()
        'Verify Preferences.Type.System Settings for icons.
        'Applies the icons to the Schedule1 Component
        'Fixes the Icons overlapping Issue!!!
        Try
            'Initialize the Schedule ImageList
            Schedule1.ImageList = ImageListAppointments
            ' All three controls share one image list, so an index taken from it is valid in each
            ' of them.
            ScheduleDayView.ImageList = ImageListAppointments
            ' The timeline may not exist. Every timeline step below has the same guard, and the
            ' two schedules are still configured without it.
            If Timeline IsNot Nothing Then
                ' Uses a method call where the schedules take a property; either way the timeline
                ' reads the same list.
                Timeline.SetImageList(ImageListAppointments)
            End If


            'Preferences.System Settings Type checkboxes
            If PreferencesCVP.GetValue("Schedule.DisplayIconsType") = "TRUE" Then
                'Add the Activities Type images to the global image list "ImageListAppointments"
                'Order of icons is IMPORTANT. Always must be the same!!!.
                'Get all Activities Types
                Dim ActivitiesTypes() As Act.Framework.Activities.ActivityType = HostFramework.Activities.GetActivityTypes(False)

                ' Example: with 3 images already in the list and two activity types, the first
                ' type's image lands at index 3 and the second at index 4, and each type's
                ' conditions take that index. Types are handled in the order GetActivityTypes
                ' returns them.
                For Each ActivityType As Act.Framework.Activities.ActivityType In ActivitiesTypes
                    Dim IsConditionApplied As Boolean = False
                    ' The image is stored under the type name as its key, and that same name is
                    ' the value the conditions below compare against.
                    ImageListAppointments.Images.Add(ActivityType.Name, ActivityType.Image)
                    ' The type icon goes in the first image slot. It applies to an appointment
                    ' whose ico_TypeName equals this type's name exactly.
                    Dim ActivityCondition As Janus.Windows.Schedule.ScheduleFormatCondition = New Janus.Windows.Schedule.ScheduleFormatCondition(Schedule1.Fields("ico_TypeName"), Janus.Windows.Schedule.ConditionOperator.Equal, ActivityType.Name)
                    ' Read after the Add above and before any other image is added, so it is the
                    ' index of this type's bitmap.
                    ActivityCondition.ImageIndex1 = ImageListAppointments.Images.Count - 1
                    Schedule1.FormatConditions.Add(ActivityCondition)
                    ' A separate condition object is built for the day view instead of adding the
                    ' first one to a second collection. It has the same field, operator, value and
                    ' index.
                    Dim ActivityConditionDayView As Janus.Windows.Schedule.ScheduleFormatCondition = New Janus.Windows.Schedule.ScheduleFormatCondition(Schedule1.Fields("ico_TypeName"), Janus.Windows.Schedule.ConditionOperator.Equal, ActivityType.Name)
                    ActivityConditionDayView.ImageIndex1 = ImageListAppointments.Images.Count - 1
                    ScheduleDayView.FormatConditions.Add(ActivityConditionDayView)
                    If Timeline IsNot Nothing Then
                        ' The timeline condition has a single ImageIndex, so type, invitation and
                        ' flag icons all go through that one property there rather than through
                        ' numbered slots.
                        Dim ActivityConditionTimeLine As Janus.Windows.TimeLine.TimeLineFormatCondition = New Janus.Windows.TimeLine.TimeLineFormatCondition(Timeline.Fields("ico_TypeName"), Janus.Windows.TimeLine.ConditionOperator.Equal, ActivityType.Name)
                        ActivityConditionTimeLine.ImageIndex = ImageListAppointments.Images.Count - 1
                        Timeline.FormatConditions.Add(ActivityConditionTimeLine)
                    End If
                Next
            End If

            'Invitation icon part
            If PreferencesCVP.GetValue("Schedule.DisplayIconsInvitations") = "TRUE" Then
                'Load invitation Icon verify invitation color
                'that are similar to those depicted in Outlook.
                'Green Signal HelpIcon.
                ImageListAppointments.Images.Add(Images.GetEmbeddedBitmap("Appointment_InvitationGreenCircle.bmp"))
                ' Invitation states take the second image slot. Six bitmaps are appended in this
                ' order: Green, GreenRed, GreenYellow, Yellow, YellowRed, Red. Each state's
                ' conditions match ico_Invitation to that exact string, so any other value gets no
                ' invitation icon.
                Dim ico_InvitationGreen As Janus.Windows.Schedule.ScheduleFormatCondition = New Janus.Windows.Schedule.ScheduleFormatCondition(Schedule1.Fields("ico_Invitation"), Janus.Windows.Schedule.ConditionOperator.Equal, "Green")
                ' Example: if activity types left 8 images in the list, the green bitmap is index
                ' 8, and the next five states take 9 through 13.
                ico_InvitationGreen.ImageIndex2 = ImageListAppointments.Images.Count - 1
                Schedule1.FormatConditions.Add(ico_InvitationGreen)

                Dim ico_InvitationGreenSchedileDayView As Janus.Windows.Schedule.ScheduleFormatCondition = New Janus.Windows.Schedule.ScheduleFormatCondition(Schedule1.Fields("ico_Invitation"), Janus.Windows.Schedule.ConditionOperator.Equal, "Green")
                ico_InvitationGreenSchedileDayView.ImageIndex2 = ImageListAppointments.Images.Count - 1
                ScheduleDayView.FormatConditions.Add(ico_InvitationGreenSchedileDayView)

                If Timeline IsNot Nothing Then
                    Dim ico_InvitationGreenTimeLine As Janus.Windows.TimeLine.TimeLineFormatCondition = New Janus.Windows.TimeLine.TimeLineFormatCondition(Timeline.Fields("ico_Invitation"), Janus.Windows.TimeLine.ConditionOperator.Equal, "Green")
                    ico_InvitationGreenTimeLine.ImageIndex = ImageListAppointments.Images.Count - 1
                    Timeline.FormatConditions.Add(ico_InvitationGreenTimeLine)
                End If

                'Green-Red Signal HelpIcon.
                ImageListAppointments.Images.Add(Images.GetEmbeddedBitmap("Appointment_InvitationGreenRedCircle.bmp"))
                ' Each following state repeats the same steps: append its bitmap, then build three
                ' conditions that take the new last index. Moving an Add after a condition would
                ' point that condition at the previous image.
                Dim ico_InvitationGreenRed As Janus.Windows.Schedule.ScheduleFormatCondition = New Janus.Windows.Schedule.ScheduleFormatCondition(Schedule1.Fields("ico_Invitation"), Janus.Windows.Schedule.ConditionOperator.Equal, "GreenRed")
                ico_InvitationGreenRed.ImageIndex2 = ImageListAppointments.Images.Count - 1
                Schedule1.FormatConditions.Add(ico_InvitationGreenRed)

                Dim ico_InvitationGreenRedSchedileDayView As Janus.Windows.Schedule.ScheduleFormatCondition = New Janus.Windows.Schedule.ScheduleFormatCondition(Schedule1.Fields("ico_Invitation"), Janus.Windows.Schedule.ConditionOperator.Equal, "GreenRed")
                ico_InvitationGreenRedSchedileDayView.ImageIndex2 = ImageListAppointments.Images.Count - 1
                ScheduleDayView.FormatConditions.Add(ico_InvitationGreenRedSchedileDayView)

                If Timeline IsNot Nothing Then
                    Dim ico_InvitationGreenRedTimeLine As Janus.Windows.TimeLine.TimeLineFormatCondition = New Janus.Windows.TimeLine.TimeLineFormatCondition(Timeline.Fields("ico_Invitation"), Janus.Windows.TimeLine.ConditionOperator.Equal, "GreenRed")
                    ico_InvitationGreenRedTimeLine.ImageIndex = ImageListAppointments.Images.Count - 1
                    Timeline.FormatConditions.Add(ico_InvitationGreenRedTimeLine)
                End If

                'Green-Yellow Signal HelpIcon.
                ImageListAppointments.Images.Add(Images.GetEmbeddedBitmap("Appointment_InvitationGreenYellowCircle.bmp"))
                Dim ico_InvitationGreenYellow As Janus.Windows.Schedule.ScheduleFormatCondition = New Janus.Windows.Schedule.ScheduleFormatCondition(Schedule1.Fields("ico_Invitation"), Janus.Windows.Schedule.ConditionOperator.Equal, "GreenYellow")
                ico_InvitationGreenYellow.ImageIndex2 = ImageListAppointments.Images.Count - 1
                Schedule1.FormatConditions.Add(ico_InvitationGreenYellow)

                Dim ico_InvitationGreenYellowSchedileDayView As Janus.Windows.Schedule.ScheduleFormatCondition = New Janus.Windows.Schedule.ScheduleFormatCondition(Schedule1.Fields("ico_Invitation"), Janus.Windows.Schedule.ConditionOperator.Equal, "GreenYellow")
                ico_InvitationGreenYellowSchedileDayView.ImageIndex2 = ImageListAppointments.Images.Count - 1
                ScheduleDayView.FormatConditions.Add(ico_InvitationGreenYellowSchedileDayView)

                If Timeline IsNot Nothing Then
                    Dim ico_InvitationGreenYellowTimeLine As Janus.Windows.TimeLine.TimeLineFormatCondition = New Janus.Windows.TimeLine.TimeLineFormatCondition(Timeline.Fields("ico_Invitation"), Janus.Windows.TimeLine.ConditionOperator.Equal, "GreenYellow")
                    ico_InvitationGreenYellowTimeLine.ImageIndex = ImageListAppointments.Images.Count - 1
                    Timeline.FormatConditions.Add(ico_InvitationGreenYellowTimeLine)
                End If

                'Yellow Circle Signal Zero HelpIcon(No Response).
                ImageListAppointments.Images.Add(Images.GetEmbeddedBitmap("Appointment_InvitationYellowCircle.bmp"))
                ' The Yellow state is matched like the others, by exact string on ico_Invitation.
                Dim ico_InvitationYellow As Janus.Windows.Schedule.ScheduleFormatCondition = New Janus.Windows.Schedule.ScheduleFormatCondition(Schedule1.Fields("ico_Invitation"), Janus.Windows.Schedule.ConditionOperator.Equal, "Yellow")
                ico_InvitationYellow.ImageIndex2 = ImageListAppointments.Images.Count - 1
                Schedule1.FormatConditions.Add(ico_InvitationYellow)

                Dim ico_InvitationYellowSchedileDayView As Janus.Windows.Schedule.ScheduleFormatCondition = New Janus.Windows.Schedule.ScheduleFormatCondition(Schedule1.Fields("ico_Invitation"), Janus.Windows.Schedule.ConditionOperator.Equal, "Yellow")
                ico_InvitationYellowSchedileDayView.ImageIndex2 = ImageListAppointments.Images.Count - 1
                ScheduleDayView.FormatConditions.Add(ico_InvitationYellowSchedileDayView)

                If Timeline IsNot Nothing Then
                    Dim ico_InvitationYellowTimeLine As Janus.Windows.TimeLine.TimeLineFormatCondition = New Janus.Windows.TimeLine.TimeLineFormatCondition(Timeline.Fields("ico_Invitation"), Janus.Windows.TimeLine.ConditionOperator.Equal, "Yellow")
                    ico_InvitationYellowTimeLine.ImageIndex = ImageListAppointments.Images.Count - 1
                    Timeline.FormatConditions.Add(ico_InvitationYellowTimeLine)
                End If

                'Yellow-Red Signal HelpIcon.
                ImageListAppointments.Images.Add(Images.GetEmbeddedBitmap("Appointment_InvitationYellowRedCircle.bmp"))
                Dim ico_InvitationYellowRed As Janus.Windows.Schedule.ScheduleFormatCondition = New Janus.Windows.Schedule.ScheduleFormatCondition(Schedule1.Fields("ico_Invitation"), Janus.Windows.Schedule.ConditionOperator.Equal, "YellowRed")
                ico_InvitationYellowRed.ImageIndex2 = ImageListAppointments.Images.Count - 1
                Schedule1.FormatConditions.Add(ico_InvitationYellowRed)

                Dim ico_InvitationYellowRedSchedileDayView As Janus.Windows.Schedule.ScheduleFormatCondition = New Janus.Windows.Schedule.ScheduleFormatCondition(Schedule1.Fields("ico_Invitation"), Janus.Windows.Schedule.ConditionOperator.Equal, "YellowRed")
                ico_InvitationYellowRedSchedileDayView.ImageIndex2 = ImageListAppointments.Images.Count - 1
                ScheduleDayView.FormatConditions.Add(ico_InvitationYellowRedSchedileDayView)

                If Timeline IsNot Nothing Then
                    Dim ico_InvitationYellowRedTimeLine As Janus.Windows.TimeLine.TimeLineFormatCondition = New Janus.Windows.TimeLine.TimeLineFormatCondition(Timeline.Fields("ico_Invitation"), Janus.Windows.TimeLine.ConditionOperator.Equal, "YellowRed")
                    ico_InvitationYellowRedTimeLine.ImageIndex = ImageListAppointments.Images.Count - 1
                    Timeline.FormatConditions.Add(ico_InvitationYellowRedTimeLine)
                End If

                'Red Signal HelpIcon.
                ImageListAppointments.Images.Add(Images.GetEmbeddedBitmap("Appointment_InvitationRedCircle.bmp"))
                Dim ico_InvitationRed As Janus.Windows.Schedule.ScheduleFormatCondition = New Janus.Windows.Schedule.ScheduleFormatCondition(Schedule1.Fields("ico_Invitation"), Janus.Windows.Schedule.ConditionOperator.Equal, "Red")
                ico_InvitationRed.ImageIndex2 = ImageListAppointments.Images.Count - 1
                Schedule1.FormatConditions.Add(ico_InvitationRed)

                Dim ico_InvitationRedSchedileDayView As Janus.Windows.Schedule.ScheduleFormatCondition = New Janus.Windows.Schedule.ScheduleFormatCondition(Schedule1.Fields("ico_Invitation"), Janus.Windows.Schedule.ConditionOperator.Equal, "Red")
                ico_InvitationRedSchedileDayView.ImageIndex2 = ImageListAppointments.Images.Count - 1
                ScheduleDayView.FormatConditions.Add(ico_InvitationRedSchedileDayView)

                If Timeline IsNot Nothing Then
                    Dim ico_InvitationRedTimeLine As Janus.Windows.TimeLine.TimeLineFormatCondition = New Janus.Windows.TimeLine.TimeLineFormatCondition(Timeline.Fields("ico_Invitation"), Janus.Windows.TimeLine.ConditionOperator.Equal, "Red")
                    ico_InvitationRedTimeLine.ImageIndex = ImageListAppointments.Images.Count - 1
                    Timeline.FormatConditions.Add(ico_InvitationRedTimeLine)
                End If
            End If

            'Preferences.System Settings Type checkboxes
            If PreferencesCVP.GetValue("Schedule.DisplayIconsSecondary") = "TRUE" Then
                'Load the HasDetails Icon.
                ImageListAppointments.Images.Add(Images.GetEmbeddedBitmap("Appointment_hasDetails.bmp"))
                ' The operator is NotIsNull, so the icon depends on ico_hasDetails holding any
                ' value, not on it equalling True. It uses the second slot, the same slot as the
                ' invitation icons.
                Dim ico_hasDetails As Janus.Windows.Schedule.ScheduleFormatCondition = New Janus.Windows.Schedule.ScheduleFormatCondition(Schedule1.Fields("ico_hasDetails"), Janus.Windows.Schedule.ConditionOperator.NotIsNull, True)
                ico_hasDetails.ImageIndex2 = ImageListAppointments.Images.Count - 1
                Schedule1.FormatConditions.Add(ico_hasDetails)

                Dim ico_hasDetailsDayView As Janus.Windows.Schedule.ScheduleFormatCondition = New Janus.Windows.Schedule.ScheduleFormatCondition(Schedule1.Fields("ico_hasDetails"), Janus.Windows.Schedule.ConditionOperator.NotIsNull, True)
                ico_hasDetailsDayView.ImageIndex2 = ImageListAppointments.Images.Count - 1
                ScheduleDayView.FormatConditions.Add(ico_hasDetailsDayView)

                If Timeline IsNot Nothing Then
                    Dim ico_hasDetailsTimeLine As Janus.Windows.TimeLine.TimeLineFormatCondition = New Janus.Windows.TimeLine.TimeLineFormatCondition(Timeline.Fields("ico_hasDetails"), Janus.Windows.TimeLine.ConditionOperator.NotIsNull, True)
                    ico_hasDetailsTimeLine.ImageIndex = ImageListAppointments.Images.Count - 1
                    Timeline.FormatConditions.Add(ico_hasDetailsTimeLine)
                End If

                'Load isRecurring Event Icon
                ImageListAppointments.Images.Add(Images.GetEmbeddedBitmap("Appointment_isRecurring.bmp"))
                ' Recurring and alarmed icons both use the third image slot, and private uses the
                ' fourth. These conditions compare the field with Boolean True.
                Dim ico_isrecurringevent As Janus.Windows.Schedule.ScheduleFormatCondition = New Janus.Windows.Schedule.ScheduleFormatCondition(Schedule1.Fields("ico_IsRecurringEvent"), Janus.Windows.Schedule.ConditionOperator.Equal, True)
                ico_isrecurringevent.ImageIndex3 = ImageListAppointments.Images.Count - 1
                Schedule1.FormatConditions.Add(ico_isrecurringevent)

                Dim ico_isrecurringeventDayView As Janus.Windows.Schedule.ScheduleFormatCondition = New Janus.Windows.Schedule.ScheduleFormatCondition(Schedule1.Fields("ico_IsRecurringEvent"), Janus.Windows.Schedule.ConditionOperator.Equal, True)
                ico_isrecurringeventDayView.ImageIndex3 = ImageListAppointments.Images.Count - 1
                ScheduleDayView.FormatConditions.Add(ico_isrecurringeventDayView)

                If Timeline IsNot Nothing Then
                    Dim ico_isrecurringeventTimeLine As Janus.Windows.TimeLine.TimeLineFormatCondition = New Janus.Windows.TimeLine.TimeLineFormatCondition(Timeline.Fields("ico_IsRecurringEvent"), Janus.Windows.TimeLine.ConditionOperator.Equal, True)
                    ico_isrecurringeventTimeLine.ImageIndex = ImageListAppointments.Images.Count - 1
                    Timeline.FormatConditions.Add(ico_isrecurringeventTimeLine)
                End If

                'Load the Alarm Icon.
                ImageListAppointments.Images.Add(Images.GetEmbeddedBitmap("Appointment_isAlarmed.bmp"))
                ' The alarm icon shares ImageIndex3 with the recurring icon, but its own condition
                ' object and image index keep the two apart.
                Dim ico_isAlarmed As Janus.Windows.Schedule.ScheduleFormatCondition = New Janus.Windows.Schedule.ScheduleFormatCondition(Schedule1.Fields("ico_IsAlarmed"), Janus.Windows.Schedule.ConditionOperator.Equal, True)
                ico_isAlarmed.ImageIndex3 = ImageListAppointments.Images.Count - 1
                Schedule1.FormatConditions.Add(ico_isAlarmed)

                Dim ico_isAlarmedDayView As Janus.Windows.Schedule.ScheduleFormatCondition = New Janus.Windows.Schedule.ScheduleFormatCondition(Schedule1.Fields("ico_IsAlarmed"), Janus.Windows.Schedule.ConditionOperator.Equal, True)
                ico_isAlarmedDayView.ImageIndex3 = ImageListAppointments.Images.Count - 1
                ScheduleDayView.FormatConditions.Add(ico_isAlarmedDayView)

                If Timeline IsNot Nothing Then
                    Dim ico_isAlarmedTimeLine As Janus.Windows.TimeLine.TimeLineFormatCondition = New Janus.Windows.TimeLine.TimeLineFormatCondition(Timeline.Fields("ico_IsAlarmed"), Janus.Windows.TimeLine.ConditionOperator.Equal, True)
                    ico_isAlarmedTimeLine.ImageIndex = ImageListAppointments.Images.Count - 1
                    Timeline.FormatConditions.Add(ico_isAlarmedTimeLine)
                End If

                'Load the IsPrivate Icon.
                ImageListAppointments.Images.Add(Images.GetEmbeddedBitmap("Appointment_isPrivate.bmp"))
                ' Private is the last icon of the secondary group and uses the fourth slot, which
                ' the project-total icons below also use.
                Dim ico_isPrivate As Janus.Windows.Schedule.ScheduleFormatCondition = New Janus.Windows.Schedule.ScheduleFormatCondition(Schedule1.Fields("ico_IsPrivate"), Janus.Windows.Schedule.ConditionOperator.Equal, True)
                ico_isPrivate.ImageIndex4 = ImageListAppointments.Images.Count - 1
                Schedule1.FormatConditions.Add(ico_isPrivate)

                Dim ico_isPrivateDayView As Janus.Windows.Schedule.ScheduleFormatCondition = New Janus.Windows.Schedule.ScheduleFormatCondition(Schedule1.Fields("ico_IsPrivate"), Janus.Windows.Schedule.ConditionOperator.Equal, True)
                ico_isPrivateDayView.ImageIndex4 = ImageListAppointments.Images.Count - 1
                ScheduleDayView.FormatConditions.Add(ico_isPrivateDayView)

                If Timeline IsNot Nothing Then
                    Dim ico_isPrivateTimeLine As Janus.Windows.TimeLine.TimeLineFormatCondition = New Janus.Windows.TimeLine.TimeLineFormatCondition(Timeline.Fields("ico_IsPrivate"), Janus.Windows.TimeLine.ConditionOperator.Equal, True)
                    ico_isPrivateTimeLine.ImageIndex = ImageListAppointments.Images.Count - 1
                    Timeline.FormatConditions.Add(ico_isPrivateTimeLine)
                End If
            End If

            ' Gated separately from the secondary group. The series icon uses the third slot,
            ' shared with the recurring and alarmed icons.
            If PreferencesCVP.GetValue("Schedule.DisplayIconsActivitySeries") = "TRUE" Then
                'Load ActivitySeries Icon
                ImageListAppointments.Images.Add(Images.GetEmbeddedBitmap("Appointment_ActivitySeries.bmp"))
                Dim ico_isactivityseries As Janus.Windows.Schedule.ScheduleFormatCondition = New Janus.Windows.Schedule.ScheduleFormatCondition(Schedule1.Fields("ico_ActivitySeries"), Janus.Windows.Schedule.ConditionOperator.Equal, True)
                ico_isactivityseries.ImageIndex3 = ImageListAppointments.Images.Count - 1
                Schedule1.FormatConditions.Add(ico_isactivityseries)

                Dim ico_isactivityseriesDayView As Janus.Windows.Schedule.ScheduleFormatCondition = New Janus.Windows.Schedule.ScheduleFormatCondition(Schedule1.Fields("ico_ActivitySeries"), Janus.Windows.Schedule.ConditionOperator.Equal, True)
                ico_isactivityseriesDayView.ImageIndex3 = ImageListAppointments.Images.Count - 1
                ScheduleDayView.FormatConditions.Add(ico_isactivityseriesDayView)

                If Timeline IsNot Nothing Then
                    Dim ico_isactivityseriesTimeLine As Janus.Windows.TimeLine.TimeLineFormatCondition = New Janus.Windows.TimeLine.TimeLineFormatCondition(Timeline.Fields("ico_ActivitySeries"), Janus.Windows.TimeLine.ConditionOperator.Equal, True)
                    ico_isactivityseriesTimeLine.ImageIndex = ImageListAppointments.Images.Count - 1
                    Timeline.FormatConditions.Add(ico_isactivityseriesTimeLine)
                End If

            End If

            'Load the DisplayIconProjectTotals Icon.
            If PreferencesCVP.GetValue("Schedule.DisplayIconProjectTotals") = "TRUE" Then
                ' The project icon comes from EntityManagerProjectBitmap when that is set.
                ' Otherwise the embedded bitmap is used, so an image is always added here.
                Dim CalendarItemIcon As System.Drawing.Bitmap = Nothing
                CalendarItemIcon = Me.EntityManagerProjectBitmap

                If CalendarItemIcon Is Nothing Then
                    CalendarItemIcon = Images.GetEmbeddedBitmap("Appointment_ProjectTotals.bmp")
                End If

                ImageListAppointments.Images.Add(CalendarItemIcon)

                ' Applies when ico_ProjectTotals equals True, using the fourth slot.
                Dim ico_DisplayIconProjectTotals As Janus.Windows.Schedule.ScheduleFormatCondition = New Janus.Windows.Schedule.ScheduleFormatCondition(Schedule1.Fields("ico_ProjectTotals"), Janus.Windows.Schedule.ConditionOperator.Equal, True)
                ico_DisplayIconProjectTotals.ImageIndex4 = ImageListAppointments.Images.Count - 1
                Schedule1.FormatConditions.Add(ico_DisplayIconProjectTotals)

                Dim ico_DisplayIconProjectTotalsDayView As Janus.Windows.Schedule.ScheduleFormatCondition = New Janus.Windows.Schedule.ScheduleFormatCondition(Schedule1.Fields("ico_ProjectTotals"), Janus.Windows.Schedule.ConditionOperator.Equal, True)
                ico_DisplayIconProjectTotalsDayView.ImageIndex4 = ImageListAppointments.Images.Count - 1
                ScheduleDayView.FormatConditions.Add(ico_DisplayIconProjectTotalsDayView)

                If Timeline IsNot Nothing Then
                    Dim ico_DisplayIconProjectTotalsTimeLine As Janus.Windows.TimeLine.TimeLineFormatCondition = New Janus.Windows.TimeLine.TimeLineFormatCondition(Timeline.Fields("ico_ProjectTotals"), Janus.Windows.TimeLine.ConditionOperator.Equal, True)
                    ico_DisplayIconProjectTotalsTimeLine.ImageIndex = ImageListAppointments.Images.Count - 1
                    Timeline.FormatConditions.Add(ico_DisplayIconProjectTotalsTimeLine)
                End If


                'Add the Formatting for the other Modules
                For Each TotalRow As Gallanex.Common.Classes.ModuleOptions.AvailViewsRow In Me.AvailViewsDataTable.Rows
                    ' Only rows with CalendarSwitch set get an icon. Each such row appends its own
                    ' image-list entry, using the same bitmap choice as above, so two enabled rows
                    ' add two images and six conditions at most.
                    If TotalRow.CalendarSwitch Then
                        Dim CalendarItemIcon2 As System.Drawing.Bitmap = Nothing
                        CalendarItemIcon2 = Me.EntityManagerProjectBitmap

                        If CalendarItemIcon2 Is Nothing Then
                            CalendarItemIcon2 = Images.GetEmbeddedBitmap("Appointment_ProjectTotals.bmp")
                        End If

                        ImageListAppointments.Images.Add(CalendarItemIcon2)

                        ' Instead of a flag field, these conditions match EntityManagerName
                        ' against the row's ViewCustomTableName, so items from that module get the
                        ' project icon in the fourth slot.
                        Dim ico_CustomCalendarItemsProjectTotals As Janus.Windows.Schedule.ScheduleFormatCondition = New Janus.Windows.Schedule.ScheduleFormatCondition(Schedule1.Fields("EntityManagerName"), Janus.Windows.Schedule.ConditionOperator.Equal, TotalRow.ViewCustomTableName)
                        ico_CustomCalendarItemsProjectTotals.ImageIndex4 = ImageListAppointments.Images.Count - 1
                        Schedule1.FormatConditions.Add(ico_CustomCalendarItemsProjectTotals)

                        Dim ico_CustomCalendarItemsProjectTotalsDayView As Janus.Windows.Schedule.ScheduleFormatCondition = New Janus.Windows.Schedule.ScheduleFormatCondition(Schedule1.Fields("EntityManagerName"), Janus.Windows.Schedule.ConditionOperator.Equal, TotalRow.ViewCustomTableName)
                        ico_CustomCalendarItemsProjectTotalsDayView.ImageIndex4 = ImageListAppointments.Images.Count - 1
                        ScheduleDayView.FormatConditions.Add(ico_CustomCalendarItemsProjectTotalsDayView)

                        If Timeline IsNot Nothing Then
                            Dim ico_CustomCalendarItemsProjectTotalsTimeLine As Janus.Windows.TimeLine.TimeLineFormatCondition = New Janus.Windows.TimeLine.TimeLineFormatCondition(Timeline.Fields("EntityManagerName"), Janus.Windows.TimeLine.ConditionOperator.Equal, TotalRow.ViewCustomTableName)
                            ico_CustomCalendarItemsProjectTotalsTimeLine.ImageIndex = ImageListAppointments.Images.Count - 1
                            Timeline.FormatConditions.Add(ico_CustomCalendarItemsProjectTotalsTimeLine)
                        End If

                    End If
                Next


            End If

        Catch exception As Exception
            ' The exception is logged under the method name and not rethrown, so the caller
            ' carries on with whatever icons were already registered.
            LogError.Write(exception, "ApplyIconConditions")
        End Try
    End Sub

    ''' <summary>
    ''' Handles the view-mode button. From Schedule it switches to Timeline, and from any other mode
    ''' it returns to Schedule. In both cases the menu state is then refreshed from Schedule1.
    ''' </summary>
    Private Sub uiBtnToggleView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnViewMode.Click
        If ViewModeCurrent = ViewMode.Schedule Then
            setViewMode(ViewMode.Timeline)
        Else
            setViewMode(ViewMode.Schedule)
        End If
        SetMenuConditions(Me.Schedule1)
    End Sub
    ''' <summary>
    ''' Jumps the calendar to the current date.
    ''' </summary>
    Private Sub UibtnGotoToday_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UibtnGotoToday.Click
      Call Me.GoToToday()
    End Sub

    ''' <summary>
    ''' Maps the selected date-range row to a schedule mode. Both the short Key values built in
    ''' LoadXMLFile_DateRangeDefaults and the longer label forms are accepted. For example, Key
    ''' "WorkWeek" becomes "WORKWEEK" and selects ScheduleMode.WorkWeek. A key matching none of the
    ''' four changes nothing.
    ''' </summary>
    Private Sub GridEX_DateRange_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GridEX_DateRange.Click
        Try
            ' key is declared Object, so ToUpper and the string comparisons below are resolved
            ' late-bound at run time. With no selected row, SelectedItems(0) throws and the catch
            ' below only logs it.
            Dim key As Object = GridEX_DateRange.SelectedItems(0).GetRow.DataRow.key.toupper
            If key = "DAY" OrElse key = "DAY VIEW" Then
                setScheduleMode(ScheduleMode.DayView, False)
            ElseIf key = "WORKWEEK" OrElse key = "WORK WEEK VIEW" Then
                setScheduleMode(ScheduleMode.WorkWeek, False)
            ElseIf key = "WEEK" OrElse key = "WEEK VIEW" Then
                setScheduleMode(ScheduleMode.WeekView, False)
            ElseIf key = "MONTH" OrElse key = "MONTH VIEW" Then
                setScheduleMode(ScheduleMode.MonthView, False)
            End If
        Catch ex As Exception
            LogError.Write(ex, "GridEX_DateRange_Click")
        End Try
    End Sub
    ''' <summary>
    ''' Wired only through addhandlerGridEX_DateRange and removehandlerGridEX_DateRange, not through
    ''' Handles, so it runs only while attached. Unlike the Click handler, it also accepts TODAY and
    ''' jumps to the current date.
    ''' </summary>
    Private Sub GridEX_DateRange_SelectionChanged(ByVal sender As Object, ByVal e As EventArgs)
        Try
            ' As in the Click handler, the key is uppercased before it is compared, and both the
            ' Key values and the labels match.
            Dim key As Object = GridEX_DateRange.SelectedItems(0).GetRow.DataRow.key.toupper
            If key = "TODAY" Then
                GoToToday()
            ElseIf key = "DAY" OrElse key = "DAY VIEW" Then
                setScheduleMode(ScheduleMode.DayView, False)
            ElseIf key = "WORKWEEK" OrElse key = "WORK WEEK VIEW" Then
                setScheduleMode(ScheduleMode.WorkWeek, False)
            ElseIf key = "WEEK" OrElse key = "WEEK VIEW" Then
                setScheduleMode(ScheduleMode.WeekView, False)
            ElseIf key = "MONTH" OrElse key = "MONTH VIEW" Then
                setScheduleMode(ScheduleMode.MonthView, False)
            End If
        Catch ex As Exception
            LogError.Write(ex, "GridEX_DateRange_SelectionChanged")
        End Try
    End Sub
    ''' <summary>
    ''' Gives each record row an icon from ImgPanels, chosen by its Text cell compared in upper
    ''' case. Other row types are left alone. A text outside the five listed gets no image assigned
    ''' here.
    ''' </summary>
    Private Sub GridEX_DateRange_FormattingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEX_DateRange.FormattingRow
        Try
            If e.Row.RowType = Janus.Windows.GridEX.RowType.Record Then
                Select Case e.Row.Cells("Text").Text.ToUpper
                    Case "DAY VIEW"
                        e.Row.Cells("Text").Image = Me.ImgPanels.Images("DayView.bmp")
                    Case "WORK WEEK VIEW"
                        e.Row.Cells("Text").Image = Me.ImgPanels.Images("WorkWeekView.bmp")
                    Case "WEEK VIEW"
                        e.Row.Cells("Text").Image = Me.ImgPanels.Images("WeekView.bmp")
                    Case "MONTH VIEW"
                        e.Row.Cells("Text").Image = Me.ImgPanels.Images("MonthView.bmp")
                    Case "TIME LINE VIEW"
                        e.Row.Cells("Text").Image = Me.ImgPanels.Images("TimeLine.bmp")
                End Select
            End If
        Catch ex As Exception
            LogError.Write(ex, "GridEX_ColorRules_FormattingRow")
        End Try
    End Sub

#Region "Load grid with date ranges"
    ''' <summary>
    ''' Rebuilds the default rows, turns each into a grid item through GridExBase with Column2, and
    ''' collects the items in a new AryDatesRange. The grid is bound only while it has no data
    ''' source, so on a later call the existing binding is kept.
    ''' </summary>
    Private Sub BindDateRange(ByVal SetHandlerOnStartUp As Boolean)
        Try
            ' Must run before the loop, because it clears and refills the Rules table that the
            ' loop reads.
            Call Me.LoadXMLFile_DateRangeDefaults()
            Me.AryDatesRange = New ArrayList
            'Add the defaults for the CalendarShowDates mode
            For Each DataRowDateRange As DataRow In Me.oDSDateRange.Tables("Rules").Rows
                ' Each row gives one item, in the row order of the Rules table.
                Me.AryDatesRange.Add(GridExFunctions.GridExBase(Me.GridEX_DateRange, DataRowDateRange, 0, "Column2", Nothing))
            Next
            If Me.GridEX_DateRange.DataSource Is Nothing Then Me.GridEX_DateRange.SetDataBinding(Me.AryDatesRange, "")
            ' The handler is attached after the grid is bound, so the first row the binding
            ' selects does not switch the view.
            Call addhandlerGridEX_DateRange()
        Catch ex As Exception
            LogError.Write(ex, "BindDateRange")
        End Try
    End Sub
    ''' <summary>
    ''' Clears the Rules table of oDSDateRange and adds four rows built in code. Each row holds a
    ''' display label in Column2 and a Key that the selection handlers uppercase and compare, with
    ''' isEnabled False and SortID 2 to 5 in the order added.
    ''' </summary>
    Private Sub LoadXMLFile_DateRangeDefaults()
        Try
            ' Clearing first means repeated calls leave exactly four rows instead of accumulating
            ' duplicates.
            Me.oDSDateRange.Tables("Rules").Rows.Clear()
            Dim DRDateRange As DataRow = Me.oDSDateRange.Tables("Rules").NewRow

            DRDateRange("Column2") = "Day View"
            DRDateRange("isEnabled") = False
            DRDateRange("Key") = "Day"
            DRDateRange("SortID") = 2
            Me.oDSDateRange.Tables("Rules").Rows.Add(DRDateRange)

            DRDateRange = Me.oDSDateRange.Tables("Rules").NewRow
            DRDateRange("Column2") = "Work Week View"
            DRDateRange("isEnabled") = False
            DRDateRange("Key") = "WorkWeek"
            DRDateRange("SortID") = 3
            Me.oDSDateRange.Tables("Rules").Rows.Add(DRDateRange)

            DRDateRange = Me.oDSDateRange.Tables("Rules").NewRow
            DRDateRange("Column2") = "Week View"
            DRDateRange("isEnabled") = False
            DRDateRange("Key") = "Week"
            DRDateRange("SortID") = 4
            Me.oDSDateRange.Tables("Rules").Rows.Add(DRDateRange)

            DRDateRange = Me.oDSDateRange.Tables("Rules").NewRow
            DRDateRange("Column2") = "Month View"
            DRDateRange("isEnabled") = False
            DRDateRange("Key") = "Month"
            DRDateRange("SortID") = 5
            Me.oDSDateRange.Tables("Rules").Rows.Add(DRDateRange)
        Catch ex As Exception
            LogError.Write(ex, "LoadXMLFile_DateRangeDefaults")
        End Try
    End Sub
    ''' <summary>
    ''' Removing before adding keeps at most one subscription, so repeated calls from BindDateRange
    ''' do not make the handler run twice for one selection. RemoveHandler on a delegate that is not
    ''' attached does nothing.
    ''' </summary>
    Private Sub addhandlerGridEX_DateRange()
        RemoveHandler GridEX_DateRange.SelectionChanged, AddressOf GridEX_DateRange_SelectionChanged
        AddHandler GridEX_DateRange.SelectionChanged, AddressOf GridEX_DateRange_SelectionChanged
    End Sub
    ''' <summary>
    ''' While detached, selection changes in the date-range grid neither switch the schedule mode
    ''' nor go to today, until addhandlerGridEX_DateRange runs again.
    ''' </summary>
    Private Sub removehandlerGridEX_DateRange()
        RemoveHandler GridEX_DateRange.SelectionChanged, AddressOf GridEX_DateRange_SelectionChanged
    End Sub
#End Region
End Class
