' Runs edit, delete, duplicate and create tasks on the records shown in the embedded grid, for
' contacts, companies, groups, opportunities, activities and custom sub-entities. Edit and
' duplicate methods take the entity behind the grid's current row (or the host's application
' state) and hand it to host UI helpers or UI managers. Delete methods collect IDs from the
' selected record rows, ask for confirmation, delete each record by GUID through the host
' framework, then refresh the host views and this list. Permission-denied exceptions are shown to
' the user in message boxes, while other failures are written to LogError.
#Region " ===--- Imports ---=== "

Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities.Utilities
Imports Janus.Windows
Imports Janus.Windows.GridEX
Imports Gallanex.Common.WebService
Imports Act.Framework
Imports Act.Framework.Contacts
Imports Act.Framework.Companies
Imports Act.Framework.Groups
Imports Act.Framework.Opportunities
Imports Act.Framework.Projects
Imports Act.Framework.Activities
Imports Act.Framework.Utilities
Imports Act.Framework.MutableEntities
Imports Gallanex.Common.Data
Imports Act.Framework.ContentEngine
Imports Act.Framework.ImportEngine
Imports Gallanex.Common.DocEngine
Imports Gallanex.Common.Dashboards
Imports Act.UI
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.Toolkit
Imports Gallanex.Common.Designer
Imports Act.Framework.CustomEntities
Imports DevExpress.XtraEditors
Imports DevExpress.XtraPivotGrid
Imports DevExpress.XtraCharts
Imports DevExpress.XtraCharts.Native
Imports Act.UI.Ribbon
Imports Microsoft.Win32.TaskScheduler
Imports DevExpress.XtraGauges

#End Region
Partial Public Class usrViewGeneric

    Inherits System.Windows.Forms.UserControl

#Region " Local Variables "


#End Region

#Region " Friend Objects "
#End Region

#Region " Properites "
#End Region


#Region " Task Methods "
#Region " Unassigned "

    ''' <summary>
    ''' Duplicates the custom sub-entity behind the grid's current row. ShowDuplicatePattern is
    ''' passed straight to Classes.CustomSubEntity.SubEntityItemDuplicate. Events fire in a fixed
    ''' order: EventBeforeDuplicate (which can cancel), then EventAfterNew, then
    ''' EventAfterDuplicate. After that the list is refreshed and the new item is selected.
    ''' </summary>
    Public Sub SubEntityItemDuplicate(ByVal ShowDuplicatePattern As Boolean)
        Try
            ' An empty selection returns before the cursor changes or any event is raised.
            If usrGridExGeneric.GridEX.SelectedItems.Count = 0 Then
                Exit Sub
            Else
            End If

            Cursor.Current = Cursors.WaitCursor

            ' GetRow for the current row index can be Nothing, and then the method does nothing
            ' further.
            If usrGridExGeneric.GridEX.GetRow(usrGridExGeneric.GridEX.Row) IsNot Nothing Then
                Dim CurrentCustomSubEntity As CustomSubEntityGallanex
                CurrentCustomSubEntity = GetCustomSubEntity(usrGridExGeneric.GridEX.GetRow(usrGridExGeneric.GridEX.Row))
                If CurrentCustomSubEntity IsNot Nothing Then
                    ' The args give handlers the context they need: the binding source's current
                    ' item, the entity manager, the grid and the entity preferences. A handler can
                    ' set Cancel to stop the duplicate.
                    Dim ee As New CustomEntityItemEventArgs(CurrentCustomSubEntity, EntityBindingSource.Current, EntityName, EntityManager, EntityBindingSource, usrGridExGeneric.GridEX, PreferencesEntity)
                    RaiseEvent EventBeforeDuplicate(CurrentCustomSubEntity, ee)
                    ' A cancel here happens before any copy exists, so nothing needs undoing.
                    If ee.Cancel Then Exit Sub
                    Dim NewCustomSubEntity As CustomSubEntityGallanex = Nothing
                    ' The When filter on this Try lets permission-denied and empty-value
                    ' exceptions escape to the outer handlers, which show them in message boxes.
                    ' Any other failure during duplication is only logged.
                    Try
                        NewCustomSubEntity = Classes.CustomSubEntity.SubEntityItemDuplicate(HostApplication, HostFramework, CurrentCustomSubEntity, EntityBindingSource, EntityManager, Preferences, PreferencesEntity, ShowDuplicatePattern, RuntimeMode)
                        ' A Nothing result ends the method quietly, with no After events, no
                        ' refresh and no reselection.
                        If NewCustomSubEntity Is Nothing Then Exit Sub
                        ' Each follow-up step has its own Try, so a throwing handler or refresh
                        ' failure does not stop the steps after it.
                        Try
                            ' Fresh args are built for the new entity. Any Cancel or state set on
                            ' the earlier args does not carry into these handlers.
                            ee = New CustomEntityItemEventArgs(NewCustomSubEntity, EntityBindingSource.Current, EntityName, EntityManager, EntityBindingSource, usrGridExGeneric.GridEX, PreferencesEntity)
                            RaiseEvent EventAfterNew(NewCustomSubEntity, ee)
                        Catch ex As Exception
                            LogError.Write(ex, "ShowDuplicatePattern:EventAfterNew")
                        End Try
                        Try
                            ' The args are rebuilt again, so changes that EventAfterNew handlers
                            ' make to their args do not leak into EventAfterDuplicate.
                            ee = New CustomEntityItemEventArgs(NewCustomSubEntity, EntityBindingSource.Current, EntityName, EntityManager, EntityBindingSource, usrGridExGeneric.GridEX, PreferencesEntity)

                            RaiseEvent EventAfterDuplicate(NewCustomSubEntity, ee)
                        Catch ex As Exception
                            LogError.Write(ex, "ShowDuplicatePattern:NewSubEntityItem")
                        End Try

                        Try
                            ' The list is refreshed first so the new item's row exists when the
                            ' next step looks it up by ID.
                            RefreshList()
                        Catch ex As Exception
                            LogError.Write(ex, "ShowDuplicatePattern:RefreshList")
                        End Try

                        Try
                            ' Moves the grid to the new item's row by its ID. The second argument
                            ' is always True here.
                            Me.SetCustomEntityDataRowByID(NewCustomSubEntity.ID, True)
                        Catch ex As Exception
                            LogError.Write(ex, "ShowDuplicatePattern:SetCustomEntityDataRowByID")
                        End Try

                    Catch ex As Exception When Not (TypeOf ex Is Act.Framework.PermissionDeniedException OrElse TypeOf ex Is Act.Framework.MutableEntities.MutableEntity.FieldCollection.EmptyValueFieldException)
                        LogError.Write(ex, "ShowDuplicatePattern:SubEntityItemDuplicate")
                    End Try
                End If
            End If

        Catch ex As Act.Framework.PermissionDeniedException
            ' Reached for permission-denied errors from the duplication, because the inner When
            ' filter lets them through. The empty-value case below reaches the user the same way.
            MessageBox.Show(ex.Message, "Permission Denied", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As Act.Framework.MutableEntities.MutableEntity.FieldCollection.EmptyValueFieldException
            MessageBox.Show(ex.Message, "Empty Value", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As Exception
            LogError.Write(ex, "usrGridExControl:Duplicate")
        End Try
    End Sub

#End Region

#Region " Contacts "
    ''' <summary>
    ''' If the framework is not logged on, it first tries to log on with the startup pad file and
    ''' credentials. It then checks the logon state again, so if logon fails the method does
    ''' nothing. Under the ImpactSuite host type the contact is edited in place; under any other
    ''' host type it is opened with ShowContact.
    ''' </summary>
    Private Sub ContactEdit()
        If HostFramework.IsLoggedOn = False Then
            HostFrameworkLogOn(StartupPadfile, StartupUsername, Startuppw)
        End If
        If HostFramework.IsLoggedOn = True Then
            Select Case HostApplicationType

                Case Gallanex.Common.Utilities.GallanexEnumorators.HostApplicationType.ImpactSuite
                    Dim currentContact As Act.Framework.Contacts.Contact = GetContact(usrGridExGeneric.GridEX.GetRow())

                    If currentContact Is Nothing Then
                        ' This exception is not caught here and propagates to the caller.
                        Throw New Gallanex.Common.Classes.ExceptionCustom.ACTCustomException("ContactEdit: CurrentContact returned nothing")
                    End If
                    ' The previous cursor is saved so it can be put back once ContactItemEdit
                    ' returns.
                    Dim lastCursor As Cursor = Cursor.Current
                    Cursor.Current = Cursors.WaitCursor

                    ContactItemEdit(currentContact)
                    Cursor.Current = lastCursor
                Case Else
                    ShowContact(HostApplication, GetContact(usrGridExGeneric.GridEX.GetRow()))
            End Select
        End If
    End Sub

    ''' <summary>
    ''' The context menu is closed before the confirmation dialog appears. The method exits early
    ''' when nothing is selected.
    ''' </summary>
    Private Sub ContactDelete()

        ContextMenuACTContacts.Close()
        If usrGridExGeneric.GridEX.SelectedItems.Count = 0 Then
            Exit Sub
        End If


        Try
            Dim itm As GridEXSelectedItem
            Dim selectedIDs As New ArrayList
            ' Only Record rows are counted. For example, three selected contact rows plus one
            ' group header give three IDs, and the prompt says "these 3 contacts".
            For Each itm In usrGridExGeneric.GridEX.SelectedItems
                If itm.GetRow.RowType = RowType.Record Then
                    selectedIDs.Add(GetContact(itm.GetRow).ID.ToString)
                End If
            Next
            Dim cellValue As String = ""
            ' With one ID, the name comes from the grid's current row, not from the selected item.
            ' The text is built from FullName and Company: a contact with only a company gives " -
            ' Company", and one with both gives "Name - Company".
            If selectedIDs.Count = 1 Then
                Dim oContact As Act.Framework.Contacts.Contact = GetContact(usrGridExGeneric.GridEX.GetRow())
                If Not oContact.FullName Is Nothing Then
                    cellValue = oContact.FullName
                End If
                If Not oContact.Company Is Nothing Then
                    cellValue = cellValue & " - " & oContact.Company
                End If
            Else
                ' If the selection holds only non-record rows, the count is 0 and the prompt reads
                ' "these 0 contacts".
                cellValue = "these " & selectedIDs.Count.ToString & " contacts"
            End If
            Dim answer As Boolean = False
            ' Button2 (No) is the default, so pressing Enter does not delete.
            If MessageBox.Show("Are you sure you want to delete:" & vbCr & vbCr & cellValue & "?" &
                vbCr & vbCr & "NOTE: This action CANNOT be undone!",
                        "Impact - Contact List Plus", MessageBoxButtons.YesNo, _
                        MessageBoxIcon.Warning, _
                        MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                answer = True

                ' IDs are kept as strings and parsed back into Guids. Each contact is fetched
                ' again by GUID, and any that can no longer be found is skipped.
                For Each strID As String In selectedIDs
                    Dim contactToDelete As Act.Framework.Contacts.Contact = Nothing
                    contactToDelete = Gallanex.Common.Classes.Contacts.GetContactByGuid(HostFramework, New Guid(strID.ToString))
                    If contactToDelete IsNot Nothing Then
                        HostFramework.Contacts.DeleteContact(contactToDelete)
                    End If
                Next
                ' Host handlers are detached while the host reloads its views, so that refresh
                ' does not reach this control's handlers. RefreshList then reloads this list
                ' explicitly.
                RemoveHostAppplicationHandlers()
                HostApplication.RefreshLoadedViews()
                AddHostAppplicationHandlers()
                RefreshList()
            End If
        Catch ex As Act.Framework.PermissionDeniedException
            MessageBox.Show(ex.Message, "Permission Denied", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As Exception
            LogError.Write(ex, "DeleteContact")
        End Try
    End Sub

    ''' <summary>
    ''' Uses the host's current contact for both arguments, not the grid row.
    ''' </summary>
    Private Sub ContactDuplicate()
        HostApplication.UIContactManager.DuplicateContact(HostApplication.ApplicationState.CurrentContact, HostApplication.ApplicationState.CurrentContact)
    End Sub

#End Region

#Region " Companies "
    ''' <summary>
    ''' Opens the company from the grid's current row in the host UI.
    ''' </summary>
    Private Sub CompanyEdit()
        ShowCompany(HostApplication, GetCompany(usrGridExGeneric.GridEX.GetRow()))
    End Sub

    ''' <summary>
    ''' Follows the same collect, confirm, delete and refresh sequence as ContactDelete. The
    ''' single-item prompt shows only the company name.
    ''' </summary>
    Private Sub CompanyDelete()
        ContextMenuACTCompanies.Close()
        If usrGridExGeneric.GridEX.SelectedItems.Count = 0 Then
            Exit Sub
        End If
        Try

            Dim itm As GridEXSelectedItem
            Dim selectedIDs As New ArrayList
            For Each itm In usrGridExGeneric.GridEX.SelectedItems
                If itm.GetRow.RowType = RowType.Record Then
                    ' Only Record rows give IDs; header and other row types are skipped.
                    selectedIDs.Add(GetCompany(itm.GetRow).ID.ToString)
                End If
            Next
            Dim cellValue As String = ""
            If selectedIDs.Count = 1 Then
                Dim selectedCompany As Company = GetCompany(usrGridExGeneric.GridEX.GetRow())
                If Not selectedCompany.Name Is Nothing Then
                    cellValue = selectedCompany.Name
                End If
            Else
                cellValue = "these " & selectedIDs.Count.ToString & " companies"
            End If


            Dim answer As Boolean = False
            If MessageBox.Show("Are you sure you want to delete:" & vbCr & vbCr & cellValue & "?" &
                vbCr & vbCr & "NOTE: This action CANNOT be undone!",
                        "Impact Suite", MessageBoxButtons.YesNo, _
                        MessageBoxIcon.Warning, _
                        MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                answer = True

                For Each strID As String In selectedIDs
                    Dim ocompany As Company = Nothing
                    ' A company that is no longer found by its GUID is skipped rather than
                    ' deleted.
                    ocompany = Gallanex.Common.Classes.Companies.GetCompanyByGuid(HostFramework, New Guid(strID.ToString))
                    If ocompany IsNot Nothing Then
                        HostFramework.Companies.DeleteCompany(ocompany)
                    End If
                Next
                ' The same detach, refresh, reattach and RefreshList order is used as for
                ' contacts.
                RemoveHostAppplicationHandlers()
                HostApplication.RefreshLoadedViews()
                AddHostAppplicationHandlers()
                RefreshList()
            End If



        Catch ex As Act.Framework.PermissionDeniedException
            MessageBox.Show(ex.Message, "Permission Denied", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As Exception
            LogError.Write(ex, "CompanyDelete")
        End Try
    End Sub

    ''' <summary>
    ''' Duplicates the host's current company from application state, not the company in the grid
    ''' row.
    ''' </summary>
    Private Sub CompanyDuplicate()
        HostApplication.UICompanyManager.DuplicateCompany(HostApplication.ApplicationState.CurrentCompany)
    End Sub

#End Region

#Region " Groups "
    ''' <summary>
    ''' Opens the group from the grid's current row in the host UI.
    ''' </summary>
    Private Sub GroupEdit()
        ShowGroup(HostApplication, GetGroup(usrGridExGeneric.GridEX.GetRow()))
    End Sub

    ''' <summary>
    ''' There is no early exit for an empty selection. With nothing selected, the prompt reads
    ''' "these 0 groups", and answering Yes deletes nothing but still refreshes the views and the
    ''' list.
    ''' </summary>
    Private Sub GroupDelete()
        ContextMenuACTGroups.Close()
        Try

            Dim itm As GridEXSelectedItem
            Dim selectedIDs As New ArrayList
            For Each itm In usrGridExGeneric.GridEX.SelectedItems
                If itm.GetRow.RowType = RowType.Record Then
                    selectedIDs.Add(GetGroup(itm.GetRow).ID.ToString)
                End If
            Next
            Dim cellValue As String = ""
            If selectedIDs.Count = 1 Then
                ' With one selected ID, the name shown comes from the grid's current row.
                Dim selectedGroup As Group = GetGroup(usrGridExGeneric.GridEX.GetRow())
                If Not selectedGroup.Name Is Nothing Then
                    cellValue = selectedGroup.Name
                End If
            Else
                cellValue = "these " & selectedIDs.Count.ToString & " groups"
            End If

            Dim answer As Boolean = False
            If MessageBox.Show("Are you sure you want to delete:" & vbCr & vbCr & cellValue & "?" &
                vbCr & vbCr & "NOTE: This action CANNOT be undone!",
                        "Impact Suite", MessageBoxButtons.YesNo, _
                        MessageBoxIcon.Warning, _
                        MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                answer = True

                For Each strID As String In selectedIDs
                    Dim ogroup As Group = Nothing
                    ' Each group is looked up again by GUID, and any that is missing is skipped.
                    ogroup = Gallanex.Common.Classes.Groups.GetGroupByGuid(HostFramework, New Guid(strID.ToString))
                    If ogroup IsNot Nothing Then
                        HostFramework.Groups.DeleteGroup(ogroup)
                    End If
                Next
                RemoveHostAppplicationHandlers()
                HostApplication.RefreshLoadedViews()
                AddHostAppplicationHandlers()
                RefreshList()
            End If


        Catch ex As Act.Framework.PermissionDeniedException
            MessageBox.Show(ex.Message, "Permission Denied", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As Exception
            LogError.Write(ex, "GroupDelete")
        End Try
    End Sub

    ''' <summary>
    ''' Duplicates the group from the grid's current row through the host's group UI manager.
    ''' </summary>
    Private Sub GroupDuplicate()
        HostApplication.UIGroupManager.DuplicateGroup(GetGroup(usrGridExGeneric.GridEX.GetRow()))
    End Sub

#End Region

#Region " Opportunities "
    ''' <summary>
    ''' Creates an opportunity, links it to the current contact, company or group depending on the
    ''' host view, and opens it. Returns True once the opportunity is shown and False when the
    ''' number dialog is cancelled. If an exception escapes, it is logged and the function returns
    ''' without setting a value, so the caller gets Nothing.
    ''' </summary>
    Friend Function OpportunityCreate()
        Try
            Dim oLastCursor As Cursor = Cursor.Current
            Dim oName As String = "New Opportunity"
            Dim isCancled As Boolean = False
            Dim Shouldprocedd As Boolean = True
            ' When the increment preference is "TRUE", the name comes from the number chosen in
            ' frmNextNumber. Cancelling that dialog creates nothing. Without the preference, the
            ' name is "Untitled".
            If Preferences.GetValue("Opportunity.SeriesSwitch.Increment") = "TRUE" Then

                Dim ofrmNextNumber As New frmNextNumber(HostApplication, HostFramework, HostApplication.ApplicationState.CurrentOpportunity, PreferencesEntity)

                If ofrmNextNumber.ShowDialog = Windows.Forms.DialogResult.OK Then
                    oName = ofrmNextNumber.SelectedNumber
                    isCancled = True
                Else
                    Shouldprocedd = False
                End If

            Else
                oName = "Untitled"
                isCancled = True
            End If

            If Shouldprocedd = True Then

                Dim oTrue As Boolean = True
                Cursor.Current = Cursors.WaitCursor


                Dim newOpportunity As Act.Framework.Opportunities.Opportunity = Nothing
                ' The opportunity is created Open, at the first stage of the first process, with a
                ' close date 60 days after today; for a given day D, that is D plus 60 days. If
                ' there is no process or stage, the exception lands in the outer Catch and nothing
                ' is shown.
                newOpportunity = HostFramework.Opportunities.CreateOpportunity(oName, Act.Framework.Opportunities.OpportunityStatus.Open, HostFramework.StageManager.Processes(0).Stages(0), Now.Date.AddDays(60), False)
                Try
                    ' The link depends on the host's current view name. Contact views link only
                    ' when AttachCurrentContact is "TRUE", adding the contact and also its company
                    ' when CompanyID is not Guid.Empty. Company and group views link the current
                    ' company or group. Any other view leaves the opportunity unlinked. Update()
                    ' saves each link.
                    Select Case HostApplication.CurrentViewName
                        Case "Act.UI.IContactDetailView", "Act.UI.IContactListView"

                            If Preferences.GetValue("Opportunity.AttachCurrentContact") = "TRUE" Then
                                newOpportunity.UpdateContacts(New System.Guid() {HostApplication.ApplicationState.CurrentContact.ID}, Nothing)
                                If HostApplication.ApplicationState.CurrentContact.CompanyID <> System.Guid.Empty Then
                                    newOpportunity.UpdateCompanies(New System.Guid() {HostApplication.ApplicationState.CurrentContact.CompanyID}, Nothing)
                                End If

                                newOpportunity.Update()
                            End If
                        Case "Act.UI.ICompanyDetailView", "Act.UI.ICompanyListView"
                            newOpportunity.UpdateCompanies(New System.Guid() {HostApplication.ApplicationState.CurrentCompany.ID}, Nothing)
                            newOpportunity.Update()
                        Case "Act.UI.IGroupDetailView", "Act.UI.IGroupListView"

                            newOpportunity.UpdateGroups(New System.Guid() {HostApplication.ApplicationState.CurrentGroup.ID}, Nothing)
                            newOpportunity.Update()
                    End Select
                Catch ex As Exception
                    ' A linking failure is only logged, and the opportunity is still opened below.
                    LogError.Write(ex, "OpportunityCreate:CurrentViewName")
                End Try

                ShowOpportunity(HostApplication, newOpportunity)

                Return oTrue
            Else
                Return False
            End If

        Catch ex As Exception
            LogError.Write(ex, "OpportunityCreate")
        End Try

    End Function

    ''' <summary>
    ''' Opens the opportunity from the grid's current row in the host UI.
    ''' </summary>
    Private Sub OpportunityEdit()
        ShowOpportunity(HostApplication, GetOpportunity(usrGridExGeneric.GridEX.GetRow()))
    End Sub

    ''' <summary>
    ''' Follows the same confirm-then-delete flow as the other delete methods, but removes each
    ''' record through DeleteMutableEntity.
    ''' </summary>
    Private Sub OpportunityDelete()
        ContextMenuACTOpportunities.Close()
        Try

            Dim itm As GridEXSelectedItem
            Dim selectedIDs As New ArrayList
            For Each itm In usrGridExGeneric.GridEX.SelectedItems
                If itm.GetRow.RowType = RowType.Record Then
                    selectedIDs.Add(GetOpportunity(itm.GetRow).ID.ToString)
                End If
            Next
            Dim cellValue As String = ""
            If selectedIDs.Count = 1 Then
                ' With one selected ID, the name shown comes from the grid's current row.
                Dim selectedOpportunity As Opportunity = GetOpportunity(usrGridExGeneric.GridEX.GetRow())
                If Not selectedOpportunity.Name Is Nothing Then
                    cellValue = selectedOpportunity.Name
                End If
            Else
                cellValue = "these " & selectedIDs.Count.ToString & " opportunities"
            End If
            Dim answer As Boolean = False
            If MessageBox.Show("Are you sure you want to delete:" & vbCr & vbCr & cellValue & "?" &
                vbCr & vbCr & "NOTE: This action CANNOT be undone!",
                        "Impact Suite", MessageBoxButtons.YesNo, _
                        MessageBoxIcon.Warning, _
                        MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                answer = True

                For Each strID As String In selectedIDs
                    Dim oopportunity As Opportunity = Nothing
                    oopportunity = Gallanex.Common.Classes.Opportunities.GetOpportunityByGuid(HostFramework, New Guid(strID.ToString))
                    If oopportunity IsNot Nothing Then
                        ' Opportunities are removed by the general mutable-entity delete on the
                        ' opportunity manager.
                        HostFramework.Opportunities.DeleteMutableEntity(oopportunity)
                    End If
                Next
                ' The same detach, refresh, reattach and RefreshList order is used as in the other
                ' deletes.
                RemoveHostAppplicationHandlers()
                HostApplication.RefreshLoadedViews()
                AddHostAppplicationHandlers()
                RefreshList()
            End If


        Catch ex As Act.Framework.PermissionDeniedException
            MessageBox.Show(ex.Message, "Permission Denied", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As Exception
            LogError.Write(ex, "OpportunityDelete")
        End Try
    End Sub

    ''' <summary>
    ''' Duplicates the opportunity from the grid's current row through the host's opportunity UI
    ''' manager.
    ''' </summary>
    Private Sub OpportunityDuplicate()
        HostApplication.UIOpportunityManager.DuplicateOpportunity(GetOpportunity(usrGridExGeneric.GridEX.GetRow()))
    End Sub

#End Region

#Region " Activities "
    ''' <summary>
    ''' Edits the activity behind the current row. The edit layout is chosen from the activity type,
    ''' the view mode and the keyboard state. The list is refreshed only when the edit reports a
    ''' change.
    ''' </summary>
    Private Sub ActivityEdit()

        Try
            If usrGridExGeneric.GridEX.GetRow(usrGridExGeneric.GridEX.Row).DataRow IsNot Nothing Then
                Dim currentActivity As Activity = GetActivity(usrGridExGeneric.GridEX.GetRow())

                ' The row may point to an activity that no longer exists, so the user is warned
                ' and nothing opens.
                If currentActivity Is Nothing Then
                    MessageBox.Show("Could not find activity." & vbCr & "It may have been removed or cleared.", _
                    "Impact - Task List Plus", _
                    MessageBoxButtons.OK, MessageBoxIcon.Warning)


                    Exit Sub
                End If

                Cursor.Current = Cursors.WaitCursor
                ' EditingActive stays True for the whole edit and is reset both after it finishes
                ' and in the Catch.
                Me.EditingActive = True
                ' The activity-type edit-form settings are loaded from XML on every edit.
                ' GetEditStyle then picks the style that matches this activity's TypeName.
                Me.odsTypesEditForms = Gallanex.Common.Classes.Activities.LoadActivityTypesFromXML(HostFramework, Preferences.xmlFileNameCalendarTypesEditForm, False)

                Dim activityEditStyle As Gallanex.Common.Classes.Activities.EditStyle = Gallanex.Common.Classes.Activities.GetEditStyle(CType(odsTypesEditForms, DataSet), currentActivity.TypeName)

                ' Both extended add-on view modes force FormView, whatever the type setting says.
                If Me.EntityViewMode = GallanexEnumorators.EntityViewMode.ExtendedAddOn_Simple Or _
               Me.EntityViewMode = GallanexEnumorators.EntityViewMode.ExtendedAddOn_Form Then
                    activityEditStyle = GallanexEnumorators.EditLayoutStyle.FormView
                End If


                ' Holding Ctrl and Alt together overrides every earlier choice and forces extGrid,
                ' because this check runs last.
                If My.Computer.Keyboard.CtrlKeyDown = True And My.Computer.Keyboard.AltKeyDown = True Then
                    activityEditStyle = GallanexEnumorators.EditLayoutStyle.extGrid
                End If

                Dim EditingDescriptionNotes As Boolean = False
                ' The column under the mouse pointer decides the editing mode: if it is the
                ' "ACTIVITY Details" column, the edit opens focused on the description notes.
                Me.CurrentGridEXColumn = usrGridExGeneric.GridEX.ColumnFromPoint
                If Me.CurrentGridEXColumn IsNot Nothing Then
                    If Me.CurrentGridEXColumn.DataMember = "ACTIVITY Details" Then
                        EditingDescriptionNotes = True
                    End If
                End If

                ' EditActivity returns True when the list should be reloaded. The view's data
                ' mode, extended manager and relation manager are passed through to it.
                If Gallanex.Common.Classes.Activities.EditActivity(HostApplication, _
                                       Me.HostFramework, _
                                      Me.EntityDataMode, _
                                       currentActivity, _
                                      EditingDescriptionNotes, _
                                       activityEditStyle, _
                                       Me.EntityManagerExtended, _
                                       Me.EntityManagerRelation) Then

                    RefreshList()
                End If

                Me.EditingActive = False

            End If

        Catch ex As Exception
            Me.EditingActive = False
            LogError.Write(ex, "ActivityEdit")
        End Try

    End Sub
#End Region

#End Region
End Class
