' Creates Act! activities for the contacts in the host's current contact list, or for the current
' contact only, either as one activity built from the form's fields or as a whole series built
' from a chosen series template. The constructor keeps the host objects, and PopulateUI fills the
' lists, combos and default dates. PopulateUILabels refreshes the counts and the current contact
' after tab or lookup changes. Both create buttons check the active tab's inputs, reset
' ActivityCreatedCount and call CreteActivitiesForContact, which builds and saves activities and
' raises that counter. The batch button passes a rotating user index so contacts are shared out
' over the selected users in turn.
Imports Gallanex.Common.Utilities

Public Class frmActivitesMultiple
    Dim HostApplication As Act.UI.ActApplication
    Dim HostFramework As Act.Framework.ActFramework
    ''' <summary>
    ''' Shared tally: each create button resets it before work, CreteActivitiesForContact adds one
    ''' after every successful Update, and the button reads it for the closing message.
    ''' </summary>
    Dim ActivityCreatedCount As Integer = 0

#Region "UI Clients"
    Public Sub New(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.HostApplication = HostApplication
        ' Both host objects must be stored before PopulateUI runs, because it reads HostFramework
        ' and HostApplication straight away.
        Me.HostFramework = HostFramework

        Try

            PopulateUI()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error:frmAboutBox:New", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub PopulateUI()
        Try
            ' Both user lists bind the same Users collection and show DisplayName;
            ' CreteActivitiesForContact later reads each selected item's ID to find that user's
            ' calendar grantor.
            lstUsers.DataSource = HostFramework.Users.Users
            lstUsersSeries.DataSource = HostFramework.Users.Users
            lstUsers.DisplayMember = "DisplayName"
            lstUsersSeries.DisplayMember = "DisplayName"

            cboTypes.DataSource = HostFramework.Activities.GetActivityTypes(False)
            cboPriorities.DataSource = HostFramework.Activities.GetActivityPriorities(True)


            ' Defaults to tomorrow 09:00 to 09:30, so a fresh form already passes the
            ' end-after-start check in the create buttons.
            dtStartDate.Value = Now.Date.AddDays(1)
            dtStartTime.Value = Now.Date.AddDays(1).AddHours(9)

            dtEndDate.Value = Now.Date.AddDays(1)
            dtEndTime.Value = Now.Date.AddDays(1).AddHours(9).AddMinutes(30)

            ' The series anchor defaults to today at 09:00; every series item is offset from this
            ' moment.
            dtStartDateAnchor.Value = Now.Date
            dtStartTimeAnchor.Value = Now.Date.AddHours(9)

            ' Called after the lists are bound so the labels show the current contact list count
            ' from the start.
            PopulateUILabels()

            Me.lstActivitySeries.DataSource = Me.HostFramework.ActivitySeries.GetActivitySeriesTemplates
            lstActivitySeries.DisplayMember = "Name"


        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error:PopulateUI", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub PopulateUILabels()
        Try

            ' Both branches show the same contact count; only the button wording changes with the
            ' active tab.
            If radSelectedUsersSeries.SelectedTab Is tbActivitySeries Then

                lblCreate1.Text = HostApplication.ApplicationState.CurrentContactList.Count.ToString("n0") + " contacts selected"
                Me.uiBtnCreateNow.Text = "Create " + HostApplication.ApplicationState.CurrentContactList.Count.ToString("n0") + " Activities series Now"

            Else

                lblCreate1.Text = HostApplication.ApplicationState.CurrentContactList.Count.ToString("n0") + " contacts selected"
                Me.uiBtnCreateNow.Text = "Create " + HostApplication.ApplicationState.CurrentContactList.Count.ToString("n0") + " Activities Now"

            End If

            ' Builds "FullName [ Company ] ", falling back to "Unknown" for the name; a VB string
            ' compared with Nothing also matches an empty string, so blank fields count as
            ' missing, e.g. a blank name with a company gives "Unknown [ Company ] ".
            Dim ContactDisplayHelp As String = "Unknown"
            If HostApplication.ApplicationState.CurrentContact.FullName <> Nothing Then ContactDisplayHelp = HostApplication.ApplicationState.CurrentContact.FullName
            If HostApplication.ApplicationState.CurrentContact.Company <> Nothing Then ContactDisplayHelp = ContactDisplayHelp + " [ " + HostApplication.ApplicationState.CurrentContact.Company + " ] "

            lblCurrentContact.Text = ContactDisplayHelp


        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error:PopulateUILabels", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Private Sub uiBtnChangeLookup_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiBtnChangeLookup.Click
        Try
            ' A simple query has no criteria to carry over, so the advanced dialog opens empty;
            ' any other query is cast to a ContactLookup and its criteria seed the dialog.
            If TypeOf HostApplication.ApplicationState.CurrentContactQuery Is Act.UI.UILookupManager.SimpleContactQuery Then
                HostApplication.UILookupManager.ShowAdvancedQuery()
            Else
                Dim thisLookup As Act.Framework.Lookups.ContactLookup = HostApplication.ApplicationState.CurrentContactQuery
                HostApplication.UILookupManager.ShowAdvancedQuery(thisLookup.GetLookupCriteria)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error:uiBtnChangeLookup", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Runs in Finally so the labels pick up a changed contact list count even when the
            ' lookup dialog throws.
            PopulateUILabels()
        End Try
    End Sub

    Private Sub uiChkSplit_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiChkSplit.CheckedChanged
        Try

            ' MultiSimple lets the batch rotate over several users; One limits the rotation to a
            ' single user.
            If uiChkSplit.Checked Then
                lstUsers.SelectionMode = SelectionMode.MultiSimple
            Else
                lstUsers.SelectionMode = SelectionMode.One
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error:uiChkSplit", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Creates activities for the current contact only, passing user index 0, so the first selected
    ''' user is the one used; the checks match those in uiBtnCreateNow_Click.
    ''' </summary>
    Private Sub uiBtnCreateCurrent_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiBtnCreateCurrent.Click
        Try

            'activities+series

            If radSelectedUsersSeries.SelectedTab Is tbSingleActivity Then
                'activities

                If lstUsers.SelectedItems.Count < 1 Then
                    MessageBox.Show("You need to select at least one user!", "No user selected", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If

                If Not chkAllDayEvent.Checked Then
                    ' Start and end are rebuilt from the separate date and time pickers' text; the
                    ' end must be strictly later, so 09:00 to 09:00 is rejected too. All-day
                    ' events skip this because only the start date is used.
                    If DateTime.Parse(dtEndDate.Text & " " & dtEndTime.Text) <= DateTime.Parse(dtStartDate.Text & " " & dtStartTime.Text) Then
                        MessageBox.Show("End date can not be before start date!", "Date range", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    End If
                End If
            Else
                ' On the series tab a user is required only when organizers come from selected
                ' users and the organizer box is ticked.
                If Me.radSelectedUsers.Checked AndAlso Me.chkSelecteduserisOrganizer.Checked Then
                    If lstUsersSeries.SelectedItems.Count < 1 Then
                        MessageBox.Show("You need to select at least one user!", "No user selected", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    End If

                End If
            End If

            Cursor.Current = Cursors.WaitCursor
            ActivityCreatedCount = 0
            ' Index 0 makes CreteActivitiesForContact read the first selected user in the active
            ' tab's list.
            CreteActivitiesForContact(HostApplication.ApplicationState.CurrentContact, 0)

            MessageBox.Show(ActivityCreatedCount.ToString("n0") & " activities created.", "Activities", MessageBoxButtons.OK, MessageBoxIcon.Information)

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error:uiBtnCreateCurrent", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub uiBtnCreateNow_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiBtnCreateNow.Click
        Try

            'activities+series

            If radSelectedUsersSeries.SelectedTab Is tbSingleActivity Then
                'activities
                If lstUsers.SelectedItems.Count < 1 Then
                    MessageBox.Show("You need to select at least one user!", "No user selected", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If

                If Not chkAllDayEvent.Checked Then
                    If DateTime.Parse(dtEndDate.Text & " " & dtEndTime.Text) <= DateTime.Parse(dtStartDate.Text & " " & dtStartTime.Text) Then
                        MessageBox.Show("End date can not be before start date!", "Date range", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    End If
                End If
            Else
                If radSelectedUsers.Checked AndAlso chkSelecteduserisOrganizer.Checked Then
                    If lstUsersSeries.SelectedItems.Count < 1 Then
                        MessageBox.Show("You need to select at least one user!", "No user selected", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    End If
                End If
            End If

            ' The first number is always the contact list size; the second is either that size
            ' again or the number of users the contacts will be spread over.
            Dim ConfirmMessage As String = String.Empty
            If radSelectedUsersSeries.SelectedTab Is tbSingleActivity Then

                If RadContactRecordManager.Checked = True Then
                    ConfirmMessage = "Create " & HostApplication.ApplicationState.CurrentContactList.Count.ToString("n0") + " activities for " + HostApplication.ApplicationState.CurrentContactList.Count.ToString + " selected contacts?"
                Else
                    ConfirmMessage = "Create " & HostApplication.ApplicationState.CurrentContactList.Count.ToString("n0") + " activities for " + lstUsers.SelectedItems.Count.ToString + " selected users?"
                End If
            Else

                If RadContactRecordManager.Checked = True Then
                    ConfirmMessage = "Create " & HostApplication.ApplicationState.CurrentContactList.Count.ToString("n0") + " activities series for " + HostApplication.ApplicationState.CurrentContactList.Count.ToString + " selected contacts?"
                Else
                    ConfirmMessage = "Create " & HostApplication.ApplicationState.CurrentContactList.Count.ToString("n0") + " activities series for " + lstUsersSeries.SelectedItems.Count.ToString + " selected users?"
                End If

            End If


            ' Button2 makes No the default, so pressing Enter does not start a batch.
            If MessageBox.Show(ConfirmMessage, "Gallanex", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.Yes Then

                Dim frm As New frmProgressBar
                frm.Text = "Creating activities"
                frm.Visible = True
                frm.ProgressBar1.Value = 0
                ' The bar's range is the contact count, and the loop steps it once per contact
                ' before that contact is processed.
                frm.ProgressBar1.Maximum = HostApplication.ApplicationState.CurrentContactList.Count

                frm.Show()
                frm.Refresh()
                Cursor.Current = Cursors.WaitCursor

                Dim UserNumber As Integer = 0
                ActivityCreatedCount = 0
                For Each thisContact As Act.Framework.Contacts.Contact In HostApplication.ApplicationState.CurrentContactList
                    frm.ProgressBar1.PerformStep()
                    frm.ProgressBar1.Invalidate()
                    ' The loop runs on the UI thread, so DoEvents is what lets the progress form
                    ' repaint between contacts.
                    System.Windows.Forms.Application.DoEvents()

                    ' Errors are caught inside CreteActivitiesForContact, so one failing contact
                    ' shows a message and the loop moves on.
                    CreteActivitiesForContact(thisContact, UserNumber)

                    ' Round-robin index: with three selected users, contacts 1 to 5 get indices 0,
                    ' 1, 2, 0, 1. The count is re-read from the active tab's list each pass, and
                    ' with no selection it resets to 0 every time.
                    UserNumber = UserNumber + 1
                    Dim SelectedUserCount As Integer = lstUsers.SelectedItems.Count
                    If radSelectedUsersSeries.SelectedTab Is tbActivitySeries Then SelectedUserCount = lstUsersSeries.SelectedItems.Count
                    If UserNumber > SelectedUserCount - 1 Then UserNumber = 0
                Next
                frm.Close()
                MessageBox.Show(ActivityCreatedCount.ToString("n0") & " activities created.", "Activities", MessageBoxButtons.OK, MessageBoxIcon.Information)

            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error:uiBtnCreateNow", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Builds and saves activities for one contact from the active tab. The series tab makes one
    ''' activity per template item, and the other tab makes one activity from the form fields.
    ''' UserNumber picks the selected user whose calendar grantor may act as organizer. Failures are
    ''' shown and swallowed, so in a series the items saved before the failure stay saved and are
    ''' counted.
    ''' </summary>
    Private Sub CreteActivitiesForContact(ByVal Contact As Act.Framework.Contacts.Contact, ByVal UserNumber As Integer)
        Try
            Dim thisActivity As Act.Framework.Activities.ActivityTemplate = Nothing

            Dim uid As Guid = Nothing


            If radSelectedUsersSeries.SelectedTab Is tbActivitySeries Then
                ' The grantor is looked up from the selected user's ID; it becomes the organizer
                ' only in the ticked-checkbox branch below unless replaced by the record
                ' manager's.
                uid = lstUsersSeries.SelectedItems(UserNumber).ID
                Dim thisCalendarDelegateGrantor As Act.Framework.CalendarDelegates.CalendarDelegateGrantor = Me.HostFramework.CalendarDelegates.GetCalendarDelegateGrantorByAccessorId(uid)

                Dim thisSeries As Act.Framework.ActivitySeries.ActivitySeries = DirectCast(lstActivitySeries.SelectedItem, Act.Framework.ActivitySeries.ActivitySeries)

                ' All item start times are offsets from this one anchor, parsed from the anchor
                ' pickers' text.
                Dim myAnchor As DateTime = DateTime.Parse(dtStartDateAnchor.Text & " " & dtStartTimeAnchor.Text)

                For Each thisSeriesTemplate As Act.Framework.ActivitySeries.ActivitySeriesItem In thisSeries.Items
                    thisActivity = Me.HostFramework.Activities.CreateActivity(thisSeriesTemplate.Type)
                    thisActivity.IsTimeless = thisSeriesTemplate.IsTimeless
                    ' Only the no-weekends branch moves a day offset off weekends. Otherwise the
                    ' period converts the offset to days.
                    If thisSeriesTemplate.IsNoWeekends Then
                        ' With no weekends, only Day offsets use business days; Week and Month
                        ' still count 7 and 30 calendar days. E.g. anchor Friday 09:00, offset 1
                        ' day gives Monday 09:00, and a 30-minute duration ends at 09:30.
                        Select Case thisSeriesTemplate.AnchorOffsetPeriod
                            Case Act.Framework.ActivitySeries.AnchorOffsetPeriod.Day
                                thisActivity.StartTime = GetBusinessDays(myAnchor, thisSeriesTemplate.AnchorOffset)
                                thisActivity.EndTime = GetBusinessDays(myAnchor, thisSeriesTemplate.AnchorOffset).AddMinutes(thisSeriesTemplate.Duration)
                            Case Act.Framework.ActivitySeries.AnchorOffsetPeriod.Week
                                thisActivity.StartTime = myAnchor.AddDays(thisSeriesTemplate.AnchorOffset * 7)
                                thisActivity.EndTime = myAnchor.AddDays(thisSeriesTemplate.AnchorOffset * 7).AddMinutes(thisSeriesTemplate.Duration)
                            Case Act.Framework.ActivitySeries.AnchorOffsetPeriod.Month
                                thisActivity.StartTime = myAnchor.AddDays(thisSeriesTemplate.AnchorOffset * 30)
                                thisActivity.EndTime = myAnchor.AddDays(thisSeriesTemplate.AnchorOffset * 30).AddMinutes(thisSeriesTemplate.Duration)
                        End Select
                    Else
                        ' Months are a flat 30 days here: an offset of 2 weeks gives 14 days and 1
                        ' month gives 30 days from the anchor, with the time of day kept.
                        Dim OffsetDays As Double = thisSeriesTemplate.AnchorOffset
                        If thisSeriesTemplate.AnchorOffsetPeriod = Act.Framework.ActivitySeries.AnchorOffsetPeriod.Week Then OffsetDays = thisSeriesTemplate.AnchorOffset * 7
                        If thisSeriesTemplate.AnchorOffsetPeriod = Act.Framework.ActivitySeries.AnchorOffsetPeriod.Month Then OffsetDays = thisSeriesTemplate.AnchorOffset * 30
                        thisActivity.StartTime = myAnchor.AddDays(OffsetDays)
                        thisActivity.EndTime = myAnchor.AddDays(OffsetDays).AddMinutes(thisSeriesTemplate.Duration)
                    End If
                    ' Details and Location come from the form for every item; the remaining fields
                    ' are copied from the template item.
                    thisActivity.Details = txtDetails.Text
                    thisActivity.Location = txtLocation.Text
                    thisActivity.BannerColor = thisSeriesTemplate.BannerColor
                    thisActivity.Priority = thisSeriesTemplate.Priority
                    thisActivity.Regarding = thisSeriesTemplate.Regarding
                    ' Each activity is linked to this one contact only.
                    thisActivity.ActivityContacts = New Act.Framework.Activities.ActivityContactCollection(HostFramework.Contacts.GetContactAsContactList(Contact))

                    ' Organizer precedence: the contact's record manager if that radio is set,
                    ' else the selected user's grantor if the box is ticked, else the template
                    ' item's own organizer.
                    If RadContactRecordManagerSeries.Checked Then
                        Dim RecordManagerID As Guid = Contact.RecordManagerID

                        'create activity for record manager
                        thisCalendarDelegateGrantor = Me.HostFramework.CalendarDelegates.GetCalendarDelegateGrantorByAccessorId(RecordManagerID)
                        thisActivity.Organizer = thisCalendarDelegateGrantor
                    ElseIf chkSelecteduserisOrganizer.Checked Then
                        thisActivity.Organizer = thisCalendarDelegateGrantor
                    Else
                        thisActivity.Organizer = thisSeriesTemplate.Organizer
                    End If
                    thisActivity.IsAlarmed = thisSeriesTemplate.IsAlarmed
                    thisActivity.LeadMinutes = thisSeriesTemplate.LeadMinutes
                    thisActivity.Update()
                    ActivityCreatedCount = ActivityCreatedCount + 1
                Next


            Else
                ' Single-activity tab: the selected user's grantor is the organizer unless the
                ' record manager option replaces it.
                uid = lstUsers.SelectedItems(UserNumber).ID
                Dim thisCalendarDelegateGrantor As Act.Framework.CalendarDelegates.CalendarDelegateGrantor = Me.HostFramework.CalendarDelegates.GetCalendarDelegateGrantorByAccessorId(uid)

                ' The activity type comes from the type combo's selected item.
                thisActivity = Me.HostFramework.Activities.CreateActivity(cboTypes.SelectedItem)
                ' All-day activities start and end on the start date at midnight; the end pickers
                ' are disabled in this mode and ignored.
                If chkAllDayEvent.Checked Then
                    thisActivity.IsTimeless = True
                    thisActivity.StartTime = Date.Parse(dtStartDate.Text)
                    thisActivity.EndTime = Date.Parse(dtStartDate.Text)
                Else
                    thisActivity.IsTimeless = False
                    thisActivity.StartTime = DateTime.Parse(dtStartDate.Text & " " & dtStartTime.Text)
                    thisActivity.EndTime = DateTime.Parse(dtEndDate.Text & " " & dtEndTime.Text)
                End If

                ' Priority is taken from the combo's SelectedValue and cast to ActivityPriority.
                thisActivity.Priority = CType(cboPriorities.SelectedValue, Act.Framework.Activities.ActivityPriority)
                thisActivity.Details = txtDetails.Text
                thisActivity.Regarding = txtRegarding.Text
                thisActivity.Location = txtLocation.Text
                thisActivity.UseAllDayBanner = chkAllDayEvent.Checked
                thisActivity.ActivityContacts = New Act.Framework.Activities.ActivityContactCollection(HostFramework.Contacts.GetContactAsContactList(Contact))
                ' The record manager radio wins over the user list for the organizer.
                If RadContactRecordManager.Checked Then
                    Dim RecordManagerID As Guid = Contact.RecordManagerID

                    'create activity for record manager
                    thisCalendarDelegateGrantor = Me.HostFramework.CalendarDelegates.GetCalendarDelegateGrantorByAccessorId(RecordManagerID)
                    thisActivity.Organizer = thisCalendarDelegateGrantor
                Else
                    thisActivity.Organizer = thisCalendarDelegateGrantor
                End If

                ' Single activities are always saved without an alarm, unlike series items, which
                ' copy the template's alarm settings.
                thisActivity.IsAlarmed = False
                thisActivity.Update()
                ActivityCreatedCount = ActivityCreatedCount + 1
            End If



        Catch ex As Exception
            MessageBox.Show(ex.Message, "CreteActivitiesForContact", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try
    End Sub

    Private Sub chkAllDayEvent_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAllDayEvent.CheckedChanged
        Try
            ' Only the start date matters for an all-day event, so the other pickers are locked to
            ' match.
            dtStartTime.Enabled = Not chkAllDayEvent.Checked
            dtEndDate.Enabled = Not chkAllDayEvent.Checked
            dtEndTime.Enabled = Not chkAllDayEvent.Checked
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error:chkAllDayEvent", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


    ''' <summary>
    ''' Switching tabs changes the create button's wording, so the labels are rebuilt.
    ''' </summary>
    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radSelectedUsersSeries.SelectedIndexChanged
        PopulateUILabels()
    End Sub


    ''' <summary>
    ''' Moves StartDate forward by working days, keeping its time of day. A weekend start uses up
    ''' one day of the count. Inside the loop Sunday jumps 2 and Saturday 3 (both to Tuesday), and
    ''' weekdays move 1. A weekend result is then pushed to Monday. E.g. Friday with 1 lands on
    ''' Saturday and becomes Monday; Friday with 3 goes Saturday, Tuesday, Wednesday. Zero or
    ''' negative counts skip the loop and only move a weekend date to Monday.
    ''' </summary>
    Private Function GetBusinessDays(ByVal StartDate As System.DateTime, ByVal NumberOfBusinessDays As Integer) As System.DateTime
        Try
            If StartDate.DayOfWeek = DayOfWeek.Saturday Or StartDate.DayOfWeek = DayOfWeek.Sunday Then
                NumberOfBusinessDays -= 1
            End If
            For intDays As Integer = 1 To NumberOfBusinessDays
                Select Case StartDate.DayOfWeek
                    Case DayOfWeek.Sunday
                        StartDate = StartDate.AddDays(2)
                    Case DayOfWeek.Monday, DayOfWeek.Tuesday, DayOfWeek.Wednesday, DayOfWeek.Thursday, DayOfWeek.Friday
                        StartDate = StartDate.AddDays(1)
                    Case DayOfWeek.Saturday
                        StartDate = StartDate.AddDays(3)
                End Select
            Next
            If StartDate.DayOfWeek = DayOfWeek.Saturday Then
                StartDate = StartDate.AddDays(2)
            ElseIf StartDate.DayOfWeek = DayOfWeek.Sunday Then
                StartDate = StartDate.AddDays(1)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error:GetBusinessDays", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        ' After an error the date is returned as far as it had moved.
        Return StartDate
    End Function

    Private Sub chkSelecteduserisOrganizer_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSelecteduserisOrganizer.CheckedChanged
        ' The series user list is usable only when selected users act as organizers.
        lstUsersSeries.Enabled = chkSelecteduserisOrganizer.Checked
    End Sub

    Private Sub radSelectedUsers_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radSelectedUsers.CheckedChanged
        ' The user list and the split option apply only when selected users are the organizers.
        lstUsers.Enabled = radSelectedUsers.Checked
        uiChkSplit.Enabled = radSelectedUsers.Checked
    End Sub

#End Region


End Class
