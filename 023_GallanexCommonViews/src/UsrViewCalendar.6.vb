' Connects the Janus schedules (Schedule1 and ScheduleDayView) to Act framework data. The code
' looks up contacts whose date fields fall in the visible range, builds tooltips for hovered
' activities, rebuilds Schedule1's filter, creates activities from mouse-drag selections and opens
' a context menu on right-click. The "Calendar.MultipleColumns" preference decides how a column
' owner is read: as a user Guid in USER mode, or as an activity type name in TYPE mode. Handlers
' share state through fields. ShowSuperToolTip is held off while the context menu shows,
' CurrentAppointment remembers the last hovered appointment, and prevDate carries the schedule
' date from drag to drop. Most methods catch exceptions and pass them to LogError.Write rather
' than raising them.
Imports System.Windows.Forms
Imports System.Drawing.Printing
Imports System.ComponentModel

Imports Act.UI


Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Data
Imports Gallanex.Common.Reporting

Imports Janus.Windows.Schedule
Imports Janus.Windows.GridEX
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.Toolkit
Imports DevComponents.DotNetBar2
Imports Janus.Windows.UI.CommandBars
Imports Act.Framework
Imports Act.Framework.MutableEntities
Imports Act.Framework.Lookups
Imports Act.Shared.Collections
Imports Act.Framework.Contacts
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports Act.Framework.Activities
Imports Act.Framework.Projects
Imports Act.Framework.Companies
Imports Act.Framework.Groups
Imports Act.Framework.Opportunities
Imports Gallanex.Common.AppCommon
Imports Act.Framework.CustomEntities
Imports Act.Framework.CalendarDelegates
Imports Act.Framework.Events
Imports Act.Framework.ResourceObject

Partial Public Class UsrViewCalendar
    Inherits System.Windows.Forms.UserControl

#Region " Component Declaration  ... "
    'Variables to hold Window Attributes

#End Region

    ''' <summary>
    ''' Only in "USER" mode is Schedule1's current owner Key parsed as a Guid and looked up as a
    ''' user contact. Every other mode, a missing owner and any failure in the inner block (such as
    ''' a Key that is not a Guid, which makes New Guid throw) fall back to the logged-in user's own
    ''' record. Nothing is returned only when that fallback itself throws, after logging.
    ''' </summary>
    Friend Function GetCurrentOwnerAsContact() As Contact
        Try
            If Schedule1.CurrentOwner IsNot Nothing Then
                Try
                    Select Case PreferencesCVP.GetValue("Calendar.MultipleColumns")
                        Case "USER"
                            Return Gallanex.Common.Classes.Contacts.GetContactUserbyID(HostFramework, New Guid(Schedule1.CurrentOwner.Key))
                        Case "RESOURCE", "TYPE", "PRIORITYNAME"
                            Return HostFramework.Contacts.GetMyRecord()
                        Case Else
                            Return HostFramework.Contacts.GetMyRecord()
                    End Select
                Catch ex As Exception
                    Return HostFramework.Contacts.GetMyRecord()
                End Try
            Else
                Return HostFramework.Contacts.GetMyRecord()
            End If
        Catch ex As Exception
            LogError.Write(ex, "GetCurrentOwnerAsContact")
        End Try
        Return Nothing
    End Function

