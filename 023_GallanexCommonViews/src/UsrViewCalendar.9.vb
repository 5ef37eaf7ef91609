' Handles the calendar timeline and its selector grids. Dragging an item onto another group row
' changes one field of the activity and saves it; the "Calendar.MultipleColumns" preference
' decides whether that field is the organizer, the resource, the type or the priority.
' Double-clicking empty space creates a new activity at the pointer time. Double-clicking an item
' opens the editor that fits its tag. SubItemEdit opens a custom sub-entity item in a form built
' from a layout file and raises events before and after the edit. Several handlers end with
' RefreshCalendar so the view reloads, and failures are logged with LogError.Write instead of
' being rethrown.
#Region "Imports"

Imports Act.Framework
Imports Act.Framework.ActivityResources
Imports Act.Framework.Contacts
Imports Act.Framework.CustomEntities
Imports Act.Framework.CalendarDelegates

Imports Act.Shared.Collections

Imports Act.UI
Imports Act.UI.Core

Imports Gallanex.UI.Designer
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Classes.ACTAPPFunctions
Imports Gallanex.Common.Data
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.GallanexEnumorators

Imports Janus.Windows.GridEX
Imports Janus.Windows.Ribbon
Imports Janus.Windows.Schedule
Imports Janus.Windows.TimeLine

Imports System.IO
Imports System.Windows.Forms.VisualStyles.VisualStyleElement

Imports DevComponents
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraEditors

#End Region

Partial Public Class UsrViewCalendar
    Inherits System.Windows.Forms.UserControl

#Region "Declarations"

