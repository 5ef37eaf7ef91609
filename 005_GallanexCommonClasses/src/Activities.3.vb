Imports System.ComponentModel
Imports Act.Framework
Imports Act.Framework.Activities
Imports Act.Framework.Contacts
Imports Act.Framework.Groups
Imports Act.Framework.ActivityAccessors
Imports Act.Framework.CalendarDelegates
Imports Janus.Data
Imports Janus.Windows.GridEX
Imports Janus.Windows.Schedule
Imports System.Globalization
Imports Act.UI
Imports Gallanex.Alerting
Imports Gallanex.Common.Data
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Views
Imports System.Windows.Forms

Partial Public Class Activities

#Region "EditActivity"
    Public Shared Function EditActivity(ByRef HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework, ByVal cAppointment As ScheduleAppointment, ByVal EntityDataMode As GallanexEnumorators.EntityDataMode, ByVal lShowDetails As Boolean, ByVal cEditStyle As EditStyle, ByVal cEntityManagerExtended As CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex), ByVal cEntityManagerRelation As CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)) As Boolean
        Try
            'let's establish we didn't get a contact appointment
            If TypeOf cAppointment.Tag Is Contact Then
                ' An appointment tagged with a Contact is a date event. It cannot be edited here,
                ' so the user is offered the contact instead.
                Try
                    Dim strDate As String = "Can not edit a date event from the calendar."
                    Try
                        ' This skips the first 11 characters of the Type value. If the value is
                        ' shorter or missing, the call throws and the generic message above is
                        ' kept.
                        strDate = "Can not edit '" + cAppointment.GetValue("Type").substring(11) + "' from the calendar."
                    Catch ex As Exception

                    End Try
                    If MessageBox.Show(strDate + vbCr + "Go to the contact and edit this date?", "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                        ACTAPPFunctions.ShowContact(HostApplication, cAppointment.Tag)
                    Else
                        'do nothing
                    End If
                Catch ex As Exception
                    ' The text tags in these LogError calls identify which block failed.
                    LogError.Write(ex, "usrViewCalendar:EditActivity2a")
                End Try

            Else
                Try
                    'let's set our activity
                    Dim cActivity As Activity = cAppointment.Tag

                    If Not cActivity Is Nothing Then
                        Dim lProceedwithChanges As Boolean = False
                        'let's see if we should proceed with edits
                        If cActivity.IsCleared Then
                            ' A cleared activity must be uncleared before it can be edited. Any
                            ' answer other than Yes leaves it untouched, and the function returns
                            ' False.
                            If HostApplication.UIActivityManager.UnClearActivity(cActivity) = DialogResult.Yes Then
                                lProceedwithChanges = True
                            Else
                                'do nothing
                            End If
                        Else
                            If cActivity.IsLoggedUserOrganizer Then
                                lProceedwithChanges = True
                            Else
                                lProceedwithChanges = True
                            End If
                        End If
                        'let's call up our dialogue if we are ok to do so
                        If lProceedwithChanges = True Then
                            Select Case cEditStyle
                                Case EditStyle.ACT
                                    'let's call up the ACT! dialogue
                                    If HostApplication.UIActivityManager.EditActivity(cActivity, lShowDetails) = DialogResult.OK Then
                                        Return True
                                    Else
                                        Return False
                                    End If
                                Case EditStyle.Gallanex
                                    Return EditActivityExtened(HostApplication, HostFramework, EntityDataMode, cActivity, False, cEntityManagerExtended, cEntityManagerRelation)
                            End Select
                        End If
                    Else
                        ' A Tag of Nothing lands here. A Tag of some other type fails the
                        ' conversion above and is logged by the Catch below.
                        MessageBox.Show("ERROR 1103: The appointment schedule on " + cAppointment.StartTime.ToString + " for: " + cAppointment.Text + " could not be found. The calendar will automatically be refreshed.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1)
                    End If
                Catch ex As Exception
                    LogError.Write(ex, "usrViewCalendar:EditActivity2b")
                End Try

            End If
        Catch ex As Exception
            LogError.Write(ex, "usrViewCalendar:EditActivity2")
        End Try
        ' Reached after a declined unclear, an edit style matching neither case, or a logged
        ' exception.
        Return False
    End Function

    Public Shared Function EditActivityFromGridEx(ByRef HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework, ByVal EntityDataMode As GallanexEnumorators.EntityDataMode, ByVal drv As System.Data.DataRowView, ByVal lShowDetails As Boolean, ByVal lisOrganzer As Boolean, ByVal CurrentOwner As Act.Framework.Contacts.Contact, ByVal cEditStyle As EditStyle, ByVal cEntityManagerExtended As CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex), ByVal cEntityManagerRelation As CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)) As Boolean
        Try
            'let's establish we didn't get a contact appointment
            'let's see if this is an event date
            If IsEventDate(drv) Then
                Dim strDate As String = "Can not edit a date event from the calendar."
                If MessageBox.Show(strDate + vbCr + "Go to the contact and edit this date?", "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                    ' For event dates the same "ACTIVITY ActivityId" column is passed to
                    ' GetCurrentContact to find the contact to open.
                    Dim cContact As Act.Framework.Contacts.Contact = GetCurrentContact(HostApplication, HostFramework, drv.Item("ACTIVITY ActivityId").ToString, True)
                    ACTAPPFunctions.ShowContact(HostApplication, cContact)
                Else
                    'do nothing
                End If
            Else
                ' The row's id is resolved to the first future instance, so edits act on that
                ' occurrence's activity and not necessarily the row's own date.
                Dim cActivity As Activity = GetActivityByGuid(HostFramework, drv.Item("ACTIVITY ActivityId"), FirstInstanceRestriction.FirstFutureInstance, lisOrganzer)
                If Not cActivity Is Nothing Then
                    Dim lProceedwithChanges As Boolean = False
                    'let's see if we should proceed with edits
                    If cActivity.IsCleared Then
                        If HostApplication.UIActivityManager.UnClearActivity(cActivity) = DialogResult.Yes Then
                            lProceedwithChanges = True
                        Else
                            'do nothing
                        End If
                    Else
                        If cActivity.IsLoggedUserOrganizer Then
                            lProceedwithChanges = True
                        Else
                            lProceedwithChanges = True
                        End If
                    End If
                    'let's call up our dialogue if we are ok to do so
                    If lProceedwithChanges = True Then
                        Select Case cEditStyle
                            Case EditStyle.ACT
                                'let's call up the ACT! dialogue
                                If HostApplication.UIActivityManager.EditActivity(cActivity, lShowDetails) = DialogResult.OK Then
                                    Return True
                                Else
                                    Return False
                                End If
                            Case EditStyle.Gallanex
                                Return EditActivityExtened(HostApplication, HostFramework, EntityDataMode, cActivity, False, cEntityManagerExtended, cEntityManagerRelation)
                        End Select
                    End If
                Else
                    MessageBox.Show("ERROR 1103-guid: The appointment could not be found. The calendar will automatically be refreshed.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1)
                End If


            End If
        Catch ex As Exception
            LogError.Write(ex, "usrViewCalendar:EditActivity:guid")
        End Try
        ' Reached after a declined prompt, an unknown edit style, a missing activity or a logged
        ' exception.
        Return False
    End Function

#End Region

#Region "DeleteActivity"
    Public Shared Function DeleteActivity(ByVal HostFramework As Act.Framework.ActFramework, ByVal cActivity As Activity, ByVal cAccessor As Act.Framework.ActivityAccessors.ActivityAccessor, ByVal bShowMessage As Boolean) As Boolean
        Try
            ' With no accessor given, the activity is deleted under its own accessor id and name.
            If cAccessor Is Nothing Then cAccessor = New ActivityAccessor(cActivity.AccessorId, cActivity.AccessorName, Nothing)

            'check to see if its a series of activities
            If cActivity.ActivitySeriesAppliedId <> Guid.Empty Then
                If MessageBox.Show("Are you sure you want to delete this activity series?", "Activity Series", MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.OK Then
                    HostFramework.Activities.DeleteActivitySeriesItems(cActivity, cAccessor)
                    RaiseEvent EventAfterDelete(cActivity)
                Else
                    Return False
                End If
            Else
                ' This stays True for non-recurring activities, so the framework call below
                ' deletes every occurrence.
                Dim lAllOccurences As Boolean = True
                If cActivity.RecurSpec.Period <> RecurrencePeriod.None Then
                    'let's call up a special dialogue
                    Dim fDeleteDialogue As New DeleteConfirmationDialogRecurring
                    ' Cancel returns before anything is deleted or the event is raised.
                    If fDeleteDialogue.ShowDialog = DialogResult.Cancel Then
                        fDeleteDialogue.Dispose()
                        Return False
                    Else
                        ' For recurring activities the dialog decides between the whole series and
                        ' a single occurrence. It is shown even when bShowMessage is False.
                        lAllOccurences = fDeleteDialogue.AllOccurrences
                    End If
                    fDeleteDialogue.Dispose()
                Else
                    'see if the current user is the owner if so, provided a special message
                    If bShowMessage Then
                        Dim dr As DialogResult
                        If cActivity.IsOrganizersInstance Then
                            ' Only the organizer's instance with associations gets the warning
                            ' that contacts and groups or companies lose it too.
                            If cActivity.AssociatedWith.Length > 0 Then
                                dr = MessageBox.Show("Deleting the selected activity will delete is for all contacts and group/company associations. Do you want to continue?", "Activity", MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                            Else
                                dr = MessageBox.Show("Are you sure you want to delete this activity?", "Activity", MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                            End If
                        Else
                            dr = MessageBox.Show("Are you sure you want to delete this activity?", "Activity", MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                            'return if false
                        End If
                        ' Any answer other than OK aborts without deleting.
                        If dr <> DialogResult.OK Then Return False
                    End If

                    'let's delte the activity
                End If
                ' EventAfterDelete is raised only after the framework delete returns without
                ' throwing.
                HostFramework.Activities.DeleteActivity(cActivity, cAccessor, lAllOccurences)
                'fire delegate
                RaiseEvent EventAfterDelete(cActivity)
                Return True
            End If
        Catch ex As Exception
            ' Exceptions are passed to the caller, unlike the edit helpers, which log them and
            ' return False.
            Throw ex
        End Try
        Return True
    End Function
    Public Shared Function DeleteActivities(ByVal HostFramework As Act.Framework.ActFramework, ByVal ActivityList As Act.Framework.Activities.ActivityList, ByVal cAccessor As Act.Framework.ActivityAccessors.ActivityAccessor, ByVal bShowMessage As Boolean) As Boolean
        Try
            ' One confirmation covers the whole list. Each DeleteActivity call may still prompt
            ' per item when bShowMessage is True or the activity recurs.
            Dim result As DialogResult = MessageBox.Show("Are you sure you want to delete these activities?", "Impact", MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
            If result <> DialogResult.OK Then Return False
            For Each cActivity As Activity In ActivityList
                ' Each activity uses the given accessor, or without one a fresh accessor built
                ' from its own accessor id and name, so mixed lists are deleted per owner.
                DeleteActivity(HostFramework, cActivity, cAccessor, bShowMessage)
            Next
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function

#End Region
#Region "ClearActivity"
    Public Shared Function ClearActivity(ByRef HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework, ByVal Activity As Activity, ByVal cGrantor As CalendarDelegateGrantor, ByVal cEditStyle As EditStyle) As DialogResult
        Try
            If cGrantor Is Nothing Then
                ' With no grantor given, one is looked up by the organizer's user id so the dialog
                ' runs in the organizer's delegate context.
                cGrantor = HostFramework.CalendarDelegates.GetCalendarDelegateGrantorByAccessorId(Activity.OrganizeUserId)
            End If
            Select Case cEditStyle
                Case EditStyle.ACT
                    'let's go ahead and try to clear this time
                    Dim ClearActivityDialog As IClearActivityDialog
                    Dim result As DialogResult = DialogResult.None
                    ' The dialog is fetched by interface name. If the host supplies none, TryCast
                    ' yields Nothing and the function returns None without clearing.
                    ClearActivityDialog = TryCast(HostApplication.GetDialog("Act.UI.IClearActivityDialog"), IClearActivityDialog)
                    If (Not (ClearActivityDialog) Is Nothing) Then
                        ClearActivityDialog.Activity = Activity
                        ClearActivityDialog.GrantorContext = cGrantor
                        'Note that ShowDialog(owner) takes an IWin32Window as its parameter.
                        result = ClearActivityDialog.ShowDialog(HostApplication)
                        If result = DialogResult.OK Then
                            'act crm isn't informing us when the activity is deleted
                            If GetActivityByGuid(HostFramework, Activity.ActivityId, FirstInstanceRestriction.FirstFutureInstance, True) Is Nothing Then
                                RaiseEvent EventAfterDelete(Activity)
                            Else
                                ' A recurring activity can still have future instances after one
                                ' occurrence is cleared. Is compares object references, so the
                                ' event is skipped only when GetActivityByGuid returns this very
                                ' object as the first instance.
                                If Activity.RecurSpec.Period <> RecurrencePeriod.None Then
                                    Dim cActivityDeleted As Activity = GetActivityByGuid(HostFramework, Activity.ActivityId, FirstInstanceRestriction.FirstInstance, True)
                                    If cActivityDeleted Is Activity Then
                                        'do nothing
                                    Else
                                        'let's see if we should hide the activity from view
                                        RaiseEvent EventAfterDelete(Activity)
                                    End If
                                End If
                            End If
                        End If
                        Return result
                    Else
                        Return DialogResult.None
                    End If
                Case EditStyle.Gallanex
                    'let's go ahead and try to clear this time
                    Dim ClearActivityDialog As IClearActivityDialog
                    Dim result As DialogResult = DialogResult.None
                    ClearActivityDialog = TryCast(HostApplication.GetDialog("Act.UI.IClearActivityDialog"), IClearActivityDialog)
                    If (Not (ClearActivityDialog) Is Nothing) Then
                        ClearActivityDialog.Activity = Activity
                        ClearActivityDialog.GrantorContext = cGrantor
                        'Note that ShowDialog(owner) takes an IWin32Window as its parameter.
                        result = ClearActivityDialog.ShowDialog(HostApplication)

                        ' As in the ACT branch, this removal check runs only when the dialog
                        ' returned OK.
                        If result = DialogResult.OK Then
                        If GetActivityByGuid(HostFramework, Activity.ActivityId, FirstInstanceRestriction.FirstFutureInstance, True) Is Nothing Then
                            RaiseEvent EventAfterDelete(Activity)
                        Else
                            If Activity.RecurSpec.Period <> RecurrencePeriod.None Then
                                Dim cActivityDeleted As Activity = GetActivityByGuid(HostFramework, Activity.ActivityId, FirstInstanceRestriction.FirstInstance, True)
                                If cActivityDeleted Is Activity Then
                                    'do nothing
                                Else
                                    'let's see if we should hide the activity from view
                                    RaiseEvent EventAfterDelete(Activity)
                                End If
                            End If
                        End If
                        End If
                        Return result
                    Else
                        Return DialogResult.None
                    End If
            End Select
        Catch ex As Exception
            ' Failures are reported as Abort and are not thrown.
            Return DialogResult.Abort
        End Try
        ' Reached only when cEditStyle matches neither case.
        Return DialogResult.None
    End Function
    Public Shared Function ClearActivities(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework, ByVal cActivities() As Activity) As DialogResult
        Dim result As DialogResult = DialogResult.None
        Try
            result = HostApplication.UIActivityManager.ClearMultipleActivities(cActivities)
            If result = DialogResult.OK Then
                'act crm isn't informing us when the activity is deleted
                For Each Activity As Activity In cActivities
                    ' The same removal check as in ClearActivity runs for each activity, and only
                    ' after the multi-clear dialog returned OK.
                    If GetActivityByGuid(HostFramework, Activity.ActivityId, FirstInstanceRestriction.FirstFutureInstance, True) Is Nothing Then
                        RaiseEvent EventAfterDelete(Activity)
                    Else
                        If Activity.RecurSpec.Period <> RecurrencePeriod.None Then
                            Dim cActivityDeleted As Activity = GetActivityByGuid(HostFramework, Activity.ActivityId, FirstInstanceRestriction.FirstInstance, True)
                            If cActivityDeleted Is Activity Then
                                'do nothing
                            Else
                                'let's see if we should hide the activity from view
                                RaiseEvent EventAfterDelete(Activity)
                            End If
                        End If
                    End If
                Next
            End If
        Catch ex As Exception
            Return DialogResult.Abort
        End Try
        ' Every path that does not throw ends here with the result of the multi-clear dialog.
        Return result
    End Function

    Public Shared Function UnClearActivity(ByRef HostApplication As Act.UI.ActApplication, ByVal cActivity As Activity) As DialogResult
        Try
            ' Any exception from the host dialog is turned into Abort.
            Return HostApplication.UIActivityManager.UnClearActivity(cActivity)
        Catch ex As Exception
            Return DialogResult.Abort
        End Try
    End Function
#End Region
#Region "OVERLOADS FOR: ACT Framework"
    Public Function GetTaskListItems(ByVal sortCriteria As Act.Framework.Activities.ActivitySortCriteria, ByVal filterCriteria As Act.Framework.Activities.IActivityFilterCriteria, ByVal startRange As System.DateTime, ByVal endRange As System.DateTime, ByVal showFirstRestiction As Act.Framework.Activities.FirstInstanceRestriction, ByVal deferInitialLoad As Boolean) As Act.Framework.Activities.ActivityList
        Return Nothing
    End Function
    ''' <summary>
    ''' Builds an ascending StartDate sort and a date filter spanning the framework's full
    ''' small-date-time range. Recurring activities are returned only as their first instance.
    ''' </summary>
    Public Shared Function GetActivityListExample2(ByVal HostFramework As Act.Framework.ActFramework) As Act.Framework.Activities.ActivityList
        Try
            'Since the ActivityList is the best way to display and interact with ACT! activities in .NET, we will repak
            'limitations and show the right code.  For each property on an activity, there is an enumeration of Activity
            'fields.  Sort and filter criteria may be applied based on these fields.
            Dim fd As Act.Framework.Activities.ActivityFieldDescriptor = New Act.Framework.Activities.ActivityFieldDescriptor(Act.Framework.Activities.ActivityField.StartDate)

            'create an ascending sort by activity date
            Dim acSort As Act.Framework.Activities.ActivitySortCriteria = New Act.Framework.Activities.ActivitySortCriteria(fd, System.ComponentModel.ListSortDirection.Ascending)

            'define the filter that we will apply
            Dim afFilter() As Act.Framework.Activities.ActivityDateFilterCriteria = {New Act.Framework.Activities.ActivityDateFilterCriteria(fd, HostFramework.Activities.MIN_SMALL_DATE_TIME, HostFramework.Activities.MAX_SMALL_DATE_TIME)}

            'now let's fetch
            Dim aList As Act.Framework.Activities.ActivityList = HostFramework.Activities.GetTaskListItems(acSort, afFilter, HostFramework.Activities.MIN_SMALL_DATE_TIME, _
                            HostFramework.Activities.MAX_SMALL_DATE_TIME, Act.Framework.Activities.FirstInstanceRestriction.FirstInstance, False)
            'now, let's output the data
            Return aList
        Catch exp As Exception
            Throw exp
        End Try
    End Function
    ''' <summary>
    ''' Returns an activitylist
    ''' </summary>
    Public Shared Function GetActivityList(ByVal HostFramework As Act.Framework.ActFramework, _
                                           ByVal ActivityDateFieldDescriptor As Act.Framework.Activities.ActivityFieldDescriptor,
                                           ByVal StartDate As Date, ByVal EndDate As Date,
                                           ByVal dsTypes As DataSet, ByVal dsPriorities As DataSet,
                                           ByVal dsUsers As DataSet, ByVal bShowClearedTasks As Boolean,
                                           ByVal bShowPrivate As Boolean, ByVal bOnlyShowTimeless As Boolean,
                                           ByVal bShowOutlookTasks As Boolean, ByVal iFirstOccuranceRestriction As Act.Framework.Activities.FirstInstanceRestriction,
                                           ByVal ActivitySortFieldDescriptor As Act.Framework.Activities.ActivityFieldDescriptor,
                                           ByVal ListSortDirection As System.ComponentModel.ListSortDirection) As Act.Framework.Activities.ActivityList
        ' Each of the three DataSets must hold a "Rules" table with "isEnabled" and "Key" columns.
        ' A missing table or column throws, and the exception is passed to the caller.
        Try
            'Let's change our dsTypes, dsPriorities, dsUsers to our arrays of their enabled keys - start by getting the count from dsTypes
            Dim iCount As Integer = 0
            ' The first pass counts the enabled rows so the key array can be sized exactly. The
            ' count and the fill must use the same test, or the fill will overrun the array.
            For Each ActivityType As DataRow In dsTypes.Tables("Rules").Rows
                If ActivityType.Item("isEnabled") = "TRUE" Then
                    iCount += 1
                End If
            Next
            'lets create a new array with our original array
            Dim iActivityTypeKeys(iCount - 1) As Integer
            'now let's reinsert out contacts back into our original array but this time placing place the selected records in the first part of the array
            Dim iArray2Position As Integer = 0
            For Each ActivityType As DataRow In dsTypes.Tables("Rules").Rows
                If ActivityType.Item("isEnabled") = "TRUE" Then
                    ' Key is converted implicitly to Integer, so a non-numeric key throws.
                    iActivityTypeKeys(iArray2Position) = ActivityType.Item("Key")
                    iArray2Position += 1
                End If
            Next

            'Let's change our dsTypes, dsPriorities, dsUsers to our arrays of their enabled keys - start by getting the count from dsTypes
            Dim iCount2 As Integer = 0
            For Each ActivityPriority As DataRow In dsPriorities.Tables("Rules").Rows
                If ActivityPriority.Item("isEnabled") = "TRUE" Then
                    iCount2 += 1
                End If
            Next
            'lets create a new array with our original array
            Dim iActivityPriorityKeys(iCount2 - 1) As Integer
            'now let's reinsert out contacts back into our original array but this time placing place the selected records in the first part of the array
            Dim iArray2Position2 As Integer = 0
            For Each ActivityPriority As DataRow In dsPriorities.Tables("Rules").Rows
                If ActivityPriority.Item("isEnabled") = "TRUE" Then
                    iActivityPriorityKeys(iArray2Position2) = ActivityPriority.Item("Key")
                    iArray2Position2 += 1
                End If
            Next


            'Let's change our dsTypes, dsPriorities, dsUsers to our arrays of their enabled keys - start by getting the count from dsTypes
            Dim iCount3 As Integer = 0
            For Each User As DataRow In dsUsers.Tables("Rules").Rows
                If User.Item("isEnabled") = "TRUE" Then
                    iCount3 += 1
                End If
            Next
            'lets create a new array with our original array
            Dim iUserKeys(iCount3 - 1) As System.Guid
            'now let's reinsert out contacts back into our original array but this time placing place the selected records in the first part of the array
            Dim iArray2Position3 As Integer = 0
            For Each User As DataRow In dsUsers.Tables("Rules").Rows
                If User.Item("isEnabled") = "TRUE" Then
                    ' The user key is parsed from its text as a Guid. Text not in a Guid format
                    ' throws a FormatException.
                    iUserKeys(iArray2Position3) = New System.Guid(User.Item("Key").ToString)
                    iArray2Position3 += 1
                End If
            Next

            'Return ActivityList
            Return Activities.GetActivityList(HostFramework, ActivityDateFieldDescriptor, _
                                              StartDate, EndDate, iActivityTypeKeys, iActivityPriorityKeys, iUserKeys, _
                                              bShowClearedTasks, bShowPrivate, bOnlyShowTimeless, bShowOutlookTasks, _
                                              iFirstOccuranceRestriction, ActivitySortFieldDescriptor, ListSortDirection)
        Catch exp As Exception
            Throw exp
        End Try
    End Function
#End Region

#Region "Events"
#End Region

End Class
