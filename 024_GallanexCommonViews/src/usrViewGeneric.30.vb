' Handles the toolbar, button bar, view menu and query menu actions of a user control that wraps a
' Janus GridEX grid (usrGridExGeneric). Tagging, lookup and removal change the grid selection
' while the grid's own handlers are detached. They then build a ContactList from the grid and hand
' it to the host application, with the host handlers detached around that hand-off. View and query
' toggles store their state in PreferencesEntity as the strings "TRUE" or "FALSE", or through
' SavePreferences, before the UI is refreshed. Outside comparative-grid mode, that refresh calls
' RefreshOptionsUI and then RefreshList.
Imports Act.Framework
Imports Act.Framework.Objects
Imports Act.Framework.Contacts
Imports Act.Shared
Imports Act.UI
Imports Janus.Windows.GridEX
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities
Imports Janus.Windows.UI.CommandBars
Imports Janus.Windows
Imports Gallanex.Common.Utilities.GallanexEnumorators


Partial Public Class usrViewGeneric
    Inherits System.Windows.Forms.UserControl

#Region "Toolbar Actions"

    ''' <summary>
    ''' Collapsing needs at least one grid group, so with none the user is offered the group-by
    ''' dialog and the method exits. In table view, ExpandMode picks the level: 0 collapses groups
    ''' and keeps ExpandMode at 0, 1 collapses groups and drops to 0, and any other value collapses
    ''' records and decrements. For example, ExpandMode 2 collapses records and becomes 1, and the
    ''' next call collapses groups and becomes 0. Card view collapses cards instead.
    ''' </summary>
    Private Sub CollpaseRows()

        Try

            If Me.usrGridExGeneric.GridEX.RootTable.Groups.Count = 0 Then
                ' The dialog result is reduced to a Boolean that is True only when Yes is clicked,
                ' and Yes is the default button.
                Dim result As Boolean = MessageBox.Show("Collapsing rows only works when you have a goup selected. Would you like to create a group now?", "Gallanex.UI.Impact.v4", MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes

                If result = True Then
                    Me.OpenGroupBy()
                End If
                ' The method exits whether or not a group was created, so the user must collapse
                ' again after grouping.
                Exit Sub

            End If

            If Me.usrGridExGeneric.GridEX.View = Janus.Windows.GridEX.View.TableView Then

                Me.mnuCollapse.Enabled = Janus.Windows.UI.InheritableBoolean.True
                Me.mnuExpand.Enabled = Janus.Windows.UI.InheritableBoolean.True

                Select Case Me.ExpandMode


                    Case 0

                        ' At level 0, groups are collapsed only when the grid allows expandable
                        ' groups, and GroupMode is then set to Expanded.
                        If Me.usrGridExGeneric.GridEX.ExpandableGroups = Janus.Windows.GridEX.InheritableBoolean.True Then
                            Me.usrGridExGeneric.GridEX.CollapseGroups()
                            Me.usrGridExGeneric.GridEX.GroupMode = Janus.Windows.GridEX.GroupMode.Expanded
                        End If


                    Case 1
                        Me.usrGridExGeneric.GridEX.CollapseGroups()
                        Me.ExpandMode = Me.ExpandMode - 1
                    Case Else
                        ' Any ExpandMode other than 0 or 1 reaches this branch, negative values
                        ' included, and is decremented again.
                        Me.usrGridExGeneric.GridEX.CollapseRecords()
                        Me.ExpandMode = Me.ExpandMode - 1
                End Select

            Else
                Me.usrGridExGeneric.GridEX.CollapseCards()
            End If

        Catch ex As Exception
            ' Exceptions are logged under the method name and not rethrown, so the caller sees no
            ' failure.
            LogError.Write(ex, "CollpaseRows")
        End Try


    End Sub

    Private Sub UibtnCloseTagMode_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles UibtnCloseTagMode.Click
        ' The preference is stored as the string "FALSE", and UpdatePanelTagMode then applies the
        ' panel state.
        Me.PreferencesEntity.SetValue("PanelTagMode", "FALSE")
        Me.UpdatePanelTagMode()
    End Sub

    ''' <summary>
    ''' Selects every record row in the grid. Group headers and other non-record rows are skipped,
    ''' and existing selections are not cleared first. When the tag panel is open, TagModeList is
    ''' rebuilt with the same row positions, so it mirrors the selection.
    ''' </summary>
    Private Sub uiButtonTagAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiButtonTagAll.Click
        Dim row As Janus.Windows.GridEX.GridEXRow
        Try

            ' The grid's handlers stay detached while rows are added one by one and are attached
            ' again at the end of the loop.
            GridEXRemoveHandlers()

            Me.TagModeList.Clear()

            For i As Integer = 0 To Me.usrGridExGeneric.GridEX.RowCount - 1

                row = Me.usrGridExGeneric.GridEX.GetRow(i)

                If row.RowType = RowType.Record Then

                    ' Selection is by row position i, which is the same index stored in
                    ' TagModeList.
                    Me.usrGridExGeneric.GridEX.SelectedItems.Add(i)

                    ' Set the array list if the tag mode panel is open.
                    If Me.PanelTagMode.Visible = True Then Me.TagModeList.Add(i)
                End If

            Next

            GridEXAddHandlers()

        Catch ex As Exception
            LogError.Write(ex, "uiButtonTagAll_Click")
        End Try


    End Sub

    ''' <summary>
    ''' Untagging clears both the position list and the grid selection so that the two stay in step.
    ''' </summary>
    Private Sub uibtnUntagAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uibtnUntagAll.Click
        Me.TagModeList.Clear()
        Me.usrGridExGeneric.GridEX.SelectedItems.Clear()
    End Sub

    ''' <summary>
    ''' Narrows the grid to the selected rows and opens them as the host's contact list. For
    ''' example, with five rows where rows 1 and 3 are selected, inversion selects 0, 2 and 4,
    ''' removal deletes those three, and tag-all reselects the two that remain. The remove handler
    ''' may already push a contact list itself when the host list holds fewer than 1000 contacts.
    ''' </summary>
    Private Sub uibuttonLookupSelected_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uibuttonLookupSelected.Click
        ' First invert the grid selection
        Try
            GridEXRemoveHandlers()
            InvertSelection(Me.usrGridExGeneric.GridEX)
            Me.uiBtnRemoveSelected_Click(sender, e)

            ' Nothing is passed for sender and e because the tag-all handler does not use them.
            Me.uiButtonTagAll_Click(Nothing, Nothing)

            ' Get the Contcat list
            Select Case Me.HostTableName
                Case ACTData.ACTTableName.Contact

                    ' GetContactList builds the list from the grid rows. A Nothing result means no
                    ' contacts are attached, and the message then uses the contact entity label
                    ' read from Preferences.
                    Dim cl As ContactList = Me.GetContactList(Me.usrGridExGeneric.GridEX)
                    If cl Is Nothing Then
                        MessageBox.Show("No " & Me.Preferences.GetValue("ACT.Entity.Contact.Text") & "(s) attached.", "Gallanex.UI.Impact.v4", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Else
                        If Me.HostApplication IsNot Nothing Then

                            ' Host handlers are detached while the current contact list is
                            ' replaced and the list view is shown, then attached again. This keeps
                            ' the control's host-event handlers from running for the change it
                            ' makes itself.
                            Me.RemoveHostAppplicationHandlers()

                            ' The query carries no criteria and is typed as a plain contact list,
                            ' and False is passed as the third argument to SetCurrentContactList.
                            Dim contactQuery As New UILookupManager.SimpleContactQuery(Nothing, UILookupManager.SimpleContactQuery.ContactQueryType.ContactList)

                            Me.HostApplication.ApplicationState.SetCurrentContactList(cl, contactQuery, False)
                            Me.HostApplication.UIContactManager.ShowListView()

                            Me.AddHostAppplicationHandlers()

                        End If
                    End If


                ' For Company, File and Item host tables nothing is pushed to the host; only the
                ' selection changes above take effect.
                Case ACTData.ACTTableName.Company

                Case ACTData.ACTTableName.File

                Case ACTData.ACTTableName.Item

                ' Any other host table follows the same path as Contact.
                Case Else

                    Dim mCl As ContactList = Me.GetContactList(Me.usrGridExGeneric.GridEX)
                    If mCl Is Nothing Then
                        MessageBox.Show("No " & Me.Preferences.GetValue("ACT.Entity.Contact.Text") & "(s) attached.", "Gallanex.UI.Impact.v4", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Else
                        If Me.HostApplication IsNot Nothing Then

                            Me.RemoveHostAppplicationHandlers()
                            Dim contactQuery As New UILookupManager.SimpleContactQuery(Nothing, UILookupManager.SimpleContactQuery.ContactQueryType.ContactList)
                            Me.HostApplication.ApplicationState.SetCurrentContactList(mCl, contactQuery, False)
                            Me.HostApplication.UIContactManager.ShowListView()

                            Me.AddHostAppplicationHandlers()

                        End If
                    End If
            End Select
            GridEXAddHandlers()

        Catch ex As Exception
            LogError.Write(ex, "uibuttonLookupSelected_Click")
        End Try

    End Sub

#End Region

#Region "Button Bar"

    ''' <summary>
    ''' Deletes the selected rows even when the grid normally forbids deletion: AllowDelete is
    ''' saved, forced to True, and restored at the end. When the host list is under 1000 contacts,
    ''' the remaining rows are retagged and sent to the host. Tagging state and the selected counter
    ''' are always reset afterwards.
    ''' </summary>
    Private Sub uiBtnRemoveSelected_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnRemoveSelected.Click

        Try


            Dim allowDelete As Janus.Windows.GridEX.InheritableBoolean

            allowDelete = Me.usrGridExGeneric.GridEX.AllowDelete

            GridEXRemoveHandlers()

            Me.usrGridExGeneric.GridEX.AllowDelete = Janus.Windows.GridEX.InheritableBoolean.True

            Dim row As Janus.Windows.GridEX.GridEXRow = Nothing

            ' GetRow with no argument returns the current row, which can be Nothing when no row is
            ' current.
            row = Me.usrGridExGeneric.GridEX.GetRow()

            If Not row Is Nothing Then
                ' When the current row is a group header, the user may choose to remove its whole
                ' group. The group is expanded, and each child's Position is added to the
                ' selection. The child count is shown with the N0 format, so 1234 appears as
                ' "1,234".
                If row.RowType = Janus.Windows.GridEX.RowType.GroupHeader Then
                    Dim selectAllChildren As Boolean = MessageBox.Show("Remove all " & row.Children.ToString("N0") & " rows from the selected group named '" & row.GroupValue & "'?", "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes

                    If selectAllChildren Then
                        Dim mGrRows() As Janus.Windows.GridEX.GridEXRow

                        row.Expanded = True
                        mGrRows = row.GetChildRows()
                        For Each r As Janus.Windows.GridEX.GridEXRow In mGrRows
                            Me.usrGridExGeneric.GridEX.SelectedItems.Add(r.Position)
                        Next
                    End If
                End If
            End If

            ' Delete acts on the selection built so far. If the group prompt was declined, only
            ' the rows already selected are removed.
            Me.usrGridExGeneric.GridEX.Delete()

            ' Update the tags if the count is less than 1000
            If Me.HostApplication IsNot Nothing AndAlso Me.HostApplication.ApplicationState.CurrentContactList.Count < 1000 Then
                Me.uiButtonTagAll_Click(Nothing, Nothing)

                ' Get the Contcat list
                Select Case Me.HostTableName
                    Case ACTData.ACTTableName.Contact

                        Dim cl As ContactList = Me.GetContactList(Me.usrGridExGeneric.GridEX)
                        If cl Is Nothing Then
                            MessageBox.Show("No " & Me.Preferences.GetValue("ACT.Entity.Contact.Text") & "(s) attached.", "Gallanex.UI.Impact.v4", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Else
                            If Me.HostApplication IsNot Nothing Then

                                Me.RemoveHostAppplicationHandlers()
                                Dim contactQuery As New UILookupManager.SimpleContactQuery(Nothing, UILookupManager.SimpleContactQuery.ContactQueryType.ContactList)
                                Me.HostApplication.ApplicationState.SetCurrentContactList(cl, contactQuery, False)
                                Me.HostApplication.UIContactManager.ShowListView()
                                Me.AddHostAppplicationHandlers()


                            End If
                        End If


                    Case ACTData.ACTTableName.Company

                    Case ACTData.ACTTableName.File

                    Case ACTData.ACTTableName.Item

                    Case Else

                        Dim mCl As ContactList = Me.GetContactList(Me.usrGridExGeneric.GridEX)
                        If mCl Is Nothing Then
                            MessageBox.Show("No " & Me.Preferences.GetValue("ACT.Entity.Contact.Text") & "(s) attached.", "Gallanex.UI.Impact.v4", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Else
                            If Me.HostApplication IsNot Nothing Then

                                Me.RemoveHostAppplicationHandlers()
                                Dim contactQuery As New UILookupManager.SimpleContactQuery(Nothing, UILookupManager.SimpleContactQuery.ContactQueryType.ContactList)
                                Me.HostApplication.ApplicationState.SetCurrentContactList(mCl, contactQuery, False)
                                Me.HostApplication.UIContactManager.ShowListView()

                                Me.AddHostAppplicationHandlers()

                            End If
                        End If

                End Select
            End If

            ' Reset the tagging
            Me.TagModeList.Clear()
            Me.lblSelectedText.Text = "Selected 0"
            ' -3 is the same value InvertSelection uses to mean that no current row has been
            ' chosen yet.
            Me.usrGridExGeneric.GridEX.Row = -3
            ' The saved AllowDelete is restored so the forced True applies only during this
            ' removal.
            Me.usrGridExGeneric.GridEX.AllowDelete = allowDelete

            UpdateNavigationBar()

            GridEXAddHandlers()
        Catch ex As Exception
            LogError.Write(ex, "uiBtnRemoveSelected_Click:GridEX_Files.Delete")
        End Try
    End Sub

    ''' <summary>
    ''' Marks every selected position in a Boolean map sized to RowCount, clears the selection, and
    ''' then selects every unmarked position. The first of those becomes the current row. For
    ''' example, with RowCount 4 and position 1 selected, the map is F,T,F,F, so rows 0, 2 and 3 are
    ''' selected and row 0 becomes current. An empty grid gives an empty map and no changes.
    ''' </summary>
    Private Sub InvertSelection(ByVal grid As Janus.Windows.GridEX.GridEX)
        Dim selectedMap() As Boolean = New Boolean(grid.RowCount - 1) {}

        For Each item As Janus.Windows.GridEX.GridEXSelectedItem In grid.SelectedItems
            selectedMap(item.Position) = True
        Next

        grid.SelectedItems.Clear()
        ' The grid row is set to -3 so that the loop can spot the first unselected position and
        ' make it the current row.
        grid.Row = -3

        For i As Integer = 0 To grid.RowCount - 1
            If Not selectedMap(i) Then
                If grid.Row = -3 Then grid.Row = i
                grid.SelectedItems.Add(i)
            End If
        Next
    End Sub

#End Region

#Region "View Menu"

    ''' <summary>
    ''' Puts the view into filter layout: the chart is hidden, the list is shown, the toolbar is
    ''' hidden, the filter panel is opened and the total row is turned on. None of these states is
    ''' written to preferences here.
    ''' </summary>
    Public Sub ShowOpenFilterPanels()
        Try
            ChartVisible(False)
            SplitContainer1.Visible = True
            Me.uiToolbarV4.Visible = False
            Me.usrGridExGeneric.uiPanelFilter.Closed = False
            PanelStates(False, UiPanelManager1)
            Me.usrGridExGeneric.GridEX.TotalRow = InheritableBoolean.True
        Catch ex As Exception
            LogError.Write(ex, "ShowOpenFilterPanels")
        End Try

    End Sub

    ''' <summary>
    ''' The total-row choice is stored before the grid is changed. In comparative-grid mode the
    ''' refresh is skipped; otherwise the options UI and then the list are refreshed.
    ''' </summary>
    Public Sub ShowTotalRow(ByVal isVisible As Boolean)
        Try

            If isVisible Then
                Me.PreferencesEntity.SetValue("Show Total Row", "TRUE")
                Me.usrGridExGeneric.GridEX.TotalRow = InheritableBoolean.True
            Else
                Me.PreferencesEntity.SetValue("Show Total Row", "FALSE")
                Me.usrGridExGeneric.GridEX.TotalRow = InheritableBoolean.False
            End If

            If Me.EntityViewMode = EntityViewMode.ComparitiveGrid Then

            Else

                Me.RefreshOptionsUI()

                Me.RefreshList()
            End If
        Catch ex As Exception
            LogError.Write(ex, "ShowTotalRow")
        End Try
    End Sub

    ''' <summary>
    ''' Follows the same pattern as ShowTotalRow, with ChartVisible applying the change.
    ''' </summary>
    Public Sub ShowChart(ByVal isVisible As Boolean)
        Try
            If isVisible Then
                Me.PreferencesEntity.SetValue("Show Chart", "TRUE")
                ChartVisible(True)
            Else
                Me.PreferencesEntity.SetValue("Show Chart", "FALSE")
                ChartVisible(False)
            End If



            If Me.EntityViewMode = EntityViewMode.ComparitiveGrid Then

            Else


                Me.RefreshOptionsUI()
                Me.RefreshList()


            End If


        Catch ex As Exception
            LogError.Write(ex, "ShowChart")
        End Try
    End Sub

    ''' <summary>
    ''' Unlike the other view toggles, list visibility is applied to SplitContainer1 only and is not
    ''' stored in preferences.
    ''' </summary>
    Public Sub ShowList(ByVal isVisible As Boolean)
        Try
            If isVisible Then
                Me.SplitContainer1.Visible = True
            Else
                Me.SplitContainer1.Visible = False
            End If


            If Me.EntityViewMode = EntityViewMode.ComparitiveGrid Then

            Else

                Me.RefreshOptionsUI()
                Me.RefreshList()

            End If

        Catch ex As Exception
            LogError.Write(ex, "ShowPanel")
        End Try
    End Sub

    ''' <summary>
    ''' Visibility is applied to the toolbar before the preference is written.
    ''' </summary>
    Public Sub ShowToolbar(ByVal isVisible As Boolean)
        Try
            Me.uiToolbarV4.Visible = isVisible

            If isVisible Then
                Me.PreferencesEntity.SetValue("Toolbar.Visible", "TRUE")
            Else
                Me.PreferencesEntity.SetValue("Toolbar.Visible", "FALSE")
            End If

            If Me.EntityViewMode = EntityViewMode.ComparitiveGrid Then

            Else

                Me.RefreshOptionsUI()
                Me.RefreshList()

            End If

        Catch ex As Exception
            LogError.Write(ex, "SHowToolbar")
        End Try

    End Sub

