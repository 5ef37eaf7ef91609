' Handles the activity actions of a generic grid view: editing, deleting, clearing or unclearing,
' and duplicating activities. Each action reads the grid's current row or selection and turns it
' into Activity objects through helpers such as GetActivity and GetActivityListSelected. It then
' hands the work to the shared Gallanex.Common.Classes.Activities routines and finishes with
' RefreshList. Delete and clear detach the host application handlers and subscribe
' Activities_EventAfterDelete while they run, then reattach the handlers. Duplicate also makes
' sure the source activity and its copy each have an extended sub-entity relation, and it copies
' that entity's child items across.
Imports System.ComponentModel
Imports System.IO
Imports System.Threading

Imports Janus.Windows.UI.TabControl
Imports Janus.Windows.UI.Dock
Imports Janus.Windows.GridEX
Imports Janus.Windows.UI.CommandBars
Imports Janus.Windows.UI.StatusBar


Imports Act.Framework
Imports Act.Framework.SchemaObjects
Imports Act.UI
Imports Act.Framework.CustomEntities
Imports Act.Framework.Activities
Imports Act.Framework.Companies
Imports Act.Framework.Contacts
Imports Act.Framework.Links
Imports Act.Framework.Notes
Imports Act.Framework.Groups
Imports Act.Framework.Emails
Imports Act.Framework.Opportunities
Imports Act.Framework.Sales
Imports Act.UI.Core

Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Classes.Activities
Imports Gallanex.Common.Classes.ACTData

Imports Gallanex.Common.GridEx

Partial Public Class usrViewGeneric
    Inherits System.Windows.Forms.UserControl

#Region "Delcarations"

#End Region

