' Builds and paints the calendar display. Each activity appointment gets an owner column chosen by
' the Calendar.MultipleColumns preference, and extra resources get cloned appointments. Date
' headers, weekend intervals and week-view appointments are drawn by hand, and appointments take
' the activity's banner colour. Appointment text and description are built from
' GridEXVisibleColumnList through Classes.Activities.GetValue, contact names are listed per
' display type, the current owner is resolved as a calendar delegate grantor, and the host status
' bar shows an appointment count. PreferencesCVP strings drive most branches, and the columnWidth
' field carries a measured header width from one header draw to the next.
Imports Act.Shared
Imports Act.Framework
Imports Act.UI
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities
Imports System.Data.SqlClient
Imports System.ComponentModel
Imports System.Globalization
Imports Janus.Windows.Schedule
Imports Janus.Windows.GridEX

Partial Public Class UsrViewCalendar
    Inherits System.Windows.Forms.UserControl

#Region "Member Variables"

#End Region

#Region "Methods"

    ''' <summary>
    ''' Sets the schedule appointment's Owner, which picks the column it appears in, and the
    ''' matching key or value on the timeline item, according to the MultipleColumns preference.
    ''' FALSE and any unlisted value clear the owner and leave the timeline item untouched. Any
    ''' exception is logged and swallowed, so values assigned before the failure stay in place.
    ''' </summary>
    Private Sub AddOwner(ByVal CurrentActivity As Act.Framework.Activities.Activity, ByVal ScheduleAppointmentCalendar As ScheduleAppointment, ByVal TimeLineAppointment As Janus.Windows.TimeLine.TimeLineItem)
        Try

            Select Case PreferencesCVP.GetValue("Calendar.MultipleColumns")
                Case "FALSE"
                    ScheduleAppointmentCalendar.Owner = Nothing

                Case "USER"
                    ScheduleAppointmentCalendar.Owner = CurrentActivity.AccessorName
                    TimeLineAppointment.SetValue("ScheduledFor", CurrentActivity.AccessorName)
                    ' In USER mode the organizer's own instance is placed under ScheduledFor and
                    ' every other instance under the accessor name. The timeline item's
                    ' "ScheduledFor" value follows the same choice.
                    If CurrentActivity.IsOrganizersInstance Then
                        ScheduleAppointmentCalendar.Owner = CurrentActivity.ScheduledFor
                        TimeLineAppointment.SetValue("ScheduledFor", CurrentActivity.ScheduledFor)
                    Else
                        ScheduleAppointmentCalendar.Owner = CurrentActivity.AccessorName
                        TimeLineAppointment.SetValue("ScheduledFor", CurrentActivity.AccessorName)
                    End If

                Case "RESOURCE"
                    ' Zero resources goes to a shared "(None)" column. One or more resources use
                    ' the first resource's name as owner, timeline key and "ACTIVITY Resources"
                    ' value.
                    Select Case CurrentActivity.Resources.Count 'I don't support multiple resources  ... i only place the first resource.
                        Case 0
                            ' The same "(None)" literal is used for owner, key and value, so all
                            ' activities without a resource line up in one column on both views.
                            ScheduleAppointmentCalendar.Owner = "(None)"
                            TimeLineAppointment.Key = "(None)"
                            TimeLineAppointment.SetValue("ACTIVITY Resources", "(None)")
                        Case 1
                            ScheduleAppointmentCalendar.Owner = CurrentActivity.Resources(0).Name.ToString
                            TimeLineAppointment.Key = CurrentActivity.Resources(0).Name.ToString
                            TimeLineAppointment.SetValue("ACTIVITY Resources", CurrentActivity.Resources(0).Name.ToString)
                        Case Else
                            ScheduleAppointmentCalendar.Owner = CurrentActivity.Resources(0).Name.ToString
                            TimeLineAppointment.Key = CurrentActivity.Resources(0).Name.ToString
                            TimeLineAppointment.SetValue("ACTIVITY Resources", CurrentActivity.Resources(0).Name.ToString)
                            ' Only when lShowMultipleResources is True are the second and later
                            ' resources given their own copies of the appointment.
                            If lShowMultipleResources = False Then
                                ScheduleAppointmentCalendar.Owner = CurrentActivity.Resources(0).Name.ToString
                                TimeLineAppointment.Key = CurrentActivity.Resources(0).Name.ToString
                                TimeLineAppointment.SetValue("ACTIVITY Resources", CurrentActivity.Resources(0).Name.ToString)
                            Else
                                ScheduleAppointmentCalendar.Owner = CurrentActivity.Resources(0).Name.ToString
                                TimeLineAppointment.Key = CurrentActivity.Resources(0).Name.ToString
                                TimeLineAppointment.SetValue("ACTIVITY Resources", CurrentActivity.Resources(0).Name.ToString)

                                ' UM ADD THE Appointment for each resource.
                                Dim iCount As Integer = 0
                                Dim ActRes As Act.Framework.ActivityResources.ActivityResource
                                ' Index 0 is skipped because the original appointment already
                                ' carries the first resource. For resources A, B and C, the
                                ' original stays under A and two clones are added for B and C,
                                ' giving three entries.
                                For Each ActRes In CurrentActivity.Resources
                                    If iCount <> 0 Then
                                        Dim ScheduleAppointmentCalendarClone As ScheduleAppointment = ScheduleAppointmentCalendar.Clone
                                        ScheduleAppointmentCalendarClone.Owner = CurrentActivity.Resources(iCount).Name.ToString
                                        ' Each clone gets its Owner before it is added to
                                        ' Schedule1, so it lands directly in that resource's
                                        ' column.
                                        Schedule1.Appointments.Add(ScheduleAppointmentCalendarClone)

                                        Dim ScheduleAppointmentCalendarTimeLine As Janus.Windows.TimeLine.TimeLineItem = TimeLineAppointment.Clone
                                        ScheduleAppointmentCalendarTimeLine.Key = CurrentActivity.Resources(iCount).Name.ToString
                                        ' The timeline clone is only added when Timeline exists,
                                        ' while the schedule clone is always added.
                                        If Not (Me.Timeline Is Nothing) Then
                                            Me.Timeline.Items.Add(ScheduleAppointmentCalendarTimeLine)
                                        End If

                                    End If

                                    iCount += 1
                                Next

                            End If
                    End Select

                ' TYPE mode uses the activity type name as owner, timeline key and "Type" value.
                Case "TYPE"
                    ScheduleAppointmentCalendar.Owner = CurrentActivity.TypeName
                    TimeLineAppointment.Key = CurrentActivity.TypeName
                    TimeLineAppointment.SetValue("Type", CurrentActivity.TypeName)

                Case "PRIORITYNAME"
                    ' PRIORITYNAME mode sets the owner and the "Prority" value but leaves the
                    ' timeline key as it was.
                    ScheduleAppointmentCalendar.Owner = CurrentActivity.PriorityName
                    TimeLineAppointment.SetValue("Prority", CurrentActivity.PriorityName)
                Case Else
                    ScheduleAppointmentCalendar.Owner = Nothing

            End Select


        Catch ex As Exception
            LogError.Write(ex, "AddOwner")
        End Try
    End Sub

    ''' <summary>
    ''' Owner-draw handler shared by both schedules, which is why sender is cast to Schedule. Each
    ''' branch that paints sets e.Handled to True. A case that does not set it leaves the area to
    ''' the control's default drawing.
    ''' </summary>
    Private Sub schedules_DrawScheduleArea(ByVal sender As Object, ByVal e As DrawScheduleAreaEventArgs) _
        Handles Schedule1.DrawScheduleArea, ScheduleDayView.DrawScheduleArea

        Try

            Dim thisSchedule As Schedule = CType(sender, Schedule)
            Select Case e.OwnerDrawnArea
                Case OwnerDrawnArea.ScheduleAppointment
                    ' Only Week and WorkingWeek views with Schedule.MultiRows set to "TRUE" draw
                    ' the appointment text followed by its description inside the bounds. Other
                    ' views keep the standard appointment look.
                    If thisSchedule.View = ScheduleView.Week Or thisSchedule.View = ScheduleView.WorkingWeek Then
                        If PreferencesCVP.GetValue("Schedule.MultiRows") = "TRUE" Then
                            'show the appointment description 
                            e.PaintBackground()
                            e.Graphics.DrawString(e.Appointment.Text & " " &
                                          e.Appointment.Description, thisSchedule.DayFont, e.ForeBrush, e.Bounds)
                            e.Handled = True
                        End If
                    End If
                ' The month header picks the longest date format whose width, measured on today's
                ' date as a sample, fits in columnWidth. It then draws that text roughly centred.
                Case OwnerDrawnArea.MonthColumnHeader
                    If thisSchedule.View = ScheduleView.Month Then
                        e.PaintBackground()
                        Dim dayOfWeekFont As Font = New Font(thisSchedule.DayFont.FontFamily, thisSchedule.DayFont.Size, FontStyle.Regular)

                        'This sub specifically draws the header rows for each week
                        'It draws the dates of the week

                        Dim PaintText As String = e.DateTime.ToShortDateString()
                        ' columnWidth is captured only from the header of the schedule's first day
                        ' of week, minus a 20 pixel margin, and is kept in a field. Other day
                        ' headers reuse the last stored width. The match compares the names of the
                        ' two day-of-week values.
                        If e.DateTime.DayOfWeek.ToString = thisSchedule.FirstDayOfWeek.ToString Then
                            columnWidth = e.Bounds.Width - 20
                        End If
                        Dim TodayDate As Date = Now.Date
                        ' Select Case True takes the first true case. With columnWidth 150, a long
                        ' date measuring 180 and "dddd, MMMM dd" measuring 120, the second format
                        ' is used. If nothing fits, the short date is kept.
                        Select Case True
                            Case columnWidth > e.Graphics.MeasureString(TodayDate.ToLongDateString, dayOfWeekFont).Width
                                PaintText = e.DateTime.ToLongDateString()
                            Case columnWidth > e.Graphics.MeasureString(TodayDate.ToString("dddd, MMMM dd"), dayOfWeekFont).Width
                                PaintText = e.DateTime.ToString("dddd, MMMM dd") 'thursday, february 1
                            Case columnWidth > e.Graphics.MeasureString(TodayDate.ToString("ddd, MMM dd"), dayOfWeekFont).Width
                                PaintText = e.DateTime.ToString("ddd, MMM dd") ' thurs, feb 1
                            Case Else
                                PaintText = e.DateTime.ToShortDateString()
                        End Select

                        Dim Size As SizeF = e.Graphics.MeasureString(PaintText, dayOfWeekFont)
                        ' The X position is the left edge plus half the bounds width, minus half
                        ' of the text width plus 20. With X 0, width 200 and text width 100, that
                        ' gives 100 − 60 = 40. The Double results are rounded to Integer for the
                        ' Rectangle.
                        Dim PaintRect As Rectangle = New Rectangle(e.Bounds.X + ((e.Bounds.Width / 2) - ((Size.Width + 20) / 2)), e.Bounds.Y + 5, e.Bounds.Width, e.Bounds.Height)
                        e.Graphics.DrawString(PaintText, dayOfWeekFont, e.ForeBrush, PaintRect)
                        ' A new Font is built on each paint and disposed right after drawing.
                        dayOfWeekFont.Dispose()
                        e.Handled = True
                    End If
                Case OwnerDrawnArea.DayColumnHeader
                    ' The first day of a month is drawn in bold as the upper-cased first three
                    ' letters of the month name plus " 1". The name comes from MonthName in the
                    ' current culture, and a name shorter than three characters would make
                    ' Substring throw, which the handler logs.
                    If e.DateTime.Day = 1 Then
                        e.PaintBackground()
                        Dim dayOfMonthFont As Font = New Font(thisSchedule.DayFont.FontFamily, thisSchedule.DayFont.Size, FontStyle.Bold)
                        'This sub specificly draws the First day of the month in Month view
                        Dim T As Rectangle = New Rectangle(e.Bounds.X + 5, e.Bounds.Y + 5, e.Bounds.Width, e.Bounds.Height)
                        e.Graphics.DrawString(MonthName(e.DateTime.Month, False).Substring(0, 3).ToUpper & " 1", dayOfMonthFont, e.ForeBrush, T)
                        dayOfMonthFont.Dispose()
                        e.Handled = True
                    Else
                        e.PaintBackground()
                        Dim DayFont As Font = New Font(thisSchedule.DayFont.FontFamily, thisSchedule.DayFont.Size + 2, FontStyle.Regular)
                        Dim r As Rectangle = New Rectangle(e.Bounds.X + 5, e.Bounds.Y + 5, e.Bounds.Width, e.Bounds.Height)
                        ' The cell whose DateTime exactly equals the schedule's DateRange.Start,
                        ' time included, also shows the abbreviated month. This way the first
                        ' visible cell names its month even when it is not the 1st.
                        If e.DateTime = thisSchedule.DateRange.Start Then
                            e.Graphics.DrawString(MonthName(e.DateTime.Month, False).Substring(0, 3) & " " & e.DateTime.Day.ToString, DayFont, e.ForeBrush, r)
                        Else
                            e.Graphics.DrawString(e.DateTime.Day.ToString, DayFont, e.ForeBrush, r)
                        End If
                        DayFont.Dispose()
                        e.Handled = True
                    End If
                Case OwnerDrawnArea.TimeIntervals
                    ' Only Saturday and Sunday intervals are owner-drawn. Weekday intervals keep
                    ' the default non-working or working colours.
                    If (e.DateTime.DayOfWeek = DayOfWeek.Saturday Or e.DateTime.DayOfWeek = DayOfWeek.Sunday) Then
                        Dim strColor As String = PreferencesCVP.GetValue("Schedule.NonWorkingHourBackgroundStyle.BackColor")
                        ' A stored "-1" is replaced by a fixed ARGB integer. A non-numeric
                        ' preference makes CInt throw, which is logged, and the interval then
                        ' keeps default drawing.
                        If strColor = "-1" Then strColor = "-526345"
                        ' The brush and pen are built per interval and disposed by Using blocks.
                        Using weekendBrush As New SolidBrush(System.Drawing.Color.FromArgb(CInt(strColor)))
                            e.Graphics.FillRectangle(weekendBrush, e.Bounds) 'background for saturday and sunday
                        End Using
                        Using weekendPen As New Pen(SystemBrushes.ControlLight)
                            e.Graphics.DrawRectangle(weekendPen, e.Bounds)
                        End Using
                        e.Handled = True
                    End If
            End Select

        Catch ex As Exception
            LogError.Write(ex, "schedule1_DrawScheduleArea")
        End Try
    End Sub

    ''' <summary>
    ''' Returns a location that centres ctrToCenter over controlToFind. It takes the control's
    ''' Location and adds the Left and Top of every ancestor up the Parent chain, including the
    ''' top-level form.
    ''' </summary>
    Public Shared Function CenterOverControl(ByVal controlToFind As Control, ByVal ctrToCenter As Control) As Point
        ' Nothing for either control yields the fixed point (300, 300). A control that is not on
        ' any form yields (0, 0).
        If controlToFind Is Nothing OrElse ctrToCenter Is Nothing Then
            Return New Point(300, 300)
        Else
            Dim foundControlLocation As Control = controlToFind.Parent
            Dim foundControlLoc As Point = controlToFind.Location
            Dim foundForm As Form = controlToFind.FindForm
            If foundForm Is Nothing Then
                Return New Point(0, 0) 'can't find this control
            End If

            ' Worked example: a control at (10, 20) inside a panel at (100, 50) on a form at (200,
            ' 100) sums to (310, 170). If the control is 80×40, adding half its size gives (350,
            ' 190). A 100×60 ctrToCenter then ends at (300, 160).
            Do Until foundControlLocation Is Nothing
                foundControlLoc.X += foundControlLocation.Left
                foundControlLoc.Y += foundControlLocation.Top
                foundControlLocation = foundControlLocation.Parent
            Loop

            ' The halves are Doubles rounded back to Integer with banker's rounding, so a width of
            ' 81 adds 40.
            foundControlLoc.X += controlToFind.Width / 2
            foundControlLoc.Y += controlToFind.Height / 2

            foundControlLoc.X -= ctrToCenter.Width / 2
            foundControlLoc.Y -= ctrToCenter.Height / 2

            Return foundControlLoc
        End If
    End Function

    ''' <summary>
    ''' Recolours newly added appointments from their activity's banner colour when
    ''' Calendar.Color.UseACTColors is "TRUE". Tags holding a Contact or a CustomSubEntityGallanex
    ''' are left alone.
    ''' </summary>
    Private Sub Schedules_AppointmentAdded(ByVal sender As System.Object, ByVal e As AppointmentEventArgs) _
        Handles Schedule1.AppointmentAdded, ScheduleDayView.AppointmentAdded

        Try
            Dim thisSchedule As Schedule = CType(sender, Schedule)

            If TypeOf (e.Appointment.Tag) Is Act.Framework.Contacts.Contact Then
            ElseIf TypeOf (e.Appointment.Tag) Is CustomSubEntityGallanex Then
            Else
                If PreferencesCVP.GetValue("Calendar.Color.UseACTColors") = "TRUE" Then
                    ' Every Tag that is neither a Contact nor a CustomSubEntityGallanex is cast to
                    ' Activity. -16777216 is the ARGB value of opaque black, and banners of that
                    ' colour leave the appointment's default colours in place.
                    If CType(e.Appointment.Tag, Act.Framework.Activities.Activity).BannerColor.ToArgb = -16777216 Then
                    Else
                        ' The same banner colour is applied to both the text and the border. A
                        ' Nothing Tag reaches this branch and makes the property access throw, and
                        ' the error is logged.
                        Dim newcolor As Color = CType(e.Appointment.Tag, Act.Framework.Activities.Activity).BannerColor
                        e.Appointment.FormatStyle.ForeColor = newcolor
                        e.Appointment.BorderColor = newcolor
                    End If
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "UsrViewCalendar:AppointmentAdded:BannerColor")
        End Try

    End Sub

#End Region

#Region "RefreshStatusBar"

    ''' <summary>
    ''' Counts the appointments in Schedule1 that overlap the visible range, including ones that
    ''' start before VisibleStartDate or end after VisibleEndDate. Resource clones count separately,
    ''' so one activity with three resources adds three. Any exception is dropped without logging.
    ''' </summary>
    Private Sub RefreshStatusBar()

        Try
            If Not HostApplication Is Nothing Then

                Dim sb As System.Windows.Forms.StatusBar = Nothing

                sb = CType(Classes.ACTAPPFunctions.FindControl("statusBar", HostApplication), StatusBar)
                If Not sb Is Nothing Then
                    ' Panels(1) is the second panel. A missing status bar or too few panels are
                    ' silently ignored. Only items in the visible range count.
                    sb.Panels(1).Text = Schedule1.Appointments.Cast(Of ScheduleAppointment)().Count(Function(a) a.EndTime >= VisibleStartDate And a.StartTime <= VisibleEndDate).ToString() & " activities in I-Calendar"
                End If
            End If
        Catch
        End Try

    End Sub

