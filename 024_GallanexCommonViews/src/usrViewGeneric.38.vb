' Drives two filter side panels of a generic list view: a Custom1 panel that lists the values of a
' chosen picklist, note or history type, or yes/no field, and a Yes/No options panel. Each panel
' keeps its entries in the "Rules" table of its own DataSet, saved as XML with schema to a file
' path built by Preferences. The load routines merge that file with live Act! data, write it back
' and read it again. The bind routines then wrap each rule row with GridExBase and bind the list
' to a Janus GridEX. LoadingRow sets each checkbox from the wrapped row's Enabled flag, and
' CellValueChanged saves a toggled checkbox back to the file before refreshing the main list.
Imports Act.Framework
Imports Act.Framework.Actions
Imports Act.Framework.Addresses
Imports Act.Framework.Analyses
Imports Act.Framework.Banks
Imports Act.Framework.Candidates
Imports Act.Framework.Channels
Imports Act.Framework.Contacts
Imports Act.Framework.Dashboards
Imports Act.Framework.Documents
Imports Act.Framework.Emails
Imports Act.Framework.Forms
Imports Act.Framework.Histories
Imports Act.Framework.Industries
Imports Act.Framework.Jobs
Imports Act.Framework.JobOrders
Imports Act.Framework.JobPlacements
Imports Act.Framework.LookUps
Imports Act.Framework.Notes
Imports Act.Framework.Organizations
Imports Act.Framework.PickLists
Imports Act.Framework.Regions
Imports Act.Framework.Reports
Imports Act.Framework.Requisitions
Imports Act.Framework.Tasks
Imports Act.Framework.Timesheets
Imports Act.Framework.Users
Imports System.IO
Imports Gallanex.Common.Classes.ACTData
Imports Gallanex.Common.GridEx.GridExFunctions
Imports Gallanex.Common.Data
Imports Gallanex.Common.DocEngine
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities.LogError
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports Gallanex.Common.Toolkit
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.GridEx

Partial Public Class usrViewGeneric
    Inherits System.Windows.Forms.UserControl


#Region "Members"

    '-- Filters Panel
    '-- Picklist Panel

#End Region

