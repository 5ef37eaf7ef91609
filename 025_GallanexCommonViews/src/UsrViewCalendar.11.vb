' Handles the timeline's drag-and-drop and double-click events and rebinds the selector grids. A
' drop rewrites the dragged activity's organizer, resource, type or priority. Which one depends on
' the "Calendar.MultipleColumns" preference, which sets what the timeline's group rows stand for.
' A double-click on empty space creates an activity, and a double-click on an item opens the
' editor that matches the item's Tag type. Host application handlers are detached for the whole
' drop, and every edit path ends in RefreshCalendar. The SubItemEdit form is cached in
' frmSubEntityItemEditGallanex across calls and is torn down only when the dialog returns None.
Option Explicit On

Imports System
Imports System.Data
Imports System.Io
Imports System.Diagnostics
Imports System.Windows.Forms

Imports Act.Framework
Imports Act.Framework.Activities
Imports Act.Framework.ActivityResources
Imports Act.Framework.CalendarDelegates
Imports Act.Framework.Contacts
Imports Act.Framework.MutableEntities
Imports Act.Shared.Collections

Imports Act.UI.Core
Imports Act.UI

Imports Janus.Windows.GridEX
Imports Janus.Windows.UI

Imports Gallanex.Common.Classes.ACTData
Imports Gallanex.Common.Classes
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Dashboards

Imports gData = Google.GData

Partial Public Class UsrViewCalendar
 Inherits UserControl

 '***** [Events]

 '***** [Form Level Variables]

#Region "Friend Properties"

#End Region

