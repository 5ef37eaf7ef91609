' Builds the value lists offered by the custom filter pick lists, and keeps the grid view
' refreshed and its layout saved. The two builders resolve a pick-list name in the same way. They
' first ask the host framework for a stored pick list. When none exists, they derive values from
' the current HostTableName: opportunity processes, products, stages and statuses, activity types
' and priorities, or history and note types. GetPickListArray returns bare PickListItem objects,
' while GetPickListDS returns a sorted one-table DataSet whose IsEnabled column marks values
' already selected in preferences, mostly filled through AddPickListRow. The refresh timer reloads
' the list only while the control is visible and not editing, and LayoutSaveGridEx writes sort,
' filter and grid layout to the shared or local preference folder.
Imports Act.Framework
Imports Act.Framework.Contacts
Imports Act.Framework.Companies
Imports Act.Framework.Opportunities
Imports Act.Framework.Activities
Imports Act.Framework.Notes
Imports Act.Framework.Histories
Imports Act.Framework.Security
Imports Act.Framework.PickLists
Imports Janus.Data
Imports Janus.Windows.CalendarCombo
Imports Janus.Windows.TimeLine
Imports Janus.Windows.GridEX
Imports Janus.Windows.UI
Imports Janus.Windows.UI.Dock
Imports Gallanex.Common.Classes
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.ImportEngine
Imports Gallanex.Common.Reporting
Imports Gallanex.Common.Toolkit
Imports Gallanex.Common.UI
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Data

Partial Public Class usrViewGeneric
    Inherits System.Windows.Forms.UserControl