#Region "GetEventsForCalendar"
    ''' <summary> Get Events </summary>
    ''' <returns> Returns all Events </returns>
    Friend Function GetEventsForCalendar(ByRef cFieldDescrip As ContactFieldDescriptor) As ContactList
        ' Returns the contacts whose given date field lies between VisibleStartDate and
        ' VisibleEndDate, both ends included. On any failure the error is logged and Nothing is
        ' returned, so callers must test for Nothing before using the list.
        Dim oLookup As ContactLookup
        Dim oContactList As ContactList
        Try
            Dim dt1 As Date = VisibleStartDate
            Dim dt2 As Date = VisibleEndDate
            Dim column As CriteriaColumn = HostFramework.Lookups.GetCriteriaColumn(cFieldDescrip.TableName, cFieldDescrip.ColumnName, True)

            ' Two criteria on the same column bound it from below (>=) and above (<=). The dates
            ' are passed as text from Date.ToString, so they follow the current culture's format.
            Dim criterias As Criteria() = _
                New Criteria() _
                            {New Criteria(Act.Framework.Lookups.LogicalOperator.Or, 1, 0, column, OperatorEnum.GreaterThanOrEqual, dt1.ToString), _
                            New Criteria(Act.Framework.Lookups.LogicalOperator.And, 0, 1, column, OperatorEnum.LessThanOrEqual, dt2.ToString) _
                             }
            oLookup = HostFramework.Lookups.LookupContactsReplace(criterias, True, True)
            oContactList = oLookup.GetContacts(Nothing)
            Return oContactList
        Catch ex As Exception
            LogError.Write(ex, "GetEventsForCalendar ")
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Annual-event variant. LookupAnnualEvent takes an array of fields, so the one descriptor is
    ''' wrapped in a one-element array. The lookup uses the same visible start and end dates as the
    ''' other overload. Failures are logged under their own tag and return Nothing.
    ''' </summary>
    Friend Function GetEventsForCalendar(ByRef cFieldDescrip As ContactFieldDescriptor, _
                                ByVal lAnnualEvent As Boolean) As ContactList
        Try
            Dim oLookup As AnnualEventLookup
            Dim oContactList As ContactList

            Dim dt1 As Date = VisibleStartDate
            Dim dt2 As Date = VisibleEndDate
            Dim cFields As ContactFieldDescriptor()

            ' ReDim with upper bound 0 gives exactly one slot, index 0.
            ReDim cFields(0)
            cFields(0) = cFieldDescrip
            oLookup = HostFramework.Lookups.LookupAnnualEvent(cFields, dt1, dt2)
            oContactList = oLookup.GetContacts(Nothing)

            Return oContactList
        Catch ex As Exception
            LogError.Write(ex, "GetEventsForCalendar:AnnualEvents")
            Return Nothing
        End Try
    End Function

#End Region
#Region "Multiple Column Calendar - SuperToolTip"


    ''' <summary>
    ''' Shared hover handler for both schedules, with two paths. When the schedule's own
    ''' ShowToolTips is on, the hovered activity's text is written into appointment.Description for
    ''' the built-in tooltip, and the handler exits there. The SuperToolTip path below runs only
    ''' when ShowToolTips is off, and then only while ShowSuperToolTip is True.
    ''' </summary>
    Private Sub Schedules_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Schedule1.MouseMove, ScheduleDayView.MouseMove
        ' Janus calendar 
        Try
            Dim lSchedule As Janus.Windows.Schedule.Schedule, appointment As ScheduleAppointment = Nothing
            lSchedule = DirectCast(sender, Janus.Windows.Schedule.Schedule)

            If lSchedule.ShowToolTips Then
                SuperToolTip.HideActiveToolTip()
                appointment = lSchedule.GetAppointmentAt(e.X, e.Y)
                If appointment IsNot Nothing AndAlso TypeOf (appointment.Tag) Is Act.Framework.Activities.Activity Then
                    Dim lActivity As Activity = DirectCast(appointment.Tag, Act.Framework.Activities.Activity)
                    ' Not binds looser than =, so this reads IsPrivate And Not
                    ' (IsLoggedUserOrganizer = True). A private activity organized by someone else
                    ' shows only date and time, never Regarding or With. If SwitchStandard is
                    ' "FALSE" here, Description is left as it was.
                    If lActivity.IsPrivate And Not lActivity.IsLoggedUserOrganizer = True Then
                        ' Any preference value other than exactly "FALSE" counts as on. This holds
                        ' for both tooltip switches in this handler.
                        If PreferencesCVP.GetValue("Schedule.SuperTooltip.SwitchStandard") <> "FALSE" Then
                            appointment.Description = "Regarding:  [PRIVATE]" & vbLf & _
                        "Date:          " & lActivity.OccurTime.ToLongDateString & vbLf & _
                        "Time:          " & lActivity.OccurTime.ToShortTimeString & vbLf
                        End If

                    Else

                        If PreferencesCVP.GetValue("Schedule.SuperTooltip.SwitchStandard") <> "FALSE" Then
                            appointment.Description = "Regarding:  " & lActivity.Regarding & vbLf & _
                            "With:           " & lActivity.ScheduledWith & vbLf & _
                            "Date:          " & lActivity.OccurTime.ToLongDateString & vbLf & _
                            "Time:          " & lActivity.OccurTime.ToShortTimeString & vbLf & _
                            "Duration :    " & lActivity.Duration & vbLf & _
                            "Location :    " & lActivity.Location
                        Else
                            ' With the standard part off, the description is reset, so the
                            ' extended text below is not appended to text left from an earlier
                            ' hover.
                            appointment.Description = String.Empty
                        End If
                        ' The extended text is appended after the standard block. This call passes
                        ' False, 3 and Nothing for the contact, company, group, opportunity and
                        ' project arguments. The SuperToolTip path instead passes True, 10 and the
                        ' lists it gathers.
                        If PreferencesCVP.GetValue("Schedule.SuperTooltip.SwitchExtended") <> "FALSE" Then
                            appointment.Description = appointment.Description & GetAppointmentDescription(lActivity, appointment, lProjectSubEntity, _
                                                                                                sAccessorName, _
                                                                                                lEachFieldOnItsOwnLine, _
                                                                                                False, 3, _
                                                                                                lCompressBlankFields, sDividerCharacter, _
                                                                                                lHideMyName, sContactsDisplayType, _
                                                                                                sContactsDisplayOrder, _
                                                                                                HourFormat, Nothing, Nothing, Nothing, Nothing, Nothing)
                        End If

                    End If
                End If
                Exit Sub
            End If

            ' Schedules_MouseDown turns ShowSuperToolTip off while the context menu is shown.
            If Not ShowSuperToolTip Then
                SuperToolTip.HideActiveToolTip()
                Exit Sub
            Else
                If sender.name = "ScheduleDayView" Then
                    appointment = ScheduleDayView.GetAppointmentAt(e.X, e.Y)
                Else
                    appointment = lSchedule.GetAppointmentAt(e.X, e.Y)
                End If
            End If

            ' Hovering over the same appointment, or over empty space twice when both are Nothing,
            ' only sets the initial delay to 1750000 and leaves the current tip alone. That is
            ' 1400 times the 1250 used when a tip is shown. A new appointment is remembered in the
            ' control's own CurrentAppointment, not the schedule's.
            If appointment Is CurrentAppointment Then
                SuperToolTip.InitialDelay = 1750000
                Exit Sub
            Else
                CurrentAppointment = appointment
            End If

            If appointment IsNot Nothing Then
                ' Contact and CustomSubEntityGallanex tags get no super tooltip; only
                ' Activity-tagged appointments reach the cast below.
                If TypeOf (appointment.Tag) Is Contact Then
                    SuperToolTip.HideActiveToolTip()
                    Exit Sub
                ElseIf TypeOf (appointment.Tag) Is CustomSubEntityGallanex Then
                    SuperToolTip.HideActiveToolTip()
                    Exit Sub
                End If

                ' A tag that is neither Contact, CustomSubEntityGallanex nor Activity makes this
                ' cast throw. The outer Catch then logs it without showing a tip.
                Dim lActivity As Activity = DirectCast(appointment.Tag, Act.Framework.Activities.Activity)

                ' Every listed view sets the same width of 500. Other views keep whatever width an
                ' earlier hover left.
                Select Case lSchedule.View
                    Case Janus.Windows.Schedule.ScheduleView.Day
                        SuperToolTip.BodyWidth = 500
                    Case Janus.Windows.Schedule.ScheduleView.Month
                        SuperToolTip.BodyWidth = 500
                    Case Janus.Windows.Schedule.ScheduleView.One_Week
                        SuperToolTip.BodyWidth = 500
                    Case Janus.Windows.Schedule.ScheduleView.Two_Weeks
                        SuperToolTip.BodyWidth = 500
                End Select

                SuperTipSettings.HeaderText = lActivity.TypeName
                ' The header image is looked up in ImageListAppointments by the activity's type
                ' name. A type with no image under that key gets Nothing as its header image.
                SuperTipSettings.HeaderImage = ImageListAppointments.Images(lActivity.TypeName)
                ' Same private rule as the built-in tooltip path. The footer is cleared so no
                ' extended details from an earlier hover remain under the redacted text.
                If lActivity.IsPrivate And Not lActivity.IsLoggedUserOrganizer = True Then
                    SuperTipSettings.Text = "Regarding:  [PRIVATE]" & vbLf & _
                        "Date:          " & lActivity.OccurTime.ToLongDateString & vbLf & _
                        "Time:          " & lActivity.OccurTime.ToShortTimeString & vbLf
                    SuperTipSettings.FooterImage = Nothing
                    SuperTipSettings.FooterText = String.Empty
                    Dim app As Rectangle = appointment.GetBounds()
                    SuperToolTip.InitialDelay = 1250
                    ' The tip shows only while this control or one of its children holds focus,
                    ' and it is anchored to the schedule that raised the event.
                    If ContainsFocus Then SuperToolTip.Show(SuperTipSettings, lSchedule)
                    Exit Sub
                Else

                    If PreferencesCVP.GetValue("Schedule.SuperTooltip.SwitchStandard") <> "FALSE" Then
                        SuperTipSettings.Text = "Regarding:  " & lActivity.Regarding & vbLf & _
                        "With:           " & lActivity.ScheduledWith & vbLf & _
                        "Date:          " & lActivity.OccurTime.ToLongDateString & vbLf & _
                        "Time:          " & lActivity.OccurTime.ToShortTimeString & vbLf & _
                        "Duration :    " & lActivity.Duration & vbLf & _
                        "Location :    " & lActivity.Location
                    Else
                        SuperTipSettings.Text = String.Empty
                    End If
                    ' Extended footer. The project is resolved only when EntityManagerProject is
                    ' set; otherwise lProject stays Nothing. The activity's groups, companies,
                    ' contacts and opportunities are fetched again on every hover that reaches
                    ' here.
                    If PreferencesCVP.GetValue("Schedule.SuperTooltip.SwitchExtended") <> "FALSE" Then
                        Dim lProject As CustomSubEntityGallanex = Nothing
                        Dim DescriptionField As String
                        DescriptionField = "EntityManagerProject"
                        If EntityManagerProject IsNot Nothing Then
                            lProject = CustomSubEntityRelations.getProjectActitityIsAttachedTo(HostFramework, EntityDataMode, lActivity.ActivityId, EntityManagerProject)
                        End If
                        Dim lGroups As Groups.GroupList
                        Dim lOrganizations As Companies.CompanyList
                        Dim lContacts As ContactList
                        Dim lOportunities As OpportunityList
                        lGroups = lActivity.GetGroups()
                        lOrganizations = lActivity.GetCompanies()
                        lContacts = Gallanex.Common.Classes.Activities.GetCurrentContacts((HostApplication), HostFramework, lActivity.ActivityContacts, False)
                        lOportunities = Gallanex.Common.Classes.Activities.GetOpportunities(HostFramework, lActivity)

                        ' The footer starts with the appointment's own text, followed by the
                        ' extended description built with True, 10 and the fetched lists.
                        SuperTipSettings.FooterText = appointment.Text & vbLf & _
                                GetAppointmentDescription(lActivity, appointment, lProjectSubEntity, _
                                                                                                sAccessorName, _
                                                                                                lEachFieldOnItsOwnLine, _
                                                                                                True, 10, lCompressBlankFields, sDividerCharacter, _
                                                                                                lHideMyName, sContactsDisplayType, _
                                                                                                sContactsDisplayOrder, _
                                                                                                HourFormat, _
                                                                                                lContacts, lOrganizations, lGroups, lOportunities, lProject)

                        ' With the extended part off, both footer text and image are cleared so
                        ' nothing from an earlier activity shows.
                        SuperTipSettings.FooterImage = imgMenu.Images("ColumnsAppointments.bmp")
                    Else
                        SuperTipSettings.FooterText = String.Empty
                        SuperTipSettings.FooterImage = Nothing
                    End If
                    Dim app As Rectangle = appointment.GetBounds()
                    SuperToolTip.InitialDelay = 1250
                    If ContainsFocus Then SuperToolTip.Show(SuperTipSettings, lSchedule)
                End If
            Else
                ' Leaving every appointment hides the tip. CurrentAppointment was set to Nothing
                ' above, so re-entering the same appointment counts as new and shows it again.
                SuperToolTip.HideActiveToolTip()
            End If
        Catch ex As Exception
            LogError.Write(ex, "Schedules_MouseMove")
        End Try

    End Sub

    ''' <summary>
    ''' Cancels every popup while ShowSuperToolTip is False. This adds to the checks in
    ''' Schedules_MouseMove, so no tip appears while Schedules_MouseDown holds the flag off.
    ''' </summary>
    Private Sub SuperToolTip_ToolTipPopUp(ByVal sender As Object, ByVal e As Janus.Windows.Common.ToolTipPopUpEventArgs) Handles _SuperToolTip.ToolTipPopUp
        If Not ShowSuperToolTip Then
            SuperToolTip.HideActiveToolTip()
            e.Cancel = True
            Exit Sub
        End If

    End Sub


#End Region
#Region "ScheduleDayView "
    ''' <summary>
    ''' Owner-draws only the bottom area of the day view: five fixed text lines in the day font,
    ''' starting 5 units right and 3 down from the area's corner. The first gap is 18 and the rest
    ''' are 12, so the lines sit at Y+3, Y+21, Y+33, Y+45 and Y+57. Handled is set to False.
    ''' </summary>
    Private Sub ScheduleDayView_DrawScheduleArea(ByVal sender As Object, ByVal e As Janus.Windows.Schedule.DrawScheduleAreaEventArgs) Handles ScheduleDayView.DrawScheduleArea
        If e.OwnerDrawnArea = Janus.Windows.Schedule.OwnerDrawnArea.Bottom Then
            Dim pt1 As Integer = 0
            Dim pt2 As Integer = 0
            pt1 = e.Bounds.X + 5
            pt2 = e.Bounds.Y + 3
            e.Graphics.DrawString("xx Activs", ScheduleDayView.DayFont, e.ForeBrush, pt1, pt2)
            e.Graphics.DrawString("xx Meets", ScheduleDayView.DayFont, e.ForeBrush, pt1, pt2 + 18)
            e.Graphics.DrawString("xx Call", ScheduleDayView.DayFont, e.ForeBrush, pt1, pt2 + 18 + 12)
            e.Graphics.DrawString("xx ToDo", ScheduleDayView.DayFont, e.ForeBrush, pt1, pt2 + 18 + 12 + 12)
            e.Graphics.DrawString("xx Cust", ScheduleDayView.DayFont, e.ForeBrush, pt1, pt2 + 18 + 12 + 12 + 12)
            e.Handled = False
        End If

    End Sub
