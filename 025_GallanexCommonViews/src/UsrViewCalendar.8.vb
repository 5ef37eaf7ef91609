' Part of UsrViewCalendar that handles mouse and paint events of the two Janus schedule controls,
' Schedule1 and ScheduleDayView, and rebuilds the schedule filter. Hovering an appointment either
' rewrites its Description for the built-in tooltip or fills and shows the Janus SuperToolTip from
' the Act activity in its Tag. A drag over free time can create a new activity on mouse-up, and a
' right click selects a range and opens the context menu. Handlers share state through fields:
' MouseDown clears ShowSuperToolTip while the menu is open, which MouseMove and the popup handler
' obey, and AppointmentDrag stores prevDate for AppointmentDropped to restore. ScheduleApplyFilter
' joins the user's filter, enabled rule rows and a banner exclusion into one condition.
#Region " Imports "

Imports Gallanex.Common.Classes
Imports Act.Framework
Imports Act.Framework.Activities
Imports Act.Framework.CalendarDelegates
Imports Act.Framework.Companies
Imports Act.Framework.Groups
Imports Act.Framework.Opportunities
Imports Act.Framework.MutableEntities
Imports Gallanex.Common.Utilities
Imports Janus.Windows.ExplorerBar
Imports Janus.Windows.GridEX.EditControls
Imports Janus.Windows.Schedule
Imports Janus.Windows.UI.Dock
Imports Janus.Windows.UI.Tab
Imports Janus.Windows.UI
Imports Janus.Windows.EditControls
Imports Janus.Windows.UI.Layout
Imports DevExpress.XtraCharts
Imports DevExpress.XtraCharts.Native
Imports DevExpress.XtraEditors
Imports Janus.Windows.GridEX
Imports System.Drawing.Printing
Imports DevExpress.XtraPivotGrid
Imports DevExpress.XtraCharts.Printing
Imports Microsoft.Win32
Imports System.Web
Imports System.ComponentModel

#End Region

Partial Public Class UsrViewCalendar

    Inherits UserControl

#Region " Declarations "


    'will be a part of preferences
    ''end of will be a part of preferences

#End Region

