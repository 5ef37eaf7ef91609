' A user control that keeps a list of free-form notes in a Janus GridEX grid. The notes are stored
' in an XML file in the user's preference folder, and the user can add, reorder, clear, remove,
' print or turn them into host activities. The constructor loads or creates the grid layout file
' and then calls BindPowerNotes, which reads the XML into the Shared dataset, binds the grid and
' wires its handlers. Cell changes, focus loss and most menu commands commit the table with
' AcceptChanges and then call PowerNotesSaveXML. That method writes the file, rebinds, refetches
' the grid and saves the layout. Because the dataset is Shared, every instance of the control
' works on the same rows.
Partial Public Class usrPowerNotes

#Region " Data "
    ''' <summary>
    ''' Passed on to NewActivity when a note is converted and to PrintPreview.
    ''' </summary>
    Friend HostApplication As Act.UI.ActApplication
    ''' <summary>
    ''' Used to load the grid layout, to read the clearing preference, to look up activity types and
    ''' entity managers, and to supply the current database for printing.
    ''' </summary>
    Friend HostFramework As Act.Framework.ActFramework
    ''' <summary>
    ''' Supplies odsTypesEditForms, EntityViewMode and EntityDataMode, which decide how a converted
    ''' note is opened as an activity.
    ''' </summary>
    Dim usrViewCalendar As Gallanex.Common.Views.UsrViewCalendar
    ''' <summary>
    ''' Supplies the notes file name and the layout file name. PreferenceFolder is joined to them by
    ''' plain string concatenation, so it must already end with a path separator.
    ''' </summary>
    Friend PreferencesCVP As Gallanex.Common.Classes.Preferences_Calendar
    Dim tmpCurrentCursor As System.Windows.Forms.Cursor
    ''' <summary>
    ''' Holds the single "PowerNotes" table that the grid binds to. It is Shared, so a load or save
    ''' from any instance replaces the rows for all of them.
    ''' </summary>
    Public Shared oDSPowerNotes As New System.Data.DataSet
#End Region

#Region " Class Methods "
    ''' <summary>
    ''' InitializeComponent must run first so that GridEX_PowerNotes exists. The fields must be set
    ''' before the layout step because every file path comes from PreferencesCVP.
    ''' </summary>
    Public Sub New(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework, ByVal usrViewCalendar As Gallanex.Common.Views.UsrViewCalendar, ByVal PreferencesCVP As Gallanex.Common.Classes.Preferences_Calendar)

        ' This call is required by the Windows Form Designer.
        Call InitializeComponent()

        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.usrViewCalendar = usrViewCalendar
        Me.PreferencesCVP = PreferencesCVP

        'Create GridEX Layout
        Dim FileNameLayout As String
        FileNameLayout = Me.PreferencesCVP.PreferenceFolder & Me.PreferencesCVP.xmlFileNameCurrentLayoutPowerNotes
        ' On first run no layout file exists yet, so the designer's layout is written out for
        ' later loads. The columns are set to Bound so they attach to dataset columns by name.
        ' RootTable may still be Nothing before the grid is bound, hence the guard.
        If Not System.IO.File.Exists(FileNameLayout) Then
            Gallanex.Common.GridEx.GridExFunctions.GridExSaveLayouts(Me.PreferencesCVP.PreferenceFolder & Me.PreferencesCVP.xmlFileNameCurrentLayoutPowerNotes, Me.GridEX_PowerNotes)
            If Not Me.GridEX_PowerNotes.RootTable Is Nothing Then
                For Each GridExCol As Janus.Windows.GridEX.GridEXColumn In Me.GridEX_PowerNotes.RootTable.Columns
                    GridExCol.BoundMode = Janus.Windows.GridEX.ColumnBoundMode.Bound
                Next GridExCol
            End If
        Else
            ' An existing layout is loaded instead, restoring the widths, order and header
            ' settings saved by the last PowerNotesSaveXML.
            Gallanex.Common.GridEx.GridExFunctions.GridExLoadLayouts(Me.PreferencesCVP.PreferenceFolder & Me.PreferencesCVP.xmlFileNameCurrentLayoutPowerNotes, "", Me.GridEX_PowerNotes, Me.HostFramework)
        End If

        'Bind the Power Notes grid
        Call BindPowerNotes(Me.PreferencesCVP.xmlFileNamePowerNotes)


    End Sub

#Region "PowerNotes"
    ''' <summary>
    ''' A right-click on the group-by box or a column header does nothing here. A right-click
    ''' anywhere else opens the context menu.
    ''' </summary>
    Private Sub GridEX_PowerNotes_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Try
            If e.Button = Windows.Forms.MouseButtons.Right Then
                Select Case Me.GridEX_PowerNotes.HitTest(e.X, e.Y)
                    Case Janus.Windows.GridEX.GridArea.GroupByBox
                    Case Janus.Windows.GridEX.GridArea.ColumnHeader
                    Case Else
                        ' The menu caption is set from the current header state, so the item
                        ' always names the action that mnuPowerNotesShowColumnHeaders_Click will
                        ' perform.
                        If Me.GridEX_PowerNotes.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.[False] Then Me.mnuPowerNotesShowColumnHeaders.Text = "Show column headers" Else Me.mnuPowerNotesShowColumnHeaders.Text = "Hide column headers"
                        Me.UiContextMenu1.Show(Me)
                End Select
            End If
        Catch ex As System.Exception
            ' Errors are logged and not rethrown, so a failed menu popup never reaches the grid's
            ' event loop.
            Call Gallanex.Common.Utilities.LogError.Write(ex, "GridEX_PowerNotes_MouseDown")
        End Try
    End Sub

    ''' <summary>
    ''' Only a change to the IsCleared check box on a real data record is saved at once. The
    ''' new-record row and group rows are skipped, and edits to other columns are saved when the
    ''' grid loses focus.
    ''' </summary>
    Private Sub GridEX_PowerNotes_CellValueChanged(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs)
        Try
            'The Status action has been completed
            If Me.GridEX_PowerNotes.GetRow().RowType = Janus.Windows.GridEX.RowType.Record Then
                ' DataMember is compared in upper case, so any casing of the column name in a
                ' saved layout still matches.
                If e.Column.DataMember.ToString().ToUpper() = "ISCLEARED" Then
                    ' The edit is committed to the table before the file is written and the grid
                    ' rebinds.
                    usrPowerNotes.oDSPowerNotes.Tables("PowerNotes").AcceptChanges()
                    Call PowerNotesSaveXML(Me.PreferencesCVP.xmlFileNamePowerNotes)
                End If
            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "GridEX_PowerNotes_CellValueChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Wired with Handles rather than through AddHandlersPowerNotes, so it stays attached while
    ''' BindPowerNotes has the other handlers detached. Every blur of the grid rewrites the file.
    ''' </summary>
    Private Sub GridEX_PowerNotes_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridEX_PowerNotes.LostFocus
        Try
            Call PowerNotesSaveXML(Me.PreferencesCVP.xmlFileNamePowerNotes)
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "GridEX_PowerNotes_LostFocus")
        End Try
    End Sub

    Private Sub GridEX_PowerNotes_AddingRecord(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
        ' A new note goes to the end of the order. For example, with Items 1 and 3 it gets Item 4. The
        ' guid lets the move commands tell rows apart when two share an Item value.
        Dim intMaxItem As Integer = 0
        ' Compute returns DBNull when the table has no rows, so intMaxItem stays 0 and the first
        ' note gets Item 1.
        Dim oMaxItem As Object = oDSPowerNotes.Tables("PowerNotes").Compute("Max(Item)", "")
        If oMaxItem IsNot DBNull.Value Then intMaxItem = CInt(oMaxItem)
        ' sender is typed Object, so this late-bound call needs Option Strict Off.
        sender.getrow.datarow.Item("Item") = intMaxItem + 1
        sender.getrow.datarow.Item("guid") = System.Guid.NewGuid
    End Sub

    ''' <summary>
    ''' Only the first call loads the XML and binds the grid. Later calls come from every save, find
    ''' DataSource already set, and only reapply column settings, the format condition and the
    ''' defaults. Handlers are detached for the whole step.
    ''' </summary>
    Private Sub BindPowerNotes(ByVal TypesFilename As String)
        Try
            'Remove event handlers
            Call RemoveHandlersPowerNotes()
            If Me.GridEX_PowerNotes.DataSource Is Nothing Then
                'Load new information XML
                Call PowerNotesLoadXML(Me.PreferencesCVP.xmlFileNamePowerNotes)
                ' The data member must be "PowerNotes", so the XML read by PowerNotesLoadXML has
                ' to produce a table of that name.
                Me.GridEX_PowerNotes.SetDataBinding(usrPowerNotes.oDSPowerNotes, "PowerNotes")
            End If

            ' Column 0 is kept as an ordinary bound column rather than a row selector, whatever
            ' the loaded layout says.
            Me.GridEX_PowerNotes.RootTable.Columns(0).ActAsSelector = False
            Me.GridEX_PowerNotes.RootTable.Columns(0).BoundMode = Janus.Windows.GridEX.ColumnBoundMode.Bound

            'Build first column output. Note "Clear" items
            Me.GridEX_PowerNotes.RootTable.FormatConditions.Clear()
            Dim ColumnIsCleared As Janus.Windows.GridEX.GridEXColumn = Me.GridEX_PowerNotes.RootTable.Columns("IsCleared")
            ' The host's user preference at "Scheduling/ClearingActivities" is passed with the
            ' IsCleared column to GridExBaseConCleared, which builds the format condition for
            ' cleared notes.
            Dim strFilterExpressionClearedActivities As String = Me.HostFramework.Preferences.UserPreferences.GetStringValue("Scheduling/ClearingActivities")
            ' FormatConditions was emptied just before, so repeated binds leave one condition
            ' rather than a growing list.
            Me.GridEX_PowerNotes.RootTable.FormatConditions.Add(Gallanex.Common.GridEx.GridExFunctions.GridExBaseConCleared(Me.GridEX_PowerNotes, strFilterExpressionClearedActivities, ColumnIsCleared))

            ' New rows default to today's date and not cleared. Item and guid are filled by
            ' GridEX_PowerNotes_AddingRecord. Today is taken at bind time, which is repeated on
            ' every save.
            Me.GridEX_PowerNotes.RootTable.Columns("Date").DefaultValue = System.DateTime.Today
            Me.GridEX_PowerNotes.RootTable.Columns("IsCleared").DefaultValue = False

            'Add event handlers
            Call AddHandlersPowerNotes()

        Catch ex As System.Exception
            ' Errors are logged only, so if binding fails the grid keeps whatever state it had.
            Gallanex.Common.Utilities.LogError.Write(ex, "BindPowerNotes:SetDataBinding")
        End Try
    End Sub

    'Load Power Notes XML
    Private Sub PowerNotesLoadXML(ByVal FileName As String)
        ' Loads the file, creating a sample file when none exists, and upgrades it to the full
        ' schema. It writes the result back and reads it again, so the in-memory rows match the
        ' file. On first run the PowerNotesSaveXML call below re-enters BindPowerNotes while the
        ' grid is still unbound, so the nested call reloads the file just written and binds the
        ' grid before this method continues.
        Try
            'Clear dataset
            If usrPowerNotes.oDSPowerNotes.Tables.Count <> 0 Then usrPowerNotes.oDSPowerNotes.Tables("PowerNotes").Rows.Clear()
            'Read xml into the data table powernotes. If the file does not exist create it.
            If System.IO.File.Exists(FileName) Then
                ' ReadXml adds rows to any existing table, so the rows were cleared above to avoid
                ' duplicates.
                usrPowerNotes.oDSPowerNotes.ReadXml(FileName)
            Else
                'Create an empty example xml file 
                Dim oDSNewPowerNotes As New System.Data.DataSet
                'Create Notes table and add columns
                Dim oDTNotes As New System.Data.DataTable("PowerNotes")
                ' Defines the full schema that the rest of the control relies on: Guid, IsCleared,
                ' Item, Note, Date and Type.
                Dim ColPNguid As System.Data.DataColumn = oDTNotes.Columns.Add("Guid", System.Type.GetType("System.Guid"))
                oDTNotes.Columns.Add("IsCleared", System.Type.GetType("System.Boolean"))
                oDTNotes.Columns.Add("Item", System.Type.GetType("System.Int32"))
                oDTNotes.Columns.Add("Note", System.Type.GetType("System.String"))
                oDTNotes.Columns.Add("Date", System.Type.GetType("System.DateTime"))
                oDTNotes.Columns.Add("Type", System.Type.GetType("System.String"))

                Dim oDrPowerNote As System.Data.DataRow

                'Build XML
                oDrPowerNote = oDTNotes.NewRow
                ' The sample rows get Item 1 to 3 in order. Date and Type are left null.
                oDrPowerNote.Item("Guid") = System.Guid.NewGuid
                oDrPowerNote.Item("Item") = 1
                oDrPowerNote.Item("IsCleared") = False
                oDrPowerNote.Item("Note") = "Power Notes can wrap text onto multiple lines."
                oDTNotes.Rows.Add(oDrPowerNote)

                oDrPowerNote = oDTNotes.NewRow
                oDrPowerNote.Item("Guid") = System.Guid.NewGuid
                oDrPowerNote.Item("Item") = 2
                oDrPowerNote.Item("IsCleared") = False
                oDrPowerNote.Item("Note") = "Create free-form notes just like the old Side-ACT! program"
                oDTNotes.Rows.Add(oDrPowerNote)

                oDrPowerNote = oDTNotes.NewRow
                oDrPowerNote.Item("Guid") = System.Guid.NewGuid
                oDrPowerNote.Item("Item") = 3
                ' The third sample is created already cleared, so the cleared formatting is
                ' visible on first use.
                oDrPowerNote.Item("IsCleared") = True
                oDrPowerNote.Item("Note") = "Mark items cleared."
                oDTNotes.Rows.Add(oDrPowerNote)

                'Add the data table
                usrPowerNotes.oDSPowerNotes.Tables.Add(oDTNotes)
                'Save it
                Call PowerNotesSaveXML(Me.PreferencesCVP.xmlFileNamePowerNotes)
            End If

            'Add missing columns
            If usrPowerNotes.oDSPowerNotes.Tables(0).Columns.Item("Guid") Is Nothing Then usrPowerNotes.oDSPowerNotes.Tables(0).Columns.Add("Guid", System.Type.GetType("System.Guid"))
            ' Each check is independent, so a file written with fewer columns gains only the ones
            ' it lacks. The checks assume the notes table is Tables(0).
            If usrPowerNotes.oDSPowerNotes.Tables(0).Columns.Item("IsCleared") Is Nothing Then usrPowerNotes.oDSPowerNotes.Tables(0).Columns.Add("IsCleared", System.Type.GetType("System.Boolean"))
            If usrPowerNotes.oDSPowerNotes.Tables(0).Columns.Item("Item") Is Nothing Then usrPowerNotes.oDSPowerNotes.Tables(0).Columns.Add("Item", System.Type.GetType("System.Int32"))
            If usrPowerNotes.oDSPowerNotes.Tables(0).Columns.Item("Note") Is Nothing Then usrPowerNotes.oDSPowerNotes.Tables(0).Columns.Add("Note", System.Type.GetType("System.String"))
            If usrPowerNotes.oDSPowerNotes.Tables(0).Columns.Item("Date") Is Nothing Then usrPowerNotes.oDSPowerNotes.Tables(0).Columns.Add("Date", System.Type.GetType("System.DateTime"))
            If usrPowerNotes.oDSPowerNotes.Tables(0).Columns.Item("Type") Is Nothing Then usrPowerNotes.oDSPowerNotes.Tables(0).Columns.Add("Type", System.Type.GetType("System.String"))

            'In case row items were not filled
            Dim intnull As Integer = 1
            ' Fills a null Item with the row's 1-based position: for example, a third row with no
            ' Item gets 3. The counter advances on every row, even rows that already have a value.
            ' Lookups by "guid" find the "Guid" column because DataTable column names match
            ' case-insensitively when unambiguous.
            For Each drPowerNote As System.Data.DataRow In usrPowerNotes.oDSPowerNotes.Tables(0).Rows
                If drPowerNote.Item("Item") Is System.DBNull.Value Then drPowerNote.Item("Item") = intnull
                intnull += 1
                If drPowerNote.Item("guid") Is System.DBNull.Value Then drPowerNote.Item("guid") = System.Guid.NewGuid
            Next drPowerNote

            ' The schema is written with the data, so the next ReadXml restores Guid, Boolean,
            ' Int32 and DateTime types instead of strings.
            usrPowerNotes.oDSPowerNotes.WriteXml(FileName, System.Data.XmlWriteMode.WriteSchema)

            ' The rows are cleared and the file reread, so the table holds exactly what was
            ' written, including columns added during the upgrade.
            If Not usrPowerNotes.oDSPowerNotes.Tables("PowerNotes") Is Nothing Then usrPowerNotes.oDSPowerNotes.Tables("PowerNotes").Rows.Clear()
            usrPowerNotes.oDSPowerNotes.ReadXml(FileName)
        Catch ex As System.Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "PowerNotesLoadXML")
        End Try
    End Sub

    'Save Power Notes XML
    Private Sub PowerNotesSaveXML(ByVal FileName As String)
        ' The write and the rebind are in separate Try blocks. A failed write is logged but still
        ' lets the grid refresh and the layout save run, and each failure is logged under its own
        ' name.
        Try
            usrPowerNotes.oDSPowerNotes.WriteXml(FileName, System.Data.XmlWriteMode.WriteSchema)
        Catch ex As System.Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "PowerNotesSaveXML")
        End Try
        Try
            ' Because DataSource is already set, this does not reload the file. It reapplies the
            ' format condition and defaults and rewires the handlers.
            Call Me.BindPowerNotes(Me.PreferencesCVP.xmlFileNamePowerNotes)

            ' Refetch rereads rows from the table, so changed Item values, cleared flags and
            ' deletions appear in the grid.
            Me.GridEX_PowerNotes.Refetch()
            Me.GridEX_PowerNotes.Refresh()

            ' The layout is saved after every data save, so header visibility and column sizes
            ' persist with the notes.
            Gallanex.Common.GridEx.GridExFunctions.GridExSaveLayouts(Me.PreferencesCVP.PreferenceFolder & Me.PreferencesCVP.xmlFileNameCurrentLayoutPowerNotes, Me.GridEX_PowerNotes)
        Catch ex As System.Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "PowerNotesSaveXML:GridExSaveLayouts")
        End Try
    End Sub

    ''' <summary>
    ''' Attaches the grid handlers. RemoveHandlersPowerNotes detaches the same list in the same
    ''' order, so a remove followed by an add leaves the subscriptions as they were.
    ''' </summary>
    Friend Sub AddHandlersPowerNotes()
        'Add event handlers
        AddHandler Me.GridEX_PowerNotes.CellValueChanged, AddressOf Me.GridEX_PowerNotes_CellValueChanged
        AddHandler Me.GridEX_PowerNotes.MouseDown, AddressOf Me.GridEX_PowerNotes_MouseDown
        AddHandler Me.GridEX_PowerNotes.CellValueChanged, AddressOf Me.GridEX_PowerNotes_CellValueChanged
        AddHandler Me.GridEX_PowerNotes.AddingRecord, AddressOf Me.GridEX_PowerNotes_AddingRecord
    End Sub
    Friend Sub RemoveHandlersPowerNotes()
        RemoveHandler Me.GridEX_PowerNotes.CellValueChanged, AddressOf Me.GridEX_PowerNotes_CellValueChanged
        RemoveHandler Me.GridEX_PowerNotes.MouseDown, AddressOf Me.GridEX_PowerNotes_MouseDown
        RemoveHandler Me.GridEX_PowerNotes.CellValueChanged, AddressOf Me.GridEX_PowerNotes_CellValueChanged
        RemoveHandler Me.GridEX_PowerNotes.AddingRecord, AddressOf Me.GridEX_PowerNotes_AddingRecord
    End Sub
#End Region


    ''' <summary>
    ''' Toggles the same ColumnHeaders state that the MouseDown handler reads for the caption.
    ''' Failures are swallowed without logging.
    ''' </summary>
    Private Sub mnuPowerNotesShowColumnHeaders_Click(ByVal sender As System.Object,
                                                     ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuPowerNotesShowColumnHeaders.Click
        Try
            If Me.GridEX_PowerNotes.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.[False] Then
                Me.GridEX_PowerNotes.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.[True]
            Else
                Me.GridEX_PowerNotes.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.[False]
            End If
        Catch ex As System.Exception

        End Try
    End Sub

    ''' <summary>
    ''' Moves to the grid's new-record row and gives it focus so typing starts there.
    ''' GridEX_PowerNotes_AddingRecord assigns Item and guid when the row is committed.
    ''' </summary>
    Private Sub mnuPowerNotesAdd_Click(ByVal sender As System.Object,
                                       ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuPowerNotesAdd.Click
        Try
            Me.GridEX_PowerNotes.MoveToNewRecord()
            Me.GridEX_PowerNotes.Focus()
        Catch ex As System.Exception

        End Try
    End Sub

    ''' <summary>
    ''' Swaps the current note with the one above. Example: a note with Item 3 becomes 2, then the
    ''' first other row found with Item 2 becomes 3. If the current note already has Item 1, the
    ''' target would be 0, the test fails and nothing changes.
    ''' </summary>
    Private Sub mnuPowerNotesMoveUp_Click(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuPowerNotesMoveUp.Click
        Try
            'Swap Item 
            Dim RowChangedGuid As System.Guid = Me.GridEX_PowerNotes.GetRow.DataRow.item("guid")
            ' DataRow.item returns Object, so this subtraction and the assignment below rely on
            ' late binding.
            Dim intCurrentItemValue As Integer = Me.GridEX_PowerNotes.GetRow.DataRow.item("Item") - 1
            If intCurrentItemValue > 0 Then
                Me.GridEX_PowerNotes.GetRow.DataRow.item("Item") = intCurrentItemValue
                usrPowerNotes.oDSPowerNotes.Tables("PowerNotes").AcceptChanges()
                For Each dr As System.Data.DataRow In usrPowerNotes.oDSPowerNotes.Tables(0).Rows
                    ' Both notes hold the target value at this point, so the guid comparison skips
                    ' the row just moved. Only the first match is shifted back before the loop
                    ' exits.
                    If dr.Item("Item") = intCurrentItemValue And dr.Item("guid").ToString <> RowChangedGuid.ToString Then
                        dr.Item("Item") = dr.Item("Item") + 1
                        Exit For
                    End If
                Next dr
                Call PowerNotesSaveXML(Me.PreferencesCVP.xmlFileNamePowerNotes)
            End If
        Catch ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' Swaps the current note with the one below, bounded by the table's row count. Example: with 4
    ''' rows, Item 4 would become 5, which is greater than 4, so nothing changes. Item 2 becomes 3
    ''' and the row that held 3 becomes 2.
    ''' </summary>
    Private Sub mnuPowerNotesMoveDown_Click(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuPowerNotesMoveDown.Click
        Try
            'Swap Item 
            Dim RowChangedGuid As System.Guid = Me.GridEX_PowerNotes.GetRow.DataRow.item("guid")
            Dim intCurrentItemValue As Integer = Me.GridEX_PowerNotes.GetRow.DataRow.item("Item") + 1
            If intCurrentItemValue <= usrPowerNotes.oDSPowerNotes.Tables(0).Rows.Count Then
                Me.GridEX_PowerNotes.GetRow.DataRow.item("Item") = intCurrentItemValue
                usrPowerNotes.oDSPowerNotes.Tables("PowerNotes").AcceptChanges()
                For Each dr As System.Data.DataRow In usrPowerNotes.oDSPowerNotes.Tables(0).Rows
                    If dr.Item("Item") = intCurrentItemValue And dr.Item("guid").ToString <> RowChangedGuid.ToString Then
                        dr.Item("Item") = dr.Item("Item") - 1
                        Exit For
                    End If
                Next dr
                Call PowerNotesSaveXML(Me.PreferencesCVP.xmlFileNamePowerNotes)
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Flips IsCleared on the current record, commits it and saves. The save's rebind reapplies the
    ''' cleared formatting.
    ''' </summary>
    Private Sub mnuPowerNotesMarkCompleted_Click(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuPowerNotesMarkCompleted.Click
        Try
            Me.GridEX_PowerNotes.GetRow.DataRow.item("isCleared") = Not Me.GridEX_PowerNotes.GetRow.DataRow.item("isCleared")
            usrPowerNotes.oDSPowerNotes.Tables("PowerNotes").AcceptChanges()
            Call PowerNotesSaveXML(Me.PreferencesCVP.xmlFileNamePowerNotes)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub mnuPowerNotesRemove_Click(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuPowerNotesRemove.Click
        Try
            ' Button2 makes No the default answer, so pressing Enter does not delete anything.
            If System.Windows.Forms.MessageBox.Show("Are you sure you want to remove this note?", "Gallanex.Views.Calendar", System.Windows.Forms.MessageBoxButtons.YesNo, System.Windows.Forms.MessageBoxIcon.Question, System.Windows.Forms.MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.Yes Then
                usrPowerNotes.oDSPowerNotes.Tables("PowerNotes").AcceptChanges()
                ' Each selected note is deleted through its DataRowView, and AcceptChanges after
                ' each deletion removes the row from the table at once. The file is not rewritten
                ' here; the deletion reaches disk on the next save, such as when the grid loses
                ' focus.
                For Each it As Janus.Windows.GridEX.GridEXSelectedItem In Me.GridEX_PowerNotes.SelectedItems
                    CType(it.GetRow.DataRow, System.Data.DataRowView).BeginEdit()
                    CType(it.GetRow.DataRow, System.Data.DataRowView).Delete()
                    usrPowerNotes.oDSPowerNotes.Tables("PowerNotes").AcceptChanges()
                Next it
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub mnuPowerNotesConvert_Click(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuPowerNotesConvert.Click
        Try

            usrPowerNotes.oDSPowerNotes.Tables("PowerNotes").AcceptChanges()
            ' The row index is captured once, so the note text and the later delete refer to the
            ' same grid row.
            Dim rowCurrent As Integer = Me.GridEX_PowerNotes.Row
            Dim NewActivityType As Act.Framework.Activities.ActivityType = Me.HostFramework.Activities.GetActivityType(2)
            If NewActivityType Is Nothing Then NewActivityType = Me.HostFramework.Activities.GetActivityType(2)
            ' The edit style comes from odsTypesEditForms by activity type name. Ctrl+Alt then
            ' overrides it with DefaultEventDialog, and the two list view modes override that with
            ' InLine, since the last assignment wins.
            Dim EditStyle As Gallanex.Common.Classes.Activities.EditStyle = Gallanex.Common.Classes.Activities.GetEditStyle(Me.usrViewCalendar.odsTypesEditForms, NewActivityType.Name)
            If My.Computer.Keyboard.CtrlKeyDown And My.Computer.Keyboard.AltKeyDown Then EditStyle = Gallanex.Common.Classes.Activities.EditStyle.DefaultEventDialog
            If Me.usrViewCalendar.EntityViewMode = Gallanex.Common.Utilities.GallanexEnumorators.EntityViewMode.ActivitiesList _
            Or Me.usrViewCalendar.EntityViewMode = Gallanex.Common.Utilities.GallanexEnumorators.EntityViewMode.Company_Activities Then EditStyle = Gallanex.Common.Classes.Activities.EditStyle.InLine
            ' Managers for the extended-activity and relation custom entities, passed into
            ' NewActivity with the note text.
            Dim CustomEntityManagerExt As Act.Framework.CustomEntities.CustomSubEntityManager( _
                Of Gallanex.Common.Classes.CustomSubEntityGallanex) = Gallanex.Common.Classes.CustomSubEntity.GetEntityManager(Me.HostFramework, Gallanex.Common.Classes.ACTData.GALLANEX_EXTENDED_ACTIVITY)
            Dim CustomEntityManagerRelation As Act.Framework.CustomEntities.CustomSubEntityManager( _
                Of Gallanex.Common.Classes.CustomSubEntityGallanex) = Gallanex.Common.Classes.CustomSubEntity.GetEntityManager(Me.HostFramework, Gallanex.Common.Classes.ACTData.GALLANEX_RELATION_ENTITY_NAME)
            ' The note is deleted only when NewActivity returns an object, so a cancelled or
            ' failed creation keeps the note.
            If Not Gallanex.Common.Classes.Activities.NewActivity(Me.HostApplication, Me.HostFramework, Me.usrViewCalendar.EntityDataMode, NewActivityType, Me.GridEX_PowerNotes.GetRow(rowCurrent).Cells("Note").Value, EditStyle, CustomEntityManagerExt, CustomEntityManagerRelation) Is Nothing Then
                CType(Me.GridEX_PowerNotes.GetRow(rowCurrent).DataRow, System.Data.DataRowView).BeginEdit()
                CType(Me.GridEX_PowerNotes.GetRow(rowCurrent).DataRow, System.Data.DataRowView).Delete()
                usrPowerNotes.oDSPowerNotes.Tables("PowerNotes").AcceptChanges()
            End If
        Catch ex As Exception
            ' Unlike the other menu handlers, this one tells the user about a failure as well as
            ' logging it.
            MessageBox.Show("Error converting note to activity: " & ex.Message)
            Gallanex.Common.Utilities.LogError.Write(ex, "mnuPowerNotesConvert_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Column headers are forced on for the preview and then set back to the state saved in
    ''' IsColumnHeader.
    ''' </summary>
    Private Sub mnuPowerNotesPrint_Click(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuPowerNotesPrint.Click
        Try
            Dim IsColumnHeader As Janus.Windows.GridEX.InheritableBoolean = Janus.Windows.GridEX.InheritableBoolean.False
            IsColumnHeader = Me.GridEX_PowerNotes.ColumnHeaders
            Me.GridEX_PowerNotes.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.True
            Gallanex.Common.GridEx.GridExFunctions.PrintPreview(Me.HostApplication, Me.GridEX_PowerNotes, Me.PreferencesCVP, Me.HostFramework.CurrentDatabase)
            Me.GridEX_PowerNotes.ColumnHeaders = IsColumnHeader
        Catch ex As System.Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "GridExPrintPreview")
        End Try
    End Sub


#End Region

End Class
