' Bulk actions and lookup handling for the generic grid view: copying one field into another,
' assigning record managers, marking records completed, opening host lookups, resetting all
' filters, and highlighting the active saved query. Each bulk action follows one order: suspend
' host layout and ancillary contact field events, detach host and grid handlers, update the
' selected or listed rows, close the progress form, restore the cursor, reattach handlers, call
' RefreshList, then resume layout and events. The progress form lives in the shared oProgressBar
' field, and the lookup methods share CurrentLookupCriteria and CurrentLookupFileName.
Imports System.Threading.Thread
Imports Act.Framework
Imports Act.Framework.Address
Imports Act.Framework.Collections
Imports Act.Framework.Banners
Imports Act.Framework.Communications
Imports Act.Framework.Contacts
Imports Act.Framework.Groups
Imports Act.Framework.Products
Imports Act.Framework.Companies
Imports Act.Framework.Reporting
Imports Act.Framework.Notes
Imports Act.Framework.Links
Imports Act.Framework.Calendar
Imports Act.Framework.Data
Imports Act.Framework.Opportunities
Imports Act.Framework.Security
Imports Act.Framework.Lookups
Imports Act.Framework.MutableEntities
Imports Act.Framework.Users
Imports Act.Framework.Custom
Imports Act.Framework.CustomEntities
Imports Janus.Windows.GridEX
Imports Act.Shared.Collections
Imports Gallanex.Common.Utilities
Partial Public Class usrViewGeneric
    Inherits System.Windows.Forms.UserControl


