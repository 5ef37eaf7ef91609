' A task-list user control that merges selected activities from its activities grid into document
' templates, and keeps the grid's group rows expanded or collapsed across reloads. OpenDialogPrint
' checks the selection and makes sure the extended activity table is installed. It then builds an
' extended entity, parent entity and view preferences for each selected record row and shows a
' modal print dialog for each, before refreshing the list. SaveGroupsState and RestoreGroupsState
' share mGroupState, keyed by each group caption cut at its last "(". State must be saved before
' the grid is regrouped or reloaded and restored afterwards.
Imports Gallanex.common
Imports Gallanex.UI
Imports Gallanex.Common.Classes
Imports Gallanex.Common.DocEngine
Imports Act.UI
Imports Act.Framework
Imports Act.Framework.Contacts
Imports Act.Framework.Companies
Imports Act.Framework.ActivityTypes
Imports Act.Framework.Activities
Imports Act.Framework.CustomEntities
Imports Act.Framework.Documents
Imports Gallanex.Common.Utilities
Imports Janus.Windows

Partial Public Class UsrViewTaskList
    Inherits System.Windows.Forms.UserControl





    ''' <summary>
    ''' CreateTypeDefault is passed unchanged to every print dialog opened here. With nothing
    ''' selected, the user gets a message and the method returns before any database or preference
    ''' work is done.
    ''' </summary>
    Friend Sub OpenDialogPrint(ByVal CreateTypeDefault As Integer)

        Try

            If usrGridEXActivities.GridExActivities.SelectedItems.Count = 0 Then
                MessageBox.Show("Please select a row from the list to merge into the template.", "Gallanex.UI.Impact.TaskList.v12", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            ' The manager for the extended activity table is fetched once, only to test whether
            ' that table exists in the current database.
            Dim oGallanexActivityManager As CustomSubEntityManager(Of CustomSubEntityGallanex) = _
            Classes.CustomSubEntity.GetEntityManager(HostFramework, ACTData.GALLANEX_EXTENDED_ACTIVITY)

            ' A missing manager means the extended activity table is not in this database.
            ' The merge stops unless the user enables tracking and the install succeeds.
            If oGallanexActivityManager Is Nothing Then
                If MessageBox.Show("Project tracking is not enabled in this database. Please enable project tracking before creating documents" & Chr(13) & _
                 Chr(13) & Chr(13) & _
                "Enabled project tracking now?", "I-Calendar", _
       MessageBoxButtons.YesNo, _
          MessageBoxIcon.Warning, _
         MessageBoxDefaultButton.Button2) _
                = Windows.Forms.DialogResult.Yes Then

                    ' When the install reports success, three tracking preferences are written
                    ' under keys that start with the current database name. The available-views
                    ' table is then reloaded so the later per-row steps can see the new table.
                    If CustomSubEntityRelations.ExtendedCustomTablesInstalled(HostFramework, Preferences, AvailViewsDataTable, True, True) = True Then

                        Preferences.SetValue(HostFramework.CurrentDatabase & ".ActivityTracking.Switch", "TRUE")
                        Preferences.SetValue(HostFramework.CurrentDatabase & ".ActivityTracking.CustomTable", "PROJECTS")
                        Preferences.SetValue(HostFramework.CurrentDatabase & ".ActivityTracking.ProjectName.Field", "Project Name")


                        AvailViewsDataTable = Preferences.LoadModulesDataSet(HostFramework)
                    Else
                        Exit Sub
                    End If

                Else
                    Exit Sub
                End If

            End If

            ' A progress bar appears only for more than five selected items. For example, six
            ' selected rows give a bar with Maximum 6 that steps once per record row. With five or
            ' fewer, no bar is created here, and the Nothing checks inside the loop and after it
            ' skip the bar.
            If usrGridEXActivities.GridExActivities.SelectedItems.Count > 5 Then
                oProgressBar = New frmProgressBar
                oProgressBar.Text = "Gallanex.UI.Impact.v12: Merging"
                oProgressBar.Visible = True
                oProgressBar.ProgressBar1.Value = 0
                oProgressBar.ProgressBar1.Maximum = usrGridEXActivities.GridExActivities.SelectedItems.Count
                oProgressBar.Show()
                oProgressBar.Refresh()
            End If

            ' The cursor in effect before the wait cursor is kept so it can be put back once every
            ' dialog has closed.
            Dim oCursor As Cursor = System.Windows.Forms.Cursor.Current

            'Save the current cursor
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

            ' The total and the running counter are handed to each dialog so it knows its
            ' position, for example 3 and 8 for the third of eight items. The counter goes up for
            ' every selected item, record or not, so non-record items still use up a number.
            Dim ActivitiesCount As Integer = usrGridEXActivities.GridExActivities.SelectedItems.Count
            Dim ActivitiesCounter As Integer = 0

            'Get the activity from the row selected

            For Each oItem As Janus.Windows.GridEX.GridEXSelectedItem In usrGridEXActivities.GridExActivities.SelectedItems
                ActivitiesCounter = ActivitiesCounter + 1
                ' Only record rows carry an activity. Other selected row types, such as group
                ' headers, are passed over.
                If oItem.RowType = Janus.Windows.GridEX.RowType.Record Then


                    If Not oProgressBar Is Nothing Then
                        If oProgressBar.Visible = True Then
                            oProgressBar.ProgressBar1.PerformStep()
                        End If
                    End If

                    ' The ACTActivity column of the row's underlying data row holds the Activity
                    ' object itself.
                    Dim oActivity As Activity = oItem.GetRow().DataRow.item("ACTActivity")

                    ' The extended entity is resolved from the activity. Its parent entity and the
                    ' parent's manager are then looked up from that entity and passed on to the
                    ' dialog.
                    Dim oGallanexActivity As CustomSubEntityGallanex = CustomSubEntityRelations.setActivityExtenedEntity(HostApplication, _
                    HostFramework, _
                    EntityDataMode, _
                    oActivity, _
                    EntityManagerExtended, _
                    EntityManagerRelation)

                    Dim oParentGallanexActivity As CustomSubEntityGallanex = Classes.CustomSubEntity.GetParentEntityItem(HostFramework, oGallanexActivity, EntityManagerExtended)

                    Dim oParentGallanexActivityManager As CustomSubEntityManager(Of CustomSubEntityGallanex) = Classes.CustomSubEntity.GetParentEntityManager(HostFramework, oGallanexActivity, EntityManagerExtended)

                    ' The entity list and the group manager are sent to the dialog as Nothing.
                    Dim oCustomEntityListActivity As CustomEntityList(Of CustomSubEntityGallanex) = Nothing

                    Dim oCustomEntityGroupManagerExtended As CustomSubEntityManager(Of CustomSubEntityGallanex) = Nothing
                    ' Local preferences come from the user preference folder, and shared ones from
                    ' the workgroup supplemental path. The string "TRUE" in SharedPreferences
                    ' selects the shared set.
                    Dim PreferencesViewLocalPath As String = GetPreferencePath() & "\" & GallanexSupportFolder & "Gallanex.UI.Toolkit\"
                    Dim PreferencesViewSharePath As String = HostFramework.SupplementalFileManager.Workgroup.Path.ToString
                    Dim PreferencesView As New Preferences_View(PreferencesViewLocalPath, PreferencesViewSharePath, HostFramework.CurrentDatabase, ACTData.GALLANEX_EXTENDED_ACTIVITY, _
                    IIf(PreferencesTLP.SharedPreferences = "TRUE", True, False), String.Empty)

                    Dim oDialogPrintEntity As New frmDialogPrintEntity(HostApplication, _
                  HostFramework, _
                  EntityViewMode, _
                  EntityTabMode, _
                  ACTData.ACTTableName.ACTActivity, _
                  String.Empty, oItem.GetRow().DataRow.Row, _
                  oGallanexActivity, _
                  EntityManagerExtended, _
                  oParentGallanexActivity, _
                  oParentGallanexActivityManager, _
                  oCustomEntityListActivity, _
                  oCustomEntityGroupManagerExtended, _
                   oActivity, _
                   Nothing, _
                  HostApplication.ApplicationState.CurrentContact, _
                  HostApplication.ApplicationState.CurrentCompany, _
                  HostApplication.ApplicationState.CurrentGroup, _
                  Preferences, _
                  PreferencesView, _
                  CreateTypeDefault, _
                  ActivitiesCount, _
                  ActivitiesCounter)

                    ' ShowDialog is modal, so items are merged one at a time in selection order. A
                    ' form shown with ShowDialog is not disposed on close, hence the explicit
                    ' Dispose.
                    oDialogPrintEntity.ShowDialog()
                    oDialogPrintEntity.Dispose()
                Else
                    If usrGridEXActivities.GridExActivities.SelectedItems.Count = 0 Then
                        MessageBox.Show("Please select a row from the list to merge into the template.", "Gallanex.UI.Impact.v12", MessageBoxButtons.OK, MessageBoxIcon.Information)

                    End If
                End If


            Next

            ' Once every dialog is done, the bar is closed, the cursor is restored and the list is
            ' reloaded.
            If Not oProgressBar Is Nothing Then oProgressBar.Close()

            'Restore the cursor
            System.Windows.Forms.Cursor.Current = oCursor

            RefreshTaskList()


        Catch ex As Exception
            ' Errors are logged under "MergeDocument" and not rethrown, so the caller sees a
            ' normal return.
            If Not oProgressBar Is Nothing Then oProgressBar.Close()
            LogError.Write(ex, "MergeDocument")
        End Try
    End Sub

    ''' <summary>
    ''' The event is raised with this control as sender and empty arguments.
    ''' </summary>
    Friend Sub RaiseMasterSwitchChanged()

        RaiseEvent MasterSwitchChanged(Me, New EventArgs)

    End Sub

    ''' <summary>
    ''' When the grid is not grouped, mGroupState is cleared so no stale state remains. Otherwise a
    ''' new table is filled from the grid's current rows.
    ''' </summary>
    Private Sub SaveGroupsState(ByVal GridEX As Janus.Windows.GridEX.GridEX)
        Try
            If GridEX.RootTable.Groups.Count = 0 Then
                'If no groups, then no state info to save.
                mGroupState = Nothing
                Return
            End If
            mGroupState = New Hashtable()
            ' The group count is passed as the level, and AddGroupStates only checks whether it is
            ' zero.
            AddGroupStates(GridEX.RootTable.Groups.Count, mGroupState, GridEX.GetRows())
        Catch ex As Exception
            LogError.Write(ex, "SaveGroupsState")
        End Try
    End Sub

    Private Sub AddGroupStates(ByVal level As Integer, ByVal state As Hashtable, ByVal rows() As Janus.Windows.GridEX.GridEXRow)
        Try
            If level = 0 Then  'No state information to get
                Return
            End If

            For Each Row As Janus.Windows.GridEX.GridEXRow In rows
                ' Only group header rows are recorded, with their Expanded flag. When two headers
                ' map to the same key, the later one overwrites the earlier.
                If Row.RowType = Janus.Windows.GridEX.RowType.GroupHeader Then
                    'Record current group state:
                    If state.ContainsKey(GroupStateKey(Row.GroupCaption)) Then
                        state(GroupStateKey(Row.GroupCaption)) = Row.Expanded
                    Else
                        state.Add(GroupStateKey(Row.GroupCaption), Row.Expanded)
                    End If
                End If
            Next Row
        Catch ex As Exception
            LogError.Write(ex, "AddGroupStates")
        End Try
    End Sub

    ''' <summary>
    ''' Headers whose key was saved get their stored Expanded value, and all other headers are
    ''' collapsed. If mGroupState is Nothing, ContainsKey raises an exception, which is logged, and
    ''' the rows are left unchanged.
    ''' </summary>
    Private Sub SetGroupStates(ByVal level As Integer, ByVal state As Hashtable, ByVal rows() As Janus.Windows.GridEX.GridEXRow)
        Try
            If level = 0 Then  'No state information to get
                Return
            End If

            For Each Row As Janus.Windows.GridEX.GridEXRow In rows
                If Row.RowType = Janus.Windows.GridEX.RowType.GroupHeader Then
                    If state.ContainsKey(GroupStateKey(Row.GroupCaption)) Then
                        Row.Expanded = CBool(state(GroupStateKey(Row.GroupCaption)))
                    Else
                        Row.Expanded = False
                    End If
                End If
            Next Row
        Catch ex As Exception
            LogError.Write(ex, "SetGroupStates")
        End Try
    End Sub
    ''' <summary>
    ''' Text from the last "(" onward is cut off, so captions that differ only in that tail share
    ''' one key. "Open (3)" becomes "Open " with its trailing space kept. "Due (a) (b)" becomes "Due
    ''' (a) ". A caption with no "(" is returned whole.
    ''' </summary>
    Private Function GroupStateKey(ByVal caption As String) As String
        Dim pos As Integer = caption.LastIndexOf("(")
        If pos < 0 Then Return caption
        Return caption.Substring(0, pos)
    End Function

    ''' <summary>
    ''' This undoes SaveGroupsState, so it should follow a matching save on the same grid. An
    ''' ungrouped grid returns at once without touching mGroupState.
    ''' </summary>
    Private Sub RestoreGroupsState(ByVal GridEX As Janus.Windows.GridEX.GridEX)
        Try
            If GridEX.RootTable.Groups.Count = 0 Then
                'If no groups, then no state info to restore.
                Return
            End If
            SetGroupStates(GridEX.RootTable.Groups.Count, mGroupState, GridEX.GetRows())
        Catch ex As Exception
            LogError.Write(ex, "RestoreGroupsState")
        End Try
    End Sub

End Class
