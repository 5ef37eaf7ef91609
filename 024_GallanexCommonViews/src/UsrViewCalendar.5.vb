' RefreshCalendar rebuilds the calendar display from the current preferences and data. It first
' adjusts view and selection settings, then stops unless a logged-on host and an enabled
' MasterSwitch preference are present. Next it copies display preferences into class-level fields
' and registers the data fields that the schedule, the day view and the timeline share. It then
' clears and reloads appointments from three sources in turn: activities for the visible date
' range, custom sub-entity records when the toolkit is installed, and events from enabled Google
' calendar rules, which are drawn as all-day holidays. Finally it reapplies bindings, color and
' icon rules, the view filter, the auto-refresh timer, the status bar and the task list.
Imports Act.Framework
Imports Act.Framework.Activities
Imports Act.Framework.Extensibility
Imports Act.Framework.MutableEntities
Imports Act.UI

Imports Act.Shared
Imports Act.Shared.Collections

Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities
Imports Janus.Windows.Schedule
Imports Janus.Windows.GridEX

Imports gextension
Imports Janus.Windows.TimeLine
Imports Act.Framework.CustomEntities
Imports Gallanex.Common.GridEx


Partial Class UsrViewCalendar 'part 13
    Inherits System.Windows.Forms.UserControl

#Region "Refresh"

    ''' <summary>
    ''' Called to redraw all calendar views; any exception after the setup checks is logged rather
    ''' than thrown to the caller.
    ''' </summary>
    Public Sub RefreshCalendar()

        ' In work-week view, the Dates collection is padded one day at a time past its last date
        ' until it holds WorkWeekDaysCount days. For example, with a count of 5 and Dates holding
        ' Mon to Wed, Thu and Fri are added. The padding reads the last existing date, so it needs
        ' at least one date already present.
        If Schedule1.View = ScheduleView.WorkWeek Then
            While Schedule1.Dates.Count <= WorkWeekDaysCount - 1
                Schedule1.Dates.Add(Schedule1.Dates(Schedule1.Dates.Count - 1).AddDays(1))
            End While

            ' Work week allows arbitrary day selection; every other view limits selection to
            ' partial date ranges.
            calendar1.SelectionStyle = CalendarSelectionStyle.AllowArbitrarySelection
        Else
            calendar1.SelectionStyle = CalendarSelectionStyle.AllowPartialDateRangeSelection
        End If

        ' Only the exact string "TRUE" hides the all-day area; any other value, including an empty
        ' one, shows it.
        If PreferencesCVP.GetValue("Hide Timeless") = "TRUE" Then
            Schedule1.ShowAllDayArea = False
        Else
            Schedule1.ShowAllDayArea = True
        End If

        ' Day and month views get a light selection color with no blend; the other views get a
        ' deep blue with full blend.
        If Schedule1.View = ScheduleView.Day Or Schedule1.View = ScheduleView.MonthView Then
            Schedule1.SelectedFormatStyle.BackColor = Color.FromArgb(153, 180, 209)
            Schedule1.SelectedFormatStyle.Blend = 0
        Else
            Schedule1.SelectedFormatStyle.BackColor = Color.FromArgb(3, 30, 209)
            Schedule1.SelectedFormatStyle.Blend = 1
        End If


        ' The visual settings above apply even with no host; loading data needs a logged-on host
        ' and MasterSwitch set to "TRUE".
        If HostFramework Is Nothing Then
            Exit Sub
        Else
            If Not HostFramework.IsLoggedOn Then Exit Sub
        End If

        If PreferencesCVP Is Nothing Then Exit Sub

        If Not PreferencesCVP.GetValue("MasterSwitch") = "TRUE" Then Exit Sub

        'save the current columns of the grid re: outlook
        GridEXVisibleColumnList = New ArrayList
        ' Columns are read by display position, so the saved list keeps the order the user sees,
        ' and only visible columns are kept.
        For i As Integer = 0 To usrGridExSchedule.GridEXTasks.RootTable.Columns.Count - 1
            Dim C As GridEXColumn = usrGridExSchedule.GridEXTasks.RootTable.Columns.GetColumnInPosition(i)
            If C.Visible Then GridEXVisibleColumnList.Add(C)
        Next

        ' Drop-downs and header dates are synced to the current schedule date before any data is
        ' loaded.
        Call SyncCalendarDropDowns(Schedule1.Date)


        Call SyncACTHeaderDates()

        ' These three task-list flags come from the same preferences that filter the activity
        ' query below, so both views show matching sets.
        usrViewTaskList.LookupShowCleared = (PreferencesCVP.GetValue("Show Cleared Tasks") = "TRUE")
        usrViewTaskList.LookupShowOnlyTimeless = (PreferencesCVP.GetValue("Only Show Timeless") = "TRUE")
        usrViewTaskList.LookupShowPrivate = (PreferencesCVP.GetValue("Show Private") = "TRUE")

        ' The cursor in effect now is kept so the Finally block can restore it after the wait
        ' cursor.
        Dim defaultcursor As Cursor
        defaultcursor = Cursor.Current
        Try
            CalendarMultipleColumns()

            ' A new progress window is created on every refresh; it only becomes visible for large
            ' result sets and is closed in Finally.
            oProgress = New frmProgressBar


            oProgress.Text = "Impact - Calendar View Plus"
            oProgress.Owner = HostApplication

            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

            sContactsDisplayType = PreferencesCVP.GetValue("Schedule.ContactsDisplay")
            sContactsDisplayOrder = PreferencesCVP.GetValue("Schedule.ContactsDisplayOrder")
            ' A blank display order falls back to LASTNAME.
            If sContactsDisplayOrder = String.Empty Then sContactsDisplayOrder = "LASTNAME"

            lisOrganzer = (PreferencesCVP.GetValue("Calendar.ACTInvitationAlwaysAccept") = "TRUE")

            ' The accessor name is the full name on the logged-on user's own contact record.
            sAccessorName = (HostFramework.Contacts.GetMyRecord).FullName

            lEachFieldOnItsOwnLine = IIf(PreferencesCVP.GetValue("Schedule.EachFieldOnItsOwnLine") = "TRUE", True, False)
            lFieldLabel = IIf(PreferencesCVP.GetValue("Schedule.FieldLabels") = "TRUE", True, False)

            ' The label length defaults to 3; a blank value or one that doesn't convert to an
            ' integer leaves it at 3 without error, while "5" makes it 5.
            lFieldLabelLength = 3
            If Not PreferencesCVP.GetValue("Schedule.FieldLabels.Length") = String.Empty Then
                Try
                    lFieldLabelLength = Convert.ToInt32(PreferencesCVP.GetValue("Schedule.FieldLabels.Length"))
                Catch ex As Exception

                End Try
            End If

            lCompressBlankFields = IIf(PreferencesCVP.GetValue("Schedule.CompressBlankFields") = "TRUE", True, False)
            ' The divider gets a space on each side, so "|" becomes " | ", while "(none)" becomes
            ' a single space.
            sDividerCharacter = PreferencesCVP.GetValue("Schedule.FieldDivider").ToString
            If sDividerCharacter = "(none)" Then
                sDividerCharacter = " "
            Else
                sDividerCharacter = " " & sDividerCharacter & " "
            End If
            lHideMyName = PreferencesCVP.GetValue("Schedule.HideMyName")
            lHideIconAndText = IIf(PreferencesCVP.GetValue("Schedule.HideIconAndText") = "TRUE", True, False)
            lShowOutlook = IIf(PreferencesCVP.GetValue("Show Outlook Tasks") = "TRUE", True, False)
            lShowActColorRules = IIf(PreferencesCVP.GetValue("Use ACT's Internal Color Rules") = "TRUE", True, False)
            lShowInvitations = IIf(PreferencesCVP.GetValue("Calendar.ACTInvitationAlwaysShow") = "TRUE", True, False)
            lShowSecondaryIcons = IIf(PreferencesCVP.GetValue("Schedule.DisplayIconsSecondary") = "TRUE", True, False)
            lShowMultipleResources = IIf(PreferencesCVP.GetValue("Calendar.MultipleResources") = "TRUE", True, False)
            lInvitationStatus = IIf(PreferencesCVP.GetValue("Schedule.DisplayIconsInvitations") = "TRUE", True, False)
            lProjectStatus = IIf(PreferencesCVP.GetValue("Schedule.DisplayIconProjectTotals") = "TRUE", True, False)

            ' HourFormat keeps its previous value when the preference is blank or not an integer.
            If Not PreferencesCVP.GetValue("Calendar.HourFormat") = String.Empty Then
                Try
                    HourFormat = Convert.ToInt32(PreferencesCVP.GetValue("Calendar.HourFormat"))
                Catch ex As Exception

                End Try
            End If

            ' Fields are added only while Schedule1 has none, so repeated refreshes don't add
            ' duplicates. Each of the twelve names goes to Schedule1, ScheduleDayView and
            ' Timeline1 in the same order.
            If Schedule1.Fields.Count = 0 Then
                Schedule1.Fields.Add(New ScheduleField("isCleared"))
                ScheduleDayView.Fields.Add(New ScheduleField("isCleared"))
                Timeline1.Fields.Add(New TimeLineField("isCleared"))

                Schedule1.Fields.Add(New ScheduleField("ico_TypeName"))
                ScheduleDayView.Fields.Add(New ScheduleField("ico_TypeName"))
                Timeline1.Fields.Add(New TimeLineField("ico_TypeName"))

                Schedule1.Fields.Add(New ScheduleField("ico_Invitation"))
                ScheduleDayView.Fields.Add(New ScheduleField("ico_Invitation"))
                Timeline1.Fields.Add(New TimeLineField("ico_Invitation"))

                Schedule1.Fields.Add(New ScheduleField("ico_IsRecurringEvent"))
                ScheduleDayView.Fields.Add(New ScheduleField("ico_IsRecurringEvent"))
                Timeline1.Fields.Add(New TimeLineField("ico_IsRecurringEvent"))

                Schedule1.Fields.Add(New ScheduleField("ico_hasDetails"))
                ScheduleDayView.Fields.Add(New ScheduleField("ico_hasDetails"))
                Timeline1.Fields.Add(New TimeLineField("ico_hasDetails"))

                Schedule1.Fields.Add(New ScheduleField("ico_IsAlarmed"))
                ScheduleDayView.Fields.Add(New ScheduleField("ico_IsAlarmed"))
                Timeline1.Fields.Add(New TimeLineField("ico_IsAlarmed"))

                Schedule1.Fields.Add(New ScheduleField("ico_IsPrivate"))
                ScheduleDayView.Fields.Add(New ScheduleField("ico_IsPrivate"))
                Timeline1.Fields.Add(New TimeLineField("ico_IsPrivate"))

                Schedule1.Fields.Add(New ScheduleField("ico_ActivitySeries"))
                ScheduleDayView.Fields.Add(New ScheduleField("ico_ActivitySeries"))
                Timeline1.Fields.Add(New TimeLineField("ico_ActivitySeries"))

                Schedule1.Fields.Add(New ScheduleField("ico_ProjectTotals"))
                ScheduleDayView.Fields.Add(New ScheduleField("ico_ProjectTotals"))
                Timeline1.Fields.Add(New TimeLineField("ico_ProjectTotals"))

                Schedule1.Fields.Add(New ScheduleField("EntityManagerName"))
                ScheduleDayView.Fields.Add(New ScheduleField("EntityManagerName"))
                Timeline1.Fields.Add(New TimeLineField("EntityManagerName"))

                Schedule1.Fields.Add(New ScheduleField("ScheduledWith"))
                ScheduleDayView.Fields.Add(New ScheduleField("ScheduledWith"))
                Timeline1.Fields.Add(New TimeLineField("ScheduledWith"))


                Schedule1.Fields.Add(New ScheduleField("AssociatedWith"))
                ScheduleDayView.Fields.Add(New ScheduleField("AssociatedWith"))
                Timeline1.Fields.Add(New TimeLineField("AssociatedWith"))
            End If

            ' Both schedule controls get identical member bindings, so appointments read their
            ' text, description, times, layout and recurrence from the same named properties.
            Schedule1.OwnerMember = ""
            Schedule1.DataMember = Nothing
            Schedule1.TextMember = "ScheduledWith"
            Schedule1.DescriptionMember = "Regarding"
            Schedule1.StartTimeMember = "OccurTime"
            Schedule1.EndTimeMember = "OccurEndTime"
            Schedule1.AppointmentSettingsMember = "AppointmentLayout"
            Schedule1.RecurrenceInfoMember = "AppointmentRecurrencePatten"

            ScheduleDayView.OwnerMember = ""
            ScheduleDayView.DataMember = Nothing
            ScheduleDayView.TextMember = "ScheduledWith"
            ScheduleDayView.DescriptionMember = "Regarding"
            ScheduleDayView.StartTimeMember = "OccurTime"
            ScheduleDayView.EndTimeMember = "OccurEndTime"
            ScheduleDayView.AppointmentSettingsMember = "AppointmentLayout"
            ScheduleDayView.RecurrenceInfoMember = "AppointmentRecurrencePatten"


            ' Images and format conditions are cleared here because BindColors and
            ' ApplyIconConditions rebuild them at the end of the refresh.
            ImageListAppointments.Images.Clear()
            Schedule1.FormatConditions.Clear()
            ScheduleDayView.FormatConditions.Clear()
            ScheduleDayView.FormatConditions.Clear()

            ' Date back colors left by the previous refresh, such as holiday colors, are reset for
            ' every date in view.
            For Each d As Date In Schedule1.Dates
                Schedule1.SetDateBackColor(d, Color.Empty)
            Next

            Dim backColorDefault As Color

            ' Only the exact value "FALSE" gives plain white appointments; any other value selects
            ' the horizontal gradient style.
            If PreferencesCVP.GetValue("Calendar.UseGradientFill") = "FALSE" Then
                Schedule1.AppointmentsFormatStyle.BackColor = Color.White
                ScheduleDayView.AppointmentsFormatStyle.BackColor = Color.White
            Else
                Schedule1.AppointmentsFormatStyle.BackColor = backColorDefault
                Schedule1.AppointmentsFormatStyle.BackColorGradient = backColorDefault
                Schedule1.AppointmentsFormatStyle.BackgroundGradientMode = Janus.Windows.Schedule.BackgroundGradientMode.Horizontal

                ScheduleDayView.AppointmentsFormatStyle.BackColor = backColorDefault
                ScheduleDayView.AppointmentsFormatStyle.BackColorGradient = backColorDefault
                ScheduleDayView.AppointmentsFormatStyle.BackgroundGradientMode = Janus.Windows.Schedule.BackgroundGradientMode.Horizontal
            End If

            ' Each enabled color rule's column is added as a field on both schedule controls if
            ' Schedule1 lacks it, so the rule has data to test. Errors from a bad rule are
            ' swallowed so the refresh carries on.
            Try
                If Not AryColorRules Is Nothing Then
                    For Each Rule As GridExFunctions.myGridEXFormatCondition In AryColorRules
                        If Rule.Enabled Then
                            Dim S As String = Rule.Column.DataMember.ToString
                            If Not Schedule1.Fields.Contains(S) Then
                                Schedule1.Fields.Add(New ScheduleField(Rule.Column.DataMember.ToString))
                                ScheduleDayView.Fields.Add(New ScheduleField(Rule.Column.DataMember.ToString))
                            End If
                        End If
                    Next
                End If

            Catch ex As Exception

            End Try

            ' Activities are fetched for the visible range, filtered by the type, priority and
            ' user data sets and the three preference flags.
            Dim colActs As ActivityList = Nothing
            colActs = Classes.Activities.GetActivitiesForCalendar( _
                                         HostFramework, VisibleStartDate, VisibleEndDate, _
                                         odsTypes, odsPriorities, _
                                         odsAvailUsers, _
                                         (PreferencesCVP.GetValue("Show Cleared Tasks") = "TRUE"), _
                                         (PreferencesCVP.GetValue("Show Private") = "TRUE"), _
                                         (PreferencesCVP.GetValue("Only Show Timeless") = "TRUE"))

            ' The old appointments are dropped only after the fetch. The timeline stays unbound
            ' until the appointment list is rebuilt and is then bound again below.
            Schedule1.Appointments.Clear()
            ScheduleDayView.Appointments.Clear()
            Timeline1.DataSource = Nothing

            ' The task list's activity array is emptied and rebuilt so it doesn't keep items from
            ' the previous range.
            usrViewTaskList.AryActivities.Clear()

            usrViewTaskList.RefreshTaskListArray()

            If Not colActs Is Nothing Then
                ' The progress window appears only above 1000 activities. Its caption shows the
                ' count and the first and last dates in view, and the bar's maximum is set to the
                ' activity count.
                If colActs.Count > 1000 Then
                    oProgress.Text = colActs.Count.ToString & " activities " & Schedule1.Dates(0).ToShortDateString & " to " & Schedule1.Dates(Schedule1.Dates.Count - 1).ToShortDateString

                    oProgress.Visible = True
                    oProgress.ProgressBar1.Value = 1
                    oProgress.ProgressBar1.Maximum = colActs.Count
                    oProgress.Show()
                    oProgress.Refresh()
                    oProgress.TopMost = True
                End If

                Dim bProjectFolderSearch As Boolean = True

                ' Both project flags come from the same test, whether a project entity manager
                ' exists.
                If Not EntityManagerProject Is Nothing Then
                    lProjectManagerAvailable = True
                Else
                    lProjectManagerAvailable = False
                End If

                'keep track of activity ids on shchedule to later place outlook tasks 
                'in right order as to prevent them adding at end and getting in disarray of orderly ascending dates 
                AryActivityIDs = New ArrayList

                If Not EntityManagerProject Is Nothing Then
                    lProjectSubEntity = True
                Else
                    lProjectSubEntity = False
                End If

                ' Activities are added one at a time in the order the query returned them.
                For Each ACT As Activity In colActs
                    Call AddActivityToSchedule(ACT)
                Next
            End If

            ' For each custom view whose CalendarSwitch is true, the entity manager is looked up
            ' by the row's Name, and the start, end and description fields are resolved from the
            ' names stored in the row. The view is skipped unless all three fields resolve.
            If isToolkitInstalled Then
                For Each objRow As DataRow In oDSSubEntities.Tables("CustomViews").Rows
                    If Not objRow("CalendarSwitch") Is System.DBNull.Value Then
                        If objRow("CalendarSwitch") = True Then
                            Dim EntityManagerCustom As CustomSubEntityManager(Of CustomSubEntityGallanex) = Gallanex.Common.Classes.CustomSubEntity.GetEntityManager(HostFramework, CStr(objRow("Name")))
                            If Not EntityManagerCustom Is Nothing Then
                                Dim fd_startdate As CustomEntityFieldDescriptor = Gallanex.Common.Classes.CustomSubEntity.GetFieldDescriptorByANYString(CStr(objRow("CalendarStartDate")), EntityManagerCustom)
                                Dim fd_enddate As CustomEntityFieldDescriptor = Gallanex.Common.Classes.CustomSubEntity.GetFieldDescriptorByANYString(CStr(objRow("CalendarEndDate")), EntityManagerCustom)
                                Dim fd_description As CustomEntityFieldDescriptor = Gallanex.Common.Classes.CustomSubEntity.GetFieldDescriptorByANYString(CStr(objRow("CalendarDescription")), EntityManagerCustom)
                                If Not fd_startdate Is Nothing And Not fd_enddate Is Nothing And Not fd_description Is Nothing Then

                                    Dim SortCriteria As SortCriteria() = Nothing

                                    Dim criteria(0) As IFilterCriteria
                                    ' Records are filtered by start date only, so a record that
                                    ' starts before the visible range is not fetched even if it
                                    ' runs into it.
                                    criteria(0) = CriteriaDate(fd_startdate, VisibleStartDate, VisibleEndDate)
                                    Dim EntityList As CustomEntityList(Of Classes.CustomSubEntityGallanex) = Classes.CustomSubEntity.GetEntityList(EntityManagerCustom, SortCriteria, criteria)

                                    For Each cSubEntity As CustomSubEntityGallanex In EntityList
                                        Dim my_startdate As Date = CDate(fd_startdate.GetValue(cSubEntity))
                                        Dim my_enddate As Date = CDate(fd_enddate.GetValue(cSubEntity))
                                        Dim my_description As String = CStr(fd_description.GetValue(cSubEntity))
                                        Dim my_entitymanagername As String = CStr(objRow("Name"))
                                        ' Records whose end date is earlier than their start are
                                        ' skipped; for example, a start of the 10th with an end of
                                        ' the 9th is never drawn.
                                        If my_enddate >= my_startdate Then
                                            AddSubEntityToSchedule(cSubEntity, my_startdate, my_enddate, my_description, my_entitymanagername)
                                        End If
                                    Next
                                End If
                            End If
                        End If
                    End If
                Next

            End If

            ' The timeline is bound to the same appointment collection, so it shows activities,
            ' custom records and the Google events added below.
            Timeline1.DataSource = Schedule1.Appointments
            Timeline1.StartTimeMember = "StartTime"
            Timeline1.EndTimeMember = "EndTime"
            Timeline1.TextMember = "Text"
            Timeline1.WorkingHourSchema.Exceptions.Clear()

            ' Each enabled Google rule pings first; if the ping throws, that rule is skipped for
            ' this refresh.
            For Each oRuleRow As DataRow In oDSCalendarGoogle.Tables("Rules").Rows
                If oRuleRow("isEnabled") = "TRUE" Then
                    Dim lIsOnline As Boolean = False
                    Try
                        My.Computer.Network.Ping("www.google.com")
                        lIsOnline = True
                    Catch ex As Exception

                    End Try

                    If lIsOnline Then
                        ' The rule's Key is used as the feed address, and the query is limited to
                        ' the visible date range.
                        Dim query As New Google.GData.Calendar.EventQuery()
                        query.Uri = New Uri(CStr(oRuleRow("Key")))
                        query.StartTime = VisibleStartDate
                        query.EndTime = VisibleEndDate

                        Dim service As New Google.GData.Calendar.CalendarService("GallanexCVP")
                        Dim feed As Google.GData.Calendar.EventFeed = service.Query(query)

                        ' The feed is read page by page, following NextChunk until there are no
                        ' more pages.
                        While Not feed Is Nothing And feed.Entries.Count > 0
                            Dim entry As Google.GData.Calendar.EventEntry
                            For Each entry In feed.Entries
                                Dim highStart As DateTime
                                Dim highEnd As DateTime

                                ' When an entry has several time ranges, the last one wins; an
                                ' entry with none is placed on today's date.
                                If entry.Times.Count > 0 Then
                                    For Each time As Google.GData.Extensions.When In entry.Times
                                        highStart = time.StartTime
                                        highEnd = time.EndTime
                                    Next
                                Else
                                    highStart = Now.Date
                                    highEnd = Now.Date
                                End If
                                ' Each event becomes an all-day appointment that carries its
                                ' source entry in Tag. Its description combines the start date,
                                ' the title and the first author's name.
                                Dim appoint As New ScheduleAppointment(highStart, highEnd, entry.Title.Text)
                                appoint.Tag = entry

                                appoint.Description = highStart.ToShortDateString & " " & entry.Title.Text & " : " & entry.Authors(0).Name
                                appoint.AllDayEvent = True
                                Schedule1.Appointments.Add(appoint)
                                ' The holiday color is looked up by name from the preference and
                                ' applied to both schedule controls and to a timeline working-hour
                                ' exception. Any exception here falls back to Khaki on the two
                                ' schedule controls, with no timeline exception added.
                                Try
                                    Dim sHoldayColor As String = PreferencesCVP.GetValue("Schedule.HolidayColor")
                                    Schedule1.SetDateBackColor(highStart, Color.FromName(sHoldayColor))
                                    ScheduleDayView.SetDateBackColor(highStart, Color.FromName(sHoldayColor))

                                    Dim wexp As New Janus.Windows.TimeLine.WorkingHourException With {.DateRange = New Janus.Windows.TimeLine.DateRange(highStart, highEnd)}

                                    wexp.HourRange.FormatStyle.BackColor = Color.FromName(sHoldayColor)

                                    Timeline1.WorkingHourSchema.Exceptions.Add(wexp)

                                Catch ex As Exception
                                    Schedule1.SetDateBackColor(highStart, Color.Khaki)
                                    ScheduleDayView.SetDateBackColor(highStart, Color.Khaki)
                                End Try
                            Next
                            If Not feed.NextChunk Is Nothing Then
                                query.Uri = New Uri(feed.NextChunk)
                                feed = service.Query(query)
                            Else
                                Exit While
                            End If
                        End While
                    End If
                End If
            Next

            ' Binding, color rules, icon conditions and the view filter run in this order, after
            ' all appointments are in place.
            Call BindDateRange(True)

            Call BindColors(PreferencesCVP.xmlFileNameColorRules)
            Call ApplyIconConditions()
            ScheduleApplyFilter(Schedule1.View)

            ' The interval is the preference in minutes times 60000 ms, with 0 giving 30000 ms.
            ' For example, 2 gives 120000 ms, while 0.05 gives 3000 ms, which is raised to the
            ' 6000 ms minimum. A value that is not numeric, or that the timer rejects, falls back
            ' to 750000 ms.
            If PreferencesCVP.GetValue("Calendar.AutoRefresh") = "TRUE" Then
                TimerRefresh.Enabled = True
                Try
                    If CDec(PreferencesCVP.GetValue("Calendar.AutoRefreshMinutes")) = 0 Then
                        TimerRefresh.Interval = 30000
                    Else
                        TimerRefresh.Interval = CDec(60000) * CDec(PreferencesCVP.GetValue("Calendar.AutoRefreshMinutes"))
                    End If
                    If TimerRefresh.Interval < 6000 Then TimerRefresh.Interval = 6000
                Catch ex As Exception
                    TimerRefresh.Interval = 750000
                End Try
            Else
                TimerRefresh.Enabled = False
            End If

            ' The status bar and task list are refreshed only after the calendar data is complete.
            RefreshStatusBar()

            RefreshTaskList(False)

            ' The day view follows the first selected day of the main schedule.
            ScheduleDayView.Date = Schedule1.SelectedDays.Start

        Catch ex As Exception
            ' Errors are logged under a fixed tag and not rethrown, so a failed refresh leaves the
            ' views partly loaded.
            LogError.Write(ex, "RefreshCalendarViewPlus")
        Finally
            ' The cursor is restored and the progress window closed whether or not the load failed.
            Cursor.Current = defaultcursor
            If oProgress IsNot Nothing Then oProgress.Close()
        End Try

    End Sub


#End Region


End Class
