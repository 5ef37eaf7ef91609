' Runs the context-menu commands of the generic grid view for activities, histories and notes, and
' handles host logoff and closing. Most commands read the selection in usrGridExGeneric.GridEX,
' turn rows into framework objects with GetActivity, GetHistory, GetNote or the Get...ListSelected
' helpers, act on them through the host framework, and finish with RefreshList. Bulk changes
' detach the host event handlers (and, for histories and notes, the grid handlers) before touching
' data and reattach them afterwards, so RefreshList reloads the view once after the whole batch.
' The shared oProgressBar field is recreated by each bulk delete and made visible only above a
' record threshold. The logoff and closing handlers save the current item and preferences once,
' using isLoggingOff to skip repeats.
#Region " Imports "

Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.GallanexEnumorators

Imports Janus.Windows.GridEX

#End Region

Partial Public Class usrViewGeneric
    Inherits System.Windows.Forms.UserControl

#Region " Class Variables "

    ' Preferences.

    ' Class variables.

    ' Host framework.

    ' Progress bar class.

#End Region

#Region " ACT! - Contextual Menus "

#Region " Activity Menu Tools "

    ' Delete Activities.
    Private Sub ActivityDelete()
        ' Deletes the selected activities after a Yes/No prompt whose wording follows the count.
        ' An empty selection returns before any prompt. The outer Catch logs every failure under
        ' "ActivityDelete", so no exception leaves this method.
        Try
            ' True is the same multiple-selection flag that OpenMapit passes to the
            ' Get...ListSelected helpers, so every selected row is included.
            Dim oActivityList As Act.Framework.Activities.ActivityList = GetActivityListSelected(True)
            Dim strEntityName As String = ""

            ' Example: with three rows selected, Case Else builds the prompt "Erase these 3
            ' activities?"; with one row the singular text is used.
            Select Case oActivityList.Count
                Case 0
                    ' Do nothing.
                    Exit Sub
                Case 1
                    strEntityName = "Erase this 1 activity?"
                Case Else
                    strEntityName = "Erase these " & oActivityList.Count.ToString & " activities?"
            End Select

            ' Host handlers are detached before any delete so the host's own change notifications
            ' are not handled here mid-loop. EventAfterDelete is attached so this view receives
            ' each delete raised by the shared Activities class.
            If MessageBox.Show(strEntityName, "Impact - Task List Plus", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
                ' Remove the event handlers.
                RemoveHostAppplicationHandlers()

                ' Display the progress bar.
                AddHandler Gallanex.Common.Classes.Activities.EventAfterDelete, AddressOf Me.Activities_EventAfterDelete

                ' The bar is always created, because the loop and the Close call below use it, but
                ' it is shown only for large batches.
                oProgressBar = New Utilities.frmProgressBar
                oProgressBar.Text = "Impact - Task List Plus: erasing"


                ' More than 10 activities makes the bar visible. Example: 11 activities give
                ' Maximum 11, and each PerformStep advances one step. With 10 or fewer the bar
                ' stays hidden, and the Visible check in the loop skips stepping.
                If oActivityList.Count > 10 Then

                    oProgressBar.Visible = True
                    oProgressBar.ProgressBar1.Value = 0
                    oProgressBar.ProgressBar1.Maximum = oActivityList.Count
                    oProgressBar.Show()
                    oProgressBar.Refresh()

                End If

                ' Suspend notification.
                HostFramework.Activities.SuspendNotification()

                ' Erase the activity.
                Dim oActivity As Act.Framework.Activities.Activity
                ' The inner Try covers only the loop. If one delete throws, the loop stops at that
                ' activity, the user gets a single warning, and ResumeNotification, handler
                ' reattachment, Close and RefreshList still run.
                Dim oActivityAccesor As Act.Framework.ActivityAccessors.ActivityAccessor

                ' Erase all activities.
                Try

                    For Each oActivity In oActivityList

                        ' Each accessor is rebuilt from the activity's own AccessorId and
                        ' AccessorName, so each delete runs under the accessor recorded on that
                        ' activity.
                        oActivityAccesor = New Act.Framework.ActivityAccessors.ActivityAccessor(oActivity.AccessorId, oActivity.AccessorName, Nothing)
                        Gallanex.Common.Classes.Activities.DeleteActivity(HostFramework, oActivity, oActivityAccesor, False)

                        ' Increment the progress bar.
                        If oProgressBar.Visible Then
                            oProgressBar.ProgressBar1.PerformStep()
                        End If

                    Next

                Catch ex As Exception
                    LogError.Write(ex, "Erase_Multiple_Activities_Click:DeleteActivity")
                    MessageBox.Show("Not all activities could be erased.", "Impact - Task List Plus", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End Try

                ' Resume notification.
                HostFramework.Activities.ResumeNotification()

                ' Host application event notifications.
                AddHostAppplicationHandlers()

                ' The progress bar is closed (hidden if it was shown) and released.
                oProgressBar.Close()

                ' Update the list view list.
                RefreshList()
            End If

        Catch ex As Exception

            LogError.Write(ex, "ActivityDelete")

        End Try
    End Sub


    ''' <summary>
    ''' Toggles the cleared state. A single selection is un-cleared if already cleared, otherwise
    ''' cleared through the edit form; a multiple selection is cleared in one batch. There is no
    ''' Catch here, so exceptions reach the caller, but each Finally reattaches the host handlers
    ''' first.
    ''' </summary>
    Private Sub ActivityClear()
        If usrGridExGeneric.GridEX.SelectedItems.Count = 0 Then Exit Sub

        If usrGridExGeneric.GridEX.SelectedItems.Count = 1 Then

            Dim oActivity As Act.Framework.Activities.Activity = Nothing
            ' GetRow returns the grid's current row, so the single-selection path acts on that
            ' row.
            oActivity = GetActivity(usrGridExGeneric.GridEX.GetRow)

            If oActivity Is Nothing = False Then

                ' Remove the event handlers.
                RemoveHostAppplicationHandlers()
                Try

                    ' Routine to receive the event notifications from the activities.
                    AddHandler Gallanex.Common.Classes.Activities.EventAfterDelete, AddressOf Me.Activities_EventAfterDelete

                    ' Clear the activity.
                    If oActivity.IsCleared Then
                        ' RefreshList runs only when the un-clear dialog returns OK; a cancelled
                        ' dialog leaves the list as it is.
                        If Gallanex.Common.Classes.Activities.UnClearActivity(HostApplication, oActivity) = Windows.Forms.DialogResult.OK Then
                            ' Update the ListView.
                            RefreshList()
                        End If
                    Else

                        ' The style comes from odsTypesEditForms as it was last loaded. This path
                        ' does not reload it, unlike ScheduleActivity and ActivityScheduleCustom.
                        Dim oEditStyle As Gallanex.Common.Classes.Activities.EditStyle = Gallanex.Common.Classes.Activities.GetEditStyle(odsTypesEditForms, oActivity.TypeName)
                        ' The FirstSteps and Tempest view modes always force the Private style,
                        ' whatever the type's configured style.
                        If Me.EntityViewMode = EntityViewMode.FirstSteps Or Me.EntityViewMode = EntityViewMode.Tempest Then
                            oEditStyle = Gallanex.Common.Classes.Activities.EditStyle.[Private]
                        End If

                        If Gallanex.Common.Classes.Activities.ClearActivity(HostApplication, Me.HostFramework, oActivity, Nothing, oEditStyle) = Windows.Forms.DialogResult.OK Then
                            ' Update the ListView.
                            RefreshList()
                        End If
                    End If

                Finally
                    ' Host application event notifications.
                    AddHostAppplicationHandlers()
                End Try

            End If

        Else
            ' Get all the activity ids.
            Dim oActivityIds(GetActivityListSelected(True).Count - 1) As Guid
            Dim intCount As Integer

            For Each oActivity As Act.Framework.Activities.Activity In GetActivityListSelected(True)

                oActivityIds(intCount) = oActivity.ActivityId
                intCount += 1

            Next

            ' Get the activities by their guids.
            Dim oActivitiesToClear() As Act.Framework.Activities.Activity = Gallanex.Common.Classes.Activities.GetActivitiesByGuids(HostFramework, oActivityIds, True)

            ' Remove the event handlers.
            RemoveHostAppplicationHandlers()
            Try

                ' Routine to receive the event notifications from the activities.
                AddHandler Gallanex.Common.Classes.Activities.EventAfterDelete, AddressOf Me.Activities_EventAfterDelete

                ' Activities are cleared from the objects reloaded by Guid, not from the grid's
                ' list objects. RefreshList runs after Finally, once for the whole batch.
                Gallanex.Common.Classes.Activities.ClearActivities(HostApplication, HostFramework, oActivitiesToClear)

            Finally
                ' Host application event notifications.
                AddHostAppplicationHandlers()
            End Try

            ' Update the ListView.
            RefreshList()
        End If

    End Sub

    ' Duplicate the activitie.
    Private Sub ActivityDuplicate()
        ' Only a warning is shown; no activity is copied.
        MessageBox.Show("Not implemented at this time in the ACT! SDK.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning)
    End Sub


    ''' <summary>
    ''' The three Schedule wrappers look up an activity type by a fixed index in the host framework
    ''' and pass it to ScheduleActivity.
    ''' </summary>
    Private Sub ScheduleActivityCall()
        ScheduleActivity(HostApplication.ActFramework.Activities.GetActivityType(0))
    End Sub


    Private Sub ScheduleActivityMeeting()
        ScheduleActivity(HostApplication.ActFramework.Activities.GetActivityType(1))
    End Sub


    Private Sub ScheduleActivityToDo()
        ScheduleActivity(HostApplication.ActFramework.Activities.GetActivityType(2))
    End Sub


    Private Sub ScheduleActivity(ByVal aActivityType As Act.Framework.Activities.ActivityType)
        ' Nothing happens when no row is selected. Both custom sub-entity managers are fetched
        ' before branching, because both NewActivity calls below take them.
        Try
            If usrGridExGeneric.GridEX.SelectedItems.Count = 0 Then Exit Sub

            Dim oEntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of Gallanex.Common.Classes.CustomSubEntityGallanex) = Gallanex.Common.Classes.CustomSubEntity.GetEntityManager(HostFramework, Gallanex.Common.Classes.ACTData.GALLANEX_EXTENDED_ACTIVITY)
            Dim oRelationEntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of Gallanex.Common.Classes.CustomSubEntityGallanex) = Gallanex.Common.Classes.CustomSubEntity.GetEntityManager(HostFramework, Gallanex.Common.Classes.ACTData.GALLANEX_RELATION_ENTITY_NAME)

            If usrGridExGeneric.GridEX.SelectedItems.Count = 1 Then
                ' The edit-form table is reloaded from the preferences XML file on each call, so
                ' type-to-style changes apply without restarting the view.
                Me.odsTypesEditForms = Gallanex.Common.Classes.Activities.LoadActivityTypesFromXML(HostFramework, Preferences.xmlFileNameCalendarTypesEditForm, False)
                Dim oEditStyle As Gallanex.Common.Classes.Activities.EditStyle = Gallanex.Common.Classes.Activities.GetEditStyle(odsTypesEditForms, aActivityType.Name)
                If Me.EntityViewMode = EntityViewMode.FirstSteps Or Me.EntityViewMode = EntityViewMode.Tempest Then
                    oEditStyle = Gallanex.Common.Classes.Activities.EditStyle.[Private]
                End If

                ' The Ctrl+Alt check comes after the view-mode override, so holding both keys
                ' opens the form modeless even in FirstSteps or Tempest mode.
                If My.Computer.Keyboard.CtrlKeyDown And My.Computer.Keyboard.AltKeyDown Then
                    oEditStyle = Gallanex.Common.Classes.Activities.EditStyle.Modeless
                End If
                Gallanex.Common.Classes.Activities.NewActivity(HostApplication, HostFramework, EntityDataMode, aActivityType, oEditStyle, oEntityManager, oRelationEntityManager)
            Else
                ' With several rows selected, the new activity gets contacts that depend on the
                ' host table. For companies, groups and opportunities, only the first record of
                ' the list built from the current row supplies contacts. Other tables leave
                ' oContacts as Nothing.
                Dim oContacts As Act.Framework.Contacts.ContactList = Nothing

                Select Case HostTableName
                    Case Gallanex.Common.Classes.ACTData.ACTTableName.Contacts, Gallanex.Common.Classes.ACTData.ACTTableName.Contact
                        oContacts = Gallanex.Common.Classes.Contacts.GetContactListBySelectedGridItems(HostFramework, usrGridExGeneric.GridEX)
                    Case Gallanex.Common.Classes.ACTData.ACTTableName.Companies, Gallanex.Common.Classes.ACTData.ACTTableName.Company
                        Dim oCompanies As Act.Framework.Companies.CompanyList = GetCompanyList(usrGridExGeneric.GridEX.GetRow)
                        If oCompanies.Count > 0 Then
                            oContacts = oCompanies(0).GetContacts(Nothing)
                        End If
                    Case Gallanex.Common.Classes.ACTData.ACTTableName.Groups, Gallanex.Common.Classes.ACTData.ACTTableName.Group
                        Dim oGroups As Act.Framework.Groups.GroupList = GetGroupList(usrGridExGeneric.GridEX.GetRow)
                        If oGroups.Count > 0 Then
                            oContacts = oGroups(0).GetContacts(Nothing)
                        End If
                    Case Gallanex.Common.Classes.ACTData.ACTTableName.Opportunities, Gallanex.Common.Classes.ACTData.ACTTableName.Opportunity
                        Dim oOpportunities As Act.Framework.Opportunities.OpportunityList = GetOpportunityList(usrGridExGeneric.GridEX.GetRow)
                        If oOpportunities.Count > 0 Then
                            oContacts = oOpportunities(0).GetContacts(Nothing)
                        End If
                End Select

                ' Now.Date is midnight today, so the activity spans today 00:00 to 00:15. The
                ' style here is always Private, whatever the view mode or keys.
                Gallanex.Common.Classes.Activities.NewActivity(HostApplication, HostFramework, EntityDataMode, aActivityType, Now.Date, Now.Date.AddMinutes(15), oContacts, Gallanex.Common.Classes.Activities.EditStyle.[Private], oEntityManager, oRelationEntityManager)
            End If

        Catch ex As Exception

            LogError.Write(ex, "ScheduleActivity")

        End Try
    End Sub


    ''' <summary>
    ''' The context menu is closed before any lookup, so it is gone even if scheduling fails. The
    ''' type is chosen from the clicked command's tag, and contacts come from the current selection.
    ''' </summary>
    Private Sub ActivityScheduleCustom(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs)
        ContextMenuACTContacts.Close()

        Try

            Dim oCalendarDelegateGrantor As Act.Framework.CalendarDelegates.CalendarDelegateGrantor = HostFramework.CalendarDelegates.GetCalendarDelegateGrantorByAccessorId(HostFramework.Contacts.GetMyRecord.ID)
            Dim oActivityType As Act.Framework.Activities.ActivityType = Nothing

            ' sender is typed Object, so TagString is resolved late-bound at run time. The loop
            ' compares each type's Guid string with the tag; if several match, the last one wins.
            If sender.TagString IsNot Nothing Then
                For Each oActTypeTemp As Act.Framework.Activities.ActivityType In HostFramework.Activities.GetActivityTypes(False)
                    If oActTypeTemp.ActivityTypeGuid.ToString = sender.TagString Then
                        oActivityType = oActTypeTemp
                    End If
                Next
            End If

            ' Default to a Meeting.
            If oActivityType Is Nothing Then oActivityType = HostFramework.Activities.GetActivityType(1)

            ' Ensure that any form is displayed.
            Me.odsTypesEditForms = Gallanex.Common.Classes.Activities.LoadActivityTypesFromXML(HostFramework, Preferences.xmlFileNameCalendarTypesEditForm, False)
            ' As in ScheduleActivity: the reloaded table gives the style, the FirstSteps and
            ' Tempest modes force Private, and Ctrl+Alt, checked last, forces Modeless.
            Dim oEditStyle As Gallanex.Common.Classes.Activities.EditStyle = Gallanex.Common.Classes.Activities.GetEditStyle(odsTypesEditForms, oActivityType.Name)
            If Me.EntityViewMode = EntityViewMode.FirstSteps Or Me.EntityViewMode = EntityViewMode.Tempest Then
                oEditStyle = Gallanex.Common.Classes.Activities.EditStyle.[Private]
            End If

            If My.Computer.Keyboard.CtrlKeyDown And My.Computer.Keyboard.AltKeyDown Then
                oEditStyle = Gallanex.Common.Classes.Activities.EditStyle.Modeless
            End If

            Dim oEntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of Gallanex.Common.Classes.CustomSubEntityGallanex) = Gallanex.Common.Classes.CustomSubEntity.GetEntityManager(HostFramework, Gallanex.Common.Classes.ACTData.GALLANEX_EXTENDED_ACTIVITY)
            Dim oRelationEntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of Gallanex.Common.Classes.CustomSubEntityGallanex) = Gallanex.Common.Classes.CustomSubEntity.GetEntityManager(HostFramework, Gallanex.Common.Classes.ACTData.GALLANEX_RELATION_ENTITY_NAME)
            ' This overload receives every selected contact, not just the current row's.
            Gallanex.Common.Classes.Activities.NewActivity(HostApplication, HostFramework, EntityDataMode, oActivityType, oEditStyle, oEntityManager, oRelationEntityManager, GetContactListSelected(True))

        Catch ex As Exception

            LogError.Write(ex, "ActivityScheduleCustom")

        End Try
    End Sub


