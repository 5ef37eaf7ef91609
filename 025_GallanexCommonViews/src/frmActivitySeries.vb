' Shows every activity that shares the given activity's series-applied id in two views of the same
' data: a task list in the left panel and a timeline in the right. RefreshSeriesList is the single
' rebuild path, and the constructor, focus, framework activity events, the timeline toggle,
' double-clicks and item edits all end in it. It fetches the series, refills the task list's array
' and rebuilds timeline items, each tagged with its activity. The create handler stamps any
' activity created in the framework while the form is open into this series. The framework
' handlers attached in the constructor are removed on closing.
Imports Act.Framework
Imports Act.Framework.Activities

Imports Act.Framework.ReferenceNumbers

Imports Act.Framework.CalendarDelegates
Imports Act.Framework.MutableEntities
Imports Act.Framework.DiskEntities
Imports Act.Framework.Configuration
Imports Act.Framework.Roles
Imports Gallanex.Common.Utilities
Imports Act.Framework.Identity
Imports Act.Framework.Queries
Imports Act.Framework.CustomEntities

Public Class frmActivitySeries

    ''' <summary>
    ''' Both child views must exist before RefreshSeriesList runs, because it fills the task list
    ''' and the timeline in the same pass; the framework handlers are attached only after that first
    ''' fill.
    ''' </summary>
    Public Sub New(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework, ByVal Activity As Activities.Activity, ByVal UsrViewCalendar As UsrViewCalendar, ByVal Preferences As Classes.Preferences_Calendar)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        Me.HostApplication = HostApplication
        ' Add any initialization after the InitializeComponent() call.
        Me.HostFramework = HostFramework
        Me.Activity = Activity
        Me.UsrViewCalendar = UsrViewCalendar
        Me.Preferences = Preferences
        Me.usrViewTaskList = New Views.UsrViewTaskList(Me.HostApplication, Me.HostFramework, GallanexEnumorators.EntityViewMode.Open, GallanexEnumorators.EntityTabMode.Open, "\ActivitySeries\")
        ' Timeline1 is a WithEvents field, so assigning a new instance here moves the
        ' Handles-clause handlers (DoubleClick, ItemChanged) onto this instance.
        Timeline1 = New Janus.Windows.TimeLine.TimeLine
        ' InactiveHighlight keeps the selected grid rows visibly highlighted while focus is on the
        ' timeline or elsewhere.
        Me.usrViewTaskList.usrGridEXActivities.GridExActivities.HideSelection = Janus.Windows.GridEX.HideSelection.InactiveHighlight
        RefreshSeriesList()
        Me.SplitContainer1.Panel1.Controls.Add(Me.usrViewTaskList)
        Me.usrViewTaskList.Dock = DockStyle.Fill
        Me.usrViewTaskList.BringToFront()
        Me.SplitContainer1.Panel2.Controls.Add(Me.Timeline1)
        Me.Timeline1.Dock = DockStyle.Fill
        Me.Timeline1.BringToFront()

        ' These events fire for every activity in the framework, not only this series, and each
        ' one triggers a full rebuild of both views.
        AddHandler Me.HostFramework.Activities.CreateActivityComplete, AddressOf Me.ACTAPP_CreateActivityComplete
        AddHandler Me.HostFramework.Activities.UpdateActivityComplete, AddressOf Me.ACTAPP_UpdateActivityComplete
        AddHandler Me.HostFramework.Activities.DeleteActivityComplete, AddressOf Me.ACTAPP_DeleteActivityComplete
        AddHandler Me.HostFramework.Activities.ActivityCleared, AddressOf Me.ActivityCleared
        AddHandler Me.HostFramework.Activities.ActivityUncleared, AddressOf Me.ActivityUnCleared
        ' The task list's host-application handlers are detached because this form decides the
        ' task list's contents itself through RefreshSeriesList.
        usrViewTaskList.RemoveHostAppplicationHandlers()

    End Sub
    ''' <summary>
    ''' The task list leaves the host's logon, logoff, closing and View Refresh events. The
    ''' framework's handlers are detached only while the framework is still logged on; otherwise
    ''' they stay attached.
    ''' </summary>
    Private Sub meclose(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        usrViewTaskList.RemoveHandlersForHost()
        usrViewTaskList.ACTRefreshMenu = Nothing
        If HostFramework.IsLoggedOn Then
            RemoveHandler Me.HostFramework.Activities.CreateActivityComplete, AddressOf Me.ACTAPP_CreateActivityComplete
            RemoveHandler Me.HostFramework.Activities.UpdateActivityComplete, AddressOf Me.ACTAPP_UpdateActivityComplete
            RemoveHandler Me.HostFramework.Activities.DeleteActivityComplete, AddressOf Me.ACTAPP_DeleteActivityComplete
            RemoveHandler Me.HostFramework.Activities.ActivityCleared, AddressOf Me.ActivityCleared
            RemoveHandler Me.HostFramework.Activities.ActivityUncleared, AddressOf Me.ActivityUnCleared
        End If
    End Sub
    Private UsrViewCalendar As UsrViewCalendar = Nothing
    Private Preferences As Classes.Preferences_Calendar = Nothing
    Private HostApplication As Act.UI.ActApplication
    Private HostFramework As Act.Framework.ActFramework
    ''' <summary>
    ''' The last fetched series. If a fetch throws, the previous list stays here and the timeline is
    ''' rebuilt from it; if the very first fetch fails, it stays Nothing, and the timeline loop then
    ''' throws and only logs.
    ''' </summary>
    Private ActivitySeriesList As Act.Framework.Activities.ActivityList = Nothing
    ''' <summary>
    ''' The seed activity. Only its ActivitySeriesAppliedId is read: to look up the series and to
    ''' stamp newly created activities.
    ''' </summary>
    Private Activity As Act.Framework.Activities.Activity = Nothing
    Friend usrViewTaskList As UsrViewTaskList = Nothing

    ''' <summary>
    ''' Refreshing on focus picks up changes made in edit windows opened from this form.
    ''' </summary>
    Private Sub MeGotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.GotFocus
        RefreshSeriesList()
    End Sub
    Private Sub RefreshSeriesList()
        Try
            ' The series is looked up by the seed activity's series id, so the seed itself appears
            ' only if it carries that id.
            Me.ActivitySeriesList = Classes.Activities.GetActivitySeriesListByGuid(Me.HostFramework, Me.Activity.ActivitySeriesAppliedId)
            Me.usrViewTaskList.AryActivities.Clear()
            For Each a As Act.Framework.Activities.Activity In Me.ActivitySeriesList
                Me.usrViewTaskList.AryActivities.Add(a)
            Next
            Me.usrViewTaskList.RefreshTaskListArray()
        Catch ex As System.Exception
            LogError.Write(ex, "RefreshSeriesList:PopulateSchedule")
        End Try
        Try
            Me.Timeline1.Items.Clear()
            ' Both bounds start at the current time, so the earliest date can only move back from
            ' today.
            Dim minDate As DateTime = DateTime.Now
            Dim maxDate As DateTime = DateTime.Now
            For Each t As Act.Framework.Activities.Activity In Me.ActivitySeriesList
                Dim titem As Janus.Windows.TimeLine.TimeLineItem = New Janus.Windows.TimeLine.TimeLineItem(t.OccurTime, t.OccurEndTime)
                titem.AllDayEvent = t.IsTimeless
                titem.Text = t.Regarding

                ' With both flags set, the text becomes "[B] [P] Regarding", because the banner
                ' prefix is added last; TimeLine1_ItemChanged strips the prefixes in that same
                ' order.
                If t.IsPrivate Then titem.Text = "[P] " & titem.Text
                If t.UseAllDayBanner Then titem.Text = "[B] " & titem.Text
                ' The tag carries the activity so that a double-click or an item change can reach
                ' it without a lookup.
                titem.Tag = t
                Me.Timeline1.Items.Add(titem)
                If t.OccurTime.Date < minDate Then
                    minDate = t.OccurTime.Date
                End If
                If t.OccurEndTime.Date > maxDate Then
                    maxDate = t.OccurEndTime.Date
                End If
            Next
            ' The view opens one day before the earliest start. For example, with activities on
            ' the 10th and 12th and today the 15th, minDate is the 10th and FirstDate the 9th. If
            ' the whole series lies in the future, FirstDate is yesterday.
            Me.Timeline1.FirstDate = minDate.AddDays(-1)
        Catch ex As System.Exception
            LogError.Write(ex, "RefreshSeriesList:PopulateTimeLine")
        End Try
    End Sub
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
    ''' The created activity is fetched again by its id as a full Activity so that it can be changed
    ''' and saved with the series id of this form's seed activity.
    ''' </summary>
    Friend Sub ACTAPP_CreateActivityComplete(ByVal ActivityTemplate As Act.Framework.Activities.IActivity)
        Try
            Dim att As Activities.Activity = Nothing
            att = Gallanex.Common.Classes.Activities.GetActivityByGuid(Me.HostFramework, ActivityTemplate.ActivityID, FirstInstanceRestriction.None, True)
            If Not att Is Nothing Then
                ' Activity here is the form's seed field, not the event argument, which is named
                ' ActivityTemplate.
                att.ActivitySeriesAppliedId = Activity.ActivitySeriesAppliedId
                att.Update()
            End If
            RefreshSeriesList()
        Catch ex As System.Exception
            LogError.Write(ex, "ACTAPP_CreateActivityComplete")
        End Try
    End Sub
    ''' <summary>
    ''' The parameter shadows the seed field but is not used; any update simply triggers a rebuild.
    ''' </summary>
    Friend Sub ACTAPP_UpdateActivityComplete(ByVal Activity As Act.Framework.Activities.IActivity)
        Try
            RefreshSeriesList()
        Catch ex As System.Exception
            LogError.Write(ex, "ACTAPP_UpdateActivityComplete")
        End Try
    End Sub
    Private Sub ACTAPP_DeleteActivityComplete(ByVal activityKey As System.Guid, ByVal startTime As System.DateTime, ByVal endTime As System.DateTime, ByVal isRecurring As Boolean)
        Try
            RefreshSeriesList()
        Catch ex As System.Exception
            LogError.Write(ex, "ACTAPP_DeleteActivityComplete")
        End Try
    End Sub

    ''' <summary>
    ''' The button text names the next action. The rebuild after toggling fills the timeline as it
    ''' becomes visible.
    ''' </summary>
    Private Sub UiBtnShowTimeLine_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles UiBtnShowTimeLine.Click
        Try
            If Me.SplitContainer1.Panel2Collapsed Then
                Me.UiBtnShowTimeLine.Text = "Hide Timeline"
                Me.SplitContainer1.Panel2Collapsed = False
            Else
                Me.UiBtnShowTimeLine.Text = "Show Timeline"
                Me.SplitContainer1.Panel2Collapsed = True
            End If
            Me.RefreshSeriesList()

        Catch ex As System.Exception
            LogError.Write(ex, "")
        End Try
    End Sub

    Private Sub timeLine1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timeline1.DoubleClick
        Dim TimeLineArea As Janus.Windows.TimeLine.TimeLineArea = Me.Timeline1.HitTest()
        ' Hit area 7 leads to creating an activity and area 3 to editing the item under the
        ' cursor; any other area does nothing.
        If TimeLineArea = 7 Then
            Try
                Dim clickedOnItem As Boolean = False


                ' Creation needs the preference to equal "TRUE" exactly; the comparison is
                ' case-sensitive.
                If Preferences.GetValue("Schedule.MouseDoubleClick") = "TRUE" Then
                    Dim atm As Act.Framework.Activities.ActivityType
                    ' The calendar grantor defaults to the one for the current user's own contact
                    ' record.
                    Dim mcr As Act.Framework.CalendarDelegates.CalendarDelegateGrantor = Me.HostFramework.CalendarDelegates.GetCalendarDelegateGrantorByAccessorId(Me.HostFramework.Contacts.GetMyRecord.ID)
                    ' The activity type is named by a preference; if no type matches, the fallback
                    ' below applies.
                    atm = HostFramework.Activities.GetActivityType(Preferences.GetValue("Schedule.MouseDoubleClickActivityType"))
                    Dim inView As Boolean = True

                    If CType(sender, Janus.Windows.TimeLine.TimeLine).SelectedRange.Start.Date.AddDays(+1) = CType(sender, Janus.Windows.TimeLine.TimeLine).SelectedRange.End.Date Then
                        'check if in weekview, monthview, yearview
                    End If


                    If inView Then
                        'enable drag and drop creation now....

                        Select Case Preferences.GetValue("Calendar.MultipleColumns")
                            Case "USER"
                                If Not TypeOf sender Is Janus.Windows.Schedule.Schedule OrElse CType(sender, Janus.Windows.Schedule.Schedule).CurrentOwner Is Nothing Then
                                    mcr = Me.HostFramework.CalendarDelegates.GetCalendarDelegateGrantorByAccessorId(HostFramework.Contacts.GetMyRecord.ID)
                                Else
                                    mcr = Me.HostFramework.CalendarDelegates.GetCalendarDelegateGrantorByAccessorId(New Guid(CType(sender, Janus.Windows.Schedule.Schedule).CurrentOwner.Key))
                                End If
                            Case "RESOURCE"

                            Case "TYPE"
                                If TypeOf sender Is Janus.Windows.Schedule.Schedule AndAlso Not CType(sender, Janus.Windows.Schedule.Schedule).CurrentOwner Is Nothing Then
                                    'multiple columns are facilitated in regards to type (same type but different resource or user or priority)
                                    atm = HostFramework.Activities.GetActivityType(CType(sender, Janus.Windows.Schedule.Schedule).CurrentOwner.Text)
                                End If
                            Case "PRIORITYNAME"

                        End Select

                        ' Type 1 is used when the preference names no known type.
                        If atm Is Nothing Then atm = HostFramework.Activities.GetActivityType(1)
                        If atm Is Nothing Then atm = HostFramework.Activities.GetActivityType(1)
                        ' The edit style comes from the form configured for the type. Schedule and
                        ' week calendar modes force a new window, and holding Ctrl+Alt overrides
                        ' both to inline.
                        Dim aeds As Classes.Activities.EditStyle = Gallanex.Common.Classes.Activities.GetEditStyle(Me.UsrViewCalendar.odsTypesEditForms, atm.Name)

                        If Me.UsrViewCalendar.EntityViewMode = GallanexEnumorators.EntityViewMode.CalendarTypeSchedule Or Me.UsrViewCalendar.EntityViewMode = GallanexEnumorators.EntityViewMode.CalendarTypeWeek Then
                            aeds = Classes.Activities.EditStyle.New_Window
                        End If
                        If My.Computer.Keyboard.CtrlKeyDown And My.Computer.Keyboard.AltKeyDown Then
                            aeds = Classes.Activities.EditStyle.New_Inline
                        End If

                        Dim tim As Janus.Windows.TimeLine.TimeLine = Timeline1
                        ' The new activity starts at the timeline time under the cursor and lasts
                        ' one hour; for example, a double-click at 09:00 gives 09:00 to 10:00.
                        Dim timstarttime As DateTime = tim.GetDateTimeAt()
                        Dim timendtime As DateTime = timstarttime.AddMinutes(60)

                        Dim aem As CustomSubEntityManager(Of Classes.CustomSubEntityGallanex) = Classes.CustomSubEntity.GetEntityManager(HostFramework, Classes.ACTData.GALLANEX_EXTENDED_ACTIVITY)
                        Dim rel As CustomSubEntityManager(Of Classes.CustomSubEntityGallanex) = Classes.CustomSubEntity.GetEntityManager(HostFramework, Classes.ACTData.GALLANEX_RELATION_ENTITY_NAME)
                        ' Once created, the framework's create event runs
                        ' ACTAPP_CreateActivityComplete, which adds the new activity to this
                        ' series.
                        Classes.Activities.NewActivity(HostApplication, HostFramework, usrViewTaskList.EntityDataMode, atm, timstarttime, timendtime, mcr, aeds, aem, rel)
                        RefreshSeriesList()
                    End If
                End If

            Catch ex As System.Exception
                LogError.Write(ex, "Schedule1_DoubleClick")
            End Try
        ElseIf TimeLineArea = 3 Then
            'hit test on a item or row
            Dim titem As Janus.Windows.TimeLine.TimeLineItem = Me.Timeline1.GetItemAt
            If Not titem Is Nothing Then
                ' The tag holds the Activity set in RefreshSeriesList, so the edit opens the same
                ' object shown on the timeline.
                EditActivity(titem.Tag)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Applies the same edit-style rule as creation: schedule and week modes give a new window,
    ''' other modes use the type's configured form, and Ctrl+Alt forces inline in every mode.
    ''' </summary>
    Private Sub EditActivity(ByVal Activity As Activities.Activity)
        Try
            Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor
            Dim aem As CustomSubEntityManager(Of Classes.CustomSubEntityGallanex) = Classes.CustomSubEntity.GetEntityManager(HostFramework, Classes.ACTData.GALLANEX_EXTENDED_ACTIVITY)
            Dim rel As CustomSubEntityManager(Of Classes.CustomSubEntityGallanex) = Classes.CustomSubEntity.GetEntityManager(HostFramework, Classes.ACTData.GALLANEX_RELATION_ENTITY_NAME)
            If Me.UsrViewCalendar.EntityViewMode = GallanexEnumorators.EntityViewMode.CalendarTypeSchedule Or Me.UsrViewCalendar.EntityViewMode = GallanexEnumorators.EntityViewMode.CalendarTypeWeek Then
                Dim aeds As Classes.Activities.EditStyle = Classes.Activities.EditStyle.New_Window
                If My.Computer.Keyboard.CtrlKeyDown And My.Computer.Keyboard.AltKeyDown Then
                    aeds = Classes.Activities.EditStyle.New_Inline
                End If
                Gallanex.Common.Classes.Activities.EditActivity(Me.HostApplication, Me.HostFramework, Me.usrViewTaskList.EntityDataMode, Activity, False, aeds, aem, rel)
            Else
                Dim aeds As Classes.Activities.EditStyle = Gallanex.Common.Classes.Activities.GetEditStyle(Me.UsrViewCalendar.odsTypesEditForms, Activity.TypeName)
                If My.Computer.Keyboard.CtrlKeyDown And My.Computer.Keyboard.AltKeyDown Then
                    aeds = Classes.Activities.EditStyle.New_Inline
                End If
                Gallanex.Common.Classes.Activities.EditActivity(Me.HostApplication, Me.HostFramework, Me.usrViewTaskList.EntityDataMode, Activity, False, aeds, aem, rel)
            End If
            RefreshSeriesList()
        Catch ex As System.Exception
            LogError.Write(ex, "EditActivity")
        End Try
    End Sub

    ''' <summary>
    ''' Writes the dragged or renamed timeline item back to its activity. The display prefixes are
    ''' removed only when the matching flag is set and the text still starts with them. For example,
    ''' "[B] [P] Meeting" becomes "[P] Meeting" and then "Meeting". If the user deleted a prefix,
    ''' nothing is stripped.
    ''' </summary>
    Private Sub TimeLine1_ItemChanged(ByVal sender As Object, ByVal e As Janus.Windows.TimeLine.ItemChangeEventArgs) Handles Timeline1.ItemChanged
        Try
            Dim titem As Janus.Windows.TimeLine.TimeLineItem = e.Item
            ' If the event carries no item, the first selected item is used. If nothing is
            ' selected either, the index throws and the error is only logged.
            If titem Is Nothing Then titem = Timeline1.SelectedItems(0)
            If Not titem Is Nothing Then
                Dim a As Activities.Activity = titem.Tag
                If Not a Is Nothing Then
                    a.OccurTime = titem.StartTime
                    a.OccurEndTime = titem.EndTime
                    a.Regarding = titem.Text
                    If a.UseAllDayBanner AndAlso a.Regarding.StartsWith("[B] ") Then a.Regarding = a.Regarding.Substring(4)
                    If a.IsPrivate AndAlso a.Regarding.StartsWith("[P] ") Then a.Regarding = a.Regarding.Substring(4)
                    ' After saving, the rebuild replaces every timeline item, so item objects held
                    ' from before this point no longer belong to the timeline.
                    a.Update()
                    RefreshSeriesList()
                End If
            End If
        Catch ex As System.Exception
            LogError.Write(ex, "TimeLine1_ItemChanged")
        End Try
    End Sub


End Class