#End Region
#Region "Timeline Events"
    ''' <summary>
    ''' Checks a drag of a timeline item and applies it. Tags of type Contact or
    ''' CustomSubEntityGallanex fall through with no change and no cancel. Any other tag is handled
    ''' as an activity. Setting e.Cancel to True rejects the drop, and the Catch below also sets it
    ''' for any exception raised while the activity is changed or saved.
    ''' </summary>
    Private Sub Timeline_TimeLineDroppingItem(sender As Object, e As Janus.Windows.TimeLine.DroppingItemEventArgs) Handles Timeline.TimeLineDroppingItem

        Try
            ' Host handlers stay detached while the activity is changed and saved below. The
            ' Finally re-adds them on every path, Exit Try and errors included.
            RemoveHostAppplicationHandlers()
            ' These two empty branches accept contact and sub-entity items without changing
            ' anything.
            If TypeOf (e.Item.Tag) Is Contact Then
            ElseIf TypeOf (e.Item.Tag) Is CustomSubEntityGallanex Then
            Else
                Dim activity As Activities.Activity = e.Item.Tag
                If TypeOf (e.Item.Tag) Is Activities.Activity Then
                    If activity IsNot Nothing AndAlso activity.RecurPeriod <> Activities.RecurPeriod.None Then 'if it is an instance do not allow move - it causes overwritings - problem
                        MessageBox.Show("Dragging of a single instance of a recurring activity is not allowed." & Chr(13) &
                                        Chr(13) & "You need to double-click to open, then change the activity.",
                                        "I-Calendar", MessageBoxButtons.OK,
                                        MessageBoxIcon.Information)
                        e.Cancel = True
                        Exit Try
                    End If

                Else
                    e.Cancel = True   'if it is not contact or activity cancel
                End If
                ' A cleared activity has to be un-cleared before it can move. Any answer from
                ' UnClearActivity other than Yes cancels the drop.
                If activity IsNot Nothing AndAlso activity.IsCleared Then
                    If Gallanex.Common.Classes.Activities.UnClearActivity(HostApplication, activity) <> DialogResult.Yes Then
                        e.Cancel = True
                        Exit Try
                    End If
                End If
                ' A drop on the same group row changes no group field here. Only the USER branch
                ' below writes the proposed start and end times to the activity.
                If e.ProposedGroupRow Is e.Item.ParentRow Then
                ElseIf activity Is Nothing Then
                    MessageBox.Show("This activity has been deleted by its organizer. It can not be changed.", "I-Calendar", MessageBoxButtons.OK, MessageBoxIcon.None)
                Else
                    ' The preference value says which activity field the group rows stand for. A
                    ' value outside the four handled cases cancels the drop.
                    Select Case PreferencesCVP.GetValue("Calendar.MultipleColumns")
                        Case "USER"
                            ' Each "Rules" row links a group value in Column2 to a user key in
                            ' KEY, and the first matching row wins. If no row matches, nothing
                            ' changes and the drop is not cancelled. A KEY that is not a valid
                            ' Guid makes New Guid throw, which reaches the Catch and cancels.
                            For Each row As DataRow In odsAvailUsers.Tables("Rules").Rows
                                If CStr(e.ProposedGroupRow.Value) = row("Column2").ToString Then
                                    Dim CalendarDelegateGrantor As CalendarDelegateGrantor
                                    CalendarDelegateGrantor = HostFramework.CalendarDelegates.GetCalendarDelegateGrantorByAccessorId(New Guid(row.Item("KEY").ToString))
                                    If activity.Organizer IsNot CalendarDelegateGrantor Then
                                        activity.Organizer = CalendarDelegateGrantor
                                    End If
                                    e.Item.Tag = activity
                                    ' The item's own duration is read before the times are
                                    ' reassigned. For example, a 24-hour item gives TotalDays 1,
                                    ' so it counts as multiday, while a 23-hour item does not.
                                    Dim multiday As Boolean = e.Item.Duration.TotalDays >= 1
                                    activity.OccurTime = e.ProposedStartTime
                                    activity.OccurEndTime = e.ProposedEndTime
                                    ' A proposed end that is earlier than the start is clamped to
                                    ' the start, which leaves a zero-length activity.
                                    If activity.OccurTime > activity.OccurEndTime Then
                                        activity.OccurEndTime = activity.OccurTime
                                    End If
                                    ' For a timeless item shorter than a day, IsTimeless becomes
                                    ' False and the end is set to start plus the item's duration.
                                    ' For example, a 6-hour item dropped at 09:00 ends at 15:00. A
                                    ' multiday timeless item stays timeless.
                                    If activity.IsTimeless Then
                                        If multiday = False Then
                                            activity.IsTimeless = e.Item.Duration.TotalDays >= 1
                                            activity.OccurEndTime = activity.OccurTime.AddTicks(e.Item.Duration.Ticks)
                                        Else 'timless = true
                                            activity.IsTimeless = e.Item.Duration.TotalDays >= 1
                                        End If
                                    Else
                                        ' A timed activity becomes timeless once its item spans a
                                        ' day or more, and goes back to timed below that.
                                        If activity.IsTimeless <> (e.Item.Duration.TotalDays >= 1) Then
                                            activity.IsTimeless = e.Item.Duration.TotalDays >= 1
                                        End If
                                    End If
                                    ' Update is called only when one of the assignments above
                                    ' actually marked the activity dirty.
                                    If activity.IsDirty Then activity.Update()
                                    Exit For
                                End If
                            Next
                        Case "RESOURCE"
                            For Each resource As ActivityResource In HostFramework.ActivityResources.GetResources()
                                If CStr(e.ProposedGroupRow.Value) = resource.Name Then
                                    ' The activity's resources become a new collection that holds
                                    ' only the matched resource, so any other resources are
                                    ' dropped.
                                    Dim arc As New ActivityResourceCollection
                                    arc.Add(resource)
                                    If Not activity.Resources Is arc Then
                                        activity.Resources = arc
                                    End If
                                    If activity.IsDirty Then activity.Update()
                                    Exit For
                                End If
                            Next
                        Case "TYPE"
                            Dim activityTypes As Activities.ActivityType()
                            Dim activityType As Activities.ActivityType
                            Dim found As Boolean = False
                            ' Types are matched to the group row by name, and the assignment is
                            ' made only when the name differs.
                            activityTypes = HostFramework.Activities.GetActivityTypes(False)
                            For Each activityType In activityTypes
                                If e.ProposedGroupRow.Value.ToString = activityType.Name Then
                                    If activity.Type.Name <> activityType.Name Then
                                        activity.Type = activityType
                                    End If
                                    If activity.IsDirty Then activity.Update()
                                    Exit For
                                End If
                            Next
                        Case "PRIORITYNAME"
                            Dim activityPriorities As Activities.ActivityPriority()
                            Dim activityPriority As Activities.ActivityPriority
                            ' Priorities are matched by name in the same way as types above.
                            activityPriorities = HostFramework.Activities.GetActivityPriorities(False)
                            For Each activityPriority In activityPriorities
                                If CStr(e.ProposedGroupRow.Value) = activityPriority.Name Then
                                    If activity.Priority.Name <> activityPriority.Name Then
                                        activity.Priority = activityPriority
                                    End If
                                    If activity.IsDirty Then activity.Update()
                                    Exit For
                                End If
                            Next
                        Case Else
                            e.Cancel = True
                    End Select
                End If
            End If
        Catch ex As Exception
            ' Any exception rejects the drop and is logged under the tag
            ' "Schedule1_DroppingAppointment".
            e.Cancel = True
            LogError.Write(ex, "Schedule1_DroppingAppointment")
        Finally
            AddHostAppplicationHandlers()
        End Try

    End Sub
    ''' <summary>
    ''' TimeLineLastDate keeps the last date that was handled. The calendar reloads only when the
    ''' timeline's LastDate differs from it, so repeated events with the same date cause no reload.
    ''' </summary>
    Sub Timeline1_LastDateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timeline.TimeLineLastDateChanged
        Try

            If TimeLineLastDate <> Timeline.LastDate Then
                TimeLineLastDate = Timeline.LastDate
                RefreshCalendar()
            End If
        Catch ex As Exception
            LogError.Write(ex, "Timeline1_LastDateChanged")
        End Try
    End Sub
    ''' <summary>
    ''' A background double-click creates an activity only when "Schedule.MouseDoubleClick" is
    ''' "TRUE". An item double-click sends the item to the contact, sub-entity or activity editor
    ''' according to its tag type.
    ''' </summary>
    Private Sub timeLine1_DoubleClick(sender As Object, e As Janus.Windows.TimeLine.TimeLineArea) Handles Timeline.TimeLineDoubleClicked

        Select Case e

            Case Janus.Windows.TimeLine.TimeLineArea.Background
                Try
                    Dim DragDropFired As Boolean = False 'unclear for now
                    If PreferencesCVP.GetValue("Schedule.MouseDoubleClick") = "TRUE" Then
                        AddCurrentUserToLastUsedList(HostApplication, 0, HostFramework)

                        Dim ActivityType As Act.Framework.Activities.ActivityType
                        Dim DoubleClickDialog As Boolean = False
                        ' The activity type comes from a preference. If it resolves to Nothing,
                        ' the fallback further down supplies one.
                        ActivityType = HostFramework.Activities.GetActivityType(PreferencesCVP.GetValue("Schedule.MouseDoubleClickActivityType"))

                        Dim DefaultActivityType As Boolean = True
                        If CType(sender, Janus.Windows.TimeLine.TimeLine).SelectedRange.Start.Date.AddDays(1) = CType(sender, Janus.Windows.TimeLine.TimeLine).SelectedRange.End.Date Then
                            DefaultActivityType = True
                        End If

                        If DefaultActivityType = True And Not DoubleClickDialog Then
                            Select Case PreferencesCVP.GetValue("Calendar.MultipleColumns")
                                Case "USER"
                                    ' The Schedule branch runs only when sender is a Schedule that
                                    ' has a current owner. Otherwise cdg becomes the delegate
                                    ' grantor for the user's own record.
                                    If TypeOf sender Is Janus.Windows.Schedule.Schedule AndAlso Not CType(sender, Janus.Windows.Schedule.Schedule).CurrentOwner Is Nothing Then
                                        ' cdg is a field that is set only in the USER case. In the
                                        ' other cases it keeps whatever value it last had and is
                                        ' passed unchanged to NewActivity.
                                        cdg = HostFramework.CalendarDelegates.GetCalendarDelegateGrantorByAccessorId(New Guid(CType(sender, Janus.Windows.Schedule.Schedule).CurrentOwner.Key))
                                    Else
                                        cdg = HostFramework.CalendarDelegates.GetCalendarDelegateGrantorByAccessorId(HostFramework.Contacts.GetMyRecord.ID)
                                    End If

                                Case "RESOURCE"
                                Case "TYPE"
                                    If TypeOf sender Is Janus.Windows.Schedule.Schedule AndAlso Not CType(sender, Janus.Windows.Schedule.Schedule).CurrentOwner Is Nothing Then
                                        ' In TYPE mode the owner's text names the activity type to
                                        ' use.
                                        ActivityType = HostFramework.Activities.GetActivityType(CType(sender, Janus.Windows.Schedule.Schedule).CurrentOwner.Text)
                                    End If
                                Case "PRIORITYNAME"
                                Case Else
                            End Select

                            If ActivityType Is Nothing Then ActivityType = HostFramework.Activities.GetActivityType(1) 'Routine
                            If ActivityType Is Nothing Then 'still no type
                                ActivityType = HostFramework.Activities.GetActivityType(1) 'on first run no activity type, so we specify a default one
                            End If

                            Dim EditStyle As Gallanex.Common.Classes.Activities.EditStyle
                            ' The edit style is looked up in odsTypesEditForms by type name. The
                            ' privacy modes force Preview, and holding Ctrl+Alt overrides that
                            ' with Details because that check comes last.
                            EditStyle = Classes.Activities.GetEditStyle(odsTypesEditForms, ActivityType.Name)
                            If EntityViewMode = GallanexEnumorators.EntityViewMode.Privacy Or EntityViewMode = GallanexEnumorators.EntityViewMode.PrivacyWaiting Then
                                EditStyle = Classes.Activities.EditStyle.Preview
                            End If
                            If My.Computer.Keyboard.CtrlKeyDown And My.Computer.Keyboard.AltKeyDown Then EditStyle = Classes.Activities.EditStyle.Details

                            Dim StartTime As Date
                            Dim EndTime As Date
                            ' The new activity starts at the pointer's time and lasts one hour by
                            ' default. For example, a double-click at 10:30 gives 10:30 to 11:30.
                            StartTime = Timeline.GetDateTimeAt()
                            EndTime = StartTime.AddMinutes(60)

                            ' The wait cursor covers the activity dialog and the reload that
                            ' follows.
                            Cursor.Current = Cursors.WaitCursor
                            Gallanex.Common.Classes.Activities.NewActivity(HostApplication, HostFramework, EntityDataMode, ActivityType, StartTime, EndTime, cdg, EditStyle, EntityManagerExtended, EntityManagerRelation)
                            RefreshCalendar()
                        End If
                    End If
                Catch ex As Exception

                    LogError.Write(ex, "Schedule1_DoubleClick:Background")
                End Try
            Case Janus.Windows.TimeLine.TimeLineArea.Item
                Try
                    Dim TimeLineItem As TimeLineItem = Timeline.GetItemAt
                    If TypeOf TimeLineItem.Tag Is Contact Then
                        Dim myResult As Boolean
                        ' Date events that come from contacts cannot be edited here. Answering Yes
                        ' opens the contact that the item's tag holds.
                        myResult = MessageBox.Show("Can not edit a date event from the calendar." & Chr(13) & "Go to the contact and edit this date?", "I-Calendar", MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1) = DialogResult.Yes
                        If myResult Then ShowContact(HostApplication, TimeLineItem.Tag)
                    ElseIf TypeOf TimeLineItem.Tag Is CustomSubEntityGallanex Then
                        Dim DragDropFired As Boolean = True
                        SubItemEdit(TimeLineItem.Tag)
                    Else

                        EditActivity(TimeLineItem.Tag)
                    End If

                Catch ex As Exception

                    LogError.Write(ex, "timeLine1_DoubleClick:TimeLineItem")

                End Try
        End Select
    End Sub

    ''' <summary>
    ''' Opens a custom sub-entity item for editing. It raises the cancellable EventBeforeEdit,
    ''' checks that the layout file exists, reuses or creates the cached edit form, and runs the
    ''' edit. On OK or Yes it reloads the item, raises EventAfterEdit, and raises EventAfterSave
    ''' when LastModified changed. A result of None disposes the cached form so the next call builds
    ''' a fresh one.
    ''' </summary>
    Public Sub SubItemEdit(cSubEntityItem As CustomSubEntityGallanex)
        Dim myResult As DialogResult
        Try
            Cursor.Current = Cursors.WaitCursor
            ' Each call starts from a new BindingSource that is filled with the project entity
            ' list. This list is what the form navigates.
            EntityBindingSource = New BindingSource  'used for prevpos and nextpos actions and do not overwrite others
            If EntityBindingSource.Count = 0 Then
                EntityBindingSource = New BindingSource
                EntityBindingSource.DataSource = CustomSubEntity.GetEntityList(EntityManagerProject, Nothing, Nothing)
            End If

            If cSubEntityItem IsNot Nothing Then
                Dim MyArg As New CustomEntityItemEventArgs(cSubEntityItem, EntityBindingSource.Current, EntityNameProject, EntityManagerProject, EntityBindingSource, Nothing, PreferencesEntity)
                RaiseEvent EventBeforeEdit(cSubEntityItem, MyArg)
                ' When EventBeforeEdit cancels, myResult still holds its default
                ' DialogResult.None, so the refresh at Endme is skipped.
                If MyArg.Cancel Then GoTo Endme
                ' The layout path is built as workgroup supplemental
                ' folder\Gallanex\Toolkit\<entity name>\<form file>.
                Dim Formxml As String = HostFramework.SupplementalFileManager.Workgroup.Path.ToString + "\" + "Gallanex" + "\" + "Toolkit" + "\" + EntityManagerProject.ManagedEntity.Name + "\" + ProjectViewsRow.Item("CalendarDataEntryForm").ToString
                ' If the layout file is missing, the user is told, the project settings tab is
                ' opened, and the method returns without editing.
                If Not File.Exists(Formxml) Then
                    MessageBox.Show("Layout file not found." & Chr(13) & Chr(13) & ProjectViewsRow.Item("CalendarDataEntryForm").ToString & Chr(13) & Chr(13) & "please select your layout file on the next form.", "Impact", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    OpenAbout("TabProjects")
                    Exit Sub
                End If

                ' The form lives in a field and is reused across calls until a None result tears
                ' it down.
                If frmSubEntityItemEditGallanex Is Nothing Then
                    frmSubEntityItemEditGallanex = New frmSubEntityItemEditGallanex(HostApplication, HostFramework, ACTData.ACTTableName.ContactListItem, EntityViewMode, EntityTabMode, EntityManagerProject, EntityBindingSource, Nothing, Nothing, Nothing, Nothing, PreferencesEntity, Preferences, Formxml)
                End If
                ' LastModified is captured before the edit so that a save can be detected by
                ' comparing it with the reloaded item.
                Dim LastModified As Date = cSubEntityItem.LastModified

                Dim ShowExtendedDetails As Boolean = True
                myResult = CustomSubEntity.SubEntityItemEdit(HostApplication, HostFramework, EntityViewMode, EntityTabMode, cSubEntityItem, Nothing, Nothing, EntityManagerProject.ManagedEntity.Name, EntityManagerProject, EntityBindingSource, Nothing, PreferencesEntity, Preferences, ShowExtendedDetails, Formxml, frmSubEntityItemEditGallanex)

                If myResult = DialogResult.OK Or myResult = DialogResult.Yes Then

                    ' Pending window messages are processed before the item is read back.
                    Application.DoEvents()
                    ' The item is read again by its ID so the events receive the saved values
                    ' rather than the object that was edited.
                    cSubEntityItem = CustomSubEntity.GetCustomSubEntityByGuid(cSubEntityItem.ID, EntityManagerProject)
                    MyArg = New CustomEntityItemEventArgs(cSubEntityItem, EntityBindingSource.Current, EntityManagerProject.ManagedEntity.Name, EntityManagerProject, EntityBindingSource, Nothing, PreferencesEntity)
                    RaiseEvent EventAfterEdit(cSubEntityItem, MyArg)
                    If LastModified <> cSubEntityItem.LastModified Then
                        RaiseEvent EventAfterSave(cSubEntityItem, MyArg)
                    End If
                    'if navigation needed, do it from outside with raise events.
                ElseIf myResult = DialogResult.None Then ' must delete the form

                    ' The form is unbound and its binding source cleared before it is disposed,
                    ' and the field is then set to Nothing so the next call builds a new form.
                    frmSubEntityItemEditGallanex.UnBindControls()
                    frmSubEntityItemEditGallanex.ClearEntityBindingSource()
                    frmSubEntityItemEditGallanex.Dispose()
                    frmSubEntityItemEditGallanex = Nothing

                End If
Endme:
                ' The calendar reloads only after an accepted edit.
                If myResult = DialogResult.OK Or myResult = DialogResult.Yes Then
                    RefreshCalendar()
                End If
            End If
        Catch ex As Exception

            LogError.Write(ex, "SubItemEdit:Sender")
        End Try

    End Sub

#End Region

    ''' <summary>
    ''' One handler serves six grids. The flag is cleared before RefreshCalendar runs, so a pending
    ''' change causes a single reload on the next key release.
    ''' </summary>
    Private Sub GridEX_KeyUp(sender As Object, e As KeyEventArgs) Handles GridEx_Users.KeyUp, GridEX_Priorities.KeyUp, GridEX_Types.KeyUp, GridEX_Resources.KeyUp, GridEX_Filters.KeyUp, GridEXColorRules.KeyUp
        Try

            ' When the flag is False, a key release does nothing.
            If NeedToRefreshAfterSelectingMultiples Then
                NeedToRefreshAfterSelectingMultiples = False
                RefreshCalendar()
            End If

        Catch ex As Exception
            LogError.Write(ex, "GridEX_KeyUp")
        End Try
    End Sub
    ''' <summary>
    ''' Each binder runs in its own Try, so one failure is logged with its XML file name and the
    ''' rest still bind.
    ''' </summary>
    Public Sub BindSelectorsAll()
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
            ' Unlike the other binders, BindColors takes its XML file name as an argument.
            BindColors(PreferencesCVP.xmlFileNameColorRules)
        Catch ex As Exception
            LogError.Write(ex, "BindColorsGridEx:" & PreferencesCVP.xmlFileNameColorRules)
        End Try
    End Sub
#Region "Timer"

#End Region
#Region "Sidebars Calendars"
#End Region
End Class
