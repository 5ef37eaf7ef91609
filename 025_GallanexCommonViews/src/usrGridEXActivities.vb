' Shows activities from the ACT framework in a Janus GridEX grid and turns grid events into reads
' and writes on the activity object that each row carries in its "ACTActivity" column. The owning
' UsrViewTaskList supplies the menus, view and data modes, edit-form settings and refresh methods.
' Its SkipRefresh flag stays raised while an edit is written back. Handlers are attached through
' GridEXAddHandlers, which detaches them first. A cell edit passes through EditingCell, which
' builds drop-down lists or cancels, and then through CellUpdated or CellValueChanged, which set
' the field and call Update on the activity or its contact. Clicks, button clicks and
' double-clicks clear, unclear, open or follow links from the same row data, and a sort on
' priority is redirected to the "ACTIVITY PrioritySortID" column.
Imports Act.Framework
Imports Act.Framework.ActConstants
Imports Act.Framework.ComponentModel
Imports Act.Framework.Contacts
Imports Act.Framework.ContactFields
Imports Act.Framework.ActivityFields
Imports Act.Framework.Activities
Imports Act.Framework.CustomEntities
Imports Act.Framework.PickLists
Imports Act.Framework.Users
Imports Act.Framework.ExtendedFunctions
Imports Act.Framework.CalendarDelegates
Imports Act.UI
Imports Act.UI.ActEnvironment

Imports Gallanex.Common.Classes
Imports Gallanex.Common.Classes.Activities
Imports Gallanex.Common.Classes.Contacts
Imports Gallanex.Common.Classes.CustomFields
Imports Gallanex.Common.Classes.Company

Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.DataUtilities
Imports Gallanex.Common.GridEx.GridExFunctions

Imports Janus.Data
Imports Janus.Windows
Imports Janus.Windows.GridEX

Imports System.Windows

Partial Public Class usrGridEXActivities
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Host application used for UI-level calls such as showing contacts, sending e-mail and the
    ''' clear and unclear dialogs. Only the three-argument constructor sets it, so after the
    ''' parameterless constructor it stays Nothing.
    ''' </summary>
    Private HostApplication As ActApplication
    ''' <summary>
    ''' Framework used for field descriptors, pick lists, users, activity types and priorities,
    ''' calendar delegates and activity lookups by id. The parameterless constructor also leaves it
    ''' Nothing.
    ''' </summary>
    Private HostFramework As ActFramework
    ''' <summary>
    ''' Owning view. The handlers read its menus, label, EntityViewMode, EntityDataMode,
    ''' EntityManagerExtended and odsTypesEditForms, raise and lower its SkipRefresh flag around
    ''' saves, and call its refresh methods after a clear or a change.
    ''' </summary>
    Friend UsrViewTaskList As UsrViewTaskList
    ''' <summary>
    ''' Column under the pointer at the last header right-click. MouseDown sets it just before the
    ''' column menu is shown and reads its Position to choose the freeze caption.
    ''' </summary>
    Friend CurrentGridEXColumn As GridEXColumn

    ''' <summary>
    ''' Designer form: no hosts or owner are stored, so any handler that reads them finds Nothing.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Stores the hosts and owner, clears any filter condition left on the root table, and applies
    ''' the shared default grid style. The grid handlers are not attached here; GridEXAddHandlers
    ''' does that.
    ''' </summary>
    Public Sub New(ByVal HostApplication As ActApplication, ByVal HostFramework As ActFramework, ByVal UsrViewTaskList As UsrViewTaskList)
        InitializeComponent()

        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.UsrViewTaskList = UsrViewTaskList

        Me.GridExActivities.RootTable.FilterCondition = Nothing


        GridExSetDefaultStyle(Me.GridExActivities)

    End Sub
    ''' <summary>
    ''' Direction used when SortKeysChanged rewrites a priority sort. It starts Ascending, and
    ''' ColumnHeaderClick flips it on every header click, whatever the column.
    ''' </summary>
    Private SrtOrderPriority As Janus.Windows.GridEX.SortOrder = Janus.Windows.GridEX.SortOrder.Ascending
