' Builds the icon rules and the date-range picker for the calendar user control, and switches
' between its schedule and timeline modes. ApplyIconConditions reads display preferences and adds
' icons to the shared ImageListAppointments. For each icon it adds a matching format condition to
' Schedule1, ScheduleDayView and, when present, Timeline, so all three views show the same icon
' for the same field value. BindDateRange first has LoadXMLFile_DateRangeDefaults refill the
' "Rules" table of oDSDateRange, then wraps each row into AryDatesRange, binds the grid and
' attaches the SelectionChanged handler. The Click and SelectionChanged handlers upper-case the
' selected row's key and pass the matching ScheduleMode to setScheduleMode.
Imports Act.Framework.ActFramework
Imports Act.Framework.Activities
Imports Act.Framework.Calendar
Imports Act.Framework.Calendar.Table
Imports DevExpress.XtraEditors
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Classes.ModuleOptions
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.GridEx.GridExFunctions
Imports Gallanex.Common.Toolkit
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.ImportExport
Imports Janus.Windows.GridEX
Imports Janus.Windows.Schedule
Imports Janus.Windows.TimeLine
Imports Microsoft.Win32.TaskScheduler

Partial Public Class UsrViewCalendar
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Adds icons to the image lists and format conditions to the schedule and timeline views, one
    ''' group per enabled preference. Every icon is added to ImageListAppointments, then its index
    ''' is read back as Images.Count - 1, so each Add must come before the index is read. Nothing is
    ''' cleared first: each call appends more images and conditions to the lists already there.
    ''' </summary>
    Private Sub ApplyIconConditions()
        Try
            ' Both schedule controls and the timeline share one image list, so one index names the
            ' same bitmap in every view.
            Me.Schedule1.ImageList = Me.ImageListAppointments
            Me.ScheduleDayView.ImageList = Me.ImageListAppointments
            ' Timeline can be Nothing, and every timeline step below is guarded by this same
            ' check.
            If Me.Timeline IsNot Nothing Then
                Timeline.SetImageList(Me.ImageListAppointments)
            End If
            ' A group of icons is turned on only when its preference value is exactly the string
            ' "TRUE".
            If Me.PreferencesCVP.GetValue("Schedule.DisplayIconsType") = "TRUE" Then
                'IMAGELIST_Appointments
                For Each at As ActivityType In Me.HostFramework.Activities.GetActivityTypes(False)
                    ' Each activity type's image is stored under the type's name. Its index is the
                    ' position it lands at: if the list holds 3 images, this Add makes Count 4 and
                    ' the conditions below use index 3.
                    Me.ImageListAppointments.Images.Add(at.Name, at.Image)
                    ' Matches appointments whose ico_TypeName field equals this type's name and
                    ' puts the type icon in image slot 1.
                    Dim fc1 As New ScheduleFormatCondition(Me.Schedule1.Fields("ico_TypeName"), Janus.Windows.Schedule.ConditionOperator.Equal, at.Name)
                    fc1.ImageIndex1 = Me.ImageListAppointments.Images.Count - 1
                    Me.Schedule1.FormatConditions.Add(fc1)

                    ' Each view gets its own condition object built with the same field, operator,
                    ' value and image index.
                    Dim fc2 As New ScheduleFormatCondition(Me.Schedule1.Fields("ico_TypeName"), Janus.Windows.Schedule.ConditionOperator.Equal, at.Name)
                    fc2.ImageIndex1 = Me.ImageListAppointments.Images.Count - 1
                    Me.ScheduleDayView.FormatConditions.Add(fc2)
                    If Me.Timeline IsNot Nothing Then
                        Dim fc3 As New Janus.Windows.TimeLine.TimeLineFormatCondition(Timeline.Fields("ico_TypeName"), Janus.Windows.TimeLine.ConditionOperator.Equal, at.Name)
                        ' The timeline condition has a single ImageIndex rather than numbered
                        ' slots, so the icon index is assigned there.
                        fc3.ImageIndex = Me.ImageListAppointments.Images.Count - 1
                        Timeline.FormatConditions.Add(fc3)
                    End If
                Next

            End If
            ' The invitation group adds six circle bitmaps in a fixed order: Green, GreenRed,
            ' GreenYellow, Yellow, YellowRed, Red. Each one maps the matching ico_Invitation
            ' string to image slot 2.
            If Me.PreferencesCVP.GetValue("Schedule.DisplayIconsInvitations") = "TRUE" Then
                'INVITATIONAS - Green
                Me.ImageListAppointments.Images.Add(Images.GetEmbeddedBitmap("Appointment_InvitationGreenCircle.bmp"))
                ' The value compared is the literal string stored in ico_Invitation. A value
                ' outside the six listed gets no invitation icon.
                Dim fcGreen As New ScheduleFormatCondition(Me.Schedule1.Fields("ico_Invitation"), Janus.Windows.Schedule.ConditionOperator.Equal, "Green")
                ' Count - 1 is read right after this group's Add, so it points at the green circle
                ' and not at an earlier image.
                fcGreen.ImageIndex2 = Me.ImageListAppointments.Images.Count - 1
                Me.Schedule1.FormatConditions.Add(fcGreen)
                Dim fcGreen2 As New ScheduleFormatCondition(Me.Schedule1.Fields("ico_Invitation"), Janus.Windows.Schedule.ConditionOperator.Equal, "Green")
                fcGreen2.ImageIndex2 = Me.ImageListAppointments.Images.Count - 1
                Me.ScheduleDayView.FormatConditions.Add(fcGreen2)
                If Me.Timeline IsNot Nothing Then
                    Dim fcGreen3 As New Janus.Windows.TimeLine.TimeLineFormatCondition(Timeline.Fields("ico_Invitation"), Janus.Windows.TimeLine.ConditionOperator.Equal, "Green")
                    fcGreen3.ImageIndex = Me.ImageListAppointments.Images.Count - 1
                    Timeline.FormatConditions.Add(fcGreen3)
                End If
                ' Each further circle repeats the same pattern: add the bitmap, then bind its new
                ' last index to one ico_Invitation value in all three views.
                Me.ImageListAppointments.Images.Add(Images.GetEmbeddedBitmap("Appointment_InvitationGreenRedCircle.bmp"))
                Dim fcGreenRed As New ScheduleFormatCondition(Me.Schedule1.Fields("ico_Invitation"), Janus.Windows.Schedule.ConditionOperator.Equal, "GreenRed")
                fcGreenRed.ImageIndex2 = Me.ImageListAppointments.Images.Count - 1
                Me.Schedule1.FormatConditions.Add(fcGreenRed)
                Dim fcGreenRed2 As New ScheduleFormatCondition(Me.Schedule1.Fields("ico_Invitation"), Janus.Windows.Schedule.ConditionOperator.Equal, "GreenRed")
                fcGreenRed2.ImageIndex2 = Me.ImageListAppointments.Images.Count - 1
                Me.ScheduleDayView.FormatConditions.Add(fcGreenRed2)
                If Me.Timeline IsNot Nothing Then
                    Dim fcGreenRed3 As New Janus.Windows.TimeLine.TimeLineFormatCondition(Timeline.Fields("ico_Invitation"), Janus.Windows.TimeLine.ConditionOperator.Equal, "GreenRed")
                    fcGreenRed3.ImageIndex = Me.ImageListAppointments.Images.Count - 1
                    Timeline.FormatConditions.Add(fcGreenRed3)
                End If
                Me.ImageListAppointments.Images.Add(Images.GetEmbeddedBitmap("Appointment_InvitationGreenYellowCircle.bmp"))
                Dim fcGreenYellow As New ScheduleFormatCondition(Me.Schedule1.Fields("ico_Invitation"), Janus.Windows.Schedule.ConditionOperator.Equal, "GreenYellow")
                fcGreenYellow.ImageIndex2 = Me.ImageListAppointments.Images.Count - 1
                Me.Schedule1.FormatConditions.Add(fcGreenYellow)
                Dim fcGreenYellow2 As New ScheduleFormatCondition(Me.Schedule1.Fields("ico_Invitation"), Janus.Windows.Schedule.ConditionOperator.Equal, "GreenYellow")
                fcGreenYellow2.ImageIndex2 = Me.ImageListAppointments.Images.Count - 1
                Me.ScheduleDayView.FormatConditions.Add(fcGreenYellow2)
                If Me.Timeline IsNot Nothing Then
                    Dim fcGreenyellow3 As New Janus.Windows.TimeLine.TimeLineFormatCondition(Timeline.Fields("ico_Invitation"), Janus.Windows.TimeLine.ConditionOperator.Equal, "GreenYellow")
                    fcGreenyellow3.ImageIndex = Me.ImageListAppointments.Images.Count - 1
                    Timeline.FormatConditions.Add(fcGreenyellow3)
                End If
                Me.ImageListAppointments.Images.Add(Images.GetEmbeddedBitmap("Appointment_InvitationYellowCircle.bmp"))
                Dim fcYellow As New ScheduleFormatCondition(Me.Schedule1.Fields("ico_Invitation"), Janus.Windows.Schedule.ConditionOperator.Equal, "Yellow")
                fcYellow.ImageIndex2 = Me.ImageListAppointments.Images.Count - 1
                Me.Schedule1.FormatConditions.Add(fcYellow)
                Dim fcYellow2 As New ScheduleFormatCondition(Me.Schedule1.Fields("ico_Invitation"), Janus.Windows.Schedule.ConditionOperator.Equal, "Yellow")
                fcYellow2.ImageIndex2 = Me.ImageListAppointments.Images.Count - 1
                Me.ScheduleDayView.FormatConditions.Add(fcYellow2)
                If Me.Timeline IsNot Nothing Then
                    Dim fcyellow3 As New Janus.Windows.TimeLine.TimeLineFormatCondition(Timeline.Fields("ico_Invitation"), Janus.Windows.TimeLine.ConditionOperator.Equal, "Yellow")
                    fcyellow3.ImageIndex = Me.ImageListAppointments.Images.Count - 1
                    Timeline.FormatConditions.Add(fcyellow3)
                End If
                Me.ImageListAppointments.Images.Add(Images.GetEmbeddedBitmap("Appointment_InvitationYellowRedCircle.bmp"))
                Dim fcYellowRed As New ScheduleFormatCondition(Me.Schedule1.Fields("ico_Invitation"), Janus.Windows.Schedule.ConditionOperator.Equal, "YellowRed")
                fcYellowRed.ImageIndex2 = Me.ImageListAppointments.Images.Count - 1
                Me.Schedule1.FormatConditions.Add(fcYellowRed)
                Dim fcYellowRed2 As New ScheduleFormatCondition(Me.Schedule1.Fields("ico_Invitation"), Janus.Windows.Schedule.ConditionOperator.Equal, "YellowRed")
                fcYellowRed2.ImageIndex2 = Me.ImageListAppointments.Images.Count - 1
                Me.ScheduleDayView.FormatConditions.Add(fcYellowRed2)
                If Me.Timeline IsNot Nothing Then
                    Dim fcyellowred3 As New Janus.Windows.TimeLine.TimeLineFormatCondition(Timeline.Fields("ico_Invitation"), Janus.Windows.TimeLine.ConditionOperator.Equal, "YellowRed")
                    fcyellowred3.ImageIndex = Me.ImageListAppointments.Images.Count - 1
                    Timeline.FormatConditions.Add(fcyellowred3)
                End If
                ' Red is the last invitation icon, so after this group the list has grown by six
                ' images.
                Me.ImageListAppointments.Images.Add(Images.GetEmbeddedBitmap("Appointment_InvitationRedCircle.bmp"))
                Dim fcRed As New ScheduleFormatCondition(Me.Schedule1.Fields("ico_Invitation"), Janus.Windows.Schedule.ConditionOperator.Equal, "Red")
                fcRed.ImageIndex2 = Me.ImageListAppointments.Images.Count - 1
                Me.Schedule1.FormatConditions.Add(fcRed)
                Dim fcRed2 As New ScheduleFormatCondition(Me.Schedule1.Fields("ico_Invitation"), Janus.Windows.Schedule.ConditionOperator.Equal, "Red")
                fcRed2.ImageIndex2 = Me.ImageListAppointments.Images.Count - 1
                Me.ScheduleDayView.FormatConditions.Add(fcRed2)
                If Me.Timeline IsNot Nothing Then
                    Dim fcred3 As New Janus.Windows.TimeLine.TimeLineFormatCondition(Timeline.Fields("ico_Invitation"), Janus.Windows.TimeLine.ConditionOperator.Equal, "Red")
                    fcred3.ImageIndex = Me.ImageListAppointments.Images.Count - 1
                    Timeline.FormatConditions.Add(fcred3)
                End If
            End If
            ' The secondary group adds four icons, one each for details, recurring, alarmed and
            ' private, each with its own field.
            If Me.PreferencesCVP.GetValue("Schedule.DisplayIconsSecondary") = "TRUE" Then
                Me.ImageListAppointments.Images.Add(Images.GetEmbeddedBitmap("Appointment_hasDetails.bmp"))
                ' This condition uses operator value 15, cast from an integer, unlike the Equal
                ' used by the other conditions. It compares ico_hasDetails with True and sets
                ' image slot 2, the same slot the invitation icons use.
                Dim fcHasDetails As New ScheduleFormatCondition(Me.Schedule1.Fields("ico_hasDetails"), CType(15, Janus.Windows.Schedule.ConditionOperator), True)
                fcHasDetails.ImageIndex2 = Me.ImageListAppointments.Images.Count - 1
                Me.Schedule1.FormatConditions.Add(fcHasDetails)
                Dim fcHasDetails2 As New ScheduleFormatCondition(Me.Schedule1.Fields("ico_hasDetails"), CType(15, Janus.Windows.Schedule.ConditionOperator), True)
                fcHasDetails2.ImageIndex2 = Me.ImageListAppointments.Images.Count - 1
                Me.ScheduleDayView.FormatConditions.Add(fcHasDetails2)
                If Me.Timeline IsNot Nothing Then
                    Dim fcHasDetails3 As New Janus.Windows.TimeLine.TimeLineFormatCondition(Timeline.Fields("ico_hasDetails"), CType(15, Janus.Windows.TimeLine.ConditionOperator), True)
                    fcHasDetails3.ImageIndex = Me.ImageListAppointments.Images.Count - 1
                    Timeline.FormatConditions.Add(fcHasDetails3)
                End If


                ' Recurring and alarmed icons both go into image slot 3.
                Me.ImageListAppointments.Images.Add(Images.GetEmbeddedBitmap("Appointment_isRecurring.bmp"))
                Dim fcIsRecurring As New ScheduleFormatCondition(Me.Schedule1.Fields("ico_IsRecurringEvent"), Janus.Windows.Schedule.ConditionOperator.Equal, True)
                fcIsRecurring.ImageIndex3 = Me.ImageListAppointments.Images.Count - 1
                Me.Schedule1.FormatConditions.Add(fcIsRecurring)
                Dim fcIsRecurring2 As New ScheduleFormatCondition(Me.Schedule1.Fields("ico_IsRecurringEvent"), Janus.Windows.Schedule.ConditionOperator.Equal, True)
                fcIsRecurring2.ImageIndex3 = Me.ImageListAppointments.Images.Count - 1
                Me.ScheduleDayView.FormatConditions.Add(fcIsRecurring2)
                If Me.Timeline IsNot Nothing Then
                    Dim fcIsRecurring3 As New Janus.Windows.TimeLine.TimeLineFormatCondition(Timeline.Fields("ico_IsRecurringEvent"), Janus.Windows.TimeLine.ConditionOperator.Equal, True)
                    fcIsRecurring3.ImageIndex = Me.ImageListAppointments.Images.Count - 1
                    Timeline.FormatConditions.Add(fcIsRecurring3)
                End If

                ' Alarmed shares slot 3 with recurring, so both conditions target the same icon
                ' position.
                Me.ImageListAppointments.Images.Add(Images.GetEmbeddedBitmap("Appointment_isAlarmed.bmp"))
                Dim fcIsAlarmed As New ScheduleFormatCondition(Me.Schedule1.Fields("ico_IsAlarmed"), Janus.Windows.Schedule.ConditionOperator.Equal, True)
                fcIsAlarmed.ImageIndex3 = Me.ImageListAppointments.Images.Count - 1
                Me.Schedule1.FormatConditions.Add(fcIsAlarmed)
                Dim fcIsAlarmed2 As New ScheduleFormatCondition(Me.Schedule1.Fields("ico_IsAlarmed"), Janus.Windows.Schedule.ConditionOperator.Equal, True)
                fcIsAlarmed2.ImageIndex3 = Me.ImageListAppointments.Images.Count - 1
                Me.ScheduleDayView.FormatConditions.Add(fcIsAlarmed2)
                If Me.Timeline IsNot Nothing Then
                    Dim fsIsAlarmed3 As New Janus.Windows.TimeLine.TimeLineFormatCondition(Timeline.Fields("ico_IsAlarmed"), Janus.Windows.TimeLine.ConditionOperator.Equal, True)
                    fsIsAlarmed3.ImageIndex = Me.ImageListAppointments.Images.Count - 1
                    Timeline.FormatConditions.Add(fsIsAlarmed3)
                End If

                ' The private icon uses slot 4, the same slot the project-totals icons use further
                ' down.
                Me.ImageListAppointments.Images.Add(Images.GetEmbeddedBitmap("Appointment_isPrivate.bmp"))
                Dim fcIsPrivate As New ScheduleFormatCondition(Me.Schedule1.Fields("ico_IsPrivate"), Janus.Windows.Schedule.ConditionOperator.Equal, True)
                fcIsPrivate.ImageIndex4 = Me.ImageListAppointments.Images.Count - 1
                Me.Schedule1.FormatConditions.Add(fcIsPrivate)
                Dim fcIsPrivate2 As New ScheduleFormatCondition(Me.Schedule1.Fields("ico_IsPrivate"), Janus.Windows.Schedule.ConditionOperator.Equal, True)
                fcIsPrivate2.ImageIndex4 = Me.ImageListAppointments.Images.Count - 1
                Me.ScheduleDayView.FormatConditions.Add(fcIsPrivate2)
                If Me.Timeline IsNot Nothing Then
                    Dim fcIsPrivate3 As New Janus.Windows.TimeLine.TimeLineFormatCondition(Timeline.Fields("ico_IsPrivate"), Janus.Windows.TimeLine.ConditionOperator.Equal, True)
                    fcIsPrivate3.ImageIndex = Me.ImageListAppointments.Images.Count - 1
                    Timeline.FormatConditions.Add(fcIsPrivate3)
                End If
            End If
            ' One icon for ico_ActivitySeries being True, put into slot 3 like the recurring and
            ' alarmed icons.
            If Me.PreferencesCVP.GetValue("Schedule.DisplayIconsActivitySeries") = "TRUE" Then
                'IMAGELIST_Appointments
                Me.ImageListAppointments.Images.Add(Images.GetEmbeddedBitmap("Appointment_ActivitySeries.bmp"))
                Dim fcRecurring As New ScheduleFormatCondition(Me.Schedule1.Fields("ico_ActivitySeries"), Janus.Windows.Schedule.ConditionOperator.Equal, True)
                fcRecurring.ImageIndex3 = Me.ImageListAppointments.Images.Count - 1
                Me.Schedule1.FormatConditions.Add(fcRecurring)
                Dim fcRecurring2 As New ScheduleFormatCondition(Me.Schedule1.Fields("ico_ActivitySeries"), Janus.Windows.Schedule.ConditionOperator.Equal, True)
                fcRecurring2.ImageIndex3 = Me.ImageListAppointments.Images.Count - 1
                Me.ScheduleDayView.FormatConditions.Add(fcRecurring2)
                If Me.Timeline IsNot Nothing Then
                    Dim fcRecurring3 As New Janus.Windows.TimeLine.TimeLineFormatCondition(Timeline.Fields("ico_ActivitySeries"), Janus.Windows.TimeLine.ConditionOperator.Equal, True)
                    fcRecurring3.ImageIndex = Me.ImageListAppointments.Images.Count - 1
                    Timeline.FormatConditions.Add(fcRecurring3)
                End If

            End If
            ' The project-totals group adds one icon for the ico_ProjectTotals flag, and then one
            ' more for each calendar-enabled view row.
            If Me.PreferencesCVP.GetValue("Schedule.DisplayIconProjectTotals") = "TRUE" Then
                'IMAGELIST_Appointments
                Dim bm As Bitmap = Nothing
                ' A project bitmap kept by the control is used when it is set. Otherwise the
                ' embedded default bitmap is loaded instead.
                bm = EntityManagerProjectBitmap
                If bm Is Nothing Then
                    bm = Images.GetEmbeddedBitmap("Appointment_ProjectTotals.bmp")
                End If
                ' The bitmap is added before Count - 1 is read, so the conditions below refer to
                ' this image.
                Me.ImageListAppointments.Images.Add(bm)
                'Display Project Total Count in schedule views
                Dim fcProjectTotals As New ScheduleFormatCondition(Me.Schedule1.Fields("ico_ProjectTotals"), Janus.Windows.Schedule.ConditionOperator.Equal, True)
                ' Slot 4 again, shared with the private icon.
                fcProjectTotals.ImageIndex4 = Me.ImageListAppointments.Images.Count - 1
                Me.Schedule1.FormatConditions.Add(fcProjectTotals)

                Dim fcProjectTotals2 As New ScheduleFormatCondition(Me.Schedule1.Fields("ico_ProjectTotals"), Janus.Windows.Schedule.ConditionOperator.Equal, True)
                fcProjectTotals2.ImageIndex4 = Me.ImageListAppointments.Images.Count - 1
                Me.ScheduleDayView.FormatConditions.Add(fcProjectTotals2)
                If Me.Timeline IsNot Nothing Then
                    Dim fcProjectTotals3 As New Janus.Windows.TimeLine.TimeLineFormatCondition(Timeline.Fields("ico_ProjectTotals"), Janus.Windows.TimeLine.ConditionOperator.Equal, True)
                    fcProjectTotals3.ImageIndex = Me.ImageListAppointments.Images.Count - 1
                    Timeline.FormatConditions.Add(fcProjectTotals3)
                End If

                'TEST IF EntityManagerBitmap EXISTS ON SELECTED SCHEDULE VIEW
                For Each r As AvailViewsRow In Me.AvailViewsDataTable.Rows
                    ' Only rows with CalendarSwitch set get an icon. Their conditions match
                    ' EntityManagerName against the row's ViewCustomTableName instead of a flag
                    ' field.
                    If r.CalendarSwitch Then
                        'IMAGELIST_Appointments
                        Dim bm2 As Bitmap = Nothing
                        bm2 = EntityManagerProjectBitmap
                        If bm2 Is Nothing Then
                            bm2 = Images.GetEmbeddedBitmap("Appointment_ProjectTotals.bmp")
                        End If
                        ' A new image is added for every matching row, even when the same bitmap
                        ' is reused. With two matching rows and a list of 20 images, the rows get
                        ' indexes 20 and 21.
                        Me.ImageListAppointments.Images.Add(bm2)
                        'Display Project Total Count in schedule views
                        Dim fcProjectTotals_2 As New ScheduleFormatCondition(Me.Schedule1.Fields("EntityManagerName"), Janus.Windows.Schedule.ConditionOperator.Equal, r.ViewCustomTableName)
                        fcProjectTotals_2.ImageIndex4 = Me.ImageListAppointments.Images.Count - 1
                        Me.Schedule1.FormatConditions.Add(fcProjectTotals_2)
                        ' As above, each view gets its own condition object for the same value and
                        ' image index.
                        Dim fcProjectTotals2_2 As New ScheduleFormatCondition(Me.Schedule1.Fields("EntityManagerName"), Janus.Windows.Schedule.ConditionOperator.Equal, r.ViewCustomTableName)
                        fcProjectTotals2_2.ImageIndex4 = Me.ImageListAppointments.Images.Count - 1
                        Me.ScheduleDayView.FormatConditions.Add(fcProjectTotals2_2)
                        If Me.Timeline IsNot Nothing Then
                            Dim fcProjectTotals3_2 As New Janus.Windows.TimeLine.TimeLineFormatCondition(Timeline.Fields("EntityManagerName"), Janus.Windows.TimeLine.ConditionOperator.Equal, r.ViewCustomTableName)
                            fcProjectTotals3_2.ImageIndex = Me.ImageListAppointments.Images.Count - 1
                            Timeline.FormatConditions.Add(fcProjectTotals3_2)
                        End If
                    End If
                Next


            End If
        Catch ex As Exception
            ' Any exception stops the rest of the setup and is only logged. Images and conditions
            ' added before the failure stay in place.
            LogError.Write(ex, "ApplyIconConditions")
        End Try
    End Sub
    ''' <summary>
    ''' Switches to Timeline only from Schedule. Any other current mode goes to Schedule.
    ''' </summary>
    Private Sub uiBtnToggleView_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiBtnViewMode.Click
        If Me.ViewModeCurrent = ViewMode.Schedule Then
            Me.setViewMode(ViewMode.Timeline)
        Else
            Me.setViewMode(ViewMode.Schedule)
        End If
        ' Menu conditions are refreshed from Schedule1 whichever mode was just chosen.
        Me.SetMenuConditions(Me.Schedule1)
    End Sub

    ''' <summary>
    ''' Delegates to GoToToday.
    ''' </summary>
    Private Sub UibtnGotoToday_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UibtnGotoToday.Click
        Me.GoToToday()
    End Sub

    ''' <summary>
    ''' Maps the selected row's key to a schedule mode. Both the short key, such as "WORKWEEK", and
    ''' the display text, such as "WORK WEEK VIEW", are accepted once upper-cased.
    ''' </summary>
    Private Sub GridEX_DateRange_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GridEX_DateRange.Click
        Try
            ' strText is typed Object and DataRow.key.toupper is late-bound. With no selected row,
            ' SelectedItems(0) throws, and the exception is caught and logged below.
            Dim strText As Object = Me.GridEX_DateRange.SelectedItems(0).GetRow().DataRow.key.toupper
            ' Keys from the default rows, Day, WorkWeek, Week and Month, upper-case to DAY,
            ' WORKWEEK, WEEK and MONTH and land on these branches. Any other key does nothing.
            If strText = "DAY" OrElse strText = "DAY VIEW" Then
                setScheduleMode(ScheduleMode.DayView, False)
            ElseIf strText = "WORKWEEK" OrElse strText = "WORK WEEK VIEW" Then
                setScheduleMode(ScheduleMode.WorkWeek, False)
            ElseIf strText = "WEEK" OrElse strText = "WEEK VIEW" Then
                setScheduleMode(ScheduleMode.WeekView, False)
            ElseIf strText = "MONTH" OrElse strText = "MONTH VIEW" Then
                setScheduleMode(ScheduleMode.MonthView, False)
            End If
        Catch ex As Exception
            ' Failures are logged under this handler's name and not rethrown.
            LogError.Write(ex, "GridEX_DateRange_Click")
        End Try
    End Sub
    ''' <summary>
    ''' This method has no Handles clause. It receives events only after addhandlerGridEX_DateRange
    ''' attaches it.
    ''' </summary>
    Private Sub GridEX_DateRange_SelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ' As in the Click handler, the key is upper-cased before comparing, and both the short
            ' key and the display text form are accepted. TODAY is handled only here, not on Click.
            Dim strText As Object = Me.GridEX_DateRange.SelectedItems(0).GetRow().DataRow.key.toupper
            ' None of the default rows built in LoadXMLFile_DateRangeDefaults carries a TODAY key,
            ' so this branch runs only if another row with that key is present.
            If strText = "TODAY" Then
                Me.GoToToday()
            ElseIf strText = "DAY" OrElse strText = "DAY VIEW" Then
                setScheduleMode(ScheduleMode.DayView, False)
            ElseIf strText = "WORKWEEK" OrElse strText = "WORK WEEK VIEW" Then
                setScheduleMode(ScheduleMode.WorkWeek, False)
            ElseIf strText = "WEEK" OrElse strText = "WEEK VIEW" Then
                setScheduleMode(ScheduleMode.WeekView, False)
            ElseIf strText = "MONTH" OrElse strText = "MONTH VIEW" Then
                setScheduleMode(ScheduleMode.MonthView, False)
            End If
        Catch ex As Exception
            LogError.Write(ex, "GridEX_DateRange_SelectionChanged")
        End Try
    End Sub
    ''' <summary>
    ''' Sets an icon on each record row of the date-range grid by matching the upper-cased text of
    ''' its "Text" cell.
    ''' </summary>
    Private Sub GridEX_DateRange_FormattingRow(ByVal sender As System.Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEX_DateRange.FormattingRow
        Try
            ' Group, header and other non-record rows are left without an image.
            If e.Row.RowType = Janus.Windows.GridEX.RowType.Record Then
                ' Matches against the display text, for example "Work Week View" becomes "WORK
                ' WEEK VIEW", not the Key column used by the click handlers.
                Dim strText As String = e.Row.Cells("Text").Text.ToUpper
                If strText = "DAY VIEW" Then
                    e.Row.Cells("Text").Image = Me.ImgPanels.Images("DayView.bmp")
                ElseIf strText = "WORK WEEK VIEW" Then
                    e.Row.Cells("Text").Image = Me.ImgPanels.Images("WorkWeekView.bmp")
                ElseIf strText = "WEEK VIEW" Then
                    e.Row.Cells("Text").Image = Me.ImgPanels.Images("WeekView.bmp")
                ElseIf strText = "MONTH VIEW" Then
                    e.Row.Cells("Text").Image = Me.ImgPanels.Images("MonthView.bmp")
                ElseIf strText = "TIME LINE VIEW" Then
                    e.Row.Cells("Text").Image = Me.ImgPanels.Images("TimeLine.bmp")
                End If
            End If
        Catch ex As Exception
            ' Errors are logged under the name string given here, not the method's own name.
            LogError.Write(ex, "GridEX_ColorRules_FormattingRow")
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the date-range rows and binds them, then attaches the selection handler. The
    ''' SetHandlerOnStartUp argument is not read here.
    ''' </summary>
    Private Sub BindDateRange(ByVal SetHandlerOnStartUp As Boolean)

        Try
            ' The "Rules" table is cleared and refilled first, so the loop below sees only the
            ' four default rows.
            LoadXMLFile_DateRangeDefaults()

            ' A new list is created on every call, and each table row is passed through GridExBase
            ' with "Column2" before being added.
            Me.AryDatesRange = New ArrayList
            For Each r As DataRow In Me.oDSDateRange.Tables("Rules").Rows
                AryDatesRange.Add(GridExBase(Me.GridEX_DateRange, r, 0, "Column2", Nothing))

            Next
            ' The grid is bound only when it has no data source yet. On later calls it keeps its
            ' earlier binding, and the new AryDatesRange is not attached to it.
            If Me.GridEX_DateRange.DataSource Is Nothing Then
                Me.GridEX_DateRange.SetDataBinding(Me.AryDatesRange, "")
            End If
            ' The handler is attached after the grid is bound, so the first row the binding
            ' selects does not switch the view.
            Me.addhandlerGridEX_DateRange()

        Catch ex As Exception
            LogError.Write(ex, "BindDateRange")
        End Try
    End Sub
    ''' <summary>
    ''' Fills the "Rules" table of oDSDateRange with four default rows built in code: Day, Work
    ''' Week, Week and Month. Each row has a display text in Column2, a Key, isEnabled set to False
    ''' and a SortID.
    ''' </summary>
    Private Sub LoadXMLFile_DateRangeDefaults()

        Try

            ' Existing rows are removed first, so repeated calls leave exactly four rows instead
            ' of piling up duplicates.
            oDSDateRange.Tables("Rules").Rows.Clear()

            ' Key is the value the click and selection handlers upper-case and compare, and
            ' Column2 is the text shown. SortID runs from 2 to 5 in the order the rows are added.
            Dim r As DataRow = oDSDateRange.Tables("Rules").NewRow()
            r("Column2") = "Day View"
            r("isEnabled") = False
            r("Key") = "Day"
            r("SortID") = 2
            oDSDateRange.Tables("Rules").Rows.Add(r)

            r = oDSDateRange.Tables("Rules").NewRow()
            r("Column2") = "Work Week View"
            r("isEnabled") = False
            r("Key") = "WorkWeek"
            r("SortID") = 3
            oDSDateRange.Tables("Rules").Rows.Add(r)

            r = oDSDateRange.Tables("Rules").NewRow()
            r("Column2") = "Week View"
            r("isEnabled") = False
            r("Key") = "Week"
            r("SortID") = 4
            oDSDateRange.Tables("Rules").Rows.Add(r)

            r = oDSDateRange.Tables("Rules").NewRow()
            r("Column2") = "Month View"
            r("isEnabled") = False
            r("Key") = "Month"
            r("SortID") = 5
            oDSDateRange.Tables("Rules").Rows.Add(r)


        Catch ex As Exception
            ' A failure part-way leaves only the rows added so far, and the error is only logged.
            LogError.Write(ex, "LoadXMLFile_DateRangeDefaults")
        End Try

    End Sub

    ''' <summary>
    ''' Removing before adding keeps exactly one subscription, even when BindDateRange runs more
    ''' than once. Removing a handler that is not attached has no effect.
    ''' </summary>
    Private Sub addhandlerGridEX_DateRange()
        RemoveHandler Me.GridEX_DateRange.SelectionChanged, AddressOf GridEX_DateRange_SelectionChanged
        AddHandler Me.GridEX_DateRange.SelectionChanged, AddressOf GridEX_DateRange_SelectionChanged
    End Sub
    ''' <summary>
    ''' Detaches the selection handler, so selection changes stop switching the view until
    ''' addhandlerGridEX_DateRange runs again.
    ''' </summary>
    Private Sub removehandlerGridEX_DateRange()
        RemoveHandler Me.GridEX_DateRange.SelectionChanged, AddressOf GridEX_DateRange_SelectionChanged
    End Sub
End Class
