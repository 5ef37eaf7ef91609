#Region " Imports "
' ACT below is the ACT! namespace (Act); its framework types are named Act.Framework.*.
Imports Act.Framework.Activities 'new approach to Activities display
Imports Act.Framework.Lookups
Imports Act.Framework.MutableEntities
Imports Act.Framework.Contacts
Imports Act.Framework.CustomEntities
Imports Act.Framework.Commands
Imports System.reflection
Imports Janus.Windows.Schedule
Imports Janus.Windows.CalendarCombo
Imports System.Drawing.Printing
Imports System.Windows.Forms.VisualStyles
Imports Gallanex.Common
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities


#End Region

Partial Public Class UsrViewCalendar
    Inherits System.Windows.Forms.UserControl

#Region " Public Variables "

#End Region

#Region " Schedule Events"
    ''' <summary>
    ''' Owner-draws two kinds of schedule areas. For each one it paints the background itself and
    ''' sets e.Handled so the control skips its own drawing of that area. Any exception is logged
    ''' and the area keeps whatever was drawn before the failure.
    ''' </summary>
    Private Sub schedule1_DrawScheduleArea(ByVal sender As Object, ByVal e As Janus.Windows.Schedule.DrawScheduleAreaEventArgs) Handles Schedule1.DrawScheduleArea
        Try

            ' An item is redrawn only in day and work-week views, and only when the
            ' Schedule.MultiRows preference is exactly the string "TRUE". Its subject and
            ' description are joined with a space and wrapped inside the item bounds using the day
            ' font.
            If e.OwnerDrawnArea = OwnerDrawnArea.Items AndAlso (Schedule1.View = ScheduleView.DayView Or Schedule1.View = ScheduleView.WorkWeekView) AndAlso PreferencesCVP.GetValue("Schedule.MultiRows") = "TRUE" Then
                e.PaintBackground()

                e.Graphics.DrawString(e.Appointment.Text & " " & e.Appointment.Description, Schedule1.DayFont, e.ForeBrush, e.Bounds)
                e.Handled = True
            End If

            'Custom Drawing of last month and this month fields
            If e.OwnerDrawnArea = OwnerDrawnArea.Days Then
                ' Every day cell is redrawn. The first of a month gets a bold, uppercased
                ' three-letter month abbreviation from the current culture plus " 1", for example
                ' "JAN 1" under an English culture.
                If e.DateTime.Day = 1 Then
                    e.PaintBackground()
                    ' A new font is created for every cell paint and disposed right after drawing.
                    Dim x As New Font(Schedule1.DayFont.FontFamily, Schedule1.DayFont.Size, FontStyle.Bold)
                    ' The text is inset 5 pixels from the cell's top-left corner, and the cell's
                    ' width and height are kept unchanged.
                    Dim rect As New Rectangle(e.Bounds.X + 5, e.Bounds.Y + 5, e.Bounds.Width, e.Bounds.Height)
                    e.Graphics.DrawString(DateAndTime.MonthName(e.DateTime.Month).Substring(0, 3).ToUpper & " 1", x, e.ForeBrush, rect)
                    x.Dispose()
                    e.Handled = True
                Else
                    e.PaintBackground()
                    ' All other days use the regular style, two points larger than the day font.
                    Dim x As New Font(Schedule1.DayFont.FontFamily, Schedule1.DayFont.Size + 2, FontStyle.Regular)
                    Dim rect As New Rectangle(e.Bounds.X + 5, e.Bounds.Y + 5, e.Bounds.Width, e.Bounds.Height)
                    ' The first date of the visible range also carries its month abbreviation, so
                    ' a range starting on March 28 shows "Mar 28" there. Every later day shows
                    ' only its number.
                    If e.DateTime = Schedule1.DateRange.Start Then
                        e.Graphics.DrawString(DateAndTime.MonthName(e.DateTime.Month).Substring(0, 3) & " " & e.DateTime.Day.ToString, x, e.ForeBrush, rect)
                    Else
                        e.Graphics.DrawString(e.DateTime.Day.ToString, x, e.ForeBrush, rect)
                    End If
                    x.Dispose()
                    e.Handled = True
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "schedule1_DrawScheduleArea")
        End Try

    End Sub

    ''' <summary>
    ''' Colours each appointment as it is added, depending on the type of its Tag. Contact, Google
    ''' calendar EventEntry and CustomSubEntityGallanex tags keep the control's default styling.
    ''' </summary>
    Private Sub Schedule1_AppointmentAdded(ByVal sender As Object, ByVal e As Janus.Windows.Schedule.AppointmentEventArgs) Handles Schedule1.AppointmentAdded
        Try
            If TypeOf e.Appointment.Tag Is Act.Framework.Contacts.Contact Then

            ElseIf TypeOf e.Appointment.Tag Is Google.GData.Calendar.EventEntry Then

            ElseIf TypeOf e.Appointment.Tag Is CustomSubEntityGallanex Then

            Else
                ' Colouring applies only when Calendar.Color.UseACTColors is "TRUE". Any other tag
                ' is then cast to an ACT Activity. A tag of some other type makes the cast throw,
                ' and the exception is caught and logged, leaving the appointment uncoloured.
                If PreferencesCVP.GetValue("Calendar.Color.UseACTColors") = "TRUE" Then
                    ' A banner colour whose ARGB value is -16777216 is left alone. Any other
                    ' banner colour is copied to both the text and the border.
                    If CType(e.Appointment.Tag, Act.Framework.Activities.Activity).BannerColor.ToArgb <> -16777216 Then
                        Dim clr As System.Drawing.Color = CType(e.Appointment.Tag, Act.Framework.Activities.Activity).BannerColor

                        e.Appointment.FormatStyle.ForeColor = clr
                        e.Appointment.BorderColor = clr
                    End If
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "UsrViewCalendar:AppointmentAdded:BannerColor")
        End Try

    End Sub
#End Region

#Region " Appointment Description "
    ''' <summary>
    ''' Writes the number of visible activities into the host's status bar. Nothing happens when no
    ''' host application is set or when FindControl returns no control named "statusBar".
    ''' </summary>
    Private Sub RefreshStatusBar()
        Try
            If Not HostApplication Is Nothing Then
                Dim sb2 As StatusBar = Nothing
                sb2 = ACTAPPFunctions.FindControl("statusBar", HostApplication)
                If Not sb2 Is Nothing Then
                    ' Panels(1) is the second panel. Any failure here, including a missing panel,
                    ' is silently ignored. Only items in the visible range count, and the copies
                    ' of one activity for its other resources count once.
                    sb2.Panels(1).Text = Schedule1.Appointments.Cast(Of ScheduleAppointment)().Where(Function(a) a.EndTime >= VisibleStartDate And a.StartTime <= VisibleEndDate).Select(Function(a) New With {Key .Tag = a.Tag, Key .Start = a.StartTime}).Distinct().Count().ToString & " activities in Impact - Calendar View Plus"
                End If
            End If
        Catch

        End Try
    End Sub
    
    Public Sub RefreshAppointment()

    End Sub
    ''' <summary>
    ''' Builds an appointment's text by walking GridEXVisibleColumnList in order and appending one
    ''' entry per column, each closed by a CRLF or the divider. Field values come from
    ''' Activities.GetValue, which receives the entity managers and lists passed in.
    ''' ScheduleAppointment, getProjectSubEntity and sAccessorName are not read here. After logging
    ''' any failure, it returns an empty string.
    ''' </summary>
    Private Function GetAppointmentText(ByVal Activity As Activity, ByVal ScheduleAppointment As ScheduleAppointment, _
                                                       ByVal getProjectSubEntity As Boolean, _
                                                       ByVal sAccessorName As String, _
                                                       ByVal lEachFieldOnItsOwnLine As Boolean, _
                                                       ByVal lFieldLabel As Boolean, _
                                                       ByVal lFieldLabelLength As Integer, _
                                                       ByVal lCompressBlankFields As Boolean, _
                                                       ByVal sDividerCharacter As String, _
                                                       ByVal lHideMyName As Boolean, _
                                                       ByVal sContactsDisplay As String, _
                                                       ByVal sContactsDisplayOrder As String, _
                                                       ByVal FirstLineOnly As Boolean, _
                                                       ByVal HourFormat As Integer, _
                                                       ByVal ActivityContactList As Act.Framework.Contacts.ContactList, _
                                                       ByVal ActivityCompanyList As Act.Framework.Companies.CompanyList, _
                                                       ByVal ActivityGroupList As Act.Framework.Groups.GroupList, _
                                                       ByVal ActivityOpportunityList As Act.Framework.Opportunities.OpportunityList, _
                                                       ByVal ActivityProjectSubEntity As CustomSubEntityGallanex) As Object
        Try

            Dim AppointmentText As String = String.Empty

            Dim GCField As Janus.Windows.GridEX.GridEXColumn

            Dim x As Integer

            For x = 0 To GridEXVisibleColumnList.Count - 1

                GCField = GridEXVisibleColumnList.Item(x)
                ' With lHideMyName set, the Regarding column is skipped entirely; Regarding can
                ' still show up in place of the user's own name further down.
                If lHideMyName = True And GCField.DataMember.ToString = "Regarding" Then
                Else
                    Dim FieldValue As String = String.Empty

                    If GCField.DataMember.ToString = "Regarding" Then FieldValue = Activity.Regarding

                    FieldValue = Gallanex.Common.Classes.Activities.GetValue(HostApplication, HostFramework, EntityManagerExtended, EntityManagerRelation, EntityManagerProject, GCField.DataMember, Activity, sDividerCharacter, sContactsDisplay, sContactsDisplayOrder, RTFTextBox, HourFormat, ActivityContactList, ActivityCompanyList, ActivityGroupList, ActivityOpportunityList, ActivityProjectSubEntity)

                    ' A Nothing value still appends a separator, so later entries stay in
                    ' position. An empty string is dropped only when lCompressBlankFields is set.
                    If Not FieldValue Is Nothing Then
                        If lCompressBlankFields = True And FieldValue = String.Empty Then

                        Else

                            ' When lHideMyName is set and the value equals the current user's full
                            ' name, the activity's Regarding text replaces it.
                            If lHideMyName AndAlso HostFramework.Contacts.GetMyRecord.FullName = FieldValue Then
                                FieldValue = Activity.Regarding
                            End If

                            ' The label is at most the first lFieldLabelLength characters of the
                            ' DataMember. Every field, including the last, gets a trailing
                            ' divider or CRLF. With " | ", the fields "Call" and "Lunch" give
                            ' "Call | Lunch | ".
                            AppointmentText = AppointmentText + _
                            IIf(lFieldLabel, GCField.DataMember.ToUpper.Substring(0, System.Math.Min(lFieldLabelLength, GCField.DataMember.Length)) + ": ", "") + _
                            FieldValue + _
                            IIf(lEachFieldOnItsOwnLine, vbCrLf, sDividerCharacter)
                        End If
                    Else
                        AppointmentText = AppointmentText + _
                        IIf(lEachFieldOnItsOwnLine, vbCrLf, sDividerCharacter)
                    End If
                End If
                ' FirstLineOnly stops after the first column in the list, whether or not that
                ' column added anything, so the result holds at most one entry.
                If FirstLineOnly Then Exit For
            Next

            Return AppointmentText

        Catch ex As Exception
            LogError.Write(ex, "GetAppointmentText")
        End Try
        ' This is reached only after the Try block failed and the error was logged.
        Return String.Empty
    End Function
    ''' <summary>
    ''' Builds the description from the visible-column list, ignoring columns until the second
    ''' visible one is reached. Labels lose any "ACTIVITY " and "CONTACT " prefix and are cut to
    ''' lFieldLabelLength characters; a negative length keeps the whole label. After logging any
    ''' failure, it returns an empty string.
    ''' </summary>
    Private Function GetAppointmentDescription(ByVal Activity As Activity, _
                                                       ByVal ScheduleAppointment As ScheduleAppointment, _
                                                       ByVal getProjectSubEntity As Boolean, _
                                                       ByVal sAccessorName As String, _
                                                       ByVal lEachFieldOnItsOwnLine As Boolean, _
                                                       ByVal lFieldLabel As Boolean, _
                                                       ByVal lFieldLabelLength As Integer, _
                                                       ByVal lCompressBlankFields As Boolean, _
                                                       ByVal sDividerCharacter As String, _
                                                       ByVal lHideMyName As Boolean, _
                                                       ByVal sContactsDisplay As String, _
                                                       ByVal sContactsDisplayOrder As String, _
                                                       ByVal HourFormat As Integer, _
                                                       ByVal ActivityContactList As Act.Framework.Contacts.ContactList, _
                                                       ByVal ActivityCompanyList As Act.Framework.Companies.CompanyList, _
                                                       ByVal ActivityGroupList As Act.Framework.Groups.GroupList, _
                                                       ByVal ActivityOpportunityList As Act.Framework.Opportunities.OpportunityList, _
                                                       ByVal ActivityProjectSubEntity As CustomSubEntityGallanex) As String
        Try


            Dim AppointmentDescription As String = String.Empty
            Dim iSubjectFieldCount As Integer = 0
            Dim GCField As Janus.Windows.GridEX.GridEXColumn

            'Get the Visual Field Coiunt
            Dim x As Integer

            For x = 0 To GridEXVisibleColumnList.Count - 1
                GCField = GridEXVisibleColumnList.Item(x)

                ' The counter rises only on visible columns, but once it passes 1, every later
                ' column is processed, visible or not. For example, with A visible, B visible and
                ' C hidden, A is skipped at count 1, while B and C are both included at count 2.
                If GCField.Visible Then iSubjectFieldCount += 1

                If iSubjectFieldCount > 1 Then
                    ' Continue For skips the Regarding column under lHideMyName. Unlike
                    ' GetAppointmentText, this method never swaps a value for the Regarding text.
                    If lHideMyName = True And GCField.DataMember.ToString = "Regarding" Then
                        Continue For
                    End If

                    Dim FieldValue As String = String.Empty

                    If GCField.DataMember.ToString = "Regarding" Then FieldValue = Activity.Regarding

                    FieldValue = Gallanex.Common.Classes.Activities.GetValue(HostApplication, HostFramework, EntityManagerExtended, EntityManagerRelation, EntityManagerProject, GCField.DataMember, Activity, sDividerCharacter, sContactsDisplay, sContactsDisplayOrder, RTFTextBox, HourFormat, ActivityContactList, ActivityCompanyList, ActivityGroupList, ActivityOpportunityList, ActivityProjectSubEntity)

                    ' As in GetAppointmentText, a Nothing value appends only the separator, and
                    ' blank values are dropped under lCompressBlankFields.
                    If Not FieldValue Is Nothing Then
                        If lCompressBlankFields = True And FieldValue = String.Empty Then

                        Else
                            Dim FieldTag As String = String.Empty
                            ' The ACTIVITY and CONTACT prefixes are removed after uppercasing, so they
                            ' go in any case. With "Contact Phone" and length 3, the label becomes
                            ' "PHO".
                            FieldTag = GCField.DataMember.ToUpper.Replace("ACTIVITY ", "")
                            FieldTag = FieldTag.Replace("CONTACT ", "").ToUpper
                            ' With a length of 0 the label becomes empty, so only ": " comes
                            ' before the value.
                            If lFieldLabelLength >= 0 AndAlso FieldTag.Length > lFieldLabelLength Then
                                FieldTag = FieldTag.Substring(0, lFieldLabelLength)
                            End If

                            AppointmentDescription = AppointmentDescription + _
                            IIf(lFieldLabel, FieldTag + ": ", "") + _
                            FieldValue + _
                            IIf(lEachFieldOnItsOwnLine, vbCrLf, sDividerCharacter)
                        End If
                    Else
                        AppointmentDescription = AppointmentDescription + _
                        IIf(lEachFieldOnItsOwnLine, vbCrLf, sDividerCharacter)
                    End If
                End If
            Next
            Return AppointmentDescription
        Catch ex As Exception
            LogError.Write(ex, "GetAppointmentDescription")
        End Try
        ' This is reached only after the Try block failed and the error was logged.
        Return String.Empty
    End Function


