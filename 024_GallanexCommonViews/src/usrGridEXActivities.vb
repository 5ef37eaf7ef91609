' Displays activities in a Janus GridEX grid for an owning UsrViewTaskList and turns grid events
' into changes on activity and contact records of the host framework. The host application,
' framework and owner come in through the three-argument constructor. Most handlers call back into
' the owner for menus, view mode, edit-form settings, refresh calls and its SkipRefresh flag.
' Every record row's data row carries the activity object under "ACTActivity", and handlers read
' it from the current row before clearing, editing, opening or saving it. Edits go through
' EditingCell, which builds value lists or cancels, and then CellUpdated or CellValueChanged,
' which write the value back and call Update.
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.Utilities

Public Class usrGridEXActivities

#Region "eventsAndProperties"

    ''' <summary>
    ''' Used to send e-mail and to show contacts from link clicks and to refresh the application's
    ''' current contact list after a contact field is saved.
    ''' </summary>
    Dim HostApplication As Act.UI.ActApplication
    ''' <summary>
    ''' Used for field descriptors, pick lists, users, activity types and priorities, and for
    ''' looking up activities and contacts.
    ''' </summary>
    Dim HostFramework As Act.Framework.ActFramework
    ''' <summary>
    ''' The owning task-list view. Handlers read its EntityViewMode, odsTypesEditForms,
    ''' EntityDataMode and context menus from here. They also set its SkipRefresh flag and call its
    ''' refresh methods, so it must be set before handlers are attached.
    ''' </summary>
    Friend UsrViewTaskList As UsrViewTaskList

    ''' <summary>
    ''' Designer-only constructor. It leaves HostApplication, HostFramework and UsrViewTaskList as
    ''' Nothing, so any handler that reaches them would fail until they are set.
    ''' </summary>
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub
    ''' <summary>
    ''' Working constructor. It stores the three references that nearly every handler depends on,
    ''' then prepares the grid.
    ''' </summary>
    Public Sub New(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework, ByVal UsrViewTaskList As UsrViewTaskList)
        'This is just for setting the controls on the form: Size and location.
        InitializeComponent()
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.UsrViewTaskList = UsrViewTaskList


        ' Clears any filter condition left on the root table so the grid starts with no filter
        ' applied.
        Me.GridExActivities.RootTable.FilterCondition = Nothing

        ' Applies the shared default GridEX style before any handlers are attached.
        GridExFunctions.GridExSetDefaultStyle(GridExActivities)

    End Sub
    ''' <summary>
    ''' Column under the pointer at the last right-click on a column header. It is set in MouseDown
    ''' before the column context menu opens and is Friend, so code outside this class can read it.
    ''' </summary>
    Friend CurrentGridEXColumn As Janus.Windows.GridEX.GridEXColumn

#End Region

#Region "GridEX"
    ''' <summary>
    ''' Sort direction used when a Priority sort is replaced by the PrioritySortID column in
    ''' SortKeysChanged. It flips on every column header click, whichever column was clicked.
    ''' </summary>
    Private SrtOrderPriority As Janus.Windows.GridEX.SortOrder = Janus.Windows.GridEX.SortOrder.Ascending

    ''' <summary>
    ''' Attaches the grid event handlers of this control.
    ''' </summary>
    Friend Sub GridEXAddHandlers()
        ' Detaching first keeps repeated calls from stacking a second copy of each handler, which
        ' would make edits, clears and refreshes run twice.
        GridEXRemoveHandlers()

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
    ''' Detaches the same set of handlers that GridEXAddHandlers attaches. Removing a handler that
    ''' is not attached does nothing, so this is safe to call on its own.
    ''' </summary>
    Friend Sub GridEXRemoveHandlers()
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
    ''' In the total row the typed text is kept as the value unchanged, so no parsing into the
    ''' column's data type is attempted there.
    ''' </summary>
    Private Sub GridExActivities_ParseEditValue(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ParseEditValueEventArgs)
        If e.Row.RowType = Janus.Windows.GridEX.RowType.TotalRow Then
            e.ConvertedValue = e.Value
        End If
    End Sub

    ''' <summary>
    ''' Runs the shared ApplyFilter only when the current row is the filter row, so filter-row edits
    ''' are what trigger it.
    ''' </summary>
    Private Sub GridExActivities_ApplyingFilter(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
        If GridExActivities.FilterRow.Position = GridExActivities.Row Then
            ' Goes through the owner's usrGridEXActivities reference to pick the grid that gets
            ' filtered.
            With Me.UsrViewTaskList.usrGridEXActivities
                GridExFunctions.ApplyFilter(.GridExActivities)
            End With
        End If
    End Sub

    ''' <summary>
    ''' When the grid's current row equals -2, reapplies the filter to the owner's activities grid.
    ''' The sender is late-bound, so its Row property is resolved at run time.
    ''' </summary>
    Private Sub GridEX1_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If sender.Row = -2 Then
            With Me.UsrViewTaskList.usrGridEXActivities
                GridExFunctions.ApplyFilter(.GridExActivities)
            End With
        End If
    End Sub

    ''' <summary>
    ''' Same test as the changed handler, run before the current cell moves.
    ''' </summary>
    Private Sub GridEX1_CurrentCellChanging(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.CurrentCellChangingEventArgs)
        If sender.Row = -2 Then
            With Me.UsrViewTaskList.usrGridEXActivities
                GridExFunctions.ApplyFilter(.GridExActivities)
            End With
        End If
    End Sub

    ''' <summary>
    ''' Replaces the display text of age columns with a computed age. Only record rows backed by a
    ''' data row are touched, and only visible cells with a non-null value.
    ''' </summary>
    Private Sub GridExActivities_FormattingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridExActivities.FormattingRow
        Try
            If e.Row.RowType = Janus.Windows.GridEX.RowType.Record Then
                If e.Row.DataRow IsNot Nothing Then
                    For Each cell As Janus.Windows.GridEX.GridEXCell In e.Row.Cells
                        If cell.Column.Visible And Not cell.Value Is DBNull.Value Then
                            ' The column's FormatString selects the interval. For example, a
                            ' column whose FormatString is "AGE:YM" passes YEARS_MONTHS, and
                            ' "AGE:D" passes DAYS. Every code passes the same fixed date literal
                            ' as the third argument. Only cell.Text is set, so cell.Value keeps
                            ' the raw value.
                            Select Case cell.Column.FormatString
                                Case "AGE:D"
                                    cell.Text = DateStrings.CalculateAge(cell.Value, Gallanex.Common.Utilities.DateStrings.AgeInterval.DAYS, #1/1/1700#)
                                Case "AGE:M"
                                    cell.Text = DateStrings.CalculateAge(cell.Value, Gallanex.Common.Utilities.DateStrings.AgeInterval.MONTHS, #1/1/1700#)
                                Case "AGE:MD"
                                    cell.Text = DateStrings.CalculateAge(cell.Value, Gallanex.Common.Utilities.DateStrings.AgeInterval.MONTHS_DAYS, #1/1/1700#)
                                Case "AGE:Y"
                                    cell.Text = DateStrings.CalculateAge(cell.Value, Gallanex.Common.Utilities.DateStrings.AgeInterval.YEARS, #1/1/1700#)
                                Case "AGE:YM"
                                    cell.Text = DateStrings.CalculateAge(cell.Value, Gallanex.Common.Utilities.DateStrings.AgeInterval.YEARS_MONTHS, #1/1/1700#)
                                Case "AGE:YMD"
                                    cell.Text = DateStrings.CalculateAge(cell.Value, Gallanex.Common.Utilities.DateStrings.AgeInterval.YEARS_MONTHS_DAYS, #1/1/1700#)
                                Case Else
                                    'Do nothing if no format is set.
                            End Select
                        End If
                    Next
                End If
            End If
        Catch ex As Exception
            ' An exception on any cell stops formatting of the rest of that row, and it is logged
            ' under the older handler name.
            LogError.Write(ex, "GridEX1_FormattingRow")
        End Try
    End Sub

    ''' <summary>
    ''' Right-click opens a context menu chosen by the grid area hit. A non-right click on a cell of
    ''' the IsCleared column clears or un-clears that row's activity.
    ''' </summary>
    Private Sub GridExActivities_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Try
            'Handle the context menu clicks here. I.E. right mouse clicks
            If e.Button = Windows.Forms.MouseButtons.Right Then
                Dim ga As Janus.Windows.GridEX.GridArea = GridExActivities.HitTest(e.X, e.Y)
                ' A right-click on the group-by area does nothing.
                If ga = Janus.Windows.GridEX.GridArea.Group Then

                ElseIf ga = Janus.Windows.GridEX.GridArea.Column Then
                    ' Stored for the owner's column menu commands, which act on this column after
                    ' the menu closes.
                    CurrentGridEXColumn = GridExActivities.ColumnFromPoint(e.X, e.Y)

                    'Handle the Column context menu. GridEXColumn
                    If GridExActivities.ColumnAutoResize Then
                        Me.UsrViewTaskList.mnuColumnsAutoFit.Text = "Turn Auto-Fit OFF"
                    Else
                        Me.UsrViewTaskList.mnuColumnsAutoFit.Text = "Turn Auto-Fit ON (No Scroll)"
                    End If

                    ' A column counts as frozen when its zero-based position falls within the
                    ' frozen count. With 3 frozen columns, the column at position 2 gives 3 >= 3
                    ' and shows "UnFreeze Columns". The column at position 3 gives 3 >= 4, which
                    ' is false, and shows "Freeze Column".
                    If GridExActivities.FrozenColumns >= CurrentGridEXColumn.Position + 1 Then
                        Me.UsrViewTaskList.mnuColumnsFrozen.Text = "UnFreeze Columns"
                    Else
                        Me.UsrViewTaskList.mnuColumnsFrozen.Text = "Freeze Column"
                    End If

                    Me.UsrViewTaskList.ContextMenuColumns.Show(Me)
                Else

                    ' The activity context menu is shown only while the grid's EditMode is EditOn.
                    ' In other modes a right-click on cells shows nothing.
                    If GridExActivities.EditMode = Janus.Windows.GridEX.EditMode.EditOn Then
                        Dim gxr As Janus.Windows.GridEX.GridEXRow
                        ' Binds the owner's activity menu to the grid and lets the owner enable or
                        ' disable its items before the menu is shown.
                        Me.UsrViewTaskList.UiCommandManager1.SetContextMenu(GridExActivities, Me.UsrViewTaskList.ContextMenuACT)
                        Me.UsrViewTaskList.SetMenuConditions()


                        gxr = GridExActivities.GetRow()

                        Me.UsrViewTaskList.ContextMenuACT.Show(Me)
                    End If

                End If
            Else

                'This handles the click event on the UnClear Activity.
                If GridExActivities.HitTest(e.X, e.Y) = Janus.Windows.GridEX.GridArea.Cell Then
                    Dim gxc As Janus.Windows.GridEX.GridEXColumn
                    gxc = GridExActivities.ColumnFromPoint(e.X, e.Y)

                    ' The column is matched on its data member, compared upper-cased, so any
                    ' casing of "ACTIVITY IsCleared" counts.
                    If gxc.DataMember.ToUpper = "ACTIVITY ISCLEARED" Then
                        Dim a As Act.Framework.Activities.Activity = sender.GetRow(sender.row).datarow.item("ACTActivity")

                        ' An already cleared activity goes through the un-clear dialog, and the
                        ' list is refreshed only when that dialog returns OK.
                        If a.IsCleared Then
                            If Classes.Activities.UnClearActivity(a) = Windows.Forms.DialogResult.OK Then
                                Me.UsrViewTaskList.RefreshTaskListPlus()
                            End If
                        Else
                            ' The edit style starts from the per-type setting in the owner's
                            ' odsTypesEditForms. HelpDesk and CalendarManager views force the
                            ' dialog style. Holding Ctrl and Alt together forces the Outlook
                            ' style, and because that check runs last it wins over the view-mode
                            ' override.
                            Dim activityEditStyle As Classes.Activities.EditStyle = Classes.Activities.GetEditStyle(UsrViewTaskList.odsTypesEditForms, a.TypeName)
                            If UsrViewTaskList.EntityViewMode = GallanexEnumorators.EntityViewMode.HelpDesk Or UsrViewTaskList.EntityViewMode = GallanexEnumorators.EntityViewMode.CalendarManager Then
                                activityEditStyle = Classes.Activities.EditStyle.EditDialog
                            End If

                            If My.Computer.Keyboard.CtrlKeyDown And My.Computer.Keyboard.AltKeyDown Then
                                activityEditStyle = Classes.Activities.EditStyle.EditOutLook
                            End If

                            ' Refresh runs only when clearing returns OK. Conflicts view rebuilds
                            ' its array-based list, and every other view refreshes the regular
                            ' list.
                            If Classes.Activities.ClearActivity(Me.HostFramework, a, Nothing, activityEditStyle) = Windows.Forms.DialogResult.OK Then
                                If UsrViewTaskList.EntityViewMode = GallanexEnumorators.EntityViewMode.Conflicts Then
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
            ' Failures, including a row without an activity, are logged and not shown to the user.
            LogError.Write(ex, "GridExActivities_MouseDown")
        End Try
    End Sub


    Private Sub GridExActivities_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub


    ''' <summary>
    ''' Supplies the form's RichTextBox (rtfControl) as the custom editor for the activity's
    ''' Details, loaded as RTF or plain text.
    ''' </summary>
    Private Sub GridExActivities_InitCustomEdit(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.InitCustomEditEventArgs)
        Try
            If e.Row.RowType = Janus.Windows.GridEX.RowType.Record Then
                Dim a As Act.Framework.Activities.Activity = sender.GetRow(sender.row).datarow.item("ACTActivity")

                ' A missing activity shows a warning and leaves EditControl unset, so the grid
                ' receives no custom editor for this edit.
                If a Is Nothing Then
                    MessageBox.Show("Could not find activity." & vbCr & "It may have been removed or cleared.", "Impact - Task List Plus", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
                End If

                e.EditControl = rtfControl

                ' Details are treated as RTF only when they start exactly with "{\rtf" at index 0.
                ' For example, "{\rtf1\ansi ..." is loaded through Rtf, while "Call back Monday"
                ' is loaded through Text. Leading spaces before the marker make it plain text.
                If a.Details.IndexOf("{\rtf") = 0 Then
                    CType(e.EditControl, RichTextBox).Rtf = a.Details
                Else
                    CType(e.EditControl, RichTextBox).Text = a.Details
                End If

            End If
        Catch ex As Exception
            LogError.Write(ex, "GridExActivities_InitCustomEdit")
        End Try
    End Sub


    ''' <summary>
    ''' Writes the RichTextBox content back to the activity when the custom edit ends, but only if
    ''' it differs from what was stored.
    ''' </summary>
    Private Sub GridExActivities_EndCustomEdit(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.EndCustomEditEventArgs)
        Try
            If e.Row.RowType = Janus.Windows.GridEX.RowType.Record Then
                Dim a As Act.Framework.Activities.Activity = sender.GetRow(sender.row).datarow.item("ACTActivity")

                If a Is Nothing Then
                    MessageBox.Show("Could not find activity." & vbCr & "It may have been removed or cleared.", "Impact - Task List Plus", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
                End If

                Dim updated As Boolean = False
                ' The comparison follows the same RTF test used when the editor was loaded, so RTF
                ' details are compared as RTF and plain details as text.
                If a.Details.IndexOf("{\rtf") = 0 Then
                    If rtfControl.Rtf <> a.Details Then
                        updated = True
                    End If
                Else
                    If rtfControl.Text <> a.Details Then
                        updated = True
                    End If
                End If

                If updated Then
                    ' Whichever form was compared, the control's RTF is what gets stored, so
                    ' plain-text details are saved in RTF form after any change. Update persists
                    ' the activity.
                    a.Details = rtfControl.Rtf
                    a.Update()
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "GridExActivities_EndCustomEdit")
        End Try
    End Sub


    ''' <summary>
    ''' While the left button is held in multiple-selection mode, moving over a row adds that row to
    ''' the selection.
    ''' </summary>
    Private Sub GridExActivities_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If GridExActivities.SelectionMode = Janus.Windows.GridEX.SelectionMode.MultipleSelection Then
            If e.Button = Windows.Forms.MouseButtons.Left Then
                Dim gr As Janus.Windows.GridEX.GridEX

                gr = sender
                Dim PositionMouse As Integer = gr.RowPositionFromPoint(e.X, e.Y)

                If PositionMouse >= 0 Then 'Negative positions are no row
                    Dim gxSelRow As Janus.Windows.GridEX.GridEXSelectedItem
                    Dim AddNew As Boolean = True
                    ' Scans the whole selection, so a row already selected is never added twice.
                    For Each gxSelRow In GridExActivities.SelectedItems
                        If gxSelRow.Position = PositionMouse Then
                            AddNew = False
                        End If
                    Next

                    ' Rows are added only once two or more items are already selected. With one
                    ' selected row, dragging does not grow the selection. With rows 2 and 3
                    ' selected, moving over row 5 adds row 5.
                    If AddNew And GridExActivities.SelectedItems.Count > 1 Then 'Issue with SHIFT handled here by utilizing the
                        GridExActivities.SelectedItems.Add(PositionMouse)
                    End If
                End If
            End If
        End If
    End Sub


    ''' <summary>
    ''' Acts on the text of a link cell. It opens a web address, sends an e-mail, opens a file or
    ''' folder, or else navigates to the activity's contact. The checks run in that order and the
    ''' first match wins.
    ''' </summary>
    Private Sub GridExActivities_LinkClicked(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs)
        Try
            ' The value comes from the current row's data row under the current column's data
            ' member. A DBNull value becomes an empty string through ToString and stops here.
            Dim fieldValue As String = sender.GetRow(sender.row).datarow.item(sender.currentcolumn.datamember.ToString).ToString

            If fieldValue = String.Empty Then
                Exit Sub 'No action necessary.
            End If

            Dim sr As Act.Framework.Activities.Activity = Nothing

            sr = sender.GetRow(sender.row).datarow.item("ACTActivity")

            Dim webAddress As Uri = Nothing

            ' Text must contain "WWW", in any case, and also form a valid http or https address.
            ' Text that contains "www" but fails that test falls through to the e-mail, file and
            ' folder checks.
            If fieldValue.ToUpper.IndexOf("WWW") <> -1 AndAlso TryGetWebAddress(fieldValue, webAddress) Then
                System.Diagnostics.Process.Start(webAddress.AbsoluteUri)
            ElseIf fieldValue.IndexOf("@") <> -1 Then
                ' With Act e-mail available, the activity itself is sent through the host's e-mail
                ' manager. Otherwise the cell text is handed to the shell as a mailto link.
                If Act.UI.ActEnvironment.CanEmail() Then
                    HostApplication.UIEmailManager.SendActivityAsEmail(sr, True, False)
                Else
                    fieldValue = "mailto:" & fieldValue
                    System.Diagnostics.Process.Start(fieldValue)
                End If
            ElseIf System.IO.File.Exists(fieldValue) = True Then 'Must be a folder location or a document to be opened.
                System.Diagnostics.Process.Start(fieldValue)
            ElseIf System.IO.Directory.Exists(fieldValue) = True Then
                System.Diagnostics.Process.Start(fieldValue)
            Else
                Dim c As Act.Framework.Activities.ActivityList
                ' Anything else is treated as a link to the activity. It looks up the row's
                ' ActivityId, restricted to the parent instance of a recurring series.
                c = Classes.Activities.GetActivityListByGuid(HostFramework, sender.GetRow(sender.row).datarow.item("ACTIVITY ActivityId"), Act.Framework.Activities.FirstInstanceRestriction.ParentOnly)

                ' No activity found: rows whose priority text contains "Event" still open the
                ' contact tied to that activity id, and any other row gets the not-found warning.
                If c.Count = 0 Then
                    Dim exists As Boolean = False
                    If sender.GetRow(sender.row).datarow.item("ACTIVITY Priority") Is Nothing OrElse sender.GetRow(sender.row).datarow.item("ACTIVITY Priority") Is DBNull.Value Then

                    Else
                        If sender.GetRow(sender.row).datarow.item("ACTIVITY Priority").indexof("Event") <> -1 Then
                            exists = True
                        End If
                    End If
                    If exists Then
                        Classes.ACTAPPFunctions.ShowContact(HostApplication, Gallanex.Common.Classes.Activities.GetCurrentContact(HostFramework, sender.GetRow(sender.row).datarow.Item("ACTIVITY ActivityId").ToString, True))
                    Else
                        MessageBox.Show("Could not find activity." & vbCr & "It may have been removed or cleared.", "Impact - Task List Plus", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If
                    Exit Sub
                Else
                    ' Rows in the "ParenttoChild" child table open the contact named in their own
                    ' ContactID column. Root rows go to the contact of the first activity found.
                    If sender.CurrentColumn.Table.Datamember = "ParenttoChild" Then
                        Classes.ACTAPPFunctions.ShowContact(HostApplication, Classes.Activities.GetCurrentContact(HostFramework, sender.GetRow(sender.row).datarow.item("ContactID").ToString, True))
                    Else
                        Classes.Activities.GotoActivityContact(HostFramework, c(0))
                    End If
                End If


                Exit Sub
            End If
        Catch ex As Exception
            LogError.Write(ex, "GridExActivities_LinkClicked")
        End Try
    End Sub

    ''' <summary>
    ''' Normalises a cell value into an absolute web address. It returns True and the Uri only for
    ''' http or https with a non-empty host. On any other result, address is reset to Nothing.
    ''' </summary>
    Private Shared Function TryGetWebAddress(ByVal value As String, ByRef address As Uri) As Boolean
        Dim text As String = value.Trim()
        If text.IndexOf("://") = -1 Then
            text = "http://" & text
        End If

        If Uri.TryCreate(text, UriKind.Absolute, address) AndAlso (address.Scheme = Uri.UriSchemeHttp OrElse address.Scheme = Uri.UriSchemeHttps) AndAlso address.Host.Length > 0 Then
            Return True
        End If

        address = Nothing
        Return False
    End Function


    ''' <summary>
    ''' Decides whether a cell may be edited and, when it may, fills the column's drop-down value
    ''' list from Act pick lists, users, activity types or priorities.
    ''' </summary>
    Private Sub GridExActivities_EditingCell(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.EditingCellEventArgs)
        Try
            Dim columnkey As String = e.Column.Key
            ' Contact columns are marked by a Tag of "TBL_CONTACT". Every other column is treated
            ' as an activity field.
            Dim contactrowfield As Object = e.Column.Tag

            If contactrowfield = "TBL_CONTACT" Then
                Dim CurrentContact As Act.Framework.Contacts.ContactFieldDescriptor

                ' A contact field can be edited only when exactly one contact is attached.
                ' Otherwise the edit is cancelled, with a message only if the field is a known
                ' contact field.
                If sender.GetRow(sender.row).datarow.item("ACTIVITY ContactCount") <> 1 Then 'This is for Cell display of all contacts, including the * in the cell string.
                    CurrentContact = Classes.Contacts.GetContactFieldDescriptorByDisplayName(HostFramework, e.Column.DataMember)

                    If CurrentContact Is Nothing Then
                        e.Cancel = True
                    Else
                        MessageBox.Show("Multiple contacts are attached to this activity." & vbCr & vbCr & "This field can not be edited at this time.", "Impact - Task List Plus", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        e.Cancel = True
                        Exit Sub
                    End If
                Else

                    Dim ContactField As Act.Framework.Contacts.ContactFieldDescriptor = Classes.Contacts.GetContactFieldDescriptorByDisplayName(HostFramework, e.Column.DataMember)

                    If ContactField Is Nothing Then
                        MessageBox.Show("This field was not found and can not be edited. #EditCell TBL_Contact Field: " & e.Column.DataMember.ToString, "Impact - Task List Plus", MessageBoxButtons.OK, MessageBoxIcon.Information)

                        e.Cancel = True
                    Else
                        ' A read-only field cancels the edit, but the pick list below is still
                        ' loaded into the column.
                        If ContactField.IsReadOnly Then
                            e.Cancel = True
                        End If

                        ' If the field has a pick list, its item values serve as both value and
                        ' display text. LimitToList is turned off so free text stays allowed.
                        Dim contactpicklist As Act.Framework.PickLists.PickList = HostFramework.PickLists.GetPickLists(ContactField)

                        If Not contactpicklist Is Nothing Then
                            If Not e.Column.HasValueList Then
                                e.Column.HasValueList = True
                            End If

                            If e.Column.LimitToList Then
                                e.Column.LimitToList = False
                            End If

                            With e.Column.ValueList
                                .Clear()
                                For i As Int32 = 0 To contactpicklist.Items.Count - 1
                                    .Add(New Janus.Windows.GridEX.GridEXValueListItem(contactpicklist.Items(i).Value, contactpicklist.Items(i).Value))
                                Next

                                If Not e.Column.EditType = Janus.Windows.GridEX.EditType.MultiColumnDropDownList Then
                                    e.Column.EditType = Janus.Windows.GridEX.EditType.MultiColumnDropDownList
                                End If

                                If Not e.Column.CompareTarget = Janus.Windows.GridEX.ColumnCompareTarget.Text Then
                                    e.Column.CompareTarget = Janus.Windows.GridEX.ColumnCompareTarget.Text
                                End If

                                If Not e.Column.DefaultGroupInterval = Janus.Windows.GridEX.GroupInterval.Text Then
                                    e.Column.DefaultGroupInterval = Janus.Windows.GridEX.GroupInterval.Text
                                End If

                            End With

                        End If
                    End If
                End If
            Else
                ' The activity field descriptor is found by stripping the "ACTIVITY " prefix from
                ' the column key. For example, "ACTIVITY Priority" looks up "Priority".
                Dim rowfield As Act.Framework.Activities.ActivityFieldDescriptor = HostFramework.Activities.GetFieldDescriptor(columnkey.Replace("ACTIVITY ", ""))
                Dim workField As Act.Framework.Activities.ActivityField
                Dim pickCells As Act.Framework.PickLists.PickList = Nothing

                ' Read-only activity fields are cancelled, except ScheduledBy, which is left
                ' editable and gets its pick list.
                If rowfield.IsReadOnly Then
                    workField = rowfield.Field
                    If workField = Act.Framework.Activities.ActivityField.ScheduledBy Then
                        pickCells = HostFramework.PickLists.GetPickLists(rowfield)
                    Else
                        e.Cancel = True 'Do not allow editing of other cells here.
                    End If
                Else
                    pickCells = HostFramework.PickLists.GetPickLists(rowfield)
                End If


                ' These three columns get lists limited to known entries. Item values are 1-based
                ' positions and the display text is the name. CellUpdated later matches on the
                ' display text, not the number.
                Select Case columnkey.Replace("ACTIVITY ", "").ToUpper
                    Case "SCHEDULEDFOR"
                        If Not e.Column.HasValueList Then
                            e.Column.HasValueList = True
                        End If

                        If Not e.Column.LimitToList Then
                            e.Column.LimitToList = True
                        End If

                        With e.Column.ValueList
                            .Clear()
                            Dim ix As Int32 = 1
                            ' For Scheduled For, the display names of all users are listed in the
                            ' order the framework returns them. The first user gets value 1, the
                            ' second 2, and so on.
                            For Each field As Act.Framework.Users.User In HostFramework.Users.Users
                                .Add(New Janus.Windows.GridEX.GridEXValueListItem(ix, field.DisplayName))
                                ix = ix + 1
                            Next

                            If Not e.Column.EditType = Janus.Windows.GridEX.EditType.MultiColumnDropDownList Then
                                e.Column.EditType = Janus.Windows.GridEX.EditType.MultiColumnDropDownList
                            End If

                            If Not e.Column.CompareTarget = Janus.Windows.GridEX.ColumnCompareTarget.Text Then
                                e.Column.CompareTarget = Janus.Windows.GridEX.ColumnCompareTarget.Text
                            End If

                            If Not e.Column.DefaultGroupInterval = Janus.Windows.GridEX.GroupInterval.Text Then
                                e.Column.DefaultGroupInterval = Janus.Windows.GridEX.GroupInterval.Text
                            End If

                        End With

                    Case "TYPE"
                        If Not e.Column.HasValueList Then
                            e.Column.HasValueList = True
                        End If

                        If Not e.Column.LimitToList Then
                            e.Column.LimitToList = True
                        End If

                        With e.Column.ValueList
                            .Clear()
                            Dim ix As Int32 = 1
                            ' Activity types are fetched with the argument True, and priorities
                            ' below with False, and each is numbered from 1 in returned order.
                            For Each field As Act.Framework.Activities.ActivityType In HostFramework.Activities.GetActivityTypes(True)
                                .Add(New Janus.Windows.GridEX.GridEXValueListItem(ix, field.Name))
                                ix = ix + 1
                            Next

                            If Not e.Column.EditType = Janus.Windows.GridEX.EditType.MultiColumnDropDownList Then
                                e.Column.EditType = Janus.Windows.GridEX.EditType.MultiColumnDropDownList
                            End If

                            If Not e.Column.CompareTarget = Janus.Windows.GridEX.ColumnCompareTarget.Text Then
                                e.Column.CompareTarget = Janus.Windows.GridEX.ColumnCompareTarget.Text
                            End If

                            If Not e.Column.DefaultGroupInterval = Janus.Windows.GridEX.GroupInterval.Text Then
                                e.Column.DefaultGroupInterval = Janus.Windows.GridEX.GroupInterval.Text
                            End If

                        End With

                    Case "PRIORITY"
                        If Not e.Column.HasValueList Then
                            e.Column.HasValueList = True
                        End If

                        If Not e.Column.LimitToList Then
                            e.Column.LimitToList = True
                        End If

                        With e.Column.ValueList
                            .Clear()
                            Dim ix As Int32 = 1
                            For Each field As Act.Framework.Activities.ActivityPriority In HostFramework.Activities.GetActivityPriorities(False)
                                .Add(New Janus.Windows.GridEX.GridEXValueListItem(ix, field.Name))
                                ix = ix + 1
                            Next

                            If Not e.Column.EditType = Janus.Windows.GridEX.EditType.MultiColumnDropDownList Then
                                e.Column.EditType = Janus.Windows.GridEX.EditType.MultiColumnDropDownList
                            End If

                            If Not e.Column.CompareTarget = Janus.Windows.GridEX.ColumnCompareTarget.Text Then
                                e.Column.CompareTarget = Janus.Windows.GridEX.ColumnCompareTarget.Text
                            End If

                            If Not e.Column.DefaultGroupInterval = Janus.Windows.GridEX.GroupInterval.Text Then
                                e.Column.DefaultGroupInterval = Janus.Windows.GridEX.GroupInterval.Text
                            End If

                        End With
                End Select

                ' When the field also has a pick list, the list built above is cleared and
                ' replaced by the pick-list values with LimitToList off. This happens for
                ' Scheduled For, Type or Priority too.
                If Not pickCells Is Nothing Then
                    If Not e.Column.HasValueList Then
                        e.Column.HasValueList = True
                    End If

                    If e.Column.LimitToList Then
                        e.Column.LimitToList = False 'Allow general data in the system. Even if it is removed. This record may have already used something from the picklist.
                    End If

                    With e.Column.ValueList
                        .Clear()
                        For i As Int32 = 0 To pickCells.Items.Count - 1
                            .Add(New Janus.Windows.GridEX.GridEXValueListItem(pickCells.Items(i).Value, pickCells.Items(i).Value))
                        Next

                        If Not e.Column.EditType = Janus.Windows.GridEX.EditType.MultiColumnDropDownList Then
                            e.Column.EditType = Janus.Windows.GridEX.EditType.MultiColumnDropDownList
                        End If

                        If Not e.Column.CompareTarget = Janus.Windows.GridEX.ColumnCompareTarget.Text Then
                            e.Column.CompareTarget = Janus.Windows.GridEX.ColumnCompareTarget.Text
                        End If

                        If Not e.Column.DefaultGroupInterval = Janus.Windows.GridEX.GroupInterval.Text Then
                            e.Column.DefaultGroupInterval = Janus.Windows.GridEX.GroupInterval.Text
                        End If

                    End With

                End If
            End If

        Catch ex As Exception
            ' Any failure, such as a column key that matches no activity field descriptor, cancels
            ' the edit rather than letting the cell open.
            e.Cancel = True
        End Try
    End Sub


    ''' <summary>
    ''' Writes an edited cell back to its activity or to the activity's first contact, then saves.
    ''' </summary>
    Private Sub GridExActivities_CellUpdated(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs)
        ' The key is tested as a substring of these constants. Keys such as "ACTIVITY IsCleared",
        ' "ACTIVITY IsPrivate" or even "ACTIVITY" all return early, while "ACTIVITY Regarding"
        ' continues.
        If "ACTIVITY ISCLEARED".IndexOf(e.Column.Key.ToUpper) <> -1 Then 'This is turned off.
            Exit Sub
        ElseIf "ACTIVITY ISPRIVATE".IndexOf(e.Column.Key.ToUpper) <> -1 Then
            Exit Sub 'This is handled in the CellValueChanged Event
        End If

        Try
            ' Commits the pending cell edit into the grid's data source before its values are read
            ' back.
            GridExActivities.UpdateData()

            ' Stays set while the write happens and is cleared in Finally on every path, including
            ' the early exit after the not-found warning.
            Me.UsrViewTaskList.SkipRefresh = True
            Dim UpdateActivity As Boolean = False
            Dim a As Act.Framework.Activities.Activity = sender.GetRow(sender.row).datarow.item("ACTActivity")

            If a Is Nothing Then
                MessageBox.Show("Could not find activity." & vbCr & "It may have been removed or cleared.", "Impact - Task List Plus", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            Dim contactfirstrowfield As Object = e.Column.Tag


            If contactfirstrowfield = "TBL_CONTACT" Then
                ' Contact columns always write to the first contact attached to the activity.
                ' EditingCell only allows these edits when exactly one contact is attached.
                Dim contact As Act.Framework.Contacts.Contact = Classes.Activities.GetCurrentContact(HostFramework, a.ActivityContacts(0).Key.ToString, True)
                Dim contactfield As Act.Framework.Contacts.ContactFieldDescriptor = Classes.Contacts.GetContactFieldDescriptorByDisplayName(HostFramework, e.Column.DataMember)


                ' For a read-only field the cell is reset to the contact's stored value, which
                ' undoes the edit on screen.
                If contactfield.IsReadOnly Then
                    GridExActivities.GetRow(GridExActivities.Row).Cells(e.Column).Value = contactfield.GetValue(contact)
                Else
                    ' The value is converted by the field's .NET type name, upper-cased. Strings
                    ' take the cell text. Dates are parsed from the text, and empty text is passed
                    ' as an empty string. Decimal, Int32 and Image take the cell value as it is.
                    Dim settype As String = contactfield.PropertyType.FullName.ToUpper.Trim
                    If settype = "SYSTEM.STRING" Then
                        contactfield.SetValue(contact, GridExActivities.GetRow(GridExActivities.Row).Cells(e.Column).Text)
                    ElseIf settype = "SYSTEM.DATETIME" Then
                        If GridExActivities.GetRow(GridExActivities.Row).Cells(e.Column).Text = String.Empty Then
                            contactfield.SetValue(contact, String.Empty)
                        Else
                            contactfield.SetValue(contact, Date.Parse(GridExActivities.GetRow(GridExActivities.Row).Cells(e.Column).Text))
                        End If
                    ElseIf settype = "SYSTEM.DECIMAL" Then
                        contactfield.SetValue(contact, GridExActivities.GetRow(GridExActivities.Row).Cells(e.Column).Value)
                    ElseIf settype = "SYSTEM.INT32" Then
                        contactfield.SetValue(contact, GridExActivities.GetRow(GridExActivities.Row).Cells(e.Column).Value)
                    ElseIf settype = "SYSTEM.DRAWING.IMAGE" Then
                        contactfield.SetValue(contact, GridExActivities.GetRow(GridExActivities.Row).Cells(e.Column).Value)
                    ElseIf settype = "SYSTEM.BOOLEAN" OrElse settype = "ACT.FRAMEWORK.CONTACTS.CONTACTTYPE" Then
                        'True / False Value returned from the Gridcell
                        If GridExActivities.GetRow(GridExActivities.Row).Cells(e.Column).Text.ToUpper.Trim = "FALSE" Then
                            contactfield.SetValue(contact, False)
                        Else
                            contactfield.SetValue(contact, True)
                        End If
                    Else
                        MessageBox.Show("Unknown ACT field type: " & contactfield.PropertyType.FullName.ToUpper.Trim & vbCr & "Can not update at this time:")
                    End If
                    ' Update runs after every branch above, including the unknown-type message, so
                    ' the contact is saved either way.
                    contact.Update()

                    ' If the edited contact is in the application's current contact list, that row
                    ' is refreshed so the main view shows the new value.
                    If Not HostApplication.ApplicationState.CurrentContactList Is Nothing Then
                        Dim Index As Int32 = HostApplication.ApplicationState.CurrentContactList.IndexOf(contact)
                        If Index <> -1 Then
                            HostApplication.ApplicationState.CurrentContactList.RefreshData(HostApplication.ApplicationState.CurrentContactList.IndexOf(contact))
                        End If
                    End If
                End If
            Else
                Dim rowField As Act.Framework.Activities.ActivityFieldDescriptor = HostFramework.Activities.GetFieldDescriptor(e.Column.Key.Replace("ACTIVITY ", ""))
                Dim rowFieldName As String = rowField.Name.ToUpper

                If rowFieldName = "ISCLEARED" Then
                    If GridExActivities.GetRow(GridExActivities.Row).Cells(e.Column.Key).Value IsNot DBNull.Value Then
                        rowField.SetValue(a, GridExActivities.GetRow(GridExActivities.Row).Cells(e.Column.Key).Value)
                        UpdateActivity = True
                    End If

                ElseIf rowFieldName = "SCHEDULEDFOR" Then 'Scheduled For Was edited, need to change accessor Id
                    ' Starts from the delegate grantor of the user's own record. It is replaced by
                    ' the grantor of a user whose display name equals the cell text, and the last
                    ' match wins. If no name matches, the activity's organizer becomes the current
                    ' user.
                    Dim Granter As Act.Framework.CalendarDelegates.CalendarDelegateGrantor = HostFramework.CalendarDelegates.GetCalendarDelegateGrantorByAccessorId(HostFramework.Contacts.GetMyRecord.ID)

                    For Each user As Act.Framework.Users.User In HostFramework.Users.Users
                        If user.DisplayName = GridExActivities.GetRow(GridExActivities.Row).Cells(e.Column.Key).Text Then
                            Granter = HostFramework.CalendarDelegates.GetCalendarDelegateGrantorByAccessorId(user.ID)
                        End If
                    Next
                    a.Organizer = Granter
                    UpdateActivity = True
                ElseIf rowFieldName = "TYPE" Then
                    ' The Type and Priority lists store numbers as values but show names, so the
                    ' cell text (the name) is what is looked up here.
                    Dim ActivityType As Act.Framework.Activities.ActivityType = HostFramework.Activities.GetActivityType(GridExActivities.GetRow(GridExActivities.Row).Cells(e.Column.Key).Text)

                    a.Type = ActivityType
                    UpdateActivity = True
                ElseIf rowFieldName = "PRIORITY" Then
                    Dim ActivityType As Act.Framework.Activities.ActivityPriority = HostFramework.Activities.GetActivityPriority(GridExActivities.GetRow(GridExActivities.Row).Cells(e.Column.Key).Text)

                    a.Priority = ActivityType
                    UpdateActivity = True
                ElseIf rowFieldName = "OCCURTIME" Then
                    Dim occurtime As Date
                    Dim occurEndTime As Date

                    ' Moving the start keeps the duration. With a DurationValue of 18,000,000,000
                    ' ticks (30 minutes), a new start of 9:00 gives an end of 9:30.
                    occurtime = GridExActivities.GetRow(GridExActivities.Row).Cells(e.Column.Key).Value
                    occurEndTime = occurtime.AddTicks(a.DurationValue)
                    a.OccurTime = occurtime
                    a.OccurEndTime = occurEndTime

                    ' Both end times are clamped so neither falls before its start.
                    If a.OccurEndTime < a.OccurTime Then
                        a.OccurEndTime = a.OccurTime
                    End If

                    If a.EndTime < a.StartTime Then
                        a.EndTime = a.StartTime
                    End If

                    UpdateActivity = True 'Manually set because the time zone is exposed on the dashboard and the grid is updated.
                Else
                    ' Any other field is written through its descriptor, and only when the cell is
                    ' not DBNull, so clearing a cell leaves the stored value unchanged.
                    If GridExActivities.GetRow(GridExActivities.Row).Cells(e.Column.Key).Value IsNot DBNull.Value Then
                        rowField.SetValue(a, GridExActivities.GetRow(GridExActivities.Row).Cells(e.Column.Key).Value)
                        UpdateActivity = True
                    End If
                End If
            End If

            ' A single Update saves whatever changed above. Paths that set nothing, such as a
            ' DBNull cell, save nothing.
            If UpdateActivity Then
                UpdateActivity = False
                a.Update()

            End If

        Catch ex As Exception
            LogError.Write(ex, "GridExActivities_CellUpdated")
        Finally
            Me.UsrViewTaskList.SkipRefresh = False
        End Try
    End Sub


    ''' <summary>
    ''' Handles immediate value changes, used for the IsPrivate and IsCleared check boxes. After a
    ''' save it refreshes the task list.
    ''' </summary>
    Private Sub GridExActivities_CellValueChanged(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs)
        If "ACTIVITY ISCLEARED".IndexOf(e.Column.Key.ToUpper) <> -1 Then
            Exit Sub
        ElseIf e.Column.Key.ToUpper <> "ACTIVITY ISPRIVATE" AndAlso "ACTIVITY ISPRIVATE".IndexOf(e.Column.Key.ToUpper) <> -1 Then
            Exit Sub
        End If

        Try
            Me.UsrViewTaskList.SkipRefresh = True
            Dim updateactivity As Boolean = False

            Dim rowfield As Act.Framework.Activities.ActivityFieldDescriptor = HostFramework.Activities.GetFieldDescriptor(e.Column.Key.Replace("ACTIVITY ", ""))
            Dim a As Act.Framework.Activities.Activity = sender.GetRow(sender.row).datarow.item("ACTActivity")

            If a Is Nothing Then
                MessageBox.Show("Could not find activity." & vbCr & "It may have been removed or cleared.", "Impact - Task List Plus", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            Dim rowFieldName As String = rowfield.Name.ToUpper

            ' This branch is reached only when the key maps to the IsCleared descriptor without
            ' being a substring of "ACTIVITY ISCLEARED", since such keys already returned above.
            ' It then picks the edit style the same way MouseDown does.
            If rowFieldName = "ISCLEARED" Then
                Dim clearstyle As Classes.Activities.EditStyle
                clearstyle = Classes.Activities.GetEditStyle(UsrViewTaskList.odsTypesEditForms, a.TypeName)
                If UsrViewTaskList.EntityViewMode = GallanexEnumorators.EntityViewMode.HelpDesk Or UsrViewTaskList.EntityViewMode = GallanexEnumorators.EntityViewMode.CalendarManager Then
                    clearstyle = Classes.Activities.EditStyle.EditDialog
                End If

                If My.Computer.Keyboard.CtrlKeyDown And My.Computer.Keyboard.AltKeyDown Then
                    clearstyle = Classes.Activities.EditStyle.EditOutLook
                End If

                If Classes.Activities.ClearActivity(HostFramework, a, Nothing, clearstyle) = Windows.Forms.DialogResult.OK Then
                    updateactivity = True
                End If
            ElseIf rowFieldName = "ISPRIVATE" Then
                ' IsPrivate is flipped from the activity's stored state, not read from the cell,
                ' so each change toggles it once.
                If Not a.IsPrivate Then
                    a.IsPrivate = True
                    updateactivity = True
                Else
                    a.IsPrivate = False
                    updateactivity = True
                End If
            End If

            If updateactivity Then
                updateactivity = False
                a.Update()

                ' The flag is cleared before the refresh, since the owner's refresh is called with
                ' SkipRefresh set to True otherwise. Finally clears it again on every path.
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
    ''' The column button clears or un-clears the row's activity. Unlike MouseDown, it has no
    ''' Ctrl+Alt override and no refresh afterwards, and the dialog results are not checked.
    ''' </summary>
    Private Sub GridExActivities_ColumnButtonClick(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs)
        Try
            Dim a As Act.Framework.Activities.Activity

            ' Rows without a data row, such as group or filter rows, are ignored.
            If Not sender.GetRow(sender.row).datarow Is Nothing Then
                a = sender.GetRow(sender.row).datarow.item("ACTActivity")

                If a Is Nothing Then
                    MessageBox.Show("Could not find activity." & vbCr & "It may have been removed or cleared.", "Impact - Task List Plus", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
                End If

                If a.IsCleared Then
                    Classes.Activities.UnClearActivity(a)
                Else
                    Dim activityEditStyle As Classes.Activities.EditStyle = Classes.Activities.GetEditStyle(UsrViewTaskList.odsTypesEditForms, a.TypeName)
                    If UsrViewTaskList.EntityViewMode = GallanexEnumorators.EntityViewMode.HelpDesk Or UsrViewTaskList.EntityViewMode = GallanexEnumorators.EntityViewMode.CalendarManager Then
                        activityEditStyle = Classes.Activities.EditStyle.EditDialog
                    End If

                    Classes.Activities.ClearActivity(HostFramework, a, Nothing, activityEditStyle)
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "GridExActivities_DoubleClick")
        End Try
    End Sub


    Private Sub GridExActivities_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Shows the number of selected items in the owner's label each time the selection changes.
        Me.UsrViewTaskList.lblSelectedText.Text = "Selected " & GridExActivities.SelectedItems.Count.ToString
    End Sub


    ''' <summary>
    ''' Opens the current row's activity in its editor. The style is chosen as in MouseDown: the
    ''' per-type setting, then the view-mode override, then Ctrl+Alt for Outlook.
    ''' </summary>
    Private Sub GridExActivities_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If Not sender.GetRow(sender.row).datarow Is Nothing Then
                Dim a As Act.Framework.Activities.Activity = sender.GetRow(sender.row).datarow.item("ACTActivity")
                Dim activityEditStyle As Classes.Activities.EditStyle = Classes.Activities.GetEditStyle(UsrViewTaskList.odsTypesEditForms, a.TypeName)
                If UsrViewTaskList.EntityViewMode = GallanexEnumorators.EntityViewMode.HelpDesk Or UsrViewTaskList.EntityViewMode = GallanexEnumorators.EntityViewMode.CalendarManager Then
                    activityEditStyle = Classes.Activities.EditStyle.EditDialog
                End If

                If My.Computer.Keyboard.CtrlKeyDown And My.Computer.Keyboard.AltKeyDown Then
                    activityEditStyle = Classes.Activities.EditStyle.EditOutLook
                End If

                ' Managers for the extended-activity and relation custom entities are passed so
                ' the editor can load and save the activity's linked extension records.
                Dim EntityMgrExtension As Act.Framework.CustomEntities.CustomSubEntityManager(Of Classes.CustomSubEntityGallanex) = Classes.CustomSubEntity.GetEntityManager(HostFramework, Classes.ACTData.GALLANEX_EXTENDED_ACTIVITY)
                Dim EntityMgrRelation As Act.Framework.CustomEntities.CustomSubEntityManager(Of Classes.CustomSubEntityGallanex) = Classes.CustomSubEntity.GetEntityManager(HostFramework, Classes.ACTData.GALLANEX_RELATION_ENTITY_NAME)

                Classes.Activities.EditActivity(HostFramework, UsrViewTaskList.EntityDataMode, a, False, activityEditStyle, EntityMgrExtension, EntityMgrRelation)
            End If

        Catch ex As Exception
            LogError.Write(ex, "GridExActivities_DoubleClick")
        End Try
    End Sub

    ''' <summary>
    ''' Before another layout becomes current, the outgoing layout is updated with the grid's
    ''' present settings, so they are kept when switching back.
    ''' </summary>
    Private Sub GridExActivities_CurrentLayoutChanging(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
        If Not GridExActivities.CurrentLayout Is Nothing Then
            GridExActivities.CurrentLayout.Update()
        End If

    End Sub


    ''' <summary>
    ''' Colours a row after making sure the first selected activity has its extended entity record.
    ''' </summary>
    Friend Sub GridExActivities_ApplyColor(ByVal Color As Drawing.Color)
        Try
            ' Nothing happens with no selection or when the first selected row has no activity.
            If GridExActivities.SelectedItems.Count = 0 Then
                Exit Sub
            End If
            'Find the record.
            Dim a As Act.Framework.Activities.Activity = Nothing
            a = GridExActivities.SelectedItems(0).GetRow.DataRow.item("ACTActivity")
            If a Is Nothing Then
                Exit Sub
            End If
            Dim EntityMgrExtension As Act.Framework.CustomEntities.CustomSubEntityManager(Of Classes.CustomSubEntityGallanex) = Classes.CustomSubEntity.GetEntityManager(HostFramework, Classes.ACTData.GALLANEX_EXTENDED_ACTIVITY)
            Dim EntityMgrRelation As Act.Framework.CustomEntities.CustomSubEntityManager(Of Classes.CustomSubEntityGallanex) = Classes.CustomSubEntity.GetEntityManager(HostFramework, Classes.ACTData.GALLANEX_RELATION_ENTITY_NAME)
            ' Gets or creates the extended entity linked to the activity. A Nothing result stops
            ' here.
            Dim ActivityExtened As Classes.CustomSubEntityGallanex = Classes.CustomSubEntityRelations.setActivityExtenedEntity(HostFramework, UsrViewTaskList.EntityDataMode, a, EntityMgrExtension, EntityMgrRelation)

            If Not ActivityExtened Is Nothing Then
                'Edit Activiyt Color.
                Dim RowIndex As Int32 = GridExActivities.Row
                ' The colour is applied only when the extended entity manager has a "ColorInList"
                ' field. The colour value is not written to that field here.
                Dim field As Act.Framework.CustomEntities.CustomEntityFieldDescriptor = Classes.CustomSubEntity.GetFieldDescriptorByANYString("ColorInList", Me.UsrViewTaskList.EntityManagerExtended)

                If Not field Is Nothing Then
                    ' The style goes on the grid's current row, while the activity was taken from
                    ' the first selected item. A new format style with only BackColor set replaces
                    ' the row's style, and the selection is then cleared.
                    Dim gxr As Janus.Windows.GridEX.GridEXRow = GridExActivities.GetRow(GridExActivities.Row)
                    Dim gxrs As Janus.Windows.GridEX.GridEXFormatStyle = New Janus.Windows.GridEX.GridEXFormatStyle
                    gxrs.BackColor = Color
                    gxr.RowStyle = gxrs
                    GridExActivities.SelectedItems.Clear()

                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "GridExActivities_ApplyColor")
        End Try
    End Sub

    ''' <summary>
    ''' Flips the priority sort direction on every header click, so successive clicks alternate
    ''' Ascending and Descending.
    ''' </summary>
    Private Sub GridExActivities_ColumnHeaderClick(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs)
        If SrtOrderPriority = Janus.Windows.GridEX.SortOrder.Ascending Then
            SrtOrderPriority = Janus.Windows.GridEX.SortOrder.Descending
        Else
            SrtOrderPriority = Janus.Windows.GridEX.SortOrder.Ascending
        End If

    End Sub

    ''' <summary>
    ''' A sort whose first key is the Priority column is replaced by a sort on PrioritySortID, in
    ''' the direction held in SrtOrderPriority.
    ''' </summary>
    Private Sub GridExActivities_SortKeysChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' The test strips "ACTIVITY " and compares upper-cased, so "ACTIVITY Priority"
            ' matches. With no sort keys, SortKeys(0) throws, and the exception is caught and
            ' logged.
            If GridExActivities.RootTable.SortKeys(0).Column.DataMember.Replace("ACTIVITY ", "").ToString.ToUpper = "PRIORITY" Then
                GridExActivities.RootTable.SortKeys.Clear()
                GridExActivities.RootTable.SortKeys.Add(New Janus.Windows.GridEX.GridEXSortKey(GridExActivities.RootTable.Columns("ACTIVITY PrioritySortID"), SrtOrderPriority))
            End If
        Catch ex As Exception
            LogError.Write(ex, "GridExActivities_SortKeysChanged")
        End Try

    End Sub


    ''' <summary>
    ''' Keeps the filter editor docked to the top and sizes its panel to the editor's client size
    ''' plus 8 pixels of height. For example, an editor 120 pixels high gives a panel 128 high, at
    ''' the same width.
    ''' </summary>
    Private Sub FilterEditor1_ClientSizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles FilterEditor1.ClientSizeChanged
        Try
            CType(sender, Janus.Windows.FilterEditor.FilterEditor).Dock = DockStyle.Top
            Me.uiPanelFilter.ClientSize = New System.Drawing.Size(CType(sender, Janus.Windows.FilterEditor.FilterEditor).ClientSize.Width(), CType(sender, Janus.Windows.FilterEditor.FilterEditor).ClientSize.Height + 8)

        Catch ex As Exception
            LogError.Write(ex, "FilterEditor1_ClientSizeChanged")
        End Try
    End Sub

    Private Sub GridExActivities_RowDrag(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowDragEventArgs) Handles GridExActivities.RowDrag

    End Sub

    Private Sub GridExActivities_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles GridExActivities.DragOver

    End Sub

    Private Sub GridExActivities_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles GridExActivities.DragDrop

    End Sub
#End Region


End Class