#End Region

#Region " History Menu Tools "

    ' Open the MapIt functionality.
    Public Sub OpenMapit()
        ' Opens the map form with two contact lists: the user's own record, and the contacts
        ' behind the current selection.
        Try
            Dim oContactList As Act.Framework.Contacts.ContactList
            Dim oCurrentRecordsContacts As Act.Framework.Contacts.ContactList = Nothing
            Dim blnMultipleSelectionAllowed As Boolean = True
            Dim blnReturnOnlyChildContacts As Boolean = False

            ' Contacts tables pass the selected contacts directly. Company, group, opportunity and
            ' activity selections are turned into their related contacts with
            ' blnReturnOnlyChildContacts False. Any other table name is treated as a custom
            ' sub-entity.
            Select Case HostTableName
                Case Gallanex.Common.Classes.ACTData.ACTTableName.Contacts, Gallanex.Common.Classes.ACTData.ACTTableName.Contact
                    oCurrentRecordsContacts = GetContactListSelected(True)
                Case Gallanex.Common.Classes.ACTData.ACTTableName.Companies, Gallanex.Common.Classes.ACTData.ACTTableName.Company
                    oCurrentRecordsContacts = Gallanex.Common.Classes.Companies.GetContacts(Me.HostFramework, Me.GetCompanyListSelected(blnMultipleSelectionAllowed), blnReturnOnlyChildContacts)
                Case Gallanex.Common.Classes.ACTData.ACTTableName.Groups, Gallanex.Common.Classes.ACTData.ACTTableName.Group
                    oCurrentRecordsContacts = Gallanex.Common.Classes.Groups.GetContacts(Me.HostFramework, Me.GetGroupListSelected(blnMultipleSelectionAllowed), blnReturnOnlyChildContacts)
                Case Gallanex.Common.Classes.ACTData.ACTTableName.Opportunities, Gallanex.Common.Classes.ACTData.ACTTableName.Opportunity
                    oCurrentRecordsContacts = Gallanex.Common.Classes.Opportunities.GetContacts(Me.HostFramework, Me.GetOpportunityListSelected(blnMultipleSelectionAllowed), blnReturnOnlyChildContacts)
                Case Gallanex.Common.Classes.ACTData.ACTTableName.Activities
                    oCurrentRecordsContacts = Gallanex.Common.Classes.Activities.GetContacts(Me.HostFramework, Me.GetActivityListSelected(blnMultipleSelectionAllowed), blnReturnOnlyChildContacts)
                Case Else
                    oCurrentRecordsContacts = Gallanex.Common.Classes.CustomSubEntity.GetContacts(Me.HostFramework, Me.GetCustomSubEntityList(blnMultipleSelectionAllowed), blnReturnOnlyChildContacts)
            End Select

            ' The user's record is wrapped as a one-item ContactList because the form takes a list
            ' in that position.
            oContactList = Me.HostFramework.Contacts.GetContactAsContactList(Me.HostFramework.Contacts.GetMyRecord)

            Dim oMapitConfig As New frmMapit(HostApplication, HostFramework, oContactList, oCurrentRecordsContacts)
            ' Show (not ShowDialog) leaves the form modeless, so this method returns while the map
            ' is still open.
            oMapitConfig.Show()

        Catch ex As Exception
            LogError.Write(ex, "OpenMapit")
        End Try
    End Sub


    Private Sub HistoryCreate()
        ' Passing Nothing as the history makes the record form create a new entry instead of
        ' editing one.
        Dim frmHistoryInsert As New Gallanex.Common.Views.frmRecordHistory(HostApplication, HostFramework, Preferences, Nothing)

        ' RefreshList runs only on OK; the form is disposed after either answer.
        If frmHistoryInsert.ShowDialog() = Windows.Forms.DialogResult.OK Then

            ' Update the ListView.
            RefreshList()

        End If
        frmHistoryInsert.Dispose()
    End Sub


    Private Sub HistoryEdit()
        Try
            ' The history comes from the grid's current row; if it cannot be resolved, an
            ' information message is shown instead.
            Dim oHistory As Act.Framework.Histories.History = GetHistory(usrGridExGeneric.GridEX.GetRow)

            If oHistory Is Nothing = False Then

                ' EditingActive stays True while the modal edit dialog is open and is set back to
                ' False after it closes.
                EditingActive = True
                Dim frmHistoryEdit As New Gallanex.Common.Views.frmRecordHistory(HostApplication, HostFramework, Preferences, oHistory)

                If frmHistoryEdit.ShowDialog() = Windows.Forms.DialogResult.OK Then

                    ' Update the ListView.
                    RefreshList()

                End If
                EditingActive = False
            Else
                MessageBox.Show("History could not be found.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

        Catch ex As Exception
            LogError.Write(ex, "HistoryEdit")
        End Try
    End Sub

    ''' <summary>
    ''' Returns True after a confirmed delete and False after a No. Nothing runs unless the current
    ''' grid row has a data row behind it. A count of 0, or an exception that is logged, falls
    ''' through to the function's default value, False.
    ''' </summary>
    Private Function HistoryDelete() As Boolean
        Try
            Dim oHistory As Act.Framework.Histories.History
            If usrGridExGeneric.GridEX.GetRow(usrGridExGeneric.GridEX.Row).DataRow Is Nothing = False Then
                Select Case usrGridExGeneric.GridEX.SelectedItems.Count
                    Case 0

                    Case 1
                        ' MessageBoxDefaultButton.Button2 makes No the default answer, so pressing
                        ' Enter does not delete.
                        If MessageBox.Show("Are you sure you want to delete this " & EntityName & " record?" & Chr(13) & Chr(13) & "Deleting cannot be undone.", "Gallanex.UI.Impact.v5", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then

                            ' The single-item path deletes the history of the current row, read
                            ' through GetRow, rather than through the selected-items collection.
                            oHistory = GetHistory(usrGridExGeneric.GridEX.GetRow)
                            HostFramework.Histories.DeleteHistory(oHistory)

                            ' Update the ListView.
                            RefreshList()
                            Return True
                        Else
                            Return False
                        End If
                    ' For a bulk delete, the grid and host handlers are detached before the prompt
                    ' and reattached after either answer, so the list is refreshed once at the
                    ' end.
                    Case Else
                        ' Remove the event handlers.
                        GridEXRemoveHandlers()
                        RemoveHostAppplicationHandlers()

                        Dim intRecordCount As Integer = usrGridExGeneric.GridEX.SelectedItems.Count
                        Dim strMsgConfirm As String = "Are you sure you want to delete these " & intRecordCount.ToString & " " & EntityName & " records?" & Chr(13) & Chr(13) & "Deleting cannot be undone."
                        Dim blnDeleteSuccessful As Boolean = False

                        If MessageBox.Show(strMsgConfirm, "Gallanex.UI.Impact.v5", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                            ' Set the progression bar.
                            oProgressBar = New Utilities.frmProgressBar
                            oProgressBar.Text = "Gallanex.UI.Impact.v5: deleting"

                            ' The bar appears only above 3 records. Example: 5 selected gives
                            ' Maximum 5 and five PerformStep calls; with 3 or fewer it stays
                            ' hidden, and stepping is skipped.
                            If intRecordCount > 3 Then
                                oProgressBar.Visible = True
                                oProgressBar.ProgressBar1.Value = 0
                                oProgressBar.ProgressBar1.Maximum = intRecordCount
                                oProgressBar.Show()
                                oProgressBar.Refresh()
                            End If

                            oHistory = Nothing
                            ' Erase all histories.
                            For Each gxsiRecordToDelete As GridEXSelectedItem In usrGridExGeneric.GridEX.SelectedItems
                                oHistory = GetHistory(gxsiRecordToDelete.GetRow)

                                ' A failing delete is ignored so the remaining items are still
                                ' processed. blnDeleteSuccessful therefore reports that the user
                                ' confirmed, not that every history was deleted.
                                Try
                                    If oHistory Is Nothing = False Then
                                        HostFramework.Histories.DeleteHistory(oHistory)
                                    End If

                                Catch ex As Exception

                                End Try

                                ' Increment the progress bar.
                                If oProgressBar.Visible Then
                                    oProgressBar.ProgressBar1.PerformStep()
                                End If
                            Next

                            ' Close is called whether or not the bar was ever shown.
                            oProgressBar.Close()
                            blnDeleteSuccessful = True

                        Else
                            blnDeleteSuccessful = False

                        End If

                        Me.GridEXAddHandlers()
                        Me.AddHostAppplicationHandlers()
                        ' Update the ListView.
                        RefreshList()
                        Return blnDeleteSuccessful

                End Select

            End If

        Catch ex As Exception
            LogError.Write(ex, "HistoryDelete")
        End Try
    End Function


    Private Sub HistoryDuplicate()
        MessageBox.Show("Not support by the ACT! SDK at this time.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning)
    End Sub

#End Region

#Region " Note Menu Tools "

    Private Sub NoteCreate()
        ' InsertNote returns a Boolean, and the list is refreshed only when it returns True.
        If HostApplication.UINoteManager.InsertNote Then
            ' Update the ListView.
            RefreshList()
        End If
    End Sub


    Private Sub NoteEdit()
        Try
            ' The note comes from the grid's current row; if it cannot be resolved, an information
            ' message is shown instead.
            Dim oNote As Act.Framework.Notes.Note = GetNote(usrGridExGeneric.GridEX.GetRow)

            If oNote Is Nothing = False Then

                EditingActive = True
                Dim frmNoteEdit As New Gallanex.Common.Views.frmRecordNote(HostApplication, HostFramework, Preferences, oNote)
                ' Finally resets EditingActive and disposes the form even if the dialog throws;
                ' the outer Catch then logs the error.
                Try

                    If frmNoteEdit.ShowDialog() = Windows.Forms.DialogResult.OK Then

                        ' Update the ListView.
                        RefreshList()

                    End If
                Finally
                    EditingActive = False
                    frmNoteEdit.Dispose()
                End Try
            Else

                MessageBox.Show("Note could not be found.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)

            End If

        Catch ex As Exception
            LogError.Write(ex, "NoteEdit")
        End Try
    End Sub


    ''' <summary>
    ''' Follows the same steps as HistoryDelete for notes: a data-row guard, a single-item path on
    ''' the current row, and a bulk path with the bar above 3 records and per-item errors ignored. A
    ''' count of 0 or a logged exception returns the default False.
    ''' </summary>
    Private Function NoteDelete() As Boolean
        Try
            Dim oNote As Act.Framework.Notes.Note
            If usrGridExGeneric.GridEX.GetRow(usrGridExGeneric.GridEX.Row).DataRow Is Nothing = False Then
                Select Case usrGridExGeneric.GridEX.SelectedItems.Count
                    Case 0

                    Case 1
                        If MessageBox.Show("Are you sure you want to delete this " & EntityName & " record?" & Chr(13) & Chr(13) & "Deleting cannot be undone.", "Gallanex.UI.Impact.v5", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then

                            ' The single-item path deletes the note of the current row, read
                            ' through GetRow, rather than through the selected-items collection.
                            oNote = GetNote(usrGridExGeneric.GridEX.GetRow)
                            HostFramework.Notes.DeleteNote(oNote)

                            ' Update the ListView.
                            RefreshList()
                            Return True
                        Else
                            Return False
                        End If
                    Case Else
                        ' Remove the event handlers.
                        GridEXRemoveHandlers()
                        RemoveHostAppplicationHandlers()

                        Dim intRecordCount As Integer = usrGridExGeneric.GridEX.SelectedItems.Count
                        Dim strMsgConfirm As String = "Are you sure you want to delete these " & intRecordCount.ToString & " " & EntityName & " records?" & Chr(13) & Chr(13) & "Deleting cannot be undone."
                        Dim blnDeleteSuccessful As Boolean = False

                        If MessageBox.Show(strMsgConfirm, "Gallanex.UI.Impact.v5", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                            ' Set the progression bar.
                            oProgressBar = New Utilities.frmProgressBar
                            oProgressBar.Text = "Gallanex.UI.Impact.v5: deleting"

                            If intRecordCount > 3 Then
                                oProgressBar.Visible = True
                                oProgressBar.ProgressBar1.Value = 0
                                oProgressBar.ProgressBar1.Maximum = intRecordCount
                                oProgressBar.Show()
                                oProgressBar.Refresh()
                            End If

                            oNote = Nothing
                            ' Erase all notes.
                            For Each gxsiRecordToDelete As GridEXSelectedItem In usrGridExGeneric.GridEX.SelectedItems
                                ' A selected item whose note cannot be resolved is skipped, but
                                ' still advances the progress bar.
                                oNote = GetNote(gxsiRecordToDelete.GetRow)

                                Try
                                    If oNote Is Nothing = False Then
                                        HostFramework.Notes.DeleteNote(oNote)
                                    End If

                                Catch ex As Exception

                                End Try

                                ' Increment the progress bar.
                                If oProgressBar.Visible Then
                                    oProgressBar.ProgressBar1.PerformStep()
                                End If
                            Next

                            oProgressBar.Close()
                            blnDeleteSuccessful = True

                        Else
                            blnDeleteSuccessful = False

                        End If

                        Me.GridEXAddHandlers()
                        Me.AddHostAppplicationHandlers()
                        ' Update the ListView.
                        RefreshList()
                        Return blnDeleteSuccessful

                End Select

            End If

        Catch ex As Exception
            LogError.Write(ex, "NoteDelete")
        End Try
    End Function


    Private Sub NoteDuplicate()
        ' Only a warning is shown; no note is copied.
        MessageBox.Show("Not supported by the ACT! SDK at this time.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning)
    End Sub

#End Region

    ''' <summary>
    ''' Public logoff entry point that runs unconditionally. Handlers are removed first so host
    ''' notifications raised while saving are not handled here. The current item and preferences are
    ''' saved, the entity descriptor and manager are released, and isLoggingOff is set so the event
    ''' handlers below skip the same work.
    ''' </summary>
    Public Sub HostApplicationBeforeLogoff()

        Me.RemoveHostAppplicationHandlers()
        ' SubItemSave is called directly with the binding source as sender and empty event
        ' arguments.
        Me.SubItemSave(Me.EntityBindingSource, New System.EventArgs())
        SavePreferences()

        Me.EntityDescriptor = Nothing
        Me.EntityManager = Nothing

        Me.isLoggingOff = True

    End Sub


    Private Sub HostApplicationBeforeLogoff(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Runs the same shutdown steps as the public overload, but only once: isLoggingOff makes
        ' any later logoff or closing event do nothing.
        If Me.isLoggingOff = False Then
            Me.RemoveHostAppplicationHandlers()
            Me.SubItemSave(Me.EntityBindingSource, New System.EventArgs())
            SavePreferences()

            Me.EntityDescriptor = Nothing
            Me.EntityManager = Nothing

            Me.isLoggingOff = True
        End If

    End Sub


    ''' <summary>
    ''' The same once-only shutdown on UI closing, except that EntityManager is left set.
    ''' </summary>
    Private Sub HostApplicationUIClosing(ByVal sender As Object, ByVal e As System.EventArgs)
        If Me.isLoggingOff = False Then
            Me.RemoveHostAppplicationHandlers()
            Me.SubItemSave(Me.EntityBindingSource, New System.EventArgs())
            SavePreferences()

            Me.EntityDescriptor = Nothing
            Me.isLoggingOff = True
        End If

    End Sub

    Private Sub SavePreferencesEntityMessage(ByVal lDisplayMessge As Boolean)
        ' The confirmation appears only when asked for and SavePreferences returns True. The
        ' file name shown depends on whether the splitter is in double view.
        If SavePreferences() AndAlso lDisplayMessge Then
            ' The confirmation names the layout file of the current splitter mode, with the entity
            ' prefix and the ".Layout" suffix removed. Example: with EntityName "Contacts", the
            ' file "Contacts.Default.Layout" is shown as 'Default'.
            If SplitContainerGetViewMode() = SplitterMode.DoubleView Then
                MessageBox.Show("The layout named '" & CurrentGridExLayoutFileNameBothView.Replace(Me.EntityName & ".", "").Replace(".Layout", "") & "' has been saved.", "Gallanex.UI.Impact.v5", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            Else
                MessageBox.Show("The layout named '" & CurrentGridExLayoutFileNameListView.Replace(Me.EntityName & ".", "").Replace(".Layout", "") & "' has been saved.", "Gallanex.UI.Impact.v5", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Returns the result of the parameterless SavePreferences overload, which is the same call the
    ''' logoff and closing handlers make.
    ''' </summary>
    Public Function SavePreferences(ByVal isClosing As Boolean) As Boolean
        Return SavePreferences()
    End Function

#End Region

End Class
