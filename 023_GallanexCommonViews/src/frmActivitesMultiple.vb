' Runs a form that creates activities for contacts, either as one single activity or as every item
' of a saved activity series. Both constructors fill the lists and defaults through PopulateUI.
' The two create buttons first check the inputs and then call CreteActivitiesForContact, once for
' the current contact or once for each contact in the current list. CreteActivitiesForContact
' reads the selected tab and controls to build and save each activity, and it adds to
' ActivityCreatedCount, which the caller resets before the run and reports after it.
' GetBusinessDays moves series dates that must avoid weekends.
Imports Act.Framework
Imports Act.Framework.ActivitySeries
Imports Act.Framework.Activities
Imports Act.Framework.CalendarDelegates
Imports Act.Framework.Contacts
Imports Act.Framework.Lookups

Public NotInheritable Class frmActivitesMultiple

    Private HostApplication As Act.UI.ActApplication
    Private HostFramework As Act.Framework.ActFramework
    ''' <summary>
    ''' Running total of saved activities, shared by the create handlers and
    ''' CreteActivitiesForContact; each create run resets it to 0 before it starts, so the final
    ''' message counts only that run.
    ''' </summary>
    Private ActivityCreatedCount As Integer = 0

    Public Sub New(ByVal HostApplication As Act.UI.ActApplication, _
                   ByVal HostFramework As Act.Framework.ActFramework, _
                   ByVal seriesname As String, _
                   ByVal anchorDate As DateTime)

        ' This call is required by the designer.
        InitializeComponent()

        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework

        Try

            ' PopulateUI must run first, because it binds lstActivitySeries, and the loop below
            ' searches that binding; it also sets the 9:00 anchor that the next two lines replace.
            PopulateUI()

            Me.dtStartDateAnchor.Value = anchorDate
            ' The anchor time becomes anchorDate plus 8 hours, so a midnight anchorDate gives an
            ' 8:00 start instead of PopulateUI's 9:00.
            Me.dtStartTimeAnchor.Value = anchorDate.AddHours(8)

            ' Selects the template whose Name equals seriesname; the loop does not stop at a
            ' match, so if several templates share the name the last one stays selected, and with
            ' no match the default selection stays.
            For Each AS1 As ActivitySeries In Me.lstActivitySeries.DataSource
                If AS1.Name = seriesname Then
                    Me.lstActivitySeries.SelectedItem = AS1
                End If
            Next

            ' Hides the lookup and bulk-create controls, so this form can only create for the
            ' current contact through uiBtnCreate.
            Me.uiBtnChangeLookup.Visible = False
            Me.lblCreate1.Visible = False
            Me.uiBtnCreateNow.Visible = False

        Catch ex As Exception

            MessageBox.Show(ex.Message, "Error:frmAboutBox:New", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

    End Sub

    Public Sub New(ByVal HostApplication As Act.UI.ActApplication, _
                   ByVal HostFramework As Act.Framework.ActFramework)

        ' This call is required by the designer.
        InitializeComponent()

        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework

        Try
            PopulateUI()
        Catch ex As Exception

            MessageBox.Show(ex.Message, "Error:frmAboutBox:New", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

    End Sub

    Private Sub PopulateUI()
        Try

            ' Both user lists bind to the same Users collection; lstUsers is for single activities
            ' and lstUsersSeries for series.
            Me.lstUsers.DataSource = Me.HostFramework.Users.Users
            Me.lstUsersSeries.DataSource = Me.HostFramework.Users.Users
            Me.lstUsers.DisplayMember = "DisplayName"
            Me.lstUsersSeries.DisplayMember = "DisplayName"

            Me.cboTypes.DataSource = Me.HostFramework.Activities.GetActivityTypes(False)
            Me.cboPriorities.DataSource = Me.HostFramework.Activities.GetActivityPriorities(True)

            ' The single-activity defaults are tomorrow from 9:00 to 9:30, and the series anchor
            ' is today at 9:00.
            Me.dtStartDate.Value = Now.Date.AddDays(1)
            Me.dtStartTime.Value = Now.Date.AddDays(1).AddHours(9)
            Me.dtEndDate.Value = Now.Date.AddDays(1)
            Me.dtEndTime.Value = Now.Date.AddDays(1).AddHours(9).AddMinutes(30)

            Me.dtStartDateAnchor.Value = Now.Date
            Me.dtStartTimeAnchor.Value = Now.Date.AddHours(9)

            ' Fills the labels before the series templates are bound; PopulateUILabels reads only
            ' the tab, the contact list and the current contact.
            PopulateUILabels()

            ' load the activiry series templates
            Me.lstActivitySeries.DataSource = HostFramework.ActivitySeries.GetActivitySeriesTemplates
            Me.lstActivitySeries.DisplayMember = "Name"

        Catch ex As Exception

            MessageBox.Show(ex.Message, "Error:PopulateUI", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try
    End Sub

    Private Sub PopulateUILabels()
        Try

            ' The two branches differ only in the button text ("Series" or "Activities"); both
            ' show the count of the current contact list, with thousands separators from the "n0"
            ' format.
            If Me.radSelectedUsersSeries.SelectedTab Is Me.tbActivitySeries Then
                Me.lblCreate1.Text = Me.HostApplication.ApplicationState.CurrentContactList.Count.ToString("n0") & " contacts selected"
                Me.uiBtnCreateNow.Text = "Create " & Me.HostApplication.ApplicationState.CurrentContactList.Count.ToString("n0") & " Series Now"
            Else
                Me.lblCreate1.Text = Me.HostApplication.ApplicationState.CurrentContactList.Count.ToString("n0") & " contacts selected"
                Me.uiBtnCreateNow.Text = "Create " & Me.HostApplication.ApplicationState.CurrentContactList.Count.ToString("n0") & " Activities Now"
            End If

            ' A VB string compared with Nothing is treated as empty, so an empty FullName also
            ' keeps "Unknown"; a company is appended in brackets, so a contact with only a company
            ' shows "Unknown [ Company ] ".
            Dim contactname As String = "Unknown"
            If Me.HostApplication.ApplicationState.CurrentContact.FullName <> Nothing Then contactname = Me.HostApplication.ApplicationState.CurrentContact.FullName
            If Me.HostApplication.ApplicationState.CurrentContact.Company <> Nothing Then contactname = contactname & " [ " & Me.HostApplication.ApplicationState.CurrentContact.Company & " ] "

            Me.lblCurrentContact.Text = contactname


        Catch ex As Exception

            MessageBox.Show(ex.Message, "Error:PopulateUILabels", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try
    End Sub

    Private Sub uiBtnChangeLookup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnChangeLookup.Click
        Try
            ' A simple query opens the advanced query dialog with no criteria; any other query is
            ' cast to ContactLookup so that its criteria can preload the dialog.
            If TypeOf Me.HostApplication.ApplicationState.CurrentContactQuery Is Act.UI.UILookupManager.SimpleContactQuery Then
                Me.HostApplication.UILookupManager.ShowAdvancedQuery(Nothing)
            Else
                Dim CL As ContactLookup = CType(Me.HostApplication.ApplicationState.CurrentContactQuery, ContactLookup)
                Me.HostApplication.UILookupManager.ShowAdvancedQuery(CType(CL, ContactLookup).GetLookupCriteria)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error:uiBtnChangeLookup", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Runs in Finally, so the counts and contact name are refreshed after the dialog even
            ' when opening it failed.
            PopulateUILabels()
        End Try
    End Sub
    Private Sub uiChkSplit_CheckedChanged(sender As Object, e As EventArgs) Handles uiChkSplit.CheckedChanged
        Try
            ' MultiSimple lets several users be selected; uiBtnCreateNow then spreads the contacts
            ' over them in turn, while One limits every activity to a single user.
            If Me.uiChkSplit.Checked Then
                Me.lstUsers.SelectionMode = SelectionMode.MultiSimple
            Else
                Me.lstUsers.SelectionMode = SelectionMode.One
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error:uiChkSplit", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub uiBtnCreateCurrent_Click(sender As Object, e As EventArgs) Handles uiBtnCreate.Click
        Try
            ' Same validation as uiBtnCreateNow: the single tab needs a user and, unless the event
            ' is all day, an end strictly after the start; equal times are rejected too.
            If Me.radSelectedUsersSeries.SelectedTab Is Me.tbSingleActivity Then
                If Me.lstUsers.SelectedItems.Count < 1 Then
                    MessageBox.Show("You need to select at least one user!", "No user selected", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Return

                ElseIf Not Me.chkAllDayEvent.Checked Then
                    ' The dates are rebuilt by joining the date and time controls' text and
                    ' parsing it, so the parse depends on the controls' format matching the
                    ' current culture.
                    If DateTime.Parse(Me.dtEndDate.Text & " " & Me.dtEndTime.Text) <= DateTime.Parse(Me.dtStartDate.Text & " " & Me.dtStartTime.Text) Then
                        MessageBox.Show("End date can not be before start date!", "Date range", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Return
                    End If

                End If
            Else
                ' On the series tab a user is required only when "selected users" and "selected
                ' user is organizer" are both checked.
                If radSelectedUsers.Checked Then
                    If chkSelecteduserisOrganizer.Checked Then
                        If Me.lstUsersSeries.SelectedItems.Count < 1 Then
                            MessageBox.Show("You need to select at least one user!", "No user selected", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Return
                        End If
                    End If
                End If
            End If

            Cursor.Current = Cursors.WaitCursor

            ActivityCreatedCount = 0
            ' Creates only for the current contact, with user index 0, so the first selected user
            ' is used; on the series tab this makes one activity per series item.
            Me.CreteActivitiesForContact(Me.HostApplication.ApplicationState.CurrentContact, 0)

            MessageBox.Show(ActivityCreatedCount.ToString("n0") & " activities created.", "Activities", MessageBoxButtons.OK, MessageBoxIcon.Information)

            Me.Close()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error:uiBtnCreateCurrent", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub uiBtnCreateNow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnCreateNow.Click
        Try
            ' chek for events
            If Me.radSelectedUsersSeries.SelectedTab Is Me.tbSingleActivity Then
                If Me.lstUsers.SelectedItems.Count < 1 Then
                    MessageBox.Show("You need to select at least one user!", "No user selected", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Return
                ElseIf Not Me.chkAllDayEvent.Checked Then
                    If DateTime.Parse(Me.dtEndDate.Text & " " & Me.dtEndTime.Text) <= DateTime.Parse(Me.dtStartDate.Text & " " & Me.dtStartTime.Text) Then
                        MessageBox.Show("End date can not be before start date!", "Date range", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Return
                    End If
                End If
            Else
                If radSelectedUsers.Checked Then
                    If chkSelecteduserisOrganizer.Checked Then
                        If Me.lstUsersSeries.SelectedItems.Count < 1 Then
                            MessageBox.Show("You need to select at least one user!", "No user selected", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Return
                        End If
                    End If
                End If
            End If

            ' ask users
            Dim message As String = String.Empty


            ' The first number is the contact count and the second is the contact or user count,
            ' depending on the record-manager option.
            If Me.radSelectedUsersSeries.SelectedTab Is Me.tbSingleActivity Then
                If Me.RadContactRecordManager.Checked Then
                    message = "Create " & Me.HostApplication.ApplicationState.CurrentContactList.Count.ToString("n0") & " activities for " & Me.HostApplication.ApplicationState.CurrentContactList.Count.ToString & " selected contacts?"
                Else
                    message = "Create " & Me.HostApplication.ApplicationState.CurrentContactList.Count.ToString("n0") & " activities for " & lstUsers.SelectedItems.Count.ToString & " selected users?"
                End If
            Else
                If Me.RadContactRecordManager.Checked Then
                    message = "Create " & Me.HostApplication.ApplicationState.CurrentContactList.Count.ToString("n0") & " activities series for " & Me.HostApplication.ApplicationState.CurrentContactList.Count.ToString & " selected contacts?"
                Else
                    message = "Create " & Me.HostApplication.ApplicationState.CurrentContactList.Count.ToString("n0") & " activities series for " & lstUsersSeries.SelectedItems.Count.ToString & " selected users?"
                End If
            End If

            ' Button2 is the default, so pressing Enter answers No and creates nothing.
            If MessageBox.Show(message, "Gallanex", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then

                ' progress bar
                Dim progressbar As New Gallanex.Common.Utilities.frmProgressBar
                progressbar.Text = "Creating activities"
                progressbar.Visible = True
                progressbar.ProgressBar1.Value = 0
                ' The bar's maximum is the number of contacts, and the bar advances once per
                ' contact before that contact is processed.
                progressbar.ProgressBar1.Maximum = Me.HostApplication.ApplicationState.CurrentContactList.Count
                progressbar.Show()
                progressbar.Refresh()

                Cursor.Current = Cursors.WaitCursor

                Dim userCount As Integer = 0

                ActivityCreatedCount = 0

                For Each CO1 As Contact In CType(Me.HostApplication.ApplicationState.CurrentContactList, Act.Shared.Collections.DataList)

                    progressbar.ProgressBar1.PerformStep()
                    progressbar.ProgressBar1.Invalidate()
                    ' DoEvents lets the progress form repaint during the long loop on the UI
                    ' thread.
                    Application.DoEvents()

                    ' userCount picks which selected user serves this contact, and it cycles: with
                    ' 3 selected users and 5 contacts the indexes used are 0,1,2,0,1.
                    Me.CreteActivitiesForContact(CO1, userCount)
                    userCount = userCount + 1
                    Dim selectedUserCount As Integer = lstUsers.SelectedItems.Count
                    If Me.radSelectedUsersSeries.SelectedTab Is Me.tbActivitySeries Then selectedUserCount = lstUsersSeries.SelectedItems.Count
                    ' The wrap limit is taken from the list that belongs to the active tab; with
                    ' one selected user the index stays at 0.
                    If userCount > selectedUserCount - 1 Then
                        userCount = 0
                    End If

                Next

                progressbar.Close()
                MessageBox.Show(ActivityCreatedCount.ToString("n0") & " activities created.", "Activities", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Me.Close()

            End If


        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error:uiBtnCreateNow", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub
    ''' <summary>
    ''' Builds and saves the activities for one contact, where UserNumber indexes the selected items
    ''' of the active tab's user list. Errors are shown and caught here, so a failure stops only
    ''' this contact's remaining items, and the caller's loop goes on to the next contact.
    ''' </summary>
    Private Sub CreteActivitiesForContact(ByVal Contact As Contact, ByVal UserNumber As Integer)
        Try

            Dim AN As ActivityTemplate = Nothing
            Dim userid As Guid = Nothing
            Dim organizer As CalendarDelegateGrantor

            If Me.radSelectedUsersSeries.SelectedTab Is Me.tbActivitySeries Then
                userid = Me.lstUsersSeries.SelectedItems.Item(UserNumber).ID
                ' This organizer, taken from the selected user, is used only when "selected user
                ' is organizer" is checked and the record-manager option is not.
                organizer = HostFramework.CalendarDelegates.GetCalendarDelegateGrantorByAccessorId(userid)

                Dim AS1 As ActivitySeries = CType(Me.lstActivitySeries.SelectedItem, ActivitySeries)
                ' Every item's times are offsets from this one parsed anchor, so all items in a
                ' series share the same base date and time.
                Dim Anchor As DateTime = DateTime.Parse(Me.dtStartDateAnchor.Text & " " & Me.dtStartTimeAnchor.Text)

                For Each ASI As ActivitySeriesItem In AS1.Items

                    AN = Me.HostFramework.Activities.CreateActivity(ASI.Type)

                    AN.IsTimeless = ASI.IsTimeless

                    ' Only Days offsets skip weekends, through GetBusinessDays; Weeks are 7
                    ' calendar days and Months 30, so those can still land on a weekend. A period
                    ' matching none of the cases leaves the times unset here.
                    If ASI.IsNoWeekends Then

                        Select Case ASI.AnchorOffsetPeriod

                            Case AnchorOffsetPeriod.Days
                                AN.StartTime = GetBusinessDays(Anchor, ASI.AnchorOffset)
                                ' The end time is the start plus the item's Duration in minutes;
                                ' GetBusinessDays is called again, which gives the same start.
                                AN.EndTime = GetBusinessDays(Anchor, ASI.AnchorOffset).AddMinutes(ASI.Duration)

                            Case AnchorOffsetPeriod.Weeks
                                AN.StartTime = Anchor.AddDays(ASI.AnchorOffset * 7)
                                AN.EndTime = Anchor.AddDays(ASI.AnchorOffset * 7).AddMinutes(ASI.Duration)

                            Case AnchorOffsetPeriod.Months
                                AN.StartTime = Anchor.AddDays(ASI.AnchorOffset * 30)
                                AN.EndTime = Anchor.AddDays(ASI.AnchorOffset * 30).AddMinutes(ASI.Duration)

                        End Select

                    Else

                        ' Here weekends are allowed, and the period converts the offset to days.
                        Dim offsetDays As Double = ASI.AnchorOffset
                        ' With weekends allowed, an offset of 2 Weeks is 14 days and 1 Month is 30
                        ' days; any other period uses the offset as days.
                        If ASI.AnchorOffsetPeriod = AnchorOffsetPeriod.Weeks Then offsetDays = ASI.AnchorOffset * 7
                        If ASI.AnchorOffsetPeriod = AnchorOffsetPeriod.Months Then offsetDays = ASI.AnchorOffset * 30
                        AN.StartTime = Anchor.AddDays(offsetDays)
                        AN.EndTime = Anchor.AddDays(offsetDays).AddMinutes(ASI.Duration)

                    End If

                    AN.Details = Me.txtDetails.Text
                    AN.Location = Me.txtLocation.Text
                    AN.BannerColor = ASI.BannerColor
                    AN.Priority = ASI.Priority
                    AN.Regarding = ASI.Regarding

                    ' Each activity is linked to just this one contact.
                    AN.ActivityContacts = New ActivityContactCollection(HostFramework.Contacts.GetContactAsContactList(Contact))

                    ' Organizer priority is the contact's record manager if that option is chosen,
                    ' then the selected user if its checkbox is ticked, and otherwise the
                    ' organizer stored on the series item.
                    If Me.RadContactRecordManagerSeries.Checked Then
                        organizer = HostFramework.CalendarDelegates.GetCalendarDelegateGrantorByAccessorId(Contact.RecordManagerID)
                        AN.Organizer = organizer
                    Else
                        If chkSelecteduserisOrganizer.Checked Then
                            AN.Organizer = organizer
                        Else
                            AN.Organizer = ASI.Organizer
                        End If

                    End If


                    AN.IsAlarmed = ASI.IsAlarmed
                    AN.LeadMinutes = ASI.LeadMinutes

                    ' The count grows only after Update returns, so an item that throws is not
                    ' counted.
                    AN.Update()

                    ActivityCreatedCount += 1

                Next

            Else

                ' Single-activity mode makes exactly one activity for each call.
                userid = Me.lstUsers.SelectedItems.Item(UserNumber).ID
                organizer = HostFramework.CalendarDelegates.GetCalendarDelegateGrantorByAccessorId(userid)


                AN = Me.HostFramework.Activities.CreateActivity(Me.cboTypes.SelectedItem)

                ' An all-day event uses the start date for both ends and ignores the time and end
                ' controls, which chkAllDayEvent_CheckedChanged disables.
                If Me.chkAllDayEvent.Checked Then
                    AN.IsTimeless = True
                    AN.StartTime = DateTime.Parse(Me.dtStartDate.Text)
                    AN.EndTime = DateTime.Parse(Me.dtStartDate.Text)
                Else
                    AN.IsTimeless = False
                    AN.StartTime = DateTime.Parse((Me.dtStartDate.Text & " " & Me.dtStartTime.Text))
                    AN.EndTime = DateTime.Parse((Me.dtEndDate.Text & " " & Me.dtEndTime.Text))
                End If

                AN.Priority = CType(Me.cboPriorities.SelectedValue, ActivityPriority)
                AN.Details = Me.txtDetails.Text
                AN.Regarding = Me.txtRegarding.Text
                AN.Location = Me.txtLocation.Text
                AN.UseAllDayBanner = Me.chkAllDayEvent.Checked

                AN.ActivityContacts = New ActivityContactCollection(HostFramework.Contacts.GetContactAsContactList(Contact))

                ' Uses the contact's record manager as organizer, or else the selected user found
                ' above.
                If Me.RadContactRecordManager.Checked Then
                    organizer = HostFramework.CalendarDelegates.GetCalendarDelegateGrantorByAccessorId(Contact.RecordManagerID)
                    AN.Organizer = organizer
                Else
                    AN.Organizer = organizer
                End If

                AN.IsAlarmed = False
                AN.Update()

                ActivityCreatedCount += 1

            End If


        Catch ex As Exception
            MessageBox.Show(ex.Message, "CreteActivitiesForContact", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Private Sub chkAllDayEvent_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAllDayEvent.CheckedChanged
        Try
            ' Only the start date stays editable for an all-day event, matching how
            ' CreteActivitiesForContact builds timeless activities.
            Me.dtStartTime.Enabled = Not Me.chkAllDayEvent.Checked
            Me.dtEndDate.Enabled = Not Me.chkAllDayEvent.Checked
            Me.dtEndTime.Enabled = Not Me.chkAllDayEvent.Checked
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error:chkAllDayEvent", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Private Sub TabControl1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles radSelectedUsersSeries.SelectedIndexChanged
        ' Refreshes the create button text so that it says "Series" or "Activities" for the new
        ' tab.
        PopulateUILabels()
    End Sub

    ''' <summary>
    ''' Moves StartDate forward by the given number of weekdays and never returns a Saturday or
    ''' Sunday. Starting Friday with 1 day: Friday becomes Saturday, and the final step moves it to
    ''' Monday. Starting Saturday with 2 days: the count drops to 1, and Saturday jumps 3 days to
    ''' Tuesday.
    ''' </summary>
    Private Function GetBusinessDays(ByVal StartDate As DateTime, ByVal NumberOfBusinessDays As Integer) As DateTime
        Try

            ' A weekend start uses one fewer step, because the first jump from Saturday or Sunday
            ' already reaches past Monday.
            If StartDate.DayOfWeek = DayOfWeek.Saturday Or StartDate.DayOfWeek = DayOfWeek.Sunday Then
                NumberOfBusinessDays = NumberOfBusinessDays - 1
            End If

            Dim i As Integer = 0
            ' With a count of 0 or below the loop does not run, so the result is the start itself,
            ' moved off a weekend by the line after the loop.
            For i = 1 To NumberOfBusinessDays
                Select Case StartDate.DayOfWeek
                    Case DayOfWeek.Sunday
                        StartDate = StartDate.AddDays(2)
                    ' DayOfWeek values run from Sunday 0 to Saturday 6, so this range covers
                    ' Monday to Friday.
                    Case DayOfWeek.Monday To DayOfWeek.Friday
                        StartDate = StartDate.AddDays(1)
                    Case DayOfWeek.Saturday
                        StartDate = StartDate.AddDays(3)
                End Select
            Next

            ' Weekday steps can land on Saturday, for example from Friday, and that day moves to
            ' Monday.
            If StartDate.DayOfWeek = DayOfWeek.Saturday Then StartDate = StartDate.AddDays(2) Else If StartDate.DayOfWeek = DayOfWeek.Sunday Then StartDate = StartDate.AddDays(1)

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error:GetBusinessDays", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Return StartDate
    End Function

    Private Sub chkSelecteduserisOrganizer_CheckedChanged(sender As Object, e As EventArgs) Handles chkSelecteduserisOrganizer.CheckedChanged
        ' The series user list can be edited only when a selected user is meant to be the
        ' organizer.
        Me.lstUsersSeries.Enabled = Me.chkSelecteduserisOrganizer.Checked
    End Sub

    Private Sub radSelectedUsers_CheckedChanged(sender As Object, e As EventArgs) Handles radSelectedUsers.CheckedChanged
        ' The user list and the split option are enabled only when activities go to selected
        ' users.
        Me.lstUsers.Enabled = Me.radSelectedUsers.Checked
        Me.uiChkSplit.Enabled = Me.radSelectedUsers.Checked
    End Sub

    Private Sub RadioButton1_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton1.CheckedChanged
        ' CheckedChanged fires on both checking and unchecking, so this enables the series user
        ' list whenever RadioButton1 changes.
        lstUsersSeries.Enabled = True
    End Sub

    Private Sub RadContactRecordManagerSeries_CheckedChanged(sender As Object, e As EventArgs) Handles RadContactRecordManagerSeries.CheckedChanged
        ' Like the handler above, this fires on either change and disables the series user list,
        ' because the record-manager option takes the organizer from each contact.
        lstUsersSeries.Enabled = False
    End Sub
End Class