#End Region
#Region "Schedules_AppointmentDragx"
    ''' <summary>
    ''' Drag start records the schedule's displayed Date in the prevDate field.
    ''' Schedules_AppointmentDropped reads it back, so a drop returns the view to the date shown
    ''' when dragging began. Both schedules share this one field.
    ''' </summary>
    Private Sub Schedules_AppointmentDragx(ByVal sender As Object, ByVal e As Janus.Windows.Schedule.AppointmentDragEventArgs) Handles Schedule1.AppointmentDrag, ScheduleDayView.AppointmentDrag
        Dim lSchedule As Janus.Windows.Schedule.Schedule
        lSchedule = DirectCast(sender, Janus.Windows.Schedule.Schedule)
        prevDate = lSchedule.Date
    End Sub
    Private Sub Schedules_AppointmentDropped(ByVal sender As Object, ByVal e As Janus.Windows.Schedule.AppointmentEventArgs) Handles Schedule1.AppointmentDropped, ScheduleDayView.AppointmentDropped
        Dim lSchedule As Janus.Windows.Schedule.Schedule
        lSchedule = DirectCast(sender, Janus.Windows.Schedule.Schedule)
        ' Restores the date saved by Schedules_AppointmentDragx on the schedule that received the
        ' drop.
        lSchedule.Date = prevDate
    End Sub

    ''' <summary> Applies a user filter </summary>
    Friend Sub ScheduleApplyFilter(ByVal ScheduleView As Janus.Windows.Schedule.ScheduleView)
        ' Rebuilds Schedule1's filter from three sources, in this order. First comes the user's
        ' current filter, with parts added by earlier calls stripped. Next, each enabled row of
        ' the "Rules" table in oDSCalendarFilters is ANDed in. Last, in Month and One_Week views
        ' only, a banner exclusion is added. The result always goes to Schedule1, whichever view
        ' is passed.
        Try
            Dim condition As ScheduleFilterCondition
            condition = Nothing
            If Schedule1.FilterCondition IsNot Nothing Then
                condition = Schedule1.FilterCondition.FilterCondition
                Dim cx As ScheduleFilterCondition
                ' Only the first banner sub-condition is removed. Exit For leaves the loop at once
                ' after changing the collection it is enumerating. The key comparison ignores case
                ' through ToUpper.
                For Each cx In condition.Conditions
                    If cx.Field.Key.ToUpper = "ACTIVITY IsBanner".ToUpper Then
                        condition.RemoveCondition(cx)
                        Exit For
                    End If
                Next
                ' If the banner condition was the root itself and has no children, none of the
                ' user's filter remains, so it is dropped.
                If condition.Conditions.Count = 0 And condition.Field.Key.ToUpper = "ACTIVITY IsBanner".ToUpper Then condition = Nothing
                ' The rule conditions an earlier call joined carry their rule's key; they are
                ' removed, so the rules below are not joined again on every call.
                If condition IsNot Nothing Then
                    ' Walking from the end keeps the remaining indexes valid as items are removed.
                    ' Only sub-conditions with no Key survive.
                    For i As Integer = condition.Conditions.Count - 1 To 0 Step -1
                        If condition.Conditions(i).Key IsNot Nothing Then condition.RemoveCondition(condition.Conditions(i))
                    Next
                    ' A rule at the root goes too, so a disabled rule does not stay in force.
                    If condition.Key IsNot Nothing Then condition = Nothing
                End If
            End If
            Dim lRuleExists As Boolean = False
            Dim row As DataRow
            ' Each enabled row becomes a condition on the field named in TargetColumn, with its
            ' operator, Value1 and Value2. It is tagged with the row's Key so the next call can
            ' strip it. Example: with no user filter and enabled rules A and B, A becomes the root
            ' and B is ANDed under it.
            For Each row In oDSCalendarFilters.Tables("Rules").Rows
                If CType(row("isEnabled"), Boolean) = True Then
                    lRuleExists = True
                    If condition Is Nothing Then
                        condition = New ScheduleFilterCondition(Schedule1.Fields(row("TargetColumn").ToString), _
                        CType(row("ConditionOperator"), Janus.Windows.Schedule.ConditionOperator), row("Value1"), row("Value2"))
                        condition.Key = CType(row("Key"), String)
                    Else
                        Dim ruleCondition As New ScheduleFilterCondition(Schedule1.Fields(row("TargetColumn").ToString), _
                        CType(row("ConditionOperator"), Janus.Windows.Schedule.ConditionOperator), row("Value1"), row("Value2"))
                        ruleCondition.Key = CType(row("Key"), String)
                        condition.AddCondition(Janus.Windows.Schedule.LogicalOperator.And, ruleCondition)
                    End If


                End If
            Next row
            Dim appoint As ScheduleAppointment
            ' The banner exclusion is added only if at least one appointment in Schedule1 has
            ' ACTIVITY IsBanner true; the loop stops at the first one. The condition keeps banners
            ' out by requiring the field to equal False, and it is also kept in MyBannerFilter.
            If ScheduleView = Janus.Windows.Schedule.ScheduleView.Month Or _
                ScheduleView = Janus.Windows.Schedule.ScheduleView.One_Week Then
                For Each appoint In Schedule1.Appointments
                    If CType(appoint.GetValue("ACTIVITY IsBanner"), Boolean) Then
                        MyBannerFilter = New ScheduleFilterCondition(Schedule1.Fields("ACTIVITY isBanner"), Janus.Windows.Schedule.ConditionOperator.Equal, False)
                        If condition IsNot Nothing Then
                            condition.AddCondition(Janus.Windows.Schedule.LogicalOperator.And, MyBannerFilter)
                        Else
                            condition = MyBannerFilter
                        End If
                        Exit For
                    End If
                Next
            End If
            ' The result is copied into a fresh condition whose field is looked up again in
            ' Schedule1.Fields by DataMember. Its children are re-added under their own logical
            ' operators, and then the copy is assigned. Continuing the example in Month view with
            ' a banner present: the copy has root A, with children B and the banner condition.
            If condition IsNot Nothing Then
                Dim condition2 As New ScheduleFilterCondition
                condition2.ConditionOperator = condition.ConditionOperator
                condition2.Field = Schedule1.Fields(condition.Field.DataMember)
                condition2.Key = condition.Key
                condition2.LogicalOperator = condition.LogicalOperator
                condition2.Negation = condition.Negation
                condition2.Value1 = condition.Value1
                condition2.Value2 = condition.Value2
                condition2.ValueField1 = condition.ValueField1
                condition2.ValueField2 = condition.ValueField2
                For Each subCondition As ScheduleFilterCondition In condition.Conditions
                    condition2.AddCondition(subCondition.LogicalOperator, subCondition)
                Next
                Schedule1.FilterCondition = condition2
            Else
                ' No filter of the user's, no rule and no banner: the schedule's filter is cleared.
                Schedule1.FilterCondition = Nothing
            End If
            Exit Sub
        Catch ex As Exception
            LogError.Write(ex, "ScheduleApplyFilter")
        End Try
    End Sub

    ''' <summary>
    ''' Creates an activity from a mouse-drag selection in any view but Month. Nothing happens when
    ''' appointments are selected or when the selection is not strictly longer than one slot of the
    ''' schedule's Interval. An interval not listed below also leaves creation off.
    ''' </summary>
    Private Sub Schedules_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Schedule1.MouseUp, ScheduleDayView.MouseUp
        Try
            If CType(sender, Janus.Windows.Schedule.Schedule).SelectedAppointments.Count > 0 Then
                Return
            End If
            Dim lSchedule As Janus.Windows.Schedule.Schedule
            lSchedule = DirectCast(sender, Janus.Windows.Schedule.Schedule)


            If CType(sender, Janus.Windows.Schedule.Schedule).View <> Janus.Windows.Schedule.ScheduleView.Month Then
                Dim lCreateActivity As Boolean = False
                ' Example: with Minutes15, a drag from 9:00 to 9:30 spans 30 minutes, which is
                ' more than 15, so creation is allowed. A selection from 9:00 to 9:15 spans
                ' exactly 15 and is refused.
                Select Case CType(sender, Janus.Windows.Schedule.Schedule).Interval
                    Case Janus.Windows.Schedule.Interval.Minutes5
                        If CType(sender, Janus.Windows.Schedule.Schedule).SelectedDays.End.Subtract(CType(sender, Janus.Windows.Schedule.Schedule).SelectedDays.Start).TotalMinutes > 5 Then lCreateActivity = True
                    Case Janus.Windows.Schedule.Interval.Minutes10
                        If CType(sender, Janus.Windows.Schedule.Schedule).SelectedDays.End.Subtract(CType(sender, Janus.Windows.Schedule.Schedule).SelectedDays.Start).TotalMinutes > 10 Then lCreateActivity = True
                    Case Janus.Windows.Schedule.Interval.Minutes15
                        If CType(sender, Janus.Windows.Schedule.Schedule).SelectedDays.End.Subtract(CType(sender, Janus.Windows.Schedule.Schedule).SelectedDays.Start).TotalMinutes > 15 Then lCreateActivity = True
                    Case Janus.Windows.Schedule.Interval.Minutes20
                        If CType(sender, Janus.Windows.Schedule.Schedule).SelectedDays.End.Subtract(CType(sender, Janus.Windows.Schedule.Schedule).SelectedDays.Start).TotalMinutes > 20 Then lCreateActivity = True
                    Case Janus.Windows.Schedule.Interval.Minutes30
                        If CType(sender, Janus.Windows.Schedule.Schedule).SelectedDays.End.Subtract(CType(sender, Janus.Windows.Schedule.Schedule).SelectedDays.Start).TotalMinutes > 30 Then lCreateActivity = True
                    Case Janus.Windows.Schedule.Interval.Hour
                        If CType(sender, Janus.Windows.Schedule.Schedule).SelectedDays.End.Subtract(CType(sender, Janus.Windows.Schedule.Schedule).SelectedDays.Start).TotalMinutes > 60 Then lCreateActivity = True

                End Select
                ' A selection whose end falls on the calendar day after its start is refused. This
                ' covers the midnight-to-midnight range that Schedules_MouseDown sets on
                ' right-click.
                If CType(sender, Janus.Windows.Schedule.Schedule).SelectedDays.Start.Date.AddDays(1) = CType(sender, Janus.Windows.Schedule.Schedule).SelectedDays.End.Date Then lCreateActivity = False
                ' The activity type starts from the "Schedule.MouseDragActivityType" preference.
                ' Creation needs "Schedule.MouseDrag" to be exactly "TRUE", unlike the tooltip
                ' switches, which are on unless set to "FALSE".
                Dim lActivityType As ActivityType = HostFramework.Activities.GetActivityType(PreferencesCVP.GetValue("Schedule.MouseDragActivityType"))
                If lCreateActivity = True And (PreferencesCVP.GetValue("Schedule.MouseDrag") = "TRUE") Then
                    Dim lEditStyle As Gallanex.Common.Classes.Activities.EditStyle
                    ' Only "USER" and "TYPE" columns change anything here. USER sets cdg from the
                    ' grantor lookup for the column owner's Guid, or for the user's own record ID
                    ' when there is no owner. TYPE replaces the activity type with the one named
                    ' by the owner's Text. In other modes cdg keeps whatever value it held before.
                    Select Case PreferencesCVP.GetValue("Calendar.MultipleColumns")
                        Case "USER"
                            If CType(sender, Janus.Windows.Schedule.Schedule).CurrentOwner IsNot Nothing Then
                                cdg = HostFramework.CalendarDelegates.GetCalendarDelegateGrantorByAccessorId( _
                        New Guid(CType(sender, Janus.Windows.Schedule.Schedule).CurrentOwner.Key))
                            Else
                                cdg = HostFramework.CalendarDelegates.GetCalendarDelegateGrantorByAccessorId( _
                                    HostFramework.Contacts.GetMyRecord().ID)
                            End If
                        Case "RESOURCE"
                        Case "TYPE"
                            If CType(sender, Janus.Windows.Schedule.Schedule).CurrentOwner IsNot Nothing Then
                                lActivityType = HostFramework.Activities.GetActivityType(CType(sender, Janus.Windows.Schedule.Schedule).CurrentOwner.Text)
                            End If
                        Case "PRIORITYNAME"
                        Case Else
                    End Select

                    ' If neither lookup gave a type, GetActivityType(1) is the fallback, and
                    ' lActivityType.Name below is read from it.
                    If lActivityType Is Nothing Then lActivityType = HostFramework.Activities.GetActivityType(1)

                    If lActivityType Is Nothing Then lActivityType = HostFramework.Activities.GetActivityType(1)

                    ' The edit form style comes from odsTypesEditForms by type name. The two
                    ' project view modes force Basic. Holding Ctrl and Alt forces DataEntry, which
                    ' wins because it is checked last.
                    lEditStyle = Gallanex.Common.Classes.Activities.GetEditStyle(odsTypesEditForms, lActivityType.Name)
                    If EntityViewMode = EntityViewMode.MyPrimaryProject Or _
                        EntityViewMode = EntityViewMode.MySecondaryProject Then
                        lEditStyle = Gallanex.Common.Classes.Activities.EditStyle.Basic
                    End If

                    If My.Computer.Keyboard.CtrlKeyDown And My.Computer.Keyboard.AltKeyDown Then
                        lEditStyle = Gallanex.Common.Classes.Activities.EditStyle.DataEntry
                    End If

                    System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
                    ' The selection's start and end become the new activity's times, and
                    ' RefreshCalendar runs once NewActivity returns.
                    Gallanex.Common.Classes.Activities.NewActivity(HostApplication, HostFramework, EntityDataMode, _
                                lActivityType, _
                                CType(sender, Janus.Windows.Schedule.Schedule).SelectedDays.Start, _
                                CType(sender, Janus.Windows.Schedule.Schedule).SelectedDays.End, _
                                cdg, lEditStyle, EntityManagerExtended, EntityManagerRelation)

                    ' Refresh Calendar
                    Me.RefreshCalendar()
                End If
            End If
        Catch ex As ApplicationException
            LogError.Write(ex, "Schedules_MouseUp")
        Catch ex As Exception
            LogError.Write(ex, "Schedules_MouseUp")
        End Try

    End Sub

    ''' <summary>
    ''' Acts on right-click only. It makes the hit appointment the schedule's CurrentAppointment
    ''' (Nothing over empty space) and selects the clicked day from midnight to the next midnight.
    ''' Over empty space it narrows this to one slot of MinuteInterval minutes starting at the
    ''' clicked time. Example: a right-click at 10:30 on empty space with MinuteInterval 30 selects
    ''' 10:30 to 11:00.
    ''' </summary>
    Private Sub Schedules_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Schedule1.MouseDown, ScheduleDayView.MouseDown
        Try
            Dim lSchedule As Janus.Windows.Schedule.Schedule
            lSchedule = DirectCast(sender, Janus.Windows.Schedule.Schedule)
            If e.Button = MouseButtons.Right Then
                CType(sender, Janus.Windows.Schedule.Schedule).CurrentAppointment = CType(sender, Janus.Windows.Schedule.Schedule).GetAppointmentAt(e.X, e.Y)
                Dim lDate As Date = CType(sender, Janus.Windows.Schedule.Schedule).GetDateAt().Date
                CType(sender, Janus.Windows.Schedule.Schedule).SelectedDays = New Janus.Windows.Schedule.DateRange(lDate, lDate.AddDays(1))
                If CType(sender, Janus.Windows.Schedule.Schedule).CurrentAppointment Is Nothing Then
                    Dim lDateTime As Date = CType(sender, Janus.Windows.Schedule.Schedule).GetDateAt
                    lDateTime = lDateTime.Add(CType(sender, Janus.Windows.Schedule.Schedule).GetTimeAt)
                    Dim llvlstate As DateRange = New Janus.Windows.Schedule.DateRange(lDateTime, lDateTime.AddMinutes(CType(sender, Janus.Windows.Schedule.Schedule).MinuteInterval))
                    CType(sender, Janus.Windows.Schedule.Schedule).SelectedDays = llvlstate
                End If
                ' Menu items are set up for the clicked schedule first. ShowSuperToolTip stays
                ' False for the whole Show call, which Schedules_MouseMove and the ToolTipPopUp
                ' handler both check, and is set back to True afterwards.
                SetMenuConditions(DirectCast(sender, Janus.Windows.Schedule.Schedule))
                ShowSuperToolTip = False
                UiContextMenuScheddule.Show(Me)
                ShowSuperToolTip = True
            End If
        Catch ex As Exception
            LogError.Write(ex, "Schedules_MouseDown")
        End Try

    End Sub



#End Region

End Class
