' Shows assembly details in an about dialog and runs two bulk jobs on the host's activities:
' marking uncleared activities in a date range as cleared, and deleting every activity in a second
' date range. Each job fetches its list from HostFramework.Activities and asks for confirmation,
' showing the count and dates. It then suspends activity notifications and walks the list with a
' progress window that Escape can stop. A failure on one activity is counted rather than ending
' the run, and a summary follows unless the user stopped it. Notifications are resumed after the
' loop, whether it finished or was stopped.
Imports Act.Framework
Imports Act.Framework.Activities
Imports Act.Framework.ActivityAccessors

Public NotInheritable Class frmAboutBox
    Inherits System.Windows.Forms.Form

    Dim Preferences As Preferences
    Dim AssemblyInfo As New AssemblyInfo
    ''' <summary>
    ''' Host objects passed in by the constructor; every list, update and delete below goes through
    ''' HostFramework.Activities.
    ''' </summary>
    Friend HostApplication As Act.UI.ActApplication
    Friend HostFramework As Act.Framework.ActFramework


    Public Sub New(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework, ByVal Preferences As Preferences)
        MyBase.New()
        InitializeComponent()
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.Preferences = Preferences

        ' Both ranges start twenty years back and end three months before today; the end uses
        ' Now.Date, so its time is midnight while the start keeps the current time of day.
        dtStartClear.Value = Now.AddYears(-20)
        dtEndClear.Value = Now.Date.AddMonths(-3)

        dtStartDelete.Value = Now.AddYears(-20)
        dtEndDelete.Value = Now.Date.AddMonths(-3)
    End Sub

    Private Sub frmAboutBox_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            'Set the title of the form.
            If AssemblyInfo.Title <> "" Then
                Me.Text = String.Format("About {0}", AssemblyInfo.Title)
            Else
                Me.Text = String.Format("About {0}", AssemblyInfo.AsmName)
            End If
            Me.lblTitle.Text = AssemblyInfo.Product
            Me.lblVersion.Text = String.Format("Version {0}", AssemblyInfo.Version.ToString)
            Me.lblCopyright.Text = String.Format("Copyright {0}", AssemblyInfo.Copyright.ToString)
            lblCompany.Text = String.Format("Created by: {0}", AssemblyInfo.Company.ToString)

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Private Sub OKButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKButton.Click
        Me.Close()
    End Sub

    Private Sub uiBtnClearAllActivities_Click(sender As Object, e As EventArgs) Handles uiBtnClearAllActivities.Click
        Try

            lblStatusClear.Visible = True
            Application.DoEvents()
            Cursor.Current = Cursors.WaitCursor

            Dim DA As ActivityList = Nothing
            Dim Index As Integer = 0
            Dim TotalActivities As Integer = 0
            Dim Count As Integer = 0

            'Build the default criteria
            Dim arrCriteria As New ArrayList
            ' Only activities whose IsCleared field equals 0 are fetched, so ones already cleared
            ' are neither counted nor touched.
            Dim ActivityFilterCriteria1 As New ActivityComparisonFilterCriteria(New ActivityFieldDescriptor(ActivityField.IsCleared), Act.Framework.ComparisonFilterCriteria.Operation.EqualTo, 0)

            arrCriteria.Add(ActivityFilterCriteria1)

            ' The ArrayList is copied into a typed array because the task list call takes an array
            ' of IActivityFilterCriteria; with one criterion the array has one element.
            Dim arr((arrCriteria.Count - 1)) As Act.Framework.Activities.IActivityFilterCriteria
            arrCriteria.CopyTo(arr)
            DA = HostFramework.Activities.GetTaskListItems(Nothing, arr, Me.dtStartClear.Value, Me.dtEndClear.Value, FirstInstanceRestriction.Include, False)

            TotalActivities = DA.Count

            ' Button2 makes No the default, so pressing Enter does not start the bulk change; the
            ' number shown is the size of the fetched list.
            If MessageBox.Show("Clear all " & TotalActivities.ToString("N0") & " activities between " & Me.dtStartClear.Value.ToShortDateString & " and " & Me.dtEndClear.Value.ToShortDateString & "?", "Clear BULK Activities", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then

                ' Notifications stay suspended for the whole loop and are resumed after it,
                ' including when the user stops early, because Exit For still reaches
                ' ResumeNotification.
                HostFramework.Activities.SuspendNotification()

                Me.lblStatusClear.Visible = False

                Dim frm As New frmProgressBarwithTitle()
                frm.Text = "Clearing (Press 'Escape' key to stop)"
                frm.lblTitle.Text = "Clearing " & TotalActivities.ToString("N0") & "..."
                frm.TopMost = True
                frm.Visible = True
                frm.ProgressBar1.Value = 1
                frm.ProgressBar1.Maximum = TotalActivities.ToString("N0")
                frm.Show()
                frm.Refresh()
                Dim CancelNow As Boolean = False
                Dim Failed As Integer = 0

                For Each A As Activity In DA
                    ' The progress form sets EscapeKeyPressed; the DoEvents call at the end of
                    ' each pass lets it see the key, and the flag is checked before each activity.
                    If frm.EscapeKeyPressed = True Then
                        If MessageBox.Show("Stop clearing activities?", "Activities", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                            CancelNow = True
                            Exit For
                        End If

                        ' Answering No resets the flag so the prompt does not reappear on the next
                        ' activity.
                        frm.EscapeKeyPressed = False
                    End If
                    ' An activity that fails to update is skipped and counted as failed, but still
                    ' advances the counter and the bar.
                    Try
                        A.IsCleared = True
                        A.Update()
                    Catch ex As Exception
                        Failed += 1
                    End Try

                    frm.lblTitle.Text = Count.ToString("n0") & " of " & TotalActivities.ToString("N0")

                    frm.ProgressBar1.PerformStep()
                    Application.DoEvents()
                    Count += 1
                Next

                frm.Hide()
                frm.Dispose()
                ' No summary appears after a stop. Otherwise the success figure is the list size
                ' minus failures, e.g. 500 listed with 3 failed updates reports 497 marked as
                ' cleared, 3 failed.
                If CancelNow = False Then
                    ' Reports how many activities were updated and how many failed.
                    MessageBox.Show((DA.Count - Failed).ToString("N0") & " marked as cleared, " & Failed.ToString("N0") & " failed.", "", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If

                HostFramework.Activities.ResumeNotification()
            End If
        Catch ex As Exception
            ' Any error while fetching or updating ends the job here with the exception message.
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub uiBtnDeleteAllActivities_Click(sender As Object, e As EventArgs) Handles uiBtnDeleteAllActivities.Click
        Try
            lblStatusDelete.Visible = True
            Application.DoEvents()
            Cursor.Current = Cursors.WaitCursor

            Dim DA As ActivityList = Nothing
            Dim Index As Integer = 0
            Dim TotalActivities As Integer = 0
            Dim Count As Integer = 0


            'Build the default criteria
            Dim arrCriteria As New ArrayList

            Dim arr(arrCriteria.Count - 1) As Act.Framework.Activities.IActivityFilterCriteria
            arrCriteria.CopyTo(arr)

            '(sort,filter,start,end)
            DA = HostFramework.Activities.GetActivityList(Nothing, Nothing, Me.dtStartDelete.Value, Me.dtEndDelete.Value)

            TotalActivities = DA.Count

            ' As with clearing, No is the default answer, so an accidental Enter deletes nothing.
            If MessageBox.Show("Delete all " & TotalActivities.ToString("N0") & " activities between " & Me.dtStartDelete.Value.ToShortDateString & " and " & Me.dtEndDelete.Value.ToShortDateString & "?", "Delete BULK Activities", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then

                HostFramework.Activities.SuspendNotification()


                Dim frm As New frmProgressBarwithTitle()
                frm.Text = "Deleting activities (Press 'Escape' key to stop)"
                frm.lblTitle.Text = "Deleting activities " & TotalActivities.ToString("N0") & "..."
                frm.TopMost = True
                frm.Visible = True
                frm.ProgressBar1.Value = 1
                frm.ProgressBar1.Maximum = TotalActivities.ToString("N0")
                frm.Show()
                frm.Refresh()
                Dim CancelNow As Boolean = False
                Dim Failed As Integer = 0


                For Each A As Activity In DA
                    Try
                        If frm.EscapeKeyPressed = True Then
                            If MessageBox.Show("Stop deleting activities?", "Activities", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                                CancelNow = True
                                Exit For
                            End If

                            frm.EscapeKeyPressed = False
                        End If


                        ' The accessor passed to DeleteActivity is built from the activity's own
                        ' accessor id and name.
                        Dim AccessorInfo As ActivityAccessors.ActivityAccessor = New ActivityAccessor(A.AccessorId, A.AccessorName, Nothing)
                        'Mark a recurring series cleared before deleting it
                        If A.RecurCount > 1 Then

                            ' ChangeEntireRecurrence applies these edits to the whole series: no
                            ' period, zero frequency, not endless, alarm off and cleared. An
                            ' Update failure is swallowed so the delete below is still attempted.
                            A.RecurChangeOption = RecurringChangeOption.ChangeEntireRecurrence
                            A.RecurSpec.Day = New ActivityRecurDay(ActivityRecurTypedDay.Default)
                            A.RecurSpec.DayType = ActivityRecurDayType.NthDay
                            A.RecurSpec.EndDate = A.RecurSpec.EndDate
                            A.RecurSpec.Frequency = 0
                            A.RecurSpec.IsEndless = False
                            A.RecurSpec.Modifier = ActivityRecurModifier.None
                            A.RecurSpec.Month = 0
                            A.RecurSpec.Period = ActivityRecurPeriod.None
                            A.IsAlarmed = False
                            A.IsCleared = True
                            Try
                                A.Update()
                            Catch ex As Exception
                            End Try
                        End If

                        ' A failed delete is counted and the loop moves on.
                        Try
                            HostFramework.Activities.DeleteActivity(A, AccessorInfo, True)
                        Catch ex As Exception
                            Failed += 1
                        End Try


                        ' Count and the bar advance whether or not the delete succeeded, so the
                        ' label tracks activities processed, not deleted.
                        Count += 1
                        frm.lblTitle.Text = Count.ToString("n0") & " of " & TotalActivities.ToString("N0")
                        frm.ProgressBar1.PerformStep()
                        Application.DoEvents()
                    Catch ex As Exception
                        ' Any other error during this pass is also counted as a failure, and the
                        ' loop moves on to the next activity.
                        Failed += 1
                        Dim str As String = "RR"
                    End Try
                Next
                frm.Hide()
                frm.Dispose()
                ' The status label reads Completed after a full run and after a stop.
                Me.lblStatusDelete.Text = "Completed"
                If CancelNow = False Then
                    ' Same arithmetic as clearing: 200 listed with 5 failures reports 195 deleted,
                    ' 5 failed.
                    MessageBox.Show((DA.Count - Failed).ToString("N0") & " deleted, " & Failed.ToString("N0") & " failed.", "", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If

                HostFramework.Activities.ResumeNotification()
            End If

        Catch ex As Exception
            ' Errors outside the per-activity handlers, such as while fetching the list, end the
            ' job with the exception message.
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
End Class