#Region " Schedule Events "


    ''' <summary>
    ''' Which tooltip is used depends on Schedule1.ShowToolTips. With built-in tooltips, the
    ''' appointment is always looked up on Schedule1, even when ScheduleDayView raised the event.
    ''' Otherwise the SuperToolTip is rebuilt only when the pointer reaches a different appointment.
    ''' Any exception, including a failed cast of an unexpected Tag, is logged rather than raised.
    ''' </summary>
    Private Sub Schedule1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Schedule1.MouseMove, ScheduleDayView.MouseMove
        Try

            If Schedule1.ShowToolTips = True Then
                SuperToolTip.HideActiveToolTip()
                Dim appmnt As ScheduleAppointment = Schedule1.GetAppointmentAt(e.X, e.Y)
                If appmnt IsNot Nothing AndAlso TypeOf appmnt.Tag Is Activity Then

                    Dim A As Activity = appmnt.Tag
                    ' For another organizer's private activity, only date and time are exposed.
                    ' When SwitchStandard is "FALSE", Description is not touched here and keeps
                    ' whatever text it already had.
                    If A.IsPrivate = True And A.IsLoggedUserOrganizer = False Then
                        ' Any preference value other than the exact string "FALSE" turns this part
                        ' of the tooltip on.
                        If PreferencesCVP.GetValue("Schedule.SuperTooltip.SwitchStandard") <> "FALSE" Then
                            appmnt.Description = "Regarding:  [PRIVATE]" & vbLf & "Date:          " & A.OccurTime.ToLongDateString & vbLf & "Time:          " & A.OccurTime.ToShortTimeString & vbLf
                        End If
                    Else
                        If PreferencesCVP.GetValue("Schedule.SuperTooltip.SwitchStandard") <> "FALSE" Then
                            appmnt.Description = "Regarding:  " & A.Regarding & vbLf & "With:           " & A.ScheduledWith & vbLf & "Date:          " & A.OccurTime.ToLongDateString & vbLf & "Time:          " & A.OccurTime.ToShortTimeString & vbLf _
                            & "Duration :    " & A.Duration & vbLf & "Location :    " & A.Location
                        Else
                            appmnt.Description = String.Empty
                        End If
                        If PreferencesCVP.GetValue("Schedule.SuperTooltip.SwitchExtended") <> "FALSE" Then
                            ' The related-entity arguments are passed as Nothing here, while the
                            ' SuperToolTip path below loads contacts, companies, groups,
                            ' opportunities and project first.
                            appmnt.Description = appmnt.Description & GetAppointmentDescription(A, appmnt, lProjectSubEntity, sAccessorName, lEachFieldOnItsOwnLine, True, 10, lCompressBlankFields, sDividerCharacter, lHideMyName, sContactsDisplayType, sContactsDisplayOrder, HourFormat, Nothing, Nothing, Nothing, Nothing, Nothing)
                        End If
                    End If
                End If
            Else
                ' ShowSuperToolTip is false while the right-click menu is open, so no tooltip
                ' competes with the menu.
                If ShowSuperToolTip = False Then
                    SuperToolTip.HideActiveToolTip()
                    Exit Sub
                End If

                Dim currentApp As ScheduleAppointment
                ' The appointment is taken from whichever control raised the event, read through
                ' late binding on sender's name.
                If sender.name = "ScheduleDayView" Then
                    currentApp = ScheduleDayView.GetAppointmentAt(e.X, e.Y)
                Else
                    currentApp = Schedule1.GetAppointmentAt(e.X, e.Y)
                End If

                ' Reference comparison against the CurrentAppointment field keeps the tooltip from
                ' being rebuilt on every pixel of movement over the same appointment. Moving
                ' within it only raises InitialDelay at the Else branch.
                If currentApp IsNot CurrentAppointment Then
                    CurrentAppointment = currentApp

                    ' Leaving all appointments, or hovering a contact, a Google calendar event or
                    ' a custom sub-entity, hides the tooltip. Every other Tag is assumed to be an
                    ' Activity by the cast that follows.
                    If currentApp Is Nothing Then
                        SuperToolTip.HideActiveToolTip()
                    ElseIf (TypeOf currentApp.Tag Is Act.Framework.Contacts.Contact) Then
                        SuperToolTip.HideActiveToolTip()
                    ElseIf (TypeOf currentApp.Tag Is Google.GData.Calendar.EventEntry) Then
                        SuperToolTip.HideActiveToolTip()
                    ElseIf TypeOf currentApp.Tag Is CustomSubEntityGallanex Then
                        SuperToolTip.HideActiveToolTip()
                    Else
                        Dim myActivity As Activity = CType(currentApp.Tag, Activity)

                        ' All four listed views get the same width of 500. Any other view keeps
                        ' the width set earlier.
                        Select Case Schedule1.View
                            Case ScheduleView.Day
                                SuperToolTip.BodyWidth = 500
                            Case ScheduleView.Week
                                SuperToolTip.BodyWidth = 500
                            Case ScheduleView.Month
                                SuperToolTip.BodyWidth = 500
                            Case ScheduleView.Options
                                SuperToolTip.BodyWidth = 500
                        End Select

                        SuperTipSettings.HeaderText = myActivity.TypeName
                        ' The header image is looked up in ImageListAppointments by the activity
                        ' type name used as key.
                        SuperTipSettings.HeaderImage = ImageListAppointments.Images(myActivity.TypeName)

                        ' Same privacy rule as the built-in path: a private activity the logged
                        ' user does not organize shows no regarding text and no footer.
                        If myActivity.IsPrivate = True And myActivity.IsLoggedUserOrganizer = False Then
                            SuperTipSettings.Text = "Regarding:  [PRIVATE]" & vbLf & "Date:          " & myActivity.OccurTime.ToLongDateString & vbLf & "Time:          " & myActivity.OccurTime.ToShortTimeString & vbLf
                            SuperTipSettings.FooterImage = Nothing
                            SuperTipSettings.FooterText = String.Empty
                            Dim r As Rectangle = currentApp.GetBounds
                            SuperToolTip.InitialDelay = 1250

                            ' The tooltip appears only while this control holds focus, and it is
                            ' always anchored to Schedule1.
                            If Me.ContainsFocus Then SuperToolTip.Show(SuperTipSettings, Schedule1)

                        Else
                            If PreferencesCVP.GetValue("Schedule.SuperTooltip.SwitchStandard") <> "FALSE" Then
                                SuperTipSettings.Text = "Regarding:  " & myActivity.Regarding & vbLf & "With:           " & myActivity.ScheduledWith & vbLf & "Date:          " & myActivity.OccurTime.ToLongDateString & vbLf & "Time:          " & myActivity.OccurTime.ToShortTimeString & vbLf _
                                & "Duration :    " & myActivity.Duration & vbLf & "Location :    " & myActivity.Location
                            Else
                                SuperTipSettings.Text = String.Empty
                            End If
                            If PreferencesCVP.GetValue("Schedule.SuperTooltip.SwitchExtended") <> "FALSE" Then
                                ' The project lookup runs only when a project entity manager
                                ' exists; otherwise Nothing reaches GetAppointmentDescription.
                                Dim myCVPProjectEntity As CustomSubEntityGallanex = Nothing
                                Dim EntityManagerNameTmp As String = "EntityManagerProject"

                                If EntityManagerProject IsNot Nothing Then
                                    myCVPProjectEntity = CustomSubEntityRelations.getProjectActitityIsAttachedTo(HostFramework, EntityDataMode, myActivity.ActivityId, EntityManagerProject)
                                End If

                                Dim GroupList As GroupList
                                Dim CompanyList As CompanyList
                                Dim ContactList As Act.Framework.Contacts.ContactList
                                Dim OpportunityList As OpportunityList

                                GroupList = myActivity.GetGroups
                                CompanyList = myActivity.GetCompanies

                                ' These lookups run each time the hovered appointment changes, so
                                ' their cost is paid per hover, not per mouse move.
                                ContactList = Gallanex.Common.Classes.Activities.GetCurrentContacts(HostApplication, HostFramework, myActivity.ActivityContacts, False)
                                OpportunityList = Gallanex.Common.Classes.Activities.GetOpportunities(HostFramework, myActivity)
                                ' The footer starts with the appointment's own text and continues
                                ' with the extended description built from the lists loaded above.
                                SuperTipSettings.FooterText = currentApp.Text & vbLf & _
                                                              GetAppointmentDescription(myActivity, currentApp, lProjectSubEntity, sAccessorName, lEachFieldOnItsOwnLine, True, 10, lCompressBlankFields, sDividerCharacter, lHideMyName, sContactsDisplayType, sContactsDisplayOrder, HourFormat, ContactList, CompanyList, GroupList, OpportunityList, myCVPProjectEntity)

                                SuperTipSettings.FooterImage = Me.imgMenu.Images("ColumnsAppointments.bmp")

                            Else
                                SuperTipSettings.FooterText = String.Empty
                                SuperTipSettings.FooterImage = Nothing
                            End If
                            Dim r As Rectangle = currentApp.GetBounds()
                            SuperToolTip.InitialDelay = 1250

                            If Me.ContainsFocus Then SuperToolTip.Show(SuperTipSettings, Schedule1)
                        End If

                    End If
                Else
                    ' Still on the same appointment: InitialDelay goes from the 1250 used when
                    ' showing to 1750000, so a new popup is held back.
                    SuperToolTip.InitialDelay = 1750000
                End If
            End If
        Catch ex As System.Exception
            LogError.Write(ex, "Schedule1_MouseMove")
        End Try
    End Sub

    ''' <summary>
    ''' Cancels any popup requested while ShowSuperToolTip is false, covering tooltips the control
    ''' raises by itself, not only those shown from MouseMove.
    ''' </summary>
    Private Sub SuperToolTip_ToolTipPopUp(ByVal sender As System.Object, ByVal e As Janus.Windows.Common.ToolTipPopUpEventArgs) Handles _SuperToolTip.ToolTipPopUp
        If ShowSuperToolTip = False Then
            SuperToolTip.HideActiveToolTip()
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Writes five fixed label lines into the top white area. Starting 5 pixels in and 3 down from
    ''' the area bounds, the lines fall at offsets 3, 21, 33, 45 and 57.
    ''' </summary>
    Private Sub ScheduleDayView_DrawScheduleArea(ByVal sender As Object, ByVal e As Janus.Windows.Schedule.DrawScheduleAreaEventArgs) Handles ScheduleDayView.DrawScheduleArea
        If e.OwnerDrawnArea = ScheduleAreaType.TopWhiteArea Then

            Dim X As Integer = 0
            Dim Y As Integer = 0
            X = e.Bounds.X + 5
            Y = e.Bounds.Y + 3
            e.Graphics.DrawString("xx Activs", ScheduleDayView.DayFont, e.ForeBrush, X, Y)
            e.Graphics.DrawString("xx Meets", ScheduleDayView.DayFont, e.ForeBrush, X, Y + 18)
            e.Graphics.DrawString("xx Call", ScheduleDayView.DayFont, e.ForeBrush, X, Y + 18 + 12)
            e.Graphics.DrawString("xx ToDo", ScheduleDayView.DayFont, e.ForeBrush, X, Y + 18 + 12 + 12)
            e.Graphics.DrawString("xx Cust", ScheduleDayView.DayFont, e.ForeBrush, X, Y + 18 + 12 + 12 + 12)
            e.Handled = False
        End If
    End Sub

    ''' <summary>
    ''' Saves the date Schedule1 shows when a drag starts, from either control, so the drop handler
    ''' can return to it.
    ''' </summary>
    Private Sub Schedule1_AppointmentDrag() Handles Schedule1.AppointmentDrag, ScheduleDayView.AppointmentDrag
        prevDate = Schedule1.Date
    End Sub

    ''' <summary>
    ''' Restores the saved date after a drop, so the visible period does not stay where dragging
    ''' moved it.
    ''' </summary>
    Private Sub Schedule1_AppointmentDropped() Handles Schedule1.AppointmentDropped, ScheduleDayView.AppointmentDropped
        Schedule1.Date = prevDate
    End Sub


    ''' <summary>
    ''' Rebuilds Schedule1's filter in three steps. First, the user's current condition is stripped
    ''' of earlier banner and rule parts. Then every enabled rule is ORed in. For week and month
    ''' views, an AND condition hides banner activities. Errors are logged and leave the filter
    ''' unchanged.
    ''' </summary>
    Friend Sub ScheduleApplyFilter(ByVal ScheduleView As ScheduleView)

        Try

            Dim FilterCondition As ScheduleFilterCondition = Nothing

            If Not Schedule1.FilterCondition Is Nothing Then
                FilterCondition = Schedule1.FilterCondition.FilterCondition
                ' Banner keys are compared in upper case. Only the first banner condition is
                ' removed, and Exit For leaves the loop right after the collection changes.
                For Each fc As ScheduleFilterCondition In FilterCondition.Conditions
                    If fc.Field.Key.ToUpper = "ACTIVITY IsBanner".ToUpper Then
                        FilterCondition.RemoveCondition(fc)
                        Exit For
                    End If
                Next
                ' A root that was itself the banner condition, with no children, holds nothing of
                ' the user's, so the whole filter is dropped.
                If FilterCondition.Conditions.Count = 0 And FilterCondition.Field.Key.ToUpper = "ACTIVITY IsBanner".ToUpper Then FilterCondition = Nothing
                ' The rule conditions an earlier call joined carry their rule's key; they are
                ' removed, so the rules below are not joined again on every call.
                If Not FilterCondition Is Nothing Then
                    ' Walking from the last index down means a removal never shifts a condition
                    ' that has not been checked yet.
                    For i As Integer = FilterCondition.Conditions.Count - 1 To 0 Step -1
                        If Not FilterCondition.Conditions(i).Key Is Nothing Then FilterCondition.RemoveCondition(FilterCondition.Conditions(i))
                    Next
                    ' A rule at the root goes too, so a disabled rule does not stay in force.
                    If Not FilterCondition.Key Is Nothing Then FilterCondition = Nothing
                End If
            End If

            Dim anyR As Boolean = False

            ' Each enabled row becomes a condition on its TargetColumn with its operator, two
            ' values and its Key. Example: a user filter U plus enabled rules R1 and R2 gives root
            ' U with children R1 and R2 joined by Or. With no user filter, R1 becomes the root and
            ' R2 is ORed to it. isEnabled must be exactly "TRUE".
            For Each dr As DataRow In oDSCalendarFilters.Tables("Rules").Rows
                If dr("isEnabled") = "TRUE" Then
                    anyR = True
                    If FilterCondition Is Nothing Then
                        FilterCondition = New ScheduleFilterCondition(Schedule1.Fields.Item(dr("TargetColumn")), dr("ConditionOperator"), dr("Value1"), dr("Value2"))
                        FilterCondition.Key = dr("Key")
                    Else
                        Dim RuleCondition As New ScheduleFilterCondition(Schedule1.Fields.Item(dr("TargetColumn")), dr("ConditionOperator"), dr("Value1"), dr("Value2"))
                        RuleCondition.Key = dr("Key")
                        FilterCondition.AddCondition(Janus.Windows.Schedule.LogicalOperator.Or, RuleCondition)
                    End If
                End If
            Next


            ' In week and month views, one banner appointment is enough to add an "IsBanner equals
            ' False" condition, ANDed to whatever was built, or standing alone. The loop stops at
            ' the first banner found.
            If ScheduleView = ScheduleView.Week Or ScheduleView = ScheduleView.Month Then
                For Each app As ScheduleAppointment In Schedule1.Appointments
                    If app.GetValue("ACTIVITY IsBanner") = True Then
                        MyBannerFilter = New ScheduleFilterCondition(Schedule1.Fields("ACTIVITY isBanner"), Janus.Windows.Schedule.ConditionOperator.Equal, False)
                        If Not FilterCondition Is Nothing Then
                            FilterCondition.AddCondition(Janus.Windows.Schedule.LogicalOperator.And, MyBannerFilter)
                        Else
                            FilterCondition = MyBannerFilter
                        End If
                        Exit For
                    End If
                Next
            End If

            ' A new condition is assigned, built from the root's properties and its child
            ' conditions. Its field is looked up again in Schedule1.Fields by DataMember. When
            ' there is no filter of the user's, no rule and no banner, the schedule's filter is
            ' cleared.
            If Not FilterCondition Is Nothing Then
                Dim f As New ScheduleFilterCondition
                f.ConditionOperator = FilterCondition.ConditionOperator
                f.Field = Schedule1.Fields.Item(FilterCondition.Field.DataMember)
                f.Key = FilterCondition.Key
                f.LogicalOperator = FilterCondition.LogicalOperator
                f.Negation = FilterCondition.Negation
                f.Value1 = FilterCondition.Value1
                f.Value2 = FilterCondition.Value2
                f.ValueField1 = FilterCondition.ValueField1
                f.ValueField2 = FilterCondition.ValueField2
                ' Each child keeps its own logical operator, so rule conditions stay Or and the
                ' banner condition stays And.
                For Each SubCondition As ScheduleFilterCondition In FilterCondition.Conditions
                    f.AddCondition(SubCondition.LogicalOperator, SubCondition)
                Next

                Schedule1.FilterCondition = f
            Else
                Schedule1.FilterCondition = Nothing
            End If

        Catch ex As Exception
            LogError.Write(ex, "ScheduleApplyFilter")
        End Try

    End Sub


