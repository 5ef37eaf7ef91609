' Routes the view's delete, duplicate, edit, create and schedule commands according to the host
' table the grid is showing. For custom sub-entities it works on the selected grid rows itself: it
' maps each row to an item with GetSubEntityItem, raises before and after events that subscribers
' can cancel, calls the CustomSubEntity helpers and then reloads the list. For Act contacts,
' companies and groups it calls the host application's UI managers or the framework's delete
' methods. For history, activities and some note actions it only shows a message. The scheduling
' methods work out an activity type, an edit style and the two sub-entity managers, then pass them
' to Activities.NewActivity. Permission denials are shown to the user, while other exceptions are
' written to LogError and the caller gets False or Nothing.
Imports Gallanex.Common.Classes.ACTData
Imports Gallanex.Common.Utilities
Imports Act.Framework.ApplicationEntities
Imports Act.Framework.Contacts
Imports Janus.Windows.GridEX.EditControls
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.Classes
Imports Janus.Windows.GridEX
Imports Janus.Windows.FilterEditor
Imports Act.Shared.Licensing
Imports Janus.Windows.ExplorerBar
Imports Act.Framework.UtilityClasses
Imports System.IO
Imports System.Text.RegularExpressions
Imports Act.Framework.Groups
Imports Act.Framework.Companies
Imports Act.Framework.Opportunities
Imports Act.Framework.MutableEntities
Imports Gallanex.Common.Classes.ExceptionCustom
Imports Act.Framework.Activities
Imports Act.UI.Contacts
Imports Act.Framework
Imports Act.Framework.XMLInformationals
Imports Gallanex.Common.Classes.CustomEntities
Imports Act.Framework.CustomEntities

Partial Public Class usrViewGeneric
    Inherits System.Windows.Forms.UserControl

    'Events


