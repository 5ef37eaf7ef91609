' Event handlers and binding for a calendar user control that ties together a timeline, month and
' day schedules, a task list and several selector grids. Double-clicking the timeline background
' creates a new activity at the clicked time, using the type, delegate grantor and edit style
' taken from preferences. Double-clicking an item opens it in a way chosen by the type of object
' in its row Tag. The two schedules keep their selected day in step, and each copies only when the
' dates differ. Each handler logs exceptions instead of letting them propagate.
Imports Act.Framework.Activities
Imports Act.Framework.CalendarDelegates
Imports Act.Framework.Contacts
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities
Imports Janus.Windows.TimeLine
Imports Google.GData.Calendar

Partial Public Class UsrViewCalendar
    Inherits System.Windows.Forms.UserControl

#Region "Subs"


    ''' <summary>
    ''' HitTest picks the branch: the background creates a new activity, and an item opens the
    ''' existing entry; any other area does nothing.
    ''' </summary>
    Private Sub timeLine1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timeline1.DoubleClick
        Dim area As TimeLineArea = Timeline1.HitTest()
        If area = TimeLineArea.Background Then
            Try
                Dim result = False
                ' Compared exactly against "TRUE", so a value in another letter case turns
                ' double-click creation off.
                If PreferencesCVP.GetValue("Schedule.MouseDoubleClick") = "TRUE" Then
                    ' The default grantor is the current user's own record, found by that record's
                    ' ID.
                    Dim calDeleGrantor As CalendarDelegateGrantor = HostFramework.CalendarDelegates.GetCalendarDelegateGrantorByAccessorId(HostFramework.Contacts.GetMyRecord.ID)
                    Dim ActTypeDefault As ActivityType = HostFramework.Activities.GetActivityType(PreferencesCVP.GetValue("Schedule.MouseDoubleClickActivityType"))
                    Dim EditActivityOK As Boolean = True

                    Dim MultipleColumns As String
                    If EditActivityOK Then
                        MultipleColumns = PreferencesCVP.GetValue("Calendar.MultipleColumns")
                        ' The column mode decides which default the clicked column overrides:
                        ' "USER" replaces the grantor and "TYPE" replaces the activity type, while
                        ' "RESOURCE" and "PRIORITYNAME" keep both defaults.
                        Select Case MultipleColumns
                            Case "USER"
                                If TypeOf sender Is Janus.Windows.Schedule.Schedule AndAlso CType(sender, Janus.Windows.Schedule.Schedule).CurrentOwner Is Nothing = False Then
                                    ' The owner's Key is parsed as a Guid. A key that is not a
                                    ' Guid throws here, and the catch below logs it, so no
                                    ' activity is created.
                                    calDeleGrantor = HostFramework.CalendarDelegates.GetCalendarDelegateGrantorByAccessorId(New Guid(CType(sender, Janus.Windows.Schedule.Schedule).CurrentOwner.Key))
                                Else
                                    calDeleGrantor = HostFramework.CalendarDelegates.GetCalendarDelegateGrantorByAccessorId(HostFramework.Contacts.GetMyRecord.ID)
                                End If
                            Case "RESOURCE"
                            Case "TYPE"
                                ' In type columns the owner's Text is used as the activity type
                                ' name.
                                If TypeOf sender Is Janus.Windows.Schedule.Schedule AndAlso CType(sender, Janus.Windows.Schedule.Schedule).CurrentOwner Is Nothing = False Then ActTypeDefault = HostFramework.Activities.GetActivityType(CType(sender, Janus.Windows.Schedule.Schedule).CurrentOwner.Text)
                            Case "PRIORITYNAME"
                        End Select
                        ' Falls back to activity type 1 when the preference or column text names
                        ' no known type, so ActTypeDefault.Name below is not read from Nothing.
                        If ActTypeDefault Is Nothing Then ActTypeDefault = HostFramework.Activities.GetActivityType(1)
                        If ActTypeDefault Is Nothing Then ActTypeDefault = HostFramework.Activities.GetActivityType(1)
                        ' The edit style is looked up by type name in odsTypesEditForms.
                        Dim IsAnAppointment As Gallanex.Common.Classes.Activities.EditStyle = Gallanex.Common.Classes.Activities.GetEditStyle(odsTypesEditForms, ActTypeDefault.Name)
                        ' Meeting and appointment views always use the Card style, whatever the
                        ' lookup returned.
                        If EntityViewMode = GallanexEnumorators.EntityViewMode.ActivitiesMeeting Or EntityViewMode = GallanexEnumorators.EntityViewMode.ActivitiesAppointment Then
                            IsAnAppointment = Gallanex.Common.Classes.Activities.EditStyle.Card
                        End If
                        ' Holding Ctrl+Alt forces the Wizard style. This check runs last, so it
                        ' overrides the view-mode rule.
                        If My.Computer.Keyboard.CtrlKeyDown And My.Computer.Keyboard.AltKeyDown Then
                            IsAnAppointment = Gallanex.Common.Classes.Activities.EditStyle.Wizard
                        End If

                        ' The new activity gets a fixed one-hour slot starting at the clicked
                        ' time; for example, a click at 9:30 gives 9:30 to 10:30.
                        Dim StartTime As DateTime = Timeline1.GetDateTimeAt
                        Dim EndTime As DateTime = StartTime.AddMinutes(60)
                        Gallanex.Common.Classes.Activities.NewActivity(HostApplication, HostFramework, EntityDataMode, ActTypeDefault, StartTime, EndTime, calDeleGrantor, IsAnAppointment, EntityManagerExtended, EntityManagerRelation)
                        ' Reloads the calendar so the activity just created appears.
                        RefreshCalendar()
                    End If
                End If

            Catch ex As Exception
                LogError.Write(ex, "Schedule1_DoubleClick:Background")
            End Try
        ElseIf area = TimeLineArea.Item Then
            Try
                ' The object in the item row's Tag decides how the item is opened.
                Dim itm As TimeLineItem = Timeline1.GetItemAt
                ' Contact date events can't be edited here, so the user is offered the contact
                ' record instead.
                If TypeOf itm.DataRow.Tag Is Contact Then
                    Dim result = MessageBox.Show("Can not edit a date event from the calendar." & Chr(13) & _
                        "Go to the contact and edit this date?", "Impact - Calendar View Plus", MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                    If result = DialogResult.Yes Then ACTAPPFunctions.ShowContact(HostApplication, itm.DataRow.Tag)
                ElseIf TypeOf itm.DataRow.Tag Is EventEntry Then
                    ' Event entries only show their description; no editor is opened.
                    MessageBox.Show(itm.DataRow.Description, "Impact - Calendar View Plus", MessageBoxButtons.OK, MessageBoxIcon.Information)
                ElseIf TypeOf itm.DataRow.Tag Is CustomSubEntityGallanex Then
                    ' Custom sub-entities are opened through the manager name stored in the row's
                    ' "EntityManagerName" column.
                    CustomSubEntityRelations.OpenEntity(HostFramework, itm.DataRow.Tag, itm.DataRow.GetValue("EntityManagerName"), EntityViewMode, EntityTabMode)
                Else
                    ' Any other Tag is handed to EditActivity.
                    EditActivity(itm.DataRow.Tag)
                End If
            Catch ex As Exception
                LogError.Write(ex, "timeLine1_DoubleClick")
            End Try
        End If
    End Sub

    Public Sub Schedule1_SelectedDaysChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Schedule1.SelectedDaysChanged
        Try
            If Schedule1 Is Nothing = False And ScheduleDayView Is Nothing = False Then
                ' VB evaluates this left to right as (a = b) = False, so it means "the dates
                ' differ". Comparing only dates stops a time-only change from resetting the day
                ' view.
                If ScheduleDayView.Date = Schedule1.SelectedDays.Start.Date = False Then
                    ScheduleDayView.Date = Schedule1.SelectedDays.Start.Date
                    ' The task list is refreshed only while its panel is the selected one in its
                    ' group.
                    If uiPanelGridExTasks.ParentGroup.SelectedPanel.Name = uiPanelGridExTasks.Name Then RefreshTaskList(True)
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "Schedule1_SelectedDaysChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Mirrors the month schedule's handler in the other direction. Because each side copies only
    ''' when the dates differ, a change made by one handler does not bounce back and forth.
    ''' </summary>
    Public Sub ScheduleDayView_SelectedDaysChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ScheduleDayView.SelectedDaysChanged
        Try
            If Schedule1 Is Nothing = False And ScheduleDayView Is Nothing = False Then
                If Schedule1.SelectedDays.Start.Date = ScheduleDayView.SelectedDays.Start.Date = False Then
                    Schedule1.SelectedDays = ScheduleDayView.SelectedDays
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "ScheduleDayView_SelectedDaysChanged")
        End Try
    End Sub

    Public Sub Schedule1_CurrentOwnerChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Schedule1.CurrentOwnerChanged
        Try
            ' Unlike the double-click preference, this flag is upper-cased first, so any letter
            ' case of "true" enables it.
            If PreferencesCVP.GetValue("Calendar.MultipleColumns.TaskList.Filter").ToUpper = "TRUE" Then
                RefreshTaskList(False)
            End If
        Catch ex As Exception
            LogError.Write(ex, "Schedule1_OwnersChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Reloads the calendar after the schedule's date range changes. It has no Handles clause, so
    ''' it runs only where it is attached as a handler.
    ''' </summary>
    Public Sub schedule1_DatesChanged(ByVal sender As Object, ByVal e As EventArgs)
        Try
            RefreshCalendar()
        Catch ex As Exception
            LogError.Write(ex, "schedule1_DatesChanged")
        End Try
    End Sub

    Private Sub FillYearList()
        Try

            UiCboYear.Items.Clear()
            ' Spans 20 years either side of calendar1's current year; for 2024 that gives 2004 to
            ' 2044, which is 41 entries.
            For intCTR As Integer = Convert.ToInt16(calendar1.CurrentDate.Year) - 20 To calendar1.CurrentDate.Year + 20
                UiCboYear.Items.Add(intCTR)
            Next
            UiCboYear.SelectedItem = Now.Year
        Catch ex As Exception
            LogError.Write(ex, "FillYearList")
        End Try
    End Sub

    ''' <summary>
    ''' Fills the month list with month names from MonthName, January through December.
    ''' </summary>
    Private Sub FillMonthList()
        Dim intCTR As Int32
        Try

            UiCboMonth.Items.Clear()
            For intCTR = 1 To 12
                UiCboMonth.Items.Add(MonthName(intCTR, False))
            Next
            ' Items are zero-based with January first, so month 3 (March) selects index 2.
            UiCboMonth.SelectedIndex = Now.Month - 1
        Catch ex As Exception
            LogError.Write(ex, "FillMonthList")
        End Try
    End Sub

    ''' <summary>
    ''' Selecting several rows in any selector grid sets NeedToRefreshAfterSelectingMultiples. The
    ''' refresh is held back until a key is released.
    ''' </summary>
    Private Sub GridEX_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles GridEX_Priorities.KeyUp, GridEX_Resources.KeyUp, GridEX_Filters.KeyUp, GridEX_Options.KeyUp, GridEx_Users.KeyUp, GridEXColorRules.KeyUp, GridEX_Types.KeyUp
        Try
            If NeedToRefreshAfterSelectingMultiples = True Then
                ' The flag is cleared before refreshing, so one key release triggers a single
                ' reload.
                NeedToRefreshAfterSelectingMultiples = False
                RefreshCalendar()
            End If
        Catch ex As Exception
            LogError.Write(ex, "GridEX_KeyUp")
        End Try
    End Sub


#End Region

#Region "FORM VARIABLES"

#End Region

#Region "LOOK FORMS DETAILS BINDING"





    ''' <summary>
    ''' Each binding runs in its own Try, so one failing selector is logged and the remaining
    ''' selectors still bind.
    ''' </summary>
    Public Sub BindSelectorsAll()
        Try
            BindOptionsCalendar()
        Catch ex As Exception
            ' Each log entry includes the XML file name of that selector, pointing to the file
            ' that failed to load.
            LogError.Write(ex, "BindTaskOptions:" & PreferencesCVP.xmlFileNameCalendarOptions)
        End Try

        Try
            BindResourcesCalendar()
        Catch ex As Exception
            LogError.Write(ex, "BindResources:" & PreferencesCVP.xmlFileNameCalendarResources)
        End Try
        Try
            BindPriorities()
        Catch ex As Exception
            LogError.Write(ex, "BindPrioritiesCalendar:" & PreferencesCVP.xmlFileNameCalendarPriorities)
        End Try
        Try
            BindTypes()
        Catch ex As Exception
            LogError.Write(ex, "BindTypes:" & PreferencesCVP.xmlFileNameCalendarTypes)
        End Try
        Try
            BindEventsCalendar()
        Catch ex As Exception
            LogError.Write(ex, "BindEventsCalendar:" & PreferencesCVP.xmlFileNameCalendarEvents)
        End Try
        Try
            BindAvailUsersCalendar()
        Catch ex As Exception
            LogError.Write(ex, "BindAvailUsersCalendar:" & PreferencesCVP.xmlFileNameCalendarAvailUsers)
        End Try
        Try
            BindFiltersCalendar()
        Catch ex As Exception
            LogError.Write(ex, "BindFiltersCalendar:" & PreferencesCVP.xmlFileNameCalendarFilters)
        End Try
        Try
            BindGoogleCalendars()
        Catch ex As Exception
            LogError.Write(ex, "BindGoogleCalendars:" & PreferencesCVP.xmlFileNameCalendarGoogle)
        End Try
        Try
            ' Color rules take their file name as an argument, unlike the other binds.
            BindColors(PreferencesCVP.xmlFileNameColorRules)
        Catch ex As Exception
            LogError.Write(ex, "BindColorsGridEx:" & PreferencesCVP.xmlFileNameColorRules)
        End Try

    End Sub

#End Region

End Class