#End Region

#Region " Event Handlers "

    ''' <summary>
    ''' On mouse-up after a drag, creates a new activity over the selected range when the range is
    ''' long enough for the slot size and the MouseDrag preference is "TRUE". The calendar is then
    ''' refreshed. Week view is ignored entirely.
    ''' </summary>
    Private Sub Schedule1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Schedule1.MouseUp, ScheduleDayView.MouseUp
        Try
            If CType(sender, Schedule).View = ScheduleView.Week Then Exit Sub

            Dim accosta As CalendarDelegateGrantor = Nothing

            Dim t As ActivityType = Nothing
            Dim lNewActitity As Boolean

            lNewActitity = False
            ' The minimum selection grows as slots shrink. With ten-minute slots, more than 60
            ' minutes is needed, so at least seven slots, or 70 minutes. With quarter hours, more
            ' than 30 minutes is needed, so three slots, or 45. With half-hour or one-hour slots,
            ' a single slot already passes.
            Select Case CType(sender, Schedule).Interval
                Case Interval.days
                    If CType(sender, Schedule).SelectedDays.End.Subtract(CType(sender, Schedule).SelectedDays.Start).TotalMinutes > 5.0 Then
                        lNewActitity = True
                    End If
                Case Interval.threeHours
                    If CType(sender, Schedule).SelectedDays.End.Subtract(CType(sender, Schedule).SelectedDays.Start).TotalMinutes > 10.0 Then
                        lNewActitity = True
                    End If
                Case Interval.oneHour
                    If CType(sender, Schedule).SelectedDays.End.Subtract(CType(sender, Schedule).SelectedDays.Start).TotalMinutes > 15.0 Then
                        lNewActitity = True
                    End If
                Case Interval.halfHour
                    If CType(sender, Schedule).SelectedDays.End.Subtract(CType(sender, Schedule).SelectedDays.Start).TotalMinutes > 20.0 Then
                        lNewActitity = True
                    End If
                Case Interval.quarterHour
                    If CType(sender, Schedule).SelectedDays.End.Subtract(CType(sender, Schedule).SelectedDays.Start).TotalMinutes > 30.0 Then
                        lNewActitity = True
                    End If
                Case Interval.tenMinutes
                    If CType(sender, Schedule).SelectedDays.End.Subtract(CType(sender, Schedule).SelectedDays.Start).TotalMinutes > 60.0 Then
                        lNewActitity = True
                    End If
            End Select

            ' A range whose end falls on the day after its start's day creates nothing. One
            ' example is the whole-day range MouseDown selects under an appointment on a right
            ' click; another is 14:00 to the next midnight.
            If CType(sender, Schedule).SelectedDays.Start.Date.AddDays(1) = CType(sender, Schedule).SelectedDays.End.Date Then
                lNewActitity = False
            End If


            ' Defaults: the logged user's own delegate grantor, and the activity type named by the
            ' Schedule.MouseDragActivityType preference. The column mode below can replace either.
            accosta = HostFramework.CalendarDelegates.GetCalendarDelegateGrantorByAccessorId(HostFramework.Contacts.GetMyRecord.ID)

            t = HostFramework.Activities.GetActivityType(PreferencesCVP.GetValue("Schedule.MouseDragActivityType"))

            If lNewActitity = True And PreferencesCVP.GetValue("Schedule.MouseDrag") = "TRUE" Then

                Select Case PreferencesCVP.GetValue("Calendar.MultipleColumns")
                    Case "USER"
                        If CType(sender, Schedule).CurrentOwner IsNot Nothing Then
                            ' In per-user columns, the column owner's Key is parsed as a Guid to
                            ' find that user's grantor. A key that is not a Guid throws, and the
                            ' exception is logged.
                            accosta = HostFramework.CalendarDelegates.GetCalendarDelegateGrantorByAccessorId(New System.Guid(CType(sender, Schedule).CurrentOwner.Key))
                        Else
                            accosta = HostFramework.CalendarDelegates.GetCalendarDelegateGrantorByAccessorId(HostFramework.Contacts.GetMyRecord.ID)
                        End If
                    Case "RESOURCE"
                    Case "TYPE"
                        If CType(sender, Schedule).CurrentOwner IsNot Nothing Then
                            ' In per-type columns, the column owner's text is used as the activity
                            ' type name. RESOURCE and PRIORITYNAME columns keep the defaults.
                            t = HostFramework.Activities.GetActivityType(CType(sender, Schedule).CurrentOwner.Text)
                        End If
                    Case "PRIORITYNAME"
                End Select

                ' When neither the preference nor the column yields a type, type 1 is used, so
                ' t.Name below has a value to read.
                If t Is Nothing Then t = HostFramework.Activities.GetActivityType(1)
                If t Is Nothing Then t = HostFramework.Activities.GetActivityType(1)

                Dim EditFormStyle As Gallanex.Common.Classes.Activities.EditStyle
                ' The form style comes from the per-type table first. Calendar-events and
                ' user-defined view modes force Dialog, and holding Ctrl and Alt together
                ' overrides both with Simple.
                EditFormStyle = Gallanex.Common.Classes.Activities.GetEditStyle(CType(odsTypesEditForms, DataSet), t.Name)
                If EntityViewMode = GallanexEnumorators.EntityViewMode.CalendarEvents Or EntityViewMode = GallanexEnumorators.EntityViewMode.UserDefined Then EditFormStyle = Gallanex.Common.Classes.Activities.EditStyle.Dialog
                If My.Computer.Keyboard.CtrlKeyDown = True And My.Computer.Keyboard.AltKeyDown = True Then EditFormStyle = Gallanex.Common.Classes.Activities.EditStyle.Simple


                ' The selection's start and end become the new activity's time span, owned through
                ' the chosen grantor.
                Gallanex.Common.Classes.Activities.NewActivity(HostApplication, HostFramework, EntityDataMode, t, CType(sender, Schedule).SelectedDays.Start, CType(sender, Schedule).SelectedDays.End, accosta, EditFormStyle, EntityManagerExtended, EntityManagerRelation)
                RefreshCalendar()
            End If

        Catch ex As ApplicationException
            LogError.Write(ex, "Schedule1_MouseUp")
        Catch ex As System.Exception
            LogError.Write(ex, "Schedule1_MouseUp")
        End Try
    End Sub

    ''' <summary>
    ''' A right click makes the appointment under the pointer current and picks a selection before
    ''' opening the context menu. Any other button only sets the current appointment.
    ''' </summary>
    Private Sub Schedule1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Schedule1.MouseDown, ScheduleDayView.MouseDown
        Try
            If e.Button = Windows.Forms.MouseButtons.Right Then
                CType(sender, Schedule).CurrentAppointment = CType(sender, Schedule).GetAppointmentAt(e.X, e.Y)
                Dim d As DateTime
                d = CType(sender, Schedule).GetDateAt
                d = d.Date
                ' The whole day under the pointer is selected first, running from midnight to the
                ' next midnight.
                CType(sender, Schedule).SelectedDays = New DateRange(d, d.AddDays(1))

                If CType(sender, Schedule).CurrentAppointment Is Nothing Then
                    Dim daaay = CType(sender, Schedule).GetDateAt
                    daaay = daaay.Add(CType(sender, Schedule).GetTimeAt)
                    ' On empty space, the selection narrows to one slot: the clicked time plus
                    ' MinuteInterval minutes, for example 10:30 to 11:00 when MinuteInterval is
                    ' 30.
                    CType(sender, Schedule).SelectedDays = New DateRange(daaay, daaay.AddMinutes(CType(sender, Schedule).MinuteInterval))
                End If
                SetMenuConditions(CType(sender, Schedule))
                ' Tooltips are switched off around the menu call through the flag read by
                ' MouseMove and ToolTipPopUp, then switched back on after Show returns.
                ShowSuperToolTip = False
                UiContextMenuScheddule.Show(Me)
                ShowSuperToolTip = True

            Else
                CType(sender, Schedule).CurrentAppointment = CType(sender, Schedule).GetAppointmentAt(e.X, e.Y)
            End If

        Catch ex As System.Exception
            LogError.Write(ex, "Schedule1_MouseDown")
        End Try
    End Sub

#End Region

End Class
