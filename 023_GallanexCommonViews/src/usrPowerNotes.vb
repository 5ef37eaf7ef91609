' Shows the user's free-form notes in a Janus GridEX and keeps them in an XML file named by the
' calendar preferences, with a context menu to add, reorder, clear, remove, print or convert notes
' into activities. The constructor restores or creates the saved grid layout and then calls
' BindPowerNotes, which loads the file into the shared dataset through PowerNotesLoadXML and binds
' the grid to its PowerNotes table. Most edits end in PowerNotesSaveXML, which writes the dataset,
' runs BindPowerNotes again and saves the layout. Edits, row additions and right-clicks are
' handled by runtime handlers that BindPowerNotes detaches and reattaches around its setup.
Imports Act.UI
Imports Act.Framework
Imports Act.Framework.Activities

Imports Gallanex.Common.Classes
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.Utilities

Public Class usrPowerNotes

#Region " Class Variables "
  ''' <summary>
  ''' Shared, so every instance of this control reads and writes the same dataset; the code expects
  ''' it to hold one table named PowerNotes.
  ''' </summary>
  Public Shared oDSPowerNotes As New DataSet
  Private ApplicationMode As GallanexEnumorators.ApplicationMode
  Friend HostApplication As ActApplication
  Friend HostFramework As ActFramework
  Private oUsrViewCalendar As UsrViewCalendar
  ''' <summary>
  ''' Supplies the preference folder and the file names for both the notes XML and the saved grid
  ''' layout.
  ''' </summary>
  Friend PreferencesCVP As Preferences_Calendar
#End Region

#Region " New "
  ''' <summary>
  ''' The host objects are stored before any grid work because the layout helpers and BindPowerNotes
  ''' read them.
  ''' </summary>
  Public Sub New(ByVal HostApplication As ActApplication, _
                 ByVal HostFramework As ActFramework, _
                 ByVal usrViewCalendar As UsrViewCalendar, _
                 ByVal PreferencesCVP As Preferences_Calendar, _
                 ByVal ApplicationMode As GallanexEnumorators.ApplicationMode)

    ' This call is required by the Windows Form Designer.
    InitializeComponent()

    Me.HostApplication = HostApplication
    Me.HostFramework = HostFramework
    Me.oUsrViewCalendar = usrViewCalendar
    Me.PreferencesCVP = PreferencesCVP
    Me.ApplicationMode = ApplicationMode

    'if the layout file is not present, save a new one.
    If Not System.IO.File.Exists(Me.PreferencesCVP.PreferenceFolder & Me.PreferencesCVP.xmlFileNameCurrentLayoutPowerNotes) Then
      ' With no layout file, the grid's current layout is written first, so later runs take the
      ' load branch below.
      GridExSaveLayouts(Me.PreferencesCVP.PreferenceFolder & Me.PreferencesCVP.xmlFileNameCurrentLayoutPowerNotes, GridEX_PowerNotes, ApplicationMode)
      If Not GridEX_PowerNotes.RootTable Is Nothing Then
        With GridEX_PowerNotes.RootTable
          For Each oColumn As Janus.Windows.GridEX.GridEXColumn In .Columns
            ' Marks every designer column as Bound so the columns attach to the dataset's fields
            ' once the grid is bound.
            oColumn.BoundMode = Janus.Windows.GridEX.ColumnBoundMode.Bound
          Next
        End With
      End If
    Else
      GridExLoadLayouts(Me.PreferencesCVP.PreferenceFolder & Me.PreferencesCVP.xmlFileNameCurrentLayoutPowerNotes, "", GridEX_PowerNotes, Me.HostFramework)
    End If

    'bind the powernotes grid to the current power notes file
    BindPowerNotes(Me.PreferencesCVP.xmlFileNamePowerNotes)

  End Sub
#End Region

#Region " Cursor Handling "
  Private tmpCurrentCursor As Cursor
#End Region

