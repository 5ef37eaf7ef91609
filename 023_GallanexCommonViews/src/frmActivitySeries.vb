' Shows every activity that shares the opened activity's series id, both as a task-list grid in
' the left split panel and as a Janus timeline in the right panel. The constructor stores the host
' references, builds both views, fills them through RefreshSeriesList and then subscribes to the
' framework's activity events. Each of those events, focus gain, the timeline toggle, an edit and
' a timeline change re-reads the series and rebuilds both views from scratch. Double-clicking
' empty timeline body can create a new activity, double-clicking an item opens its editor, and
' changing an item writes its times and text back. Closing the form unsubscribes, but only while
' the framework is still logged on.
Imports Gallanex.Common.Utilities

Public Class frmActivitySeries
    Private ApplicationMode As Gallanex.Common.Utilities.GallanexEnumorators.ApplicationMode
    Private UsrViewCalendar As UsrViewCalendar = Nothing
    Private Preferences As Gallanex.Common.Classes.Preferences_Calendar = Nothing
    Private HostApplication As Act.UI.ActApplication
    Private HostFramework As Act.Framework.ActFramework
    ''' <summary>
    ''' Holds the list from the last successful load; if a later load throws, the timeline loop
    ''' reuses this older list, and on a first failed load it is still Nothing, so the timeline step
    ''' throws and is logged.
    ''' </summary>
    Private ActivitySeriesList As Act.Framework.Activities.ActivityList = Nothing
    ''' <summary>
    ''' The activity the form was opened for; only its ActivitySeriesAppliedId is read, to choose
    ''' the series and to stamp newly created activities.
    ''' </summary>
    Private Activity As Act.Framework.Activities.Activity = Nothing

    Friend usrViewTaskList As UsrViewTaskList = Nothing

#Region "Public Methods"
    ''' <summary>
    ''' InitializeComponent must run first because SplitContainer1 is used below, and
    ''' usrViewTaskList and Timeline1 must both exist before RefreshSeriesList, which fills them.
    ''' </summary>
    Public Sub New(ByVal HostApplication As Act.UI.ActApplication, _
                   ByVal HostFramework As Act.Framework.ActFramework, _
                   ByVal Activity As Act.Framework.Activities.Activity, _
                   ByVal UsrViewCalendar As UsrViewCalendar, _
                   ByVal Preferences As Gallanex.Common.Classes.Preferences_Calendar, _
                   ByVal ApplicationMode As Gallanex.Common.Utilities.GallanexEnumorators.ApplicationMode)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.Activity = Activity
        Me.UsrViewCalendar = UsrViewCalendar
        Me.Preferences = Preferences
        Me.ApplicationMode = ApplicationMode

        usrViewTaskList = New UsrViewTaskList(Me.HostApplication, Me.HostFramework, Gallanex.Common.Utilities.GallanexEnumorators.EntityViewMode.Gridview, Gallanex.Common.Utilities.GallanexEnumorators.EntityTabMode.SingleEntity, "\ActivitySeries\", ApplicationMode)
        ' Timeline1 carries Handles clauses, so assigning a new instance moves those DoubleClick
        ' and ItemChanged handlers onto this new control.
        Timeline1 = New Global.Janus.Windows.TimeLine.TimeLine
        usrViewTaskList.usrGridEXActivities.GridExActivities.HideSelection = Global.Janus.Windows.GridEX.HideSelection.Always
        RefreshSeriesList()

        ' Both controls are docked to fill their panels and brought to the front so they cover
        ' whatever the designer placed there.
        SplitContainer1.Panel1.Controls.Add(usrViewTaskList)
        usrViewTaskList.Dock = Windows.Forms.DockStyle.Fill
        usrViewTaskList.BringToFront()

        SplitContainer1.Panel2.Controls.Add(Timeline1)
        Timeline1.Dock = Windows.Forms.DockStyle.Fill
        Timeline1.BringToFront()

        ' The handlers are attached only after the first fill; they stay on the framework until
        ' FormClosing removes them.
        AddHandler Me.HostFramework.Activities.CreateActivityComplete, AddressOf ACTAPP_CreateActivityComplete
        AddHandler Me.HostFramework.Activities.UpdateActivityComplete, AddressOf ACTAPP_UpdateActivityComplete
        AddHandler Me.HostFramework.Activities.DeleteActivityComplete, AddressOf ACTAPP_DeleteActivityComplete
        AddHandler Me.HostFramework.Activities.ActivityCleared, AddressOf ActivityCleared
        AddHandler Me.HostFramework.Activities.ActivityUncleared, AddressOf ActivityUnCleared
        usrViewTaskList.RemoveHostAppplicationHandlers()
    End Sub

    ''' <summary>
    ''' When the framework is no longer logged on, the five handlers are left attached.
    ''' </summary>
    Private Sub meclose(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        If HostFramework.IsLoggedOn() Then
            RemoveHandler HostFramework.Activities.CreateActivityComplete, AddressOf ACTAPP_CreateActivityComplete
            RemoveHandler HostFramework.Activities.UpdateActivityComplete, AddressOf ACTAPP_UpdateActivityComplete
            RemoveHandler HostFramework.Activities.DeleteActivityComplete, AddressOf ACTAPP_DeleteActivityComplete
            RemoveHandler HostFramework.Activities.ActivityCleared, AddressOf ActivityCleared
            RemoveHandler HostFramework.Activities.ActivityUncleared, AddressOf ActivityUnCleared
        End If
    End Sub
    Private Sub MeGotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.GotFocus
        RefreshSeriesList()
    End Sub
    ''' <summary>
    ''' Two separate Try blocks are used, so a failure while filling the grid is logged and the
    ''' timeline is still rebuilt.
    ''' </summary>
    Private Sub RefreshSeriesList()
        Try
            ActivitySeriesList = Classes.GetActivitySeriesListByGuid(HostFramework, Activity.ActivitySeriesAppliedId)

            ' The array is cleared before refilling, so repeated refreshes never duplicate rows.
            usrViewTaskList.AryActivities.Clear()
            For Each PopulatedActivity As Act.Framework.Activities.Activity In ActivitySeriesList
                usrViewTaskList.AryActivities.Add(PopulatedActivity)
            Next
            usrViewTaskList.RefreshTaskListArray()
        Catch PopulateSeriesListException As Exception
            LogError.Write(PopulateSeriesListException, "RefreshSeriesList:PopulateSchedule")
        End Try

        Try
            Timeline1.Items.Clear()
            ' Both bounds start at the current moment, so the visible range always reaches today.
            ' For example, activities ten days ago and five days ahead give StartDate as the date
            ' ten days ago and FirstDate one day earlier. If every activity lies in the future,
            ' StartDate stays at now.
            Dim StartDate As DateTime = DateTime.Now
            Dim EndDate As DateTime = DateTime.Now
            For Each PopulatedActivity As Act.Framework.Activities.Activity In ActivitySeriesList
                Dim TimelineItem As New Janus.Windows.TimeLine.TimeLineItem(PopulatedActivity.OccurTime, PopulatedActivity.OccurEndTime)
                TimelineItem.AllDayEvent = PopulatedActivity.IsTimeless
                TimelineItem.Text = PopulatedActivity.Regarding
                ' The private prefix is added first and the banner prefix second, so an activity
                ' that is both shows as "[B] [P] text"; TimeLine1_ItemChanged strips them in that
                ' order.
                If PopulatedActivity.IsPrivate Then TimelineItem.Text = "[P] " & TimelineItem.Text
                If PopulatedActivity.UseAllDayBanner Then TimelineItem.Text = "[B] " & TimelineItem.Text
                ' The activity kept in Tag is what EditActivity and TimeLine1_ItemChanged read
                ' back.
                TimelineItem.Tag = PopulatedActivity
                Timeline1.Items.Add(TimelineItem)
                If PopulatedActivity.OccurTime.Date < StartDate Then StartDate = PopulatedActivity.OccurTime.Date
                If PopulatedActivity.OccurEndTime.Date > EndDate Then EndDate = PopulatedActivity.OccurEndTime.Date
            Next
            Timeline1.FirstDate = StartDate.AddDays(-1)
        Catch PopulateSeriesListException As Exception
            LogError.Write(PopulateSeriesListException, "RefreshSeriesList:PopulateTimeLine")
        End Try
    End Sub
    ''' <summary>
    ''' Clearing or unclearing any activity triggers a full reload, whether or not it belongs to
    ''' this series.
    ''' </summary>
    Friend Sub ActivityCleared(ByVal Activity As Act.Framework.Activities.IActivity)
        Try
            RefreshSeriesList()
        Catch ex As Exception
            LogError.Write(ex, "ActivityCleared")
        End Try
    End Sub
    Friend Sub ActivityUnCleared(ByVal Activity As Act.Framework.Activities.IActivity)
        Try
            RefreshSeriesList()
        Catch ex As Exception
            LogError.Write(ex, "ActivityUnCleared")
        End Try
    End Sub
    ''' <summary>
    ''' Any activity whose creation is reported while this form is subscribed is reloaded as its
    ''' actual instance, given the opened activity's series id, saved, and then the views are
    ''' reloaded.
    ''' </summary>
    Friend Sub ACTAPP_CreateActivityComplete(ByVal ActivityTemplate As Act.Framework.Activities.IActivity)
        Try
            Dim CreatedActivity As Act.Framework.Activities.Activity = Nothing
            CreatedActivity = Classes.GetActivityByGuid(HostFramework, ActivityTemplate.ActivityId, Act.Framework.Activities.FirstInstanceRestriction.Actual, True)
            ' A lookup that returns Nothing skips the stamping, but the refresh still runs.
            If CreatedActivity IsNot Nothing Then
                CreatedActivity.ActivitySeriesAppliedId = Activity.ActivitySeriesAppliedId
                CreatedActivity.Update()
            End If
            RefreshSeriesList()
        Catch ex As Exception
            LogError.Write(ex, "ACTAPP_CreateActivityComplete")
        End Try
    End Sub
    Friend Sub ACTAPP_UpdateActivityComplete(ByVal Activity As Act.Framework.Activities.IActivity)
        Try
            RefreshSeriesList()
        Catch ex As Exception
            LogError.Write(ex, "ACTAPP_UpdateActivityComplete")
        End Try
    End Sub
    ''' <summary>
    ''' Only the refresh is used here; the deleted key, times and recurrence flag are ignored.
    ''' </summary>
    Private Sub ACTAPP_DeleteActivityComplete(ByVal activityKey As System.Guid, ByVal startTime As Date, ByVal endTime As Date, ByVal isRecurring As Boolean)
        Try
            RefreshSeriesList()
        Catch ex As Exception
            LogError.Write(ex, "ACTAPP_DeleteActivityComplete")
        End Try
    End Sub
    ''' <summary>
    ''' Flips whether the timeline panel is collapsed, sets the button caption and reloads both
    ''' views.
    ''' </summary>
    Private Sub UiBtnShowTimeLine_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiBtnShowTimeLine.Click
        Try
            If SplitContainer1.Panel2Collapsed Then
                UiBtnShowTimeLine.Text = "Show Timeline"
                SplitContainer1.Panel2Collapsed = False
            Else
                UiBtnShowTimeLine.Text = "Hide Timeline"
                SplitContainer1.Panel2Collapsed = True
            End If
            RefreshSeriesList()

        Catch ex As Exception
            LogError.Write(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' A hit on empty body may create an activity at the clicked time; a hit on an item opens that
    ''' item's editor; other areas do nothing.
    ''' </summary>
    Private Sub timeLine1_DoubleClick(sender As Object, e As System.EventArgs) Handles Timeline1.DoubleClick
        Dim hitTestResult As Global.Janus.Windows.TimeLine.TimeLineArea = Timeline1.HitTest()
        If hitTestResult = Global.Janus.Windows.TimeLine.TimeLineArea.Body Then
            Try
                Dim MouseDoubleClick As Boolean = False

                ' The preference value is compared to the exact string "TRUE".
                If Preferences.GetValue("Schedule.MouseDoubleClick") = "TRUE" Then
                    ' By default the new activity is created on the current user's own calendar,
                    ' of the type named in the Schedule.MouseDoubleClickActivityType preference.
                    Dim CalendarDelegateGrantor As Act.Framework.CalendarDelegates.CalendarDelegateGrantor = HostFramework.CalendarDelegates.GetCalendarDelegateGrantorByAccessorId(HostFramework.Contacts.GetMyRecord.ID)
                    Dim ActivityType As Act.Framework.Activities.ActivityType = HostFramework.Activities.GetActivityType(Preferences.GetValue("Schedule.MouseDoubleClickActivityType"))
                    ' This flag is never changed, so creation always proceeds once the preference
                    ' check passes.
                    Dim MouseDoubleClickCreateActivity As Boolean = True

                    If MouseDoubleClickCreateActivity = True Then

                        Dim strDisplayColumns As String = Preferences.GetValue("Calendar.MultipleColumns")
                        ' USER takes the grantor from a Janus Schedule sender's current owner key
                        ' parsed as a Guid and otherwise falls back to the user's own record; TYPE
                        ' takes the type from that owner's text; RESOURCE, PRIORITYNAME and any
                        ' other value keep the defaults.
                        Select Case strDisplayColumns

                            Case "USER"
                                If TypeOf sender Is Global.Janus.Windows.Schedule.Schedule AndAlso CType(sender, Global.Janus.Windows.Schedule.Schedule).CurrentOwner IsNot Nothing Then
                                    CalendarDelegateGrantor = HostFramework.CalendarDelegates.GetCalendarDelegateGrantorByAccessorId(New Guid(CType(sender, Global.Janus.Windows.Schedule.Schedule).CurrentOwner.Key))
                                Else
                                    CalendarDelegateGrantor = HostFramework.CalendarDelegates.GetCalendarDelegateGrantorByAccessorId(HostFramework.Contacts.GetMyRecord.ID)
                                End If
                            Case "RESOURCE"
                            Case "TYPE"
                                If TypeOf sender Is Global.Janus.Windows.Schedule.Schedule AndAlso CType(sender, Global.Janus.Windows.Schedule.Schedule).CurrentOwner IsNot Nothing Then
                                    ActivityType = HostFramework.Activities.GetActivityType(CType(sender, Global.Janus.Windows.Schedule.Schedule).CurrentOwner.Text)
                                End If
                            Case "PRIORITYNAME"
                            Case Else

                        End Select
                        ' When the preferred type name resolves to nothing, activity type 1 is
                        ' used so that ActivityType.Name below is not read from Nothing.
                        If ActivityType Is Nothing Then ActivityType = HostFramework.Activities.GetActivityType(1)

                        If ActivityType Is Nothing Then ActivityType = HostFramework.Activities.GetActivityType(1)

                        Dim EditStyle As Gallanex.Common.Classes.Activities.EditStyle

                        'this should create a new event
                        EditStyle = Classes.GetEditStyle(UsrViewCalendar.odsTypesEditForms, ActivityType.Name)

                        ' In the GroupedNewsfeed and ActivitySeries view modes the per-type edit
                        ' style is replaced by Basic.
                        If UsrViewCalendar.EntityViewMode = Gallanex.Common.Utilities.GallanexEnumorators.EntityViewMode.GroupedNewsfeed Or UsrViewCalendar.EntityViewMode = Gallanex.Common.Utilities.GallanexEnumorators.EntityViewMode.ActivitySeries Then
                            EditStyle = Gallanex.Common.Classes.Activities.EditStyle.Basic
                        End If
                        ' Holding Ctrl and Alt forces the Classic editor; this check runs last, so
                        ' it overrides both earlier choices.
                        If My.Computer.Keyboard.CtrlKeyDown = True And My.Computer.Keyboard.AltKeyDown = True Then
                            EditStyle = Gallanex.Common.Classes.Activities.EditStyle.Classic
                        End If

                        ' The new activity lasts one hour from the clicked point, so a click at
                        ' 14:30 gives 14:30 to 15:30.
                        Dim DoubleClickTime As Date = Timeline1.GetDateTimeAt()
                        Dim EndDoubleClickTime As Date = DoubleClickTime.AddMinutes(60)
                        ' The extended-activity and relation custom sub-entity managers are looked
                        ' up on each use and passed to the create call.
                        Dim CustomActivityEntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of Classes.CustomSubEntityGallanex) = Classes.CustomSubEntity.GetEntityManager(HostFramework, Classes.ACTData.GALLANEX_EXTENDED_ACTIVITY)
                        Dim CustomRelationEntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of Classes.CustomSubEntityGallanex) = Classes.CustomSubEntity.GetEntityManager(HostFramework, Classes.ACTData.GALLANEX_RELATION_ENTITY_NAME)
                        Classes.NewActivity(HostApplication, HostFramework, usrViewTaskList.EntityDataMode, ActivityType, DoubleClickTime, EndDoubleClickTime, CalendarDelegateGrantor, EditStyle, CustomActivityEntityManager, CustomRelationEntityManager)
                        ' The list is reloaded once the create call returns; a reported creation
                        ' also reaches ACTAPP_CreateActivityComplete, which stamps the series id.
                        RefreshSeriesList()
                    End If
                End If
            Catch DoubleClickException As Exception
                LogError.Write(DoubleClickException, "Schedule1_DoubleClick")
            End Try
        ElseIf hitTestResult = Global.Janus.Windows.TimeLine.TimeLineArea.Items Then
            ' The item's Tag, an Object, is converted implicitly to an Activity when passed to
            ' EditActivity.
            Dim Item As Janus.Windows.TimeLine.TimeLineItem = Timeline1.GetItemAt()
            If Item IsNot Nothing Then
                EditActivity(Item.Tag)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Follows the same edit-style rules as creation, except that outside the two listed view modes
    ''' the style comes from the activity's own type name; the wait cursor set first is not restored
    ''' in this method.
    ''' </summary>
    Private Sub EditActivity(ByVal Activity As Act.Framework.Activities.Activity)
        Try
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            Dim CustomActivityEntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of Classes.CustomSubEntityGallanex) = Classes.CustomSubEntity.GetEntityManager(HostFramework, Classes.ACTData.GALLANEX_EXTENDED_ACTIVITY)
            Dim CustomRelationEntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of Classes.CustomSubEntityGallanex) = Classes.CustomSubEntity.GetEntityManager(HostFramework, Classes.ACTData.GALLANEX_RELATION_ENTITY_NAME)
            If UsrViewCalendar.EntityViewMode = Gallanex.Common.Utilities.GallanexEnumorators.EntityViewMode.GroupedNewsfeed Or UsrViewCalendar.EntityViewMode = Gallanex.Common.Utilities.GallanexEnumorators.EntityViewMode.ActivitySeries Then
                Dim EditStyle As Gallanex.Common.Classes.Activities.EditStyle = Gallanex.Common.Classes.Activities.EditStyle.Basic
                If My.Computer.Keyboard.CtrlKeyDown = True And My.Computer.Keyboard.AltKeyDown = True Then
                    EditStyle = Gallanex.Common.Classes.Activities.EditStyle.Classic
                End If
                Classes.EditActivity(HostApplication, HostFramework, usrViewTaskList.EntityDataMode, Activity, False, EditStyle, CustomActivityEntityManager, CustomRelationEntityManager)
            Else
                Dim EditStyle As Classes.Activities.EditStyle = Classes.GetEditStyle(UsrViewCalendar.odsTypesEditForms, Activity.TypeName)
                If My.Computer.Keyboard.CtrlKeyDown = True And My.Computer.Keyboard.AltKeyDown = True Then
                    EditStyle = Gallanex.Common.Classes.Activities.EditStyle.Classic
                End If
                Classes.EditActivity(HostApplication, HostFramework, usrViewTaskList.EntityDataMode, Activity, False, EditStyle, CustomActivityEntityManager, CustomRelationEntityManager)
            End If
            RefreshSeriesList()
        Catch ex As Exception
            LogError.Write(ex, "EditActivity")
        End Try
    End Sub
    ''' <summary>
    ''' Copies the item's start, end and text back onto its activity, removes the display prefixes,
    ''' saves the activity and reloads the views.
    ''' </summary>
    Private Sub TimeLine1_ItemChanged(ByVal sender As Object, ByVal e As Global.Janus.Windows.TimeLine.ItemChangeEventArgs) Handles Timeline1.ItemChanged
        Try

            Dim Item As Janus.Windows.TimeLine.TimeLineItem = e.Item
            ' When the event carries no item, the first selected item is used instead.
            If Item Is Nothing Then Item = Timeline1.SelectedItems(0)
            If Item IsNot Nothing Then
                Dim Activity As Act.Framework.Activities.Activity = Item.Tag
                If Activity IsNot Nothing Then
                    Activity.OccurTime = Item.StartTime
                    Activity.OccurEndTime = Item.EndTime
                    Activity.Regarding = Item.Text
                    ' "[B] " is stripped before "[P] " to undo the order used when building the
                    ' text, so "[B] [P] Call" becomes "[P] Call" and then "Call". A prefix is only
                    ' removed when the matching flag is set, so a typed "[P] " on a non-private
                    ' activity stays in Regarding.
                    If Activity.UseAllDayBanner AndAlso Activity.Regarding.StartsWith("[B] ") Then Activity.Regarding = Activity.Regarding.Substring(4)
                    If Activity.IsPrivate AndAlso Activity.Regarding.StartsWith("[P] ") Then Activity.Regarding = Activity.Regarding.Substring(4)
                    ' The activity is saved before the reload so that the reload reads the changed
                    ' values.
                    Activity.Update()
                    RefreshSeriesList()
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "TimeLine1_ItemChanged")
        End Try
    End Sub

#End Region

End Class
