' Shows a list of free-form notes in a Janus GridEX grid, backed by a shared DataSet whose
' "PowerNotes" table is read from and written to an XML file named by the calendar preferences.
' The constructor restores the grid layout, or saves one on first run, then binds the grid;
' binding loads the XML into the DataSet only while the grid has no data source. Edits and menu
' commands commit to the table with AcceptChanges and usually call PowerNotesSaveXML, which writes
' the file, rebinds, refetches and saves the layout. Each note's Item number sets its position,
' and its Guid tells rows apart when two rows are swapped.
Imports Gallanex.Common
Imports Act.Framework
Imports Act.Framework.Entities
Imports Gallanex.Common.Classes
Imports Act.Framework.Activities

Public Class usrPowerNotes
    Inherits System.Windows.Forms.UserControl


    ''' <summary>
    ''' Host application and framework, passed on to activity creation, user preferences and print
    ''' preview.
    ''' </summary>
    Friend HostApplication As Act.UI.ActApplication
    Friend HostFramework As Act.Framework.ActFramework

    ''' <summary>
    ''' Calendar view that supplies the edit-form table and the entity view and data modes used when
    ''' converting a note to an activity.
    ''' </summary>
    Private usrViewCalendar As UsrViewCalendar
    ''' <summary>
    ''' Supplies the preference folder and the XML file names for both the notes data and the grid
    ''' layout.
    ''' </summary>
    Friend PreferencesCVP As Classes.Preferences_Calendar

    Private tmpCurrentCursor As System.Windows.Forms.Cursor

    ''' <summary>
    ''' Shared, so every instance of this control reads and writes the same DataSet and the same
    ''' "PowerNotes" table.
    ''' </summary>
    Public Shared oDSPowerNotes As New DataSet

    Public Sub New(ByVal HostApplication As Act.UI.ActApplication, _
                          ByVal HostFramework As Act.Framework.ActFramework, _
                          ByVal usrViewCalendar As UsrViewCalendar, _
                          ByVal PreferencesCVP As Gallanex.Common.Classes.Preferences_Calendar)
        MyBase.New()

        InitializeComponent()

        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.usrViewCalendar = usrViewCalendar
        Me.PreferencesCVP = PreferencesCVP

        Dim strLayoutFilePowerNotes As String = Me.PreferencesCVP.PreferenceFolder & Me.PreferencesCVP.xmlFileNameCurrentLayoutPowerNotes

        ' On first run there is no layout file, so the designer layout is saved to create one, and
        ' any existing columns are marked Bound.
        If Not IO.File.Exists(strLayoutFilePowerNotes) Then
            Common.GridEx.GridExFunctions.GridExSaveLayouts(Me.PreferencesCVP.PreferenceFolder & Me.PreferencesCVP.xmlFileNameCurrentLayoutPowerNotes, Me.GridEX_PowerNotes)
            If Not Me.GridEX_PowerNotes.RootTable Is Nothing Then
                Dim ColX As Janus.Windows.GridEX.GridEXColumn
                For Each ColX In Me.GridEX_PowerNotes.RootTable.Columns
                    ColX.BoundMode = Janus.Windows.GridEX.ColumnBoundMode.Bound
                Next
            End If
        Else
            ' When a layout file exists it is applied before binding, so the columns come from the
            ' saved layout.
            Common.GridEx.GridExFunctions.GridExLoadLayouts(Me.PreferencesCVP.PreferenceFolder & Me.PreferencesCVP.xmlFileNameCurrentLayoutPowerNotes, "", Me.GridEX_PowerNotes, Me.HostFramework)
        End If

        ' Binding comes after the layout is in place; the XML is loaded only when the grid has no
        ' data source yet.
        Me.BindPowerNotes(Me.PreferencesCVP.xmlFileNamePowerNotes)

    End Sub

    ''' <summary>
    ''' A right-click anywhere except the group-by box and the column headers opens the context
    ''' menu. The header menu item's caption is set first so it names the action the toggle will
    ''' take.
    ''' </summary>
    Private Sub GridEX_PowerNotes_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim HitTest As Janus.Windows.GridEX.GridArea
        Try
            If e.Button = MouseButtons.Right Then
                HitTest = Me.GridEX_PowerNotes.HitTest(e.X, e.Y)
                If HitTest <> Janus.Windows.GridEX.GridArea.GroupByBox AndAlso HitTest <> Janus.Windows.GridEX.GridArea.ColumnHeader Then
                    If Me.GridEX_PowerNotes.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.False Then
                        mnuPowerNotesShowColumnHeaders.Text = "Show column headers"
                    Else
                        mnuPowerNotesShowColumnHeaders.Text = "Hide column headers"
                    End If
                    Me.UiContextMenu1.Show(Me)
                End If
            End If
        Catch oEX As System.Exception
            Utilities.LogError.Write(oEX, "GridEX_PowerNotes_MouseDown")
        End Try
    End Sub

    ''' <summary>
    ''' Only a change to the IsCleared column on a record row commits and saves at once. Edits to
    ''' other columns are saved when the grid loses focus.
    ''' </summary>
    Private Sub GridEX_PowerNotes_CellValueChanged(ByVal sender As System.Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs)
        Try
            If Me.GridEX_PowerNotes.GetRow.RowType = Janus.Windows.GridEX.RowType.Record Then
                If e.Column.DataMember.ToString.ToUpper = "ISCLEARED" Then
                    oDSPowerNotes.Tables("PowerNotes").AcceptChanges()
                    Me.PowerNotesSaveXML(Me.PreferencesCVP.xmlFileNamePowerNotes)
                End If
            End If
        Catch oEX As System.Exception
            Utilities.LogError.Write(oEX, "GridEX_PowerNotes_CellValueChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Saving on LostFocus persists note text typed into the grid. The save also rebinds and
    ''' refetches the grid.
    ''' </summary>
    Private Sub GridEX_PowerNotes_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridEX_PowerNotes.LostFocus
        Try
            Me.PowerNotesSaveXML(Me.PreferencesCVP.xmlFileNamePowerNotes)
        Catch oEX As System.Exception
            Utilities.LogError.Write(oEX, "GridEX_PowerNotes_LostFocus")
        End Try
    End Sub

    ''' <summary>
    ''' Appends the new note after the existing ones. With Items 1 and 3 the new row gets Item 4. The
    ''' guid is what the move commands use to tell rows apart.
    ''' </summary>
    Private Sub GridEX_PowerNotes_AddingRecord(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
        Dim intMaxItem As Integer = 0
        ' Compute returns DBNull when the table has no rows, so the first note in an empty list
        ' gets Item 1.
        Dim oMaxItem As Object = oDSPowerNotes.Tables("PowerNotes").Compute("Max(Item)", "")
        If oMaxItem IsNot DBNull.Value Then intMaxItem = CInt(oMaxItem)
        ' sender is the grid, reached late-bound because the parameter is typed Object.
        sender.getrow.datarow.Item("Item") = intMaxItem + 1
        sender.getrow.datarow.Item("guid") = Guid.NewGuid()

    End Sub

    ''' <summary>
    ''' Detaches the grid handlers, loads and binds the data only on the first call, then resets the
    ''' selector column, the format conditions and the column defaults, and reattaches the handlers.
    ''' PowerNotesSaveXML calls this after every save.
    ''' </summary>
    Private Sub BindPowerNotes(ByVal TypesFilename As String)
        Try
            Me.RemoveHandlersPowerNotes()

            If Me.GridEX_PowerNotes.DataSource Is Nothing Then
                PowerNotesLoadXML(Me.PreferencesCVP.xmlFileNamePowerNotes)
                Me.GridEX_PowerNotes.SetDataBinding(oDSPowerNotes, "PowerNotes")
            End If

            ' Do not allow AutoSelect for First Column
            GridEX_PowerNotes.RootTable.Columns(0).ActAsSelector = False
            GridEX_PowerNotes.RootTable.Columns(0).BoundMode = Janus.Windows.GridEX.ColumnBoundMode.Bound
            ' Clearing before adding keeps repeated binds from stacking copies of the cleared-row
            ' format condition.
            Me.GridEX_PowerNotes.RootTable.FormatConditions.Clear()

            Dim ColX As Janus.Windows.GridEX.GridEXColumn
            Dim Expression As String
            ColX = GridEX_PowerNotes.RootTable.Columns("IsCleared")
            ' The user's scheduling preference for clearing activities, with the IsCleared column,
            ' is handed to the shared helper that builds the cleared-row format condition.
            Expression = Me.HostFramework.Preferences.UserPreferences.GetStringValue("Scheduling/ClearingActivities")
            Me.GridEX_PowerNotes.RootTable.FormatConditions.Add(GridEx.GridExFunctions.GridExBaseConCleared(Me.GridEX_PowerNotes, Expression, ColX))

            ' Date.Today is read on each bind, so new rows default to the date of the most recent
            ' bind.
            Me.GridEX_PowerNotes.RootTable.Columns("Date").DefaultValue = Date.Today
            Me.GridEX_PowerNotes.RootTable.Columns("IsCleared").DefaultValue = False

            Me.AddHandlersPowerNotes()

        Catch oEX As System.Exception
            Utilities.LogError.Write(oEX, "BindPowerNotes:SetDataBinding") 'log the error
        End Try
    End Sub

    ''' <summary>
    ''' Fills the shared DataSet from FileName, or builds a table with three sample notes when the
    ''' file is missing. It then makes sure all six columns exist, fills in missing Item and Guid
    ''' values, writes the file with its schema and reads it back.
    ''' </summary>
    Private Sub PowerNotesLoadXML(ByVal FileName As String)
        Try
            ' Any nonzero table count is treated as True, and the table is then looked up by the
            ' name "PowerNotes".
            If oDSPowerNotes.Tables.Count Then
                oDSPowerNotes.Tables("PowerNotes").Rows.Clear()
            End If
            If IO.File.Exists(FileName) Then
                ' ReadXml adds the file's rows to the table already in the DataSet, which is why
                ' the rows were cleared first.
                oDSPowerNotes.ReadXml(FileName)
            Else
                Dim oDS As New DataSet
                Dim oDT As DataTable
                Dim oDR As DataRow
                oDT = New DataTable("PowerNotes")
                Dim Column As DataColumn = oDT.Columns.Add("Guid", Type.GetType("System.Guid"))
                oDT.Columns.Add("IsCleared", Type.GetType("System.Boolean"))
                oDT.Columns.Add("Item", Type.GetType("System.Int32"))
                oDT.Columns.Add("Note", Type.GetType("System.String"))
                oDT.Columns.Add("Date", Type.GetType("System.DateTime"))
                oDT.Columns.Add("Type", Type.GetType("System.String"))

                oDR = oDT.NewRow
                oDR.Item("Guid") = Guid.NewGuid
                oDR.Item("Item") = 1
                oDR.Item("IsCleared") = False
                oDR.Item("Note") = "Power Notes can wrap text onto multiple lines."
                oDT.Rows.Add(oDR)

                oDR = oDT.NewRow
                oDR.Item("Guid") = Guid.NewGuid
                oDR.Item("Item") = 2
                oDR.Item("IsCleared") = False
                oDR.Item("Note") = "Create free-form notes just like the old Side-ACT! program"
                oDT.Rows.Add(oDR)

                oDR = oDT.NewRow
                oDR.Item("Guid") = Guid.NewGuid
                oDR.Item("Item") = 3
                oDR.Item("IsCleared") = True
                oDR.Item("Note") = "Mark items cleared."
                oDT.Rows.Add(oDR)

                oDSPowerNotes.Tables.Add(oDT)
                ' On first run this save re-enters BindPowerNotes while the grid still has no data
                ' source. The file now exists, so the nested load takes the read branch and binds
                ' the grid before this call goes on.
                Me.PowerNotesSaveXML(Me.PreferencesCVP.xmlFileNamePowerNotes)
            End If

            'Failsafe, read existing or create new xml power notes
            If oDSPowerNotes.Tables(0).Columns("Guid") Is Nothing Then
                oDSPowerNotes.Tables(0).Columns.Add("Guid", Type.GetType("System.Guid"))
            End If
            If oDSPowerNotes.Tables(0).Columns("IsCleared") Is Nothing Then
                oDSPowerNotes.Tables(0).Columns.Add("IsCleared", Type.GetType("System.Boolean"))
            End If
            If oDSPowerNotes.Tables(0).Columns("Item") Is Nothing Then
                oDSPowerNotes.Tables(0).Columns.Add("Item", Type.GetType("System.Int32"))
            End If
            If oDSPowerNotes.Tables(0).Columns("Note") Is Nothing Then
                oDSPowerNotes.Tables(0).Columns.Add("Note", Type.GetType("System.String"))
            End If
            If oDSPowerNotes.Tables(0).Columns("Date") Is Nothing Then
                oDSPowerNotes.Tables(0).Columns.Add("Date", Type.GetType("System.DateTime"))
            End If
            If oDSPowerNotes.Tables(0).Columns("Type") Is Nothing Then
                oDSPowerNotes.Tables(0).Columns.Add("Type", Type.GetType("System.String"))
            End If

            Dim oRow As DataRow
            ' counter follows row position, counting rows that already have an Item. With rows
            ' holding Items 5, empty and empty, the empty rows get 2 and 3.
            Dim counter As Integer = 1
            For Each oRow In oDSPowerNotes.Tables(0).Rows
                If oRow.Item("Item") Is DBNull.Value Then
                    oRow.Item("Item") = counter
                End If
                counter += 1
                If oRow.Item("guid") Is DBNull.Value Then
                    oRow.Item("guid") = Guid.NewGuid
                End If
            Next

            ' Writing with the schema keeps the Guid, Boolean, Int32 and DateTime column types
            ' when the file is read back.
            oDSPowerNotes.WriteXml(FileName, XmlWriteMode.WriteSchema)

            ' Clearing and rereading leaves the in-memory rows exactly as they were written to the
            ' file.
            If oDSPowerNotes.Tables("PowerNotes") IsNot Nothing Then
                oDSPowerNotes.Tables("PowerNotes").Rows.Clear()
            End If

            oDSPowerNotes.ReadXml(FileName)

        Catch oEX As System.Exception
            'log the error
            Utilities.LogError.Write(oEX, "PowerNotesLoadXML") 'log the error
        End Try

    End Sub

    ''' <summary>
    ''' Writes the DataSet, then rebinds, refetches, refreshes and saves the grid layout. The two
    ''' steps have separate Try blocks, so the grid is still refreshed when the write fails.
    ''' </summary>
    Private Sub PowerNotesSaveXML(ByVal FileName As String)
        Try
            oDSPowerNotes.WriteXml(FileName, XmlWriteMode.WriteSchema)
        Catch oEX As System.Exception
            'log the error
            Utilities.LogError.Write(oEX, "PowerNotesSaveXML") 'log the error
        End Try

        Try
            Me.BindPowerNotes(Me.PreferencesCVP.xmlFileNamePowerNotes)
            Me.GridEX_PowerNotes.Refetch()
            Me.GridEX_PowerNotes.Refresh()
            Common.GridEx.GridExFunctions.GridExSaveLayouts(Me.PreferencesCVP.PreferenceFolder & Me.PreferencesCVP.xmlFileNameCurrentLayoutPowerNotes, Me.GridEX_PowerNotes)
        Catch oEX As System.Exception
            'log the error
            Utilities.LogError.Write(oEX, "PowerNotesSaveXML:GridExSaveLayouts") 'log the error
        End Try

    End Sub

    ''' <summary>
    ''' The grid events are attached in code rather than with Handles, so BindPowerNotes can detach
    ''' them while the binding changes.
    ''' </summary>
    Friend Sub AddHandlersPowerNotes()
        AddHandler Me.GridEX_PowerNotes.CellValueChanged, New Janus.Windows.GridEX.ColumnActionEventHandler(AddressOf GridEX_PowerNotes_CellValueChanged)
        AddHandler Me.GridEX_PowerNotes.MouseDown, New MouseEventHandler(AddressOf GridEX_PowerNotes_MouseDown)
        AddHandler Me.GridEX_PowerNotes.CellValueChanged, New Janus.Windows.GridEX.ColumnActionEventHandler(AddressOf GridEX_PowerNotes_CellValueChanged)
        AddHandler Me.GridEX_PowerNotes.AddingRecord, New System.ComponentModel.CancelEventHandler(AddressOf GridEX_PowerNotes_AddingRecord)
    End Sub

    ''' <summary>
    ''' RemoveHandler with a new delegate to the same method removes the matching subscription.
    ''' Removing a handler that is not attached does nothing.
    ''' </summary>
    Friend Sub RemoveHandlersPowerNotes()
        RemoveHandler Me.GridEX_PowerNotes.CellValueChanged, New Janus.Windows.GridEX.ColumnActionEventHandler(AddressOf GridEX_PowerNotes_CellValueChanged)
        RemoveHandler Me.GridEX_PowerNotes.MouseDown, New MouseEventHandler(AddressOf GridEX_PowerNotes_MouseDown)
        RemoveHandler Me.GridEX_PowerNotes.CellValueChanged, New Janus.Windows.GridEX.ColumnActionEventHandler(AddressOf GridEX_PowerNotes_CellValueChanged)
        RemoveHandler Me.GridEX_PowerNotes.AddingRecord, New System.ComponentModel.CancelEventHandler(AddressOf GridEX_PowerNotes_AddingRecord)
    End Sub

    ''' <summary>
    ''' Flips the column headers between shown and hidden. The right-click handler sets this item's
    ''' caption to match.
    ''' </summary>
    Private Sub mnuPowerNotesShowColumnHeaders_Click(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuPowerNotesShowColumnHeaders.Click
        Try
            If Me.GridEX_PowerNotes.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.False Then
                Me.GridEX_PowerNotes.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.True
            Else
                Me.GridEX_PowerNotes.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.False
            End If
        Catch oEx As System.Exception
        End Try
    End Sub

    ''' <summary>
    ''' Moves the grid to its new-record row. The AddingRecord handler assigns Item and Guid when
    ''' that row is added.
    ''' </summary>
    Private Sub mnuPowerNotesAdd_Click(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuPowerNotesAdd.Click
        Try
            Me.GridEX_PowerNotes.MoveToNewRecord()
            Me.GridEX_PowerNotes.Focus()
        Catch oEX As System.Exception
            'do nothing
        End Try
    End Sub

    ''' <summary>
    ''' Swaps the current note with the one above it. With Items 1, 2 and 3 and the third selected,
    ''' it becomes 2 and the other row with Item 2 becomes 3. At Item 1 the target is 0, so nothing
    ''' changes.
    ''' </summary>
    Private Sub mnuPowerNotesMoveUp_Click(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuPowerNotesMoveUp.Click
        Try
            Dim guidItemRepositioned As Guid = GridEX_PowerNotes.GetRow().DataRow.item("guid")
            Dim intItem As Int32
            Dim oDR As DataRow

            intItem = GridEX_PowerNotes.GetRow().DataRow.item("Item") - 1
            If intItem > 0 Then
                GridEX_PowerNotes.GetRow().DataRow.item("Item") = intItem
                ' Changes are committed before the loop, so the match below sees the new Item on
                ' the moved row as well as on the row it displaced.
                Me.oDSPowerNotes.Tables("PowerNotes").AcceptChanges()
                For Each oDR In Me.oDSPowerNotes.Tables(0).Rows
                    ' The moved row now shares the target Item, so the Guid comparison excludes
                    ' it. Exit For renumbers only the first other row found.
                    If oDR.Item("Item") = intItem And oDR.Item("guid").ToString <> guidItemRepositioned.ToString Then
                        oDR.Item("Item") = oDR.Item("Item") + 1
                        Exit For
                    End If
                Next
                PowerNotesSaveXML(Me.PreferencesCVP.xmlFileNamePowerNotes)
            End If
        Catch oEX As System.Exception
            'do nothing
        End Try
    End Sub

    ''' <summary>
    ''' Swaps the current note with the one below it. The upper bound is the row count, so it
    ''' matches the last position only while Items run from 1 to n without gaps. With three rows,
    ''' Item 3 would become 4 and is left alone.
    ''' </summary>
    Private Sub mnuPowerNotesMoveDown_Click(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuPowerNotesMoveDown.Click
        Try
            Dim guidItemRepositioned As Guid = GridEX_PowerNotes.GetRow().DataRow.item("guid")
            Dim intItem As Int32
            Dim oDR As DataRow

            intItem = GridEX_PowerNotes.GetRow().DataRow.item("Item") + 1
            If intItem <= Me.oDSPowerNotes.Tables(0).Rows.Count Then
                GridEX_PowerNotes.GetRow().DataRow.item("Item") = intItem
                Me.oDSPowerNotes.Tables("PowerNotes").AcceptChanges()
                For Each oDR In Me.oDSPowerNotes.Tables(0).Rows
                    ' As in move up, the Guid comparison skips the moved row, and only the first
                    ' other row holding the target Item is shifted back by one.
                    If oDR.Item("Item") = intItem And oDR.Item("guid").ToString <> guidItemRepositioned.ToString Then
                        oDR.Item("Item") = oDR.Item("Item") - 1
                        Exit For
                    End If
                Next
                PowerNotesSaveXML(Me.PreferencesCVP.xmlFileNamePowerNotes)
            End If
        Catch oEX As System.Exception
            'do nothing
        End Try
    End Sub

    ''' <summary>
    ''' Toggles IsCleared on the current row, commits, and saves, which also rebinds the grid.
    ''' </summary>
    Private Sub mnuPowerNotesMarkCompleted_Click(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuPowerNotesMarkCompleted.Click
        Try
            GridEX_PowerNotes.GetRow().DataRow.item("isCleared") = Not GridEX_PowerNotes.GetRow().DataRow.item("isCleared")
            Me.oDSPowerNotes.Tables("PowerNotes").AcceptChanges()
            PowerNotesSaveXML(Me.PreferencesCVP.xmlFileNamePowerNotes)
        Catch oEX As System.Exception
            'do nothing
        End Try
    End Sub

    ''' <summary>
    ''' Asks for confirmation with No as the default button, then deletes every selected row and
    ''' commits each deletion in turn. No save is made here; the file changes on the next
    ''' PowerNotesSaveXML call, such as on LostFocus.
    ''' </summary>
    Private Sub mnuPowerNotesRemove_Click(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuPowerNotesRemove.Click
        Try
            If MessageBox.Show("Are you sure you want to remove this note?", "Gallanex.Views.Calendar", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                Me.oDSPowerNotes.Tables("PowerNotes").AcceptChanges()
                Dim item As Janus.Windows.GridEX.GridEXSelectedItem
                For Each item In GridEX_PowerNotes.SelectedItems
                    CType(item.GetRow.DataRow, DataRowView).BeginEdit()
                    CType(item.GetRow.DataRow, DataRowView).Delete()
                    Me.oDSPowerNotes.Tables("PowerNotes").AcceptChanges()
                Next
            End If
        Catch oEX As System.Exception
            'do nothing
        End Try

    End Sub

    ''' <summary>
    ''' Turns the current note into a new activity of type 2, with the note text passed as an
    ''' argument to NewActivity. The note row is deleted only when NewActivity returns an object;
    ''' Nothing leaves the note in place.
    ''' </summary>
    Private Sub mnuPowerNotesConvert_Click(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuPowerNotesConvert.Click
        Dim actSubject As Act.Framework.Activities.ActivityType
        Dim tEditStyle As Classes.Activities.EditStyle
        Try
            Me.oDSPowerNotes.Tables("PowerNotes").AcceptChanges()
            ' The row index is captured before the activity is created, so the same row's text is
            ' read and the same row is deleted afterwards.
            Dim x As Integer = Me.GridEX_PowerNotes.Row

            actSubject = HostFramework.Activities.GetActivityType(2)
            If actSubject Is Nothing Then
                actSubject = HostFramework.Activities.GetActivityType(2)
            End If
            tEditStyle = Classes.Activities.GetEditStyle(Me.usrViewCalendar.odsTypesEditForms, actSubject.Name)
            ' Holding Ctrl and Alt at the click forces the Classic edit style.
            If My.Computer.Keyboard.CtrlKeyDown And My.Computer.Keyboard.AltKeyDown Then
                tEditStyle = Classes.Activities.EditStyle.Classic
            End If
            ' This check runs after the keyboard override, so in the My_Lists and
            ' My_LibraryRecords view modes AddNewSlim wins even with Ctrl and Alt held.
            If Me.usrViewCalendar.EntityViewMode = Utilities.GallanexEnumorators.EntityViewMode.My_Lists Or usrViewCalendar.EntityViewMode = Utilities.GallanexEnumorators.EntityViewMode.My_LibraryRecords Then
                tEditStyle = Classes.Activities.EditStyle.AddNewSlim
            End If

            Dim managerFieldX As Act.Framework.CustomEntities.CustomSubEntityManager(Of Classes.CustomSubEntityGallanex)
            Dim managerFieldR As Act.Framework.CustomEntities.CustomSubEntityManager(Of Classes.CustomSubEntityGallanex)

            ' Managers for the extended-activity and relation custom sub-entities, passed through
            ' to NewActivity.
            managerFieldX = Classes.CustomSubEntity.GetEntityManager(Me.HostFramework, Classes.ACTData.GALLANEX_EXTENDED_ACTIVITY)
            managerFieldR = Classes.CustomSubEntity.GetEntityManager(Me.HostFramework, Classes.ACTData.GALLANEX_RELATION_ENTITY_NAME)

            If Not Classes.Activities.NewActivity(Me.HostApplication, HostFramework, Me.usrViewCalendar.EntityDataMode, actSubject, CStr(Me.GridEX_PowerNotes.GetRow(x).Cells("Note").Value), tEditStyle, managerFieldX, managerFieldR) Is Nothing Then
                CType(Me.GridEX_PowerNotes.GetRow(x).DataRow, DataRowView).BeginEdit()
                CType(Me.GridEX_PowerNotes.GetRow(x).DataRow, DataRowView).Delete()
                Me.oDSPowerNotes.Tables("PowerNotes").AcceptChanges()
            End If
        Catch oEx As System.Exception
            ' Unlike the other menu handlers, a failure here is both shown to the user and logged.
            MessageBox.Show("Error converting note to activity: " & oEx.Message)
            Utilities.LogError.Write(oEx, "mnuPowerNotesConvert_Click")
        End Try
    End Sub

    Private Sub mnuPowerNotesPrint_Click(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuPowerNotesPrint.Click
        Try

            ' The current header state is saved, headers are forced on for the print preview, and
            ' the saved state is restored afterwards.
            Dim ColumnHeaderState As Janus.Windows.GridEX.InheritableBoolean = Janus.Windows.GridEX.InheritableBoolean.False
            ColumnHeaderState = Me.GridEX_PowerNotes.ColumnHeaders
            Me.GridEX_PowerNotes.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.True
            GridEx.GridExFunctions.PrintPreview(HostApplication, Me.GridEX_PowerNotes, Me.PreferencesCVP, Me.HostFramework.CurrentDatabase)
            Me.GridEX_PowerNotes.ColumnHeaders = ColumnHeaderState
        Catch oEX As System.Exception
            'log the error
            Utilities.LogError.Write(oEX, "GridExPrintPreview") 'log the error
        End Try
    End Sub


End Class