#Region " Grid Events "
  ''' <summary>
  ''' Right-clicking anywhere but the group-by box or the total row opens the context menu. The
  ''' header item's caption is set first, so it names the opposite of the current header state.
  ''' </summary>
  Private Sub GridEX_PowerNotes_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
    Try
      'if we right-mouse-click show
      If e.Button = MouseButtons.Right Then
        Select Case GridEX_PowerNotes.HitTest(e.X, e.Y)
          Case Janus.Windows.GridEX.GridArea.GroupByBox, Janus.Windows.GridEX.GridArea.TotalRow
          Case Else
            If GridEX_PowerNotes.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.False Then
              mnuPowerNotesShowColumnHeaders.Text = "Show column headers"
            Else
              mnuPowerNotesShowColumnHeaders.Text = "Hide column headers"
            End If
            Me.UiContextMenu1.Show(Me)
        End Select
      End If
    Catch ex As Exception
      LogError.Write(ex, "GridEX_PowerNotes_MouseDown")
    End Try
  End Sub
  ''' <summary>
  ''' Only a change to IsCleared on a data record is saved at once; edits to other columns are
  ''' written when the grid loses focus.
  ''' </summary>
  Private Sub GridEX_PowerNotes_CellValueChanged(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs)
    Try
      If GridEX_PowerNotes.GetRow.RowType = Janus.Windows.GridEX.RowType.Record Then
        If e.Column.DataMember.ToString.ToUpper = "ISCLEARED" Then
          ' AcceptChanges commits the edit before the write, so the XML holds current values
          ' without pending-change state.
          oDSPowerNotes.Tables("PowerNotes").AcceptChanges()
          PowerNotesSaveXML(Me.PreferencesCVP.xmlFileNamePowerNotes)
        End If
      End If
    Catch ex As Exception
      LogError.Write(ex, "GridEX_PowerNotes_CellValueChanged")
    End Try
  End Sub

  ''' <summary>
  ''' Saves on every focus loss, which also rebinds the grid and rewrites the layout file.
  ''' </summary>
  Private Sub GridEX_PowerNotes_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridEX_PowerNotes.LostFocus
    Try
      PowerNotesSaveXML(Me.PreferencesCVP.xmlFileNamePowerNotes)
    Catch ex As Exception
      LogError.Write(ex, "GridEX_PowerNotes_LostFocus")
    End Try
  End Sub

  ''' <summary>
  ''' Compute returns DBNull when the table has no rows, so the first note gets Item 1. With Items
  ''' 1, 2 and 5 the new note gets 6.
  ''' </summary>
  Private Sub GridEX_PowerNotes_AddingRecord(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
    ' The new note is numbered one past the highest Item so it sorts after the existing notes, and
    ' it gets its own Guid for the move commands.
    Dim intMaxItem As Integer = 0
    Dim oMaxItem As Object = oDSPowerNotes.Tables("PowerNotes").Compute("Max(Item)", "")
    If oMaxItem IsNot DBNull.Value Then intMaxItem = CInt(oMaxItem)
    GridEX_PowerNotes.GetRow.DataRow.Item("Item") = intMaxItem + 1
    GridEX_PowerNotes.GetRow.DataRow.Item("guid") = System.Guid.NewGuid
  End Sub
#End Region

#Region " Form Specific "
  ''' <summary>
  ''' The grid is bound only while it has no data source. Later calls, one per save, just reapply
  ''' the column settings and the cleared-row format condition. Handlers are detached during the
  ''' work so the setup does not fire edit or add events.
  ''' </summary>
  Private Sub BindPowerNotes(ByVal TypesFilename As String)
    Try
      'Remove bound handlers from grid so they dont get inadvertantly called
      RemoveHandlersPowerNotes()

      If GridEX_PowerNotes.DataSource Is Nothing Then
        'load power notes - running this will disconnect a grid from the underlying dataset
        PowerNotesLoadXML(Me.PreferencesCVP.xmlFileNamePowerNotes)
        GridEX_PowerNotes.SetDataBinding(oDSPowerNotes, "PowerNotes")
      End If

      ' Column 0 must not act as a row selector and must stay bound to its field.
      GridEX_PowerNotes.RootTable.Columns(0).ActAsSelector = False
      GridEX_PowerNotes.RootTable.Columns(0).BoundMode = Janus.Windows.GridEX.ColumnBoundMode.Bound

      With GridEX_PowerNotes.RootTable
        .FormatConditions.Clear()
        ' Rebuilt on each call, and Clear runs first, so the cleared-row format condition is never
        ' added twice. It uses the user's clearing-activities preference.
        .FormatConditions.Add(GridExBaseConCleared(GridEX_PowerNotes, HostFramework.Preferences.UserPreferences.GetStringValue("Scheduling/ClearingActivities"), .Columns("IsCleared")))
        ' New rows start dated today and not cleared; the AddingRecord handler fills in Item and
        ' guid.
        .Columns("Date").DefaultValue = Today.Date
        .Columns("IsCleared").DefaultValue = False
      End With
      'Add Handlers 
      AddHandlersPowerNotes()
    Catch ex As Exception
      LogError.Write(ex, "BindPowerNotes:SetDataBinding")
    End Try
  End Sub

  ''' <summary>
  ''' Rows already in the shared table are cleared first, so ReadXml does not append duplicates.
  ''' </summary>
  Private Sub PowerNotesLoadXML(ByVal FileName As String)
    Try
      Dim i As Integer
      If oDSPowerNotes.Tables.Count <> 0 Then
        oDSPowerNotes.Tables("PowerNotes").Rows.Clear()
      End If
      If System.IO.File.Exists(FileName) Then
        oDSPowerNotes.ReadXml(FileName)
      Else
        ' With no file, the user is told, and a PowerNotes table with the six expected columns and
        ' three sample notes is built and saved. That save runs BindPowerNotes while the grid is
        ' still unbound, so the new file is loaded and bound once before this method continues.
        MessageBox.Show("Could not find file named: " & ControlChars.Cr & ControlChars.Cr & FileName, "Impact", MessageBoxButtons.OK)
        With oDSPowerNotes
          Dim oDTPowerNotes As New DataTable("PowerNotes")
          Dim oDCGuid As DataColumn = oDTPowerNotes.Columns.Add("Guid", Type.GetType("System.Guid"))
          oDTPowerNotes.Columns.Add("IsCleared", Type.GetType("System.Boolean"))
          oDTPowerNotes.Columns.Add("Item", Type.GetType("System.Int32"))
          oDTPowerNotes.Columns.Add("Note", Type.GetType("System.String"))
          oDTPowerNotes.Columns.Add("Date", Type.GetType("System.DateTime"))
          oDTPowerNotes.Columns.Add("Type", Type.GetType("System.String"))


          Dim oDRPowerNotes As DataRow = oDTPowerNotes.NewRow
          oDRPowerNotes("Guid") = System.Guid.NewGuid()
          oDRPowerNotes("Item") = 1
          oDRPowerNotes("IsCleared") = False
          oDRPowerNotes("Note") = "Power Notes can wrap text onto multiple lines."
          oDTPowerNotes.Rows.Add(oDRPowerNotes)

          oDRPowerNotes = oDTPowerNotes.NewRow
          oDRPowerNotes("Guid") = System.Guid.NewGuid()
          oDRPowerNotes("Item") = 2
          oDRPowerNotes("IsCleared") = False
          oDRPowerNotes("Note") = "Create free-form notes just like the old Side-ACT! program"
          oDTPowerNotes.Rows.Add(oDRPowerNotes)

          oDRPowerNotes = oDTPowerNotes.NewRow
          oDRPowerNotes("Guid") = System.Guid.NewGuid()
          oDRPowerNotes("Item") = 3
          oDRPowerNotes("IsCleared") = True
          oDRPowerNotes("Note") = "Mark items cleared."
          oDTPowerNotes.Rows.Add(oDRPowerNotes)

          .Tables.Add(oDTPowerNotes)
        End With
        PowerNotesSaveXML(Me.PreferencesCVP.xmlFileNamePowerNotes)
      End If

      'Handle changes to the XML file format due to product enhancements.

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

      ' i counts every row from 1, so a missing Item takes the row's position. If rows 1 and 3
      ' lack an Item, they get 1 and 3.
      i = 1
      For Each oDR As DataRow In oDSPowerNotes.Tables(0).Rows
        If oDR("Item") Is DBNull.Value Then
          oDR("Item") = i
        End If
        i = (i + 1)

        ' Each row needs a guid because the move commands use it to tell the moved row apart from
        ' the one it swaps with.
        If oDR("guid") Is DBNull.Value Then
          oDR("guid") = Guid.NewGuid
        End If
      Next
      'Save the entire dataset to the file on disk
      oDSPowerNotes.WriteXml(FileName, XmlWriteMode.WriteSchema)

      'clean up
      If oDSPowerNotes.Tables("PowerNotes") IsNot Nothing Then
        oDSPowerNotes.Tables("PowerNotes").Rows.Clear()
      End If

      'refresh
      oDSPowerNotes.ReadXml(FileName)

    Catch ex As Exception
      LogError.Write(ex, "PowerNotesLoadXML")
    End Try
  End Sub

  ''' <summary>
  ''' Every save also rebinds the grid and rewrites the layout file. If writing the notes fails, the
  ''' user sees a message and the rebind and layout save still run.
  ''' </summary>
  Private Sub PowerNotesSaveXML(ByVal FileName As String)

    Try
      ' WriteSchema stores the column types, so Guid, Boolean, Int32 and DateTime values read back
      ' typed.
      oDSPowerNotes.WriteXml(FileName, XmlWriteMode.WriteSchema)
    Catch ex As Exception
      MessageBox.Show("Error saving PowerNotesSaveXML: " & ex.Message)
      LogError.Write(ex, "PowerNotesSaveXML")
    End Try

    Try
      BindPowerNotes(Me.PreferencesCVP.xmlFileNamePowerNotes)
      GridEX_PowerNotes.Refetch()
      GridEX_PowerNotes.Refresh()
      GridExSaveLayouts(Me.PreferencesCVP.PreferenceFolder & Me.PreferencesCVP.xmlFileNameCurrentLayoutPowerNotes, GridEX_PowerNotes, ApplicationMode)
    Catch ex As Exception
      LogError.Write(ex, "PowerNotesSaveXML:GridExSaveLayouts")
    End Try
  End Sub

  ''' <summary>
  ''' These handlers are wired at runtime so BindPowerNotes can detach them. LostFocus and the menu
  ''' commands use Handles clauses and stay attached.
  ''' </summary>
  Friend Sub AddHandlersPowerNotes()
    AddHandler Me.GridEX_PowerNotes.CellValueChanged, AddressOf GridEX_PowerNotes_CellValueChanged
    AddHandler Me.GridEX_PowerNotes.MouseDown, AddressOf GridEX_PowerNotes_MouseDown
    AddHandler Me.GridEX_PowerNotes.CellValueChanged, AddressOf GridEX_PowerNotes_CellValueChanged
    AddHandler Me.GridEX_PowerNotes.AddingRecord, AddressOf GridEX_PowerNotes_AddingRecord
  End Sub
  Friend Sub RemoveHandlersPowerNotes()
    RemoveHandler Me.GridEX_PowerNotes.CellValueChanged, AddressOf GridEX_PowerNotes_CellValueChanged
    RemoveHandler Me.GridEX_PowerNotes.MouseDown, AddressOf GridEX_PowerNotes_MouseDown
    RemoveHandler Me.GridEX_PowerNotes.CellValueChanged, AddressOf GridEX_PowerNotes_CellValueChanged
    RemoveHandler Me.GridEX_PowerNotes.AddingRecord, AddressOf GridEX_PowerNotes_AddingRecord
  End Sub
#End Region

#Region " Power Notes Commands "
  ''' <summary>
  ''' Errors are ignored; the change affects only the current display, and the context menu caption
  ''' is reset on the next right-click.
  ''' </summary>
  Private Sub mnuPowerNotesShowColumnHeaders_Click(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuPowerNotesShowColumnHeaders.Click
    Try
      If GridEX_PowerNotes.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.False Then
        GridEX_PowerNotes.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.True
      Else
        GridEX_PowerNotes.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.False
      End If
    Catch ex As Exception

    End Try
  End Sub

  ''' <summary>
  ''' Moving to the new-record row and then focusing the grid starts the new entry where the user
  ''' can see it. The AddingRecord handler numbers it when it is committed.
  ''' </summary>
  Private Sub mnuPowerNotesAdd_Click(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuPowerNotesAdd.Click
    Try
      'changes the order of focus to the grid so the new item is visably added to the list
      GridEX_PowerNotes.MoveToNewRecord()
      GridEX_PowerNotes.Focus()
    Catch ex As Exception
    End Try
  End Sub

  ''' <summary>
  ''' Swaps the current note with the note one place above. Moving Item 3 up gives it 2, and the
  ''' first other row holding 2 gets 3. Item 1 cannot move up, and only the first matching row is
  ''' bumped.
  ''' </summary>
  Private Sub mnuPowerNotesMoveUp_Click(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuPowerNotesMoveUp.Click
    Try

      Dim dg As Guid = CType(GridEX_PowerNotes.GetRow.DataRow.item("guid"), Guid)
      Dim dl As Integer = CType(GridEX_PowerNotes.GetRow.DataRow.item("Item") - 1, Integer)

      If dl > 0 Then
        GridEX_PowerNotes.GetRow.DataRow.item("Item") = dl
        ' The change is committed before the loop, so the moved row already holds dl. The guid
        ' test keeps the loop from bumping that same row.
        oDSPowerNotes.Tables("PowerNotes").AcceptChanges()
        For Each oDR As DataRow In oDSPowerNotes.Tables(0).Rows
          If CType(oDR("Item"), Integer) = dl And oDR("guid").ToString <> dg.ToString Then
            oDR("Item") = CType(oDR("Item"), Integer) + 1
            Exit For
          End If
        Next

        PowerNotesSaveXML(Me.PreferencesCVP.xmlFileNamePowerNotes)
      End If

    Catch ex As Exception

    End Try
  End Sub

  ''' <summary>
  ''' Swaps with the note one place below. The upper limit is the row count, so Items are taken to
  ''' run from 1 to N. With five rows, Item 5 gives 6 and nothing moves.
  ''' </summary>
  Private Sub mnuPowerNotesMoveDown_Click(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuPowerNotesMoveDown.Click
    Try

      Dim dg As Guid = CType(GridEX_PowerNotes.GetRow.DataRow.item("guid"), Guid)
      Dim dl As Integer = CType(GridEX_PowerNotes.GetRow.DataRow.item("Item") + 1, Integer)

      If dl <= oDSPowerNotes.Tables(0).Rows.Count Then
        GridEX_PowerNotes.GetRow.DataRow.item("Item") = dl
        oDSPowerNotes.Tables("PowerNotes").AcceptChanges()
        For Each oDR As DataRow In oDSPowerNotes.Tables(0).Rows
          If oDR("Item") = dl And oDR("guid").ToString <> dg.ToString Then
            oDR("Item") = oDR("Item") - 1
            Exit For
          End If
        Next
        PowerNotesSaveXML(Me.PreferencesCVP.xmlFileNamePowerNotes)
      End If

    Catch ex As Exception

    End Try
  End Sub

  ''' <summary>
  ''' Toggles the cleared flag and saves. A row whose isCleared is null cannot be negated; the
  ''' exception is dropped by the empty Catch and nothing is saved.
  ''' </summary>
  Private Sub mnuPowerNotesMarkCompleted_Click(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuPowerNotesMarkCompleted.Click
    Try
      GridEX_PowerNotes.GetRow.DataRow.item("isCleared") = Not GridEX_PowerNotes.GetRow.DataRow.item("isCleared")
      oDSPowerNotes.Tables("PowerNotes").AcceptChanges()
      PowerNotesSaveXML(Me.PreferencesCVP.xmlFileNamePowerNotes)
    Catch ex As Exception

    End Try
  End Sub

  ''' <summary>
  ''' The confirmation defaults to No. Each selected row is deleted through its DataRowView and
  ''' committed at once, so it leaves the table. The file is rewritten on the next save, such as
  ''' when the grid loses focus.
  ''' </summary>
  Private Sub mnuPowerNotesRemove_Click(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuPowerNotesRemove.Click
    Try
      Dim oResult As DialogResult = MessageBox.Show("Are you sure you want to remove this note?", "Gallanex.Views.Calendar", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
      If oResult = Windows.Forms.DialogResult.Yes Then
        oDSPowerNotes.Tables("PowerNotes").AcceptChanges()
        For Each myItem As Janus.Windows.GridEX.GridEXSelectedItem In GridEX_PowerNotes.SelectedItems
          CType(myItem.GetRow.DataRow, DataRowView).BeginEdit()
          CType(myItem.GetRow.DataRow, DataRowView).Delete()
          oDSPowerNotes.Tables("PowerNotes").AcceptChanges()
        Next
      End If
    Catch ex As Exception

    End Try
  End Sub

  ''' <summary>
  ''' Turns the current note into an activity and removes the note only if NewActivity returns an
  ''' object. The row index is captured first so the note text and the deletion target the same row.
  ''' </summary>
  Private Sub mnuPowerNotesConvert_Click(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuPowerNotesConvert.Click
    Try
      oDSPowerNotes.Tables("PowerNotes").AcceptChanges()
      Dim r As Integer = GridEX_PowerNotes.Row
      Dim t As ActivityType = HostFramework.Activities.GetActivityType(2)
      If t Is Nothing Then
        t = HostFramework.Activities.GetActivityType(2)
      End If
      ' The edit style comes from the calendar's edit-form settings for this activity type's name.
      ' Holding Ctrl+Alt forces the default style.
      Dim newmode As Classes.Activities.EditStyle = Classes.Activities.GetEditStyle(oUsrViewCalendar.odsTypesEditForms, t.Name)
      If My.Computer.Keyboard.CtrlKeyDown And My.Computer.Keyboard.AltKeyDown Then
        newmode = Classes.Activities.EditStyle.stdefault
      End If

      ' Checked after the Ctrl+Alt override, so a calendar already in a new-activity or new-note
      ' mode always opens the activity modally.
      If oUsrViewCalendar.EntityViewMode = GallanexEnumorators.EntityViewMode.ActivityActivityNew Or oUsrViewCalendar.EntityViewMode = GallanexEnumorators.EntityViewMode.ActivityNoteNew Then
        newmode = Classes.Activities.EditStyle.stmodal
      End If

      ' Managers for the extended-activity and relation custom sub-entities are passed to
      ' NewActivity along with the note text as the activity's content.
      Dim eManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of Gallanex.Common.Classes.CustomSubEntityGallanex) = Gallanex.Common.Classes.CustomSubEntity.GetEntityManager(Me.HostFramework, Gallanex.Common.Classes.ACTData.GALLANEX_EXTENDED_ACTIVITY)
      Dim rManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of Gallanex.Common.Classes.CustomSubEntityGallanex) = Gallanex.Common.Classes.CustomSubEntity.GetEntityManager(Me.HostFramework, Gallanex.Common.Classes.ACTData.GALLANEX_RELATION_ENTITY_NAME)

      If Gallanex.Common.Classes.Activities.NewActivity(Me.HostApplication, Me.HostFramework, oUsrViewCalendar.EntityDataMode, t, GridEX_PowerNotes.GetRow(r).Cells("Note").Value, newmode, eManager, rManager) IsNot Nothing Then
        CType(GridEX_PowerNotes.GetRow(r).DataRow, DataRowView).BeginEdit()
        CType(GridEX_PowerNotes.GetRow(r).DataRow, DataRowView).Delete()
        oDSPowerNotes.Tables("PowerNotes").AcceptChanges()
      End If
    Catch ex As Exception
      MessageBox.Show("Error converting note to activity: " & ex.Message)
      LogError.Write(ex, "mnuPowerNotesConvert_Click")
    End Try
  End Sub

  ''' <summary>
  ''' Column headers are turned on only for the preview, and the user's setting is put back
  ''' afterwards.
  ''' </summary>
  Private Sub mnuPowerNotesPrint_Click(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuPowerNotesPrint.Click
    Try

      Dim ColumnHeadersSetting As Janus.Windows.GridEX.InheritableBoolean = Janus.Windows.GridEX.InheritableBoolean.False
      ColumnHeadersSetting = GridEX_PowerNotes.ColumnHeaders
      GridEX_PowerNotes.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.True
      PrintPreview(HostApplication, GridEX_PowerNotes, Me.PreferencesCVP, HostFramework.CurrentDatabase)
      GridEX_PowerNotes.ColumnHeaders = ColumnHeadersSetting

    Catch ex As Exception
      LogError.Write(ex, "GridExPrintPreview")
    End Try

  End Sub

#End Region

End Class
