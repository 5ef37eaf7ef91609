' Shows the activities that share the given activity's series id in two views: a task list grid in
' the left split panel and a timeline in the right one. RefreshSeriesList reloads the series from
' the host framework and refills both views, and most handlers end by calling it. The constructor
' subscribes to the framework's activity create, update, delete, clear and unclear events, and the
' closing handler removes them while the user is still logged on. Double-clicking a date on the
' timeline creates an activity, which the create handler then stamps with this series id.
' Double-clicking an item edits it, and dragging or resizing an item writes its times and text
' back.
Imports Act.UI
Imports Act.Framework
Imports Act.Framework.Activities
Imports Janus.Windows.EditControls
Imports Janus.Windows.GridEX
Imports Gallanex.Common.Utilities

Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Classes.ACT
Imports Act.Framework.CustomEntities

Imports Janus.Windows.UI
Imports Janus.Windows.TimeLine


Public Class frmActivitySeries
    ''' <summary>
    ''' Calendar view passed in by the caller; its EntityViewMode and odsTypesEditForms decide the
    ''' edit style in the create and edit paths.
    ''' </summary>
    Dim UsrViewCalendar As UsrViewCalendar = Nothing       'HOSTING VIEW

    ''' <summary>
    ''' Calendar preferences read by key in the double-click handler; their values are compared as
    ''' strings such as "TRUE".
    ''' </summary>
    Dim Preferences As Preferences_Calendar = Nothing

    Private HostApplication As ActApplication
    Private HostFramework As ActFramework

    ''' <summary>
    ''' Latest result of the series lookup; it is replaced on each refresh and read by both the grid
    ''' fill and the timeline fill.
    ''' </summary>
    Private ActivitySeriesList As ActivityList = Nothing
    ''' <summary>
    ''' Anchor activity whose ActivitySeriesAppliedId defines the series; every refresh queries by
    ''' it, and new activities are given the same id.
    ''' </summary>
    Private Activity As Activity = Nothing

    ''' <summary>
    ''' Grid hosted in the left panel; its AryActivities list is cleared and refilled on each
    ''' refresh.
    ''' </summary>
    Friend usrViewTaskList As UsrViewTaskList = Nothing

    Public Sub New(ByVal HostApplication As ActApplication, _
          ByVal HostFramework As ActFramework, _
          ByVal Activity As Activity, _
          ByVal UsrViewCalendar As UsrViewCalendar, _
          ByVal Preferences As Preferences_Calendar)

        InitializeComponent()

        Me.HostApplication = HostApplication

        Me.HostFramework = HostFramework
        Me.Activity = Activity
        Me.UsrViewCalendar = UsrViewCalendar
        Me.Preferences = Preferences

        ' Must exist before the first RefreshSeriesList call below, because that call writes into
        ' its AryActivities.
        usrViewTaskList = New UsrViewTaskList(Me.HostApplication, Me.HostFramework, EntityViewMode.NotInitialized, EntityTabMode.NotInitialized, "\ActivitySeries\")

        ' The timeline gets a new instance here and is added to the right panel below, after the
        ' first refresh has filled it.
        Me.Timeline1 = New Janus.Windows.TimeLine.TimeLine


        ' Keeps the selected grid row highlighted when focus moves to the timeline.
        usrViewTaskList.usrGridEXActivities.GridExActivities.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight

        RefreshSeriesList()

        ' Dock Fill plus BringToFront makes each control fill its whole panel above anything
        ' already in it.
        SplitContainer1.Panel1.Controls.Add(usrViewTaskList)
        usrViewTaskList.Dock = DockStyle.Fill
        usrViewTaskList.BringToFront()

        SplitContainer1.Panel2.Controls.Add(Me.Timeline1)
        Me.Timeline1.Dock = DockStyle.Fill
        Me.Timeline1.BringToFront()


        ' Each of these events leads to a full reload, so changes made elsewhere in the host
        ' appear here; meclose removes the same five handlers.
        AddHandler HostFramework.Activities.CreateActivityComplete, AddressOf ACTAPP_CreateActivityComplete
        AddHandler HostFramework.Activities.UpdateActivityComplete, AddressOf ACTAPP_UpdateActivityComplete
        AddHandler HostFramework.Activities.DeleteActivityComplete, AddressOf ACTAPP_DeleteActivityComplete
        AddHandler HostFramework.Activities.ActivityCleared, AddressOf ActivityCleared
        AddHandler HostFramework.Activities.ActivityUncleared, AddressOf ActivityUnCleared

        ' Removes the task list's own host handlers, so the grid is refreshed through this form's
        ' handlers instead of its own.
        usrViewTaskList.RemoveHostAppplicationHandlers()

    End Sub

    ''' <summary>
    ''' Unsubscribes the five framework handlers when the form closes so the framework stops calling
    ''' into it; this is skipped once the user has logged off.
    ''' </summary>
    Private Sub meclose(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        If (HostFramework.IsLoggedOn) Then

            RemoveHandler HostFramework.Activities.CreateActivityComplete, AddressOf ACTAPP_CreateActivityComplete
            RemoveHandler HostFramework.Activities.UpdateActivityComplete, AddressOf ACTAPP_UpdateActivityComplete
            RemoveHandler HostFramework.Activities.DeleteActivityComplete, AddressOf ACTAPP_DeleteActivityComplete
            RemoveHandler HostFramework.Activities.ActivityCleared, AddressOf ActivityCleared
            RemoveHandler HostFramework.Activities.ActivityUncleared, AddressOf ActivityUnCleared

        End If

    End Sub

    ''' <summary>
    ''' Reloads whenever the form regains focus, which picks up changes made while another window
    ''' was active.
    ''' </summary>
    Private Sub MeGotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.GotFocus
        RefreshSeriesList()
    End Sub

    ''' <summary>
    ''' Rebuilds both views from one series query. The two phases have separate Try blocks, so a
    ''' failure while filling the grid is logged under its own phase name and the timeline fill is
    ''' still attempted.
    ''' </summary>
    Private Sub RefreshSeriesList()
        Try


            ' If this lookup throws, the grid list is not cleared and the previous list stays in
            ' ActivitySeriesList for the timeline phase.
            ActivitySeriesList = Gallanex.Common.Classes.Activities.GetActivitySeriesListByGuid(HostFramework, Activity.ActivitySeriesAppliedId)
            usrViewTaskList.AryActivities.Clear()
            For Each activity As Act.Framework.Activities.Activity In ActivitySeriesList
                usrViewTaskList.AryActivities.Add(activity)

            Next

            ' Redraws the grid from the refilled AryActivities list.
            usrViewTaskList.RefreshTaskListArray()

        Catch ex As Exception
            LogError.Write(ex, "RefreshSeriesList:PopulateSchedule")
        End Try

        Try


            ' Cleared first so that repeated refreshes do not duplicate items.
            Timeline1.Items.Clear()

            ' Both bounds start at the current moment, so only earlier dates move the start back:
            ' with today the 10th and occurrences on the 3rd and 15th, the start becomes midnight
            ' on the 3rd, and a series wholly in the future keeps today's current time.
            Dim settimelinerange As Date = Date.Now
            Dim TimeLineEndRange As Date = Date.Now

            For Each activity As Act.Framework.Activities.Activity In ActivitySeriesList

                ' Each item spans its activity's own start and end, and timeless activities are
                ' shown as all-day items.
                Dim i As New Janus.Windows.TimeLine.TimeLineItem(activity.OccurTime, activity.OccurEndTime)

                i.AllDayEvent = activity.IsTimeless

                i.Text = activity.Regarding
                ' The prefixes are applied private first, then banner, so an item reads "[B] [P]
                ' Regarding". TimeLine1_ItemChanged strips them again before it saves Regarding.
                If (activity.IsPrivate) Then i.Text = "[P] " + i.Text
                If (activity.UseAllDayBanner) Then i.Text = "[B] " + i.Text
                ' The activity is kept in Tag so that the double-click and ItemChanged handlers
                ' can reach the framework object.
                i.Tag = activity
                Timeline1.Items.Add(i)
                ' Only date parts are compared, so a moved start lands on midnight of that day.
                If (activity.OccurTime.Date < settimelinerange) Then
                    settimelinerange = activity.OccurTime.Date
                End If

                If (activity.OccurEndTime.Date > TimeLineEndRange) Then
                    TimeLineEndRange = activity.OccurEndTime.Date
                End If

            Next

            ' Shows the timeline from one day before the earliest start; an earliest start of
            ' midnight on the 3rd gives midnight on the 2nd.
            Timeline1.FirstDate = settimelinerange.AddDays(-1)


        Catch ex As Exception
            LogError.Write(ex, "RefreshSeriesList:PopulateTimeLine")
        End Try
    End Sub

    ''' <summary>
    ''' The activity argument is not checked, so clearing any activity reloads the whole series.
    ''' </summary>
    Friend Sub ActivityCleared(ByVal Activity As Act.Framework.Activities.IActivity)
        Try
            RefreshSeriesList()

        Catch ex As Exception
            LogError.Write(ex, "ActivityCleared")
        End Try
    End Sub

    ''' <summary>
    ''' Same as ActivityCleared: any uncleared activity causes a full reload.
    ''' </summary>
    Friend Sub ActivityUnCleared(ByVal Activity As Act.Framework.Activities.IActivity)
        Try
            RefreshSeriesList()

        Catch ex As Exception
            LogError.Write(ex, "ActivityUnCleared")
        End Try
    End Sub

    ''' <summary>
    ''' Looks up each newly created activity by its id and gives it the anchor's series id before
    ''' saving it, which is how activities created from the timeline join the series. If the lookup
    ''' returns nothing, only the reload runs.
    ''' </summary>
    Friend Sub ACTAPP_CreateActivityComplete(ByVal ActivityTemplate As Act.Framework.Activities.IActivity)
        Try

            Dim ThisActivity As Act.Framework.Activities.Activity = Nothing

            ThisActivity = Gallanex.Common.Classes.Activities.GetActivityByGuid(HostFramework, ActivityTemplate.ActivityId, FirstInstanceRestriction.CurrentOccurance, True)

            If ThisActivity IsNot Nothing Then
                ThisActivity.ActivitySeriesAppliedId = Activity.ActivitySeriesAppliedId
                ThisActivity.Update()

            End If


            RefreshSeriesList()

        Catch ex As Exception
            LogError.Write(ex, "ACTAPP_CreateActivityComplete")
        End Try
    End Sub
    ''' <summary>
    ''' The updated activity is not inspected; any update reported by the framework reloads the
    ''' series.
    ''' </summary>
    Friend Sub ACTAPP_UpdateActivityComplete(ByVal Activity As Act.Framework.Activities.IActivity)
        Try
            RefreshSeriesList()

        Catch ex As Exception
            LogError.Write(ex, "ACTAPP_UpdateActivityComplete")
        End Try
    End Sub

    ''' <summary>
    ''' The key, times and recurrence flag are not used; the reload just drops whatever no longer
    ''' matches the series id.
    ''' </summary>
    Private Sub ACTAPP_DeleteActivityComplete(ByVal activityKey As System.Guid, ByVal startTime As DateTime, ByVal endTime As DateTime, ByVal isRecurring As Boolean)
        Try
            RefreshSeriesList()

        Catch ex As Exception
            LogError.Write(ex, "ACTAPP_DeleteActivityComplete")
        End Try
    End Sub

    ''' <summary>
    ''' Toggles the timeline panel, labels the button with what the next click will do, and then
    ''' reloads.
    ''' </summary>
    Private Sub UiBtnShowTimeLine_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles UiBtnShowTimeLine.Click
        Try

            If (SplitContainer1.Panel2Collapsed) Then
                UiBtnShowTimeLine.Text = "Hide Timeline"
                SplitContainer1.Panel2Collapsed = False
            Else
                UiBtnShowTimeLine.Text = "Show Timeline"
                SplitContainer1.Panel2Collapsed = True

            End If

            RefreshSeriesList()

        Catch ex As Exception
            LogError.Write(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' A hit test chooses the action: a double-click on the date area creates an activity at the
    ''' clicked time, a double-click on an item edits that item's activity, and other areas do
    ''' nothing.
    ''' </summary>
    Private Sub timeLine1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timeline1.DoubleClick

        Dim area As TimeLineArea = Timeline1.HitTest()
        If (area = TimeLineArea.Date) Then

            Try

                Dim IsDayView As Boolean = False


                ' Creation runs only when the Schedule.MouseDoubleClick preference is exactly
                ' "TRUE". The type comes from a second preference, and the calendar owner defaults
                ' to the current user's own record.
                If (Preferences.GetValue("Schedule.MouseDoubleClick") = "TRUE") Then

                    Dim calendarDelegateGrantor As Act.Framework.CalendarDelegates.CalendarDelegateGrantor = HostFramework.CalendarDelegates.GetCalendarDelegateGrantorByAccessorId(HostFramework.Contacts.GetMyRecord.ID)
                    Dim activityType As ActivityType = HostFramework.Activities.GetActivityType(Preferences.GetValue("Schedule.MouseDoubleClickActivityType"))

                    Dim ClikcedDisplayedStartTime As Date
                    Dim ClikcedDisplayedEndTime As Date

                    Dim SameDay As Boolean = True


                    If ((CType(sender, Janus.Windows.TimeLine.TimeLine).SelectedRange.Start.Date.AddDays(1) = CType(sender, Janus.Windows.TimeLine.TimeLine).SelectedRange.End.Date)) Then
                    Else

                    End If


                    If SameDay = True Then

                        Dim ddd As String = Preferences.GetValue("Calendar.MultipleColumns")

                        ' Calendar.MultipleColumns can replace the owner or the type, but only
                        ' when the sender is a schedule control with a current owner; in every
                        ' other case the defaults above remain.
                        Select Case ddd
                            Case "USER"
                                If (TypeOf sender Is Janus.Windows.Schedule.Schedule AndAlso Not CType(sender, Janus.Windows.Schedule.Schedule).CurrentOwner Is Nothing) Then
                                    calendarDelegateGrantor = HostFramework.CalendarDelegates.GetCalendarDelegateGrantorByAccessorId(New System.Guid(CType(sender, Janus.Windows.Schedule.Schedule).CurrentOwner.Key))
                                Else
                                    calendarDelegateGrantor = HostFramework.CalendarDelegates.GetCalendarDelegateGrantorByAccessorId(HostFramework.Contacts.GetMyRecord.ID)

                                End If


                            Case "RESOURCE"


                            Case "TYPE"
                                If (TypeOf sender Is Janus.Windows.Schedule.Schedule AndAlso Not CType(sender, Janus.Windows.Schedule.Schedule).CurrentOwner Is Nothing) Then
                                    activityType = HostFramework.Activities.GetActivityType(CType(sender, Janus.Windows.Schedule.Schedule).CurrentOwner.Text)

                                End If

                            Case "PRIORITYNAME"

                        End Select

                        ' Falls back to type 1 when the preference names no known type, so
                        ' activityType.Name below has a value.
                        If activityType Is Nothing Then activityType = HostFramework.Activities.GetActivityType(1)
                        If activityType Is Nothing Then activityType = HostFramework.Activities.GetActivityType(1) ' toss
                        ' The edit style starts from the form configured for the type, is forced
                        ' to wizard style in series and project timeline views, and holding
                        ' Ctrl+Alt during the click overrides both with the full form.
                        Dim EditStyle As Gallanex.Common.Classes.Activities.EditStyle = Gallanex.Common.Classes.Activities.GetEditStyle(UsrViewCalendar.odsTypesEditForms, activityType.Name)
                        If ((UsrViewCalendar.EntityViewMode = EntityViewMode.ActivitySeries) Or UsrViewCalendar.EntityViewMode = EntityViewMode.ProjectTimeLine) Then EditStyle = Gallanex.Common.Classes.Activities.EditStyle.WizardStyle
                        If (My.Computer.Keyboard.CtrlKeyDown And My.Computer.Keyboard.AltKeyDown) Then EditStyle = Gallanex.Common.Classes.Activities.EditStyle.FullForm


                        ' The new activity starts at the clicked time and lasts 60 minutes; a
                        ' click at 14:00 gives 14:00 to 15:00.
                        ClikcedDisplayedStartTime = Timeline1.GetDateTimeAt()

                        ClikcedDisplayedEndTime = ClikcedDisplayedStartTime.AddMinutes(60)


                        ' Managers for the extended-activity and relation custom entities are
                        ' passed to the shared create routine.
                        Dim CustomEntityManager = Gallanex.Common.Classes.CustomSubEntity.GetEntityManager(HostFramework, Gallanex.Common.Classes.ACTData.GALLANEX_EXTENDED_ACTIVITY)
                        Dim RelationEntityCustomManager = Gallanex.Common.Classes.CustomSubEntity.GetEntityManager(HostFramework, Gallanex.Common.Classes.ACTData.GALLANEX_RELATION_ENTITY_NAME)

                        Gallanex.Common.Classes.Activities.NewActivity(HostApplication, HostFramework, _
                                           Me.usrViewTaskList.EntityDataMode, _
                                           activityType, ClikcedDisplayedStartTime, _
                                           ClikcedDisplayedEndTime, _
                                           calendarDelegateGrantor, EditStyle, _
                                           CustomEntityManager, RelationEntityCustomManager)



                        ' Reloads after the create routine returns. The series id itself is
                        ' applied in ACTAPP_CreateActivityComplete.
                        RefreshSeriesList()

                    End If

                End If

            Catch ex As Exception
                LogError.Write(ex, "Schedule1_DoubleClick")
            End Try
        ElseIf (area = TimeLineArea.Item) Then
            ' Tag holds the Activity stored by RefreshSeriesList.
            Dim ClickTimeItem As TimeLineItem = Timeline1.GetItemAt()
            If (Not ClickTimeItem Is Nothing) Then
                EditActivity(ClickTimeItem.Tag)
            End If

        End If

    End Sub


    ''' <summary>
    ''' Opens the activity in the shared editor using the same style rules as creation: wizard style
    ''' in series and project timeline views, otherwise the configured form for the activity's type,
    ''' and full form whenever Ctrl+Alt is held. Both views are reloaded after the editor call
    ''' returns.
    ''' </summary>
    Private Sub EditActivity(ByVal Activity As Activity)


        Try
            Dim CustomEntityManager = Gallanex.Common.Classes.CustomSubEntity.GetEntityManager(HostFramework, Gallanex.Common.Classes.ACTData.GALLANEX_EXTENDED_ACTIVITY)

            Dim RelationEntityCustomManager = Gallanex.Common.Classes.CustomSubEntity.GetEntityManager(HostFramework, Gallanex.Common.Classes.ACTData.GALLANEX_RELATION_ENTITY_NAME)

            If ((UsrViewCalendar.EntityViewMode = EntityViewMode.ActivitySeries) Or UsrViewCalendar.EntityViewMode = EntityViewMode.ProjectTimeLine) Then
                Dim EditStyle2 As Gallanex.Common.Classes.Activities.EditStyle = Gallanex.Common.Classes.Activities.EditStyle.WizardStyle
                If (My.Computer.Keyboard.CtrlKeyDown And My.Computer.Keyboard.AltKeyDown) Then EditStyle2 = Gallanex.Common.Classes.Activities.EditStyle.FullForm

                Gallanex.Common.Classes.Activities.EditActivity(HostFramework, Me.usrViewTaskList.EntityDataMode, Activity, False, EditStyle2, CustomEntityManager, RelationEntityCustomManager)
            Else
                Dim EditStyle As Gallanex.Common.Classes.Activities.EditStyle = Gallanex.Common.Classes.Activities.GetEditStyle(UsrViewCalendar.odsTypesEditForms, Activity.TypeName)

                If (My.Computer.Keyboard.CtrlKeyDown And My.Computer.Keyboard.AltKeyDown) Then EditStyle = Gallanex.Common.Classes.Activities.EditStyle.FullForm

                Gallanex.Common.Classes.Activities.EditActivity(HostFramework, Me.usrViewTaskList.EntityDataMode, Activity, False, EditStyle, CustomEntityManager, RelationEntityCustomManager)
            End If

            RefreshSeriesList()

        Catch ex As Exception
            LogError.Write(ex, "EditActivity")
        End Try

    End Sub

    ''' <summary>
    ''' Writes a dragged or resized item back to its activity. The event's item is used
    ''' first, then the first selected item. With no selection, SelectedItems(0) throws, and the
    ''' exception is caught and logged.
    ''' </summary>
    Private Sub TimeLine1_ItemChanged(ByVal sender As Object, ByVal e As Janus.Windows.TimeLine.ItemChangeEventArgs) Handles Timeline1.ItemChanged
        Try

            ' The item carried by the event is preferred; the selection is used only when the
            ' event carries no item.
            Dim cliclkedItem As TimeLineItem = e.Item
            If cliclkedItem Is Nothing Then

                cliclkedItem = CType(Timeline1.SelectedItems(0), TimeLineItem)
            End If

            If cliclkedItem IsNot Nothing Then
                Dim myActivity As Act.Framework.Activities.Activity = CType(cliclkedItem.Tag, Act.Framework.Activities.Activity)
                If (myActivity IsNot Nothing) Then

                    ' Start, end and text are all copied from the item; the display prefixes are
                    ' removed from the text before it is saved as Regarding.
                    myActivity.OccurTime = cliclkedItem.StartTime
                    myActivity.OccurEndTime = cliclkedItem.EndTime
                    Dim NewRegarding As String = cliclkedItem.Text
                    ' The banner prefix is removed first because RefreshSeriesList puts it
                    ' outermost: "[B] [P] Call" becomes "[P] Call" and then "Call". A prefix is
                    ' removed only while its flag is still set, so leading text that does not
                    ' match a set flag is saved unchanged.
                    If (myActivity.UseAllDayBanner AndAlso NewRegarding.StartsWith("[B] ")) Then NewRegarding = NewRegarding.Substring(4)
                    If (myActivity.IsPrivate AndAlso NewRegarding.StartsWith("[P] ")) Then NewRegarding = NewRegarding.Substring(4)
                    myActivity.Regarding = NewRegarding
                    ' Saves to the framework and then reloads, which rebuilds every item and its
                    ' prefixes from the saved activities.
                    myActivity.Update()
                    RefreshSeriesList()

                End If


            End If


        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "TimeLine1_ItemChanged")
        End Try
    End Sub
End Class