#Region "Custom1 Panel"

    ''' <summary>
    ''' Only a change in the selector (checkbox) column counts. The checked state and the key of the
    ''' current grid row are copied into the matching "Rules" row and saved, so the next load shows
    ''' the same choice.
    ''' </summary>
    Private Sub GridEX_Custom1_CellValueChanged(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEX_Custom1.CellValueChanged
        Try
            If e.Column.ActAsSelector = True Then
                Dim isCheckedState As Boolean = False
                isCheckedState = GridEX_Custom1.GetRow.IsChecked
                Dim KeyValue As String = GridEX_Custom1.GetRow.DataRow.Key

                ' BindPanelCustom1 passes "Column2" to GridExBase, so the grid row's key is
                ' compared against that column.
                For Each myRow As DataRow In oDSCustom1.Tables("Rules").Rows
                    If myRow("Column2") = KeyValue Then
                        myRow("isEnabled") = isCheckedState
                    End If
                Next

                ' The file name is built from the same preference key as in BindPanelCustom1, so
                ' the save goes to the file the panel was loaded from.
                oDSCustom1.WriteXml(Preferences.PanelCustom1FileName(EntityName, PreferencesEntity.GetValue(EntityName + ".Filter.CurrentCustom1Picklist")), XmlWriteMode.WriteSchema)

                ' With Ctrl or Shift held, the user is taken to be ticking several boxes, so only
                ' a flag is set for a later refresh. If both keys are held, ModifierKeys is
                ' Control Or Shift, which equals neither value, so the list refreshes at once.
                If Control.ModifierKeys <> Keys.Control And
                    Control.ModifierKeys <> Keys.Shift Then


                    RefreshList()
                Else

                    NeedToRefreshAfterSelectingMultiples = True
                End If
            End If
        Catch ex As Exception
            Write(ex, "GridEX_Custom1_CellValueChanged")
        End Try
    End Sub


    Private Sub GridEX_Custom1_FormattingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEX_Custom1.FormattingRow
    End Sub

    ''' <summary>
    ''' Group and header rows have no data item to read, so only record rows get their checkbox set.
    ''' The cast assumes every bound item is a myGridEXFormatCondition, which holds for lists built
    ''' by the bind routines here.
    ''' </summary>
    Private Sub GridEX_Custom1_LoadingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEX_Custom1.LoadingRow
        If e.Row.RowType = Janus.Windows.GridEX.RowType.Record Then
            e.Row.IsChecked = CType(e.Row.DataRow, myGridEXFormatCondition).Enabled
        End If
    End Sub

    ''' <summary>
    ''' Reloads the Custom1 rules from the preferences file for the current picklist and wraps each
    ''' row for the grid. The list is sorted by "Key" across indexes 0 to Count - 1 before binding,
    ''' so entries are in key order rather than file order.
    ''' </summary>
    Private Sub BindPanelCustom1(ByVal TypesFilename As String)

        Try
            ' The path comes from preferences, not from the TypesFilename argument.
            LoadXMLFile_PanelCustom1(Preferences.PanelCustom1FileName(EntityName, PreferencesEntity.GetValue(EntityName + ".Filter.CurrentCustom1Picklist")))

            AryCustom1 = New ArrayList
            For Each myRow As DataRow In oDSCustom1.Tables("Rules").Rows
                AryCustom1.Add(GridExBase(GridEX_Custom1, myRow, 0, "Column2", Nothing))
            Next

            Utilities.Arrays.SortObjectCol(AryCustom1, 0, AryCustom1.Count - 1, "Key")
            GridEX_Custom1.SetDataBinding(AryCustom1, "")
        Catch ex As Exception
            Write(ex, "BindPanelCustom1")
        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds the Custom1 rules from the saved file and, when logged on, merges them with the
    ''' current source values for the selected picklist.
    ''' </summary>
    Private Sub LoadXMLFile_PanelCustom1(ByVal TableName As String)
        Try

            ' Rows are cleared first, so a missing or unreadable file leaves an empty table rather
            ' than stale entries.
            oDSCustom1.Tables("Rules").Rows.Clear()


            If File.Exists(TableName) Then
                Try
                    ' A file that fails to read is ignored, and the method goes on with whatever
                    ' rows were loaded.
                    oDSCustom1.ReadXml(TableName)

                Catch ex As Exception

                End Try
            End If

            ' Without a logged-on framework, no source values can be fetched, so the loaded file
            ' is used as it is and nothing is written back.
            If Not HostFramework.IsLoggedOn Then Exit Sub

            Select Case (HostTableName)

                ' Notes and History use fixed pseudo-picklists instead of real Act! picklists, so
                ' the customize label is hidden for them unless no case below matches.
                Case ACTTableName.Notes, ACTTableName.History
                    lblCustomizePanel1.Visible = False
                    Dim _Custom1PickList As String
                    _Custom1PickList = PreferencesEntity.GetValue(EntityName + ".Filter.CurrentCustom1Picklist")
                    Select Case _Custom1PickList
                        Case "Created By"

                            ' User-based filters are filled by LoadXMLFile_AvailUsers, which gets
                            ' both the file path and the DataSet.
                            LoadXMLFile_AvailUsers(TableName, oDSCustom1)

                        Case "Edited By"

                            LoadXMLFile_AvailUsers(TableName, oDSCustom1)

                        ' Boolean filters are seeded with True and False rows only when nothing
                        ' was loaded, so saved checkbox states survive later loads. Both seeded
                        ' rows start unchecked.
                        Case "Has Attachments", "Private"

                            If oDSCustom1.Tables(0).Rows.Count = 0 Then
                                Dim myRow As DataRow

                                myRow = oDSCustom1.Tables("Rules").NewRow
                                myRow.Item("Column2") = "True"
                                myRow.Item("isEnabled") = False
                                myRow.Item("Key") = "TRUE"
                                oDSCustom1.Tables("Rules").Rows.Add(myRow)

                                myRow = oDSCustom1.Tables("Rules").NewRow
                                myRow.Item("Column2") = "False"
                                myRow.Item("isEnabled") = False
                                myRow.Item("Key") = "FALSE"
                                oDSCustom1.Tables("Rules").Rows.Add(myRow)

                            End If

                        ' Merges the saved rows with the current history or note types in three
                        ' passes: matching by name, adding new types, and dropping stale ones.
                        Case "Types"

                            Dim found As Boolean = False
                            Dim aryHistoryTypesNotFoundTodataset As New ArrayList

                            ' For each history type, a row with the same name gets its Key set to
                            ' the type's ActivityTypeID. If no row has that name, a new checked
                            ' row is added. A renamed type therefore shows up as a new entry.
                            If HostTableName = ACTTableName.History Then 'history
                                For Each ActType As Act.Framework.Histories.HistoryType In HostFramework.Histories.GetHistoryTypes
                                    found = False

                                    For Each r As Object In oDSCustom1.Tables(0).Rows
                                        If r("Column2") = ActType.Name.ToString Then
                                            r("Key") = ActType.ActivityTypeID.ToString
                                            ' Marks the matched row unchanged right after its Key
                                            ' is updated.
                                            r.AcceptChanges()
                                            found = True
                                            Exit For
                                        End If
                                    Next

                                    If found = False Then
                                        Dim row As DataRow
                                        row = oDSCustom1.Tables("Rules").NewRow
                                        row("Column2") = ActType.Name.ToString
                                        row("isEnabled") = True
                                        row("Key") = ActType.ActivityTypeID.ToString
                                        oDSCustom1.Tables("Rules").Rows.Add(row)
                                    End If

                                Next

                                ' Second pass: any saved row whose Key matches no current type ID
                                ' is collected for removal. Rows added in the first pass always
                                ' match, because they were keyed from the same list.
                                For Each existingRow As DataRow In oDSCustom1.Tables(0).Rows
                                    found = False
                                    For Each ActType As Act.Framework.Histories.HistoryType In HostFramework.Histories.GetHistoryTypes
                                        If existingRow.Item("Key") = ActType.ActivityTypeID.ToString Then
                                            found = True
                                            Exit For
                                        End If
                                    Next
                                    If found = False Then
                                        aryHistoryTypesNotFoundTodataset.Add(existingRow)
                                    End If

                                Next

                            Else
                                ' Same merge as the history branch, using note types and
                                ' NoteTypeId.
                                For Each ANoteType As Act.Framework.Notes.NoteType In HostFramework.Notes.GetNoteTypes
                                    found = False

                                    For Each r As Object In oDSCustom1.Tables(0).Rows
                                        If r("Column2") = ANoteType.Name.ToString Then
                                            r("Key") = ANoteType.NoteTypeId.ToString
                                            r.AcceptChanges()
                                            found = True
                                            Exit For
                                        End If
                                    Next

                                    If found = False Then
                                        Dim row As DataRow
                                        row = oDSCustom1.Tables("Rules").NewRow
                                        row("Column2") = ANoteType.Name.ToString
                                        row("isEnabled") = True
                                        row("Key") = ANoteType.NoteTypeId.ToString
                                        oDSCustom1.Tables("Rules").Rows.Add(row)
                                    End If

                                Next

                                For Each existingRow As DataRow In oDSCustom1.Tables(0).Rows
                                    found = False
                                    For Each ANoteType As Act.Framework.Notes.NoteType In HostFramework.Notes.GetNoteTypes
                                        If existingRow.Item("Key") = ANoteType.NoteTypeId.ToString Then
                                            found = True
                                            Exit For
                                        End If
                                    Next
                                    If found = False Then
                                        aryHistoryTypesNotFoundTodataset.Add(existingRow)
                                    End If

                                Next

                            End If

                            Dim i As Integer

                            ' Removal waits until after the loops because removing rows while a
                            ' For Each is walking the same collection would break the loop. Step i
                            ' + 1 is evaluated once, when i is still 0, so the step is 1.
                            For i = 0 To (aryHistoryTypesNotFoundTodataset.Count - 1) Step i + 1
                                oDSCustom1.Tables(0).Rows.Remove(aryHistoryTypesNotFoundTodataset.Item(i))
                            Next


                            oDSCustom1.Tables(0).AcceptChanges()

                            ' Writing, clearing and reading back leaves the in-memory table
                            ' matching exactly what is now on disk.
                            oDSCustom1.WriteXml(TableName, XmlWriteMode.WriteSchema)
                            oDSCustom1.Tables("Rules").Rows.Clear()
                            oDSCustom1.ReadXml(TableName)

                        ' Any other Notes/History filter name has no built-in list, so the
                        ' customize label is shown and the file content is used as loaded.
                        Case Else
                            lblCustomizePanel1.Visible = True

                    End Select

                ' Every other table looks up a real Act! picklist by the name stored in
                ' preferences.
                Case Else
                    Dim found As Boolean = False

                    Dim _Custom1PickList As Act.Framework.PickLists.PickList = HostFramework.PickLists.GetPickList(PreferencesEntity.GetValue(EntityName + ".Filter.CurrentCustom1Picklist"))
                    If _Custom1PickList Is Nothing Then
                        ' Stored names use "_" where the picklist name has "/". For example,
                        ' "contact id_status" in any case is retried as "Contact ID/Status", and
                        ' the same is done for "Company ID/Status".
                        If PreferencesEntity.GetValue(EntityName + ".Filter.CurrentCustom1Picklist").ToUpper = "Contact ID_Status".ToUpper Then
                            _Custom1PickList = HostFramework.PickLists.GetPickList("Contact ID/Status")
                        End If
                        If PreferencesEntity.GetValue(EntityName + ".Filter.CurrentCustom1Picklist").ToUpper = "Company ID_Status".ToUpper Then
                            _Custom1PickList = HostFramework.PickLists.GetPickList("Company ID/Status")
                        End If
                    End If
                    'add for user-entry Picklist to show correct customize panel
                    If _Custom1PickList Is Nothing Then
                        ' Without a matching picklist, the customize label is shown and the method
                        ' returns before the merge, so the file is not rewritten.
                        lblCustomizePanel1.Visible = True
                        Exit Sub
                    Else
                        lblCustomizePanel1.Visible = False
                    End If


                    ' Each picklist item is matched to a row by its Value text. A match gets the
                    ' item ID as its Key, and an unmatched item is added as a checked row.
                    For Each AItem As Act.Framework.PickLists.PickListItem In _Custom1PickList.Items
                        found = False
                        For Each r As Object In oDSCustom1.Tables(0).Rows
                            If r("Column2") = AItem.Value.ToString Then
                                r("Key") = AItem.ID.ToString
                                r.AcceptChanges()
                                found = True
                                Exit For
                            End If
                        Next

                        If found = False Then
                            Dim row As DataRow
                            row = oDSCustom1.Tables("Rules").NewRow
                            row("Column2") = AItem.Value.ToString
                            row("isEnabled") = True
                            row("Key") = AItem.ID.ToString
                            oDSCustom1.Tables("Rules").Rows.Add(row)

                        End If

                    Next


                    Dim aryHistoryTypesNotFoundTodataset As New ArrayList

                    ' Rows whose Key is not the ID of any current picklist item are collected,
                    ' then removed after the loop, as in the Types branch.
                    For Each existingRow As DataRow In oDSCustom1.Tables(0).Rows
                        found = False
                        For Each AItem As Act.Framework.PickLists.PickListItem In _Custom1PickList.Items
                            If existingRow.Item("Key") = AItem.ID.ToString Then
                                found = True
                                Exit For
                            End If
                        Next
                        If found = False Then
                            aryHistoryTypesNotFoundTodataset.Add(existingRow)
                        End If

                    Next

                    Dim i As Integer

                    For i = 0 To (aryHistoryTypesNotFoundTodataset.Count - 1) Step i + 1
                        oDSCustom1.Tables(0).Rows.Remove(aryHistoryTypesNotFoundTodataset.Item(i))
                    Next


                    oDSCustom1.Tables(0).AcceptChanges()

                    ' Saves the merged list and reads it back, the same way as in the Types
                    ' branch.
                    oDSCustom1.WriteXml(TableName, XmlWriteMode.WriteSchema)
                    oDSCustom1.Tables("Rules").Rows.Clear()
                    oDSCustom1.ReadXml(TableName)
            End Select

        Catch ex As Exception
            Write(ex, "LoadXMLFile_PanelCustom1")
        End Try
    End Sub

#End Region

#Region "YesNo Panel"

    ''' <summary>
    ''' Handles MouseDown on both Yes/No grids. A right-click anywhere but the caption or header
    ''' enables the three selector menu items and shows the shared context menu.
    ''' </summary>
    Private Sub GridEX_YesNo_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GridEX_YesNo.MouseDown, GridEX_YesNoDetails.MouseDown
        If e.Button = MouseButtons.Right Then
            Dim Zone As Janus.Windows.GridEX.GridArea
            Zone = CType(sender, Janus.Windows.GridEX.GridEX).HitTest(e.X, e.Y)
            If (Zone = Janus.Windows.GridEX.GridArea.Caption) Then
                Exit Sub
            End If
            If (Zone = Janus.Windows.GridEX.GridArea.Header) Then
                Exit Sub
            End If
            mnuSelectAll.Enabled = Janus.Windows.UI.InheritableBoolean.True
            mnuSelectNone.Enabled = Janus.Windows.UI.InheritableBoolean.True
            mnuSelectorRefresh.Enabled = Janus.Windows.UI.InheritableBoolean.True
            ' Both grids tag the menu items with "GridEX_YesNo", so the menu handlers get the same
            ' tag whichever grid was clicked.
            mnuSelectAll.Tag = "GridEX_YesNo"
            mnuSelectNone.Tag = "GridEX_YesNo"
            mnuSelectorRefresh.Tag = "GridEX_YesNo"
            ContextMenuPanelGeneric.Show(Me)
        End If
    End Sub

    Private Sub GridEX_YesNo_dblClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridEX_YesNo.DoubleClick, GridEX_YesNoDetails.DoubleClick
    End Sub

    ''' <summary>
    ''' Both Yes/No grids share this handler. The sender's name picks which grid's current row gives
    ''' the checked state and key.
    ''' </summary>
    Private Sub GridEX_YesNo_CellValueChanged(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEX_YesNo.CellValueChanged, GridEX_YesNoDetails.CellValueChanged
        Try
            If e.Column.ActAsSelector = True Then
                Dim isCheckedState As Boolean = False
                Dim KeyValue As String
                If CType(sender, Janus.Windows.GridEX.GridEX).Name = "GridEX_YesNoDetails" Then
                    isCheckedState = GridEX_YesNoDetails.GetRow.IsChecked
                    KeyValue = GridEX_YesNoDetails.GetRow.DataRow.Key
                Else
                    isCheckedState = GridEX_YesNo.GetRow.IsChecked
                    KeyValue = GridEX_YesNo.GetRow.DataRow.Key
                End If

                For Each myRow As DataRow In oDSYesNo.Tables("Rules").Rows
                    ' Rows with a null Column2 are skipped, so the comparison below only runs
                    ' against a set value.
                    If myRow("Column2") Is DBNull.Value = False Then
                        If myRow("Column2") = KeyValue Then
                            myRow("isEnabled") = isCheckedState
                        End If
                    End If
                Next

                ' After saving, the panel is rebuilt from the file at once, so the grid matches
                ' what was written.
                oDSYesNo.WriteXml(Preferences.YesNoFieldsFileName(EntityName), XmlWriteMode.WriteSchema)
                BindAvailYesNoFields(Preferences.YesNoFieldsFileName(EntityName))

                ' Same refresh rule as the Custom1 panel: refresh now unless exactly Ctrl or
                ' exactly Shift is held, otherwise set the deferred-refresh flag.
                If Control.ModifierKeys <> Keys.Control And Control.ModifierKeys <> Keys.Shift Then
                    RefreshList()
                Else
                    NeedToRefreshAfterSelectingMultiples = True
                End If
            End If
        Catch ex As Exception
            Write(ex, "GridEX_YesNo_CellValueChanged")
        End Try
    End Sub

    Private Sub GridEX_YesNo_FormattingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEX_YesNo.FormattingRow, GridEX_YesNoDetails.FormattingRow
    End Sub

    ''' <summary>
    ''' Sets each record row's checkbox from the Enabled flag of its bound item, the same way as for
    ''' the Custom1 grid.
    ''' </summary>
    Private Sub GridEX_YesNo_LoadingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEX_YesNo.LoadingRow, GridEX_YesNoDetails.LoadingRow
        If e.Row.RowType = Janus.Windows.GridEX.RowType.Record Then
            e.Row.IsChecked = CType(e.Row.DataRow, myGridEXFormatCondition).Enabled
        End If
    End Sub

#End Region


    ''' <summary>
    ''' Reloads the Yes/No rules from the entity's preferences file and binds them to the grid for
    ''' the current view mode. The path is built again from preferences rather than taken from
    ''' TypesFilename.
    ''' </summary>
    Private Sub BindAvailYesNoFields(ByVal TypesFilename As String)
        Try


            LoadXMLFile_YesNoFields(Preferences.YesNoFieldsFileName(EntityName))

            AryYesNoFields = New ArrayList
            For Each myRow As DataRow In oDSYesNo.Tables("Rules").Rows
                ' Items are wrapped with GridEX_YesNo as the grid argument even when they are
                ' bound to the details grid.
                AryYesNoFields.Add(GridExBase(GridEX_YesNo, myRow, 0, "Column2", Nothing))
            Next

            ' Only the grid for the active mode is bound: GridEX_YesNoDetails in Details mode,
            ' GridEX_YesNo otherwise.
            If EntityViewMode = EntityViewMode.Details Then
                GridEX_YesNoDetails.SetDataBinding(AryYesNoFields, "")
                GridEX_YesNoDetails.Refresh()
            Else
                GridEX_YesNo.SetDataBinding(AryYesNoFields, "")
                GridEX_YesNo.Refresh()
            End If
        Catch ex As Exception
            Write(ex, "BindAvailYesNoFields")
        End Try
    End Sub

    ''' <summary>
    ''' Saves any rows already in memory, reloads from the file, and seeds defaults when the result
    ''' is empty. It then writes the table out and reads it back.
    ''' </summary>
    Private Sub LoadXMLFile_YesNoFields(ByVal TableName As String)
        Try
            ' In-memory rows are written out first so that edits are not lost when the table is
            ' cleared. On a first load the table is empty and this step is skipped.
            If oDSYesNo.Tables(0).Rows.Count > 0 Then oDSYesNo.WriteXml(TableName, XmlWriteMode.WriteSchema)
            oDSYesNo.Tables("Rules").Rows.Clear()
            If File.Exists(TableName) Then oDSYesNo.ReadXml(TableName)
            ' With no file, or an empty one, three default rows are created: "Show Private"
            ' unchecked, "Show Completed" checked only in Details mode, and "Show one row per
            ' record" checked.
            If oDSYesNo.Tables("Rules").Rows.Count = 0 Then
                Dim myRow As DataRow
                myRow = oDSYesNo.Tables("Rules").NewRow
                myRow.Item("Column2") = "Show Private"
                myRow.Item("isEnabled") = False
                myRow.Item("SortID") = 0
                myRow.Item("Key") = "PRIVATE"
                oDSYesNo.Tables("Rules").Rows.Add(myRow)

                myRow = oDSYesNo.Tables("Rules").NewRow
                myRow.Item("Column2") = "Show Completed"
                If EntityViewMode = EntityViewMode.Details Then
                    myRow.Item("isEnabled") = True
                Else
                    myRow.Item("isEnabled") = False
                End If
                myRow.Item("SortID") = 1
                myRow.Item("Key") = "COMPLETED"
                oDSYesNo.Tables("Rules").Rows.Add(myRow)

                myRow = oDSYesNo.Tables("Rules").NewRow
                myRow.Item("Column2") = "Show one row per record"
                myRow.Item("isEnabled") = True
                ' This row has the same SortID as "Show Completed".
                myRow.Item("SortID") = 1
                myRow.Item("Key") = "DISTINCT"
                oDSYesNo.Tables("Rules").Rows.Add(myRow)

                ' Accepting changes marks the seeded rows unchanged before they are saved.
                oDSYesNo.Tables("Rules").AcceptChanges()
            End If
            ' The table is always written and read back, so the in-memory rows match the file even
            ' when defaults were just added.
            oDSYesNo.WriteXml(TableName, XmlWriteMode.WriteSchema)
            oDSYesNo.Tables("Rules").Rows.Clear()
            oDSYesNo.ReadXml(TableName)

        Catch ex As Exception
            Write(ex, "LoadXMLFile_YesNoFields")
        End Try
    End Sub

End Class
