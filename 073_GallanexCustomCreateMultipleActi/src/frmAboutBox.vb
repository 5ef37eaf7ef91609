''' <summary>
''' Collects settings for new activities and, on confirmation, creates one activity for every
''' contact in the host application's current contact list, spreading ownership across the chosen
''' users. The constructor stores the host application and framework objects, which every other
''' method reads, then sets the title and labels from SDKExample.AssemblyInfo and calls PopulateUI
''' to fill the lists and default times. PopulateUILabels shows the current contact count and runs
''' again after the lookup changes. uiBtnCreateNow_Click validates the input, asks for confirmation,
''' then loops over the contacts with a progress form, giving each activity one contact and the next
''' owner in turn.
''' </summary>
Public NotInheritable Class frmAboutBox
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' The host objects must be assigned before PopulateUI runs, because it reads users, activity
    ''' types and the contact list through them.
    ''' </summary>
    Sub New(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework)

        InitializeComponent()

        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework

        ' Set the title of the form.
        Dim ApplicationTitle As String
        ' Falls back to the assembly name when the title is empty, so the caption never reads just
        ' "About ".
        If SDKExample.AssemblyInfo.Title <> "" Then
            ApplicationTitle = SDKExample.AssemblyInfo.Title
        Else
            ApplicationTitle = SDKExample.AssemblyInfo.AsmName
        End If
        Me.Text = String.Format("About {0}", ApplicationTitle)
        ' Initialize all of the text displayed on the About Box.
        Me.lblTitle.Text = SDKExample.AssemblyInfo.Product
        Me.lblVersion.Text = String.Format("Version {0}", SDKExample.AssemblyInfo.Version.ToString)
        Me.lblCopyright.Text = String.Format("Copyright {0}", SDKExample.AssemblyInfo.Copyright.ToString)
        Me.lblCompany.Text = String.Format("Created by: {0}", SDKExample.AssemblyInfo.Company.ToString)
        PopulateUI()
    End Sub


#Region "Input Variables"
    Private HostApplication As Act.UI.ActApplication
    Private HostFramework As Act.Framework.ActFramework
#End Region

#Region "Constants"
#End Region

#Region "Member Variables"
#End Region