#Region " GridEx "

    ''' <summary>
    ''' Detaching first means repeated calls leave one subscription per event, because RemoveHandler
    ''' on a delegate that is not attached does nothing. The two lists in this method and in
    ''' GridEXRemoveHandlers have to stay event for event in step.
    ''' </summary>
    Friend Sub GridEXAddHandlers()
        Me.GridEXRemoveHandlers()

        AddHandler Me.GridExActivities.LoadingRow, AddressOf GridExActivities_LoadingRow

        AddHandler Me.GridExActivities.FormattingRow, AddressOf GridExActivities_FormattingRow

        AddHandler Me.GridExActivities.MouseDown, AddressOf GridExActivities_MouseDown
        AddHandler Me.GridExActivities.MouseMove, AddressOf GridExActivities_MouseMove
        AddHandler Me.GridExActivities.MouseHover, AddressOf GridExActivities_MouseHover

        AddHandler Me.GridExActivities.InitCustomEdit, AddressOf GridExActivities_InitCustomEdit
        AddHandler Me.GridExActivities.EndCustomEdit, AddressOf GridExActivities_EndCustomEdit

        AddHandler Me.GridExActivities.LinkClicked, AddressOf GridExActivities_LinkClicked
        AddHandler Me.GridExActivities.EditingCell, AddressOf GridExActivities_EditingCell

        AddHandler Me.GridExActivities.DoubleClick, AddressOf GridExActivities_DoubleClick

        AddHandler Me.GridExActivities.CellUpdated, AddressOf GridExActivities_CellUpdated

        AddHandler Me.GridExActivities.CellValueChanged, AddressOf GridExActivities_CellValueChanged
        AddHandler Me.GridExActivities.ColumnButtonClick, AddressOf GridExActivities_ColumnButtonClick

        AddHandler Me.GridExActivities.SortKeysChanged, AddressOf GridExActivities_SortKeysChanged
        AddHandler Me.GridExActivities.ColumnHeaderClick, AddressOf GridExActivities_ColumnHeaderClick

        AddHandler Me.GridExActivities.CurrentLayoutChanging, AddressOf GridExActivities_CurrentLayoutChanging


        AddHandler Me.GridExActivities.SelectionChanged, AddressOf GridExActivities_SelectionChanged

        AddHandler Me.GridExActivities.ParseEditValue, AddressOf GridExActivities_ParseEditValue
        AddHandler Me.GridExActivities.ApplyingFilter, AddressOf GridExActivities_ApplyingFilter

    End Sub

    ''' <summary>
    ''' Detaches the same set of handlers that GridEXAddHandlers attaches. A handler added to one
    ''' list but not the other would either stay attached after removal or be attached twice after
    ''' repeated add calls.
    ''' </summary>
    Friend Sub GridEXRemoveHandlers()
        RemoveHandler Me.GridExActivities.LoadingRow, AddressOf GridExActivities_LoadingRow

        RemoveHandler Me.GridExActivities.FormattingRow, AddressOf GridExActivities_FormattingRow

        RemoveHandler Me.GridExActivities.MouseDown, AddressOf GridExActivities_MouseDown
        RemoveHandler Me.GridExActivities.MouseMove, AddressOf GridExActivities_MouseMove
        RemoveHandler Me.GridExActivities.MouseHover, AddressOf GridExActivities_MouseHover

        RemoveHandler Me.GridExActivities.InitCustomEdit, AddressOf GridExActivities_InitCustomEdit
        RemoveHandler Me.GridExActivities.EndCustomEdit, AddressOf GridExActivities_EndCustomEdit

        RemoveHandler Me.GridExActivities.LinkClicked, AddressOf GridExActivities_LinkClicked
        RemoveHandler Me.GridExActivities.EditingCell, AddressOf GridExActivities_EditingCell

        RemoveHandler Me.GridExActivities.DoubleClick, AddressOf GridExActivities_DoubleClick

        RemoveHandler Me.GridExActivities.CellUpdated, AddressOf GridExActivities_CellUpdated

        RemoveHandler Me.GridExActivities.CellValueChanged, AddressOf GridExActivities_CellValueChanged
        RemoveHandler Me.GridExActivities.ColumnButtonClick, AddressOf GridExActivities_ColumnButtonClick

        RemoveHandler Me.GridExActivities.SortKeysChanged, AddressOf GridExActivities_SortKeysChanged
        RemoveHandler Me.GridExActivities.ColumnHeaderClick, AddressOf GridExActivities_ColumnHeaderClick

        RemoveHandler Me.GridExActivities.CurrentLayoutChanging, AddressOf GridExActivities_CurrentLayoutChanging


        RemoveHandler Me.GridExActivities.SelectionChanged, AddressOf GridExActivities_SelectionChanged

        RemoveHandler Me.GridExActivities.ParseEditValue, AddressOf GridExActivities_ParseEditValue
        RemoveHandler Me.GridExActivities.ApplyingFilter, AddressOf GridExActivities_ApplyingFilter

    End Sub


    Private Sub GridExActivities_LoadingRow(ByVal sender As System.Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs)
        If e.Row.RowType = RowType.NewRecord Then Exit Sub
        If e.Row.RowType = RowType.Record Then
            Try
                Dim strt As String = ""
            Catch ex As System.Exception
                LogError.Write(ex, "LoadingRow:PopulateGridExRow")
            End Try
        End If
    End Sub

    ''' <summary>
    ''' On the filter row the typed value is passed through as the converted value unchanged. Filter
    ''' conditions therefore compare against the raw entry rather than a value parsed to the
    ''' column's type.
    ''' </summary>
    Private Sub GridExActivities_ParseEditValue(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ParseEditValueEventArgs)
        If e.Row.RowType = RowType.FilterRow Then e.ConvertedValue = e.Value
    End Sub

    Private Sub GridExActivities_ApplyingFilter(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
        ' ApplyFilter runs only when the current row is at the filter row's position, that is,
        ' when the filter was applied from the filter row itself. The grid is reached through the
        ' owner's usrGridEXActivities reference.
        If Me.GridExActivities.FilterRow.Position = Me.GridExActivities.Row Then ApplyFilter(Me.UsrViewTaskList.usrGridEXActivities.GridExActivities)
    End Sub

    ''' <summary>
    ''' Runs ApplyFilter when the sender's current row is -2. The sender is late bound, so its Row
    ''' property is resolved at run time.
    ''' </summary>
    Private Sub GridEX1_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If sender.Row = -2 Then
            ApplyFilter(Me.UsrViewTaskList.usrGridEXActivities.GridExActivities)
        End If

    End Sub

    ''' <summary>
    ''' Makes the same -2 test as CurrentCellChanged, but while the current cell is still changing.
    ''' </summary>
    Private Sub GridEX1_CurrentCellChanging(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.CurrentCellChangingEventArgs)
        If sender.Row = -2 Then
            ApplyFilter(Me.UsrViewTaskList.usrGridEXActivities.GridExActivities)
        End If

    End Sub

    ''' <summary>
    ''' Visible, non-null cells whose column FormatString is one of the six "AGE:" codes get their
    ''' display text replaced by an age computed from the cell's date. The letters after the colon
    ''' pick the interval: D day, M month, MD month and day, Y year, YM year and month, YMD year,
    ''' month and day. Any other format string leaves the grid's own text.
    ''' </summary>
    Private Sub GridExActivities_FormattingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridExActivities.FormattingRow

        Try
            If e.Row.RowType = RowType.Record Then
                If Not e.Row.DataRow Is Nothing Then
                    Dim Cell As GridEXCell
                    For Each Cell In e.Row.Cells
                        ' Hidden cells and DBNull cells are skipped, so CDate never has to convert
                        ' a null. A non-date value in an AGE column throws, is logged, and leaves
                        ' the rest of that row's cells unformatted.
                        If Cell.Column.Visible And Not Cell.Value Is DBNull.Value Then
                            Select Case Cell.Column.FormatString
                                Case "AGE:D"
                                    Cell.Text = DateStrings.CalculateAge(CDate(Cell.Value), DateStrings.AgeInterval.Day)
                                Case "AGE:M"
                                    Cell.Text = DateStrings.CalculateAge(CDate(Cell.Value), DateStrings.AgeInterval.Month)
                                Case "AGE:MD"
                                    Cell.Text = DateStrings.CalculateAge(CDate(Cell.Value), DateStrings.AgeInterval.MonthDay)
                                Case "AGE:Y"
                                    Cell.Text = DateStrings.CalculateAge(CDate(Cell.Value), DateStrings.AgeInterval.Year)
                                Case "AGE:YM"
                                    Cell.Text = DateStrings.CalculateAge(CDate(Cell.Value), DateStrings.AgeInterval.YearMonth)
                                Case "AGE:YMD"
                                    Cell.Text = DateStrings.CalculateAge(CDate(Cell.Value), DateStrings.AgeInterval.YearMonthDay)
                            End Select
                        End If
                    Next
                End If
            End If
        Catch ex As System.Exception
            LogError.Write(ex, "GridEX1_FormattingRow")
        End Try

    End Sub
    ''' <summary>
    ''' With the right button, the group-by box does nothing and a header opens the column menu.
    ''' Anywhere else the right button opens the ACT context menu, but only while no cell is being
    ''' edited. Any other button on a cell of the "ACTIVITY ISCLEARED" column clears or unclears
    ''' that row's activity.
    ''' </summary>
    Private Sub GridExActivities_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Try
            If e.Button = Windows.Forms.MouseButtons.Right Then

                Dim Area As Janus.Windows.GridEX.GridArea
                Area = Me.GridExActivities.HitTest(e.X, e.Y)

                If Area = GridArea.GroupByBox Then
                ElseIf Area = GridArea.Header Then
                    ' The column is kept for the column menu. The menu captions are set from the
                    ' grid's current auto-resize and frozen state before the menu is shown.
                    Me.CurrentGridEXColumn = Me.GridExActivities.ColumnFromPoint(e.X, e.Y)
                    If Me.GridExActivities.ColumnAutoResize Then
                        Me.UsrViewTaskList.mnuColumnsAutoFit.Text = "Turn Auto-Fit OFF"
                    Else
                        Me.UsrViewTaskList.mnuColumnsAutoFit.Text = "Turn Auto-Fit ON (No Scroll)"
                    End If
                    ' FrozenColumns counts columns from the left, and Position is zero-based. With
                    ' 2 frozen columns, a click on position 1 gives 2 >= 2 and offers "UnFreeze
                    ' Columns". A click on position 2 gives 2 >= 3, which is false, and offers
                    ' "Freeze Column".
                    If Me.GridExActivities.FrozenColumns >= Me.CurrentGridEXColumn.Position + 1 Then
                        Me.UsrViewTaskList.mnuColumnsFrozen.Text = "UnFreeze Columns"
                    Else
                        Me.UsrViewTaskList.mnuColumnsFrozen.Text = "Freeze Column"
                    End If
                    Me.UsrViewTaskList.ContextMenuColumns.Show(Me)

                ElseIf Me.GridExActivities.EditMode = EditMode.NotEditing Then
                    ' The ACT menu is bound to the grid and SetMenuConditions runs before Show, so
                    ' the owner's conditions are applied before the menu opens.
                    Me.UsrViewTaskList.UiCommandManager1.SetContextMenu(Me.GridExActivities, Me.UsrViewTaskList.ContextMenuACT)
                    Me.UsrViewTaskList.SetMenuConditions()
                    Me.GridExActivities.GetRow()

                    Me.UsrViewTaskList.ContextMenuACT.Show(CType(Me, Windows.Forms.Control))

                End If
            ElseIf Me.GridExActivities.HitTest(e.X, e.Y) = Janus.Windows.GridEX.GridArea.Cell Then
                Dim Column As GridEXColumn = Me.GridExActivities.ColumnFromPoint(e.X, e.Y)
                ' The test uses the upper-cased data member, so "Activity IsCleared" and "ACTIVITY
                ' ISCLEARED" both match.
                If Column.DataMember.ToUpper = "ACTIVITY ISCLEARED" Then
                    ' The activity comes from the "ACTActivity" item of the row's DataRow. GetRow,
                    ' row and datarow are resolved late on the sender at run time.
                    Dim activity As Act.Framework.Activities.Activity = CType(sender.GetRow(sender.row).datarow.item("ACTActivity"), Act.Framework.Activities.Activity)
                    If activity.IsCleared Then
                        ' A cleared activity is uncleared, and the list is refreshed only when the
                        ' dialog returns OK.
                        If Gallanex.Common.Classes.Activities.UnClearActivity(Me.HostApplication, activity) = Windows.Forms.DialogResult.OK Then
                            Me.UsrViewTaskList.RefreshTaskListPlus()
                        End If
                    Else
                        Dim EditStyle As EditStyle
                        ' Edit-style order: the per-type style comes first. MashedUp and
                        ' EventsDays modes force ACT, and holding Ctrl+Alt forces Gallanex over
                        ' both.
                        EditStyle = Gallanex.Common.Classes.Activities.GetEditStyle(Me.UsrViewTaskList.odsTypesEditForms, activity.TypeName)
                        If Me.UsrViewTaskList.EntityViewMode = GallanexEnumorators.EntityViewMode.MashedUp Or Me.UsrViewTaskList.EntityViewMode = GallanexEnumorators.EntityViewMode.EventsDays Then
                            EditStyle = Classes.Activities.EditStyle.ACT
                        End If
                        If My.Computer.Keyboard.CtrlKeyDown And My.Computer.Keyboard.AltKeyDown Then
                            EditStyle = Classes.Activities.EditStyle.Impact
                        End If

                        ' After a clear that returns OK, an ArrayList view refreshes through
                        ' RefreshTaskListArray and every other view mode through
                        ' RefreshTaskListPlus.
                        If Gallanex.Common.Classes.Activities.ClearActivity(Me.HostApplication, Me.HostFramework, activity, Nothing, EditStyle) = Windows.Forms.DialogResult.OK Then
                            If Me.UsrViewTaskList.EntityViewMode = GallanexEnumorators.EntityViewMode.ArrayList Then
                                Me.UsrViewTaskList.RefreshTaskListArray()
                            Else
                                Me.UsrViewTaskList.RefreshTaskListPlus()
                            End If

                        End If

                    End If

                End If
            End If
        Catch ex As System.Exception
            LogError.Write(ex, "GridExActivities_MouseDown")
        End Try
    End Sub
    Private Sub GridExActivities_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    ''' <summary>
    ''' The shared rtfControl becomes the editor for custom-edit cells on record rows and is loaded
    ''' with the activity's Details. Details that begin with "{\rtf" at index 0 are loaded as RTF,
    ''' anything else as plain text.
    ''' </summary>
    Private Sub GridExActivities_InitCustomEdit(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.InitCustomEditEventArgs)

        Try
            If e.Row.RowType = Janus.Windows.GridEX.RowType.Record Then

                Dim activity As Act.Framework.Activities.Activity
                activity = CType(sender.GetRow(sender.row).datarow.item("ACTActivity"), Act.Framework.Activities.Activity)

                ' When "ACTActivity" is Nothing, a warning is shown and e.EditControl stays unset.
                If activity Is Nothing Then
                    MessageBox.Show("Could not find activity." & Chr(13) & "It may have been removed or cleared.", "Impact - Task List Plus", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End If

                e.EditControl = Me.rtfControl
                If activity.Details.IndexOf("{\rtf") = 0 Then
                    CType(e.EditControl, Windows.Forms.RichTextBox).Rtf = activity.Details
                Else
                    CType(e.EditControl, Windows.Forms.RichTextBox).Text = activity.Details
                End If

            End If
        Catch ex As System.Exception
            LogError.Write(ex, "GridExActivities_InitCustomEdit")
        End Try

    End Sub
    ''' <summary>
    ''' The editor's content is written back to Details only when it differs. The comparison uses
    ''' Rtf when the stored Details start with "{\rtf" and Text otherwise, matching how
    ''' InitCustomEdit loaded it, so opening and closing the editor without typing is not a change.
    ''' </summary>
    Private Sub GridExActivities_EndCustomEdit(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.EndCustomEditEventArgs)
        Try
            If e.Row.RowType = RowType.Record Then
                Dim activity As Act.Framework.Activities.Activity = CType(sender.GetRow(sender.row).datarow.item("ACTActivity"), Act.Framework.Activities.Activity)
                If activity Is Nothing Then
                    MessageBox.Show("Could not find activity." & Chr(13) & "It may have been removed or cleared.", "Impact - Task List Plus", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End If
                Dim ItChanged As Boolean = False

                If activity.Details.StartsWith("{\rtf") Then
                    If Not Me.rtfControl.Rtf = activity.Details Then ItChanged = True
                Else
                    If Not Me.rtfControl.Text = activity.Details Then ItChanged = True
                End If

                If ItChanged Then
                    ' The Rtf form is stored in both cases, so plain-text Details that are edited
                    ' are saved as RTF. Update then persists the activity.
                    activity.Details = Me.rtfControl.Rtf
                    activity.Update()

                End If

            End If
        Catch ex As System.Exception
            LogError.Write(ex, "GridExActivities_EndCustomEdit")
        End Try
    End Sub


    ''' <summary>
    ''' Only in multiple-selection mode does dragging with the left button extend the selection with
    ''' the row under the pointer.
    ''' </summary>
    Private Sub GridExActivities_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)

        If Me.GridExActivities.SelectionMode <> Janus.Windows.GridEX.SelectionMode.MultipleSelection Then
            'Do Nothing
        ElseIf e.Button = Windows.Forms.MouseButtons.Left Then
            Dim grd As Janus.Windows.GridEX.GridEX = CType(sender, Janus.Windows.GridEX.GridEX)
            Dim RowIndex As Integer = grd.RowPositionFromPoint(e.X, e.Y)
            ' Negative positions (no row) are never added by dragging.
            If RowIndex >= 0 Then
                ' A row is added only if it is not yet selected and more than one row is already
                ' selected. For example, with rows 2 and 3 selected, moving over row 5 adds row 5.
                ' With only row 2 selected, dragging adds nothing.
                Dim Add As Boolean = True
                Dim item As Janus.Windows.GridEX.GridEXSelectedItem
                For Each item In Me.GridExActivities.SelectedItems
                    If item.Position = RowIndex Then Add = False
                Next
                If Add And Me.GridExActivities.SelectedItems.Count > 1 Then
                    Me.GridExActivities.SelectedItems.Add(RowIndex)
                End If
            End If
        End If

    End Sub


    ''' <summary>
    ''' Chooses an action from the clicked cell's text, in this order. Text containing "WWW" in any
    ''' case is started as a URL. Text containing "@" is sent by e-mail. An existing file or folder
    ''' path is opened. Anything else is treated as a reference to the row's activity or contact. An
    ''' empty cell does nothing.
    ''' </summary>
    Private Sub GridExActivities_LinkClicked(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs)
        Try
            ' The text is read from the row's DataRow under the current column's data member and
            ' converted with ToString.
            Dim cellValue As String = CType(sender.GetRow(sender.row).datarow.item(sender.currentcolumn.datamember.ToString), Object).ToString
            If cellValue = String.Empty Then Exit Sub
            Dim activity As Act.Framework.Activities.Activity = Nothing
            activity = CType(sender.GetRow(sender.row).datarow.item("ACTActivity"), Act.Framework.Activities.Activity)
            If cellValue.ToUpper.IndexOf("WWW") <> -1 Then
                System.Diagnostics.Process.Start(cellValue)
            ElseIf cellValue.IndexOf("@") <> -1 Then
                ' When e-mail is available, the whole activity is sent through the ACT e-mail
                ' manager, not just the address in the cell. Otherwise the text gets a "mailto:"
                ' prefix so that the system's default mail handler opens it.
                If ActEnvironment.CanEmail Then
                    Me.HostApplication.UIEmailManager.SendActivityAsEmail(activity, True, False)
                Else
                    cellValue = "mailto:" + cellValue
                    System.Diagnostics.Process.Start(cellValue)
                End If
            ElseIf IO.File.Exists(cellValue) Then
                System.Diagnostics.Process.Start(cellValue)
            ElseIf IO.Directory.Exists(cellValue) Then
                System.Diagnostics.Process.Start(cellValue)
            Else
                Dim activityList As Act.Framework.Activities.ActivityList
                ' The activity is looked up again by "ACTIVITY ActivityId", restricted to event
                ' instances. A row whose activity can no longer be found yields an empty list.
                activityList = Gallanex.Common.Classes.Activities.GetActivityListByGuid(Me.HostFramework, CType(sender.GetRow(sender.row).datarow.item("ACTIVITY ActivityId"), System.Guid), Act.Framework.Activities.FirstInstanceRestriction.EventInstance)
                If activityList.Count = 0 Then
                    ' With no match, a row whose priority text contains "Event" still opens the
                    ' contact found from the activity id, and anything else shows the not-found
                    ' warning. A missing or DBNull priority counts as not an event.
                    Dim active As Boolean = False
                    If Not sender.GetRow(sender.row).datarow.item("ACTIVITY Priority") Is Nothing AndAlso Not sender.GetRow(sender.row).datarow.item("ACTIVITY Priority") Is DBNull.Value Then
                        If sender.GetRow(sender.row).datarow.item("ACTIVITY Priority").indexof("Event") <> -1 Then
                            active = True
                        End If
                    End If
                    If active Then
                        Dim contact As Act.Framework.Contacts.Contact = Gallanex.Common.Classes.Activities.GetCurrentContact(Me.HostApplication, Me.HostFramework, CStr(sender.GetRow(sender.row).datarow.Item("ACTIVITY ActivityId").ToString), True)
                        Gallanex.Common.Classes.ACTAPPFunctions.ShowContact(Me.HostApplication, contact)
                    Else
                        MessageBox.Show("Could not find activity." & Chr(13) & "It may have been removed or cleared.", "Impact - Task List Plus", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Exit Sub
                    End If
                Else
                    ' With a match, rows from the "ParenttoChild" table open the contact named in
                    ' their own "ContactID" column. Other rows go to the contact of the first
                    ' activity found.
                    If sender.currentcolumn.Table.Datamember = "ParenttoChild" Then
                        Dim contact As Act.Framework.Contacts.Contact = Gallanex.Common.Classes.Activities.GetCurrentContact(Me.HostApplication, Me.HostFramework, CStr(sender.GetRow(sender.row).datarow.Item("ContactID").ToString), True)
                        Gallanex.Common.Classes.ACTAPPFunctions.ShowContact(Me.HostApplication, contact)
                    Else
                        Gallanex.Common.Classes.Activities.GotoActivityContact(Me.HostApplication, Me.HostFramework, activityList(0))
                    End If
                End If
            End If
        Catch ex As System.Exception
            LogError.Write(ex, "GridExActivities_LinkClicked")
        End Try

    End Sub
    ''' <summary>
    ''' Prepares a cell for editing or cancels the edit. Contact columns, those tagged
    ''' "TBL_CONTACT", are editable only when the activity has exactly one contact. Other columns
    ''' map to an activity field by their key. Any exception cancels the edit.
    ''' </summary>
    Private Sub GridExActivities_EditingCell(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.EditingCellEventArgs)
        Try
            Dim strColumnName As String = e.Column.Key

            Select Case e.Column.Tag

                Case "TBL_CONTACT"
                    ' With zero or several contacts the edit is always cancelled. The explanatory
                    ' message appears only when the contact field exists, so an unknown field is
                    ' cancelled silently.
                    If sender.GetRow(sender.row).datarow.item("ACTIVITY ContactCount") <> 1 Then
                        Dim acfd As ContactFieldDescriptor
                        acfd = Gallanex.Common.Classes.Contacts.GetContactFieldDescriptorByDisplayName(Me.HostFramework, CType(e.Column.DataMember, System.String))
                        If acfd Is Nothing Then
                            e.Cancel = True
                        Else
                            MessageBox.Show("Multiple contacts are attached to this activity." & Chr(13) & Chr(13) & "This field can not be edited at this time.", "Impact - Task List Plus", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            e.Cancel = True
                        End If
                    Else
                        Dim acfd As ContactFieldDescriptor
                        acfd = Gallanex.Common.Classes.Contacts.GetContactFieldDescriptorByDisplayName(Me.HostFramework, CType(e.Column.DataMember, System.String))
                        If acfd Is Nothing Then
                            MessageBox.Show("This field was not found and can not be edited. #EditCell TBL_Contact Field: " & CType(e.Column.DataMember.ToString, System.String), "Impact - Task List Plus", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            e.Cancel = True
                        Else
                            ' A read-only field cancels the edit, but its pick list is still
                            ' loaded into the column below.
                            If acfd.IsReadOnly Then e.Cancel = True
                            Dim pickList As PickList = Me.HostFramework.PickLists.GetPickLists()(acfd)

                            ' A field with a pick list gets a drop-down of the list's values with
                            ' LimitToList off, so values outside the list can still be typed. Each
                            ' item uses the value as both key and display text.
                            If Not pickList Is Nothing Then
                                If e.Column.HasValueList = False Then e.Column.HasValueList = True
                                If e.Column.LimitToList = True Then e.Column.LimitToList = False

                                Dim GridValueList As GridEXValueListItemCollection = e.Column.ValueList
                                GridValueList.Clear()
                                Dim i As System.Int32
                                For i = 0 To pickList.Items.Count - 1
                                    GridValueList.Add(New GridEXValueListItem(pickList.Items(i).Value, CStr(pickList.Items(i).Value)))
                                Next
                                ' Each property is assigned only when it differs, so repeated
                                ' edits of the same column leave settings that are already right
                                ' untouched.
                                If e.Column.EditType <> Janus.Windows.GridEX.EditType.DropDownList Then e.Column.EditType = Janus.Windows.GridEX.EditType.DropDownList
                                If e.Column.CompareTarget <> ColumnCompareTarget.DisplayText Then e.Column.CompareTarget = ColumnCompareTarget.DisplayText
                                If e.Column.DefaultGroupInterval <> Janus.Windows.GridEX.GroupInterval.Value Then e.Column.DefaultGroupInterval = Janus.Windows.GridEX.GroupInterval.Value

                            End If
                        End If
                    End If
                Case Else
                    Dim acfd As ActivityFieldDescriptor
                    ' The key minus its "ACTIVITY " prefix names the field; for example "ACTIVITY
                    ' Type" looks up "Type".
                    acfd = Me.HostFramework.Activities.GetFieldDescriptor(strColumnName.Replace("ACTIVITY ", ""))
                    Dim pickList As PickList = Nothing
                    ' A read-only activity field cancels the edit, except Location, which keeps
                    ' its pick list. A writable field always asks for its pick list, which may
                    ' come back Nothing.
                    If acfd.IsReadOnly Then
                        If acfd.Field = ActivityField.Location Then
                            pickList = Me.HostFramework.PickLists.GetPickLists()(acfd)
                        Else
                            e.Cancel = True
                        End If
                    Else
                        pickList = Me.HostFramework.PickLists.GetPickLists()(acfd)
                    End If
                    ' Scheduled-for, type and priority columns get fixed drop-downs with
                    ' LimitToList on. Items are numbered from 1 in list order with the name as
                    ' display text; for example, users A, B and C become 1 A, 2 B and 3 C.
                    ' CellUpdated later finds the choice by that text, not by the number.
                    Select Case strColumnName.Replace("ACTIVITY ", "").ToUpper
                        Case "SCHEDULEDFOR"
                            If Not e.Column.HasValueList Then e.Column.HasValueList = True
                            If Not e.Column.LimitToList Then e.Column.LimitToList = True
                            Dim GridValueList As GridEXValueListItemCollection = e.Column.ValueList
                            GridValueList.Clear()
                            Dim User As Act.Framework.Users.User
                            Dim i As Integer = 1
                            For Each User In Me.HostFramework.Users.Users
                                GridValueList.Add(New GridEXValueListItem(i, User.DisplayName))
                                i += 1
                            Next
                            If e.Column.EditType <> Janus.Windows.GridEX.EditType.DropDownList Then e.Column.EditType = Janus.Windows.GridEX.EditType.DropDownList
                            If e.Column.CompareTarget <> ColumnCompareTarget.DisplayText Then e.Column.CompareTarget = ColumnCompareTarget.DisplayText
                            If e.Column.DefaultGroupInterval <> Janus.Windows.GridEX.GroupInterval.Value Then e.Column.DefaultGroupInterval = Janus.Windows.GridEX.GroupInterval.Value
                        Case "TYPE"
                            If Not e.Column.HasValueList Then e.Column.HasValueList = True
                            If Not e.Column.LimitToList Then e.Column.LimitToList = True
                            Dim GridValueList As GridEXValueListItemCollection = e.Column.ValueList
                            GridValueList.Clear()
                            Dim ActivityTypes As ActivityType() = Me.HostFramework.Activities.GetActivityTypes(False)

                            Dim ActivityType As ActivityType
                            Dim i As Integer = 1
                            For Each ActivityType In ActivityTypes
                                GridValueList.Add(New GridEXValueListItem(i, ActivityType.Name))
                                i += 1
                            Next
                            If e.Column.EditType <> Janus.Windows.GridEX.EditType.DropDownList Then e.Column.EditType = Janus.Windows.GridEX.EditType.DropDownList
                            If e.Column.CompareTarget <> ColumnCompareTarget.DisplayText Then e.Column.CompareTarget = ColumnCompareTarget.DisplayText
                            If e.Column.DefaultGroupInterval <> Janus.Windows.GridEX.GroupInterval.Value Then e.Column.DefaultGroupInterval = Janus.Windows.GridEX.GroupInterval.Value
                        Case "PRIORITY"
                            If Not e.Column.HasValueList Then e.Column.HasValueList = True
                            If Not e.Column.LimitToList Then e.Column.LimitToList = True
                            Dim GridValueList As GridEXValueListItemCollection = e.Column.ValueList
                            GridValueList.Clear()

                            Dim ActivityTypes As ActivityPriority() = Me.HostFramework.Activities.GetActivityPriorities(False)
                            Dim ActivityType As ActivityPriority
                            Dim i As Integer = 1
                            For Each ActivityType In ActivityTypes
                                GridValueList.Add(New GridEXValueListItem(i, ActivityType.Name))
                                i += 1
                            Next
                            If e.Column.EditType <> Janus.Windows.GridEX.EditType.DropDownList Then e.Column.EditType = Janus.Windows.GridEX.EditType.DropDownList
                            If e.Column.CompareTarget <> ColumnCompareTarget.DisplayText Then e.Column.CompareTarget = ColumnCompareTarget.DisplayText
                            If e.Column.DefaultGroupInterval <> Janus.Windows.GridEX.GroupInterval.Value Then e.Column.DefaultGroupInterval = Janus.Windows.GridEX.GroupInterval.Value

                    End Select

                    ' When a pick list was found above, the value list is rebuilt from it with
                    ' LimitToList off. For the same column this replaces the fixed items built
                    ' just before.
                    If Not pickList Is Nothing Then
                        If e.Column.HasValueList = False Then e.Column.HasValueList = True
                        If e.Column.LimitToList = True Then e.Column.LimitToList = False

                        Dim GridValueList As GridEXValueListItemCollection = e.Column.ValueList
                        GridValueList.Clear()
                        Dim i As System.Int32
                        For i = 0 To pickList.Items.Count - 1
                            GridValueList.Add(New GridEXValueListItem(pickList.Items(i).Value, CStr(pickList.Items(i).Value)))
                        Next
                        If e.Column.EditType <> Janus.Windows.GridEX.EditType.DropDownList Then e.Column.EditType = Janus.Windows.GridEX.EditType.DropDownList
                        If e.Column.CompareTarget <> ColumnCompareTarget.DisplayText Then e.Column.CompareTarget = ColumnCompareTarget.DisplayText
                        If e.Column.DefaultGroupInterval <> Janus.Windows.GridEX.GroupInterval.Value Then e.Column.DefaultGroupInterval = Janus.Windows.GridEX.GroupInterval.Value

                    End If
            End Select

        Catch ex As System.Exception
            e.Cancel = True
        End Try
    End Sub
    ''' <summary>
    ''' Saves an edited cell back to ACT. Keys that occur inside "ACTIVITY ISCLEARED" or "ACTIVITY
    ''' ISPRIVATE" leave at once; the IsPrivate toggle is saved by CellValueChanged instead.
    ''' </summary>
    Private Sub GridExActivities_CellUpdated(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs)
        If "ACTIVITY ISCLEARED".IndexOf(e.Column.Key.ToUpper) <> -1 Then
            'Do Nothing
            Exit Sub

        ElseIf "ACTIVITY ISPRIVATE".IndexOf(e.Column.Key.ToUpper) <> -1 Then
            'Do Nothing
            Exit Sub

        Else
            Try

                ' Commits the grid's pending edit to its data source before any value is read from
                ' the row.
                GridExActivities.UpdateData()
                ' SkipRefresh stays True while the activity or contact is written, and is set back
                ' when the handler ends.
                Me.UsrViewTaskList.SkipRefresh = True
                Dim RecordChanged As Boolean = False

                ' An Exit Sub inside the Try still runs the Finally block, so SkipRefresh is
                ' lowered on the not-found path as well.
                Dim activity As Act.Framework.Activities.Activity = CType(sender.GetRow(sender.row).datarow.item("ACTActivity"), Act.Framework.Activities.Activity)

                If activity Is Nothing Then
                    MessageBox.Show("Could not find activity." & Chr(13) & "It may have been removed or cleared.", "Impact - Task List Plus", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End If

                Select Case e.Column.Tag
                    Case "TBL_CONTACT"
                        Dim contact As Act.Framework.Contacts.Contact
                        ' The first attached contact is used. EditingCell allows contact fields to
                        ' be edited only when ContactCount is 1, so this is the only contact.
                        contact = Gallanex.Common.Classes.Activities.GetCurrentContact(Me.HostApplication, Me.HostFramework, activity.ActivityContacts(0).Key.ToString, True)
                        Dim acfd As ContactFieldDescriptor
                        acfd = Gallanex.Common.Classes.Contacts.GetContactFieldDescriptorByDisplayName(Me.HostFramework, e.Column.DataMember)
                        ' For a read-only field nothing is written; the cell is reset to the
                        ' contact's current value.
                        If acfd.IsReadOnly Then
                            GridExActivities.GetRow(GridExActivities.Row).Cells(e.Column).Value = acfd.GetValue(contact)
                        Else
                            ' Conversion follows the descriptor's property type name. Strings take
                            ' the cell text. Dates take the parsed text, or String.Empty when the
                            ' text is blank. Decimals, integers and images take the cell value.
                            ' Booleans and ContactType become False only for the text "FALSE" in
                            ' any case after trimming, so "No" or "0" write True. Unknown types
                            ' show a message, and Update still runs.
                            Select Case acfd.PropertyType.FullName.ToUpper.Trim
                                Case "SYSTEM.STRING"
                                    acfd.SetValue(contact, GridExActivities.GetRow(GridExActivities.Row).Cells(e.Column).Text)
                                Case "SYSTEM.DATETIME"
                                    If GridExActivities.GetRow(GridExActivities.Row).Cells(e.Column).Text = String.Empty Then
                                        acfd.SetValue(contact, String.Empty)
                                    Else
                                        acfd.SetValue(contact, DateTime.Parse(GridExActivities.GetRow(GridExActivities.Row).Cells(e.Column).Text))
                                    End If
                                Case "SYSTEM.DECIMAL"
                                    acfd.SetValue(contact, GridExActivities.GetRow(GridExActivities.Row).Cells(e.Column).Value)
                                Case "SYSTEM.INT32"
                                    acfd.SetValue(contact, GridExActivities.GetRow(GridExActivities.Row).Cells(e.Column).Value)
                                Case "SYSTEM.DRAWING.IMAGE"
                                    acfd.SetValue(contact, GridExActivities.GetRow(GridExActivities.Row).Cells(e.Column).Value)
                                Case "SYSTEM.BOOLEAN", "ACT.FRAMEWORK.CONTACTS.CONTACTTYPE"
                                    If GridExActivities.GetRow(GridExActivities.Row).Cells(e.Column).Text.ToUpper.Trim = "FALSE" Then
                                        acfd.SetValue(contact, False)
                                    Else
                                        acfd.SetValue(contact, True)
                                    End If
                                Case Else
                                    MessageBox.Show("Unknown ACT field type: " & acfd.PropertyType.FullName.ToUpper.Trim & Chr(13) & "Can not update at this time:")
                            End Select
                            contact.Update()
                            ' After the save, the contact's row in the application's current
                            ' contact list is refreshed when that list exists and contains the
                            ' contact.
                            If Not Me.HostApplication.ApplicationState.CurrentContactList Is Nothing Then
                                Dim intIndex As Integer
                                intIndex = Me.HostApplication.ApplicationState.CurrentContactList.IndexOf(contact)
                                If intIndex <> -1 Then Me.HostApplication.ApplicationState.CurrentContactList.RefreshData(Me.HostApplication.ApplicationState.CurrentContactList.IndexOf(contact))
                            End If
                        End If

                    Case Else
                        Dim acfd As ActivityFieldDescriptor
                        ' The descriptor is found from the key minus its "ACTIVITY " prefix, and
                        ' its upper-cased name chooses the case below.
                        acfd = Me.HostFramework.Activities.GetFieldDescriptor(e.Column.Key.Replace("ACTIVITY ", ""))
                        Select Case acfd.Name.ToUpper
                            Case "ISCLEARED"
                                ' A DBNull value leaves IsCleared untouched and the record
                                ' unchanged.
                                If GridExActivities.GetRow(GridExActivities.Row).Cells(e.Column.Key).Value IsNot DBNull.Value Then
                                    acfd.SetValue(activity, GridExActivities.GetRow(GridExActivities.Row).Cells(e.Column.Key).Value)
                                    RecordChanged = True
                                End If
                            Case "SCHEDULEDFOR"
                                ' The default organizer is the delegate grantor for the logged-in
                                ' user's own contact record. The loop replaces it with the grantor
                                ' of the user whose display name equals the cell text; when names
                                ' repeat, the last match wins.
                                Dim CalendarDelegateGrantor As CalendarDelegateGrantor = Me.HostFramework.CalendarDelegates.GetCalendarDelegateGrantorByAccessorId(Me.HostFramework.Contacts.GetMyRecord.ID)
                                Dim User As Act.Framework.Users.User
                                For Each User In Me.HostFramework.Users.Users
                                    If User.DisplayName = GridExActivities.GetRow(GridExActivities.Row).Cells(e.Column.Key).Text Then
                                        CalendarDelegateGrantor = Me.HostFramework.CalendarDelegates.GetCalendarDelegateGrantorByAccessorId(User.ID)
                                    End If
                                Next
                                activity.Organizer = CalendarDelegateGrantor
                                RecordChanged = True
                            Case "TYPE"
                                Dim NewType As ActivityType
                                ' The type is looked up by the cell's display text, as EditingCell
                                ' listed it. The local variable only carries NewType on to
                                ' activity.Type.
                                NewType = Me.HostFramework.Activities.GetActivityType(GridExActivities.GetRow(GridExActivities.Row).Cells(e.Column.Key).Text)
                                Dim ActivityType As ActivityType
                                ActivityType = activity.Type
                                ActivityType = NewType
                                activity.Type = ActivityType
                                RecordChanged = True
                            Case "PRIORITY"
                                Dim NewPriority As ActivityPriority
                                ' The priority is looked up by the cell's display text in the same
                                ' way as the type.
                                NewPriority = Me.HostFramework.Activities.GetActivityPriority(GridExActivities.GetRow(GridExActivities.Row).Cells(e.Column.Key).Text)

                                Dim ActivityPriority As ActivityPriority
                                ActivityPriority = activity.Priority
                                ActivityPriority = NewPriority
                                activity.Priority = ActivityPriority
                                RecordChanged = True
                            ' Moves the activity while keeping its length: the new end is the new
                            ' start plus DurationValue ticks. For example, a start of 09:00 with a
                            ' 30-minute duration gives an end of 09:30. Afterwards any end that
                            ' falls before its start is raised to the start, for both the
                            ' OccurTime pair and the StartTime pair.
                            Case "OCCURTIME"

                                Dim dtime As DateTime
                                Dim dteEndDate As DateTime
                                dtime = CType(GridExActivities.GetRow(GridExActivities.Row).Cells(e.Column.Key).Value, DateTime)
                                dteEndDate = dtime.AddTicks(activity.DurationValue)
                                activity.OccurTime = dtime
                                activity.OccurEndTime = dteEndDate

                                If activity.OccurEndTime < activity.OccurTime Then
                                    activity.OccurEndTime = activity.OccurTime
                                End If
                                If activity.EndTime < activity.StartTime Then
                                    activity.EndTime = activity.StartTime
                                End If
                                RecordChanged = True
                            Case Else
                                ' Any other field takes the cell's value as it is; a DBNull value
                                ' is not written.
                                If GridExActivities.GetRow(GridExActivities.Row).Cells(e.Column.Key).Value IsNot DBNull.Value Then
                                    acfd.SetValue(activity, GridExActivities.GetRow(GridExActivities.Row).Cells(e.Column.Key).Value)
                                    RecordChanged = True
                                End If
                        End Select
                End Select


                ' Update runs once, and only when some case set RecordChanged.
                If RecordChanged Then
                    RecordChanged = False
                    activity.Update()

                End If

            Catch ex As System.Exception
                LogError.Write(ex, "GridExActivities_CellUpdated")
            Finally
                ' Finally lowers SkipRefresh whether the save succeeded, failed or left early.
                Me.UsrViewTaskList.SkipRefresh = False
            End Try
        End If

    End Sub

    Private Sub GridExActivities_CellValueChanged(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs)
        ' Same reversed containment test as in CellUpdated, except that the whole key "ACTIVITY
        ' ISPRIVATE" goes on to be saved below. Keys that match leave before the field descriptor
        ' is looked up.
        If "ACTIVITY ISCLEARED".IndexOf(e.Column.Key.ToUpper) <> -1 Then
            'Do Nothing
            Exit Sub

        ElseIf e.Column.Key.ToUpper <> "ACTIVITY ISPRIVATE" AndAlso "ACTIVITY ISPRIVATE".IndexOf(e.Column.Key.ToUpper) <> -1 Then
            'Do Nothing
            Exit Sub

        Else
            ' SkipRefresh is raised while the field is handled. It is lowered before
            ' RefreshTaskListPlus so the refresh can run, and lowered again in Finally for every
            ' other path.
            Try
                Me.UsrViewTaskList.SkipRefresh = True
                Dim RecordChanged As Boolean = False
                Dim acfd As ActivityFieldDescriptor
                acfd = Me.HostFramework.Activities.GetFieldDescriptor(e.Column.Key.Replace("ACTIVITY ", ""))
                Dim activity As Act.Framework.Activities.Activity = CType(sender.GetRow(sender.row).datarow.item("ACTActivity"), Act.Framework.Activities.Activity)
                If activity Is Nothing Then
                    MessageBox.Show("Could not find activity." & Chr(13) & "It may have been removed or cleared.", "Impact - Task List Plus", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End If

                ' IsCleared goes through the clear dialog with the same edit-style order as
                ' MouseDown. IsPrivate flips the activity's current flag whatever value the cell
                ' shows.
                Select Case acfd.Name.ToUpper
                    Case "ISCLEARED"
                        Dim EditStyle As EditStyle
                        EditStyle = Gallanex.Common.Classes.Activities.GetEditStyle(Me.UsrViewTaskList.odsTypesEditForms, activity.TypeName)
                        If Me.UsrViewTaskList.EntityViewMode = GallanexEnumorators.EntityViewMode.MashedUp Or Me.UsrViewTaskList.EntityViewMode = GallanexEnumorators.EntityViewMode.EventsDays Then
                            EditStyle = Classes.Activities.EditStyle.ACT
                        End If
                        If My.Computer.Keyboard.CtrlKeyDown And My.Computer.Keyboard.AltKeyDown Then
                            EditStyle = Classes.Activities.EditStyle.Impact
                        End If

                        If Gallanex.Common.Classes.Activities.ClearActivity(Me.HostApplication, Me.HostFramework, activity, Nothing, EditStyle) = Windows.Forms.DialogResult.OK Then
                            RecordChanged = True
                        End If
                    Case "ISPRIVATE"
                        If activity.IsPrivate = False Then
                            activity.IsPrivate = True
                            RecordChanged = True
                        Else
                            activity.IsPrivate = False
                            RecordChanged = True
                        End If
                End Select

                ' Only a changed record is saved and followed by a refresh of the list.
                If RecordChanged Then
                    RecordChanged = False
                    activity.Update()
                    Me.UsrViewTaskList.SkipRefresh = False
                    Me.UsrViewTaskList.RefreshTaskListPlus()
                End If
            Catch ex As System.Exception
                LogError.Write(ex, "GridExActivities_CellValueChanged")
            Finally
                Me.UsrViewTaskList.SkipRefresh = False
            End Try
        End If

    End Sub
    ''' <summary>
    ''' Clears or unclears the row's activity from a column button. Unlike the MouseDown path, there
    ''' is no Ctrl+Alt override and no refresh afterwards, whatever the dialog returns.
    ''' </summary>
    Private Sub GridExActivities_ColumnButtonClick(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs)
        Try
            If sender.GetRow(sender.row).datarow IsNot Nothing Then
                Dim activity As Act.Framework.Activities.Activity = CType(sender.GetRow(sender.row).datarow.item("ACTActivity"), Act.Framework.Activities.Activity)
                If activity Is Nothing Then
                    MessageBox.Show("Could not find activity." & Chr(13) & "It may have been removed or cleared.", "Impact - Task List Plus", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End If

                If activity.IsCleared Then
                    Gallanex.Common.Classes.Activities.UnClearActivity(Me.HostApplication, activity)
                Else
                    Dim EditStyle As EditStyle
                    EditStyle = Gallanex.Common.Classes.Activities.GetEditStyle(Me.UsrViewTaskList.odsTypesEditForms, activity.TypeName)
                    If Me.UsrViewTaskList.EntityViewMode = GallanexEnumorators.EntityViewMode.MashedUp Or Me.UsrViewTaskList.EntityViewMode = GallanexEnumorators.EntityViewMode.EventsDays Then
                        EditStyle = Classes.Activities.EditStyle.ACT
                    End If
                    Gallanex.Common.Classes.Activities.ClearActivity(Me.HostApplication, Me.HostFramework, activity, Nothing, EditStyle)
                End If
            End If

        Catch ex As System.Exception
            LogError.Write(ex, "GridExActivities_DoubleClick")
        End Try

    End Sub
    ''' <summary>
    ''' Shows the selected item count, for example "Selected 3".
    ''' </summary>
    Private Sub GridExActivities_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.UsrViewTaskList.lblSelectedText.Text = "Selected " & Me.GridExActivities.SelectedItems.Count.ToString
    End Sub
    ''' <summary>
    ''' Opens the row's activity for editing. A private activity whose organizer is not the
    ''' logged-in user shows a message instead. The edit style follows the same order as clearing:
    ''' the per-type style first, then ACT for MashedUp and EventsDays, then EditStyle.Impact while
    ''' Ctrl+Alt are held.
    ''' </summary>
    Private Sub GridExActivities_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If sender.GetRow(sender.row).datarow IsNot Nothing Then
                ' The wait cursor is reset to the default at the end of the block when no
                ' exception occurs.
                Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor

                Dim activity As Act.Framework.Activities.Activity = CType(sender.GetRow(sender.row).datarow.item("ACTActivity"), Act.Framework.Activities.Activity)

                Dim EditStyle As EditStyle
                EditStyle = Gallanex.Common.Classes.Activities.GetEditStyle(Me.UsrViewTaskList.odsTypesEditForms, activity.TypeName)

                If activity.IsPrivate And Not activity.IsLoggedUserOrganizer Then
                    MessageBox.Show("This activity is private.", "Impact - Calendar View Plus", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    If Me.UsrViewTaskList.EntityViewMode = GallanexEnumorators.EntityViewMode.MashedUp Or Me.UsrViewTaskList.EntityViewMode = GallanexEnumorators.EntityViewMode.EventsDays Then
                        EditStyle = Classes.Activities.EditStyle.ACT
                    End If
                    If My.Computer.Keyboard.CtrlKeyDown And My.Computer.Keyboard.AltKeyDown Then
                        EditStyle = Classes.Activities.EditStyle.Impact
                    End If
                    ' Both custom sub-entity managers are fetched on every double-click and passed
                    ' to EditActivity together with the owner's EntityDataMode.
                    Dim CustomSubEntityExtendedActivity As CustomSubEntityManager(Of CustomSubEntityGallanex)
                    Dim CustomSubEntityRelationData As CustomSubEntityManager(Of CustomSubEntityGallanex)
                    CustomSubEntityExtendedActivity = Classes.CustomSubEntity.GetEntityManager(Me.HostFramework, ACTData.GALLANEX_EXTENDED_ACTIVITY)
                    CustomSubEntityRelationData = Classes.CustomSubEntity.GetEntityManager(Me.HostFramework, ACTData.GALLANEX_RELATION_ENTITY_NAME)
                    Gallanex.Common.Classes.Activities.EditActivity(Me.HostApplication, Me.HostFramework, Me.UsrViewTaskList.EntityDataMode, activity, False, EditStyle, CustomSubEntityExtendedActivity, CustomSubEntityRelationData)
                End If
                Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default
            End If


        Catch ex As System.Exception
            LogError.Write(ex, "GridExActivities_DoubleClick")
        End Try

    End Sub
    ''' <summary>
    ''' Before the grid switches layouts, the current layout takes the grid's present settings, so
    ''' changes made under it are kept. When no layout is current, nothing is done.
    ''' </summary>
    Private Sub GridExActivities_CurrentLayoutChanging(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
        If Not Me.GridExActivities.CurrentLayout Is Nothing Then
            Me.GridExActivities.CurrentLayout.Update()
        End If
    End Sub
    ''' <summary>
    ''' Colors the background of the current row with Color. It needs a selected item whose row
    ''' carries an activity, an extended-activity entity for that activity, and a "ColorInList"
    ''' descriptor on the owner's EntityManagerExtended; otherwise it returns without change. The
    ''' selection is cleared after the style is set.
    ''' </summary>
    Friend Sub GridExActivities_ApplyColor(ByVal Color As System.Drawing.Color)
        Try
            If Me.GridExActivities.SelectedItems.Count = 0 Then Exit Sub
            Dim ACTActivity As Act.Framework.Activities.Activity = Nothing
            ' The activity is taken from the first selected item, while the style below is set on
            ' the grid's current row.
            ACTActivity = CType(Me.GridExActivities.SelectedItems(0).GetRow.DataRow.item("ACTActivity"), Act.Framework.Activities.Activity)
            If ACTActivity Is Nothing Then
                Exit Sub
            End If

            Dim CustomSubEntityExtendedActivity As CustomSubEntityManager(Of CustomSubEntityGallanex)
            Dim CustomSubEntityRelationData As CustomSubEntityManager(Of CustomSubEntityGallanex)
            CustomSubEntityExtendedActivity = Classes.CustomSubEntity.GetEntityManager(Me.HostFramework, ACTData.GALLANEX_EXTENDED_ACTIVITY)
            CustomSubEntityRelationData = Classes.CustomSubEntity.GetEntityManager(Me.HostFramework, ACTData.GALLANEX_RELATION_ENTITY_NAME)
            Dim CustomSubEntityGallanexExtendedActivity As CustomSubEntityGallanex
            ' When setActivityExtenedEntity returns Nothing for the activity, no style is applied.
            CustomSubEntityGallanexExtendedActivity = Gallanex.Common.Classes.CustomSubEntityRelations.setActivityExtenedEntity(Me.HostApplication, Me.HostFramework, Me.UsrViewTaskList.EntityDataMode, ACTActivity, CustomSubEntityExtendedActivity, CustomSubEntityRelationData)

            If Not CustomSubEntityGallanexExtendedActivity Is Nothing Then
                Dim intRow As Integer = Me.GridExActivities.Row
                Dim acfdColor As CustomEntityFieldDescriptor = Gallanex.Common.Classes.CustomSubEntity.GetFieldDescriptorByANYString("ColorInList", Me.UsrViewTaskList.EntityManagerExtended)
                If Not acfdColor Is Nothing Then
                    Dim myRowCacheStyleBook As GridEXRow = GridExActivities.GetRow(GridExActivities.Row)
                    Dim formatStyle1 As New GridEXFormatStyle()

                    With formatStyle1
                        .BackColor = Color
                    End With
                    myRowCacheStyleBook.RowStyle = formatStyle1

                    Me.GridExActivities.SelectedItems.Clear()
                End If
            End If
        Catch ex As System.Exception
            LogError.Write(ex, "GridExActivities_ApplyColor")
        End Try

    End Sub
    ''' <summary>
    ''' Flips SrtOrderPriority on each header click of any column. SortKeysChanged reads this value
    ''' when it rewrites a priority sort.
    ''' </summary>
    Private Sub GridExActivities_ColumnHeaderClick(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs)
        If Me.SrtOrderPriority = Janus.Windows.GridEX.SortOrder.Ascending Then
            Me.SrtOrderPriority = Janus.Windows.GridEX.SortOrder.Descending
        Else
            Me.SrtOrderPriority = Janus.Windows.GridEX.SortOrder.Ascending
        End If
    End Sub
    ''' <summary>
    ''' When the first sort key's data member, minus "ACTIVITY " and upper-cased, is exactly
    ''' "PRIORITY", all sort keys are replaced by one key on "ACTIVITY PrioritySortID" in the
    ''' SrtOrderPriority direction. An empty sort-key collection makes SortKeys(0) throw, and the
    ''' exception is logged.
    ''' </summary>
    Private Sub GridExActivities_SortKeysChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If Me.GridExActivities.RootTable.SortKeys(0).Column.DataMember.Replace("ACTIVITY ", "").ToString.ToUpper = "PRIORITY" Then
                Me.GridExActivities.RootTable.SortKeys.Clear()
                Me.GridExActivities.RootTable.SortKeys.Add(New GridEXSortKey(Me.GridExActivities.RootTable.Columns("ACTIVITY PrioritySortID"), SrtOrderPriority))
            End If

        Catch ex As System.Exception
            LogError.Write(ex, "GridExActivities_SortKeysChanged")
        End Try

    End Sub
#End Region
   
    ''' <summary>
    ''' Keeps the filter editor docked at the top and sizes the panel's client area to the editor's
    ''' width and the editor's height plus 8. For example, an editor 120 pixels high gives a panel
    ''' 128 pixels high.
    ''' </summary>
    Private Sub FilterEditor1_ClientSizeChanged(ByVal sender As Object, ByVal e As EventArgs) Handles FilterEditor1.ClientSizeChanged
        Try
            CType(sender, Janus.Windows.FilterEditor.FilterEditor).Dock = System.Windows.Forms.DockStyle.Top
            Me.uiPanelFilter.ClientSize = New System.Drawing.Size(CType(sender, Janus.Windows.FilterEditor.FilterEditor).ClientSize.Width, CType(sender, Janus.Windows.FilterEditor.FilterEditor).ClientSize.Height + 8)
        Catch ex As System.Exception
            LogError.Write(ex, "FilterEditor1_ClientSizeChanged")
        End Try
    End Sub

    Private Sub GridExActivities_RowDrag(ByVal sender As System.Object, ByVal e As Janus.Windows.GridEX.RowDragEventArgs) Handles GridExActivities.RowDrag

    End Sub

    Private Sub GridExActivities_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles GridExActivities.DragOver
    End Sub

    Private Sub GridExActivities_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles GridExActivities.DragDrop
    End Sub
End Class
