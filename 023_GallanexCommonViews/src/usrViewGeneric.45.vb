' Carries out the grid's bulk actions on the selected rows (changing values, reassigning,
' rescheduling, deleting and duplicating), choosing per-table routines by HostTableName. Most
' paths follow one pattern: suspend host layout and ancillary contact field events or activity
' notifications, detach the CurrentContactChanged or grid handlers, work through the selection
' with a progress bar shown only for more than three items, then reattach the handlers and call
' RefreshList. Deletion runs through a chain of overloads: the parameterless SubItemDelete
' dispatches, the Boolean overload confirms and loops over sub entities, and the entity overload
' deletes one item. Exceptions are written to LogError, and permission or empty-value errors are
' shown in message boxes.
Imports System
Imports System.Windows.Forms
Imports System.Drawing
Imports System.Data

Imports Microsoft.Win32
Imports System.Security.Permissions

Imports Janus.Windows
Imports Janus.Windows.GridEX
Imports DevExpress.XtraReports.UI

Imports Act.Framework
Imports Act.Framework.MutableEntities
Imports Act.Shared.Collections
Imports Act.Framework.CustomEntities
Imports Act.UI
Imports Act.UI.Core

Imports Gallanex.Common
Imports Gallanex.Common.Toolkit
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.WebService
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Classes.ReferenceData.CustomEntityDefinitions.KnownCustomEntities
Imports Gallanex.Common.Classes.ReferenceData.CustomEntityDefinitions
Imports Gallanex.Common.Data
Imports Gallanex.Common.Classes.ExceptionCustom
Imports Gallanex.Common.Views.Filter
Imports Gallanex.Common.UI
Imports Gallanex.Common.UI.DragandDrop
Imports Gallanex.Common.ImportEngine
Imports Gallanex.UI
Imports Gallanex.Common.DocEngine
Imports Gallanex.Common.GridEx
Imports Gallanex.Reporting
Partial Public Class usrViewGeneric
    Inherits System.Windows.Forms.UserControl

#Region "Declarations"

#End Region

#Region "Properties"

#End Region

#Region "Events"
#End Region

#Region "Methods"

#Region "Sub Item Methods"
    ''' <summary>
    ''' Change Values of the selected items in the Grid
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SubItemChangeValues()
        ' Histories and SubItems are edited row by row here after a dialog seeded from one row;
        ' Activities and Opportunities pass the whole selected list to shared helpers that run
        ' their own change flow.
        Try

            ' Returning before the suspend calls means an empty selection leaves nothing to
            ' resume.
            If usrGridExGeneric.GridEX.SelectedItems.Count = 0 Then Exit Sub
            ' These suspensions are undone after the Select at the end of the Try, or in the Catch
            ' if anything throws; the cancel path of either dialog also reaches the resume calls.
            HostApplication.SuspendLayout()
            HostFramework.Contacts.SuspendAncillaryFieldEvents()

            Select Case HostTableName
                Case Classes.ACTData.ACTTableName.Histories
                    ' Only the current row's history seeds the dialog; the settings the user picks
                    ' are then applied to every selected row in the loop below.
                    Dim oHistory As Act.Framework.Histories.History = GetHistory(usrGridExGeneric.GridEX.GetRow)
                    Dim frmHistory As New Gallanex.Common.Classes.frmHistoryChange(HostApplication, HostFramework, oHistory)
                    If frmHistory.ShowDialog = DialogResult.OK Then
                        ' The handler is detached so that each History.Update does not set off a
                        ' list refresh; it is reattached after the loop, before one RefreshList.
                        RemoveHandler HostApplication.CurrentContactChanged, RefreshListDetailsEventHandler
                        oProgressBar = New Gallanex.Common.Utilities.frmProgressBar
                        oProgressBar.Text = "Impact Suite: changing"
                        ' The progress window is created every time but shown only above three
                        ' items; for three or fewer it stays hidden, so the PerformStep calls are
                        ' skipped and the Close after the loop has nothing visible to close.
                        If usrGridExGeneric.GridEX.SelectedItems.Count > 3 Then
                            oProgressBar.Visible = True
                            oProgressBar.ProgressBar1.Value = 0
                            oProgressBar.ProgressBar1.Maximum = usrGridExGeneric.GridEX.SelectedItems.Count
                            oProgressBar.Show()
                            oProgressBar.Refresh()
                        Else
                        End If
                        For Each row As GridEXSelectedItem In usrGridExGeneric.GridEX.SelectedItems
                            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
                            If oProgressBar.Visible = True Then
                                oProgressBar.ProgressBar1.PerformStep()
                            End If
                            ' Only selected items whose RowType is 0 are changed; all others are
                            ' passed over without an update.
                            If row.RowType = 0 Then
                                oHistory = GetHistory(row.GetRow)
                                ' Replace mode: the history's contacts become exactly the dialog's
                                ' chosen contacts. Add mode below may run after it and appends to
                                ' whatever list is now set.
                                If frmHistory.isContactsChecked Then
                                    'Contacts.
                                    oHistory.ContactList = frmHistory.SelectedContacts
                                End If

                                If frmHistory.isContactAddChecked Then
                                    'Contacts To Add 
                                    If frmHistory.SelectedContactsAdd IsNot Nothing Then
                                        Dim iCount As Integer = 0
                                        If oHistory.ContactList IsNot Nothing Then
                                            iCount = oHistory.ContactList.Count
                                        Else

                                        End If
                                        Dim TotalCount() As Guid
                                        ' Sizes the array for existing plus added contacts; with 2
                                        ' existing and 3 added the upper bound is 4. The ReDim
                                        ' Preserve calls in the loops then resize it to j each
                                        ' time, so the final length equals the number of IDs
                                        ' actually written.
                                        ReDim TotalCount(iCount + frmHistory.SelectedContactsAdd.Count - 1)
                                        Dim j As Integer = 0
                                        If oHistory.ContactList IsNot Nothing Then
                                            For Each contact0 As Act.Framework.Contacts.Contact In oHistory.ContactList
                                                ReDim Preserve TotalCount(j)
                                                TotalCount(j) = contact0.ID
                                                j += 1
                                            Next
                                        End If
                                        For Each contact01 As Act.Framework.Contacts.Contact In frmHistory.SelectedContactsAdd
                                            ReDim Preserve TotalCount(j)
                                            TotalCount(j) = contact01.ID
                                            j += 1
                                        Next
                                        ' The combined Guid array is turned back into a contact
                                        ' list, so the history ends up with its old contacts
                                        ' followed by the added ones.
                                        oHistory.ContactList = Gallanex.Common.Classes.Contacts.GetContactListByIDs(HostFramework, Nothing, TotalCount)
                                    End If
                                Else
                                End If

                                ' Both boxes checked: start and end come straight from the dialog.
                                ' Duration only: the end moves and the start stays, so a 9:00
                                ' start with a 1:30 span ends at 10:30. Date only: the old length
                                ' is kept, so a 9:00-10:00 history moved to 14:00 becomes
                                ' 14:00-15:00. Neither checked: times are left unchanged.
                                If ((frmHistory.isDurationChecked = True) And (frmHistory.isDateChecked = True)) Then
                                    oHistory.StartTime = frmHistory.SelectedStartDate
                                    oHistory.EndTime = frmHistory.SelectedEndDate
                                ElseIf ((frmHistory.isDurationChecked = True) And (frmHistory.isDateChecked = False)) Then
                                    oHistory.EndTime = oHistory.StartTime + frmHistory.SelectedTimeSpan
                                ElseIf ((frmHistory.isDurationChecked = False) And (frmHistory.isDateChecked = True)) Then
                                    Dim TimeSpan As TimeSpan = oHistory.EndTime - oHistory.StartTime
                                    oHistory.StartTime = frmHistory.SelectedStartDate
                                    oHistory.EndTime = frmHistory.SelectedStartDate + TimeSpan
                                End If

                                ' Each history is saved inside the loop, so a failure partway
                                ' leaves earlier rows already updated; the Catch then logs and
                                ' restores handlers and layout.
                                oHistory.Update()

                            End If
                        Next
                        AddHandler HostApplication.CurrentContactChanged, RefreshListDetailsEventHandler
                        Me.RefreshList()
                        ' Closed whether or not it was shown; the Catch checks IsDisposed because
                        ' this line may already have run.
                        oProgressBar.Close()
                    End If
                Case Classes.ACTData.ACTTableName.Activities


                    ' Activity notifications stay suspended during the shared change call and the
                    ' refresh, and are resumed afterwards or in the Catch.
                    HostFramework.Activities.SuspendNotification()
                    Gallanex.Common.Classes.Activities.ChangeActivities(HostApplication, HostFramework, GetActivityListSelected(True), "")

                    RefreshList()
                    HostFramework.Activities.ResumeNotification()
                Case Classes.ACTData.ACTTableName.Opportunities

                    Gallanex.Common.Classes.Opportunities.ChangeValues(HostApplication, HostFramework, GetOpportunityListSelected(True), "")
                    RefreshList()
                Case ACTData.ACTTableName.SubItems
                    ' The SubItems dialog is seeded from the grid's current row, not the first
                    ' selected item; its choices are then applied to each selected record row.
                    Dim oCustomEntityGallanex As CustomSubEntityGallanex = GetCustomSubEntity(usrGridExGeneric.GridEX.GetRow(usrGridExGeneric.GridEX.Row))
                    Dim EntityFrm As New frmChangeContacts(HostApplication, HostFramework, oCustomEntityGallanex)
                    If EntityFrm.ShowDialog = DialogResult.OK Then
                        RemoveHandler HostApplication.CurrentContactChanged, RefreshListDetailsEventHandler
                        oProgressBar = New Gallanex.Common.Utilities.frmProgressBar
                        oProgressBar.Text = "Impact Suite: changing"
                        If usrGridExGeneric.GridEX.SelectedItems.Count > 3 Then
                            oProgressBar.Visible = True
                            oProgressBar.ProgressBar1.Value = 0
                            oProgressBar.ProgressBar1.Maximum = usrGridExGeneric.GridEX.SelectedItems.Count
                            oProgressBar.Show()
                            oProgressBar.Refresh()
                        Else
                        End If
                        For Each row As GridEXSelectedItem In usrGridExGeneric.GridEX.SelectedItems
                            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
                            If oProgressBar.Visible = True Then
                                oProgressBar.ProgressBar1.PerformStep()
                            End If
                            If row.RowType = 0 Then
                                oCustomEntityGallanex = GetCustomSubEntity(row.GetRow)
                                ' Replace mode sets the sub entity's contacts to the dialog's
                                ' selection; add mode may follow and appends to the result.
                                If EntityFrm.isContactsChecked Then
                                    'Contacts.
                                    oCustomEntityGallanex.SetContacts(EntityFrm.SelectedContacts)
                                End If
                                If EntityFrm.isContactAddChecked Then
                                    'Contacts To Add 
                                    If EntityFrm.SelectedContactsAdd IsNot Nothing Then
                                        Dim iCount As Integer = 0
                                        ' Is Nothing = False reads as "is not Nothing";
                                        ' GetContacts(Nothing) is called again for the count and
                                        ' for the loop rather than held in a variable.
                                        If oCustomEntityGallanex.GetContacts(Nothing) Is Nothing = False Then
                                            iCount = oCustomEntityGallanex.GetContacts(Nothing).Count
                                        Else

                                        End If
                                        Dim TotalCount() As Guid
                                        ' Same sizing as in the Histories branch: existing count
                                        ' plus added count minus one, then trimmed to the written
                                        ' count by the ReDim Preserve steps.
                                        ReDim TotalCount(iCount + EntityFrm.SelectedContactsAdd.Count - 1)
                                        Dim j As Integer = 0
                                        If oCustomEntityGallanex.GetContacts(Nothing) Is Nothing = False Then
                                            For Each contact0 As Act.Framework.Contacts.Contact In oCustomEntityGallanex.GetContacts(Nothing)
                                                ReDim Preserve TotalCount(j)
                                                TotalCount(j) = contact0.ID
                                                j += 1
                                            Next
                                        End If
                                        For Each contact01 As Act.Framework.Contacts.Contact In EntityFrm.SelectedContactsAdd
                                            ReDim Preserve TotalCount(j)
                                            TotalCount(j) = contact01.ID
                                            j += 1
                                        Next
                                        oCustomEntityGallanex.SetContacts(Gallanex.Common.Classes.Contacts.GetContactListByIDs(HostFramework, Nothing, TotalCount))
                                    End If
                                Else
                                End If
                                ' Each sub entity is saved on its own as the loop reaches it.
                                oCustomEntityGallanex.Update()

                            End If
                        Next
                        AddHandler HostApplication.CurrentContactChanged, RefreshListDetailsEventHandler
                        Me.RefreshList()
                        oProgressBar.Close()
                    End If
            End Select
            HostApplication.ResumeLayout()
            HostFramework.Contacts.ResumeAncillaryFieldEvents()
        Catch ex As System.Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "SubItemChangeValues")
            ' Notifications are resumed only for the Activities table, the one branch that
            ' suspended them.
            If HostTableName = Classes.ACTData.ACTTableName.Activities Then HostFramework.Activities.ResumeNotification()
            If oProgressBar IsNot Nothing AndAlso Not oProgressBar.IsDisposed Then oProgressBar.Close()
            ' Removing before adding leaves exactly one attached handler whether the exception
            ' came before or after the handler was reattached, since removing a handler that is
            ' not attached does nothing.
            RemoveHandler HostApplication.CurrentContactChanged, RefreshListDetailsEventHandler
            AddHandler HostApplication.CurrentContactChanged, RefreshListDetailsEventHandler
            HostApplication.ResumeLayout()
            HostFramework.Contacts.ResumeAncillaryFieldEvents()
        End Try
    End Sub
    ''' <summary>
    ''' Reassigns the selected activities in the Grid
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SubItemReassign()
        Try

            If usrGridExGeneric.GridEX.SelectedItems.Count = 0 Then Exit Sub
            ' Notifications are suspended so the reassign and the following refresh run without
            ' per-activity notifications; they are resumed on success or in the Catch.
            HostFramework.Activities.SuspendNotification()


            ' The selected activities are gathered into a list here and the whole list is handed
            ' to the shared reassign helper.
            Gallanex.Common.Classes.Activities.ReassignActivity(HostFramework, GetActivityListSelected(True))

            RefreshList()
            HostFramework.Activities.ResumeNotification()
        Catch ex As System.Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "SubItemReassign")
            HostFramework.Activities.ResumeNotification()
        End Try
    End Sub

    ''' <summary>
    ''' Reschedules the selected activities in the Grid
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SubItemReschedule()
        Try
            If usrGridExGeneric.GridEX.SelectedItems.Count = 0 Then Exit Sub
            ' Same suspend and resume pairing as reassign; the Catch resumes so a failure does not
            ' leave notifications off.
            HostFramework.Activities.SuspendNotification()

            Gallanex.Common.Classes.Activities.RescheduleActivities(HostFramework, GetActivityListSelected(True))

            RefreshList()
            HostFramework.Activities.ResumeNotification()
        Catch ex As System.Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "SubItemReschedule")
            HostFramework.Activities.ResumeNotification()
        End Try
    End Sub


    ''' <summary>
    ''' Deletes current Sub Entity item.
    ''' </summary>
    ''' <param name="cSubEntity"></param>
    ''' <returns>True if the item was successfully deleted.</returns>
    ''' <remarks>False if unknown error occurred.</remarks>
    Public Function SubItemDelete(ByVal cSubEntity As CustomSubEntityGallanex) As Boolean
        Try




            Dim Success As Boolean = False
            ' Deletion of the single item, together with its binding source entry, is left to the
            ' shared sub entity helper, and its result is passed back unchanged.
            Success = Gallanex.Common.Classes.CustomSubEntity.SubEntityItemDelete(Me.EntityBindingSource, cSubEntity)
            Return Success
        Catch ex_permission As PermissionDeniedException
            ' On either exception the function ends without a Return, so it yields the default
            ' False.
            MessageBox.Show(ex_permission.Message, "Permission Denied", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "SubItemDelete:cSubEntity")
        End Try
    End Function
    ''' <summary>
    ''' Deletes the selected in the Grid
    ''' </summary>
    ''' <returns>Returns true in success</returns>
    ''' <remarks></remarks>
    Public Function SubItemDelete() As Boolean
        ' Only the SubItems branch sets this result; every other table routine leaves it False,
        ' and so does an empty selection.
        Dim success As Boolean = False
        Try
            Dim oGrid As GridEX = usrGridExGeneric.GridEX

            If oGrid.SelectedItems.Count = 0 Then Exit Function
            HostApplication.SuspendLayout()
            HostFramework.Contacts.SuspendAncillaryFieldEvents()
            ' Dispatches by the table the grid is showing; for SubItems it calls the Boolean
            ' overload with True so the list is refreshed after any deletion.
            Select Case HostTableName
                Case Classes.ACTData.ACTTableName.Contacts
                    ContactDelete()
                Case Classes.ACTData.ACTTableName.SecondaryContacts
                    SecondaryContactDelete()
                Case Classes.ACTData.ACTTableName.Companies
                    CompanyDelete()
                Case Classes.ACTData.ACTTableName.Groups
                    GroupDelete()
                Case Classes.ACTData.ACTTableName.Opportunities
                    OpportunityDelete()
                Case Classes.ACTData.ACTTableName.Activities

                    ActivityDelete()

                Case Classes.ACTData.ACTTableName.Histories

                    HistoryDelete()
                Case Classes.ACTData.ACTTableName.Notes

                    NoteDelete()
                Case Classes.ACTData.ACTTableName.SubItems
                    success = SubItemDelete(True)


                Case Classes.ACTData.ACTTableName.Documents
                    DocumentDelete()
            End Select
            ' These resumes are reached only when no exception is thrown; the Catch blocks log or
            ' show the error without resuming.
            HostApplication.ResumeLayout()
            HostFramework.Contacts.ResumeAncillaryFieldEvents()


        Catch ex_permission As Act.Framework.PermissionDeniedException
            MessageBox.Show(ex_permission.Message, "Permission Denied", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As System.Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "SubItemDelete")
        End Try
        Return success

    End Function
    ''' <summary>
    ''' Deletes the selected in the Grid
    ''' </summary>
    ''' <returns>Returns true in success</returns>
    ''' <remarks></remarks>
    Public Function SubItemDelete(ByVal NeedtoRefresh As Boolean) As Boolean
        Try
            ' If the current grid row has no DataRow, Exit Try skips all deletion and the function
            ' returns the default False.
            If usrGridExGeneric.GridEX.GetRow(usrGridExGeneric.GridEX.Row).DataRow Is Nothing Then Exit Try
            ' Branches on the selection size: none does nothing and returns False, one asks a
            ' single confirmation and deletes the current row's entity, and more than one runs the
            ' batch loop below.
            Select Case usrGridExGeneric.GridEX.SelectedItems.Count
                Case 0
                Case 1
                    ' Button2 makes No the default answer, so pressing Enter does not delete.
                    If System.Windows.Forms.MessageBox.Show("Are you sure you want to delete this " + EntityName + " record?" + ControlChars.Cr + ControlChars.Cr + "Deleting cannot be undone.", "Gallanex.UI.Impact.v12", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                        Dim oEntity As CustomSubEntityGallanex = GetCustomSubEntity(usrGridExGeneric.GridEX.GetRow(usrGridExGeneric.GridEX.Row))
                        If oEntity Is Nothing Then Throw New ACTCustomException("CurrentSubEntityItem returned nothing")
                        Dim success As Boolean
                        success = Me.SubItemDelete(oEntity)
                        ' The list is refreshed after a single delete whatever the NeedtoRefresh
                        ' argument holds.
                        Me.RefreshList()
                        Return success
                    Else
                        Return False
                    End If
                Case Else
                    ' Handlers are detached before the selection is read and the prompt shown, so
                    ' both answers must reattach them: No at the Else branch, Yes in the Finally.
                    RemoveGridEXHandlers()
                    RemoveHostAppplicationHandlers()
                    Dim oEntityList As CustomEntityList(Of CustomSubEntityGallanex) = GetCustomSubEntityListSelected(True)
                    Dim EntityCount As Integer = oEntityList.Count
                    ' The count in the prompt is taken from the entity list built from the
                    ' selection, which may differ from SelectedItems.Count if some selected items
                    ' produce no entity.
                    Dim oMsg As String = "Are you sure you want to delete these " + oEntityList.Count.ToString + " " + EntityName + " records?" + ControlChars.Cr + ControlChars.Cr + "Deleting cannot be undone."
                    If System.Windows.Forms.MessageBox.Show(oMsg, "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                        oProgressBar = New Gallanex.Common.Utilities.frmProgressBar
                        oProgressBar.Text = "Impact Suite: deleting"
                        If EntityCount > 3 Then
                            oProgressBar.Visible = True
                            oProgressBar.ProgressBar1.Value = 0
                            oProgressBar.ProgressBar1.Maximum = EntityCount
                            oProgressBar.Show()
                            oProgressBar.Refresh()
                        Else
                        End If
                        Dim success As Boolean = False
                        Dim cEntity As CustomSubEntityGallanex
                        ' Only the IDs are kept; each entity is fetched again by Guid through
                        ' EntityManager just before it is deleted.
                        Dim EntityIDS As New ArrayList
                        For i = 0 To oEntityList.Count - 1
                            EntityIDS.Add(oEntityList(i).ID)
                        Next

                        cEntity = Nothing
                        Try
                            For Each oCurId As Guid In EntityIDS
                                cEntity = Gallanex.Common.Classes.CustomSubEntity.GetCustomSubEntityByGuid(oCurId, Me.EntityManager)

                                If cEntity Is Nothing = False Then
                                    Dim successItem As Boolean = False
                                    ' Overwrites success on every found entity, so after the loop
                                    ' it holds the outcome of the last attempted delete; an ID
                                    ' that finds no entity leaves the previous value in place.
                                    success = Gallanex.Common.Classes.CustomSubEntity.SubEntityItemDelete(Me.EntityBindingSource, cEntity)
                                    ' The parameter is reused as a flag and forced to True once
                                    ' any delete is attempted, so the list is refreshed after a
                                    ' partial batch even if the caller passed False.
                                    NeedtoRefresh = True
                                End If
                                If oProgressBar.Visible = True Then
                                    oProgressBar.ProgressBar1.PerformStep()
                                End If

                                ' Lets the progress window repaint and the UI handle messages
                                ' between deletes.
                                Windows.Forms.Application.DoEvents()
                                ' Stops at the first failed delete; with five IDs where the third
                                ' returns False, two are deleted, the loop ends, the list is
                                ' refreshed and False is returned. If the first ID finds no
                                ' entity, success is still False and the loop ends there too.
                                If success = False Then Exit For

                            Next

                        Finally
                            ' Runs even if a delete throws, so the progress window closes and both
                            ' handler sets are restored before the outer Catch logs the error.
                            oProgressBar.Close()
                            AddGridEXHandlers()
                            AddHostAppplicationHandlers()
                        End Try


                        If NeedtoRefresh = True Then
                            Me.RefreshList()

                        End If

                        Return success
                    Else
                        AddGridEXHandlers()
                        AddHostAppplicationHandlers()
                        Return False
                    End If
            End Select
        Catch ex As System.Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "SubItemDelete:NeedtoRefresh")
        End Try
    End Function

    ''' <summary>
    ''' Dispatches the duplicate action by table; Activities and SubItems receive
    ''' ShowDuplicatePattern, while Histories always gets True. The function returns Nothing on
    ''' every path, whatever the routine created.
    ''' </summary>
    Public Function SubItemDuplicate(ByVal ShowDuplicatePattern As Boolean) As CustomSubEntityGallanex
        Try
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            ' Resumed after the Select only when no exception occurs; the Catch logs without
            ' resuming.
            HostApplication.SuspendLayout()
            HostFramework.Contacts.SuspendAncillaryFieldEvents()
            Select Case HostTableName
                Case Classes.ACTData.ACTTableName.Contacts

                    ContactDuplicate()

                Case Classes.ACTData.ACTTableName.SecondaryContacts

                    SecondaryContactPromote()


                Case Classes.ACTData.ACTTableName.Companies

                    CompanyDuplicate()


                Case Classes.ACTData.ACTTableName.Groups

                    GroupDuplicate()


                Case Classes.ACTData.ACTTableName.Opportunities

                    OpportunityDuplicate()

                Case Classes.ACTData.ACTTableName.Activities

                    ActivityDuplicate(ShowDuplicatePattern)


                Case Classes.ACTData.ACTTableName.Histories

                    HistoryDuplicate(True)

                Case Classes.ACTData.ACTTableName.Notes

                    NoteDuplicate()

                Case Classes.ACTData.ACTTableName.SubItems

                    SubEntityItemDuplicate(ShowDuplicatePattern)

            End Select
            HostApplication.ResumeLayout()
            HostFramework.Contacts.ResumeAncillaryFieldEvents()
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "SubItemDuplicate:NoParms")


        End Try
        Return Nothing
    End Function
    ''' <summary>
    ''' Handles duplicating current row based on current Grid Layout's Duplicate Pattern (enabled/disabled properties for Clear, Copy On Duplicate)
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub SubEntityItemDuplicate(ByVal ShowDuplicatePattern As Boolean)
        Try
            ' Exits with no selection or no current row; the duplicate is always made from the
            ' current row, not from every selected item.
            If usrGridExGeneric.GridEX.SelectedItems.Count = 0 Then Exit Sub
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            If usrGridExGeneric.GridEX.GetRow(usrGridExGeneric.GridEX.Row) Is Nothing Then Exit Sub

            Dim oSubEntity0 As CustomSubEntityGallanex = GetCustomSubEntity(usrGridExGeneric.GridEX.GetRow(usrGridExGeneric.GridEX.Row))
            If oSubEntity0 Is Nothing Then Exit Sub
            Dim NeedtoRefresh As Boolean = False
            Dim oSubEntity As Classes.CustomSubEntityGallanex = Nothing
            ' This inner Catch takes every other Exception. Permission and empty-value errors
            ' pass through it to the message boxes below.
            Try
                ' Handlers are detached while the copy is made and reselected; the Finally
                ' reattaches them before any outer Catch shows a message box.
                RemoveGridEXHandlers()
                RemoveHostAppplicationHandlers()
                RemoveHostAppplicationHandlers()
                ' Hands off to the seven-argument SubEntityItemDuplicate overload with the binding
                ' source, entity manager, both preference objects, the pattern flag and
                ' RuntimeMode; a Nothing result means no duplicate was made and the selection step
                ' is skipped.
                oSubEntity = SubEntityItemDuplicate(oSubEntity0, Me.EntityBindingSource, Me.EntityManager, Me.Preferences, Me.PreferencesEntity, ShowDuplicatePattern, RuntimeMode)
                If oSubEntity IsNot Nothing Then
                    Try
                        ' Moves the grid to the new record by its ID; a failure here is only
                        ' logged, so the duplicate is kept even if it cannot be selected.
                        SetCustomEntityDataRowByID(oSubEntity.ID, True)
                    Catch ex_RefreshListDetails As Exception
                        LogError.Write(ex_RefreshListDetails, "ShowDuplicatePattern:SetCustomEntityDataRowByID")
                    End Try
                Else
                End If
            Catch ex As Exception When Not (TypeOf ex Is Act.Framework.PermissionDeniedException OrElse TypeOf ex Is ACT.Framework.MutableEntities.MutableEntity.FieldCollection.EmptyValueFieldException)
                LogError.Write(ex, "ShowDuplicatePattern:SubEntityItemDuplicate")
            Finally
                AddGridEXHandlers()
                AddHostAppplicationHandlers()
            End Try

        Catch ex_permission As Act.Framework.PermissionDeniedException
            ' Permission and empty-value errors reach these handlers because the inner Catch's
            ' When filter lets them through; by then the Finally has already restored the
            ' handlers.
            MessageBox.Show(ex_permission.Message, "Permission Denied", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex_emptyfield As ACT.Framework.MutableEntities.MutableEntity.FieldCollection.EmptyValueFieldException
            MessageBox.Show(ex_emptyfield.Message, "Empty Value", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As Exception
            ' Catches anything thrown outside the inner Try, such as while reading the current row
            ' before the duplicate is attempted.
            Gallanex.Common.Utilities.LogError.Write(ex, "usrGridExControl:Duplicate")
        End Try
    End Sub

#End Region

#End Region

End Class