#Region "Class Variables"
#End Region

    ''' <summary>
    ''' Returns custom pickLists, using Act field names
    ''' </summary>
    ''' <param name="PickListName"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetPickListArray(ByVal PickListName As String) As ArrayList

        ' Returns Nothing when not logged on, whereas GetPickListDS returns an empty table in that
        ' case, so callers of this function must handle Nothing.
        If HostFramework.IsLoggedOn = False Then Return Nothing

        Try
            ' Only these two underscore names are rewritten to their slash form before lookup, so
            ' "Contact ID_Status" is looked up as "Contact ID/Status"; any other name is used
            ' unchanged.
            If PickListName = "Contact ID_Status" Then PickListName = "Contact ID/Status"
            If PickListName = "Company ID_Status" Then PickListName = "Company ID/Status"

            Dim PickArray As ArrayList = New ArrayList

            ' A stored pick list always wins; the derived lists below are built only when
            ' GetPickList returns Nothing.
            Dim ThisPickList As PickLists.PickList = HostFramework.PickLists.GetPickList(PickListName)
            If ThisPickList IsNot Nothing Then
                ' The framework's own item objects are added, in the order the stored list holds
                ' them.
                For Each item As Act.Framework.PickLists.PickListItem In ThisPickList.Items
                    PickArray.Add(item)
                Next
            Else
                'Add to list of pickLists
                Select Case HostTableName
                    Case ACTData.ACTTableName.OPPORTUNITIES, ACTData.ACTTableName.OPPORTUNITIES_SECONDARY
                        ' Matching ignores case because the name is upper-cased and every label is
                        ' an upper-case literal, so "Opportunity Stage" and "OPPORTUNITY STAGE"
                        ' both match.
                        Select Case PickListName.ToUpper
                            Case "OPPORTUNITY PROCESS"
                                For Each item In HostFramework.StageManager.Processes
                                    Dim ListItem As PickListItem = Nothing
                                    ' Only the description is guarded; if reading it throws, the
                                    ' item keeps its name with an empty description. A failure
                                    ' reading the name escapes to the outer Catch, and the whole
                                    ' call then returns Nothing.
                                    Try
                                        ListItem = New PickListItem(item.Name.ToString, item.Description.ToString)
                                    Catch ex As Exception
                                        ListItem = New PickListItem(item.Name.ToString, "")
                                    End Try
                                    PickArray.Add(ListItem)
                                Next
                            Case "OPPORTUNITY PRODUCT"
                                For Each item As Act.Framework.Opportunities.Product In HostFramework.Products.GetProducts(Nothing)
                                    Dim ListItem As PickListItem = Nothing
                                    Try
                                        ' Products use their item number as the second value, with
                                        ' the same fallback to an empty string.
                                        ListItem = New PickListItem(item.Name.ToString, item.ItemNumber.ToString)
                                    Catch ex As Exception
                                        ListItem = New PickListItem(item.Name.ToString, "")
                                    End Try
                                    PickArray.Add(ListItem)
                                Next
                            Case "OPPORTUNITY STAGE"
                                For Each thisProcess As Act.Framework.Opportunities.Process In HostFramework.StageManager.Processes
                                    ' Stages are taken only from active processes and appended
                                    ' process by process, so two active processes with a stage of
                                    ' the same name give two entries.
                                    If thisProcess.Status = ProcessStatus.Active Then
                                        For Each thisStage As Act.Framework.Opportunities.Stage In thisProcess.Stages
                                            Dim ListItem As PickListItem = Nothing
                                            Try
                                                ListItem = New PickListItem(thisStage.Name.ToString, thisStage.Description.ToString)
                                            Catch ex As Exception
                                                ListItem = New PickListItem(thisStage.Name.ToString, "")
                                            End Try
                                            PickArray.Add(ListItem)
                                        Next
                                    End If
                                Next
                            Case "OPPORTUNITY STATUS"
                                ' Four entries are added from enum values 0 to 3, in that order,
                                ' each showing the framework's preferred status text with an empty
                                ' description.
                                PickArray.Add(New PickListItem(HostFramework.Opportunities.GetPreferredStatusString(CType(0, OpportunityStatus)), ""))
                                PickArray.Add(New PickListItem(HostFramework.Opportunities.GetPreferredStatusString(CType(1, OpportunityStatus)), ""))
                                PickArray.Add(New PickListItem(HostFramework.Opportunities.GetPreferredStatusString(CType(2, OpportunityStatus)), ""))
                                PickArray.Add(New PickListItem(HostFramework.Opportunities.GetPreferredStatusString(CType(3, OpportunityStatus)), ""))
                        End Select
                    Case ACTData.ACTTableName.ACTIVITIES
                        Select Case PickListName.ToUpper
                            Case "ACTIVITY ACTIVITY_TYPE"
                                For Each item As ActivityType In HostFramework.Activities.GetActivityTypes(False)
                                    PickArray.Add(New PickListItem(item.Name, ""))
                                Next
                            Case "ACTIVITY PRIORITY"
                                For Each item As ActivityPriority In HostFramework.Activities.GetActivityPriorities(False)
                                    PickArray.Add(New PickListItem(item.Name, ""))
                                Next
                        End Select
                    Case ACTData.ACTTableName.NOTES, ACTData.ACTTableName.HISTORIES
                        Select Case PickListName.ToUpper
                            ' These two names match but add no values, so the result is an empty
                            ' list.
                            Case "Edited By".ToUpper, _
                             "Created By".ToUpper
                            Case "Has Attachments".ToUpper, _
                            "Private".ToUpper
                                ' Boolean fields get a fixed two-value list, TRUE then FALSE.
                                PickArray.Add(New PickListItem("TRUE", ""))
                                PickArray.Add(New PickListItem("FALSE", ""))
                            Case "Types".ToUpper
                                ' The same "Types" name yields history types for the histories
                                ' table and note types for the notes table, each with name and
                                ' description.
                                If HostTableName = ACTData.ACTTableName.HISTORIES Then
                                    'Define the default listing
                                    For Each item As HistoryType In HostFramework.Histories.GetHistoryTypes
                                        PickArray.Add(New PickListItem(item.Name, item.Description))
                                    Next
                                Else
                                    For Each item As NoteType In HostFramework.Notes.GetNoteTypes
                                        PickArray.Add(New PickListItem(item.Name, item.Description))
                                    Next
                                End If
                        End Select
                End Select
            End If
            Return PickArray
        Catch ex As Exception
            ' Any exception is logged, and control falls through to Return Nothing.
            LogError.Write(ex, "GetDynamicPickList")
        End Try

        Return Nothing

    End Function

    ''' <summary>
    ''' Returns a DataSet with one table of pick values (Column2 text, Key, IsEnabled), sorted by
    ''' text, for use where a selectable list with check state is needed.
    ''' </summary>
    Private Function GetPickListDS(ByVal PickListName As String) As DataSet

        'Prepare tables 
        Dim DS As DataSet = New DataSet
        ' The table is built before the logon check, so a call made while logged off still gets a
        ' DataSet with the three columns and no rows.
        Dim DT As DataTable = New DataTable("Rules")
        DT.Columns.Add("Column2", Type.GetType("System.String"))
        DT.Columns.Add("Key", Type.GetType("System.String"))
        DT.Columns.Add("IsEnabled", Type.GetType("System.Boolean"))
        DS.Tables.Add(DT)

        If HostFramework.IsLoggedOn = False Then Return DS

        Try
            If PickListName = "Contact ID_Status" Then PickListName = "Contact ID/Status"
            If PickListName = "Company ID_Status" Then PickListName = "Company ID/Status"

            Dim ThisPickList As PickLists.PickList = HostFramework.PickLists.GetPickList(PickListName)
            ' The selection key is nested: with EntityName "Contact" and a current custom field
            ' "Status", it reads "Contact.Filter1.Status.Selected". Its value is matched as a
            ' colon-delimited list, so ":Hot::Cold:" enables "Hot" but not "Ho".
            Dim EnabledFields As String = Preferences.GetValue(EntityName & ".Filter1." & Preferences.GetValue(EntityName & ".Filter.CurrentCustom1FieldName") & ".Selected")

            If ThisPickList IsNot Nothing Then
                For Each item As Act.Framework.PickLists.PickListItem In ThisPickList.Items
                    Dim ThisRow As DataRow = DS.Tables("Rules").NewRow
                    ' Stored items use the item ID as Key, while most derived lists below use the
                    ' name as both text and key.
                    ThisRow.Item("Column2") = item.Value.ToString
                    ThisRow.Item("Key") = item.ID.ToString
                    ThisRow.Item("IsEnabled") = EnabledFields.Contains(":" & item.Value.ToString & ":")
                    DS.Tables(0).Rows.Add(ThisRow)
                Next
            Else
                'Add to list of pickLists
                Select Case HostTableName
                    Case ACTData.ACTTableName.OPPORTUNITIES, ACTData.ACTTableName.OPPORTUNITIES_SECONDARY
                        Select Case PickListName.ToUpper
                            Case "OPPORTUNITY PROCESS"
                                For Each item In HostFramework.StageManager.Processes
                                    Dim ListItem As PickListItem = Nothing
                                    Try
                                        ListItem = New PickListItem(item.Name.ToString, item.Description.ToString)
                                    Catch ex As Exception
                                        ListItem = New PickListItem(item.Name.ToString, "")
                                    End Try
                                    ' Only the process name is written, as both text and key; the
                                    ' description does not reach the table.
                                    AddPickListRow(DS.Tables("Rules"), item.Name.ToString, item.Name.ToString, EnabledFields)
                                Next
                            Case "OPPORTUNITY PRODUCT"
                                For Each item As Act.Framework.Opportunities.Product In HostFramework.Products.GetProducts(Nothing)
                                    Dim ListItem As PickListItem = Nothing
                                    Try
                                        ListItem = New PickListItem(item.Name.ToString, item.ItemNumber.ToString)
                                    Catch ex As Exception
                                        ListItem = New PickListItem(item.Name.ToString, "")
                                    End Try
                                    ' Products likewise use the name for both columns, so the item
                                    ' number is not carried into the table.
                                    AddPickListRow(DS.Tables("Rules"), item.Name.ToString, item.Name.ToString, EnabledFields)
                                Next
                            Case "OPPORTUNITY STAGE"
                                For Each thisProcess As Act.Framework.Opportunities.Process In HostFramework.StageManager.Processes
                                    If thisProcess.Status = ProcessStatus.Active Then
                                        For Each thisStage As Act.Framework.Opportunities.Stage In thisProcess.Stages
                                            Dim ListItem As PickListItem = Nothing
                                            Try
                                                ListItem = New PickListItem(thisStage.Name.ToString, thisStage.Description.ToString)
                                            Catch ex As Exception
                                                ListItem = New PickListItem(thisStage.Name.ToString, "")
                                            End Try
                                            ' Stages follow the same active-process rule as
                                            ' GetPickListArray, with the stage name as text and
                                            ' key.
                                            AddPickListRow(DS.Tables("Rules"), thisStage.Name.ToString, thisStage.Name.ToString, EnabledFields)
                                        Next
                                    End If
                                Next
                            Case "OPPORTUNITY STATUS"

                        End Select
                    Case ACTData.ACTTableName.ACTIVITIES
                        Select Case PickListName.ToUpper
                            ' Activity types and priorities build their rows inline rather than
                            ' through AddPickListRow, so that their framework IDs become the Key;
                            ' the IsEnabled rule is the same colon test.
                            Case "ACTIVITY ACTIVITY_TYPE"
                                For Each item As ActivityType In HostFramework.Activities.GetActivityTypes(False)
                                    Dim ThisRow As DataRow = DS.Tables("Rules").NewRow
                                    ThisRow.Item("Column2") = item.Name.ToString
                                    ThisRow.Item("Key") = item.ActivityTypeId.ToString
                                    ThisRow.Item("IsEnabled") = EnabledFields.Contains(":" & item.Name.ToString & ":")
                                    DS.Tables("Rules").Rows.Add(ThisRow)
                                Next
                            Case "ACTIVITY PRIORITY"
                                For Each item As ActivityPriority In HostFramework.Activities.GetActivityPriorities(False)
                                    Dim ThisRow As DataRow = DS.Tables("Rules").NewRow
                                    ThisRow.Item("Column2") = item.Name.ToString
                                    ThisRow.Item("Key") = item.Id.ToString
                                    ThisRow.Item("IsEnabled") = EnabledFields.Contains(":" & item.Name.ToString & ":")
                                    DS.Tables(0).Rows.Add(ThisRow)
                                Next
                        End Select
                    Case ACTData.ACTTableName.NOTES, ACTData.ACTTableName.HISTORIES
                        Select Case PickListName.ToUpper
                            ' Unlike GetPickListArray, none of these four names adds rows here, so
                            ' they produce an empty table.
                            Case "Created By".ToUpper, _
                            "Edited By".ToUpper
                            Case "Has Attachments".ToUpper, _
                             "Private".ToUpper
                            Case "Types".ToUpper
                                If HostTableName = ACTData.ACTTableName.HISTORIES Then
                                    'Define the default listing
                                    For Each item As HistoryType In HostFramework.Histories.GetHistoryTypes
                                        ' History and note types use the type name as both text
                                        ' and key.
                                        AddPickListRow(DS.Tables("Rules"), item.Name.ToString, item.Name.ToString, EnabledFields)
                                    Next
                                Else
                                    For Each item As NoteType In HostFramework.Notes.GetNoteTypes
                                        AddPickListRow(DS.Tables("Rules"), item.Name.ToString, item.Name.ToString, EnabledFields)
                                    Next
                                End If
                        End Select
                End Select
            End If

            'Sort
            DS.Tables("Rules").DefaultView.Sort = "Column2"
            ' DefaultView.ToTable copies the rows in sorted order, for example "Closed", "Lead",
            ' "Open". The order is by string comparison of Column2.
            Dim DT1 As DataTable = DS.Tables("Rules").DefaultView.ToTable
            ' The original table is removed, so the returned DataSet holds only the sorted copy,
            ' at index 0.
            DS.Tables.Clear()
            DS.Tables.Add(DT1)

            'Return
            Return DS

        Catch ex As Exception
            LogError.Write(ex, "GetDynamicPickList")
        End Try

        ' On an exception this returns Nothing, not the partly filled DataSet.
        Return Nothing

    End Function

    ''' <summary>
    ''' The table must already have Column2, Key and IsEnabled columns. A value is enabled only when
    ''' ":" &amp; Text &amp; ":" occurs in EnabledFields, so an empty EnabledFields leaves every row
    ''' disabled.
    ''' </summary>
    Private Sub AddPickListRow(ByVal Table As DataTable, ByVal Text As String, ByVal Key As String, ByVal EnabledFields As String)
        Dim ThisRow As DataRow = Table.NewRow
        ThisRow.Item("Column2") = Text
        ThisRow.Item("Key") = Key
        ThisRow.Item("IsEnabled") = EnabledFields.Contains(":" & Text & ":")
        Table.Rows.Add(ThisRow)
    End Sub

    ''' <summary>
    ''' The timer turns itself off before RefreshList, giving one refresh per enabling. A tick while
    ''' hidden or editing leaves it enabled, so it tries again on the next tick.
    ''' </summary>
    Private Sub TimerRefresh_Tick(sender As Object, e As EventArgs) Handles TimerRefresh.Tick
        If Me.Visible Then
            If EditingActive = False Then
                TimerRefresh.Enabled = False
                RefreshList()
            End If
        End If
    End Sub


    ''' <summary>
    ''' Hides or Shows the gridEx
    ''' </summary>
    ''' <param name="Visible"></param>
    ''' <remarks></remarks>
    Private Sub GridExVisible(ByVal Visible As Boolean)
        Try
            ' The whole split container is shown or hidden, so the grid and its neighbouring panel
            ' change together; a failure is logged rather than raised.
            Me.SplitContainerGrid.Visible = Visible
        Catch ex As Exception
            LogError.Write(ex, "GridExVisible")
        End Try
    End Sub

    ''' <summary>
    ''' Saves the Current GridEx Layout to the preference folder
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub LayoutSaveGridEx()

        Try

            'Only save if there is some grid columns present.
            If Me.usrGridExGeneric.GridEX.RootTable.Columns.Count = 0 Then Exit Sub

            ' Sort criteria and the filter are stored before the layout file on each save, so all
            ' three stay in step.
            SaveSortCriteriaToPreference()

            FilterSave()

            ' With shared preferences, the file name depends on the splitter mode: Both uses the
            ' both-view layout file, and any other mode uses the list-view file.
            If Preferences.SharedPreferences Then
                If SplitContainerGetViewMode() = GallanexEnumorators.SplitterMode.Both Then
                    Gallanex.Common.GridEx.GridExFunctions.GridExSaveLayouts(PreferencesEntity.PreferenceFolderShared & CurrentGridExLayoutFileNameBothView, _
                                                                           Me.usrGridExGeneric.GridEX, Me.ApplicationMode)
                Else
                    Gallanex.Common.GridEx.GridExFunctions.GridExSaveLayouts(PreferencesEntity.PreferenceFolderShared & CurrentGridExLayoutFileNameListView, _
                                                                           Me.usrGridExGeneric.GridEX, Me.ApplicationMode)
                End If
            Else
                ' Local preferences always use the list-view file name, in the folder for the
                ' current EntityName, whatever the splitter mode.
                Gallanex.Common.GridEx.GridExFunctions.GridExSaveLayouts(Preferences.PreferenceFolderLocal(EntityName) & CurrentGridExLayoutFileNameListView, _
                                                                       Me.usrGridExGeneric.GridEX, Me.ApplicationMode)
            End If
        Catch ex As Exception
            ' Failures while saving are logged and not raised, so a failed save leaves the control
            ' running with the earlier files in place.
            LogError.Write(ex, "LayoutSaveGridEx")
        End Try

    End Sub

End Class