#Region "ScheduleTimeline"

 ''' <summary>
 ''' Validates a dragged timeline item and writes its new group row, and for the USER mode its new
 ''' times, back to the activity. Setting e.Cancel tells the timeline to reject the move.
 ''' </summary>
 Private Sub Timeline_TimeLineDroppingItem(ByVal sender As System.Object, ByVal e As Janus.Windows.TimeLine.DroppingItemEventArgs) Handles Timeline.TimeLineDroppingItem
  Try
   ' Host handlers stay detached while the drop is processed. The Finally re-attaches them on
   ' every path, early Exit Sub and errors included.
   RemoveHostAppplicationHandlers()

   ' Contacts, Google event entries and sub-entity items fall through with nothing saved and
   ' without cancelling the drop; every other tag is handled as an activity.
   If TypeOf e.Item.Tag Is Contact Then

   ElseIf TypeOf e.Item.Tag Is gData.Calendar.EventEntry Then

   ElseIf TypeOf e.Item.Tag Is CustomSubEntityGallanex Then

   Else

    ' A tag of any other type makes this cast throw, and the Catch then cancels the drop.
    Dim cActivity As Activity = DirectCast(e.Item.Tag, Activity)

    If TypeOf e.Item.Tag Is Activity Then
     If Not DirectCast(e.Item.Tag, Activity) Is Nothing Then
      ' Moving one instance of a recurring activity is refused, so the user has to edit the whole
      ' series through the editor.
      If Not DirectCast(e.Item.Tag, Activity).RecurPeriod = Act.Framework.Activities.ActivityRecurPeriod.None Then
       MessageBox.Show("Dragging of a single instance of a recurring activity is not allowed." & vbCr & vbCr & "You need to double-click to open, then change the activity.", "Impact - Calendar View Plus", MessageBoxButtons.OK, MessageBoxIcon.Information)
       e.Cancel = True
       Exit Sub
      End If
     End If
    Else
     e.Cancel = True
    End If

    ' A cleared activity must be un-cleared first; any answer other than Yes cancels the drop and
    ' leaves it unchanged.
    If cActivity IsNot Nothing AndAlso cActivity.IsCleared Then
     Dim xResultClear As DialogResult = Gallanex.Common.Classes.Activities.UnClearActivity(HostApplication, cActivity)
     If Not xResultClear = Windows.Forms.DialogResult.Yes Then
      e.Cancel = True
      Exit Sub
     End If
    End If

    ' Nothing below runs when the item stays in its own group row, so such a drop leaves the
    ' activity as it was.
    If Not e.ProposedGroupRow Is e.Item.ParentRow Then
     If cActivity Is Nothing Then
      MessageBox.Show("This activity has been deleted by its organizer. It can not be changed.", "Impact - Calendar View Plus", MessageBoxButtons.OK, MessageBoxIcon.None)
     Else
      ' The group row value is matched against a different list in each mode: the Rules table,
      ' resource names, type names or priority names; an unknown mode cancels the drop.
      Select Case PreferencesCVP.GetValue("Calendar.MultipleColumns")
       Case "USER"

        ' In each Rules row, Column2 holds the text shown on the group row and KEY holds the
        ' accessor Guid used to look up the new organizer.
        For Each rowName As DataRow In odsAvailUsers.Tables("Rules").Rows
         If e.ProposedGroupRow.Value = rowName("Column2").ToString Then
          Dim accessor As CalendarDelegateGrantor = HostFramework.CalendarDelegates.GetCalendarDelegateGrantorByAccessorId(New Guid(rowName("KEY").ToString))
          If cActivity.Organizer IsNot accessor Then
           cActivity.Organizer = accessor
          End If
          '=========================================================================
          e.Item.Tag = cActivity
          '=========================================================================

          Dim CurrentSpan2Days As Boolean
          ' Whether the item spanned at least one day is read from the item's duration before the
          ' activity's times are overwritten.
          CurrentSpan2Days = (e.Item.Duration.TotalDays >= 1)

          cActivity.OccurTime = e.ProposedStartTime
          cActivity.OccurEndTime = e.ProposedEndTime

          ' An end earlier than the start is clamped, so the activity becomes zero-length rather
          ' than negative.
          If cActivity.OccurTime > cActivity.OccurEndTime Then
           cActivity.OccurEndTime = cActivity.OccurTime
          End If

          ' The timeless flag follows the item's duration: 1.5 days gives True and 2 hours gives
          ' False. For a timeless item shorter than a day, the end is rebuilt from the new start,
          ' so a 9:00 start plus 2 hours gives 11:00.
          If cActivity.IsTimeless Then
           If CurrentSpan2Days = False Then
            cActivity.IsTimeless = (e.Item.Duration.TotalDays >= 1)
            cActivity.OccurEndTime = cActivity.OccurTime.AddTicks(e.Item.Duration.Ticks)
           Else
            cActivity.IsTimeless = (e.Item.Duration.TotalDays >= 1)
           End If
          Else
           If Not (cActivity.IsTimeless = (e.Item.Duration.TotalDays >= 1)) Then
            cActivity.IsTimeless = (e.Item.Duration.TotalDays >= 1)
           End If
          End If

          ' Update is called only when a property really changed, so a drop that changes nothing
          ' does not write to the host database.
          If cActivity.IsDirty Then
           cActivity.Update()
          End If
          Exit For
         End If
        Next

       Case "RESOURCE"

        For Each cActivityResource As ActivityResource In HostFramework.ActivityResources.GetResources()
         If e.ProposedGroupRow.Value = cActivityResource.Name Then
          ' The resources are replaced by a one-item collection holding only the matched resource,
          ' so any other resources assigned before are dropped.
          Dim AR As New ActivityResourceCollection
          AR.Add(cActivityResource)

          If Not cActivity.Resources Is AR Then
           cActivity.Resources = AR
          End If

          If cActivity.IsDirty Then
           cActivity.Update()
          End If
          Exit For
         End If

        Next

       Case "TYPE"

        Dim found As Boolean = False
        For Each cActivityType As ActivityType In HostFramework.Activities.GetActivityTypes(False)
         If e.ProposedGroupRow.Value = cActivityType.Name Then
          ' Type and priority are compared by name and assigned only when they differ, which keeps
          ' IsDirty false for a drop onto the same value.
          If Not cActivity.Type.Name = cActivityType.Name Then
           cActivity.Type = cActivityType
          End If
          If cActivity.IsDirty Then cActivity.Update()
          Exit For
         End If
        Next
       Case "PRIORITYNAME"
        For Each cActivityPriority As ActivityPriority In HostFramework.Activities.GetActivityPriorities(False)
         If e.ProposedGroupRow.Value = cActivityPriority.Name Then
          If Not cActivity.Priority.Name = cActivityPriority.Name Then
           cActivity.Priority = cActivityPriority
          End If
          If cActivity.IsDirty Then cActivity.Update()
          Exit For
         End If
        Next
       Case Else
        e.Cancel = True
      End Select
     End If
    End If

   End If

  Catch ex As Exception
   ' Any exception cancels the drop and is logged, and the Finally still re-attaches the host
   ' handlers.
   e.Cancel = True
   Call LogError.Write(ex, "Schedule1_DroppingAppointment")
  Finally
   AddHostAppplicationHandlers()
  End Try
 End Sub

 Public Sub Timeline1_LastDateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timeline.TimeLineLastDateChanged
  Try
   ' TimeLineLastDate caches the last range end, so repeated events for the same date do not
   ' reload the calendar.
   If TimeLineLastDate <> Timeline.LastDate Then
    TimeLineLastDate = Timeline.LastDate
    RefreshCalendar()
   End If
  Catch ex As Exception
   Call LogError.Write(ex, "Timeline1_LastDateChanged")
  End Try
 End Sub

 ''' <summary>
 ''' Acts on the timeline area that was double-clicked: the background creates an activity and an
 ''' item opens the editor for its Tag type.
 ''' </summary>
 Private Sub timeLine1_DoubleClick(ByVal sender As System.Object, ByVal e As Janus.Windows.TimeLine.TimeLineArea) Handles Timeline.TimeLineDoubleClicked

  Select Case e
   Case Janus.Windows.TimeLine.TimeLineArea.Background
    Try
     Dim defaultType As ActivityType = Nothing
     Dim defaultOrganizer As CalendarDelegateGrantor = Nothing
     Dim Resources As Boolean

     Dim Test As Boolean = False
     ' Creation runs only when this preference is "TRUE". It starts with the current user's record
     ' as organizer and the preferred activity type.
     If PreferencesCVP.GetValue("Schedule.MouseDoubleClick") = "TRUE" Then
      defaultOrganizer = HostFramework.CalendarDelegates.GetCalendarDelegateGrantorByAccessorId(HostFramework.Contacts.GetMyRecord().ID)
      defaultType = HostFramework.Activities.GetActivityType(PreferencesCVP.GetValue("Schedule.MouseDoubleClickActivityType"))
      Resources = True
      If DirectCast(sender, Janus.Windows.TimeLine.TimeLine).SelectedRange.Start.Date.AddDays(1) = DirectCast(sender, Janus.Windows.TimeLine.TimeLine).SelectedRange.End.Date Then
      End If

      If Resources Then

       Dim xRule As String = PreferencesCVP.GetValue("Calendar.MultipleColumns")
       Select Case xRule
        Case "USER"
         ' When the sender is not a Schedule with a current owner, the organizer stays the current
         ' user's record.
         If TypeOf sender Is Janus.Windows.Schedule.Schedule AndAlso Not DirectCast(sender, Janus.Windows.Schedule.Schedule).CurrentOwner Is Nothing Then
          defaultOrganizer = HostFramework.CalendarDelegates.GetCalendarDelegateGrantorByAccessorId(New Guid(DirectCast(sender, Janus.Windows.Schedule.Schedule).CurrentOwner.Key))
         Else
          defaultOrganizer = HostFramework.CalendarDelegates.GetCalendarDelegateGrantorByAccessorId(HostFramework.Contacts.GetMyRecord().ID)
         End If
        Case "RESOURCE"
        Case "TYPE"
         If TypeOf sender Is Janus.Windows.Schedule.Schedule AndAlso Not DirectCast(sender, Janus.Windows.Schedule.Schedule).CurrentOwner Is Nothing Then
          defaultType = HostFramework.Activities.GetActivityType(DirectCast(sender, Janus.Windows.Schedule.Schedule).CurrentOwner.Text)
         End If
        Case "PRIORITYNAME"
        Case Else
       End Select

       ' When the type named in the preferences cannot be found, GetActivityType(1) is used
       ' instead.
       If defaultType Is Nothing Then
        defaultType = HostFramework.Activities.GetActivityType(1)
       End If

       If defaultType Is Nothing Then
        defaultType = HostFramework.Activities.GetActivityType(1)
       End If

       Dim xEditStyle As Gallanex.Common.Classes.Activities.EditStyle
       ' The edit style is looked up per type name in odsTypesEditForms. Sub-entity list modes
       ' force New, and holding Ctrl+Alt forces NewNoCustom.
       xEditStyle = Gallanex.Common.Classes.Activities.GetEditStyle(DirectCast(odsTypesEditForms, System.Data.DataSet), defaultType.Name)
       If EntityViewMode = GallanexEnumorators.EntityViewMode.SubEntityListViewer Or EntityViewMode = GallanexEnumorators.EntityViewMode.SubEntityListTimeline Then
        xEditStyle = (Gallanex.Common.Classes.Activities.EditStyle.[New])
       End If

       If My.Computer.Keyboard.CtrlKeyDown And My.Computer.Keyboard.AltKeyDown Then xEditStyle = (Gallanex.Common.Classes.Activities.EditStyle.NewNoCustom)

       ' The start is the time under the mouse, and the default length is one hour, so a click at
       ' 14:30 gives 14:30 to 15:30.
       Dim StartTime As DateTime = Timeline.GetDateTimeAt()
       Dim EndTime As DateTime = StartTime.AddMinutes(60)

       Gallanex.Common.Classes.Activities.NewActivity(DirectCast(Me.HostApplication, Act.UI.ActApplication), _
                     Me.HostFramework, EntityDataMode, _
                     defaultType, StartTime, EndTime, defaultOrganizer, xEditStyle, _
                     EntityManagerExtended, EntityManagerRelation)
       RefreshCalendar()
      End If

     End If

    Catch ex As Exception
     Call LogError.Write(ex, "Schedule1_DoubleClick:Background")
    End Try
   Case Janus.Windows.TimeLine.TimeLineArea.Item
    Try
     ' The item under the mouse is read again here, and its Tag type chooses which editor or
     ' message is shown.
     Dim xTimeLineItem As Janus.Windows.TimeLine.TimeLineItem = Timeline.GetItemAt()

     If TypeOf xTimeLineItem.Tag Is Contact Then

      ' Date events come from contact records, so the user is offered the contact instead of an
      ' edit.
      If MessageBox.Show("Can not edit a date event from the calendar." & vbCr & "Go to the contact and edit this date?", "Impact - Calendar View Plus", MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
       ACTAPPFunctions.ShowContact(HostApplication, DirectCast(xTimeLineItem.Tag, Contact))
      End If
     ElseIf TypeOf xTimeLineItem.Tag Is gData.Calendar.EventEntry Then
      MessageBox.Show("Can not edit Google calendar events.", "Impact - Calendar View Plus", MessageBoxButtons.OK, MessageBoxIcon.Information)

     ElseIf TypeOf xTimeLineItem.Tag Is CustomSubEntityGallanex Then

      SubItemEdit(CType(xTimeLineItem.Tag, CustomSubEntityGallanex))

     Else

      EditActivity(DirectCast(xTimeLineItem.Tag, Activity))

     End If

    Catch ex As Exception
     Call LogError.Write(ex, "timeLine1_DoubleClick:TimeLineItem")
    End Try
  End Select
 End Sub

 ''' <summary>
 ''' Opens a sub-entity item in its layout-driven form. It raises EventBeforeEdit, EventAfterEdit
 ''' and EventAfterSave around the edit and refreshes the calendar after an OK or Yes result.
 ''' </summary>
 Public Sub SubItemEdit(cSubEntityItem As CustomSubEntityGallanex)
  Try
   Cursor.Current = Cursors.WaitCursor
   ' The binding source is recreated and filled with the project entity list on each call before
   ' the event args are built from its Current item.
   EntityBindingSource = New BindingSource()
   If EntityBindingSource.Count = 0 Then
    EntityBindingSource = New BindingSource()
    EntityBindingSource.DataSource = CustomSubEntity.GetEntityList(EntityManagerProject, Nothing, Nothing)
   End If

   If cSubEntityItem IsNot Nothing Then
    Dim e As New CustomEntityItemEventArgs(cSubEntityItem, EntityBindingSource.Current, EntityNameProject, EntityManagerProject, EntityBindingSource, Nothing, PreferencesEntity)
    ' A listener can set Cancel on the args to stop the edit before any form is shown.
    RaiseEvent EventBeforeEdit(cSubEntityItem, e)
    If e.Cancel Then Exit Sub

    Dim xformFolder As String
    ' Layout path is the workgroup path, then Gallanex\Toolkit, then the entity name, then the
    ' CalendarDataEntryForm file.
    xformFolder = HostFramework.SupplementalFileManager.Workgroup.Path.ToString + "\Gallanex\Toolkit\" + EntityManagerProject.ManagedEntity.Name + "\" + ProjectViewsRow.Item("CalendarDataEntryForm")
    ' When the layout file is missing, the project settings tab opens so a layout can be chosen,
    ' and the edit stops.
    If File.Exists(xformFolder) = False Then
     MessageBox.Show("Layout file not found." + vbCr + vbCr + ProjectViewsRow.Item("CalendarDataEntryForm") + vbCr + vbCr + "please select your layout file on the next form.", "Impact", MessageBoxButtons.OK, MessageBoxIcon.Information)
     OpenAbout("TabProjects")
     Exit Sub
    End If
    ' The edit form is built once and reused on later calls until a None result disposes it.
    If frmSubEntityItemEditGallanex Is Nothing Then
     frmSubEntityItemEditGallanex = New Gallanex.Common.Classes.frmSubEntityItemEditGallanex(Me.HostApplication, Me.HostFramework, ACTTableName.SubProject, Me.EntityViewMode, Me.EntityTabMode, Me.EntityManagerProject, EntityBindingSource, Nothing, Nothing, Nothing, Nothing, PreferencesEntity, Preferences, xformFolder)
    End If
    ''************** FORM
    Dim LastModified As DateTime = cSubEntityItem.LastModified
    Dim xShowDialog As Boolean = True
    Dim xResult As DialogResult
    xResult = CustomSubEntity.SubEntityItemEdit(HostApplication, _
     Me.HostFramework, _
     Me.EntityViewMode, _
     Me.EntityTabMode, _
     cSubEntityItem, _
     Nothing, Nothing, EntityManagerProject.ManagedEntity.Name, EntityManagerProject, EntityBindingSource, Nothing, PreferencesEntity, Preferences, xShowDialog, xformFolder, frmSubEntityItemEditGallanex)


    '************************
    '************************
    If xResult = DialogResult.OK Or xResult = DialogResult.Yes Then
     Application.DoEvents()
     ' The item is reloaded by its ID so that the after-edit handlers see the saved values, not
     ' the in-memory copy.
     cSubEntityItem = CustomSubEntity.GetCustomSubEntityByGuid(cSubEntityItem.ID, EntityManagerProject)
     e = New CustomEntityItemEventArgs(cSubEntityItem, EntityBindingSource.Current, EntityManagerProject.ManagedEntity.Name, EntityManagerProject, EntityBindingSource, Nothing, PreferencesEntity)
     RaiseEvent EventAfterEdit(cSubEntityItem, e)
     If Not LastModified = cSubEntityItem.LastModified Then
      RaiseEvent EventAfterSave(cSubEntityItem, e)
     End If
    ElseIf xResult = DialogResult.None Then
     ' A None result unbinds and disposes the cached form and clears the field, so the next call
     ' builds a fresh form.
     Me.frmSubEntityItemEditGallanex.UnBindControls()
     Me.frmSubEntityItemEditGallanex.ClearEntityBindingSource()
     Me.frmSubEntityItemEditGallanex.Dispose()
     frmSubEntityItemEditGallanex = Nothing
    End If

    If xResult = DialogResult.OK Or xResult = DialogResult.Yes Then
     RefreshCalendar()
    End If
   End If
  Catch ex As Exception
   Call LogError.Write(ex, "SubItemEdit:Sender")
  End Try
 End Sub

 ''' <summary>
 ''' After a multi-selection in any selector grid, the calendar refreshes once on key release. The
 ''' flag is cleared first so later key-ups do not reload again.
 ''' </summary>
 Private Sub GridEX_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles GridEXColorRules.KeyUp, GridEX_Resources.KeyUp, GridEx_Users.KeyUp, GridEX_Priorities.KeyUp, GridEX_Types.KeyUp, GridEX_Filters.KeyUp
  Try
   If NeedToRefreshAfterSelectingMultiples Then
    NeedToRefreshAfterSelectingMultiples = False
    RefreshCalendar()
   End If
  Catch ex As Exception
   Call LogError.Write(ex, "GridEX_KeyUp")
  End Try
 End Sub

#Region "SelectorsCalendar"
 ''' <summary>
 ''' Each binder runs in its own Try, so a failure is logged with that selector's XML file name and
 ''' the remaining selectors are still bound.
 ''' </summary>
 Public Sub BindSelectorsAll()
  Try
   BindResourcesCalendar()
  Catch ex As Exception
   Call LogError.Write(ex, "BindResources:" + PreferencesCVP.xmlFileNameCalendarResources)
  End Try

  Try
   BindPriorities()
  Catch ex As Exception
   Call LogError.Write(ex, "BindPrioritiesCalendar:" + PreferencesCVP.xmlFileNameCalendarPriorities)
  End Try

  Try
   BindTypes()
  Catch ex As Exception
   Call LogError.Write(ex, "BindTypes:" + PreferencesCVP.xmlFileNameCalendarTypes)
  End Try

  Try
   BindEventsCalendar()
  Catch ex As Exception
   Call LogError.Write(ex, "BindEventsCalendar:" + PreferencesCVP.xmlFileNameCalendarEvents)
  End Try

  Try
   BindAvailUsersCalendar()
  Catch ex As Exception
   Call LogError.Write(ex, "BindAvailUsersCalendar:" + PreferencesCVP.xmlFileNameCalendarAvailUsers)
  End Try

  Try
   BindFiltersCalendar()
  Catch ex As Exception
   Call LogError.Write(ex, "BindFiltersCalendar:" + PreferencesCVP.xmlFileNameCalendarFilters)
  End Try

  Try
   BindGoogleCalendars()
  Catch ex As Exception
   Call LogError.Write(ex, "BindGoogleCalendars:" + PreferencesCVP.xmlFileNameCalendarGoogle)
  End Try


  Try
   BindColors(PreferencesCVP.xmlFileNameColorRules)
  Catch ex As Exception
   Call LogError.Write(ex, "BindColorsGridEx:" + PreferencesCVP.xmlFileNameColorRules)
  End Try

 End Sub
#End Region

#End Region

End Class