#Region "Initialiaze UI"
    ''' <summary>
    ''' Any failure while loading users, types or priorities is shown in a message box, and the rest
    ''' of this method is skipped, leaving later controls at their designer defaults.
    ''' </summary>
    Private Sub PopulateUI()
        Try
            For Each User As Act.Framework.Users.User In HostFramework.Users.Users
                Me.lstUsers.Items.Add(User)
            Next

            Me.cboTypes.DataSource = HostFramework.Activities.GetActivityTypes(False)
            Me.cboPriorities.DataSource = HostFramework.Activities.GetActivityPriorities(True)

            ' The defaults describe a one-hour slot tomorrow: when run on any day at any hour, the
            ' start is the next day at 08:00 and the end is the same day at 09:00.
            Me.dtStartDate.Value = Now.Date.AddDays(1)
            Me.dtStartTime.Value = Now.Date.AddDays(1).AddHours(8)

            Me.dtEndDate.Value = Now.Date.AddDays(1)
            Me.dtEndTime.Value = Now.Date.AddDays(1).AddHours(9)

            PopulateUILabels()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' The count is formatted with "n0", so 1234 contacts show as "1,234" under an English culture.
    ''' </summary>
    Private Sub PopulateUILabels()
        Try
            Me.lblCreate1.Text = "" & Me.HostApplication.ApplicationState.CurrentContactList.Count.ToString("n0") & " " & "contacts selected"
            Me.uiBtnCreateNow.Text = "Create " & Me.HostApplication.ApplicationState.CurrentContactList.Count.ToString("n0") & " Activities Now"

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try
    End Sub
#End Region

#Region "Event Handlers"
    ''' <summary>
    ''' A simple query opens the advanced query with no criteria, while any other query is cast to a
    ''' contact lookup so its criteria can be edited.
    ''' </summary>
    Private Sub uiBtnChangeLookup_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiBtnChangeLookup.Click
        Try
            If TypeOf Me.HostApplication.ApplicationState.CurrentContactQuery Is Act.UI.UILookupManager.SimpleContactQuery Then
                Me.HostApplication.UILookupManager.ShowAdvancedQuery(Nothing)
            Else
                Dim ContactQuery As Act.Framework.Lookups.ContactLookup
                ContactQuery = CType(Me.HostApplication.ApplicationState.CurrentContactQuery, Act.Framework.Lookups.ContactLookup)
                Me.HostApplication.UILookupManager.ShowAdvancedQuery(ContactQuery.GetLookupCriteria)
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' The label refresh sits in Finally, so the shown counts are updated even when the
            ' query dialog fails.
            PopulateUILabels()
        End Try
    End Sub

    ''' <summary>
    ''' Only split mode allows several users to be selected; otherwise exactly one user owns every
    ''' new activity.
    ''' </summary>
    Private Sub uiChkSplit_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiChkSplit.CheckedChanged
        If Me.uiChkSplit.Checked Then
            Me.lstUsers.SelectionMode = SelectionMode.MultiSimple
        Else
            Me.lstUsers.SelectionMode = SelectionMode.One
        End If
    End Sub

    Private Sub uiBtnCreateNow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnCreateNow.Click
        Dim frmProgress As frmProgressBarwithTitle = Nothing
        Try
            ' At least one user is needed because the loop indexes SelectedItems for the owner of
            ' each activity.
            If Me.lstUsers.SelectedItems.Count < 1 Then
                MessageBox.Show("You need to select at least one user!", "No user selected", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            ' The end check is skipped for all-day events, since only the start date is used for
            ' them below.
            If Not Me.chkAllDayEvent.Checked Then
                If Date.Parse(Me.dtEndDate.Text & " " & Me.dtEndTime.Text) <= Date.Parse(Me.dtStartDate.Text & " " & Me.dtStartTime.Text) Then
                    MessageBox.Show("End date can not be before start date!", "Date range", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
            End If

            ' The second button, No, is the default, so pressing Enter does not start the bulk
            ' creation.
            If MessageBox.Show("Create " & Me.HostApplication.ApplicationState.CurrentContactList.Count.ToString("n0") & " activities for " & Me.lstUsers.SelectedItems.Count.ToString & " selected users?", "Gallanex", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                frmProgress = New frmProgressBarwithTitle
                frmProgress.Text = "Creating activities"
                frmProgress.Visible = True
                frmProgress.ProgressBar1.Value = 0
                ' The bar's maximum equals the contact count, and its value advances by
                ' PerformStep once per contact.
                frmProgress.ProgressBar1.Maximum = Me.HostApplication.ApplicationState.CurrentContactList.Count
                frmProgress.Show()
                frmProgress.Refresh()

                ' The owner index cycles through the selected users, so with two users and five
                ' contacts the owners are user 0, 1, 0, 1, 0.
                Dim i As Integer = 0            'counter - used to determine the next user to create an activity for
                Dim NewActivity As Act.Framework.Activities.ActivityTemplate = Nothing
                For Each Contact As Act.Framework.Contacts.Contact In Me.HostApplication.ApplicationState.CurrentContactList
                    frmProgress.ProgressBar1.PerformStep()
                    frmProgress.ProgressBar1.Invalidate()
                    ' DoEvents lets the progress form repaint during the long loop, which runs on
                    ' the UI thread.
                    Application.DoEvents()

                    Dim OwnerID As New System.Guid
                    OwnerID = Me.lstUsers.SelectedItems(i).ID

                    Dim Owner As Act.Framework.CalendarDelegates.CalendarDelegateGrantor
                    ' The selected user's ID is turned into a calendar delegate grantor, which is
                    ' assigned as the activity's organizer.
                    Owner = Me.HostFramework.CalendarDelegates.GetCalendarDelegateGrantorByAccessorId(OwnerID)

                    NewActivity = Me.HostFramework.Activities.CreateActivity(Me.cboTypes.SelectedItem)

                    ' An all-day activity is timeless and starts and ends on the start date;
                    ' otherwise the date and time pickers' text is joined and parsed as a full
                    ' date and time.
                    If Me.chkAllDayEvent.Checked Then
                        NewActivity.IsTimeless = True
                        NewActivity.StartTime = Date.Parse(Me.dtStartDate.Text)
                        NewActivity.EndTime = Date.Parse(Me.dtStartDate.Text)
                    Else
                        NewActivity.IsTimeless = False
                        NewActivity.StartTime = Date.Parse(Me.dtStartDate.Text & " " & Me.dtStartTime.Text)
                        NewActivity.EndTime = Date.Parse(Me.dtEndDate.Text & " " & Me.dtEndTime.Text)
                    End If
                    NewActivity.Priority = Me.cboPriorities.SelectedValue
                    NewActivity.Details = Me.txtDetails.Text
                    NewActivity.Regarding = Me.txtRegarding.Text
                    NewActivity.Location = Me.txtLocation.Text
                    NewActivity.UseAllDayBanner = Me.chkAllDayEvent.Checked

                    ' Each activity is linked to exactly one contact, wrapped in a single-item
                    ' contact list.
                    NewActivity.ActivityContacts = New Act.Framework.Activities.ActivityContactCollection(HostFramework.Contacts.GetContactAsContactList(Contact))

                    NewActivity.Organizer = Owner
                    NewActivity.IsAlarmed = False

                    NewActivity.Update()
                    i += 1
                    ' With three selected users, the index reaches 3 after the third contact and
                    ' wraps to 0, so the fourth contact goes to the first user again.
                    If i > Me.lstUsers.SelectedItems.Count - 1 Then
                        i = 0
                    End If
                Next
                frmProgress.Close()
                MessageBox.Show("" & Me.HostApplication.ApplicationState.CurrentContactList.Count.ToString("n0") & " " & "activities created.", "Activities", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            ' The progress form is closed only if it was created, since the error may occur before
            ' confirmation.
            If frmProgress IsNot Nothing Then frmProgress.Close()
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' All-day events need only a start date, so the start time and both end pickers are disabled
    ''' while the box is checked.
    ''' </summary>
    Private Sub chkAllDayEvent_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkAllDayEvent.CheckedChanged
        Try
            Me.dtStartTime.Enabled = Not Me.chkAllDayEvent.Checked
            Me.dtEndDate.Enabled = Not Me.chkAllDayEvent.Checked
            Me.dtEndTime.Enabled = Not Me.chkAllDayEvent.Checked
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

#End Region

End Class