#End Region

#Region "Query Menu"

    ''' <summary>
    ''' UpdateQueryPanelUI takes a Closed flag, so showing the query passes False and hiding it
    ''' passes True.
    ''' </summary>
    Public Sub ShowQuery(ByVal isVisible As Boolean)
        Try

            If isVisible Then
                Me.PreferencesEntity.SetValue("Show Query", "TRUE")
                UpdateQueryPanelUI(False)
            Else
                Me.PreferencesEntity.SetValue("Show Query", "FALSE")
                UpdateQueryPanelUI(True)
            End If
        Catch ex As Exception
            LogError.Write(ex, "ShowQuery")
        End Try


    End Sub

    ''' <summary>
    ''' PanelStates receives the opposite of isVisible, which matches the Closed-style argument used
    ''' by UpdateQueryPanelUI.
    ''' </summary>
    Public Sub ShowPanels(ByVal isVisible As Boolean)
        Try

            If isVisible Then
                PanelStates(False, UiPanelManager1)
            Else
                PanelStates(True, UiPanelManager1)
            End If

        Catch ex As Exception
            LogError.Write(ex, "ShowPanel")
        End Try
    End Sub

    Private Sub mnuQuery_Popup(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuQuery.Popup

        ' The menu shows "Hide Filter Row" only when FilterMode is Automatic.
        If Me.usrGridExGeneric.GridEX.FilterMode = FilterMode.Automatic Then
            Me.mnuQueryFilterRow.Text = "Hide Filter Row"
        Else
            Me.mnuQueryFilterRow.Text = "Show Filter Row"
        End If

        ' Saving and clearing a query are enabled only while the root table has an active filter
        ' condition.
        If Me.usrGridExGeneric.GridEX.RootTable.FilterCondition Is Nothing Then
            Me.mnuQuerySave.Enabled = Janus.Windows.UI.InheritableBoolean.False
            Me.mnuQueryClear.Enabled = Janus.Windows.UI.InheritableBoolean.False
        Else
            Me.mnuQuerySave.Enabled = Janus.Windows.UI.InheritableBoolean.True
            Me.mnuQueryClear.Enabled = Janus.Windows.UI.InheritableBoolean.True
        End If

    End Sub
    ''' <summary>
    ''' Opens the filter manager modally on the grid and its filter panel, then saves preferences
    ''' whatever the dialog result. QueryManage below does exactly the same.
    ''' </summary>
    Private Sub QueryList()
        Dim frm As New Gallanex.Common.GridEx.frmFilterManage(Me.usrGridExGeneric.uiPanelFilter, Me.usrGridExGeneric.GridEX)
        frm.ShowDialog()

        ' Save the prefrences
        Me.SavePreferences()
    End Sub

    Private Sub QueryManage()
        Dim frm As New Gallanex.Common.GridEx.frmFilterManage(Me.usrGridExGeneric.uiPanelFilter, Me.usrGridExGeneric.GridEX)
        frm.ShowDialog()

        ' Save the prefrences
        Me.SavePreferences()
    End Sub

    ''' <summary>
    ''' With no active filter the method exits silently. Otherwise the user names the query, and a
    ''' stored filter is added with that name in Tag, the condition text as Description, and a clone
    ''' of the condition. The Key is a new GUID, so two saves with the same name stay separate
    ''' entries.
    ''' </summary>
    Private Sub QuerySave()
        Try
            If Me.usrGridExGeneric.GridEX.RootTable.FilterCondition Is Nothing Then
                Exit Sub
            End If

            Dim frm As New Gallanex.Common.Utilities.frmDataEntryTextBox
            frm.label1.Text = "Enter the query name"

            If frm.ShowDialog = DialogResult.OK Then

                Dim storedFilter As New Janus.Windows.GridEX.GridEXStoredFilter

                storedFilter.Description = Me.usrGridExGeneric.GridEX.RootTable.FilterCondition.FilterCondition.ToString
                storedFilter.Tag = frm.TextBox1.Text.ToString
                storedFilter.Key = Guid.NewGuid.ToString
                storedFilter.FilterCondition = Me.usrGridExGeneric.GridEX.RootTable.FilterCondition.FilterCondition.Clone
                Me.usrGridExGeneric.GridEX.RootTable.StoredFilters.Add(storedFilter)

                ' Save the current view 
                Me.SavePreferences()

            End If


        Catch ex As Exception
            ' Errors are logged under the menu handler name rather than QuerySave.
            LogError.Write(ex, "mnuFilterSave_Click")
        End Try

    End Sub

    Private Sub QueryClear()
        Try

            ' Setting the condition to Nothing removes the active filter, and preferences are then
            ' saved so the cleared state persists.
            Me.usrGridExGeneric.GridEX.RootTable.FilterCondition = Nothing

            Me.SavePreferences()

        Catch ex As Exception
            LogError.Write(ex, "QueryClear")
        End Try

    End Sub

    Public Sub QueryPanel()
        Try
            ' The panel's current Closed state is inverted, so a closed panel opens and an open
            ' one closes.
            UpdateQueryPanelUI(Not Me.usrGridExGeneric.uiPanelFilter.Closed)

            Me.SavePreferences()
        Catch ex As Exception
            LogError.Write(ex, "QueryPanel")
        End Try

    End Sub

    Private Sub FilterRow()
        Try

            ' Toggles between the automatic filter row and no filter row, then persists the
            ' choice.
            If Me.usrGridExGeneric.GridEX.FilterMode = FilterMode.Automatic Then
                UpdateFilterRowUI(FilterMode.None)
            Else
                UpdateFilterRowUI(FilterMode.Automatic)
            End If

            Me.SavePreferences()

        Catch ex As Exception
            LogError.Write(ex, "FilterRow")
        End Try

    End Sub

    ''' <summary>
    ''' Opens or closes the filter panel and rewires the grid to match. Both FilterConditionChanged
    ''' handlers are always removed first and added back only when the panel is open. Because
    ''' RemoveHandler does nothing for a handler that is not attached, repeated calls leave at most
    ''' one subscription of each.
    ''' </summary>
    Friend Sub UpdateQueryPanelUI(ByVal Closed As Boolean)

        Try

            Me.usrGridExGeneric.uiPanelFilter.Closed = Closed
            RemoveHandler Me.usrGridExGeneric.FilterEditor1.FilterConditionChanged, AddressOf Me.GridEXSubEntity_FilterApplied
            RemoveHandler Me.usrGridExGeneric.FilterEditor1.FilterConditionChanged, AddressOf Me.GridEXSubEntity_FilterConditionChanged

            If Not Closed = True Then
                AddHandler Me.usrGridExGeneric.FilterEditor1.FilterConditionChanged, AddressOf Me.GridEXSubEntity_FilterApplied
                AddHandler Me.usrGridExGeneric.FilterEditor1.FilterConditionChanged, AddressOf Me.GridEXSubEntity_FilterConditionChanged
            End If

            Me.usrGridExGeneric.GridEX.FilterRowUpdateMode = FilterRowUpdateMode.WhenValueChanges

            ' The panel is sized to the filter editor's preferred size each time it is updated.
            Me.usrGridExGeneric.uiPanelFilter.ClientSize = Me.usrGridExGeneric.FilterEditor1.PreferredSize

            Dim col As Janus.Windows.GridEX.GridEXColumn

            ' Set the flags for build query on each column.
            For Each col In Me.usrGridExGeneric.GridEX.RootTable.Columns

                ' Hidden columns get no filter editor. Visible columns get a text box only when
                ' the automatic filter row is on and the panel is closed, and a combo otherwise.
                ' This uses the panel state just set and the filter mode before the change further
                ' down.
                If col.Visible = False Then
                    col.FilterEditType = Janus.Windows.GridEX.FilterEditType.NoEdit

                ElseIf (Me.usrGridExGeneric.GridEX.FilterMode = FilterMode.Automatic And Me.usrGridExGeneric.uiPanelFilter.Closed = True) Then
                    col.FilterEditType = Janus.Windows.GridEX.FilterEditType.TextBox
                Else
                    col.FilterEditType = Janus.Windows.GridEX.FilterEditType.Combo
                End If
            Next

            If Not Closed = True Then
                ' LoadingRow is detached while the filter editor reloads, so GridEX1_LoadingRow
                ' does not run for rows loaded during the reload.
                RemoveHandler Me.usrGridExGeneric.GridEX.LoadingRow, AddressOf Me.GridEX1_LoadingRow
                Me.usrGridExGeneric.FilterEditor1.Reload()
                AddHandler Me.usrGridExGeneric.GridEX.LoadingRow, AddressOf Me.GridEX1_LoadingRow
            End If

            Me.usrGridExGeneric.FilterEditor1.AvailableConditionOperators = Janus.Windows.FilterEditor.AvailableConditionOperators.None

            If Not Closed = True Then
                ' Opening the query panel turns off the filter row, so the two filtering UIs are
                ' not active together.
                UpdateFilterRowUI(FilterMode.None)
            End If
        Catch ex As Exception
            ' Errors are logged as UpdateFilterPanelUI.
            LogError.Write(ex, "UpdateFilterPanelUI")
        End Try

    End Sub

#End Region

End Class