#End Region
  
    ''' <summary>
    ''' When an activity has any number of contacts other than one, returns their names, sorted and
    ''' filtered by the display type. With exactly one contact it returns the activity's own
    ''' ScheduledWith text. Names are joined with " ; " and followed by one divider, so two contacts
    ''' "Alpha" and "Beta" with divider " | " give "Alpha ; Beta | ". After logging a failure, it
    ''' returns Nothing.
    ''' </summary>
    Friend Function GetMultipleContactNames(ByVal cActivity As Act.Framework.Activities.Activity, ByVal sDividerCharacter As String, ByVal sContactsDisplayType As String, ByVal sContactsDisplayOrder As String) As String
        Try
            ' Zero contacts also takes this branch. The key array then has an upper bound of -1
            ' and no elements.
            If cActivity.ActivityContacts.Count <> 1 Then
                Dim scheduledWith As String = String.Empty

                ' The array holds each ActivityContact's Key in enumeration order and serves as
                ' the ID list for the contact fetch.
                Dim ContactNameArray(cActivity.ActivityContacts.Count - 1) As Guid
                Dim i As Integer = 0
                Dim current As Act.Framework.Activities.ActivityContact
                For Each current In cActivity.ActivityContacts
                    ContactNameArray(i) = current.Key
                    i += 1
                Next
                Dim contactList As Act.Framework.Contacts.ContactList = Nothing
                ' For the two ordering types, the ISUSER field is the primary sort key. "Contacts
                ' First Then Users" sorts it ascending and "Users First Then Contacts" sorts it
                ' descending.
                If sContactsDisplayType = "Contacts First Then Users" Or sContactsDisplayType = "Users First Then Contacts" Then
                    Dim ContactFieldDescriptorUser As Act.Framework.Contacts.ContactFieldDescriptor = Classes.Contacts.GetContactFieldDescriptorByANY("ISUSER", HostFramework)
                    Dim SortDirection As ComponentModel.ListSortDirection = ComponentModel.ListSortDirection.Ascending
                    If sContactsDisplayType = "Contacts First Then Users" Then
                        SortDirection = ComponentModel.ListSortDirection.Ascending
                    Else
                        SortDirection = ComponentModel.ListSortDirection.Descending
                    End If

                    Dim ContactSortArray As New ACT.Shared.Collections.SortCriteria _
                        (ContactFieldDescriptorUser, SortDirection)
                    Dim ContactSortArray1 As ACT.Shared.Collections.SortCriteria() = New ACT.Shared.Collections.SortCriteria() {ContactSortArray}

                    ' ReDim Preserve grows the one-element criteria array to two elements. The
                    ' ISUSER criterion stays at index 0, and the name field goes in as the
                    ' secondary key at index 1.
                    ReDim Preserve ContactSortArray1(1)

                    Dim ContactFieldDescriptor As Act.Framework.Contacts.ContactFieldDescriptor = Classes.Contacts.GetContactFieldDescriptorByANY(sContactsDisplayOrder, HostFramework)

                    ' An unknown display-order field falls back to "LASTNAME" here, while the
                    ' other branch falls back to "Last Name".
                    If ContactFieldDescriptor Is Nothing Then
                        ContactFieldDescriptor = Classes.Contacts.GetContactFieldDescriptorByANY("LASTNAME", HostFramework)
                    End If
                    ContactSortArray1(1) = New ACT.Shared.Collections.SortCriteria _
                    (ContactFieldDescriptor, ComponentModel.ListSortDirection.Ascending)
                    ' The order of the returned list sets the order of the names in the result.
                    contactList = HostFramework.Contacts.GetContactsByID(ContactSortArray1, ContactNameArray)
                Else
                    Dim ContactFieldDescriptor As Act.Framework.Contacts.ContactFieldDescriptor = Classes.Contacts.GetContactFieldDescriptorByANY(sContactsDisplayOrder, HostFramework)
                    If ContactFieldDescriptor Is Nothing Then
                        ContactFieldDescriptor = Classes.Contacts.GetContactFieldDescriptorByANY("Last Name", HostFramework)
                    End If

                    ' If even the fallback descriptor is missing, the contacts are fetched with no
                    ' sort criteria.
                    If Not ContactFieldDescriptor Is Nothing Then
                        Dim ContactSortArray1 As ACT.Shared.Collections.SortCriteria() = New ACT.Shared.Collections.SortCriteria() {New ACT.Shared.Collections.SortCriteria _
                            (ContactFieldDescriptor, ComponentModel.ListSortDirection.Ascending)}
                        contactList = HostFramework.Contacts.GetContactsByID(ContactSortArray1, ContactNameArray)
                    Else
                        contactList = HostFramework.Contacts.GetContactsByID(Nothing, ContactNameArray)
                    End If
                End If

                Dim ContactItem As Act.Framework.Contacts.Contact
                For Each ContactItem In contactList

                    Dim value2 As String = String.Empty

                    ' The two "Only" types leave value2 empty for contacts of the other
                    ' ContactType. The "First Then" types, the default type, an empty type and any
                    ' unlisted type all take the full name.
                    If sContactsDisplayType = "Contacts and Users ( ACT! default)" Or sContactsDisplayType = String.Empty Then
                        value2 = ContactItem.FullName
                    Else

                        Select Case sContactsDisplayType
                            Case "Contacts First Then Users"
                                value2 = ContactItem.FullName
                            Case "Contacts Only ( No users )"
                                If ContactItem.ContactType = Act.Framework.Contacts.ContactType.Contact Then
                                    value2 = ContactItem.FullName
                                End If
                            Case "Users First Then Contacts"
                                value2 = ContactItem.FullName
                            Case "Users Only ( No Contacts )"
                                If ContactItem.ContactType = Act.Framework.Contacts.ContactType.User Then
                                    value2 = ContactItem.FullName
                                End If
                            Case Else
                                value2 = ContactItem.FullName
                        End Select
                    End If
                    ' An empty name never adds a separator, so filtered-out contacts leave no
                    ' gaps, and the first non-empty name starts the string.
                    If scheduledWith = String.Empty Then
                        scheduledWith = value2
                    ElseIf value2 <> String.Empty Then
                        scheduledWith = scheduledWith + " ; " + value2
                    End If

                Next
                ' The divider is appended even when every contact was filtered out, in which case
                ' the result is just the divider.
                If cActivity.ActivityContacts.Count <> 1 Then
                    scheduledWith += sDividerCharacter
                End If
                Return scheduledWith
            Else
                ' ScheduledWith is returned unchanged, with no divider appended.
                Return cActivity.ScheduledWith
            End If
        Catch ex As Exception
            LogError.Write(ex, "GetMultipleContactNames")
        End Try

        Return Nothing
    End Function


    ''' <summary>
    ''' Returns the calendar delegate grantor only when Calendar.MultipleColumns is "USER". The
    ''' grantor is looked up by the current owner's Key parsed as a GUID, or by the user's own
    ''' record ID when there is no current owner. Other column modes, and any failure, including a
    ''' Key that is not a GUID, give Nothing.
    ''' </summary>
    Friend Function GetCurrntOwnerAsCalendarDelegate() As Act.Framework.CalendarDelegates.CalendarDelegateGrantor
        Try

            Select Case PreferencesCVP.GetValue("Calendar.MultipleColumns")
                Case "USER"
                    If Not Schedule1.CurrentOwner Is Nothing Then
                        Return HostFramework.CalendarDelegates.GetCalendarDelegateGrantorByAccessorId(New Guid(Schedule1.CurrentOwner.Key))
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
    ''' Reports whether any root-table column that has a Tag other than TBL_ACTIVITY (compared
    ''' case-insensitively) has a DataMember found in sDataMembers. The match is a plain substring
    ''' search, so a column "Phone" matches a list containing "Mobile Phone", and an empty
    ''' DataMember always matches. There is no exception handling, so a Nothing sDataMembers or
    ''' DataMember throws to the caller.
    ''' </summary>
    Public Shared Function PullDataFieldsFromContactTable(ByRef GridEx As Janus.Windows.GridEX.GridEX, ByVal sDataMembers As String) As Boolean
        Dim gcGridEXCol As Janus.Windows.GridEX.GridEXColumn
        For Each gcGridEXCol In GridEx.RootTable.Columns
            If Not gcGridEXCol.Tag Is Nothing Then
                If Not gcGridEXCol.Tag.ToString.ToUpper = "TBL_ACTIVITY".ToUpper Then
                    If sDataMembers.IndexOf(gcGridEXCol.DataMember) > -1 Then
                        Return True
                    End If
                End If
            End If
        Next
        Return False
    End Function
    ''' <summary>
    ''' Picks the contact that owns the current schedule column. Only the "USER" mode resolves the
    ''' owner's Key as a user GUID. The other listed modes, unknown modes, a missing owner and any
    ''' error during the lookup all give the current user's own record, and Nothing is returned only
    ''' if that fallback itself fails.
    ''' </summary>
    Friend Function GetCurrentOwnerAsContact() As Act.Framework.Contacts.Contact
        Try
            If Not Schedule1.CurrentOwner Is Nothing Then
                Try
                    Select Case PreferencesCVP.GetValue("Calendar.MultipleColumns")
                        Case "USER"
                            Return Classes.Contacts.GetContactUserbyID(HostFramework, New Guid(Schedule1.CurrentOwner.Key))
                        Case "RESOURCE"
                        Case "TYPE"
                        Case "PRIORITYNAME"
                        Case Else
                            Return HostFramework.Contacts.GetMyRecord
                    End Select
                    Return HostFramework.Contacts.GetMyRecord
                Catch ex As Exception
                    Return HostFramework.Contacts.GetMyRecord
                End Try
            Else
                Return HostFramework.Contacts.GetMyRecord
            End If
        Catch ex As Exception
            LogError.Write(ex, "GetCurrentOwnerAsContact")
        End Try
        Return Nothing
    End Function
    ''' <summary>
    ''' Finds contacts whose date field, given by cFieldDescrip, lies between VisibleStartDate and
    ''' VisibleEndDate. After logging any failure, including a Nothing descriptor, it returns
    ''' Nothing.
    ''' </summary>
    Friend Function GetEventsForCalendar(ByRef cFieldDescrip As Act.Framework.Contacts.ContactFieldDescriptor) As Act.Framework.Contacts.ContactList
        Try
            Dim BOMonth As DateTime = VisibleStartDate
            Dim EOMonth As DateTime = VisibleEndDate

            ' The criteria column is resolved from the descriptor's table and column names.
            Dim columnToLookup As Act.Framework.Lookups.CriteriaColumn = HostFramework.Lookups.GetCriteriaColumn(cFieldDescrip.TableName, cFieldDescrip.ColumnName, True)

            ' The range is inclusive at both ends, so a date exactly equal to VisibleStartDate is
            ' found. The dates are passed as text in the current culture's format.
            Dim criteriaSet As Act.Framework.Lookups.Criteria() = New Act.Framework.Lookups.Criteria(1) _
            {New Act.Framework.Lookups.Criteria(Act.Framework.Lookups.LogicalOperator.StartGroup, 1, 0, columnToLookup, Act.Framework.Lookups.OperatorEnum.GreaterThanOrEqualTo, BOMonth.ToString), _
            New Act.Framework.Lookups.Criteria(Act.Framework.Lookups.LogicalOperator.EndGroup, 0, 1, columnToLookup, Act.Framework.Lookups.OperatorEnum.LessThanOrEqualTo, EOMonth.ToString)}

            ' The two criteria share one column and form a single group, so both bounds must hold
            ' for a contact to be returned.
            Dim lContactLookup As Act.Framework.Lookups.ContactLookup = HostFramework.Lookups.LookupContactsReplace(criteriaSet, True, True)
            Return lContactLookup.GetContacts(Nothing)
        Catch ex As Exception
            LogError.Write(ex, "GetEventsForCalendar ")
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Looks up contacts for the visible range through LookupAnnualEvent rather than a criteria
    ''' lookup. After logging any failure, it returns Nothing.
    ''' </summary>
    Friend Function GetEventsForCalendar(ByRef cFieldDescrip As Act.Framework.Contacts.ContactFieldDescriptor, ByVal lAnnualEvent As Boolean) As Act.Framework.Contacts.ContactList
        Try
            Dim BOMonth As DateTime = VisibleStartDate
            Dim EOMonth As DateTime = VisibleEndDate

            Dim cFieldDescripArray() As Act.Framework.Contacts.ContactFieldDescriptor

            ' The annual-event lookup takes an array of descriptors, so the single descriptor is
            ' wrapped in a one-element array.
            ReDim cFieldDescripArray(0)
            cFieldDescripArray(0) = cFieldDescrip

            Dim lAnnualEventLookup As Act.Framework.Lookups.AnnualEventLookup = HostFramework.Lookups.LookupAnnualEvent(cFieldDescripArray, BOMonth, EOMonth)
            Return lAnnualEventLookup.GetContacts(Nothing)
        Catch ex As Exception
            LogError.Write(ex, "GetEventsForCalendar:AnnualEvents")
            Return Nothing
        End Try
    End Function
End Class
