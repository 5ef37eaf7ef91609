' Rebuilds the owner columns of two Janus schedule controls, Schedule1 and ScheduleDayView, and
' the grouping of a Janus timeline from calendar preferences, and sets which docking panels are
' open for a dashboard layout. The Calendar.MultipleColumns preference drives all three rebuilds:
' for the schedules it picks which dataset's Rules table supplies owners, and for the timeline it
' picks the default grouping field. Each rebuild clears its control first and then adds owners or
' groups in order, so it can be called again after preferences change. The schedule methods also
' remember the owner that was current and select the rebuilt owner with the same Value. The
' rebuild methods write their errors with LogError.Write under a tag naming the method, while the
' panel method passes its errors to the caller.
Imports Gallanex.Common.Classes
Imports Act.Shared
Imports C = System.Collections.Generic
Imports Janus.Windows
Imports Act.Framework
Imports Gallanex.UI.Mail
Imports Act.Framework.Interfaces
Imports DevExpress.XtraPivotGrid
Imports Gallanex.Common.Utilities

Partial Public Class UsrViewCalendar
    Inherits System.Windows.Forms.UserControl

#Region "Schedule"
    ''' <summary>
    ''' Rebuilds Schedule1's owner columns from current preferences and the enabled rows of one of
    ''' four rule tables, then reselects the owner that was current before. Because the collection
    ''' is cleared first, repeated calls do not duplicate columns. Any exception is logged under the
    ''' method name. Owners was already cleared by then, so a failure partway leaves only the owners
    ''' added before the failing row.
    ''' </summary>
    Private Sub SetSchedule1Owners()
        Try
            ' To prevent any errors lets store it regardless if its in the collection or not and then set it
            ' otherwise you will get 
            ' "Error	202	Collection changed."

            Dim LastOwner As Schedule.ScheduleAppointmentOwner = Schedule1.CurrentOwner

            ' LastOwner keeps a reference to the old owner, so its Value can still be compared
            ' after this clear removes it from the collection.
            If Schedule1.Owners.Count <> 0 Then
                Schedule1.Owners.Clear()
            End If

            ' The drag setting is applied before and apart from the column mode, so it takes
            ' effect even when no owners are built. Only the exact text TRUE turns dragging off.
            ' Any other value sets the drag flags to 15.
            If PreferencesCVP.GetValue("Schedule.StopMouseDrag") = "TRUE" Then
                Schedule1.AllowAppointmentDrag = 0
            Else
                Schedule1.AllowAppointmentDrag = CType(15, Janus.Windows.Schedule.AllowAppointmentDrag)
            End If

            Dim Owner As Schedule.ScheduleAppointmentOwner
            Dim MultiColumnsOK As Boolean
            'Set it to true by default
            MultiColumnsOK = True

            'If Monthly or YEARLY views then only allow it if the flag is set true for this in the preferences.
            If Schedule1.View = CType(2, Janus.Windows.Schedule.ScheduleView) Or Schedule1.View = CType(1, Janus.Windows.Schedule.ScheduleView) Then
                ' In the two view values tested above, only TRUE keeps multiple columns. Any other
                ' value, including an empty one, takes the single-column branch.
                If PreferencesCVP.GetValue("Calendar.MultipleColumns.Monthly") = "TRUE" Then
                    MultiColumnsOK = True
                Else
                    MultiColumnsOK = False
                End If
            Else
                MultiColumnsOK = True
            End If

            ' On this path no owners are added at all, so the reselection loop at the end has
            ' nothing to match and CurrentOwner is not assigned.
            If MultiColumnsOK = False Then
                'Monthly or Yearly View with preference set no to display multiple columns
                'used primarily for performance reasons
                Schedule1.MultiOwner = False
                'Set the day columns to minus 1 as it screws this up
                Schedule1.DayColumns = -1
            Else

                ' A non-empty value must be an integer string. Convert.ToInt32 throws on text such
                ' as "two", which jumps to the catch and skips both the owner build and the
                ' reselection. An empty value falls back to -1, the same value the single-column
                ' path uses.
                If PreferencesCVP.GetValue("Calendar.DayColumns") <> String.Empty Then
                    Schedule1.DayColumns = Convert.ToInt32(PreferencesCVP.GetValue("Calendar.DayColumns"))
                Else
                    Schedule1.DayColumns = -1
                End If

                ' The mode string picks which Rules table supplies owners. Each branch walks its
                ' table through a DataView sorted by SortID and adds only rows whose isEnabled is
                ' True, so owners are added in SortID order.
                Select Case PreferencesCVP.GetValue("Calendar.MultipleColumns")

                        '#########################
                    Case "USER" 'Users
                        '#########################
                        Schedule1.MultiOwner = True

                        '######################
                        ' Users
                        '######################

                        Dim dvUsers As New DataView
                        ' Each row's Column2 becomes the owner's header text, and its Key column
                        ' holds the user identifier that is looked up below.
                        dvUsers.Table = Me.odsAvailUsers.Tables("Rules")
                        dvUsers.Sort = "SortID"

                        Dim drvUser As DataRowView
                        Dim AddRecord As Boolean

                        For Each drvUser In dvUsers
                            If drvUser.Row("isEnabled") = True Then
                                AddRecord = False

                                ' This flag is read from Preferences rather than PreferencesCVP.
                                ' When it is TRUE, each user is looked up by the GUID in Key and
                                ' added only if its Status equals value 0. Key must parse as a
                                ' GUID, or New Guid throws and the rest of the rebuild stops.
                                If Preferences.GetValue("Calendar.OnlyActiveUsers") = "TRUE" Then
                                    If HostFramework.Users.GetUser(New Guid(drvUser.Row("Key").ToString)).Status = CType(0, Act.Framework.Users.Status) Then
                                        AddRecord = True
                                    End If
                                Else
                                    AddRecord = True
                                End If

                                If AddRecord Then
                                    ' Every branch builds owners the same way: Column2 for both
                                    ' leading constructor arguments and 5 as the third, then its
                                    ' own Key, an appointment clear, and ImageIndex -1.
                                    Owner = New Schedule.ScheduleAppointmentOwner(drvUser.Row("Column2"), drvUser.Row("Column2"), 5)
                                    ' In this branch Key is the user identifier. RESOURCE uses the
                                    ' Column2 text instead, and TYPE and PRIORITYNAME use position
                                    ' 21 of the row view.
                                    Owner.Key = drvUser.Row("Key")

                                    ' The Nothing check only guards the clear. An owner with no
                                    ' attached Schedule is still configured and added.
                                    If Not Owner.Schedule Is Nothing Then
                                        Owner.Schedule.Appointments.Clear()
                                    End If
                                    Owner.ImageIndex = -1

                                    ' A working-hours band is added only when
                                    ' FormatStyle_BackColor is neither DBNull nor -1. It spans
                                    ' WorkStartTime to WorkEndTime over WorkWeek. Color.FromArgb
                                    ' reads the integer as packed ARGB, so &HFF00FF00 gives opaque
                                    ' green for both the normal and the alternating style.
                                    If Not drvUser.Row("FormatStyle_BackColor") Is DBNull.Value Then
                                        If drvUser.Row("FormatStyle_BackColor") <> -1 Then
                                            Dim scheduleHourRange As New Schedule.ScheduleHourRange
                                            scheduleHourRange.StartTime = Schedule1.WorkStartTime
                                            scheduleHourRange.EndTime = Schedule1.WorkEndTime
                                            scheduleHourRange.DayOfWeek = Schedule1.WorkWeek
                                            scheduleHourRange.IsWorkingTime = True
                                            scheduleHourRange.FormatStyle.BackColor = Color.FromArgb(drvUser.Row("FormatStyle_BackColor"))
                                            scheduleHourRange.AlternatingFormatStyle.BackColor = Color.FromArgb(drvUser.Row("FormatStyle_BackColor"))
                                            Owner.WorkingHourSchema.WorkingHoursRange.Add(scheduleHourRange)
                                        End If
                                    End If

                                    ' Rows skipped by isEnabled or by the status check leave no
                                    ' gap. The next qualifying row simply follows in SortID order.
                                    Schedule1.Owners.Add(Owner)
                                End If
                            End If
                        Next

                        '#########################
                    Case "RESOURCE" 'Groups
                        '#########################
                        Schedule1.MultiOwner = True
                        '######################
                        ' Resource Person
                        '######################
                        Dim UnAssignedName As String
                        ' With TRUE, the (None) owner is added before any resource rows, so it is
                        ' always the first owner in this mode. Its Key is a new GUID string on
                        ' each rebuild. The reselection therefore matches it by its constant Value
                        ' rather than by Key.
                        If PreferencesCVP.GetValue("Calendar.DisplayUnAssignedColumn") = "TRUE" Then
                            'We need to add a resource and person of (None)
                            UnAssignedName = "(None)"
                            Owner = New Schedule.ScheduleAppointmentOwner(UnAssignedName, UnAssignedName, 5)
                            Owner.Key = System.Guid.NewGuid().ToString()
                            If Not Owner.Schedule Is Nothing Then
                                Owner.Schedule.Appointments.Clear()
                            End If
                            Owner.ImageIndex = -1
                            Schedule1.Owners.Add(Owner)
                        End If

                        Dim dvGroups As New DataView
                        dvGroups.Table = Me.odsResouces.Tables("Rules")
                        dvGroups.Sort = "SortID"

                        Dim drvGroups As DataRowView
                        For Each drvGroups In dvGroups
                            If drvGroups.Row("isEnabled") = True Then
                                Owner = New Schedule.ScheduleAppointmentOwner(drvGroups.Row("Column2"), drvGroups.Row("Column2"), 5)
                                ' Resource owners use the Column2 text as their Key. Two enabled
                                ' rows with the same Column2 give owners with equal keys and
                                ' values, and the reselection picks the first of them.
                                Owner.Key = drvGroups.Row("Column2")
                                If Not Owner.Schedule Is Nothing Then
                                    Owner.Schedule.Appointments.Clear()
                                End If
                                Owner.ImageIndex = -1
                                Schedule1.Owners.Add(Owner)
                            End If
                        Next
                        '#########################
                    Case "TYPE"
                        '#########################
                        Schedule1.MultiOwner = True
                        '######################
                        'Activity Types
                        '######################
                        Dim dvActivityTypes As New DataView
                        dvActivityTypes.Table = Me.odsTypes.Tables("Rules")
                        dvActivityTypes.Sort = "SortID"

                        Dim drvActivityType As DataRowView
                        For Each drvActivityType In dvActivityTypes
                            If drvActivityType.Row("isEnabled") = True Then
                                Owner = New Schedule.ScheduleAppointmentOwner(drvActivityType.Row("Column2"), drvActivityType.Row("Column2"), 5)
                                ' Key comes from position 21 of the row view rather than a named
                                ' column. Reordering or inserting columns in the odsTypes Rules
                                ' table changes which value ends up as Key.
                                Owner.Key = drvActivityType(21)
                                If Not Owner.Schedule Is Nothing Then
                                    Owner.Schedule.Appointments.Clear()
                                End If
                                Owner.ImageIndex = -1
                                Schedule1.Owners.Add(Owner)
                            End If
                        Next
                        '#########################
                    Case "PRIORITYNAME"
                        '#########################
                        Schedule1.MultiOwner = True
                        '######################
                        ' Activity Priority Name
                        '######################

                        Dim dvActivityPriorityName As New DataView
                        dvActivityPriorityName.Table = odsPriorities.Tables("Rules")
                        dvActivityPriorityName.Sort = "SortID"

                        For Each drvActivityPriorityName As DataRowView In dvActivityPriorityName
                            If drvActivityPriorityName.Row("isEnabled") = True Then
                                Owner = New Schedule.ScheduleAppointmentOwner(drvActivityPriorityName.Row("Column2"), drvActivityPriorityName.Row("Column2"), 5)
                                ' As in TYPE, Key is taken by position 21, here from the
                                ' odsPriorities Rules table, so that table's column order matters
                                ' too.
                                Owner.Key = drvActivityPriorityName(21)
                                If Not Owner.Schedule Is Nothing Then
                                    Owner.Schedule.Appointments.Clear()
                                End If
                                Owner.ImageIndex = -1
                                Schedule1.Owners.Add(Owner)
                            End If
                        Next
                        '#########################
                    Case Else
                        '#########################
                        Schedule1.MultiOwner = False
                        ' With any other mode, including an empty preference, no owners are added.
                        ' MultiOwner is off and OwnerMember is set to an empty string.
                        Schedule1.OwnerMember = ""
                        '#########################
                End Select
            End If

            ' Reselection runs only when an owner was current before and the rebuilt list is not
            ' empty. If no rebuilt owner has an equal Value, CurrentOwner is not assigned here.
            ' For example, a previous owner valued Room B and rebuilt owners Room A and Room B
            ' selects Room B again.
            If Not LastOwner Is Nothing Then
                'Set the last selected Owner
                If Schedule1.Owners.Count > 0 Then
                    ' The previous owner is selected again only when the collection still
                    ' contains an owner with the same Value, which is the Column2 text shown in
                    ' the header.
                    For Each RebuiltOwner As Schedule.ScheduleAppointmentOwner In Schedule1.Owners
                        If Object.Equals(RebuiltOwner.Value, LastOwner.Value) Then
                            Schedule1.CurrentOwner = RebuiltOwner
                            Exit For
                        End If
                    Next
                End If
            End If

        Catch ex As Exception
            ' The error is logged rather than rethrown, so the caller carries on even when the
            ' owner list was left partly built.
            LogError.Write(ex, "SetSchedule1Owners")
        End Try
    End Sub

#End Region

#Region "ScheduleDayView"

    ''' <summary>
    ''' Mirrors SetSchedule1Owners step for step, but targets ScheduleDayView and logs under its own
    ''' tag. The two bodies must be edited together, or the two controls will build different
    ''' columns from the same preferences.
    ''' </summary>
    Private Sub SetScheduleDayViewOwners()
        Try
            ' To prevent any errors lets store it regardless if its in the collection or not and then set it
            ' otherwise you will get 
            ' "Error	202	Collection changed."

            Dim LastOwner As Schedule.ScheduleAppointmentOwner = ScheduleDayView.CurrentOwner

            If ScheduleDayView.Owners.Count <> 0 Then
                ScheduleDayView.Owners.Clear()
            End If

            ' The same Schedule.StopMouseDrag preference controls dragging here, so both schedule
            ' controls always share one drag setting.
            If PreferencesCVP.GetValue("Schedule.StopMouseDrag") = "TRUE" Then
                ScheduleDayView.AllowAppointmentDrag = 0
            Else
                ScheduleDayView.AllowAppointmentDrag = CType(15, Janus.Windows.Schedule.AllowAppointmentDrag)
            End If

            Dim Owner As Schedule.ScheduleAppointmentOwner
            Dim MultiColumnsOK As Boolean
            'Set it to true by default
            MultiColumnsOK = True

            'If Monthly or YEARLY views then only allow it if the flag is set true for this in the preferences.
            If ScheduleDayView.View = CType(2, Janus.Windows.Schedule.ScheduleView) Or ScheduleDayView.View = CType(1, Janus.Windows.Schedule.ScheduleView) Then
                If PreferencesCVP.GetValue("Calendar.MultipleColumns.Monthly") = "TRUE" Then
                    MultiColumnsOK = True
                Else
                    MultiColumnsOK = False
                End If
            Else
                MultiColumnsOK = True
            End If

            ' On the single-column path, any owners from an earlier multi-column call have already
            ' been removed by the clear above.
            If MultiColumnsOK = False Then
                'Monthly or Yearly View with preference set no to display multiple columns
                'used primarily for performance reasons
                ScheduleDayView.MultiOwner = False
                'Set the day columns to minus 1 as it screws this up
                ScheduleDayView.DayColumns = -1
            Else

                ' A non-numeric value throws here, the same way as in SetSchedule1Owners. The
                ' exception is logged and this control is left with an empty owner list.
                If PreferencesCVP.GetValue("Calendar.DayColumns") <> String.Empty Then
                    ScheduleDayView.DayColumns = Convert.ToInt32(PreferencesCVP.GetValue("Calendar.DayColumns"))
                Else
                    ScheduleDayView.DayColumns = -1
                End If

                Select Case PreferencesCVP.GetValue("Calendar.MultipleColumns")

                        '#########################
                    Case "USER" 'Users
                        '#########################
                        ScheduleDayView.MultiOwner = True

                        '######################
                        ' Users
                        '######################

                        Dim dvUsers As New DataView
                        dvUsers.Table = Me.odsAvailUsers.Tables("Rules")
                        dvUsers.Sort = "SortID"

                        Dim drvUser As DataRowView
                        Dim AddRecord As Boolean

                        For Each drvUser In dvUsers
                            If drvUser.Row("isEnabled") = True Then
                                AddRecord = False

                                ' The active-user filter again reads Preferences, and Key must
                                ' parse as a GUID for the status lookup.
                                If Preferences.GetValue("Calendar.OnlyActiveUsers") = "TRUE" Then
                                    If HostFramework.Users.GetUser(New Guid(drvUser.Row("Key").ToString)).Status = CType(0, Act.Framework.Users.Status) Then
                                        AddRecord = True
                                    End If
                                Else
                                    AddRecord = True
                                End If

                                If AddRecord Then
                                    Owner = New Schedule.ScheduleAppointmentOwner(drvUser.Row("Column2"), drvUser.Row("Column2"), 5)
                                    Owner.Key = drvUser.Row("Key")

                                    If Not Owner.Schedule Is Nothing Then
                                        Owner.Schedule.Appointments.Clear()
                                    End If
                                    Owner.ImageIndex = -1

                                    ' The band colour is only set for owners whose
                                    ' FormatStyle_BackColor is present and not -1. Other users
                                    ' keep the control's default working-hours look.
                                    If Not drvUser.Row("FormatStyle_BackColor") Is DBNull.Value Then
                                        If drvUser.Row("FormatStyle_BackColor") <> -1 Then
                                            Dim scheduleHourRange As New Schedule.ScheduleHourRange
                                            scheduleHourRange.StartTime = ScheduleDayView.WorkStartTime
                                            scheduleHourRange.EndTime = ScheduleDayView.WorkEndTime
                                            scheduleHourRange.DayOfWeek = ScheduleDayView.WorkWeek
                                            scheduleHourRange.IsWorkingTime = True
                                            scheduleHourRange.FormatStyle.BackColor = Color.FromArgb(drvUser.Row("FormatStyle_BackColor"))
                                            scheduleHourRange.AlternatingFormatStyle.BackColor = Color.FromArgb(drvUser.Row("FormatStyle_BackColor"))
                                            Owner.WorkingHourSchema.WorkingHoursRange.Add(scheduleHourRange)
                                        End If
                                    End If

                                    ScheduleDayView.Owners.Add(Owner)
                                End If
                            End If
                        Next

                        '#########################
                    Case "RESOURCE" 'Groups
                        '#########################
                        ScheduleDayView.MultiOwner = True
                        '######################
                        ' Resource Person
                        '######################
                        Dim UnAssignedName As String
                        ' The (None) owner gets a new random Key here too, independent of the one
                        ' created for Schedule1.
                        If PreferencesCVP.GetValue("Calendar.DisplayUnAssignedColumn") = "TRUE" Then
                            'We need to add a resource and person of (None)
                            UnAssignedName = "(None)"
                            Owner = New Schedule.ScheduleAppointmentOwner(UnAssignedName, UnAssignedName, 5)
                            Owner.Key = System.Guid.NewGuid().ToString()
                            If Not Owner.Schedule Is Nothing Then
                                Owner.Schedule.Appointments.Clear()
                            End If
                            Owner.ImageIndex = -1
                            ScheduleDayView.Owners.Add(Owner)
                        End If

                        Dim dvGroups As New DataView
                        dvGroups.Table = Me.odsResouces.Tables("Rules")
                        dvGroups.Sort = "SortID"

                        Dim drvGroups As DataRowView
                        For Each drvGroups In dvGroups
                            If drvGroups.Row("isEnabled") = True Then
                                Owner = New Schedule.ScheduleAppointmentOwner(drvGroups.Row("Column2"), drvGroups.Row("Column2"), 5)
                                Owner.Key = drvGroups.Row("Column2")
                                If Not Owner.Schedule Is Nothing Then
                                    Owner.Schedule.Appointments.Clear()
                                End If
                                Owner.ImageIndex = -1
                                ScheduleDayView.Owners.Add(Owner)
                            End If
                        Next
                        '#########################
                    Case "TYPE"
                        '#########################
                        ScheduleDayView.MultiOwner = True
                        '######################
                        'Activity Types
                        '######################
                        Dim dvActivityTypes As New DataView
                        dvActivityTypes.Table = Me.odsTypes.Tables("Rules")
                        dvActivityTypes.Sort = "SortID"

                        Dim drvActivityType As DataRowView
                        For Each drvActivityType In dvActivityTypes
                            If drvActivityType.Row("isEnabled") = True Then
                                Owner = New Schedule.ScheduleAppointmentOwner(drvActivityType.Row("Column2"), drvActivityType.Row("Column2"), 5)
                                ' Key comes from position 21 of the odsTypes row view, as in the
                                ' Schedule1 version.
                                Owner.Key = drvActivityType(21)
                                If Not Owner.Schedule Is Nothing Then
                                    Owner.Schedule.Appointments.Clear()
                                End If
                                Owner.ImageIndex = -1
                                ScheduleDayView.Owners.Add(Owner)
                            End If
                        Next
                        '#########################
                    Case "PRIORITYNAME"
                        '#########################
                        ScheduleDayView.MultiOwner = True
                        '######################
                        ' Activity Priority Name
                        '######################

                        Dim dvActivityPriorityName As New DataView
                        dvActivityPriorityName.Table = odsPriorities.Tables("Rules")
                        dvActivityPriorityName.Sort = "SortID"

                        For Each drvActivityPriorityName As DataRowView In dvActivityPriorityName
                            If drvActivityPriorityName.Row("isEnabled") = True Then
                                Owner = New Schedule.ScheduleAppointmentOwner(drvActivityPriorityName.Row("Column2"), drvActivityPriorityName.Row("Column2"), 5)
                                Owner.Key = drvActivityPriorityName(21)
                                If Not Owner.Schedule Is Nothing Then
                                    Owner.Schedule.Appointments.Clear()
                                End If
                                Owner.ImageIndex = -1
                                ScheduleDayView.Owners.Add(Owner)
                            End If
                        Next
                        '#########################
                    Case Else
                        '#########################
                        ScheduleDayView.MultiOwner = False
                        ' With an unrecognised mode, the day view ends with no owners and an empty
                        ' OwnerMember.
                        ScheduleDayView.OwnerMember = ""
                        '#########################
                End Select
            End If

            ' Matching is by Value, so an owner whose Column2 text was renamed in its table is not
            ' reselected.
            If Not LastOwner Is Nothing Then
                'Set the last selected Owner
                If ScheduleDayView.Owners.Count > 0 Then
                    For Each RebuiltOwner As Schedule.ScheduleAppointmentOwner In ScheduleDayView.Owners
                        If Object.Equals(RebuiltOwner.Value, LastOwner.Value) Then
                            ScheduleDayView.CurrentOwner = RebuiltOwner
                            Exit For
                        End If
                    Next
                End If
            End If

        Catch ex As Exception
            ' This tag separates day-view failures from Schedule1 failures in the log.
            LogError.Write(ex, "SetScheduleDayViewOwners")
        End Try
    End Sub

