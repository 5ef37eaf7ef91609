' Handles mouse, drawing and filtering events for the calendar control, which is built on two
' Janus Schedule controls (Schedule1 and ScheduleDayView) whose appointments carry Act.Framework
' activities, contacts, Google calendar event entries or project sub-entities in their Tag. Mouse
' movement builds tooltip text for the appointment under the pointer, either as the Janus built-in
' description or through the separate SuperToolTip, and the PreferencesCVP switches decide which
' parts appear. Mouse-down selects the clicked slot and opens the context menu while the
' ShowSuperToolTip flag is cleared, and ToolTipPopUp and MouseMove both obey that flag. Mouse-up
' turns a dragged time range into a new activity, and ScheduleApplyFilter rebuilds the schedule's
' filter from the user's condition, the enabled rules in oDSCalendarFilters and a banner
' condition.
Imports System.IO.IsolatedStorage
Imports System.ComponentModel
Imports System.Linq
Imports Janus.Windows.Schedule
Imports Janus.Windows.CalendarCombo
Imports Janus.Windows.GridEX
Imports Act.Framework
Imports Act.Framework.CustomEntities
Imports Act.Framework.Activities
Imports Act.Framework.Contacts
Imports Act.Framework.Companies
Imports Act.Framework.Groups
Imports Act.Framework.Opportunities
Imports Act.Framework.CalendarDelegates
Imports Google.GData.Calendar


Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports Gallanex.Common.DocEngine

Imports Gallanex.ApplicationLanguageDictionary

Partial Public Class UsrViewCalendar
    Inherits System.Windows.Forms.UserControl

#Region "Designer Support Members"
#End Region

#Region "Private Variables"

#End Region