#Region "Copy Fields"

    ''' <summary>
    ''' Copies, for each affected record, the value the chosen source field holds on that same
    ''' entity into the chosen target field, then saves the entity with Update. The user either
    ''' limits this to the selected rows or confirms that it runs over every row in the list.
    ''' </summary>
    Private Sub FieldCopy()
        Dim frmCopy As Gallanex.Common.Classes.frmCopy = Nothing


        Try
            ' Layout and ancillary field events are held back for the whole bulk edit and resumed
            ' together near the end of the Try.
            HostApplication.SuspendLayout()
            HostFramework.Contacts.SuspendAncillaryFieldEvents()

            ' The dialog is built from EntityManager so its field pickers list the fields of the
            ' current entity; the outer Finally disposes it.
            frmCopy = New Gallanex.Common.Classes.frmCopy(EntityManager)
            If frmCopy.ShowDialog = Windows.Forms.DialogResult.OK Then


                ' Handlers are detached before any row is saved, so the per-row Update calls run
                ' without this control reacting to them; the grid is reloaded once through
                ' RefreshList afterwards.
                RemoveHostAppplicationHandlers()
                RemoveGridEXHandlers()

                ' Clicking OK without picking both fields skips the copy, but handlers are still
                ' reattached and the list is still refreshed.
                If ((Not frmCopy.FieldDescriptorFrom Is Nothing) And (Not frmCopy.FieldDescriptorInto Is Nothing)) Then

                    Dim InitialCursor As Cursor = Cursor.Current
                    Cursor.Current = Cursors.WaitCursor
                    Try


                        ' Selected-rows mode works from GridEX.SelectedItems; the other branch
                        ' walks every row index and asks for confirmation first.
                        If frmCopy.chkReplaceSelectedRowsOnly.Checked Then

                            ' A progress form appears only above five items, so six or more
                            ' selected rows show it and five or fewer do not; PerformStep is
                            ' guarded by a null check and a Visible check.
                            If Me.usrGridExGeneric.GridEX.SelectedItems.Count > 5 Then
                                oProgressBar = New frmProgressBar

                                oProgressBar.Text = "Impact Suite: Replacing"
                                oProgressBar.Visible = True
                                oProgressBar.ProgressBar1.Value = 0
                                oProgressBar.ProgressBar1.Maximum = Me.usrGridExGeneric.GridEX.SelectedItems.Count
                                oProgressBar.Show()
                                oProgressBar.Refresh()
                            End If

                            ' Only Record rows are processed, so selected group or header rows
                            ' neither advance the progress bar nor get updated.
                            For Each objSelectedItem As GridEXSelectedItem In Me.usrGridExGeneric.GridEX.SelectedItems
                                If objSelectedItem.RowType = RowType.Record Then
                                    If Not oProgressBar Is Nothing Then
                                        If oProgressBar.Visible = True Then
                                            oProgressBar.ProgressBar1.PerformStep()
                                        End If
                                    End If
                                    If objSelectedItem.RowType = RowType.Record Then
                                        Dim It As Classes.CustomSubEntityGallanex = GetCustomSubEntity(objSelectedItem.GetRow)
                                        If Not It Is Nothing Then
                                            ' Source and target are read and written on the same
                                            ' entity It, and each entity is saved on its own, so
                                            ' rows saved before a failure keep the copied value.
                                            frmCopy.FieldDescriptorInto.SetValue(It, frmCopy.FieldDescriptorFrom.GetValue(It))
                                            It.Update()
                                        End If
                                    End If
                                End If
                            Next
                        Else

                            ' This path needs an explicit Yes; answering No leaves the data
                            ' unchanged, but the handlers are still reattached and the list
                            ' refreshed.
                            If MessageBox.Show("Copy all rows in the current list with the new value?", "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then


                                If (Me.usrGridExGeneric.GridEX.RowCount > 5) Then
                                    oProgressBar = New frmProgressBar
                                    oProgressBar.Text = "Impact Suite: Replacing"
                                    oProgressBar.Visible = True
                                    oProgressBar.ProgressBar1.Value = 0
                                    oProgressBar.ProgressBar1.Maximum = Me.usrGridExGeneric.GridEX.RowCount
                                    oProgressBar.Show()
                                    oProgressBar.Refresh()
                                End If

                                Dim CurrentRow As GridEXRow
                                ' The bar's Maximum is RowCount, which counts every row, while it
                                ' steps only on Record rows; with group rows present, the bar can
                                ' close before it reaches full.
                                For RowIndex As Integer = 0 To Me.usrGridExGeneric.GridEX.RowCount - 1
                                    CurrentRow = Me.usrGridExGeneric.GridEX.GetRow(RowIndex)
                                    If CurrentRow.RowType = RowType.Record Then

                                        If Not oProgressBar Is Nothing Then
                                            If oProgressBar.Visible = True Then
                                                oProgressBar.ProgressBar1.PerformStep()
                                            End If

                                        End If

                                        If CurrentRow.RowType = RowType.Record Then
                                            Dim It As Classes.CustomSubEntityGallanex = GetCustomSubEntity(CurrentRow)

                                            If Not It Is Nothing Then
                                                frmCopy.FieldDescriptorInto.SetValue(It, frmCopy.FieldDescriptorFrom.GetValue(It))
                                                It.Update()
                                            End If
                                        End If
                                    End If
                                Next

                            End If

                        End If

                    Catch Exp As Exception
                        ' An error on any row ends the loop here rather than in the outer
                        ' handlers, so the progress form, cursor and handlers are still restored
                        ' below.
                        MessageBox.Show(Exp.Message, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                    End Try

                    If Not oProgressBar Is Nothing Then
                        oProgressBar.Close()
                    End If

                    Cursor.Current = InitialCursor
                End If
                ' Lets pending window messages run after the progress form closes and before the
                ' handlers are reattached.
                Application.DoEvents()


                ' Reattaching must follow the updates; reattaching earlier would let each row save
                ' reach these handlers.
                AddHostAppplicationHandlers()
                AddGridEXHandlers()

                RefreshList()

            End If

            ' The Resume calls pair with the Suspend calls at the top of the Try and are reached
            ' only when its body completes.
            HostApplication.ResumeLayout()
            HostFramework.Contacts.ResumeAncillaryFieldEvents()

        Catch pdExp As PermissionDeniedException
            MessageBox.Show(pdExp.Message, "Permission Denied", MessageBoxButtons.OK, MessageBoxIcon.Error)

        Catch exp As Exception
            MessageBox.Show(exp.Message, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)

        Finally
            If frmCopy IsNot Nothing Then frmCopy.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Assigns one or more chosen users as record manager across the selected rows, for custom
    ''' entities or opportunities according to HostTableName. For custom entities it can also pass
    ''' the manager on to their linked contacts.
    ''' </summary>
    Private Sub MarkRecordManager()
        Dim frmUsers As Classes.frmUsers = Nothing

        Try
            HostApplication.SuspendLayout()
            HostFramework.Contacts.SuspendAncillaryFieldEvents()

            If Me.usrGridExGeneric.GridEX.SelectedItems.Count = 0 Then

                MessageBox.Show("Please select one or more rows from the list.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)

            Else

                Dim InitialCursor As Cursor = Cursor.Current

                ' The progress form is created before the user dialog opens; if that dialog is
                ' cancelled, the form is closed in the Else branch below.
                If Me.usrGridExGeneric.GridEX.SelectedItems.Count > 5 Then

                    oProgressBar = New frmProgressBar

                    oProgressBar.Text = "Impact Suite: Assigning Record Manager"
                    oProgressBar.Visible = True
                    oProgressBar.ProgressBar1.Value = 0

                    oProgressBar.ProgressBar1.Maximum = Me.usrGridExGeneric.GridEX.SelectedItems.Count

                    oProgressBar.Show()
                    oProgressBar.Refresh()
                End If


                '== Prompt for the record manager to allocate
                frmUsers = New Classes.frmUsers

                ' The picker lists every user from HostFramework.Users; the users the person
                ' selects become the managers handed out in turn.
                For Each u As Users.User In HostFramework.Users.Users
                    frmUsers.lstUsers.Items.Add(u)
                Next

                ' Unlike the other actions, this one never sets the wait cursor; InitialCursor is
                ' simply restored afterwards.
                If frmUsers.ShowDialog(HostApplication) = Windows.Forms.DialogResult.OK Then

                    RemoveHostAppplicationHandlers()
                    RemoveGridEXHandlers()

                    ' Count is raised for each record row that is processed, so the message
                    ' reports updates that succeeded.
                    Dim Count As Integer = 0
                    Dim It As Classes.CustomSubEntityGallanex = Nothing
                    Dim Opp As Opportunity = Nothing
                    ' lIter picks which selected user receives the next record; it wraps to zero
                    ' after the last one, so with three users and seven rows the users assigned
                    ' are 0, 1, 2, 0, 1, 2, 0.
                    Dim lIter As Integer = 0
                    Dim lChildIter As Integer = 0
                    Try
                        For Each objSelectedItem As GridEXSelectedItem In Me.usrGridExGeneric.GridEX.SelectedItems
                            If objSelectedItem.RowType = RowType.Record Then
                                If Not oProgressBar Is Nothing Then
                                    If oProgressBar.Visible = True Then
                                        oProgressBar.ProgressBar1.PerformStep()
                                    End If
                                End If
                                If objSelectedItem.RowType = RowType.Record Then

                                    Select Case HostTableName
                                        Case Classes.ACTData.ACTTableName.Custom
                                            It = GetCustomSubEntity(objSelectedItem.GetRow)
                                            ' With no user selected, indexing SelectedItems(0)
                                            ' fails, and the inner handler shows the message and
                                            ' stops the loop.
                                            It.SetRecordManager(frmUsers.lstUsers.SelectedItems(lIter))
                                            It.Update()
                                            'Update Children
                                            If (frmUsers.uiChkParent.Checked) Then
                                                ' When the parent option is checked, each contact
                                                ' returned by GetContacts(Nothing) for the entity
                                                ' gets the same manager as the entity and is saved
                                                ' on its own.
                                                Dim lstContact As ContactList = It.GetContacts(Nothing)
                                                For Each cChild As Contact In lstContact
                                                    cChild.SetRecordManager(frmUsers.lstUsers.SelectedItems(lIter))
                                                    cChild.Update()
                                                Next
                                            End If

                                        Case Classes.ACTData.ACTTableName.Opportunity
                                            Opp = GetOpportunity(objSelectedItem.GetRow)
                                            Opp.SetRecordManager(frmUsers.lstUsers.SelectedItems(lIter))
                                            Opp.Update()

                                    End Select

                                    ' Count and lIter advance for every Record row reached,
                                    ' whatever HostTableName is, so the round robin moves on even
                                    ' for a table that matches no Case.
                                    Count += 1
                                    lIter += 1
                                    If lIter > frmUsers.lstUsers.SelectedItems.Count - 1 Then
                                        lIter = 0
                                    End If
                                End If
                            End If
                        Next
                    Catch Exp As Exception
                        MessageBox.Show(Exp.Message, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                    End Try

                    If Not oProgressBar Is Nothing Then
                        oProgressBar.Close()
                    End If

                    Cursor.Current = InitialCursor
                    Application.DoEvents()

                    AddHostAppplicationHandlers()
                    AddGridEXHandlers()

                    Me.RefreshList()

                    ' The count is shown after the list refresh, so the message appears over the
                    ' reloaded grid.
                    MessageBox.Show(Count.ToString & " record updated.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)

                Else
                    ' The cancel path only closes the progress form; handlers were never detached,
                    ' so none need reattaching.
                    If Not oProgressBar Is Nothing Then
                        oProgressBar.Close()
                    End If
                End If
            End If

            HostApplication.ResumeLayout()
            HostFramework.Contacts.ResumeAncillaryFieldEvents()

        Catch exp As Exception
            ' Unexpected errors here go to LogError rather than a message box.
            LogError.Write(exp, "MarkRecordManager")
        Finally
            If frmUsers IsNot Nothing Then frmUsers.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Sets the field whose alias is "Completed" to True on each selected custom record, saves each
    ''' one, and reports how many were saved.
    ''' </summary>
    Private Sub MarkCompleted()

        Try
            HostApplication.SuspendLayout()
            HostFramework.Contacts.SuspendAncillaryFieldEvents()

            If Me.usrGridExGeneric.GridEX.SelectedItems.Count = 0 Then

                MessageBox.Show("Please select one or more rows from the list.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)

            Else
                If Me.usrGridExGeneric.GridEX.SelectedItems.Count > 5 Then
                    oProgressBar = New frmProgressBar

                    oProgressBar.Text = "Impact Suite: Marking Completed"
                    oProgressBar.Visible = True
                    oProgressBar.ProgressBar1.Value = 0
                    oProgressBar.ProgressBar1.Maximum = Me.usrGridExGeneric.GridEX.SelectedItems.Count

                    oProgressBar.Show()
                    oProgressBar.Refresh()
                End If
                ' The cursor is captured after the progress form is shown and restored once the
                ' loop ends.
                Dim InitialCursor As Cursor = Cursor.Current

                Cursor.Current = Cursors.WaitCursor

                Dim Count As Integer = 0

                RemoveHostAppplicationHandlers()
                RemoveGridEXHandlers()

                Try


                    For Each objSelectedItem As GridEXSelectedItem In Me.usrGridExGeneric.GridEX.SelectedItems
                        If objSelectedItem.RowType = RowType.Record Then
                            If Not oProgressBar Is Nothing Then
                                If oProgressBar.Visible = True Then
                                    oProgressBar.ProgressBar1.PerformStep()
                                End If
                            End If
                            If objSelectedItem.RowType = RowType.Record Then
                                Dim It As Classes.CustomSubEntityGallanex = GetCustomSubEntity(objSelectedItem.GetRow)

                                ' The descriptor is looked up by alias on every row; if no field
                                ' has that alias, the entity is still saved and still counted,
                                ' just without the value change.
                                Dim FieldDescriptor As CustomEntityFieldDescriptor = Classes.CustomSubEntity.GetFieldDescriptorByAlias("Completed", EntityManager)

                                ' Only rows that resolve to an entity are saved and counted, so
                                ' selected rows that resolve to Nothing are left out of the total.
                                If Not It Is Nothing Then
                                    If Not FieldDescriptor Is Nothing Then
                                        FieldDescriptor.SetValue(It, True)
                                    End If
                                    It.Update()
                                    Count += 1
                                End If
                            End If
                        End If
                    Next
                Catch Exp As Exception
                    MessageBox.Show(Exp.Message, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                End Try

                If Not oProgressBar Is Nothing Then
                    oProgressBar.Close()
                End If

                Cursor.Current = InitialCursor
                Application.DoEvents()

                AddHostAppplicationHandlers()
                AddGridEXHandlers()

                RefreshList()


                ' The reported number covers saves made before any error, since the inner handler
                ' stops the loop on the first failure.
                MessageBox.Show(Count.ToString & " marked as completed.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)

            End If

            HostApplication.ResumeLayout()
            HostFramework.Contacts.ResumeAncillaryFieldEvents()

        Catch pdExp As PermissionDeniedException
            MessageBox.Show(pdExp.Message, "Permission Denied", MessageBoxButtons.OK, MessageBoxIcon.Error)

        Catch exp As Exception
            LogError.Write(exp, "MarkCompleted")
        End Try

    End Sub

    ''' <summary>
    ''' Shared key-up handler for the filter panel grids. It performs a refresh that was put off
    ''' while several entries were being selected.
    ''' </summary>
    Private Sub GridEX_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles GridEX_DateRange.KeyUp, GridEX_AvailUsers.KeyUp, GridEX_Custom1.KeyUp, GridEX_Queries.KeyUp, GridEX_ColorRules.KeyUp

        Try

            ' The flag is cleared before RefreshList, so one key release triggers at most one
            ' refresh.
            If Me.NeedToRefreshAfterSelectingMultiples = True Then
                Me.NeedToRefreshAfterSelectingMultiples = False
                RefreshList()
            End If


        Catch Exp As Exception
            LogError.Write(Exp, "GridEX_KeyUp")
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Has no Handles clause, so it runs only where it is wired up at runtime.
    ''' </summary>
    Private Sub uiBtnCreateLookup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try

            OpenActLookup()

        Catch exp As Exception
            LogError.Write(exp, "uiBtnCreateLookup_Click")
        End Try
    End Sub

    ''' <summary>
    ''' For contacts, companies, groups and opportunities, opens the host's advanced query dialog
    ''' seeded with CurrentLookupCriteria. For activities, histories, notes and custom entities, it
    ''' toggles this control's own filter panel instead.
    ''' </summary>
    Private Sub OpenActLookup()

        Try
            ' Host handlers are detached while the host dialog runs and are reattached once the
            ' Select ends.
            RemoveHostAppplicationHandlers()

            Select Case HostTableName
                Case Classes.ACTData.ACTTableName.Contact
                    ' After OK, the host's current query of that type holds the result, and its
                    ' criteria become the new CurrentLookupCriteria.
                    If HostApplication.UILookupManager.ShowAdvancedContactQuery(CurrentLookupCriteria) = Windows.Forms.DialogResult.OK Then

                        Dim ActLookup As ContactLookup = HostApplication.ApplicationState.CurrentContactQuery

                        CurrentLookupCriteria = ActLookup.GetLookupCriteria

                        ' Clearing the file name marks the lookup as ad hoc rather than loaded
                        ' from a saved query, which also removes the saved-query highlight in
                        ' GridEX_Queries_FormattingRow.
                        CurrentLookupFileName = ""

                        ' The options UI is refreshed before the list, so the list loads with the
                        ' new criteria already in place.
                        RefreshOptionsUI()

                        RefreshList()

                    End If
                Case Classes.ACTData.ACTTableName.Company
                    If HostApplication.UILookupManager.ShowAdvancedCompanyQuery(CurrentLookupCriteria) = Windows.Forms.DialogResult.OK Then

                        Dim ActLookup As CompanyLookup = HostApplication.ApplicationState.CurrentCompanyQuery

                        CurrentLookupCriteria = ActLookup.GetLookupCriteria

                        CurrentLookupFileName = ""

                        RefreshOptionsUI()

                        RefreshList()

                    End If
                Case Classes.ACTData.ACTTableName.Group
                    If HostApplication.UILookupManager.ShowAdvancedGroupQuery(CurrentLookupCriteria) = Windows.Forms.DialogResult.OK Then

                        Dim ActLookup As Lookups.GroupLookup = HostApplication.ApplicationState.CurrentGroupQuery

                        CurrentLookupCriteria = ActLookup.GetLookupCriteria

                        CurrentLookupFileName = ""

                        RefreshOptionsUI()

                        RefreshList()

                    End If

                Case Classes.ACTData.ACTTableName.Opportunity
                    If HostApplication.UILookupManager.ShowAdvancedOpportunityQuery(CurrentLookupCriteria) = Windows.Forms.DialogResult.OK Then

                        Dim ActLookup As OpportunityLookup = HostApplication.ApplicationState.CurrentOpportunityQuery

                        CurrentLookupCriteria = ActLookup.GetLookupCriteria

                        CurrentLookupFileName = ""

                        RefreshOptionsUI()

                        RefreshList()

                    End If

                ' Tables without a host advanced query dialog fall back to the control's filter
                ' panel.
                Case Classes.ACTData.ACTTableName.Activity
                    Me.TogglePanelFilter()

                Case Classes.ACTData.ACTTableName.Communication
                    Me.TogglePanelFilter()
                Case Classes.ACTData.ACTTableName.Note
                    Me.TogglePanelFilter()
                Case Classes.ACTData.ACTTableName.Custom
                    Me.TogglePanelFilter()
            End Select

            AddHostAppplicationHandlers()

        Catch exp As Exception
            LogError.Write(exp, "OpenActLookup")
        End Try
    End Sub

    ''' <summary>
    ''' After LookupAll, untags all rows through the untag button's handler and scrolls the grid
    ''' back to the first row.
    ''' </summary>
    Private Sub uiBtnLookupAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnTagLookupAll.Click
        LookupAll()
        uibtnUntagAll_Click(sender, e)
        ' FirstRow, Row and EnsureVisible together put both the scroll position and the current
        ' row at the top.
        Me.usrGridExGeneric.GridEX.FirstRow = 0
        Me.usrGridExGeneric.GridEX.Row = 0
        Me.usrGridExGeneric.GridEX.EnsureVisible(0)
    End Sub

    ''' <summary>
    ''' Returns the view to an unfiltered state: it clears lookup criteria, grid and panel filters,
    ''' re-enables every rule, resets both custom filters and the date range, then reloads all
    ''' records.
    ''' </summary>
    Friend Sub LookupAll()
        Try

            CurrentLookupFileName = ""

            CurrentLookupCriteria = Nothing

            ' The grid's own FilterCondition is cleared along with the lookup criteria, so no row
            ' filter set on the grid survives.
            Me.usrGridExGeneric.GridEX.RootTable.FilterCondition = Nothing

            FilterClear()

            ' Each rule row in the Rules table gets isEnabled set to the string "TRUE" before the
            ' table is saved.
            For Each drCustomRow As DataRow In dsAvailableUsers.Tables("Rules").Rows
                drCustomRow("isEnabled") = "TRUE"
            Next

            Dim strPanelName As String = String.Empty

            ' Dashboard hosts keep a separate rules file; comparing upper-cased names makes the
            ' form-name match ignore case, and the ".Dashboard" suffix is added to the entity
            ' name.
            If Not Me.ParentForm Is Nothing Then
                If Me.ParentForm.Name.ToUpper = "DashboardView".ToUpper Or Me.ParentForm.Name.ToUpper = "DASHBOARDDESIGNERFORM" Then
                    strPanelName = ".Dashboard"
                End If
            End If

            ' The dataset is written with its schema and then bound again from that same file, so
            ' the panel shows exactly what was saved.
            dsAvailableUsers.WriteXml(Preferences.AvailUsersFileName(EntityName & strPanelName, Me.EntityTabMode), XmlWriteMode.WriteSchema)

            BindAvailUsers(Preferences.AvailUsersFileName(EntityName & strPanelName, EntityTabMode))

            ' The preference key includes the field currently chosen for custom filter 1; with
            ' EntityName "Contact" and field "City", the key is "Contact.Filter1.City.Selected".
            Preferences.SetValue(EntityName & ".Filter1." & Preferences.GetValue(EntityName & ".Filter.CurrentCustom1FieldName") & ".Selected", "<<ALL>>")
            BindPanelCustom1()

            Preferences.SetValue(EntityName & ".Filter2." & Preferences.GetValue(EntityName & ".Filter.CurrentCustom2FieldName") & ".Selected", "<<ALL>>")
            BindPanelCustom2()


            ' Index 0 of the date-range grid and the stored value "0" are set together, so the
            ' control and the preference agree.
            GridEX_DateRange.SelectedIndex = 0
            PreferencesEntity.SetValue(EntityName & ".Filter.CurrentDateRange", "0")

            ' For the four tables with host lookups, the host is asked to look up all records;
            ' every other table reloads through RefreshList.
            Select Case HostTableName
                Case Classes.ACTData.ACTTableName.Contact
                    HostApplication.UILookupManager.LookupAllContacts()

                Case Classes.ACTData.ACTTableName.Company
                    HostApplication.UILookupManager.LookupAllCompanies()

                Case Classes.ACTData.ACTTableName.Group
                    HostApplication.UILookupManager.LookupAllGroups()

                Case Classes.ACTData.ACTTableName.Opportunity
                    HostApplication.UILookupManager.LookupAllOpportunities()

                Case Else
                    RefreshList()
            End Select


        Catch exp As Exception
            LogError.Write(exp, "LookupAll")
        End Try
    End Sub

    Private Sub btnManageLookupsClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnManageLookups.Click
        OpenLookupRules()
    End Sub

    ''' <summary>
    ''' Highlights, in pale yellow, the row of the saved query list whose key matches the current
    ''' lookup file, and clears the style on every other record row.
    ''' </summary>
    Private Sub GridEX_Queries_FormattingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEX_Queries.FormattingRow
        Try

            If e.Row.RowType = RowType.Record Then
                ' The grid rows hold GridEXFormatCondition objects, and the key is matched
                ' case-insensitively against the file name without its extension; a file "Hot
                ' Leads.xml" matches key "hot leads".
                If CType(e.Row.DataRow, GridEXFormatCondition).Key.ToUpper = Computer.JustFileNameNoExt(CurrentLookupFileName).ToUpper Then
                    Dim g1 As New Janus.Windows.GridEX.GridEXFormatStyle
                    g1.BackColor = Color.FromArgb(255, 255, 192)
                    ' The row style is a new GridEXFormatStyle built from g1, not g1 itself.
                    e.Row.RowStyle = New Janus.Windows.GridEX.GridEXFormatStyle(g1)
                Else
                    ' Setting the style to Nothing clears any highlight a row kept from an earlier
                    ' lookup file.
                    e.Row.RowStyle = Nothing
                End If
            End If

        Catch exp As Exception
            LogError.Write(exp, "GridEX_ColorRules_FormattingRow")
        End Try
    End Sub
End Class