#End Region

    Public Sub RefreshAppointment()
    End Sub

    ''' <summary>
    ''' Builds the appointment's main text by walking GridEXVisibleColumnList in order. Each
    ''' column's value comes from Classes.Activities.GetValue and is appended with an optional label
    ''' and a line break or divider after it. Unlike GetAppointmentDescription, it does not check
    ''' each column's Visible flag.
    ''' </summary>
    Private Function GetAppointmentText(ByVal Activity As Act.Framework.Activities.Activity, ByVal ScheduleAppointment As ScheduleAppointment, ByVal getProjectSubEntity As Boolean, ByVal sAccessorName As String, ByVal lEachFieldOnItsOwnLine As Boolean, ByVal lFieldLabel As Boolean, ByVal lFieldLabelLength As Integer, ByVal lCompressBlankFields As Boolean, ByVal sDividerCharacter As String, ByVal lHideMyName As Boolean, ByVal sContactsDisplay As String, ByVal sContactsDisplayOrder As String, ByVal FirstLineOnly As Boolean, ByVal HourFormat As Integer, ByVal ActivityContactList As Act.Framework.Contacts.ContactList, ByVal ActivityCompanyList As Act.Framework.Companies.CompanyList, ByVal ActivityGroupList As Act.Framework.Groups.GroupList, ByVal ActivityOpportunityList As Act.Framework.Opportunities.OpportunityList, ByVal ActivityProjectSubEntity As CustomSubEntityGallanex) As String
        Try
            Dim AppointmentText As String = String.Empty

            Dim GridEXVisibleColumn As Janus.Windows.GridEX.GridEXColumn
            Dim iCount As Integer
            For iCount = 0 To GridEXVisibleColumnList.Count - 1

                GridEXVisibleColumn = CType(GridEXVisibleColumnList(iCount), Janus.Windows.GridEX.GridEXColumn)

                ' Hide my name from me
                If lHideMyName = True And GridEXVisibleColumn.DataMember.ToString = "Regarding" Then
                Else
                    Dim mCurrentColumnValue As String = String.Empty
                    Select Case GridEXVisibleColumn.DataMember.ToString

                        Case "Regarding"
                            mCurrentColumnValue = Activity.Regarding

                    End Select
                    mCurrentColumnValue = Classes.Activities.GetValue(HostApplication, HostFramework, EntityManagerExtended, EntityManagerRelation, EntityManagerProject, GridEXVisibleColumn.DataMember, Activity, sDividerCharacter, sContactsDisplay, sContactsDisplayOrder, RTFTextBox, HourFormat, ActivityContactList, ActivityCompanyList, ActivityGroupList, ActivityOpportunityList, ActivityProjectSubEntity)

                    ' A Nothing value still adds a separator, so later fields keep their
                    ' positions. An empty string is dropped only when lCompressBlankFields is on.
                    ' For values "x", "" and "y" with divider " | " and no labels, compression
                    ' gives "x | y | " and no compression gives "x |  | y | ".
                    If Not mCurrentColumnValue Is Nothing Then
                        If lCompressBlankFields = True And mCurrentColumnValue = String.Empty Then
                        Else
                            ' A value equal to the full name on the user's own contact record is
                            ' replaced by the activity's Regarding text.
                            If lHideMyName = True Then
                                If HostFramework.Contacts.GetMyRecord.FullName = mCurrentColumnValue Then
                                    mCurrentColumnValue = Activity.Regarding
                                End If
                            End If
                            ' With labels on, the label is at most the first lFieldLabelLength
                            ' characters of DataMember. A divider or line break is always added
                            ' after each value, including the last.
                            AppointmentText += IIf(lFieldLabel, GridEXVisibleColumn.DataMember.ToUpper.Substring(0, System.Math.Min(lFieldLabelLength, GridEXVisibleColumn.DataMember.Length)) & ": ", "").ToString & mCurrentColumnValue & IIf(lEachFieldOnItsOwnLine, vbCrLf, sDividerCharacter).ToString
                        End If
                    Else
                        AppointmentText += IIf(lEachFieldOnItsOwnLine, vbCrLf, sDividerCharacter).ToString
                    End If
                End If
                ' With FirstLineOnly set, the loop stops after the first list entry whether or not
                ' that entry added anything, so the result may be empty.
                If FirstLineOnly Then Exit For
            Next
            Return AppointmentText

        Catch ex As Exception
            ' On any exception the partial text is discarded and an empty string is returned.
            LogError.Write(ex, "GetAppointmentText")
        End Try
        Return String.Empty
    End Function

    ''' <summary>
    ''' Builds the description from the same column list but skips everything up to and including
    ''' the first visible column, whose value feeds the main text.
    ''' </summary>
    Private Function GetAppointmentDescription(ByVal Activity As Act.Framework.Activities.Activity, ByVal ScheduleAppointment As ScheduleAppointment, ByVal getProjectSubEntity As Boolean, ByVal sAccessorName As String, ByVal lEachFieldOnItsOwnLine As Boolean, ByVal lFieldLabel As Boolean, ByVal lFieldLabelLength As Integer, ByVal lCompressBlankFields As Boolean, ByVal sDividerCharacter As String, ByVal lHideMyName As Boolean, ByVal sContactsDisplay As String, ByVal sContactsDisplayOrder As String, ByVal HourFormat As Integer, ByVal ActivityContactList As Act.Framework.Contacts.ContactList, ByVal ActivityCompanyList As Act.Framework.Companies.CompanyList, ByVal ActivityGroupList As Act.Framework.Groups.GroupList, ByVal ActivityOpportunityList As Act.Framework.Opportunities.OpportunityList, ByVal ActivityProjectSubEntity As CustomSubEntityGallanex) As String
        Try

            Dim AppointmentText As String = String.Empty
            Dim GridEXVisibleColumn As Janus.Windows.GridEX.GridEXColumn
            Dim iVisibleColumns As Integer = 0
            Dim iCount As Integer

            For iCount = 0 To GridEXVisibleColumnList.Count - 1

                GridEXVisibleColumn = CType(GridEXVisibleColumnList(iCount), Janus.Windows.GridEX.GridEXColumn)

                If GridEXVisibleColumn.Visible = True Then

                    iVisibleColumns += 1
                End If
                ' The test does not check the current column's Visible flag, so every column after
                ' the second visible one is included. For [visible A, hidden B, visible C, hidden
                ' D] the counts run 1, 1, 2, 2, and C and D are emitted.
                If iVisibleColumns > 1 Then
                    ' Hide my name from me
                    If lHideMyName = True And GridEXVisibleColumn.DataMember.ToString = "Regarding" Then
                    Else
                        Dim mCurrentColumnValue As String = String.Empty
                        Select Case GridEXVisibleColumn.DataMember.ToString

                            Case "Regarding"
                                mCurrentColumnValue = Activity.Regarding

                        End Select
                        mCurrentColumnValue = Classes.Activities.GetValue(HostApplication, HostFramework, EntityManagerExtended, EntityManagerRelation, EntityManagerProject, GridEXVisibleColumn.DataMember, Activity, sDividerCharacter, sContactsDisplay, sContactsDisplayOrder, RTFTextBox, HourFormat, ActivityContactList, ActivityCompanyList, ActivityGroupList, ActivityOpportunityList, ActivityProjectSubEntity)

                        If Not mCurrentColumnValue Is Nothing Then
                            If lCompressBlankFields = True And mCurrentColumnValue = String.Empty Then
                            Else
                                Dim sLabel As String = String.Empty
                                ' The label is the upper-cased DataMember with every "ACTIVITY "
                                ' and "CONTACT " removed, cut to lFieldLabelLength. "Contact
                                ' Phone" becomes "PHONE", or "PHO" with a length of 3.
                                sLabel = GridEXVisibleColumn.DataMember.ToUpper.Replace("ACTIVITY ", "")
                                sLabel = sLabel.Replace("CONTACT ", "").ToUpper
                                If sLabel.Length > lFieldLabelLength Then sLabel = sLabel.Substring(0, lFieldLabelLength)
                                AppointmentText += IIf(lFieldLabel, sLabel & ": ", "").ToString & mCurrentColumnValue & IIf(lEachFieldOnItsOwnLine, vbCrLf, sDividerCharacter).ToString
                            End If
                        Else
                            AppointmentText += IIf(lEachFieldOnItsOwnLine, vbCrLf, sDividerCharacter).ToString
                        End If
                    End If
                End If
            Next
            Return AppointmentText
        Catch ex As Exception
            ' Failures are logged and give an empty description rather than partial text.
            LogError.Write(ex, "GetAppointmentDescription")
        End Try
        Return String.Empty
    End Function

    ''' <summary>
    ''' With exactly one contact it returns ScheduledWith unchanged and without a divider. Otherwise
    ''' it loads the activity's contacts by ID, sorted according to the display type. It joins the
    ''' kept names with " ; " and ends the result with sDividerCharacter.
    ''' </summary>
    Friend Function GetMultipleContactNames(ByVal cActivity As Act.Framework.Activities.Activity, ByVal sDividerCharacter As String, ByVal sContactsDisplayType As String, ByVal sContactsDisplayOrder As String) As String

        Try
            If Not cActivity.ActivityContacts.Count = 1 Then
                Dim sReturn As String = String.Empty

                ' The array is sized to the contact count. With zero contacts the bound is −1,
                ' which gives an empty array.
                Dim ContactIDs(cActivity.ActivityContacts.Count - 1) As Guid
                Dim iCount As Integer = 0
                Dim ActivityContact As Act.Framework.Activities.ActivityContact
                For Each ActivityContact In cActivity.ActivityContacts
                    ContactIDs(iCount) = ActivityContact.Key
                    iCount += 1
                Next ActivityContact
                Dim SelectedContacts As Act.Framework.Contacts.ContactList = Nothing


                ' Both "First Then" types sort first on the ISUSER field. It is ascending for
                ' "Contacts First Then Users" and descending for "Users First Then Contacts", then
                ' by the chosen order field, falling back to LASTNAME.
                If sContactsDisplayType = "Contacts First Then Users" Or sContactsDisplayType = "Users First Then Contacts" Then

                    Dim S(0) As Act.Shared.Collections.SortCriteria
                    Dim FieldDescriptor As Act.Framework.Contacts.ContactFieldDescriptor = Classes.Contacts.GetContactFieldDescriptorByANY("ISUSER", HostFramework)

                    Dim sortDirection As System.ComponentModel.ListSortDirection
                    If sContactsDisplayType = "Contacts First Then Users" Then
                        sortDirection = System.ComponentModel.ListSortDirection.Ascending
                    Else
                        sortDirection = System.ComponentModel.ListSortDirection.Descending
                    End If
                    S(0) = New Act.Shared.Collections.SortCriteria(FieldDescriptor, sortDirection)
                    ' ReDim Preserve grows the criteria array to two slots while keeping the first
                    ' criterion.
                    ReDim Preserve S(1)
                    Dim FieldDescriptor2 As Act.Framework.Contacts.ContactFieldDescriptor =
                        Classes.Contacts.GetContactFieldDescriptorByANY(sContactsDisplayOrder, HostFramework)

                    If FieldDescriptor2 Is Nothing Then
                        FieldDescriptor2 = Classes.Contacts.GetContactFieldDescriptorByANY("LASTNAME", HostFramework)
                    End If
                    S(1) = New Act.Shared.Collections.SortCriteria(FieldDescriptor2, ListSortDirection.Ascending)
                    SelectedContacts = HostFramework.Contacts.GetContactsByID(S, ContactIDs)

                Else

                    Dim FieldDescriptor As Act.Framework.Contacts.ContactFieldDescriptor =
                        Classes.Contacts.GetContactFieldDescriptorByANY(sContactsDisplayOrder, HostFramework)

                    ' Other types use a single sort key, falling back to "Last Name". If that
                    ' field is also not found, contacts are fetched unsorted.
                    If FieldDescriptor Is Nothing Then
                        FieldDescriptor = Classes.Contacts.GetContactFieldDescriptorByANY("Last Name", HostFramework)
                    End If
                    If Not FieldDescriptor Is Nothing Then

                        Dim SortCriteria(0) As Act.Shared.Collections.SortCriteria
                        SortCriteria(0) = New Act.Shared.Collections.SortCriteria(FieldDescriptor, ListSortDirection.Ascending)
                        SelectedContacts = HostFramework.Contacts.GetContactsByID(SortCriteria, ContactIDs)
                    Else

                        SelectedContacts = HostFramework.Contacts.GetContactsByID(Nothing, ContactIDs)
                    End If
                End If

                For Each cactivitycontact As Act.Framework.Contacts.Contact In SelectedContacts

                    Dim ContactName As String = String.Empty

                    ' Only the two "Only" types filter: a contact of the wrong ContactType gets an
                    ' empty name. An empty string or an unlisted type shows every contact.
                    If sContactsDisplayType = "Contacts and Users ( ACT! default)" Or sContactsDisplayType = String.Empty Then
                        ContactName = cactivitycontact.FullName
                    Else
                        Select Case sContactsDisplayType

                            Case "Contacts First Then Users"
                                ContactName = cactivitycontact.FullName

                            Case "Contacts Only ( No users )"
                                If cactivitycontact.ContactType = Act.Framework.Contacts.ContactType.Contact Then
                                    ContactName = cactivitycontact.FullName
                                End If

                            Case "Users First Then Contacts"
                                ContactName = cactivitycontact.FullName

                            Case "Users Only ( No Contacts )"
                                If cactivitycontact.ContactType = Act.Framework.Contacts.ContactType.User Then
                                    ContactName = cactivitycontact.FullName
                                End If

                            Case Else
                                ContactName = cactivitycontact.FullName

                        End Select
                    End If
                    ' Empty names are never appended after the first entry, and an empty first
                    ' name simply leaves the result empty until a real name arrives. So [user U,
                    ' contact B, contact C] under "Contacts Only ( No users )" gives "B ; C" plus
                    ' the divider.
                    If sReturn = String.Empty Then
                        sReturn = ContactName
                    Else
                        If ContactName <> String.Empty Then
                            sReturn += " ; " & ContactName
                        End If
                    End If
                Next
                If Not cActivity.ActivityContacts.Count = 1 Then sReturn += sDividerCharacter
                Return sReturn
            Else
                Return cActivity.ScheduledWith
            End If

        Catch ex As Exception
            ' Exceptions are logged and the function returns Nothing rather than an empty string.
            LogError.Write(ex, "GetMultipleContactNames")
        End Try
        Return Nothing

    End Function


    ''' <summary>
    ''' Resolves the owner shown in the schedule to a calendar delegate grantor, but only in USER
    ''' mode. Every other mode, and any failure, returns Nothing.
    ''' </summary>
    Friend Function GetCurrntOwnerAsCalendarDelegate() As Act.Framework.CalendarDelegates.CalendarDelegateGrantor
        Try

            Select Case PreferencesCVP.GetValue("Calendar.MultipleColumns")

                Case "USER"
                    If Not Schedule1.CurrentOwner Is Nothing Then
                        ' The owner's Key is parsed as a Guid accessor ID. A key that is not in
                        ' Guid format throws, and the error is logged, giving Nothing. With no
                        ' current owner, the user's own contact record ID is used.
                        Return HostFramework.CalendarDelegates.GetCalendarDelegateGrantorByAccessorId(New System.Guid(Schedule1.CurrentOwner.Key))
                    Else
                        Return HostFramework.CalendarDelegates.GetCalendarDelegateGrantorByAccessorId(HostFramework.Contacts.GetMyRecord.ID)
                    End If

                Case "RESOURCE"

                Case "TYPE"

                Case "PRIORITYNAME"


            End Select
        Catch ex As Exception
            LogError.Write(ex, "GetCurrntOwnerAsCalendarDelegate")
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Returns True as soon as a root-table column whose Tag is set and is not TBL_ACTIVITY,
    ''' compared in upper case, has a DataMember found anywhere inside sDataMembers. Columns with no
    ''' Tag are skipped.
    ''' </summary>
    Public Shared Function PullDataFieldsFromContactTable(ByRef GridEx As Janus.Windows.GridEX.GridEX, ByVal sDataMembers As String) As Boolean

        'enumerates every column in the grid.  Looking for incoming datamembers.
        Dim Column As Janus.Windows.GridEX.GridEXColumn
        For Each Column In GridEx.RootTable.Columns
            If Not Column.Tag Is Nothing Then
                If Column.Tag.ToString.ToUpper <> "TBL_ACTIVITY".ToUpper Then
                    ' The match is a plain substring search, so "Phone" is found inside "Mobile
                    ' Phone". An empty DataMember matches any string, because IndexOf of an empty
                    ' string returns 0.
                    If sDataMembers.IndexOf(Column.DataMember) > -1 Then
                        Return True
                    End If
                End If
            End If

        Next
        Return False
    End Function

End Class

#Region "Class Declarations and Inherited members"

#End Region