#Region "Private Sub Schedule1 "
    ''' <summary>
    ''' Builds the tooltip for the appointment under the pointer in one of two modes. When
    ''' Schedule1.ShowToolTips is on, the Janus tip is used and only the appointment's Description
    ''' is rewritten. Otherwise the separate SuperToolTip is filled and shown, and
    ''' CurrentAppointment keeps it from being rebuilt while the pointer stays on the same
    ''' appointment. Any exception is logged and swallowed, so a failing activity lookup does not
    ''' stop mouse tracking.
    ''' </summary>
    Private Sub Schedule1_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) Handles Schedule1.MouseMove, ScheduleDayView.MouseMove
        Try
            Dim oA As Janus.Windows.Schedule.ScheduleAppointment
            If Me.Schedule1.ShowToolTips Then
                'Janus will show its own ToolTips so we must hide ours
                Me.SuperToolTip.HideActiveToolTip()

                ' In this mode the lookup always goes to Schedule1, even when the event came from
                ' ScheduleDayView.
                oA = Me.Schedule1.GetAppointmentAt(e.X, e.Y)
                If Not (oA Is Nothing) AndAlso TypeOf oA.Tag Is Activity Then

                    Dim oAct As Activity = oA.Tag
                    ' A private activity that the logged user does not organize shows only its
                    ' date and time; regarding, attendees, duration and location are left out. If
                    ' SwitchStandard is "FALSE", the Description is left as it was.
                    If oAct.IsPrivate And Not oAct.IsLoggedUserOrganizer Then
                        If Not (Me.PreferencesCVP.GetValue("Schedule.SuperTooltip.SwitchStandard") = "FALSE") Then
                            oA.Description = "Regarding:  [PRIVATE]" & vbLf & _
                            "Date:          " & oAct.OccurTime.ToLongDateString & vbLf & _
                            "Time:          " & oAct.OccurTime.ToShortTimeString & vbLf
                        End If
                    Else
                        ' Any value but the exact string "FALSE" turns the standard block on.
                        If Not (Me.PreferencesCVP.GetValue("Schedule.SuperTooltip.SwitchStandard") = "FALSE") Then
                            oA.Description = "Regarding:  " & oAct.Regarding & vbLf & _
                            "With:           " & oAct.ScheduledWith & vbLf & _
                            "Date:          " & oAct.OccurTime.ToLongDateString & vbLf & _
                            "Time:          " & oAct.OccurTime.ToShortTimeString & vbLf & _
                            "Duration :    " & oAct.Duration & vbLf & _
                            "Location :    " & oAct.Location
                        Else
                            ' With the standard block off, the extended text below starts from an
                            ' empty description instead of being appended to the old one.
                            oA.Description = String.Empty
                        End If

                        ' The extended block is appended after the standard one. In this path the
                        ' contact, company, group, opportunity and project arguments are passed as
                        ' Nothing, whereas the SuperToolTip path loads them first.
                        If Not (Me.PreferencesCVP.GetValue("Schedule.SuperTooltip.SwitchExtended") = "FALSE") Then

                            oA.Description = oA.Description & Me.GetAppointmentDescription( _
                            oAct, oA, Me.lProjectSubEntity, _
                            sAccessorName, _
                            Me.lEachFieldOnItsOwnLine, _
                            True, 10, Me.lCompressBlankFields, Me.sDividerCharacter, Me.lHideMyName, Me.sContactsDisplayType, sContactsDisplayOrder, Me.HourFormat, _
                            Nothing, Nothing, Nothing, Nothing, Nothing)
                        End If
                    End If
                End If
            Else
                ' SuperToolTip mode. MouseDown clears ShowSuperToolTip while the context menu is
                ' open, so any tip is hidden and the handler stops here.
                If ShowSuperToolTip = False Then
                    Me.SuperToolTip.HideActiveToolTip()
                    Exit Sub
                End If

                'If it is daily view, the height of day view is 15 min so we can't get the appointment
                If sender.name = "ScheduleDayView" Then
                    oA = Me.ScheduleDayView.GetAppointmentAt(e.X, e.Y)
                Else
                    oA = Me.Schedule1.GetAppointmentAt(e.X, e.Y)
                End If


                ' CurrentAppointment remembers the appointment last handled, so the tip is rebuilt
                ' only when the pointer moves onto a different appointment or off all of them
                ' (Nothing). Moving within the same appointment falls to the Else branch at the
                ' end.
                If Not (oA Is Me.CurrentAppointment) Then
                    CurrentAppointment = oA
                    If Not (oA Is Nothing) Then
                        ' Contact, EventEntry and CustomSubEntityGallanex appointments get no
                        ' tip. Any other tag is treated as an Activity.
                        If TypeOf oA.Tag Is Contact Then
                            Me.SuperToolTip.HideActiveToolTip()

                        ElseIf TypeOf oA.Tag Is EventEntry Then
                            Me.SuperToolTip.HideActiveToolTip()

                        ElseIf TypeOf oA.Tag Is CustomSubEntityGallanex Then
                            Me.SuperToolTip.HideActiveToolTip()
                        Else
                            Dim oAct As Activity = oA.Tag

                            ' All four listed views set the same width of 500; any other view
                            ' keeps whatever width was set last.
                            Select Case Schedule1.View
                                Case ScheduleView.DayView
                                    Me.SuperToolTip.BodyWidth = 500
                                Case ScheduleView.WorkWeek
                                    Me.SuperToolTip.BodyWidth = 500
                                Case ScheduleView.Week
                                    Me.SuperToolTip.BodyWidth = 500
                                Case ScheduleView.MonthView
                                    Me.SuperToolTip.BodyWidth = 500
                            End Select

                            Me.SuperTipSettings.HeaderText = oAct.TypeName
                            ' The header icon is looked up in ImageListAppointments by the
                            ' activity's type name, so an icon appears only when the list has a
                            ' key equal to that name.
                            Me.SuperTipSettings.HeaderImage = Me.ImageListAppointments.Images(oAct.TypeName)

                            ' In this mode the private summary is shown whatever SwitchStandard
                            ' says, and the footer is cleared so no extended details appear.
                            If oAct.IsPrivate And Not oAct.IsLoggedUserOrganizer Then

                                Me.SuperTipSettings.Text = "Regarding:  [PRIVATE]" & vbLf & _
                                "Date:          " & oAct.OccurTime.ToLongDateString & vbLf & _
                                "Time:          " & oAct.OccurTime.ToShortTimeString & vbLf

                                Me.SuperTipSettings.FooterImage = Nothing
                                Me.SuperTipSettings.FooterText = String.Empty

                                Dim oRectangle As Rectangle = oA.GetBounds
                                ' Each newly entered appointment sets the delay back to 1250,
                                ' replacing the large value set while the pointer stayed on one
                                ' appointment.
                                Me.SuperToolTip.InitialDelay = 1250

                                ' The tip is shown only while this control holds focus, and it is
                                ' always anchored to Schedule1, even for day-view events.
                                If Me.ContainsFocus Then
                                    SuperToolTip.Show(Me.SuperTipSettings, Me.Schedule1)
                                End If

                            Else
                                If Not (Me.PreferencesCVP.GetValue("Schedule.SuperTooltip.SwitchStandard") = "FALSE") Then

                                    Me.SuperTipSettings.Text = "Regarding:  " & oAct.Regarding & vbLf & _
                                    "With:           " & oAct.ScheduledWith & vbLf & _
                                    "Date:          " & oAct.OccurTime.ToLongDateString & vbLf & _
                                    "Time:          " & oAct.OccurTime.ToShortTimeString & vbLf & _
                                    "Duration :    " & oAct.Duration & vbLf & _
                                    "Location :    " & oAct.Location
                                Else
                                    Me.SuperTipSettings.Text = String.Empty
                                End If

                                If Not (Me.PreferencesCVP.GetValue("Schedule.SuperTooltip.SwitchExtended") = "FALSE") Then

                                    ' The activity's attached project is looked up only when a
                                    ' project entity manager exists; otherwise Nothing is passed
                                    ' as the related entity.
                                    Dim relatedEntity As CustomSubEntityGallanex = Nothing

                                    If Not Me.EntityManagerProject Is Nothing Then
                                        relatedEntity = CustomSubEntityRelations.getProjectActitityIsAttachedTo(Me.HostFramework, Me.EntityDataMode, oAct.ActivityId, Me.EntityManagerProject)
                                    End If

                                    ' Groups, companies, contacts and opportunities are loaded
                                    ' here so the extended footer can list them. This happens each
                                    ' time the pointer reaches a different appointment, not on
                                    ' every mouse move.
                                    Dim oGroups As GroupList = oAct.GetGroups

                                    Dim oCompanies As CompanyList = oAct.GetCompanies

                                    Dim oContacts As ContactList = Gallanex.Common.Classes.Activities.GetCurrentContacts(Me.HostFramework, oAct.ActivityContacts, False)

                                    Dim oOpportunities As OpportunityList = Gallanex.Common.Classes.Activities.GetOpportunities(Me.HostFramework, oAct)

                                    ' The footer starts with the appointment's own text on a line
                                    ' of its own, followed by the extended description.
                                    Me.SuperTipSettings.FooterText = oA.Text & vbLf & Me.GetAppointmentDescription( _
                                        oAct, oA, Me.lProjectSubEntity, _
                                        sAccessorName, _
                                        Me.lEachFieldOnItsOwnLine, _
                                        True, 10, Me.lCompressBlankFields, Me.sDividerCharacter, Me.lHideMyName, Me.sContactsDisplayType, Me.sContactsDisplayOrder, Me.HourFormat, _
                                                                        oContacts, oCompanies, oGroups, oOpportunities, relatedEntity)

                                    Me.SuperTipSettings.FooterImage = Me.imgMenu.Images("ColumnsAppointments.bmp")
                                Else
                                    Me.SuperTipSettings.FooterText = String.Empty
                                    Me.SuperTipSettings.FooterImage = Nothing
                                End If

                                Dim oRectangle As Rectangle = oA.GetBounds
                                Me.SuperToolTip.InitialDelay = 1250

                                If Me.ContainsFocus Then
                                    SuperToolTip.Show(Me.SuperTipSettings, Me.Schedule1)
                                End If
                            End If
                        End If
                    Else
                        ' The pointer has left all appointments: CurrentAppointment is now Nothing
                        ' and any visible tip is hidden.
                        SuperToolTip.HideActiveToolTip()
                    End If
                Else
                    ' Same appointment as last time: the delay becomes 1750000, far above the 1250
                    ' used on entry, so the tip is not triggered again while the pointer lingers.
                    ' Nothing is rebuilt.
                    SuperToolTip.InitialDelay = 1750000
                    Exit Sub
                End If
            End If
        Catch oEX As Exception
            LogError.Write(oEX, "Schedule1_MouseMove")
        End Try
    End Sub

    ''' <summary>
    ''' Vetoes any SuperToolTip popup while ShowSuperToolTip is False by hiding the active tip and
    ''' cancelling the pending one. MouseDown sets the flag to False around the context menu.
    ''' </summary>
    Private Sub SuperToolTip_ToolTipPopUp(ByVal sender As Object, ByVal e As Janus.Windows.Common.ToolTipPopUpEventArgs) Handles _SuperToolTip.ToolTipPopUp
        If Me.ShowSuperToolTip = False Then
            Me.SuperToolTip.HideActiveToolTip()
            e.Cancel = True
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Owner-draws the day view's field adorner as five fixed text labels stacked in a column. They
    ''' start 5 pixels right of and 3 below the area's corner; the first gap is 18 and the others
    ''' 12, giving y offsets 0, 18, 30, 42 and 54. The text does not depend on the appointments.
    ''' </summary>
    Private Sub ScheduleDayView_DrawScheduleArea(ByVal sender As Object, ByVal e As Janus.Windows.Schedule.DrawScheduleAreaEventArgs) Handles ScheduleDayView.DrawScheduleArea
        If e.OwnerDrawnArea = DrawAreaFlags.FieldAdorner Then
            Dim oPosX As Integer = 0
            Dim oPosY As Integer = 0
            oPosX = e.Bounds.X + 5
            oPosY = e.Bounds.Y + 3
            e.Graphics.DrawString("xx Activs", Me.ScheduleDayView.DayFont, e.ForeBrush, oPosX, oPosY)
            e.Graphics.DrawString("xx Meets", Me.ScheduleDayView.DayFont, e.ForeBrush, oPosX, oPosY + 18)
            e.Graphics.DrawString("xx Call", Me.ScheduleDayView.DayFont, e.ForeBrush, oPosX, oPosY + 18 + 12)
            e.Graphics.DrawString("xx ToDo", Me.ScheduleDayView.DayFont, e.ForeBrush, oPosX, oPosY + 18 + 12 + 12)
            e.Graphics.DrawString("xx Cust", Me.ScheduleDayView.DayFont, e.ForeBrush, oPosX, oPosY + 18 + 12 + 12 + 12)
            e.Handled = False
        End If
    End Sub

    ''' <summary>
    ''' Remembers Schedule1's date when a drag starts in either schedule, so
    ''' Schedule1_AppointmentDropped can return to it.
    ''' </summary>
    Private Sub Schedule1_AppointmentDrag() Handles Schedule1.AppointmentDrag, ScheduleDayView.AppointmentDrag
        Me.prevDate = Me.Schedule1.Date
    End Sub

    ''' <summary>
    ''' Puts Schedule1 back on the date saved by Schedule1_AppointmentDrag, so prevDate must have
    ''' been set by a drag first. It has no Handles clause, so it runs only where it is called
    ''' explicitly.
    ''' </summary>
    Private Sub Schedule1_AppointmentDropped()
        Me.Schedule1.Date = Me.prevDate
    End Sub