#Region "Activity Methods"
    ''' <summary>
    ''' Opens the edit form for one activity tied to the current grid row. On an activity grid the
    ''' row is the activity itself. On a contact, company, group or opportunity grid it is the
    ''' earliest open activity of that record that starts between one year before today and five
    ''' years after. For example, a contact with open activities starting in March and June gets the
    ''' March one.
    ''' </summary>
    Private Sub ActivityEdit()
        Try
            ' A row with no backing data row ends the method without any message.
            If usrGridExGeneric.GridEX.GetRow(usrGridExGeneric.GridEX.Row).DataRow Is Nothing Then Exit Sub
            Dim oFilter(0) As IActivityFilterCriteria
            Dim alFilter As New ArrayList
            ' A completed flag equal to 0 keeps only activities that are not completed. The
            ' one-element array is what the framework's list queries take as filter criteria.
            Dim oFilterSingle As New ActivityComparisonFilterCriteria(New ActivityFieldDescriptor(ActivityField.CompletedFlag), _
                                                                    ComparisonFilterCriteria.Operation.EqualTo, _
                                                                    0)
            alFilter.Add(oFilterSingle)
            alFilter.CopyTo(oFilter)

            ' Sorting ascending by start date puts the earliest activity at index 0, which is the
            ' one picked below.
            Dim oSort As New ActivityFieldDescriptor(ActivityField.StartDate)
            Dim oSortEntity As New ActivitySortCriteria(oSort, ComponentModel.ListSortDirection.Ascending)

            Dim oActivityList As ActivityList = Nothing
            Dim oActivity As Activity = Nothing

            ' For any other host table none of the branches run, so oActivity stays Nothing and
            ' the "could not find" message is shown.
            If HostTableName = ACTTableName.Activity Then
                oActivity = GetActivity(usrGridExGeneric.GridEX.GetRow)
            ElseIf HostTableName = ACTTableName.Contact Then
                oActivityList = HostFramework.Activities.GetActivitiesForContact(oSortEntity, oFilter, GetContact(usrGridExGeneric.GridEX.GetRow), _
                                                                                 Now.Date.AddYears(-1), _
                                                                                 Now.Date.AddYears(5), _
                                                                                 FirstInstanceRestriction.All, False)
            ElseIf HostTableName = ACTTableName.Company Then
                oActivityList = HostFramework.Activities.GetActivitiesForCompany(oSortEntity, oFilter, GetCompany(usrGridExGeneric.GridEX.GetRow), _
                                                                                 Now.Date.AddYears(-1), _
                                                                                 Now.Date.AddYears(5), _
                                                                                 FirstInstanceRestriction.All, False)
            ElseIf HostTableName = ACTTableName.Group Then
                oActivityList = HostFramework.Activities.GetActivitiesForGroups(oSortEntity, oFilter, GetGroup(usrGridExGeneric.GridEX.GetRow), _
                                                                                Now.Date.AddYears(-1), _
                                                                                Now.Date.AddYears(5), _
                                                                                FirstInstanceRestriction.All, False)
            ElseIf HostTableName = ACTTableName.Opportunity Then
                oActivityList = HostFramework.Activities.GetActivitiesForOpportunities(oSortEntity, oFilter, GetOpportunity(usrGridExGeneric.GridEX.GetRow), _
                                                                           Now.Date.AddYears(-1), _
                                                                           Now.Date.AddYears(5), _
                                                                           FirstInstanceRestriction.All, False)
            End If

            ' A missing or empty list leaves oActivity as Nothing, which leads to the same
            ' message.
            If Not oActivityList Is Nothing Then
                If oActivityList.Count > 0 Then
                    oActivity = oActivityList(0)
                End If
            End If
            If oActivity Is Nothing Then
                MessageBox.Show("Could not find activity." & Chr(13) & "It may have been removed or cleared.", "I-Tasks/Activities", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            ' EditingActive stays True only while the edit runs. It is reset both after a normal
            ' finish and in the Catch, so an exception cannot leave it set.
            EditingActive = True


            'Read the form xml file to get the list of activity types and their editforms
            odsTypesEditForms = LoadActivityTypesFromXML(HostFramework, Preferences.xmlFileNameCalendarTypesEditForm, False)
            ' odsTypesEditForms is reloaded from the XML file on every edit. The edit style is
            ' looked up in it by the activity's type name. ActivityClear reads this same field
            ' without reloading it.
            Dim mStyle As EditStyle = GetEditStyle(odsTypesEditForms, oActivity.TypeName)
            Dim lEnableDetailsRichText As Boolean = False
            ' Uses the column under the mouse pointer. When that column is the activity details
            ' column, the editor opens with rich text enabled for the details.
            CurrentGridEXColumn = usrGridExGeneric.GridEX.ColumnFromPoint
            If Not CurrentGridEXColumn Is Nothing Then
                If CurrentGridEXColumn.DataMember = "ACTIVITY Details" Then
                    lEnableDetailsRichText = True
                End If
            End If
            ' The result of the edit is ignored, so the list below is refreshed whether the user
            ' saved or cancelled.
            If Gallanex.Common.Classes.Activities.EditActivity(HostApplication, HostFramework, EntityDataMode, oActivity, lEnableDetailsRichText, mStyle, EntityManagerExtended, EntityManagerRelation) Then
            End If

            RefreshList()

            EditingActive = False
        Catch ex As System.Exception
            EditingActive = False
            LogError.Write(ex, "ActivityEdit")
        End Try
    End Sub

    ''' <summary>
    ''' Asks for confirmation and then deletes every selected activity that still exists. A progress
    ''' bar appears for large selections, and the list is refreshed at the end.
    ''' </summary>
    Private Sub ActivityDelete()
        Try
            Dim oActivityList As ActivityList = GetActivityListSelected(True)
            Dim sString As String = ""
            Dim oActivity As Activity
            ' An empty selection ends the method silently. One activity uses singular wording, and
            ' more than one uses a count.
            Select Case oActivityList.Count
                Case 0
                    Exit Sub
                Case 1
                    sString = "Erase this 1 activity?"
                Case Else
                    ' The count in the prompt comes from the grid's selected items, not from
                    ' oActivityList.
                    sString = "Erase these " & usrGridExGeneric.GridEX.SelectedItems.Count.ToString & " activities?"

            End Select
            If MessageBox.Show(sString, "I-Tasks/Activities", MessageBoxButtons.YesNo) = DialogResult.Yes Then
                ' The host application handlers are detached for the duration of the deletes and
                ' reattached after the loop. Activities_EventAfterDelete is subscribed to the
                ' shared after-delete event.
                Me.RemoveHostAppplicationHandlers()
                AddHandler Gallanex.Common.Classes.Activities.EventAfterDelete, New EventHandlerEntity(AddressOf Activities_EventAfterDelete)

                oProgressBar = New frmProgressBar
                oProgressBar.Text = "I-Tasks/Activities: erasing"

                ' The bar is shown only above 10 activities. With 11, for example, Maximum is 11
                ' and each loop pass performs one step. With 10 or fewer the bar is created but
                ' stays hidden, PerformStep is skipped, and Close still runs at the end.
                If oActivityList.Count > 10 Then
                    oProgressBar.Visible = True
                    oProgressBar.ProgressBar1.Value = 0
                    oProgressBar.ProgressBar1.Maximum = oActivityList.Count
                    oProgressBar.Show()
                    oProgressBar.Refresh()
                End If

                ' Notifications are suspended for the whole batch. The inner Catch means
                ' ResumeNotification is still reached when a delete throws. Because that Catch
                ' sits outside the For Each, the first failure stops the loop and later activities
                ' are not attempted.
                HostFramework.Activities.SuspendNotification()
                Try
                    For Each oActivity In oActivityList
                        Dim oOwner As New ActivityAccessors.ActivityAccessor(oActivity.AccessorId, oActivity.AccessorName, Nothing)
                        ' The accessor passed to DeleteActivity is the one built on this line from
                        ' OrganizeUserId.
                        oOwner = New ActivityAccessors.ActivityAccessor(oActivity.OrganizeUserId, Nothing, Nothing)
                        ' The activity is fetched again by its GUID, first instance only, so an
                        ' activity that no longer exists is skipped instead of being passed to
                        ' DeleteActivity.
                        If Not GetActivityByGuid(HostFramework, oActivity.ActivityId, FirstInstanceRestriction.FirstInstanceOnly, True) Is Nothing Then
                            Gallanex.Common.Classes.Activities.DeleteActivity(HostFramework, oActivity, oOwner, False)
                        End If
                        If oProgressBar.Visible Then oProgressBar.ProgressBar1.PerformStep()
                    Next
                Catch ex As System.Exception
                    LogError.Write(ex, "Erase_Multiple_Activities_Click:DeleteActivity")
                    MessageBox.Show("Not all activities could be erased.", "I-Tasks/Activities", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End Try

                HostFramework.Activities.ResumeNotification()

                Me.AddHostAppplicationHandlers()

                oProgressBar.Close()
                RefreshList()
            End If
        Catch ex As System.Exception
            LogError.Write(ex, "ActivityDelete")
        End Try

    End Sub

    ''' <summary>
    ''' A single selection toggles between clearing and unclearing. A multi-selection clears
    ''' everything in one call to ClearActivities. This method has no Catch of its own, so
    ''' exceptions reach the caller, although the Finally blocks still reattach the handlers.
    ''' </summary>
    Private Sub ActivityClear()


        Dim oActivity As Activity
        Dim mStyle As EditStyle
        If usrGridExGeneric.GridEX.SelectedItems.Count = 0 Then Exit Sub
        If usrGridExGeneric.GridEX.SelectedItems.Count = 1 Then
            oActivity = Nothing
            ' If GetActivity returns Nothing, the method does nothing more for a single selection.
            oActivity = GetActivity(usrGridExGeneric.GridEX.GetRow)
            If Not oActivity Is Nothing Then
                Me.RemoveHostAppplicationHandlers()
                Try

                    AddHandler Gallanex.Common.Classes.Activities.EventAfterDelete, New EventHandlerEntity(AddressOf Activities_EventAfterDelete)

                    ' An activity that is already cleared is uncleared. The list refreshes only
                    ' when the dialog returns OK.
                    If oActivity.IsCleared Then
                        If Gallanex.Common.Classes.Activities.UnClearActivity(HostApplication, oActivity) = DialogResult.OK Then
                            RefreshList()
                        End If
                    Else
                        ' Uses whatever odsTypesEditForms holds at this point. ActivityEdit is one
                        ' place that fills it.
                        mStyle = GetEditStyle(odsTypesEditForms, oActivity.TypeName)
                        ' On the all-activities and my-activities grids, the Normal style replaces
                        ' the style looked up for the activity's type.
                        If EntityViewMode = Gallanex.Common.Utilities.GallanexEnumorators.EntityViewMode.EnumActivityAllGrid Or _
                            EntityViewMode = Gallanex.Common.Utilities.GallanexEnumorators.EntityViewMode.EnumActivityMyGrid Then
                            mStyle = EditStyle.Normal
                        End If
                        If Gallanex.Common.Classes.Activities.ClearActivity(HostApplication, HostFramework, oActivity, Nothing, mStyle) = DialogResult.OK Then
                            RefreshList()

                        End If
                    End If
                Finally
                    ' Runs even when clearing throws, so the host handlers are always reattached
                    ' after being removed above.
                    Me.AddHostAppplicationHandlers()
                End Try
            End If
        Else
            ' The array is sized from the selection count. For example, 3 selected activities give
            ' indices 0 to 2. GetActivityListSelected is called again in the loop and must return
            ' the same number of items.
            Dim guids(GetActivityListSelected(True).Count - 1) As Guid
            Dim i As Integer = 0
            For Each oActivity In GetActivityListSelected(True)
                guids(i) = oActivity.ActivityId
                i += 1
            Next
            Dim OActvivityList2() As Activity
            ' The activities are reloaded by GUID, so ClearActivities works on freshly fetched
            ' objects rather than on the grid's copies.
            OActvivityList2 = Gallanex.Common.Classes.Activities.GetActivitiesByGuids(HostFramework, guids, True)
            RemoveHostAppplicationHandlers()
            Try

                AddHandler Gallanex.Common.Classes.Activities.EventAfterDelete, New EventHandlerEntity(AddressOf Activities_EventAfterDelete)

                Gallanex.Common.Classes.Activities.ClearActivities(HostApplication, HostFramework, OActvivityList2)

            Finally
                AddHostAppplicationHandlers()
            End Try
            ' The list is refreshed after every multi-clear, whatever the user chose in the clear
            ' dialog.
            RefreshList()
        End If
    End Sub

    ''' <summary>
    ''' Duplicates the first selected activity. It first makes sure the source has an extended
    ''' sub-entity. It then copies each child item of that entity, obtained from the PRODUCTS
    ''' manager, onto an extended sub-entity of the new activity.
    ''' </summary>
    Private Sub ActivityDuplicate(ByVal ShowDuplicatePattern As Boolean)

        Dim oCustomSubEntity As CustomSubEntityGallanex = Nothing


        Dim oRowExtendedEntity As DataRow
        Dim oDuplicateActivity As Activity = Nothing
        Dim lDone As Boolean
        Try

            If usrGridExGeneric.GridEX.SelectedItems.Count = 0 Then Exit Sub

            Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

            If GetActivityListSelected(True).Count > 0 Then

                oCustomSubEntity = Nothing
                ' Looks up the relation row linking the source activity to its extended entity.
                ' Nothing means no relation exists yet.
                oRowExtendedEntity = Gallanex.Common.Classes.CustomSubEntityRelations.GetRelationRow(HostFramework, EntityDataMode, EntityManagerRelation, GetActivityListSelected(True).Item(0).ActivityId, ACTTableName.Activity.ToString, Nothing, GALLANEX_EXTENDED_ACTIVITY, False)

                ' With no relation, a new extended entity is created and saved with Update. The
                ' relation row is then read again by the new entity's ID.
                If oRowExtendedEntity Is Nothing Then
                    oCustomSubEntity = Gallanex.Common.Classes.CustomSubEntityRelations.setActivityExtenedEntity(HostApplication, HostFramework, EntityDataMode, EntityManagerExtended, HostFramework.Contacts.GetContactAsContactList(HostFramework.Contacts.GetMyRecord), GetActivityListSelected(True).Item(0), EntityManagerExtended, EntityManagerRelation)
                    If Not oCustomSubEntity Is Nothing Then

                        oCustomSubEntity.Update()
                        oRowExtendedEntity = Gallanex.Common.Classes.CustomSubEntityRelations.GetRelationRow(HostFramework, EntityDataMode, EntityManagerRelation, GetActivityListSelected(True).Item(0).ActivityId, ACTTableName.Activity.ToString, oCustomSubEntity.ID, GALLANEX_EXTENDED_ACTIVITY, True)

                    End If
                Else
                    ' With a relation, the extended entity is loaded by the GUID stored in the
                    ' row's ChildEntityID.
                    oCustomSubEntity = Gallanex.Common.Classes.CustomSubEntity.GetCustomSubEntityByGuid(New Guid(oRowExtendedEntity.Item("ChildEntityID").ToString), EntityManagerExtended)
                End If


                ' Second attempt to create the entity. This covers a relation row whose
                ' ChildEntityID loads nothing, and a creation above that returned Nothing.
                If oCustomSubEntity Is Nothing Then
                    oCustomSubEntity = Gallanex.Common.Classes.CustomSubEntityRelations.setActivityExtenedEntity(HostApplication, HostFramework, EntityDataMode, EntityManagerExtended, HostFramework.Contacts.GetContactAsContactList(HostFramework.Contacts.GetMyRecord), GetActivityListSelected(True).Item(0), EntityManagerExtended, EntityManagerRelation)
                    If Not oCustomSubEntity Is Nothing Then
                        oCustomSubEntity.Update()
                        oRowExtendedEntity = Gallanex.Common.Classes.CustomSubEntityRelations.GetRelationRow(HostFramework, EntityDataMode, EntityManagerRelation, GetActivityListSelected(True).Item(0).ActivityId, ACTTableName.Activity.ToString, oCustomSubEntity.ID, GALLANEX_EXTENDED_ACTIVITY, True)

                    End If
                End If

                lDone = False
                oDuplicateActivity = Nothing


                Try

                    ' The duplicate is created before the checks that follow. Exiting at either
                    ' check leaves the new activity in place without a list refresh.
                    oDuplicateActivity = DuplicateActivity(HostApplication, HostFramework, GetActivityListSelected(True).Item(0), True)

                    'Copy the extended entity details 
                    Dim oCustomEntityManagerExtension As CustomSubEntityManager(Of CustomSubEntityGallanex)
                    oCustomEntityManagerExtension = Gallanex.Common.Classes.CustomSubEntity.GetEntityManager(HostFramework, "PRODUCTS")
                    If oCustomEntityManagerExtension Is Nothing Then
                        Exit Sub
                    End If
                    ' Child items are copied only when the current database name contains a
                    ' particular text. ToUpper makes that comparison ignore case.
                    If HostFramework.CurrentDatabase.ToUpper.Contains("SOLNOVEX") = False Then
                        Exit Sub
                    End If

                    Dim oCriteria(0) As IFilterCriteria
                    Dim ActEntryParentEntityList As CustomEntityList(Of CustomSubEntityGallanex)

                    ' Selects the child items whose ParentEntityID equals the source extended
                    ' entity's ID.
                    oCriteria(0) = Gallanex.Common.Classes.CustomSubEntity.FilterCriteria(oCustomEntityManagerExtension, "ParentEntityID", ComparisonFilterCriteria.Operation.EqualTo, oCustomSubEntity.ID.ToString)
                    ActEntryParentEntityList = Gallanex.Common.Classes.CustomSubEntity.GetEntityList(oCustomEntityManagerExtension, Nothing, oCriteria)

                    For Each oItem As CustomSubEntityGallanex In ActEntryParentEntityList

                        Dim oCustomSubEntityDuplicate As CustomSubEntityGallanex
                        ' Each child gets a fresh entity. Its contact, company, group and
                        ' opportunity links are copied from the original, and a link type is set
                        ' only when its list is not Nothing.
                        oCustomSubEntityDuplicate = oCustomEntityManagerExtension.CreateEntity
                        Dim oArrayContacts = oItem.GetContacts(Nothing)
                        Dim oArrayCompanies = oItem.GetCompanies(Nothing)
                        Dim oArrayGroups = oItem.GetGroups(Nothing)
                        Dim oArrayOpportunitys = oItem.GetOpportunities(Nothing)
                        Dim oListContacts = oItem.GetContacts(Nothing)
                        Dim oListCompanies = oItem.GetCompanies(Nothing)
                        Dim oListgroups = oItem.GetGroups(Nothing)
                        Dim oListOpportunitys = oItem.GetOpportunities(Nothing)
                        If Not oListContacts Is Nothing Then oCustomSubEntityDuplicate.SetContacts(oArrayContacts)
                        If Not oListCompanies Is Nothing Then oCustomSubEntityDuplicate.SetCompanies(oArrayCompanies)
                        If Not oListgroups Is Nothing Then oCustomSubEntityDuplicate.SetGroups(oArrayGroups)
                        If Not oListOpportunitys Is Nothing Then oCustomSubEntityDuplicate.SetOpportunities(oArrayOpportunitys)

                        Dim oCustomEntityFieldDescriptor As CustomEntityFieldDescriptor

                        ' Copies only writable fields whose value is neither Nothing nor empty
                        ' text. Read-only and blank fields keep the new entity's defaults.
                        For Each oCustomEntityFieldDescriptor In oCustomEntityManagerExtension.GetCustomEntityFieldDescriptors

                            If Not oCustomEntityFieldDescriptor.IsReadOnly Then
                                If Not oCustomEntityFieldDescriptor.GetValue(oItem) Is Nothing Then
                                    If oCustomEntityFieldDescriptor.GetValue(oItem).ToString <> String.Empty Then
                                        oCustomEntityFieldDescriptor.SetValue(oCustomSubEntityDuplicate, oCustomEntityFieldDescriptor.GetValue(oItem))
                                    End If
                                End If
                            End If

                        Next
                        'force a new relation for the new exterended by using project relationrow again
                        Dim oCustomSubEntitynew As CustomSubEntityGallanex = Nothing
                        ' Uses the same find-or-create steps as for the source, this time for the
                        ' duplicate. The steps run once per child item. After the first item has
                        ' created the relation, later items find it and load the existing entity.
                        oRowExtendedEntity = Gallanex.Common.Classes.CustomSubEntityRelations.GetRelationRow(HostFramework, EntityDataMode, EntityManagerRelation, oDuplicateActivity.ActivityId, ACTTableName.Activity.ToString, Nothing, GALLANEX_EXTENDED_ACTIVITY, False)
                        If oRowExtendedEntity Is Nothing Then
                            oCustomSubEntitynew = Gallanex.Common.Classes.CustomSubEntityRelations.setActivityExtenedEntity(HostApplication, HostFramework, EntityDataMode, EntityManagerExtended, HostFramework.Contacts.GetContactAsContactList(HostFramework.Contacts.GetMyRecord), oDuplicateActivity, EntityManagerExtended, EntityManagerRelation)
                            If Not oCustomSubEntitynew Is Nothing Then
                                oCustomSubEntitynew.Update()
                                oRowExtendedEntity = Gallanex.Common.Classes.CustomSubEntityRelations.GetRelationRow(HostFramework, EntityDataMode, EntityManagerRelation, oDuplicateActivity.ActivityId, ACTTableName.Activity.ToString, oCustomSubEntitynew.ID, GALLANEX_EXTENDED_ACTIVITY, True)

                            End If
                        Else
                            oCustomSubEntitynew = Gallanex.Common.Classes.CustomSubEntity.GetCustomSubEntityByGuid(New Guid(oRowExtendedEntity.Item("ChildEntityID").ToString), EntityManagerExtended)
                        End If

                        If oCustomSubEntitynew Is Nothing Then
                            oCustomSubEntitynew = Gallanex.Common.Classes.CustomSubEntityRelations.setActivityExtenedEntity(HostApplication, HostFramework, EntityDataMode, EntityManagerExtended, HostFramework.Contacts.GetContactAsContactList(HostFramework.Contacts.GetMyRecord), oDuplicateActivity, EntityManagerExtended, EntityManagerRelation)
                            If Not oCustomSubEntitynew Is Nothing Then
                                oCustomSubEntitynew.Update()
                                oRowExtendedEntity = Gallanex.Common.Classes.CustomSubEntityRelations.GetRelationRow(HostFramework, EntityDataMode, EntityManagerRelation, oDuplicateActivity.ActivityId, ACTTableName.Activity.ToString, oCustomSubEntitynew.ID, GALLANEX_EXTENDED_ACTIVITY, True)

                            End If
                        End If


                        Dim oEntityDescriptor As CustomEntityFieldDescriptor
                        oEntityDescriptor = Gallanex.Common.Classes.CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityID", oCustomEntityManagerExtension)
                        ' Points the copied child at the duplicate's extended entity, by ID and by
                        ' the upper-cased name of the managed entity. This line needs
                        ' oCustomSubEntitynew to have been found or created above.
                        oEntityDescriptor.SetValue(oCustomSubEntityDuplicate, oCustomSubEntitynew.ID.ToString)
                        oEntityDescriptor = Gallanex.Common.Classes.CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityName", oCustomEntityManagerExtension)
                        oEntityDescriptor.SetValue(oCustomSubEntityDuplicate, EntityManagerExtended.ManagedEntity.Name.ToUpper)

                        ' Update saves the copied child item, including its new parent fields.
                        oCustomSubEntityDuplicate.Update()


                    Next


                    ' Refresh errors are logged under their own tag, so they are not reported as
                    ' duplication failures.
                    If Not oDuplicateActivity Is Nothing Then
                        Dim lAct As Boolean = False
                        Try
                            RefreshList()
                        Catch ex As System.Exception
                            LogError.Write(ex, "ShowDuplicatePattern:RefreshList")
                        End Try

                    Else
                    End If
                Catch ex As System.Exception
                    ' Failures from the duplicate and copy steps are logged here and go no
                    ' further. The outer permission and empty-value Catches therefore see only
                    ' exceptions raised before the inner Try.
                    LogError.Write(ex, "ShowDuplicatePattern:SubEntityItemDuplicate")
                End Try
            End If

        Catch ex0 As Act.Framework.PermissionDeniedException
            ' Permission and empty-value errors from the setup steps are shown to the user. Any
            ' other exception is only logged.
            MessageBox.Show(ex0.Message, "Permission Denied", MessageBoxButtons.OK, MessageBoxIcon.Stop)
        Catch ex1 As Act.Framework.MutableEntities.MutableEntity.FieldCollection.EmptyValueFieldException
            MessageBox.Show(ex1.Message, "Empty Value", MessageBoxButtons.OK, MessageBoxIcon.Stop)
        Catch ex As System.Exception
            LogError.Write(ex, "usrGridExControl:ActivityDuplicate")
        End Try
    End Sub

#End Region


End Class