#Region "SubItem"

    ''' <summary>
    ''' Returns True only from the custom sub-entity branch, and only when that delete succeeds. The
    ''' Act-entity helpers ask for their own confirmation and return nothing, so after them this
    ''' function falls through to Return False whether or not records were removed.
    ''' </summary>
    Public Function SubItemDelete() As Boolean
        Try
            Dim oGridEX As Janus.Windows.GridEX.GridEX = Me.usrGridExGeneric.GridEX
            ' With nothing selected the function returns at once, so no helper opens a
            ' confirmation dialog for an empty selection.
            If oGridEX.SelectedItems.Count = 0 Then Return False

            Select Case Me.HostTableName
                Case ACTTableName.Contact
                    ContactDelete()
                Case ACTTableName.Company
                    CompanyDelete()
                Case ACTTableName.Group
                    GroupDelete()
                Case ACTTableName.Opportunity
                    OpportunityDelete()
                Case ACTTableName.Activity
                    ActivityDelete()
                Case ACTTableName.History
                    HistoryDelete()
                Case ACTTableName.Note
                    NoteDelete()
                Case ACTTableName.CustomSubEntity
                    ' Custom sub-entities go to the overload with NeedtoRefresh set to True, so
                    ' the grid reloads after a multi-row delete.
                    Return SubItemDelete(True)
            End Select

        Catch GridEXPermissionException As Act.Framework.PermissionDeniedException
            ' A permission denial that reaches this point is shown in a message box rather than
            ' logged, so the user learns why nothing was deleted.
            MessageBox.Show(GridEXPermissionException.Message, "Permission Denied", MessageBoxButtons.OK, MessageBoxIcon.Hand)

        Catch ex As Exception
            LogError.Write(ex, "SubItemDelete")
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Deletes the selected custom sub-entity rows after a Yes/No confirmation whose default button
    ''' is No. It returns the outcome of the delete, and False when the current row has no data row,
    ''' when nothing is selected, when the user declines or when an exception is logged.
    ''' </summary>
    Public Function SubItemDelete(ByVal NeedtoRefresh As Boolean) As Boolean
        Try
            If Me.usrGridExGeneric.GridEX.GetRow(Me.usrGridExGeneric.GridEX.Row).DataRow Is Nothing = False Then
                Select Case Me.usrGridExGeneric.GridEX.SelectedItems.Count
                    Case 0

                    ' With one row selected, the item deleted is the grid's current row rather
                    ' than the selected item, and the list is refreshed whatever NeedtoRefresh is.
                    Case 1
                        If MessageBox.Show("Are you sure you want to delete this " & EntityName & " record?" & vbCr & vbCr & "Deleting cannot be undone.", "Gallanex.UI.Impact.v4", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                            Dim oItem As CustomSubEntityGallanex = Me.GetSubEntityItem(Me.usrGridExGeneric.GridEX.GetRow(Me.usrGridExGeneric.GridEX.Row))
                            ' The exception is caught by the outer handler, logged, and the
                            ' function returns False.
                            If oItem Is Nothing Then Throw New ACTCustomException("PopulateGridExRow: GetCurrentSubEntityItem returned nothing")
                            Dim bResult As Boolean = SubItemDelete(oItem)
                            RefreshList()
                            Return bResult
                        End If
                        Return False

                    Case Else
                        ' The count is taken before the loop and becomes the progress maximum. The
                        ' progress form is only shown for more than three rows: with 2 selected it
                        ' is created but stays hidden, and PerformStep is skipped because Visible
                        ' is False.
                        Dim iCount As Integer = Me.usrGridExGeneric.GridEX.SelectedItems.Count
                        Dim sMessage As String = "Are you sure you want to delete these " & Me.usrGridExGeneric.GridEX.SelectedItems.Count.ToString & " " & EntityName & " records?" & vbCr & vbCr & "Deleting cannot be undone."
                        If MessageBox.Show(sMessage, "Gallanex.UI.Impact.v4", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                            oProgressBar = New frmProgressBar
                            oProgressBar.Text = "Gallanex.UI.Impact.v4: deleting"
                            If iCount > 3 Then
                                oProgressBar.Visible = True
                                oProgressBar.ProgressBar1.Value = 0
                                oProgressBar.ProgressBar1.Maximum = iCount
                                oProgressBar.Show()
                                oProgressBar.Refresh()
                            End If

                            ' Holds the result for the latest item handled, and the loop stops at
                            ' the first False, so earlier deletes stay done. For example, with 5
                            ' rows selected and the third cancelled by EventBeforeDelete, two
                            ' items are deleted and the function returns False.
                            Dim bSuccess As Boolean = False
                            Try
                                Dim oGridEXRow As GridEXSelectedItem
                                For Each oGridEXRow In Me.usrGridExGeneric.GridEX.SelectedItems
                                    ' Only record rows count, so group header and total rows in
                                    ' the selection are passed over without moving the progress
                                    ' bar.
                                    If oGridEXRow.RowType = Janus.Windows.GridEX.RowType.Record Then
                                        Dim oItem As CustomSubEntityGallanex = Nothing
                                        If oGridEXRow.RowType = Janus.Windows.GridEX.RowType.Record Then oItem = Me.GetSubEntityItem(oGridEXRow.GetRow)
                                        ' A record that maps to no item leaves bSuccess unchanged.
                                        ' On the first row that means False and the loop stops.
                                        ' After a successful delete it stays True and the loop
                                        ' goes on.
                                        If oItem Is Nothing = False Then
                                            ' The arguments carry the binding source's current
                                            ' item, the manager, the grid and the entity
                                            ' preferences, so handlers can inspect the context and
                                            ' set Cancel to stop this item and end the loop.
                                            Dim oArgs As CustomEntityItemEventArgs = New CustomEntityItemEventArgs(oItem, CType(EntityBindingSource.Current, CustomSubEntityGallanex), EntityName, EntityManager, EntityBindingSource, Me.usrGridExGeneric.GridEX, PreferencesEntity)
                                            RaiseEvent EventBeforeDelete(oItem, oArgs)
                                            If Not oArgs.Cancel Then
                                                bSuccess = CustomSubEntity.SubEntityItemDelete(EntityBindingSource, oItem)
                                                ' A new arguments object is built after the delete
                                                ' so EventAfterDelete sees the binding source's
                                                ' current item as it is once the item has been
                                                ' removed.
                                                oArgs = New CustomEntityItemEventArgs(oItem, CType(EntityBindingSource.Current, CustomSubEntityGallanex), EntityName, EntityManager, EntityBindingSource, Me.usrGridExGeneric.GridEX, PreferencesEntity)
                                                RaiseEvent EventAfterDelete(oItem, oArgs)
                                            Else
                                                bSuccess = False
                                            End If
                                        End If
                                        If oProgressBar.Visible Then oProgressBar.ProgressBar1.PerformStep()
                                        ' DoEvents lets the progress form repaint between deletes.
                                        ' It also lets other pending UI messages run while the
                                        ' loop is still going.
                                        Application.DoEvents()
                                        If Not bSuccess Then Exit For
                                    End If
                                Next

                            Finally
                                ' Finally closes the progress form even when a delete throws. The
                                ' exception then reaches the outer Catch, is logged, and the
                                ' function returns False.
                                oProgressBar.Close()
                            End Try
                            ' A caller that deletes in bulk can pass False and reload the grid
                            ' once itself.
                            If NeedtoRefresh Then RefreshList()
                            Return bSuccess
                        End If
                        Return False
                End Select
            End If

        Catch ex As Exception
            LogError.Write(ex, "SubItemDelete:NeedtoRefresh")
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Sends the duplicate command to the handler for the host table and always returns Nothing.
    ''' ShowDuplicatePattern only matters for custom sub-entities.
    ''' </summary>
    Public Function SubItemDuplicate(ByVal ShowDuplicatePattern As Boolean) As CustomSubEntityGallanex
        Try
            Cursor.Current = Cursors.WaitCursor
            Select Case Me.HostTableName
                Case ACTTableName.Contact
                    ContactDuplicate()
                Case ACTTableName.Company
                    CompanyDuplicate()
                Case ACTTableName.Group
                    GroupDuplicate()
                Case ACTTableName.Opportunity
                    OpportunityDuplicate()
                Case ACTTableName.Activity
                    ActivityDuplicate()
                Case ACTTableName.History
                    HistoryDuplicate()
                Case ACTTableName.Note
                    NoteDuplicate()
                Case ACTTableName.CustomSubEntity
                    SubEntityItemDuplicate(ShowDuplicatePattern)
            End Select

        Catch ex As Exception
            LogError.Write(ex, "SubItemDuplicate:NoParms")
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Duplicates the grid's current custom sub-entity row. EventBeforeDuplicate can cancel the
    ''' copy. When CustomSubEntity.SubEntityItemDuplicate returns a new item, both EventAfterNew and
    ''' EventAfterDuplicate are raised, so subscribers to either one see the copy. The list is then
    ''' reloaded and the new item is selected.
    ''' </summary>
    Public Sub SubEntityItemDuplicate(ByVal ShowDuplicatePattern As Boolean)
        Try
            If Me.usrGridExGeneric.GridEX.SelectedItems.Count = 0 Then
                Exit Sub
            End If

            Cursor.Current = Cursors.WaitCursor
            If Me.usrGridExGeneric.GridEX.GetRow(Me.usrGridExGeneric.GridEX.Row) Is Nothing = False Then
                Dim oItem As CustomSubEntityGallanex = Me.GetSubEntityItem(Me.usrGridExGeneric.GridEX.GetRow(Me.usrGridExGeneric.GridEX.Row))
                If oItem Is Nothing = False Then
                    Dim oArgs As CustomEntityItemEventArgs = New CustomEntityItemEventArgs(oItem, CType(EntityBindingSource.Current, CustomSubEntityGallanex), EntityName, EntityManager, EntityBindingSource, Me.usrGridExGeneric.GridEX, PreferencesEntity)
                    RaiseEvent EventBeforeDuplicate(oItem, oArgs)
                    If Not oArgs.Cancel Then
                        Dim oNewItem As CustomSubEntityGallanex = Nothing
                        oNewItem = CustomSubEntity.SubEntityItemDuplicate(HostApplication, HostFramework, oItem, EntityBindingSource, EntityManager, Preferences, PreferencesEntity, ShowDuplicatePattern, RuntimeMode)
                        If oNewItem Is Nothing = False Then
                            oArgs = New CustomEntityItemEventArgs(oNewItem, CType(EntityBindingSource.Current, CustomSubEntityGallanex), EntityName, EntityManager, EntityBindingSource, Me.usrGridExGeneric.GridEX, PreferencesEntity)
                            RaiseEvent EventAfterNew(oNewItem, oArgs)
                            oArgs = New CustomEntityItemEventArgs(oNewItem, CType(EntityBindingSource.Current, CustomSubEntityGallanex), EntityName, EntityManager, EntityBindingSource, Me.usrGridExGeneric.GridEX, PreferencesEntity)
                            RaiseEvent EventAfterDuplicate(oNewItem, oArgs)
                            RefreshList()
                            ' RefreshList runs first so the new item is part of the reloaded list
                            ' before it is looked up by its ID.
                            SetCustomEntityDataRowByID(oNewItem.ID, True)
                        End If
                    End If
                End If
            End If

        Catch GridEXPermissionException As Act.Framework.PermissionDeniedException
            MessageBox.Show(GridEXPermissionException.Message, "Permission Denied", MessageBoxButtons.OK, MessageBoxIcon.Hand)

        Catch exEmpty As Act.Framework.MutableEntities.MutableEntity.FieldCollection.EmptyValueFieldException
            ' A required field left empty while copying is reported to the user instead of being
            ' logged.
            MessageBox.Show(exEmpty.Message, "Empty Value", MessageBoxButtons.OK, MessageBoxIcon.Hand)

        Catch ex As Exception
            LogError.Write(ex, "usrGridExControl:Duplicate")
        End Try
    End Sub

#End Region

#Region "History"

    ''' <summary>
    ''' Opens the history form as a modal dialog with Nothing where HistoryEdit passes the selected
    ''' history, and disposes the form when the dialog closes.
    ''' </summary>
    Private Sub HistoryCreate()
        Dim oFRM As frmRecordHistory
        oFRM = New frmRecordHistory(HostApplication, HostFramework, Preferences, Nothing)
        oFRM.ShowDialog()
        oFRM.Dispose()
    End Sub

    Private Sub HistoryEdit()
        Try
            Dim oFRM As frmRecordHistory
            ' Reads the history for the grid's current row. When there is none, the method does
            ' nothing.
            Dim oHistory As Act.Framework.Histories.History = Me.GetHistory(Me.usrGridExGeneric.gridEX.GetRow)
            If oHistory Is Nothing = False Then
                oFRM = New frmRecordHistory(HostApplication, HostFramework, Preferences, oHistory)
                oFRM.ShowDialog()
            Else

            End If

        Catch ex As Exception
            LogError.Write(ex, "HistoryEdit")
        End Try


    End Sub

    Private Sub HistoryDelete()
        ' Only shows a message, so SubItemDelete returns False for history without deleting
        ' anything.
        MessageBox.Show("Not implemented at this time. Please go to the details view and use the menu to delete.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

    End Sub

    Private Sub HistoryDuplicate()
        MessageBox.Show("Not implemented at this time in the ACT! SDK.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

    End Sub
#End Region

#Region "Note"

    Private Sub NoteCreate()
        ' Note creation goes entirely through the host application's note manager, with no use of
        ' the grid selection.
        HostApplication.UINoteManager.InsertNote()
    End Sub

    Private Sub NoteEdit()
        ' Only informs the user; no note is opened.
        MessageBox.Show("Not supported in the ACT SDK at this time.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
    End Sub

#End Region

#Region "GridExContact"

    Private Sub ContactEdit()
        ' Opens the host application's current contact, not the grid row, so it depends on the
        ' host's current record matching the selected row.
        Gallanex.Common.Classes.ACTAPPFunctions.ShowContact(HostApplication, HostApplication.ApplicationState.CurrentContact)

    End Sub

    Private Sub ContactDelete()

        ' The context menu is closed first so it does not stay open behind the confirmation
        ' dialog.
        Me.ContextMenuACTContacts.Close()
        If Me.usrGridExGeneric.GridEX.SelectedItems.Count = 0 Then
            Exit Sub
        End If

        Try
            Dim oGridEXRow As GridEXSelectedItem
            ' Only contact IDs are collected, as strings, for record rows. Each contact is looked
            ' up again by Guid after confirmation.
            Dim oSelectedContacts As ArrayList = New ArrayList

            For Each oGridEXRow In Me.usrGridExGeneric.GridEX.SelectedItems
                If oGridEXRow.GetRow.RowType = Janus.Windows.GridEX.RowType.Record Then
                    oSelectedContacts.Add(Me.GetContact(oGridEXRow.GetRow).ID.ToString)
                End If
            Next

            Dim sSelectedContacts As String = ""
            ' For one contact the prompt names it from the grid's current row as the full name,
            ' then " - " and the company when each is present. If only the company is set, the
            ' text starts with " - ".
            If oSelectedContacts.Count = 1 Then
                Dim c1 As Act.Framework.Contacts.Contact = Me.GetContact(Me.usrGridExGeneric.GridEX.GetRow)
                If c1.FullName Is Nothing = False Then
                    sSelectedContacts = c1.FullName
                End If
                If c1.Company Is Nothing = False Then
                    sSelectedContacts = sSelectedContacts & " - " & c1.Company
                End If
            Else
                ' For several contacts the prompt gives the count, for example 4 selected rows
                ' read "these 4 contacts".
                sSelectedContacts = "these " & oSelectedContacts.Count.ToString & " contacts"
            End If

            Dim bSuccess As Boolean = False
            If MessageBox.Show("Are you sure you want to delete:" & vbCr & vbCr & sSelectedContacts & "?" & vbCr & vbCr & "NOTE: This action CANNOT be undone!", "Impact - Contact List Plus", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                bSuccess = True
                Dim aContactID As String
                For Each aContactID In oSelectedContacts
                    Dim oContact As Contact = Nothing
                    ' The ID strings are parsed back into Guids. A contact that can no longer be
                    ' found is skipped instead of failing the whole batch.
                    oContact = Gallanex.Common.Classes.Contacts.GetContactByGuid(Me.HostFramework, New Guid(aContactID.ToString))
                    If oContact Is Nothing = False Then
                        Me.HostFramework.Contacts.DeleteContact(oContact)
                    End If
                Next
                ' The list is reloaded once, after all deletes, rather than after each contact.
                Me.RefreshList()

            End If


        Catch GridEXPermissionException As Act.Framework.PermissionDeniedException
            ' A permission denial stops the loop at that contact. Contacts already deleted stay
            ' deleted, and the list is not refreshed.
            MessageBox.Show(GridEXPermissionException.Message, "Permission Denied", MessageBoxButtons.OK, MessageBoxIcon.Hand)
            Exit Sub

        Catch ex As Exception
            LogError.Write(ex, "DeleteContact")
        End Try
    End Sub

    Private Sub ContactDuplicate()
        ' Duplicating goes through the host's contact UI, passing the host's current contact in
        ' both arguments.
        Me.HostApplication.UIContactManager.DuplicateContact(HostApplication.ApplicationState.CurrentContact, HostApplication.ApplicationState.CurrentContact)
    End Sub

#End Region

#Region "Company"


    Private Sub CompanyEdit()
        ' Shows the host application's current company, not necessarily the grid row.
        Gallanex.Common.Classes.ACTAPPFunctions.ShowCompany(HostApplication, HostApplication.ApplicationState.CurrentCompany)

    End Sub

    ''' <summary>
    ''' Deletes only the company on the grid's current row, even when several rows are selected.
    ''' This handler logs every exception, including permission denials, instead of showing them.
    ''' </summary>
    Private Sub CompanyDelete()
        Me.ContextMenuACTContacts.Close()
        Try
            If MessageBox.Show("Deleting companies cannot be undone. Would you like to delete the current company?", "Delete Company", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                Dim oCOmpany As Act.Framework.Companies.Company = Me.GetCompany(Me.usrGridExGeneric.GridEX.GetRow)
                Me.HostFramework.Companies.DeleteCompany(oCOmpany)
                RefreshList()
            End If

        Catch ex As Exception
            LogError.Write(ex, "CompanyDelete")
        End Try

    End Sub

    Private Sub CompanyDuplicate()
        ' Copies the host's current company through its company UI manager.
        Me.HostApplication.UICompanyManager.DuplicateCompany(HostApplication.ApplicationState.CurrentCompany)

    End Sub

#End Region

#Region "Group"

    Private Sub GroupEdit()
        ' Shows the host application's current group.
        Gallanex.Common.Classes.ACTAPPFunctions.ShowGroup(HostApplication, HostApplication.ApplicationState.CurrentGroup)

    End Sub

    ''' <summary>
    ''' Like CompanyDelete, it asks once and deletes only the group on the grid's current row.
    ''' </summary>
    Private Sub GroupDelete()
        ContextMenuACTContacts.Close()
        Try
            If MessageBox.Show("Deleting groups cannot be undone. Would you like to delete the current group?", "Delete Group", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                Dim oGroup As Act.Framework.Groups.Group = Me.GetGroup(Me.usrGridExGeneric.GridEX.GetRow)
                Me.HostFramework.Groups.DeleteGroup(oGroup)
                Me.RefreshList()

            End If

        Catch ex As Exception
            LogError.Write(ex, "GroupDelete")
        End Try

    End Sub

    Private Sub GroupDuplicate()
        ' Copies the host's current group through its group UI manager.
        Me.HostApplication.UIGroupManager.DuplicateGroup(HostApplication.ApplicationState.CurrentGroup)

    End Sub

#End Region

#Region "Activity"

    Private Sub ActivityEdit()
        ' Returns at once, so editing an activity from this view does nothing.
        Exit Sub

    End Sub

    Private Sub ActivityDelete()
        ' Only shows a message, so SubItemDelete returns False for activities.
        MessageBox.Show("Not implemented at this time. Please go to the details view and use the menu to delete.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

    End Sub

    Private Sub ActivityDuplicate()
        ' Only shows a message; no copy is made.
        MessageBox.Show("Not implemented at this time in the ACT! SDK.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

    End Sub

    Private Sub ScheduleActivityCall()
        ScheduleActivity(HostApplication.ActFramework.Activities.GetActivityType(ActivityTypeEnum.Call))
    End Sub

    Private Sub ScheduleActivityMeeting()
        ScheduleActivity(HostApplication.ActFramework.Activities.GetActivityType(ActivityTypeEnum.Meeting))
    End Sub

    Private Sub ScheduleActivityToDo()
        ScheduleActivity(HostApplication.ActFramework.Activities.GetActivityType(ActivityTypeEnum.ToDo))
    End Sub

    ''' <summary>
    ''' With one selected row, this opens the activity form in the type's configured style (the quick
    ''' form in the month and week calendar views, the full form with Ctrl+Alt) without a contact list. With more
    ''' rows, it builds the attendee list from the selection and opens the quick form.
    ''' </summary>
    Private Sub ScheduleActivity(ByVal aActivityType As Act.Framework.Activities.ActivityType)
        Try
            If Me.usrGridExGeneric.GridEX.SelectedItems.Count = 0 Then
                Exit Sub
            End If

            ' Both managers are fetched up front because both the single-row and the multi-row
            ' paths pass them to NewActivity.
            Dim oGallanexSubEntityManagerExtendedActivity As CustomSubEntityManager(Of CustomSubEntityGallanex) = CustomSubEntity.GetEntityManager(Me.HostFramework, GALLANEX_EXTENDED_ACTIVITY)
            Dim oGallanexSubEntityManagerRelation As CustomSubEntityManager(Of CustomSubEntityGallanex) = CustomSubEntity.GetEntityManager(Me.HostFramework, GALLANEX_RELATION_ENTITY_NAME)

            If Me.usrGridExGeneric.GridEX.SelectedItems.Count = 1 Then
                ' The edit style comes from odsTypesEditForms, which ActivityScheduleCustom
                ' reloads from XML. Until it is loaded, the style depends on what GetEditStyle
                ' does with that field's current value.
                Dim oEditStyle As Gallanex.Common.Classes.Activities.EditStyle = Gallanex.Common.Classes.Activities.GetEditStyle(odsTypesEditForms, aActivityType.Name)
                If Me.EntityViewMode = GallanexEnumorators.EntityViewMode.EntityActivities_CalendarMonth Or Me.EntityViewMode = GallanexEnumorators.EntityViewMode.EntityActivities_CalendarWeek Then oEditStyle = Gallanex.Common.Classes.Activities.EditStyle.Quick
                If My.Computer.Keyboard.CtrlKeyDown = True And My.Computer.Keyboard.AltKeyDown Then oEditStyle = Gallanex.Common.Classes.Activities.EditStyle.FullMode
                Gallanex.Common.Classes.Activities.NewActivity(Me.HostApplication, Me.HostFramework, Me.EntityDataMode, aActivityType, oEditStyle, oGallanexSubEntityManagerExtendedActivity, oGallanexSubEntityManagerRelation)
                Exit Sub
            End If

            ' For several rows the attendees depend on the host table. Contacts come from every
            ' selected row. For companies, groups and opportunities only the first entity in the
            ' list supplies its contacts. Activity and History leave the list as Nothing.
            Dim oContactList As ContactList = Nothing
            Select Case Me.HostTableName
                Case ACTTableName.Contact
                    oContactList = Gallanex.Common.Classes.Contacts.GetContactListBySelectedGridItems(Me.HostFramework, Me.usrGridExGeneric.GridEX)
                Case ACTTableName.Company
                    Dim oCompanyList As CompanyList = Me.GetCompanyList
                    If oCompanyList.Count > 0 Then
                        oContactList = oCompanyList.Item(0).GetContacts(Nothing)
                    End If
                Case ACTTableName.Group
                    Dim oGroupList As GroupList = Me.GetGroupList(Me.usrGridExGeneric.GridEX.GetRow)
                    If oGroupList.Count > 0 Then
                        oContactList = oGroupList.Item(0).GetContacts(Nothing)
                    End If
                Case ACTTableName.Opportunity
                    Dim oOpportunitylist As OpportunityList = Me.GetOpportunityList(Me.usrGridExGeneric.GridEX.GetRow)
                    If oOpportunitylist.Count > 0 Then
                        oContactList = oOpportunitylist.Item(0).GetContacts(Nothing)
                    End If

                Case ACTTableName.Activity

                Case ACTTableName.History

            End Select

            ' The new activity starts at midnight today and ends 15 minutes later, because
            ' Now.Date drops the time: 00:00 to 00:15. It always opens in the quick form.
            Gallanex.Common.Classes.Activities.NewActivity(Me.HostApplication, Me.HostFramework, Me.EntityDataMode, aActivityType, Now.Date, Now.Date.AddMinutes(15), oContactList, Gallanex.Common.Classes.Activities.EditStyle.Quick, oGallanexSubEntityManagerExtendedActivity, oGallanexSubEntityManagerRelation)

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "ScheduleActivity")

        End Try

    End Sub

    ''' <summary>
    ''' Handles a custom schedule command. The sender's TagString holds an activity type GUID as
    ''' text, and it is read late-bound because sender is declared As Object.
    ''' </summary>
    Private Sub ActivityScheduleCustom(sender As Object, e As Janus.Windows.UI.CommandBars.CommandEventArgs)
        Me.ContextMenuACTContacts.Close()
        Try
            Dim oCalendarDelegateGrantor As Act.Framework.CalendarDelegates.CalendarDelegateGrantor
            oCalendarDelegateGrantor = Me.HostFramework.CalendarDelegates.GetCalendarDelegateGrantorByAccessorId(Me.HostFramework.Contacts.GetMyRecord.ID)
            Dim aActivityType As ActivityType = Nothing


            If sender.TagString Is Nothing = False Then
                Dim oActativityType As ActivityType
                ' Every type from GetActivityTypes(True) is compared by its GUID string. No match,
                ' or no tag at all, leaves the type as Nothing.
                For Each oActativityType In Me.HostFramework.Activities.GetActivityTypes(True)
                    If oActativityType.ActivityTypeGuid.ToString = sender.TagString Then aActivityType = oActativityType
                Next
            End If

            ' Meeting is the fallback when the command names no known type.
            If aActivityType Is Nothing Then aActivityType = Me.HostFramework.Activities.GetActivityType(ActivityTypeEnum.Meeting)


            Dim oPreferences_Impact As Preferences_TaskList = Nothing
            Dim sProjectID As String = String.Empty

            ' With sProjectID empty, the preferences path ends at the task list folder under My
            ' Documents. The workgroup path and current database name go to the preferences object
            ' as well.
            oPreferences_Impact = New Preferences_TaskList(System.Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\Gallanex Impact V4\" & "\Gallanex.Views.TaskList\" & sProjectID, HostFramework.SupplementalFileManager.Workgroup.Path.ToString, HostFramework.CurrentDatabase.ToString, String.Empty)
            ' Both type sets are reloaded from XML on every call into shared fields.
            ' ScheduleActivity also reads odsTypesEditForms, so this call also refreshes the edit
            ' style it will use.
            odsTypesEditForms = Gallanex.Common.Classes.Activities.LoadActivityTypesFromXML(Me.HostFramework, oPreferences_Impact.xmlFileNameCalendarTypesEditForm, True)
            odsTypesProjects = Gallanex.Common.Classes.Activities.LoadActivityTypesFromXML(Me.HostFramework, oPreferences_Impact.xmlFileNameTaskTypesProjects, True)
            ' The edit style is decided in order: the XML setting first, then Quick in the month
            ' and week calendar views, then FullMode when Ctrl and Alt are held, which beats the
            ' calendar rule. For example, a Meeting configured as full in week view becomes Quick,
            ' and becomes FullMode again if Ctrl+Alt is down.
            Dim oEditStyle As Gallanex.Common.Classes.Activities.EditStyle = Gallanex.Common.Classes.Activities.GetEditStyle(odsTypesEditForms, aActivityType.Name)

            If Me.EntityViewMode = GallanexEnumorators.EntityViewMode.EntityActivities_CalendarMonth Or Me.EntityViewMode = GallanexEnumorators.EntityViewMode.EntityActivities_CalendarWeek Then
                oEditStyle = Gallanex.Common.Classes.Activities.EditStyle.Quick
            End If

            If My.Computer.Keyboard.CtrlKeyDown = True And My.Computer.Keyboard.AltKeyDown Then oEditStyle = Gallanex.Common.Classes.Activities.EditStyle.FullMode

            Dim oGallanexSubEntityManagerExtendedActivity As CustomSubEntityManager(Of CustomSubEntityGallanex) = CustomSubEntity.GetEntityManager(Me.HostFramework, GALLANEX_EXTENDED_ACTIVITY)
            Dim oGallanexSubEntityManagerRelation As CustomSubEntityManager(Of CustomSubEntityGallanex) = CustomSubEntity.GetEntityManager(Me.HostFramework, GALLANEX_RELATION_ENTITY_NAME)
            ' Unlike the single-row path of ScheduleActivity, this passes the contacts of the
            ' selected grid rows, so any selection count gets them as attendees.
            Gallanex.Common.Classes.Activities.NewActivity(Me.HostApplication, Me.HostFramework, Me.EntityDataMode, aActivityType, oEditStyle, oGallanexSubEntityManagerExtendedActivity, oGallanexSubEntityManagerRelation, Me.GetContactList(Me.usrGridExGeneric.GridEX))

        Catch ex As Exception
            LogError.Write(ex, "ActivityScheduleCustom")
        End Try


    End Sub


#End Region


End Class