#End Region


#Region "FILTER SCHEDULE"
    ''' <summary>
    ''' Rebuilds Schedule1's filter from three sources: the user's existing condition, each enabled
    ''' row of the Rules table, and a banner condition for week views. Rule and banner conditions
    ''' from an earlier call are stripped first, so repeated calls do not stack them. Example: user
    ''' filter F, enabled rules R1 and R2, and a week view with a banner appointment give F AND R1
    ''' AND R2 AND banner. On the next call the banner, R1 and R2 are removed, F stays, and the
    ''' rules are added again in their current state.
    ''' </summary>
    Friend Sub ScheduleApplyFilter(ByVal ScheduleView As ScheduleView)
        Try
            Dim FilterCondtionOutofView As Janus.Windows.Schedule.ScheduleFilterCondition = Nothing
            If Not Me.Schedule1.FilterCondition Is Nothing Then
                FilterCondtionOutofView = Me.Schedule1.FilterCondition.FilterCondition
                ' The banner condition has no Key, so the keyed cleanup below would miss it; it is
                ' removed here by field key, ignoring case. Exit For ends the enumeration right
                ' after the collection is changed, and only the first banner child is removed.
                For Each CurrentChildFC As ScheduleFilterCondition In FilterCondtionOutofView.Conditions
                    If CurrentChildFC.Field.Key.ToUpper = "ACTIVITY IsBanner".ToUpper Then
                        FilterCondtionOutofView.RemoveCondition(CurrentChildFC)
                        Exit For
                    End If
                Next

                ' If the root itself is a bare banner condition, dropping it leaves no filter to
                ' carry over.
                If FilterCondtionOutofView.Conditions.Count = 0 And FilterCondtionOutofView.Field.Key.ToUpper = "ACTIVITY IsBanner".ToUpper Then
                    FilterCondtionOutofView = Nothing
                End If

            End If

            ' The rule conditions an earlier call joined carry their rule's key; they are
            ' removed, so a disabled rule leaves the filter and the rules are not joined again.
            ' The user's own filter (frmFilterCalendar's, which has no key) stays.
            If Not FilterCondtionOutofView Is Nothing Then
                ' The loop runs backwards, so removing a condition does not shift the indexes
                ' still to be visited.
                For i As Integer = FilterCondtionOutofView.Conditions.Count - 1 To 0 Step -1
                    If Not FilterCondtionOutofView.Conditions(i).Key Is Nothing Then FilterCondtionOutofView.RemoveCondition(FilterCondtionOutofView.Conditions(i))
                Next
                ' A keyed root is a rule created by an earlier call when no user filter existed,
                ' so it is dropped as a whole.
                If Not FilterCondtionOutofView.Key Is Nothing Then FilterCondtionOutofView = Nothing
            End If

            Dim RulesFound As Boolean = False
            ' Rules are joined with AND in table order. The first enabled rule becomes the root
            ' when no user filter is left, and later rules become its children. isEnabled must
            ' equal the exact string "TRUE", and each rule's Key is copied so the next call can
            ' find and remove it.
            For Each row As DataRow In oDSCalendarFilters.Tables("Rules").Rows

                If row("isEnabled") = "TRUE" Then
                    RulesFound = True
                    If FilterCondtionOutofView Is Nothing Then
                        ' TargetColumn must name a field in Schedule1.Fields and ConditionOperator
                        ' must hold an integer. A bad row throws, the exception is logged, and the
                        ' rules after it are not applied.
                        FilterCondtionOutofView = New ScheduleFilterCondition(Me.Schedule1.Fields.Item(row("TargetColumn")), CInt(row("ConditionOperator")), row("Value1"), row("Value2"))
                        FilterCondtionOutofView.Key = row("Key")
                    Else
                        Dim RuleCondition As New ScheduleFilterCondition(Me.Schedule1.Fields.Item(row("TargetColumn")), CInt(row("ConditionOperator")), row("Value1"), row("Value2"))
                        RuleCondition.Key = row("Key")
                        FilterCondtionOutofView.AddCondition(Janus.Windows.Schedule.LogicalOperator.AndOp, RuleCondition)
                    End If

                End If
            Next

            ' Banner appointments are filtered out only in the week and work-week views, and only
            ' when at least one is loaded. One banner appointment is enough, and Exit For keeps
            ' the condition from being added twice.
            If ScheduleView = ScheduleView.WorkWeek Or ScheduleView = ScheduleView.Week Then
                For Each oSap As ScheduleAppointment In Schedule1.Appointments
                    If oSap.GetValue("ACTIVITY IsBanner") = True Then
                        ' The condition keeps appointments whose isBanner value is False.
                        Me.MyBannerFilter = New ScheduleFilterCondition(Me.Schedule1.Fields("ACTIVITY isBanner"), Janus.Windows.Schedule.ConditionOperator.Equal, False)
                        If Not FilterCondtionOutofView Is Nothing Then
                            FilterCondtionOutofView.AddCondition(Janus.Windows.Schedule.LogicalOperator.AndOp, Me.MyBannerFilter)
                        Else
                            FilterCondtionOutofView = Me.MyBannerFilter
                        End If
                        Exit For
                    End If
                Next
            End If

            'Filter the whole view
            If Not FilterCondtionOutofView Is Nothing Then
                Dim oNewSFC As New Janus.Windows.Schedule.ScheduleFilterCondition
                oNewSFC.ConditionOperator = FilterCondtionOutofView.ConditionOperator
                ' The copy is a new root object whose Field is looked up again in Schedule1.Fields
                ' by the old field's DataMember. The children are attached unchanged and keep
                ' their own logical operators.
                oNewSFC.Field = Me.Schedule1.Fields(FilterCondtionOutofView.Field.DataMember)
                oNewSFC.Key = FilterCondtionOutofView.Key
                oNewSFC.LogicalOperator = FilterCondtionOutofView.LogicalOperator
                oNewSFC.Negation = FilterCondtionOutofView.Negation
                oNewSFC.Value1 = FilterCondtionOutofView.Value1
                oNewSFC.Value2 = FilterCondtionOutofView.Value2
                oNewSFC.ValueField1 = FilterCondtionOutofView.ValueField1
                oNewSFC.ValueField2 = FilterCondtionOutofView.ValueField2
                For Each ChildFC As ScheduleFilterCondition In FilterCondtionOutofView.Conditions
                    oNewSFC.AddCondition(ChildFC.LogicalOperator, ChildFC)
                Next
                Me.Schedule1.FilterCondition = oNewSFC
            Else
                ' With no conditions left, assigning Nothing removes any filter from the schedule.
                Me.Schedule1.FilterCondition = Nothing
            End If

        Catch ex As Exception
            LogError.Write(ex, "ScheduleApplyFilter")
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Turns a time range dragged out with the mouse into a new activity, except in the work-week
    ''' view. The range counts as a drag when it is longer than one slot of the current interval:
    ''' 09:00 to 10:30 with a 30-minute interval is 90 &gt; 30. Intervals not listed leave it False.
    ''' A range whose end falls on the next calendar day is never a drag, so selecting a whole day
    ''' (00:00 to the next 00:00), or a slot that crosses midnight, creates nothing.
    ''' </summary>
    Private Sub Schedule1_MouseUp(ByVal sender As Object, _
    ByVal e As System.Windows.Forms.MouseEventArgs) Handles Schedule1.MouseUp, ScheduleDayView.MouseUp
        Try

            If CType(sender, Janus.Windows.Schedule.Schedule).View <> ScheduleView.WorkWeek Then
                Dim MultipleDays As Boolean = False
                Select Case CType(sender, Janus.Windows.Schedule.Schedule).Interval
                    Case Interval.Minutes60
                        If CType(sender, Janus.Windows.Schedule.Schedule).SelectedDays.End.Subtract(CType(sender, Janus.Windows.Schedule.Schedule).SelectedDays.Start).TotalMinutes > 60 Then MultipleDays = True
                    Case Interval.Minutes30
                        If CType(sender, Janus.Windows.Schedule.Schedule).SelectedDays.End.Subtract(CType(sender, Janus.Windows.Schedule.Schedule).SelectedDays.Start).TotalMinutes > 30 Then MultipleDays = True
                    Case Interval.Minutes20
                        If CType(sender, Janus.Windows.Schedule.Schedule).SelectedDays.End.Subtract(CType(sender, Janus.Windows.Schedule.Schedule).SelectedDays.Start).TotalMinutes > 20 Then MultipleDays = True
                    Case Interval.Minutes15
                        If CType(sender, Janus.Windows.Schedule.Schedule).SelectedDays.End.Subtract(CType(sender, Janus.Windows.Schedule.Schedule).SelectedDays.Start).TotalMinutes > 15 Then MultipleDays = True
                    Case Interval.Minutes10
                        If CType(sender, Janus.Windows.Schedule.Schedule).SelectedDays.End.Subtract(CType(sender, Janus.Windows.Schedule.Schedule).SelectedDays.Start).TotalMinutes > 10 Then MultipleDays = True
                    Case Interval.Minutes5
                        If CType(sender, Janus.Windows.Schedule.Schedule).SelectedDays.End.Subtract(CType(sender, Janus.Windows.Schedule.Schedule).SelectedDays.Start).TotalMinutes > 5 Then MultipleDays = True
                End Select

                If CType(sender, Janus.Windows.Schedule.Schedule).SelectedDays.Start.Date.AddDays(1) = CType(sender, Janus.Windows.Schedule.Schedule).SelectedDays.End.Date Then MultipleDays = False

                ' By default the new activity goes to the logged user's own calendar and uses the
                ' type named in the Schedule.MouseDragActivityType preference.
                Dim oCalendarDelegate As Act.Framework.CalendarDelegates.CalendarDelegateGrantor = Me.HostFramework.CalendarDelegates.GetCalendarDelegateGrantorByAccessorId(Me.HostFramework.Contacts.GetMyRecord.ID)
                Dim oActivityType As Act.Framework.Activities.ActivityType = Me.HostFramework.Activities.GetActivityType(PreferencesCVP.GetValue("Schedule.MouseDragActivityType"))

                If MultipleDays And PreferencesCVP.GetValue("Schedule.MouseDrag") = "TRUE" Then

                    ' In USER column mode, the column owner's Key is parsed as a Guid to pick that
                    ' user's calendar; a Key that is not a Guid throws and is logged. In TYPE mode
                    ' the owner's text names the activity type. RESOURCE and PRIORITYNAME keep the
                    ' defaults.
                    Select Case PreferencesCVP.GetValue("Calendar.MultipleColumns")
                        Case "USER"
                            If Not (CType(sender, Janus.Windows.Schedule.Schedule).CurrentOwner Is Nothing) Then

                                oCalendarDelegate = Me.HostFramework.CalendarDelegates.GetCalendarDelegateGrantorByAccessorId(New Guid(CType(sender, Janus.Windows.Schedule.Schedule).CurrentOwner.Key))

                            Else
                                oCalendarDelegate = Me.HostFramework.CalendarDelegates.GetCalendarDelegateGrantorByAccessorId(Me.HostFramework.Contacts.GetMyRecord.ID)
                            End If

                        Case "RESOURCE"
                        Case "TYPE"
                            If Not (CType(sender, Janus.Windows.Schedule.Schedule).CurrentOwner Is Nothing) Then
                                oActivityType = Me.HostFramework.Activities.GetActivityType(CType(sender, Janus.Windows.Schedule.Schedule).CurrentOwner.Text)
                            End If
                        Case "PRIORITYNAME"
                    End Select

                    ' If the named type is not found, activity type 1 is used instead.
                    If oActivityType Is Nothing Then oActivityType = Me.HostFramework.Activities.GetActivityType(1)
                    If oActivityType Is Nothing Then oActivityType = Me.HostFramework.Activities.GetActivityType(1)

                    ' The edit style comes from the types table by type name. The project tab
                    ' modes override it with Full, and holding Ctrl+Alt overrides both with
                    ' BionicLaunch because it is checked last.
                    Dim oEditStyle As Gallanex.Common.Classes.Activities.EditStyle = Gallanex.Common.Classes.Activities.GetEditStyle(Me.odsTypesEditForms, oActivityType.Name)
                    If Me.EntityViewMode = EntityViewMode.tabProject Or Me.EntityViewMode = EntityViewMode.TabColumnProject Then oEditStyle = Gallanex.Common.Classes.Activities.EditStyle.Full
                    If My.Computer.Keyboard.CtrlKeyDown And My.Computer.Keyboard.AltKeyDown Then oEditStyle = Gallanex.Common.Classes.Activities.EditStyle.BionicLaunch
                    ' The activity spans exactly the selected range, and the calendar is refreshed
                    ' afterwards so it appears.
                    Gallanex.Common.Classes.Activities.NewActivity(Me.HostApplication, Me.HostFramework, Me.EntityDataMode, oActivityType, CType(sender, Janus.Windows.Schedule.Schedule).SelectedDays.Start, CType(sender, Janus.Windows.Schedule.Schedule).SelectedDays.End, oCalendarDelegate, oEditStyle, EntityManagerExtended, EntityManagerRelation)
                    Me.RefreshCalendar()
                End If
            End If

        Catch oEx As ApplicationException

            LogError.Write(oEx, "Schedule1_MouseUp")

        Catch oEx As Exception
            LogError.Write(oEx, "Schedule1_MouseUp")
        End Try
    End Sub

    ''' <summary>
    ''' A right-click makes the appointment under the pointer current and selects either the whole
    ''' clicked day or, on empty space, one slot at the pointer's time, and then shows the context
    ''' menu. Other buttons only update the current appointment. Example: clicking empty space at
    ''' 09:15 with a 15-minute interval selects 09:15 to 09:30.
    ''' </summary>
    Private Sub Schedule1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Schedule1.MouseDown, ScheduleDayView.MouseDown
        Try

            If e.Button = Windows.Forms.MouseButtons.Right Then

                CType(sender, Janus.Windows.Schedule.Schedule).CurrentAppointment = CType(sender, Janus.Windows.Schedule.Schedule).GetAppointmentAt(e.X, e.Y)
                Dim dDate As Date = CType(sender, Janus.Windows.Schedule.Schedule).GetDateAt.Date

                ' The whole-day range is set first and is replaced by a single slot only when no
                ' appointment was hit.
                CType(sender, Janus.Windows.Schedule.Schedule).SelectedDays = New Janus.Windows.Schedule.DateRange(dDate, dDate.AddDays(1))
                If CType(sender, Janus.Windows.Schedule.Schedule).CurrentAppointment Is Nothing Then
                    Dim oTimeAt As Date = CType(sender, Janus.Windows.Schedule.Schedule).GetDateAt
                    oTimeAt = CDate(oTimeAt).Add((CType(sender, Janus.Windows.Schedule.Schedule)).GetTimeAt)
                    CType(sender, Janus.Windows.Schedule.Schedule).SelectedDays = New Janus.Windows.Schedule.DateRange(oTimeAt, oTimeAt.AddMinutes(CType(sender, Janus.Windows.Schedule.Schedule).MinuteInterval))
                End If
                ' SetMenuConditions runs after the selection is set, so it receives the final
                ' appointment and range.
                SetMenuConditions(CType(sender, Janus.Windows.Schedule.Schedule))
                ' ShowSuperToolTip is False while Show runs, which makes ToolTipPopUp cancel tips
                ' and MouseMove hide them. It is set back to True once Show returns.
                Me.ShowSuperToolTip = False
                Me.UiContextMenuScheddule.Show(Me)
                Me.ShowSuperToolTip = True

            Else
                CType(sender, Janus.Windows.Schedule.Schedule).CurrentAppointment = CType(sender, Janus.Windows.Schedule.Schedule).GetAppointmentAt(e.X, e.Y)
            End If

        Catch ex As Exception
            LogError.Write(ex, "Schedule1_MouseDown")


        End Try
    End Sub

End Class