#End Region

#Region "TimeLine"

    ''' <summary>
    ''' Rebuilds the timeline grouping. Custom database-scoped groups are used when group1 is
    ''' configured. Otherwise a single group is chosen from the same Calendar.MultipleColumns mode
    ''' that drives the schedule owners. SetGroupByWidth is then called.
    ''' </summary>
    Private Sub SetTimeLineGroups()
        Try

            ' With no Timeline the method returns at once, so neither ClearGroups nor
            ' SetGroupByWidth runs.
            If Me.Timeline Is Nothing Then
                Exit Sub
            End If

            'Now set the groups
            Timeline.ClearGroups()

            ' Preference keys are prefixed with HostFramework.CurrentDatabase, so each database
            ' keeps its own grouping. For a database named Sales, the first key read is
            ' Sales.timeline.group1.DataMember. Groups 2 to 4 are read only when group1 is set.
            ' Leaving group2 empty makes group3 the second group added.
            If Me.PreferencesCVP.GetValue(HostFramework.CurrentDatabase & ".timeline.group1.DataMember") <> String.Empty Then
                Try
                    If Me.PreferencesCVP.GetValue(HostFramework.CurrentDatabase & ".timeline.group1.DataMember") <> String.Empty Then
                        Dim tlgGroup1 As New Janus.Windows.TimeLine.TimeLineGroup
                        ' The DataMember text names an entry in Timeline.Fields. An Order of TRUE
                        ' selects sort value 0, and any other value selects 1. IIf evaluates both
                        ' CType arguments before choosing.
                        tlgGroup1.Field = Timeline.Fields(Me.PreferencesCVP.GetValue(HostFramework.CurrentDatabase & ".timeline.group1.DataMember"))
                        tlgGroup1.SortOrder = IIf(Me.PreferencesCVP.GetValue(HostFramework.CurrentDatabase & ".timeline.group1.Order") = "TRUE", CType(0, Janus.Windows.TimeLine.SortOrder), CType(1, Janus.Windows.TimeLine.SortOrder))
                        Timeline.AddGroup(tlgGroup1)
                    End If
                    If Me.PreferencesCVP.GetValue(HostFramework.CurrentDatabase & ".timeline.group2.DataMember") <> String.Empty Then
                        Dim tlgGroup2 As New Janus.Windows.TimeLine.TimeLineGroup
                        tlgGroup2.Field = Timeline.Fields(Me.PreferencesCVP.GetValue(HostFramework.CurrentDatabase & ".timeline.group2.DataMember"))
                        tlgGroup2.SortOrder = IIf(Me.PreferencesCVP.GetValue(HostFramework.CurrentDatabase & ".timeline.group2.Order") = "TRUE", CType(0, Janus.Windows.TimeLine.SortOrder), CType(1, Janus.Windows.TimeLine.SortOrder))
                        Timeline.AddGroup(tlgGroup2)
                    End If
                    If Me.PreferencesCVP.GetValue(HostFramework.CurrentDatabase & ".timeline.group3.DataMember") <> String.Empty Then
                        Dim tlgGroup3 As New Janus.Windows.TimeLine.TimeLineGroup
                        tlgGroup3.Field = Timeline.Fields(Me.PreferencesCVP.GetValue(HostFramework.CurrentDatabase & ".timeline.group3.DataMember"))
                        tlgGroup3.SortOrder = IIf(Me.PreferencesCVP.GetValue(HostFramework.CurrentDatabase & ".timeline.group3.Order") = "TRUE", CType(0, Janus.Windows.TimeLine.SortOrder), CType(1, Janus.Windows.TimeLine.SortOrder))
                        Timeline.AddGroup(tlgGroup3)
                    End If
                    If Me.PreferencesCVP.GetValue(HostFramework.CurrentDatabase & ".timeline.group4.DataMember") <> String.Empty Then
                        Dim tlgGroup4 As New Janus.Windows.TimeLine.TimeLineGroup
                        tlgGroup4.Field = Timeline.Fields(Me.PreferencesCVP.GetValue(HostFramework.CurrentDatabase & ".timeline.group4.DataMember"))
                        tlgGroup4.SortOrder = IIf(Me.PreferencesCVP.GetValue(HostFramework.CurrentDatabase & ".timeline.group4.Order") = "TRUE", CType(0, Janus.Windows.TimeLine.SortOrder), CType(1, Janus.Windows.TimeLine.SortOrder))
                        Timeline.AddGroup(tlgGroup4)
                    End If
                Catch ex As Exception
                    ' A failure in any custom group stops the remaining custom groups and is
                    ' logged under the Custom tag. Execution still reaches SetGroupByWidth with
                    ' the groups added so far.
                    LogError.Write(ex, "SetTimeLineGroups:Custom")
                End Try
            Else
                ' Without custom groups, the mode maps to one field. USER and any unrecognised
                ' mode group by ScheduledFor, RESOURCE by ACTIVITY Resources, TYPE by ACTIVITY
                ' Type, and PRIORITYNAME by ACTIVITY Priority. Each group uses sort value 1 and is
                ' skipped when its field is absent.
                Select Case Me.PreferencesCVP.GetValue("Calendar.MultipleColumns")

                    Case "USER"
                        If Not Timeline.Fields("ScheduledFor") Is Nothing Then
                            Dim tlgGroup1 As New Janus.Windows.TimeLine.TimeLineGroup
                            tlgGroup1.Field = Timeline.Fields("ScheduledFor")
                            tlgGroup1.SortOrder = CType(1, Janus.Windows.TimeLine.SortOrder)
                            Timeline.AddGroup(tlgGroup1)
                        End If
                    Case "RESOURCE"
                        If Not Timeline.Fields("ACTIVITY Resources") Is Nothing Then
                            Dim tlgGroup1 As New Janus.Windows.TimeLine.TimeLineGroup
                            tlgGroup1.Field = Timeline.Fields("ACTIVITY Resources")
                            tlgGroup1.SortOrder = CType(1, Janus.Windows.TimeLine.SortOrder)
                            Timeline.AddGroup(tlgGroup1)
                        End If
                    Case "TYPE"
                        If Not Timeline.Fields("ACTIVITY Type") Is Nothing Then
                            Dim tlgGroup1 As New Janus.Windows.TimeLine.TimeLineGroup
                            tlgGroup1.Field = Timeline.Fields("ACTIVITY Type")
                            tlgGroup1.SortOrder = CType(1, Janus.Windows.TimeLine.SortOrder)
                            Timeline.AddGroup(tlgGroup1)
                        End If
                    Case "PRIORITYNAME"
                        If Not Timeline.Fields("ACTIVITY Priority") Is Nothing Then
                            Dim tlgGroup1 As New Janus.Windows.TimeLine.TimeLineGroup
                            tlgGroup1.Field = Timeline.Fields("ACTIVITY Priority")
                            tlgGroup1.SortOrder = CType(1, Janus.Windows.TimeLine.SortOrder)
                            Timeline.AddGroup(tlgGroup1)
                        End If
                    Case Else
                        If Not Timeline.Fields("ScheduledFor") Is Nothing Then
                            Dim tlgGroup1 As New Janus.Windows.TimeLine.TimeLineGroup
                            tlgGroup1.Field = Timeline.Fields("ScheduledFor")
                            tlgGroup1.SortOrder = CType(1, Janus.Windows.TimeLine.SortOrder)
                            Timeline.AddGroup(tlgGroup1)
                        End If

                End Select

                ' Item dragging is set only on this default path, to flag value 15, and does not
                ' consult Schedule.StopMouseDrag. With custom groups, the existing AllowItemDrag
                ' value is left unchanged.
                Timeline.TimeLineControl.AllowItemDrag = CType(15, Janus.Windows.TimeLine.AllowItemDrag)

            End If

            ' This runs after either path, including after a logged custom-group failure, so it
            ' always sees the final set of groups.
            Timeline.SetGroupByWidth()

        Catch ex As Exception
            ' Failures outside the inner custom block, such as in ClearGroups, the default
            ' mapping, or SetGroupByWidth, are logged with this tag.
            LogError.Write(ex, "SetTimeLineGroups:MultipleColumns")
        End Try
    End Sub


#End Region

    ''' <summary>
    ''' Opens UiPanelGroup1 and UiPanelGroupSideBar, then closes the tasks grid and seven individual
    ''' side panels by setting Closed on each.
    ''' </summary>
    Private Sub PanelStatesDashBoard(ByVal PanelManager As Janus.Windows.UI.Dock.UIPanelManager)
        Try
            UiPanelGroup1.Closed = False
            UiPanelGroupSideBar.Closed = False

            uiPanelGridExTasks.Closed = True

            uiPanelPowerNotes.Closed = True
            uiPanelTypes.Closed = True
            uiPanelUsers.Closed = True
            uiPanelColorRules.Closed = True
            uiPanelFilters.Closed = True
            uiPanelPriority.Closed = True
            uiPanelResources.Closed = True

        Catch ex As Exception
            ' Unlike the rebuild methods above, errors here are rethrown rather than logged, so
            ' the caller must handle them.
            Throw ex
        End Try
    End Sub

End Class
