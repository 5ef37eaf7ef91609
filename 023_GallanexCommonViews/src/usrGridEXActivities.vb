' Shows activity rows in a grid for the owning task-list view, fills extended custom-entity fields
' into each row as it loads, lets cells be edited in place and writes those edits back to the
' activity or its contact. It also routes clicks to clearing, opening links, editing and context
' menus. Every data row carries the activity object in its "ACTActivity" column, and most handlers
' read it from there through the late-bound sender. The owning UsrViewTaskList supplies the menus,
' the refresh methods, the SkipRefresh flag, the view mode and the edit-form settings. The working
' constructor must set it, along with the host application and framework, before GridEXAddHandlers
' wires the events. An in-place edit passes through EditingCell, which builds value lists or
' cancels the edit, and then through CellUpdated or CellValueChanged, which save the change.
Imports Act.Framework
Imports Act.UI
Imports Janus.Windows.GridEX
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Classes
Imports Gallanex.Common.GridEx
Imports Act.Shared
Imports Act.Framework.MutableEntities
Imports System.Runtime.InteropServices
Imports Act.Framework.CustomEntities

''' <summary>
''' A column's Tag holds either a cached CustomEntityFieldDescriptor (set by LoadingRow) or the
''' marker string "TBL_CONTACT". The marker sends EditingCell and CellUpdated down the contact-field
''' path.
''' </summary>
Public Class usrGridEXActivities

  ''' <summary>
  ''' The working constructor is the only place these host references are set; the parameterless
  ''' constructor leaves them as Nothing.
  ''' </summary>
  Dim HostApplication As ActApplication
  Dim HostFramework As ActFramework
  ''' <summary>
  ''' Owning view: it supplies the context menus, the refresh methods, SkipRefresh, EntityViewMode,
  ''' EntityDataMode and the edit-form table that GetEditStyle reads.
  ''' </summary>
  Friend UsrViewTaskList As UsrViewTaskList
  ''' <summary>
  ''' Set on each right-click on the column headers, just before the column menu opens; other clicks
  ''' leave it unchanged.
  ''' </summary>
  Friend CurrentGridEXColumn As GridEXColumn
  ''' <summary>
  ''' Direction used when a Priority sort is swapped for PrioritySortID. It starts Ascending and
  ''' flips on every column header click, whichever column was clicked.
  ''' </summary>
  Dim SrtOrderPriority As SortOrder = SortOrder.Ascending
  ''' <summary>
  ''' Scratch descriptor shared by LoadingRow across all cells and rows; it holds only the most
  ''' recently resolved descriptor, not one for each column.
  ''' </summary>
  Private vCustomFieldDescriptor As Act.Framework.CustomEntities.CustomEntityFieldDescriptor = Nothing
  ''' <summary>
  ''' Backing fields for the two manager properties below, which create them on first use.
  ''' </summary>
  Dim _EntityManagerExtended As CustomSubEntityManager(Of CustomSubEntityGallanex)
  Dim _EntityManagerRelation As CustomSubEntityManager(Of CustomSubEntityGallanex)

  ''' <summary>
  ''' Parameterless constructor: only the designer layout is built, so the host references and the
  ''' owning view stay unset.
  ''' </summary>
  Public Sub New()

    MyBase.New()
    InitializeComponent()

  End Sub
  ''' <summary>
  ''' Working constructor; every handler that touches the framework or the owning view depends on
  ''' the three references stored here.
  ''' </summary>
  Public Sub New(ByVal HostApplication As ActApplication, ByVal HostFramework As ActFramework, ByVal UsrViewTaskList As UsrViewTaskList)

    MyBase.New()

    InitializeComponent()

    Me.HostApplication = HostApplication
    Me.HostFramework = HostFramework
    Me.UsrViewTaskList = UsrViewTaskList


    ' Starts the root table with no filter condition, before the shared default style is applied.
    GridExActivities.RootTable.FilterCondition = Nothing

    GridExFunctions.GridExSetDefaultStyle(GridExActivities)

  End Sub

  ''' <summary>
  ''' Created on first read from HostFramework and then reused, so it must not be read before the
  ''' working constructor has run.
  ''' </summary>
  Private ReadOnly Property EntityManagerExtended As CustomSubEntityManager(Of CustomSubEntityGallanex)
    Get
      If _EntityManagerExtended Is Nothing Then
        _EntityManagerExtended = CustomSubEntity.GetEntityManager(HostFramework, ACTData.GALLANEX_EXTENDED_ACTIVITY)
      End If
      Return _EntityManagerExtended
    End Get
  End Property

  ''' <summary>
  ''' Same lazy pattern as EntityManagerExtended, for the relation entity that links an activity to
  ''' its extended record.
  ''' </summary>
  Private ReadOnly Property EntityManagerRelation As CustomSubEntityManager(Of CustomSubEntityGallanex)
    Get
      If _EntityManagerRelation Is Nothing Then
        _EntityManagerRelation = CustomSubEntity.GetEntityManager(HostFramework, ACTData.GALLANEX_RELATION_ENTITY_NAME)

      End If
      Return _EntityManagerRelation
    End Get
  End Property

  ''' <summary>
  ''' One RichTextBox reused by LoadingRow for every long-text RTF-to-text conversion, rather than
  ''' one per cell.
  ''' </summary>
  Dim RTFTextBox As New System.Windows.Forms.RichTextBox

  ''' <summary>
  ''' Removing first means a repeated call still leaves each listed handler subscribed once.
  ''' GridEXRemoveHandlers detaches the same set.
  ''' </summary>
  Friend Sub GridEXAddHandlers()

    GridEXRemoveHandlers()

    AddHandler GridExActivities.LoadingRow, AddressOf GridExActivities_LoadingRow

    AddHandler GridExActivities.FormattingRow, AddressOf GridExActivities_FormattingRow
    AddHandler GridExActivities.MouseDown, AddressOf GridExActivities_MouseDown
    AddHandler GridExActivities.MouseMove, AddressOf GridExActivities_MouseMove

    AddHandler GridExActivities.MouseHover, AddressOf GridExActivities_MouseHover
    AddHandler GridExActivities.InitCustomEdit, AddressOf GridExActivities_InitCustomEdit
    AddHandler GridExActivities.EndCustomEdit, AddressOf GridExActivities_EndCustomEdit
    AddHandler GridExActivities.LinkClicked, AddressOf GridExActivities_LinkClicked
    AddHandler GridExActivities.EditingCell, AddressOf GridExActivities_EditingCell
    AddHandler GridExActivities.DoubleClick, AddressOf GridExActivities_DoubleClick
    AddHandler GridExActivities.CellUpdated, AddressOf GridExActivities_CellUpdated
    AddHandler GridExActivities.CellValueChanged, AddressOf GridExActivities_CellValueChanged
    AddHandler GridExActivities.ColumnButtonClick, AddressOf GridExActivities_ColumnButtonClick
    AddHandler GridExActivities.SortKeysChanged, AddressOf GridExActivities_SortKeysChanged
    AddHandler GridExActivities.ColumnHeaderClick, AddressOf GridExActivities_ColumnHeaderClick
    AddHandler GridExActivities.CurrentLayoutChanging, AddressOf GridExActivities_CurrentLayoutChanging
    AddHandler GridExActivities.SelectionChanged, AddressOf GridExActivities_SelectionChanged
    AddHandler GridExActivities.ParseEditValue, AddressOf GridExActivities_ParseEditValue
    AddHandler GridExActivities.ApplyingFilter, AddressOf GridExActivities_ApplyingFilter

  End Sub
  ''' <summary>
  ''' RemoveHandler on a delegate that is not attached does nothing, which is what lets
  ''' GridEXAddHandlers call this unconditionally.
  ''' </summary>
  Friend Sub GridEXRemoveHandlers()

    RemoveHandler GridExActivities.LoadingRow, AddressOf GridExActivities_LoadingRow
    RemoveHandler GridExActivities.FormattingRow, AddressOf GridExActivities_FormattingRow
    RemoveHandler GridExActivities.MouseDown, AddressOf GridExActivities_MouseDown
    RemoveHandler GridExActivities.MouseMove, AddressOf GridExActivities_MouseMove
    RemoveHandler GridExActivities.MouseHover, AddressOf GridExActivities_MouseHover
    RemoveHandler GridExActivities.InitCustomEdit, AddressOf GridExActivities_InitCustomEdit
    RemoveHandler GridExActivities.EndCustomEdit, AddressOf GridExActivities_EndCustomEdit
    RemoveHandler GridExActivities.LinkClicked, AddressOf GridExActivities_LinkClicked
    RemoveHandler GridExActivities.EditingCell, AddressOf GridExActivities_EditingCell
    RemoveHandler GridExActivities.DoubleClick, AddressOf GridExActivities_DoubleClick
    RemoveHandler GridExActivities.CellUpdated, AddressOf GridExActivities_CellUpdated
    RemoveHandler GridExActivities.CellValueChanged, AddressOf GridExActivities_CellValueChanged
    RemoveHandler GridExActivities.ColumnButtonClick, AddressOf GridExActivities_ColumnButtonClick
    RemoveHandler GridExActivities.SortKeysChanged, AddressOf GridExActivities_SortKeysChanged
    RemoveHandler GridExActivities.ColumnHeaderClick, AddressOf GridExActivities_ColumnHeaderClick
    RemoveHandler GridExActivities.CurrentLayoutChanging, AddressOf GridExActivities_CurrentLayoutChanging
    RemoveHandler GridExActivities.SelectionChanged, AddressOf GridExActivities_SelectionChanged
    RemoveHandler GridExActivities.ParseEditValue, AddressOf GridExActivities_ParseEditValue
    RemoveHandler GridExActivities.ApplyingFilter, AddressOf GridExActivities_ApplyingFilter

  End Sub
  ''' <summary>
  ''' Fills unbound extended-activity cells as each record row loads. New-record rows and other row
  ''' types are left untouched.
  ''' </summary>
  Private Sub GridExActivities_LoadingRow(ByVal sender As Object, ByVal e As RowLoadEventArgs)

    If e.Row.RowType = RowType.NewRecord Then

    ElseIf e.Row.RowType = RowType.Record Then

      Dim CustomActivity As CustomSubEntityGallanex = Nothing
      Dim vResultField As Object = Nothing
      Dim FormatString As String = String.Empty
      Dim ColumnCount As Integer = 0

      ' The Try sits inside the loop, so a failure on one cell is logged and the remaining cells
      ' of the row still load.
      For Each GridCell As GridEXCell In e.Row.Cells

        If GridCell.Column.Visible Then
          ' Only visible columns whose data member starts with "TOOLKITEXTENDED_ACTV " (compared
          ' upper-cased) are filled here; other columns keep their bound values.
          If GridCell.Column.DataMember.ToUpper.StartsWith("TOOLKITEXTENDED_ACTV ".ToUpper) Then
            Try

              ' The relation row is found from the row's "ACTIVITY ActivityId", and the extended
              ' entity is then loaded by the GUID in its "ChildEntityID". Once found, later cells
              ' of the same row reuse it. While no relation row exists, each extended cell repeats
              ' the lookup and is left as loaded.
              If CustomActivity Is Nothing Then
                Dim RelationRow As DataRow = CustomSubEntityRelations.GetRelationRow(HostFramework, Utilities.GallanexEnumorators.EntityDataMode.Layout, EntityManagerRelation, e.Row.DataRow.item("ACTIVITY ActivityId"), ACTData.ACTTableName.ACTActivity.ToString, Nothing, ACTData.GALLANEX_EXTENDED_ACTIVITY, False)
                If RelationRow IsNot Nothing Then
                  CustomActivity = CustomSubEntity.GetCustomSubEntityByGuid(New Guid(RelationRow("ChildEntityID").ToString()), EntityManagerExtended)
                End If
              End If

              If CustomActivity IsNot Nothing Then
                ' Column.Tag caches the resolved descriptor, so later rows skip
                ' GetFieldDescriptorByANYString. When the lookup returns Nothing, nothing usable
                ' is cached and the lookup runs again on the next row.
                If TypeOf GridCell.Column.Tag Is CustomEntityFieldDescriptor Then
                  vCustomFieldDescriptor = GridCell.Column.Tag
                Else
                  vCustomFieldDescriptor = CustomSubEntity.GetFieldDescriptorByANYString(GridCell.Column.DataMember, EntityManagerExtended)
                  GridCell.Column.Tag = vCustomFieldDescriptor
                End If

                If vCustomFieldDescriptor IsNot Nothing Then

                  ' Picks how the stored value becomes cell text from the Act field type of the
                  ' descriptor.
                  Select Case vCustomFieldDescriptor.ACTFieldType

                    Case Act.Framework.Database.FieldDataType.Image
                      If vCustomFieldDescriptor.GetValue(CustomActivity) IsNot Nothing Then
                        ' The image is copied into a new Bitmap scaled to the column's
                        ' BoundImageSize, and the column button is then set to show on every row.
                        ' A Nothing value leaves the cell unchanged.
                        GridCell.Image = (New Bitmap(DirectCast(vCustomFieldDescriptor.GetValue(CustomActivity), Image), GridCell.Column.BoundImageSize))
                        GridCell.Column.ButtonStyle = 3
                        GridCell.Column.ButtonDisplayMode = Janus.Windows.GridEX.CellButtonDisplayMode.ShowAlways
                      End If

                    Case Act.Framework.Database.FieldDataType.LongText

                      vResultField = vCustomFieldDescriptor.GetValue(CustomActivity)

                      If vResultField IsNot Nothing Then
                        ' Long text is passed through RTF.ConvertRTFtoTXT with the shared
                        ' RTFTextBox, so the cell shows plain text. A Nothing value gives an empty
                        ' cell.
                        GridCell.Text = RTF.ConvertRTFtoTXT(vResultField, RTFTextBox)
                      Else
                        GridCell.Text = String.Empty
                      End If

                    Case Act.Framework.Database.FieldDataType.String

                      vResultField = vCustomFieldDescriptor.GetValue(CustomActivity)
                      GridCell.Text = vResultField

                    Case Act.Framework.Database.FieldDataType.Money

                      ' Convert.ToDecimal turns Nothing into 0, so an unset amount shows as a zero
                      ' in the current culture's currency format "c".
                      vResultField = Convert.ToDecimal(vCustomFieldDescriptor.GetValue(CustomActivity)).ToString("c")
                      If vResultField IsNot Nothing Then
                        GridCell.Text = vResultField
                      Else
                        GridCell.Text = String.Empty
                      End If

                    Case Act.Framework.Database.FieldDataType.Decimal, Act.Framework.Database.FieldDataType.Integer

                      ' Decimal and Integer fields share this path. An integer 5 converts to
                      ' decimal 5 and prints as "5", and Nothing prints as "0".
                      vResultField = Convert.ToDecimal(vCustomFieldDescriptor.GetValue(CustomActivity)).ToString
                      If vResultField IsNot Nothing Then
                        GridCell.Text = vResultField
                      Else
                        GridCell.Text = String.Empty
                      End If

                    Case Else

                      ' Any other type is assigned to the text as is; Nothing gives an empty cell.
                      vResultField = vCustomFieldDescriptor.GetValue(CustomActivity)

                      If vResultField IsNot Nothing Then
                        GridCell.Text = vResultField
                      Else
                        GridCell.Text = String.Empty
                      End If

                  End Select

                Else

                  ' When no descriptor matches, only the id column (this exact upper-cased data
                  ' member) gets a value: the extended entity's ID as a string.
                  If GridCell.Column.DataMember.ToUpper = "TOOLKITEXTENDED_ACTV  TOOLKITEXTENDED_ACTVID" Then
                    GridCell.Value = CustomActivity.ID.ToString()
                  End If

                End If
              End If

            Catch ex As Exception
              ' Errors are logged under one tag per cell and do not stop row loading.
              LogError.Write(ex, "FormatRow:Visible:ENTITY:UnBound")
            End Try
          End If

        End If

      Next

    End If

  End Sub

  ''' <summary>
  ''' In the filter row, the typed entry is passed through unchanged, so the filter receives the raw
  ''' value rather than one converted to the column's type.
  ''' </summary>
  Private Sub GridExActivities_ParseEditValue(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ParseEditValueEventArgs)
    If e.Row.RowType = RowType.FilterRow Then
      e.ConvertedValue = e.Value
    End If

  End Sub

  ''' <summary>
  ''' Filters only while the current row is the filter row. The filter is applied through
  ''' GridExFunctions to the grid held by the owning view.
  ''' </summary>
  Private Sub GridExActivities_ApplyingFilter(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
    'Apply filter
    If Me.GridExActivities.FilterRow.Position = Me.GridExActivities.Row Then
      Call GridExFunctions.ApplyFilter(Me.UsrViewTaskList.usrGridEXActivities.GridExActivities)
    End If
  End Sub

  ''' <summary>
  ''' Applies the owning view's grid filter once the current cell has moved while the filter row is
  ''' current; the Changing variant below does the same before the move.
  ''' </summary>
  Private Sub GridEX1_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    If sender.Row = -2 Then  'the filter row is selected
      'Apply filter
      Call GridExFunctions.ApplyFilter(Me.UsrViewTaskList.usrGridEXActivities.GridExActivities)
    End If
  End Sub

  Private Sub GridEX1_CurrentCellChanging(ByVal sender As Object, ByVal e As CurrentCellChangingEventArgs)
    If sender.Row = -2 Then  'the filter row is selected
      'Apply filter
      Call GridExFunctions.ApplyFilter(Me.UsrViewTaskList.usrGridEXActivities.GridExActivities)
    End If
  End Sub

  ''' <summary>
  ''' Rewrites the displayed text of cells whose column FormatString is an "AGE:" code. The text
  ''' becomes DateStrings.CalculateAge in the unit the code names: "AGE:D" gives days and "AGE:YMD"
  ''' gives years, months and days. Hidden columns, DBNull values and other format strings are left
  ''' as formatted.
  ''' </summary>
  Private Sub GridExActivities_FormattingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridExActivities.FormattingRow

    Try

      If e.Row.RowType = RowType.Record Then
        If e.Row.DataRow IsNot Nothing Then

          For Each dc As GridEXCell In e.Row.Cells
            If dc.Column.Visible And Not DirectCast(dc.Value, Object) Is DBNull.Value Then
              Select Case dc.Column.FormatString
                Case "AGE:D"
                  dc.Text = DateStrings.CalculateAge(dc.Value, DateStrings.AgeInterval.Days)
                Case "AGE:M"
                  dc.Text = DateStrings.CalculateAge(dc.Value, DateStrings.AgeInterval.Months)
                Case "AGE:MD"
                  dc.Text = DateStrings.CalculateAge(dc.Value, DateStrings.AgeInterval.MonthsDays)
                Case "AGE:Y"
                  dc.Text = DateStrings.CalculateAge(dc.Value, DateStrings.AgeInterval.Years)
                Case "AGE:YM"
                  dc.Text = DateStrings.CalculateAge(dc.Value, DateStrings.AgeInterval.YearsMonths)
                Case "AGE:YMD"
                  dc.Text = DateStrings.CalculateAge(dc.Value, DateStrings.AgeInterval.YearsMonthsDays)
              End Select
            End If
          Next
        End If
      End If

    Catch ex As Exception
      LogError.Write(ex, "GridEX1_FormattingRow")
    End Try

  End Sub

  ''' <summary>
  ''' Right button: the headers open the column menu, the filter row does nothing, and anywhere else
  ''' the activity menu opens only when the grid allows adding. Any other button on an "ACTIVITY
  ''' IsCleared" cell toggles the activity between cleared and uncleared through their dialogs, then
  ''' refreshes the view.
  ''' </summary>
  Private Sub GridExActivities_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)

    Try

      If e.Button = Windows.Forms.MouseButtons.Right Then

        Select Case GridExActivities.HitTest(e.X, e.Y)
          Case GridArea.ColumnHeaders
            CurrentGridEXColumn = GridExActivities.ColumnFromPoint(e.X, e.Y)
            If GridExActivities.ColumnAutoResize Then
              Me.UsrViewTaskList.mnuColumnsAutoFit.Text = "Turn Auto-Fit OFF"
            Else
              Me.UsrViewTaskList.mnuColumnsAutoFit.Text = "Turn Auto-Fit ON (No Scroll)"
            End If
            ' Chooses the menu wording from the clicked column's position. With FrozenColumns 2, a
            ' column at position 2 gives 2 < 3, so the menu offers "Freeze Column"; with
            ' FrozenColumns 3 it offers "UnFreeze Columns".
            If GridExActivities.FrozenColumns < (Me.CurrentGridEXColumn.Position + 1) Then
              Me.UsrViewTaskList.mnuColumnsFrozen.Text = "Freeze Column"
            Else
              Me.UsrViewTaskList.mnuColumnsFrozen.Text = "UnFreeze Columns"
            End If
            ' The menu texts are set above, before the menu is shown, so they match the column
            ' that was just clicked.
            Me.UsrViewTaskList.ContextMenuColumns.Show(Me)
            Exit Sub
          Case GridArea.FilterRow
            Exit Sub
          Case Else
            ' The activity context menu is offered only in AllowAdd edit mode; in any other edit
            ' mode a right-click on a cell does nothing.
            If GridExActivities.EditMode = EditMode.AllowAdd Then

              ' Attaches ContextMenuACT to the grid and lets the owning view set which items are
              ' enabled before the menu is shown.
              Me.UsrViewTaskList.UiCommandManager1.SetContextMenu(GridExActivities, Me.UsrViewTaskList.ContextMenuACT)
              Me.UsrViewTaskList.SetMenuConditions()

              Dim Row As GridEXRow = GridExActivities.GetRow

              Me.UsrViewTaskList.ContextMenuACT.Show(Me)
            End If
        End Select

      Else

        If GridExActivities.HitTest(e.X, e.Y) = GridArea.Cell Then

          Dim ColumnClicked As Janus.Windows.GridEX.GridEXColumn = GridExActivities.ColumnFromPoint(e.X, e.Y)

          ' Only the cleared-state column reacts to a plain click; the data member is compared
          ' upper-cased.
          If ColumnClicked.DataMember.ToUpper = "ACTIVITY ISCLEARED" Then

            Dim vWwriteActivity As Activities.Activity = sender.getrow(sender.row).DataRow.item("ACTActivity")

            'Clear?
            If vWwriteActivity.IsCleared Then

              ' Unclearing refreshes the view only when its dialog returns OK.
              If Activities.UnClearActivity(Me.HostApplication, vWwriteActivity) = System.Windows.Forms.DialogResult.OK Then
                Me.UsrViewTaskList.RefreshTaskListPlus()
              End If

            Else

              'Is the acitvity in clear state or not then open the clear message
              Dim vEditStyle As Gallanex.Common.Classes.Activities.EditStyle = Gallanex.Common.Classes.Activities.GetEditStyle(Me.UsrViewTaskList.odsTypesEditForms, vWwriteActivity.TypeName)

              ' The edit style starts from the setting for the activity's type. The list default
              ' and list calendar view modes force a modal dialog. Holding Ctrl+Alt, checked last,
              ' overrides both and opens a document window.
              If Me.UsrViewTaskList.EntityViewMode = Utilities.GallanexEnumorators.EntityViewMode.ViewListDefault Or Me.UsrViewTaskList.EntityViewMode = Utilities.GallanexEnumorators.EntityViewMode.ViewListCalendar Then
                vEditStyle = Activities.EditStyle.ModalDialog
              End If

              If My.Computer.Keyboard.CtrlKeyDown And My.Computer.Keyboard.AltKeyDown Then
                vEditStyle = Activities.EditStyle.DocumentWindow
              End If

              If Gallanex.Common.Classes.Activities.ClearActivity(Me.HostApplication, Me.HostFramework, vWwriteActivity, Nothing, vEditStyle) = System.Windows.Forms.DialogResult.OK Then
                ' After a confirmed clear, the array view mode reloads through
                ' RefreshTaskListArray and every other mode uses RefreshTaskListPlus.
                If Me.UsrViewTaskList.EntityViewMode = Utilities.GallanexEnumorators.EntityViewMode.ViewListArray Then
                  Me.UsrViewTaskList.RefreshTaskListArray()
                Else
                  Me.UsrViewTaskList.RefreshTaskListPlus()
                End If
              End If

            End If

          End If

        End If

      End If


    Catch ex As Exception
      LogError.Write(ex, "GridExActivities_MouseDown")
    End Try

  End Sub

  Private Sub GridExActivities_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs)

  End Sub

  ''' <summary>
  ''' Loads the row activity's Details into the rich text editor according to how the text begins. A
  ''' leading "{\rtf" is loaded as RTF, a leading "&lt;" is converted by ConvertMEMOtoASC and shown
  ''' as text, and anything else is shown as plain text.
  ''' </summary>
  Private Sub GridExActivities_InitCustomEdit(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.InitCustomEditEventArgs)

    Try
      If e.Row.RowType = RowType.Record Then

        Dim vResult As Activities.Activity = sender.getrow(sender.row).DataRow.item("ACTActivity")

        ' A row whose ACTActivity is Nothing gets a warning, and no custom editor is assigned.
        If vResult Is Nothing Then
          MessageBox.Show("Could not find activity." & vbCr & "It may have been removed or cleared.", "I-Tasks/Activities", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
          Exit Sub
        End If

        ' The designer's rtfControl is the single editor instance; EndCustomEdit reads the result
        ' back from the same control.
        e.EditControl = Me.rtfControl
        If vResult.Details.IndexOf("{\rtf") = 0 Then
          DirectCast(e.EditControl, System.Windows.Forms.RichTextBox).Rtf = vResult.Details
        ElseIf vResult.Details.IndexOf("<") = 0 Then
          DirectCast(e.EditControl, System.Windows.Forms.RichTextBox).Text = RTF.ConvertMEMOtoASC(vResult.Details, New System.Windows.Forms.RichTextBox)
        Else
          DirectCast(e.EditControl, System.Windows.Forms.RichTextBox).Text = (vResult.Details)
        End If

      End If

    Catch ex As Exception
      LogError.Write(ex, "GridExActivities_InitCustomEdit")
    End Try

  End Sub

  Private Sub GridExActivities_EndCustomEdit(ByVal sender As Object, ByVal e As Global.Janus.Windows.GridEX.EndCustomEditEventArgs)

    Try

      If e.Row.RowType = RowType.Record Then
        Dim vResult As Activities.Activity = sender.getrow(sender.row).DataRow.item("ACTActivity")
        If vResult Is Nothing Then
          MessageBox.Show("Could not find activity." & vbCr & "It may have been removed or cleared.", "I-Tasks/Activities", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
          Exit Sub
        End If

        Dim AnyChanges As Boolean = False

        ' The editor text is compared in the same form it was loaded in: RTF against Rtf, markup
        ' starting with "<" against its memo text conversion, anything else as raw text.
        If vResult.Details.StartsWith("{\rtf") Then
          If rtfControl.Rtf <> vResult.Details Then
            AnyChanges = True
          End If
        ElseIf vResult.Details.IndexOf("<") = 0 Then
          If rtfControl.Text <> RTF.ConvertMEMOtoASC(vResult.Details, New System.Windows.Forms.RichTextBox) Then
            AnyChanges = True
          End If
        Else
          If rtfControl.Text <> vResult.Details Then
            AnyChanges = True
          End If
        End If

        ' A changed edit is always written back as the editor's Rtf, so Details that began as
        ' plain text or "<" markup are stored as RTF afterwards. An unchanged cell triggers no
        ' Update.
        If AnyChanges Then
          vResult.Details = rtfControl.Rtf
          vResult.Update()
        End If


      End If

    Catch ex As Exception
      LogError.Write(ex, "GridExActivities_EndCustomEdit")
    End Try

  End Sub

  Private Sub GridExActivities_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)

    ' Drag-selection extension applies only in multiple-selection mode while the left button is
    ' held.
    If GridExActivities.SelectionMode = SelectionMode.MultipleSelection Then
      If e.Button = Windows.Forms.MouseButtons.Left Then
        Dim vGRidEx As Janus.Windows.GridEX.GridEX = CType(sender, Janus.Windows.GridEX.GridEX)
        Dim vRow As Integer = vGRidEx.RowPositionFromPoint(e.X, e.Y)
        ' While the left button is held in multi-select mode, the row under the pointer is added
        ' once more than one row is already selected and the row is not yet among them. Negative
        ' positions (no row) are never added.
        If vRow >= 0 Then
          Dim blnSor As Boolean = True
          For Each dc As GridEXSelectedItem In GridExActivities.SelectedItems
            If dc.Position = vRow Then blnSor = False
          Next
          If blnSor And GridExActivities.SelectedItems.Count > 1 Then
            GridExActivities.SelectedItems.Add(vRow)
          End If
        End If

      End If
    End If

  End Sub

  ''' <summary>
  ''' Acts on the clicked link text in this order: a web address, then an email address, then an
  ''' existing file or folder path. Anything else is treated as a link to the row's activity and its
  ''' contact.
  ''' </summary>
  Private Sub GridExActivities_LinkClicked(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs)

    Try

      ' The link text is the clicked row's value in the current column; an empty value does
      ' nothing.
      Dim WebNameClicked As String = sender.getrow(sender.row).datarow.item(sender.currentcolumn.datamember.ToString()).ToString()
      If WebNameClicked = String.Empty Then
        Exit Sub
      End If

      Dim ActivityClicked As Activities.Activity = Nothing
      ActivityClicked = sender.getrow(sender.row).datarow.item("ACTActivity")


      'Some light validation
      Dim WebAddress As Uri = Nothing
      ' Text counts as a web link only if it contains "WWW" in any case and TryGetWebAddress
      ' yields an http or https address, which is then opened by its absolute URI.
      If WebNameClicked.ToUpper.IndexOf("WWW") <> -1 AndAlso TryGetWebAddress(WebNameClicked, WebAddress) Then
        System.Diagnostics.Process.Start(WebAddress.AbsoluteUri)
      ElseIf WebNameClicked.IndexOf("@") <> -1 Then
        ' When the host can send email, the row's activity itself is sent through the email
        ' manager. Otherwise the text is prefixed with "mailto:" and handed to the shell.
        If ActEnvironment.CanEmail Then
          HostApplication.UIEmailManager.SendActivityAsEmail(ActivityClicked, True, False)
        Else
          WebNameClicked = "mailto:" & WebNameClicked
          System.Diagnostics.Process.Start((WebNameClicked))
        End If

      Else
        ' Existing file and folder paths are opened by the shell with their default handler.
        If System.IO.File.Exists(WebNameClicked) Then
          System.Diagnostics.Process.Start((WebNameClicked))
        ElseIf System.IO.Directory.Exists(WebNameClicked) Then
          System.Diagnostics.Process.Start((WebNameClicked))
        Else
          ' Anything else is resolved as the row's activity, by its id, with the lookup restricted
          ' to the first instance.
          Dim tmpID As Act.Framework.Activities.ActivityList = Activities.GetActivityListByGuid(HostFramework, sender.getrow(sender.row).datarow.item("ACTIVITY ActivityId"), Act.Framework.Activities.FirstInstanceRestriction.Yes)
          If tmpID.Count = 0 Then
            ' When the id finds no activity, a row whose "ACTIVITY Priority" text contains "Event"
            ' opens the contact found for that id. Otherwise the not-found message is shown.
            Dim ShowContactForm As Boolean = False
            If sender.getrow(sender.row).datarow.item("ACTIVITY Priority") IsNot Nothing AndAlso sender.getrow(sender.row).datarow.item("ACTIVITY Priority") IsNot DBNull.Value Then
              If sender.getrow(sender.row).datarow.item("ACTIVITY Priority").indexOf("Event") <> -1 Then
                ShowContactForm = True
              End If
            End If
            If ShowContactForm Then
              ACTAPPFunctions.ShowContact(HostApplication, Activities.GetCurrentContact(HostApplication, HostFramework, sender.getrow(sender.row).datarow.Item("ACTIVITY ActivityId").ToString, True))
            Else
              MessageBox.Show("Could not find activity." & vbCr & "It may have been removed or cleared.", "I-Tasks/Activities", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
          Else
            ' Rows in the "ParenttoChild" child table open the contact named by their ContactID
            ' column; root rows go to the contact of the activity that was found.
            If sender.currentcolumn.Table.Datamember = "ParenttoChild" Then
              ACTAPPFunctions.ShowContact(HostApplication, Activities.GetCurrentContact(HostApplication, HostFramework, sender.getrow(sender.row).datarow.item("ContactID").ToString, True))
            Else
              Activities.GotoActivityContact(HostApplication, HostFramework, tmpID(0))
            End If

          End If
        End If

      End If

    Catch ex As Exception
      LogError.Write(ex, "GridExActivities_LinkClicked")
    End Try

  End Sub

  Private Shared Function TryGetWebAddress(ByVal Value As String, ByRef WebAddress As Uri) As Boolean
    If Not Uri.TryCreate(Value, UriKind.Absolute, WebAddress) Then
      If Not Uri.TryCreate("http://" & Value, UriKind.Absolute, WebAddress) Then Return False
    End If
    Return WebAddress.Scheme = Uri.UriSchemeHttp OrElse WebAddress.Scheme = Uri.UriSchemeHttps
  End Function

  ''' <summary>
  ''' Runs before a cell enters edit mode. It cancels edits that are not allowed and rebuilds the
  ''' value list of list fields from current data every time. Contact columns are handled first and
  ''' return early. Every other column is treated as the activity field named by its key without the
  ''' "ACTIVITY " prefix. Any exception cancels the edit.
  ''' </summary>
  Private Sub GridExActivities_EditingCell(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.EditingCellEventArgs)

    Try

      Dim vDataMember As String = e.Column.Key
      Dim vTagField As Object = e.Column.Tag

      If vTagField = "TBL_CONTACT" Then

        ' CellUpdated writes contact edits to ActivityContacts(0), so a contact field is editable
        ' only when the activity has exactly one contact. With 0 or 2+ contacts the edit is
        ' cancelled, and the message appears only when the column is a known contact field.
        If sender.getrow(sender.row).datarow.item("ACTIVITY ContactCount") <> 1 Then
          Dim vFieldContact As Act.Framework.Contacts.ContactFieldDescriptor = Gallanex.Common.Classes.Contacts.GetContactFieldDescriptorByDisplayName(Me.HostFramework, e.Column.DataMember)
          If vFieldContact Is Nothing Then
            e.Cancel = True
            Exit Sub
          End If
          MessageBox.Show("Multiple contacts are attached to this activity." & vbCr & vbCr & "This field can not be edited at this time.", "I-Tasks/Activities", MessageBoxButtons.OK, MessageBoxIcon.Information)
          e.Cancel = True
          Exit Sub
        End If

        Dim CurrentField As Act.Framework.Contacts.ContactFieldDescriptor = Gallanex.Common.Classes.Contacts.GetContactFieldDescriptorByDisplayName(Me.HostFramework, e.Column.DataMember)

        If CurrentField Is Nothing Then
          MessageBox.Show("This field was not found and can not be edited. #EditCell TBL_Contact Field: " & e.Column.DataMember.ToString, "I-Tasks/Activities", MessageBoxButtons.OK, MessageBoxIcon.Information)
          e.Cancel = True
          Exit Sub
        End If

        ' The edit is cancelled for a read-only contact field, but the value list below is still
        ' filled.
        If CurrentField.IsReadOnly Then
          e.Cancel = True
        End If

        ' The pick list for this field comes from the framework's pick-list lookup; Nothing means
        ' the column is left as it is.
        Dim vPickList As PickLists.PickList = Me.HostFramework.PickLists.GetPickLists()(CurrentField)

        If vPickList IsNot Nothing Then
          If e.Column.HasValueList = False Then
            e.Column.HasValueList = True
          End If

          ' Pick lists allow free text, so LimitToList is turned off for them.
          If e.Column.LimitToList Then
            e.Column.LimitToList = False
          End If

          With e.Column.ValueList

            .Clear()

            Dim i As Integer = 0
            Do While i <= vPickList.Items.Count - 1
              ' Each pick-list value serves as both the item value and its display text.
              .Add(New Janus.Windows.GridEX.GridEXValueListItem(vPickList.Items(i).Value, CStr(vPickList.Items(i).Value)))
              i += 1
            Loop
          End With

          'Assign some Characterstics to be uniform in any value list
          If Not e.Column.EditType = Janus.Windows.GridEX.EditType.Combo Then
            e.Column.EditType = Janus.Windows.GridEX.EditType.Combo
          End If

          If Not e.Column.CompareTarget = Janus.Windows.GridEX.ColumnCompareTarget.CellText Then
            e.Column.CompareTarget = Janus.Windows.GridEX.ColumnCompareTarget.CellText
          End If

          If Not e.Column.DefaultGroupInterval = Janus.Windows.GridEX.GroupInterval.Text Then
            e.Column.DefaultGroupInterval = Janus.Windows.GridEX.GroupInterval.Text
          End If
        End If

        Exit Sub

      End If

      ' The key minus its prefix names the activity field; for example, "ACTIVITY Priority" gives
      ' "Priority".
      Dim FieldDescriptor As Act.Framework.Activities.ActivityFieldDescriptor = HostFramework.Activities.GetFieldDescriptor(vDataMember.Replace("ACTIVITY ", ""))
      Dim vPickList2 As PickLists.PickList = Nothing

      ' Read-only activity fields are cancelled, except OccurTime, which still receives its pick
      ' list.
      If FieldDescriptor.IsReadOnly Then
        Select Case CType(FieldDescriptor.Field, Act.Framework.Activities.ActivityField)
          Case Act.Framework.Activities.ActivityField.OccurTime
            vPickList2 = Me.HostFramework.PickLists.GetPickLists()(CType(FieldDescriptor, Act.Framework.ComponentModel.DBFieldDescriptor))
          Case Else
            e.Cancel = True
        End Select
      Else
        vPickList2 = Me.HostFramework.PickLists.GetPickLists()(CType(FieldDescriptor, Act.Framework.ComponentModel.DBFieldDescriptor))
      End If

      'List editing
      '***********************************************************************
      '***********************************************************************
      Select Case vDataMember.Replace("ACTIVITY ", "").ToUpper

        ' Users become items numbered 1..n in the framework's order, shown by display name, with
        ' LimitToList on. CellUpdated matches the chosen user by displayed name, not by number;
        ' three users give items 1, 2 and 3.
        Case "SCHEDULEDFOR"

          If e.Column.HasValueList = False Then
            e.Column.HasValueList = True
          End If

          If e.Column.LimitToList = False Then
            e.Column.LimitToList = True
          End If

          Dim vItems As Janus.Windows.GridEX.GridEXValueListItemCollection = e.Column.ValueList
          vItems.Clear()

          Dim vUsers() As Users.User = HostFramework.Users.Users()
          Dim tmi As Integer = 1
          Dim vUser As Users.User

          For Each vUser In vUsers
            vItems.Add(New Janus.Windows.GridEX.GridEXValueListItem(tmi, vUser.DisplayName))
            tmi = tmi + 1
          Next

          'Assign some Characterstics to be uniform in any value list
          If Not e.Column.EditType = Janus.Windows.GridEX.EditType.Combo Then
            e.Column.EditType = Janus.Windows.GridEX.EditType.Combo
          End If

          If Not e.Column.CompareTarget = Janus.Windows.GridEX.ColumnCompareTarget.CellText Then
            e.Column.CompareTarget = Janus.Windows.GridEX.ColumnCompareTarget.CellText
          End If

          If Not e.Column.DefaultGroupInterval = Janus.Windows.GridEX.GroupInterval.Text Then
            e.Column.DefaultGroupInterval = Janus.Windows.GridEX.GroupInterval.Text
          End If


        ' Activity types are listed by name with the same 1..n numbering. CellUpdated resolves the
        ' chosen type from its text.
        Case "TYPE"

          If e.Column.HasValueList = False Then
            e.Column.HasValueList = True
          End If

          If e.Column.LimitToList = False Then
            e.Column.LimitToList = True
          End If

          Dim vItems As Janus.Windows.GridEX.GridEXValueListItemCollection = e.Column.ValueList
          vItems.Clear()

          Dim vActTypes() As Activities.ActivityType = HostFramework.Activities.GetActivityTypes(False)
          Dim tmi As Integer = 1
          Dim ActivityType As Activities.ActivityType

          For Each ActivityType In vActTypes
            vItems.Add(New Janus.Windows.GridEX.GridEXValueListItem(tmi, ActivityType.Name))
            tmi = tmi + 1
          Next

          'Assign some Characterstics to be uniform in any value list
          If Not e.Column.EditType = Janus.Windows.GridEX.EditType.Combo Then
            e.Column.EditType = Janus.Windows.GridEX.EditType.Combo
          End If

          If Not e.Column.CompareTarget = Janus.Windows.GridEX.ColumnCompareTarget.CellText Then
            e.Column.CompareTarget = Janus.Windows.GridEX.ColumnCompareTarget.CellText
          End If

          If Not e.Column.DefaultGroupInterval = Janus.Windows.GridEX.GroupInterval.Text Then
            e.Column.DefaultGroupInterval = Janus.Windows.GridEX.GroupInterval.Text
          End If


        ' Priorities are listed by name with the same numbering, and CellUpdated resolves the
        ' chosen priority from its text.
        Case "PRIORITY"

          If e.Column.HasValueList = False Then
            e.Column.HasValueList = True
          End If

          If e.Column.LimitToList = False Then
            e.Column.LimitToList = True
          End If

          Dim vItems As Janus.Windows.GridEX.GridEXValueListItemCollection = e.Column.ValueList
          vItems.Clear()

          Dim ActivityPriorities() As Activities.ActivityPriority = HostFramework.Activities.GetActivityPriorities(False)
          Dim tmi As Integer = 1
          Dim tmPr As Activities.ActivityPriority

          For Each tmPr In ActivityPriorities
            vItems.Add(New Janus.Windows.GridEX.GridEXValueListItem(tmi, tmPr.Name))
            tmi = tmi + 1
          Next

          'Assign some Characterstics to be uniform in any value list
          If Not e.Column.EditType = Janus.Windows.GridEX.EditType.Combo Then
            e.Column.EditType = Janus.Windows.GridEX.EditType.Combo
          End If

          If Not e.Column.CompareTarget = Janus.Windows.GridEX.ColumnCompareTarget.CellText Then
            e.Column.CompareTarget = Janus.Windows.GridEX.ColumnCompareTarget.CellText
          End If

          If Not e.Column.DefaultGroupInterval = Janus.Windows.GridEX.GroupInterval.Text Then
            e.Column.DefaultGroupInterval = Janus.Windows.GridEX.GroupInterval.Text
          End If

      End Select

      ' If the field also has a pick list, its items replace any list built above and LimitToList
      ' is turned off again, so the pick list wins over the fixed lists.
      If vPickList2 IsNot Nothing Then
        If Not e.Column.HasValueList Then
          e.Column.HasValueList = True
        End If

        If e.Column.LimitToList Then
          e.Column.LimitToList = False
        End If

        With e.Column.ValueList

          .Clear()

          Dim i As Integer = 0
          Do While i <= vPickList2.Items.Count - 1
            .Add(New Janus.Windows.GridEX.GridEXValueListItem(vPickList2.Items(i).Value, CStr(vPickList2.Items(i).Value)))
            i += 1
          Loop
        End With

        'Assign some Characterstics to be uniform in any value list
        If e.Column.EditType <> Janus.Windows.GridEX.EditType.Combo Then
          e.Column.EditType = Janus.Windows.GridEX.EditType.Combo
        End If

        If e.Column.CompareTarget <> Janus.Windows.GridEX.ColumnCompareTarget.CellText Then
          e.Column.CompareTarget = Janus.Windows.GridEX.ColumnCompareTarget.CellText
        End If

        If e.Column.DefaultGroupInterval <> Janus.Windows.GridEX.GroupInterval.Text Then
          e.Column.DefaultGroupInterval = Janus.Windows.GridEX.GroupInterval.Text
        End If

      End If

    Catch ex As Exception
      ' A failure while preparing the edit cancels it silently.
      e.Cancel = True
    End Try

  End Sub

  ''' <summary>
  ''' Saves a committed cell edit either to the activity's first contact (columns tagged
  ''' "TBL_CONTACT") or to the activity. Contact edits are written at once; activity edits set
  ''' vIsSaved, and Update then runs once at the end.
  ''' </summary>
  Private Sub GridExActivities_CellUpdated(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs)

    ' Columns whose key is part of the cleared or private column names are not saved here; the
    ' click handlers and CellValueChanged deal with those.
    If "ACTIVITY ISCLEARED".IndexOf(e.Column.Key.ToUpper) <> -1 Then Exit Sub
    If "ACTIVITY ISPRIVATE".IndexOf(e.Column.Key.ToUpper) <> -1 Then Exit Sub

    Try

      Dim vIsSaved As Boolean
      Dim vCurrent As Act.Framework.Activities.Activity
      Dim vCurrentContact As Act.Framework.Contacts.Contact
      Dim vFieldContact As Act.Framework.Contacts.ContactFieldDescriptor

      ' UpdateData commits the pending edit to the data source before the row's values are read.
      GridExActivities.UpdateData()

      ' Raised for the whole save. The Finally block lowers it again, so the early Exit Sub below
      ' and any exception still clear it.
      Me.UsrViewTaskList.SkipRefresh = True

      vIsSaved = False

      vCurrent = sender.getrow(sender.row).DataRow.item("ACTActivity")
      If vCurrent Is Nothing Then
        MessageBox.Show("Could not find activity." & vbCr & "It may have been removed or cleared.", "I-Tasks/Activities", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Exit Sub
      End If

      Select Case e.Column.Tag

        Case "TBL_CONTACT"

          '***********************************************************************
          '***********************************************************************

          vCurrentContact = Gallanex.Common.Classes.Activities.GetCurrentContact(HostApplication, HostFramework, vCurrent.ActivityContacts(0).Key.ToString(), True)

          vFieldContact = Gallanex.Common.Classes.Contacts.GetContactFieldDescriptorByDisplayName(Me.HostFramework, e.Column.DataMember)

          ' For a read-only contact field, the contact's stored value is written back into the
          ' cell, which undoes the edit.
          If vFieldContact.IsReadOnly Then
            GridExActivities.GetRow(GridExActivities.Row).Cells(e.Column).Value = vFieldContact.GetValue(vCurrentContact)
          Else

            ' The value is converted by the property's type name. Types not listed only produce a
            ' message and leave the field as it was.
            Select Case vFieldContact.PropertyType.FullName.ToUpper.Trim
              Case "SYSTEM.STRING"
                vFieldContact.SetValue(vCurrentContact, GridExActivities.GetRow(GridExActivities.Row).Cells(e.Column).Text)
              Case "SYSTEM.DATETIME"
                If GridExActivities.GetRow(GridExActivities.Row).Cells(e.Column).Text = String.Empty Then
                  ' An empty date cell passes String.Empty to SetValue, not a DateTime.
                  vFieldContact.SetValue(vCurrentContact, String.Empty)
                Else
                  vFieldContact.SetValue(vCurrentContact, DateTime.Parse(GridExActivities.GetRow(GridExActivities.Row).Cells(e.Column).Text))
                End If
              Case "SYSTEM.DECIMAL"
                vFieldContact.SetValue(vCurrentContact, GridExActivities.GetRow(GridExActivities.Row).Cells(e.Column).Value)
              Case "SYSTEM.INT32"
                vFieldContact.SetValue(vCurrentContact, GridExActivities.GetRow(GridExActivities.Row).Cells(e.Column).Value)
              Case "SYSTEM.DRAWING.IMAGE"
                vFieldContact.SetValue(vCurrentContact, GridExActivities.GetRow(GridExActivities.Row).Cells(e.Column).Value)
              ' Any text other than "FALSE" (trimmed, any case) sets True. " false" gives False,
              ' while "" or "No" gives True.
              Case "SYSTEM.BOOLEAN", "ACT.FRAMEWORK.CONTACTS.CONTACTTYPE"
                If GridExActivities.GetRow(GridExActivities.Row).Cells(e.Column).Text.ToUpper.Trim = "FALSE" Then
                  vFieldContact.SetValue(vCurrentContact, False)
                Else
                  vFieldContact.SetValue(vCurrentContact, True)
                End If
              Case Else
                MessageBox.Show("Unknown ACT field type: " & vFieldContact.PropertyType.FullName.ToUpper.Trim & vbCr & "Can not update at this time:")
            End Select

            ' The contact is saved after the switch, even when an unknown type left it unchanged.
            vCurrentContact.Update()

            ' If the host's current contact list holds this contact, RefreshData is called for its
            ' index.
            If Not Me.HostApplication.ApplicationState.CurrentContactList Is Nothing Then
              Dim tmposition As Integer = Me.HostApplication.ApplicationState.CurrentContactList.IndexOf(vCurrentContact)
              If Not tmposition = -1 Then
                Me.HostApplication.ApplicationState.CurrentContactList.RefreshData(Me.HostApplication.ApplicationState.CurrentContactList.IndexOf(vCurrentContact))
              End If
            End If
          End If

        Case Else

          '***********************************************************************
          '***********************************************************************
          Dim FieldDescriptor As Act.Framework.Activities.ActivityFieldDescriptor = HostFramework.Activities.GetFieldDescriptor(e.Column.Key.Replace("ACTIVITY ", ""))

          ' The field is chosen by descriptor name; only the cases below have special handling.
          Select Case FieldDescriptor.Name.ToUpper

            Case "ISCLEARED"

              If Not DirectCast(GridExActivities.GetRow(GridExActivities.Row).Cells(e.Column.Key).Value, Object) Is DBNull.Value Then
                FieldDescriptor.SetValue(vCurrent, GridExActivities.GetRow(GridExActivities.Row).Cells(e.Column.Key).Value)
                vIsSaved = True
              End If

            ' The organizer defaults to the grantor for the user's own contact record. It is
            ' replaced by the grantor of the user whose display name equals the cell text; if
            ' several users share that name, the last match wins.
            Case "SCHEDULEDFOR"
              'ChangeOwnership

              Dim CurrentCalendarGrantor As CalendarDelegates.CalendarDelegateGrantor = HostFramework.CalendarDelegates.GetCalendarDelegateGrantorByAccessorId(HostFramework.Contacts.GetMyRecord.ID)
              Dim AllUsers() As Users.User = HostFramework.Users.Users()

              For Each User As Users.User In AllUsers
                If User.DisplayName = GridExActivities.GetRow(GridExActivities.Row).Cells(e.Column.Key).Text Then
                  CurrentCalendarGrantor = HostFramework.CalendarDelegates.GetCalendarDelegateGrantorByAccessorId(User.ID)
                End If
              Next

              vCurrent.Organizer = CurrentCalendarGrantor
              vIsSaved = True

            Case "TYPE"
              ' Type and priority are looked up by the cell's display text, the name placed there
              ' by the EditingCell value list.
              Dim ActivityType As Activities.ActivityType = HostFramework.Activities.GetActivityType(GridExActivities.GetRow(GridExActivities.Row).Cells(e.Column.Key).Text)
              Dim ClearState As Boolean = False
              Dim vType As Activities.ActivityType = vCurrent.Type
              vType = ActivityType
              vCurrent.Type = vType
              vIsSaved = True

            Case "PRIORITY"
              Dim vActPriority As Activities.ActivityPriority = HostFramework.Activities.GetActivityPriority(GridExActivities.GetRow(GridExActivities.Row).Cells(e.Column.Key).Text)
              Dim ClearState As Boolean = False
              Dim vPriority As Activities.ActivityPriority = vCurrent.Priority
              vPriority = vActPriority
              vCurrent.Priority = vPriority
              vIsSaved = True

            ' Moving the start keeps the duration: the end is the new start plus DurationValue
            ' ticks. A 30-minute activity moved to 14:00 ends at 14:30. Both end values are then
            ' clamped so neither falls before its start.
            Case "OCCURTIME"

              Dim vOccurRequested As Boolean = True
              Dim vUpdateOccurTime As Date = GridExActivities.GetRow(GridExActivities.Row).Cells(e.Column.Key).Value
              Dim vUpdateEndTime As Date = vUpdateOccurTime.AddTicks(vCurrent.DurationValue)

              vCurrent.OccurTime = vUpdateOccurTime
              vCurrent.OccurEndTime = vUpdateEndTime

              If vCurrent.OccurEndTime < vCurrent.OccurTime Then
                vCurrent.OccurEndTime = vCurrent.OccurTime
              End If

              If vCurrent.EndTime < vCurrent.StartTime Then
                vCurrent.EndTime = vCurrent.StartTime
              End If

              vIsSaved = True

            Case Else

              ' DBNull values are skipped, so clearing a cell does not change the field.
              If Not DirectCast(GridExActivities.GetRow(GridExActivities.Row).Cells(e.Column.Key).Value, Object) Is DBNull.Value Then
                FieldDescriptor.SetValue(vCurrent, GridExActivities.GetRow(GridExActivities.Row).Cells(e.Column.Key).Value)
                vIsSaved = True
              End If

          End Select

      End Select

      If vIsSaved Then
        vIsSaved = False
        vCurrent.Update()
      End If


    Catch ex As Exception
      LogError.Write(ex, "GridExActivities_CellUpdated")
    Finally
      Me.UsrViewTaskList.SkipRefresh = False
    End Try

  End Sub
  ''' <summary>
  ''' Handles value changes that save without a separate commit: the private flag is toggled on the
  ''' activity, saved, and the view is refreshed.
  ''' </summary>
  Private Sub GridExActivities_CellValueChanged(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs)

    ' This is the same substring test as in CellUpdated: a key that is any part of "ACTIVITY
    ' ISCLEARED", or any part of "ACTIVITY ISPRIVATE" other than the whole key, returns before
    ' SkipRefresh is touched.
    If "ACTIVITY ISCLEARED".IndexOf(e.Column.Key.ToUpper) <> -1 Then Exit Sub
    If e.Column.Key.ToUpper <> "ACTIVITY ISPRIVATE" AndAlso "ACTIVITY ISPRIVATE".IndexOf(e.Column.Key.ToUpper) <> -1 Then Exit Sub

    Try

      Me.UsrViewTaskList.SkipRefresh = True

      Dim vIsSaved As Boolean = False
      Dim FieldDescriptor As Act.Framework.Activities.ActivityFieldDescriptor = HostFramework.Activities.GetFieldDescriptor(e.Column.Key.Replace("ACTIVITY ", ""))

      Dim vCurrent As Act.Framework.Activities.Activity = sender.getrow(sender.row).DataRow.item("ACTActivity")
      If vCurrent Is Nothing Then
        MessageBox.Show("Could not find activity." & vbCr & "It may have been removed or cleared.", "I-Tasks/Activities", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Exit Sub
      End If

      Select Case FieldDescriptor.Name.ToUpper

        Case "ISCLEARED"

          'Is the acitvity in clear state or not then open the clear message
          Dim vEditStyle As Gallanex.Common.Classes.Activities.EditStyle = Gallanex.Common.Classes.Activities.GetEditStyle(Me.UsrViewTaskList.odsTypesEditForms, vCurrent.TypeName)

          If Me.UsrViewTaskList.EntityViewMode = Utilities.GallanexEnumorators.EntityViewMode.ViewListDefault Or Me.UsrViewTaskList.EntityViewMode = Utilities.GallanexEnumorators.EntityViewMode.ViewListCalendar Then
            vEditStyle = Activities.EditStyle.ModalDialog
          End If

          If My.Computer.Keyboard.CtrlKeyDown And My.Computer.Keyboard.AltKeyDown Then
            vEditStyle = Activities.EditStyle.DocumentWindow
          End If

          If Gallanex.Common.Classes.Activities.ClearActivity(Me.HostApplication, Me.HostFramework, vCurrent, Nothing, vEditStyle) = System.Windows.Forms.DialogResult.OK Then
            vIsSaved = True
          End If

        ' Reached only for the exact key "ACTIVITY ISPRIVATE", which CellUpdated ignores. The
        ' stored flag is inverted rather than taken from the cell.
        Case "ISPRIVATE"

          If vCurrent.IsPrivate() = False Then
            vCurrent.IsPrivate = True
            vIsSaved = True
          Else
            vCurrent.IsPrivate = False
            vIsSaved = True
          End If

      End Select

      If vIsSaved Then
        vIsSaved = False

        vCurrent.Update()
        ' SkipRefresh is lowered before RefreshTaskListPlus runs, so the refresh is not made while
        ' the flag is still raised.
        Me.UsrViewTaskList.SkipRefresh = False
        Me.UsrViewTaskList.RefreshTaskListPlus()

      End If


    Catch ex As Exception
      LogError.Write(ex, "GridExActivities_CellValueChanged")
    Finally
      Me.UsrViewTaskList.SkipRefresh = False
    End Try

  End Sub

  ''' <summary>
  ''' The column button clears or unclears the row's activity. Edit style follows the view-mode rule
  ''' without the Ctrl+Alt override, and the dialog result is not used to refresh the view here.
  ''' </summary>
  Private Sub GridExActivities_ColumnButtonClick(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs)

    Try

      If sender.getrow(sender.row).datarow IsNot Nothing Then
        Dim WorkActivity As Activities.Activity = sender.getrow(sender.row).datarow.item("ACTActivity")
        If WorkActivity Is Nothing Then
          MessageBox.Show("Could not find activity." & vbCr & "It may have been removed or cleared.", "I-Tasks/Activities", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
          Exit Sub
        End If

        If WorkActivity.IsCleared Then
          Gallanex.Common.Classes.Activities.UnClearActivity(Me.HostApplication, WorkActivity)
        Else

          'Is the acitvity in clear state or not then open the clear message
          Dim vEditStyle As Gallanex.Common.Classes.Activities.EditStyle = Gallanex.Common.Classes.Activities.GetEditStyle(Me.UsrViewTaskList.odsTypesEditForms, WorkActivity.TypeName)

          If Me.UsrViewTaskList.EntityViewMode = Utilities.GallanexEnumorators.EntityViewMode.ViewListDefault Or Me.UsrViewTaskList.EntityViewMode = Utilities.GallanexEnumorators.EntityViewMode.ViewListCalendar Then
            vEditStyle = Activities.EditStyle.ModalDialog
          End If

          Gallanex.Common.Classes.Activities.ClearActivity(Me.HostApplication, Me.HostFramework, WorkActivity, Nothing, vEditStyle)
        End If
      End If

    Catch ex As Exception
      LogError.Write(ex, "GridExActivities_DoubleClick")
    End Try
  End Sub

  ''' <summary>
  ''' The status label shows the current count of selected items, e.g. "Selected 3".
  ''' </summary>
  Private Sub GridExActivities_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    Me.UsrViewTaskList.lblSelectedText.Text = "Selected " & GridExActivities.SelectedItems.Count.ToString
  End Sub

  ''' <summary>
  ''' Opens the row's activity in its editor, unless the activity is private and the logged-in user
  ''' is not its organizer. Afterwards both the task array and the grid are refreshed.
  ''' </summary>
  Private Sub GridExActivities_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)

    Try

      If sender.getrow(sender.row).datarow IsNot Nothing Then
        Windows.Forms.Cursor.Current = Cursors.WaitCursor
        Dim vActivityShow As Activities.Activity = sender.getrow(sender.row).datarow.item("ACTActivity")
        Dim vEditStyle As Gallanex.Common.Classes.Activities.EditStyle = Gallanex.Common.Classes.Activities.GetEditStyle(Me.UsrViewTaskList.odsTypesEditForms, vActivityShow.TypeName)

        If (vActivityShow.IsPrivate = True) And (vActivityShow.IsLoggedUserOrganizer = False) Then
          MessageBox.Show("This activity is private.", "I-Calendar", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else

          ' Same edit-style rule as the click path: view mode can force a modal dialog, and
          ' Ctrl+Alt forces a document window.
          If Me.UsrViewTaskList.EntityViewMode = Utilities.GallanexEnumorators.EntityViewMode.ViewListDefault Or Me.UsrViewTaskList.EntityViewMode = Utilities.GallanexEnumorators.EntityViewMode.ViewListCalendar Then
            vEditStyle = Activities.EditStyle.ModalDialog
          End If

          If My.Computer.Keyboard.CtrlKeyDown And My.Computer.Keyboard.AltKeyDown Then
            vEditStyle = Activities.EditStyle.DocumentWindow
          End If

          ' The managers are fetched again here and passed to EditActivity, rather than taken from
          ' the cached properties.
          Dim vEntityManagerExtended As CustomSubEntityManager(Of CustomSubEntityGallanex) = CustomSubEntity.GetEntityManager(HostFramework, ACTData.GALLANEX_EXTENDED_ACTIVITY)
          Dim vEntityManagerRelation As CustomSubEntityManager(Of CustomSubEntityGallanex) = CustomSubEntity.GetEntityManager(HostFramework, ACTData.GALLANEX_RELATION_ENTITY_NAME)

          Gallanex.Common.Classes.Activities.EditActivity(Me.HostApplication, Me.HostFramework, Me.UsrViewTaskList.EntityDataMode, vActivityShow, False, vEditStyle, vEntityManagerExtended, vEntityManagerRelation)

          Me.UsrViewTaskList.RefreshTaskListArray()
          Me.UsrViewTaskList.RefreshTaskListGridEx()

        End If

        ' The wait cursor is reset after both the private-activity branch and the edit branch.
        Windows.Forms.Cursor.Current = Cursors.Default

      End If

    Catch ex As Exception
      LogError.Write(ex, "GridExActivities_DoubleClick")
    End Try

  End Sub

  ''' <summary>
  ''' Before the grid switches layouts, Update stores the current grid settings into the layout
  ''' being left; with no current layout nothing is stored.
  ''' </summary>
  Private Sub GridExActivities_CurrentLayoutChanging(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
    If Not GridExActivities.CurrentLayout Is Nothing Then
      GridExActivities.CurrentLayout.Update()
    End If
  End Sub

  ''' <summary>
  ''' Colours the current row for the first selected activity. The extended entity must exist or be
  ''' created by setActivityExtenedEntity, and the extended manager must know a "ColorInList" field.
  ''' The selection is cleared afterwards.
  ''' </summary>
  Friend Sub GridExActivities_ApplyColor(ByVal Color As System.Drawing.Color)

    Try

      If Me.GridExActivities.SelectedItems.Count = 0 Then Exit Sub

      ' Only the first selected item supplies the activity, even when several rows are selected.
      Dim CurrentActivity As Activities.Activity = GridExActivities.SelectedItems(0).GetRow.DataRow.item("ACTActivity")
      If CurrentActivity Is Nothing Then Exit Sub

      Dim EntityManagerExtended As CustomSubEntityManager(Of CustomSubEntityGallanex) = CustomSubEntity.GetEntityManager(HostFramework, ACTData.GALLANEX_EXTENDED_ACTIVITY)
      Dim EntityManagerRelation As CustomSubEntityManager(Of CustomSubEntityGallanex) = CustomSubEntity.GetEntityManager(HostFramework, ACTData.GALLANEX_RELATION_ENTITY_NAME)
      Dim CustomActivity As CustomSubEntityGallanex = CustomSubEntityRelations.setActivityExtenedEntity(Me.HostApplication, Me.HostFramework, Me.UsrViewTaskList.EntityDataMode, CurrentActivity, EntityManagerExtended, EntityManagerRelation)

      If CustomActivity IsNot Nothing Then
        Dim i As Integer = GridExActivities.Row
        Dim vCustomFieldDescriptorColor As Act.Framework.CustomEntities.CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByANYString("ColorInList", Me.UsrViewTaskList.EntityManagerExtended)
        If vCustomFieldDescriptorColor IsNot Nothing Then

          Dim tmRow As GridEXRow = GridExActivities.GetRow(GridExActivities.Row)
          Dim tmStyle As New GridEXFormatStyle
          tmStyle.BackColor = Color

          ' The colour is applied as the RowStyle of the grid's current row, which is not
          ' necessarily the first selected item.
          tmRow.RowStyle = tmStyle

          GridExActivities.SelectedItems.Clear()
        End If
      End If

    Catch ex As Exception
      LogError.Write(ex, "GridExActivities_ApplyColor")
    End Try

  End Sub

  ''' <summary>
  ''' Every header click flips the stored direction, whichever column was clicked, so
  ''' SortKeysChanged uses the flipped value.
  ''' </summary>
  Private Sub GridExActivities_ColumnHeaderClick(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs)
    If SrtOrderPriority = SortOrder.Ascending Then
      SrtOrderPriority = SortOrder.Descending
    Else
      SrtOrderPriority = SortOrder.Ascending
    End If
  End Sub


  ''' <summary>
  ''' Replaces a sort on the Priority column with a sort on "ACTIVITY PrioritySortID" in the stored
  ''' direction. With no sort keys, SortKeys(0) fails and the catch logs it.
  ''' </summary>
  Private Sub GridExActivities_SortKeysChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    Try

      If GridExActivities.RootTable.SortKeys(0).Column.DataMember.Replace("ACTIVITY ", "").ToString.ToUpper = "PRIORITY" Then
        GridExActivities.RootTable.SortKeys.Clear()
        ' The replacement key's member reduces to "PRIORITYSORTID", not "PRIORITY". If this change
        ' raises SortKeysChanged again, it does not trigger another swap.
        GridExActivities.RootTable.SortKeys.Add(New GridEXSortKey(GridExActivities.RootTable.Columns("ACTIVITY PrioritySortID"), SrtOrderPriority))
      End If

    Catch ex As Exception
      LogError.Write(ex, "GridExActivities_SortKeysChanged")
    End Try

  End Sub

  ''' <summary>
  ''' Docks the filter editor at the top and sizes its panel to the editor's width and its height
  ''' plus 8 pixels; a 40-pixel editor gives a 48-pixel panel.
  ''' </summary>
  Private Sub FilterEditor1_ClientSizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles FilterEditor1.ClientSizeChanged
    Try

      DirectCast(sender, Janus.Windows.FilterEditor.FilterEditor).Dock = DockStyle.Top
      uiPanelFilter.ClientSize = New Size(DirectCast(sender, Janus.Windows.FilterEditor.FilterEditor).ClientSize.Width, DirectCast(sender, Janus.Windows.FilterEditor.FilterEditor).ClientSize.Height + 8)

    Catch ex As Exception
      LogError.Write(ex, "FilterEditor1_ClientSizeChanged")
    End Try
  End Sub

  Private Sub GridExActivities_RowDrag(sender As Object, e As Janus.Windows.GridEX.RowDragEventArgs) Handles GridExActivities.RowDrag

  End Sub
  Private Sub GridExActivities_DragOver(sender As Object, e As DragEventArgs) Handles GridExActivities.DragOver

  End Sub

  Private Sub GridExActivities_DragDrop(sender As Object, e As DragEventArgs) Handles GridExActivities.DragDrop

  End Sub


End Class
