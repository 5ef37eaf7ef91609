' Creates one activity per contact in the host application's current contact list, with organizers
' taken in turn from the users selected in the list box. The constructor stores the host objects
' and then fills the controls, so every handler can rely on both host fields being set. The lookup
' button changes the current contact list and then refreshes the count labels. The create button
' validates the input, asks for confirmation and then walks the contacts while a progress form is
' shown. The two check boxes only switch how the user list selects and which date and time pickers
' are enabled.
Imports Act.Framework.Contacts
Imports Act.Shared.Collections
Imports Gallanex.Common.Classes
Imports Act.Framework.CalendarDelegates
Imports Act.Framework
Imports Act.Framework.Users
Imports Gallanex.Common.Utilities
Imports Act.UI
Imports Gallanex.Common.Web
Imports Act.Framework.Activities
Imports Act.Framework.Lookups

Public NotInheritable Class frmActivitesMultiple

    Private HostApplication As ActApplication
    Private HostFramework As ActFramework

    Public Sub New(ByVal HostApplication As ActApplication, ByVal HostFramework As ActFramework)
        InitializeComponent()
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework

        PopulateUI()

    End Sub

    Private Sub PopulateUI()
        Try

            Dim objusr As User

            ' The list holds the User objects themselves, and the create handler later reads each
            ' selected item's ID.
            For Each objusr In HostFramework.Users.Users
                lstUsers.Items.Add(objusr)
            Next

            cboTypes.DataSource = HostFramework.Activities.GetActivityTypes(False)
            cboPriorities.DataSource = HostFramework.Activities.GetActivityPriorities(True)

            ' Defaults to a one-hour slot tomorrow. If today is the 10th, the start is the 11th at
            ' 08:00 and the end is the 11th at 09:00.
            dtStartDate.Value = Now.Date.AddDays(1)
            dtStartTime.Value = Now.Date.AddDays(1).AddHours(8)

            dtEndDate.Value = Now.Date.AddDays(1)
            dtEndTime.Value = Now.Date.AddDays(1).AddHours(9)

            PopulateUILabels()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub PopulateUILabels()
        Try
            ' The "n0" format groups thousands with no decimals, so 1234 contacts show as "1,234"
            ' in a culture that uses commas.
            lblCreate1.Text = HostApplication.ApplicationState.CurrentContactList.Count.ToString("n0") & " contacts selected"
            uiBtnCreateNow.Text = "Create " & HostApplication.ApplicationState.CurrentContactList.Count.ToString("n0") & " Activities Now"
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub uiBtnChangeLookup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnChangeLookup.Click
        Try
            ' A simple query has no lookup criteria to pass on, so Nothing is passed. Otherwise
            ' the current advanced criteria are passed so the query starts from them.
            If TypeOf (HostApplication.ApplicationState.CurrentContactQuery) Is UI.UILookupManager.SimpleContactQuery = True Then
                HostApplication.UILookupManager.ShowAdvancedQuery(Nothing)
            Else
                Dim AdvancedContactLookup As ContactLookup = HostApplication.ApplicationState.CurrentContactQuery
                HostApplication.UILookupManager.ShowAdvancedQuery(AdvancedContactLookup.GetLookupCriteria)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Runs even when the lookup fails, so the labels always match whatever contact list is
            ' current afterwards.
            PopulateUILabels()
        End Try
    End Sub

    Private Sub uiChkSplit_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiChkSplit.CheckedChanged
        If uiChkSplit.Checked = True Then
            ' Several users can be selected only when splitting is on. With it off, every activity
            ' goes to the single selected user.
            lstUsers.SelectionMode = SelectionMode.MultiSimple
        Else
            lstUsers.SelectionMode = SelectionMode.One
        End If
    End Sub

    Private Sub uiBtnCreateNow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnCreateNow.Click
        Try

            ' The loop indexes SelectedItems from position 0, so at least one selection is
            ' required.
            If lstUsers.SelectedItems.Count < 1 Then
                MessageBox.Show("You need to select at least one user!", "No user selected", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            If chkAllDayEvent.Checked = False Then
                ' The check uses <=, so an end equal to the start is rejected too. It is skipped
                ' for all-day events because their end fields are not used.
                If DateTime.Parse(dtEndDate.Text & " " & dtEndTime.Text) <= DateTime.Parse(dtStartDate.Text & " " & dtStartTime.Text) Then
                    MessageBox.Show("End date can not be before start date!", "Date range", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
            End If

            If MessageBox.Show("Create " & HostApplication.ApplicationState.CurrentContactList.Count.ToString("n0") & _
                               " activities for " & lstUsers.SelectedItems.Count.ToString() & " selected users?", _
                               "Scheduler", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then

                ' The Using block disposes the progress form even if creating an activity throws.
                Using f1 As New frmProgressBar
                    f1.Text = "Creating activities"
                    f1.Visible = True

                    f1.ProgressBar1.Value = 0
                    f1.ProgressBar1.Maximum = HostApplication.ApplicationState.CurrentContactList.Count

                    f1.Show()
                    f1.Refresh()

                    Dim i As Integer = 0
                    Dim Activity As ActivityTemplate = Nothing
                    Dim c As Contact
                    Dim user As CalendarDelegateGrantor

                    For Each c In HostApplication.ApplicationState.CurrentContactList
                        f1.ProgressBar1.PerformStep()
                        f1.ProgressBar1.Invalidate()
                        ' Lets the progress form repaint while the loop runs on the UI thread.
                        Application.DoEvents()

                        Dim ContactID As Guid = Nothing
                        ContactID = lstUsers.SelectedItems(i).ID
                        ' The selected user's ID is used as the accessor ID to find the calendar
                        ' delegate grantor, which becomes the organizer.
                        user = HostFramework.CalendarDelegates.GetCalendarDelegateGrantorByAccessorId(ContactID)

                        Activity = HostFramework.Activities.CreateActivity(cboTypes.SelectedItem)

                        ' For an all-day event the start and end both come from the start date,
                        ' matching the fields that are disabled when the box is checked.
                        If chkAllDayEvent.Checked Then
                            Activity.IsTimeless = True
                            Activity.StartTime = DateTime.Parse(dtStartDate.Text)
                            Activity.EndTime = DateTime.Parse(dtStartDate.Text)
                        Else
                            Activity.IsTimeless = False
                            Activity.StartTime = DateTime.Parse(dtStartDate.Text & " " & dtStartTime.Text)
                            Activity.EndTime = DateTime.Parse(dtEndDate.Text & " " & dtEndTime.Text)
                        End If

                        Activity.Priority = cboPriorities.SelectedValue
                        Activity.Details = txtDetails.Text
                        Activity.Regarding = txtRegarding.Text
                        Activity.Location = txtLocation.Text


                        Activity.UseAllDayBanner = chkUseBanner.Checked

                        ' Each activity is linked to exactly one contact, the current one.
                        Activity.ActivityContacts = New ActivityContactCollection(HostFramework.Contacts.GetContactAsContactList(c))
                        Activity.Organizer = user

                        Activity.IsAlarmed = False

                        ' Each activity is saved as soon as it is built. If an error occurs
                        ' midway, the earlier activities stay saved and the catch block shows the
                        ' message.
                        Activity.Update()

                        i += 1

                        ' This wraps the user index. With 3 selected users, contacts 1 to 5 get
                        ' users 0, 1, 2, 0 and 1.
                        If i > lstUsers.SelectedItems.Count - 1 Then i = 0

                    Next

                    f1.Close()
                End Using

                MessageBox.Show(HostApplication.ApplicationState.CurrentContactList.Count.ToString("n0") & " activities created.", "Activities", MessageBoxButtons.OK, MessageBoxIcon.Information)

            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub chkAllDayEvent_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkAllDayEvent.CheckedChanged
        Try
            ' The end date is disabled as well, because all-day activities take both their start
            ' and end from the start date.
            dtStartTime.Enabled = Not chkAllDayEvent.Checked
            dtEndDate.Enabled = Not chkAllDayEvent.Checked
            dtEndTime.Enabled = Not chkAllDayEvent.Checked
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
End Class
