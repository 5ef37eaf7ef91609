' Provides a combo box whose drop-down is a separate tool-window form holding either a checked
' list for multi-select or a plain list for single select, chosen by intListType. Opening the
' combo, or pressing Down, runs DoDropDown. DoDropDown refills the combo's Items and both lists
' from a cascading SQL query or an Act pick list, selects the entry matching Text, then sizes,
' positions and shows the form. When the form activates it snapshots the check states and
' pre-checks the entries found in the current value. Closing writes the joined checked texts or
' the selected value back through ComboBoxGallanex's value properties, or restores the snapshot.
' The form's Add and Edit buttons are wired by the combo to add the current text to the pick list
' or to open the pick-list editor.
Imports System.ComponentModel.Design
Imports System.Text
Imports Gallanex.Common.Data
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports Gallanex.Common.Utilities.LogError
Imports Act.Framework.ComponentModel
Imports Act.Framework.MutableEntities
Imports Act.Framework.PickLists
Imports Gallanex.Common.Classes.Objects

Namespace CustomControls
Partial Public Class ComboBoxMultiSelect
    Inherits ComboBox

#Region "Variables"
    ''' <summary>
    ''' Joins checked item texts into Value and also wraps both sides of the containment test in
    ''' OnActivated. The constructor sets it to "; ", so changing it after values are stored changes
    ''' which entries are recognised as checked.
    ''' </summary>
    Private m_valueSeparator As String

    ''' <summary>
    ''' 1 selects checked-list mode and any other value selects the plain list. Several members
    ''' branch on this value, while the form's own code branches on which list is Visible; the
    ''' intListType setter keeps the two in step.
    ''' </summary>
    Dim _intListType As Integer = 0
    Dim _DropDownItems As ComboBox.ObjectCollection = Nothing

#End Region

    Public Event ItemCheck As ItemCheckEventHandler

    Public Property intListType() As Integer
        Get
            Return _intListType
        End Get
        Set(ByVal value As Integer)
            _intListType = value
            ' Both lists are hidden first and then exactly one is shown. DoDropDown's focus step,
            ' OnActivated and CloseDropdown all choose their behaviour from which list is Visible,
            ' so this setter is what really switches the mode.
            dropdown.ddListBoxChecked.Visible = False
            dropdown.ddListBox.Visible = False
            If _intListType = 1 Then
                dropdown.ddListBoxChecked.Visible = True
                dropdown.ddListBox.Visible = False
            Else
                dropdown.ddListBoxChecked.Visible = False
                dropdown.ddListBox.Visible = True
            End If
        End Set
    End Property

    Public Property ValueSeparator() As String
        Get
            Return m_valueSeparator
        End Get
        Set(ByVal value As String)
            m_valueSeparator = value
        End Set
    End Property

    ''' <summary>
    ''' Forwards to the checked list, where True makes a single click toggle the box instead of
    ''' first selecting the row.
    ''' </summary>
    Public Property CheckOnClick() As Boolean
        Get
            Return dropdown.ListChecked.CheckOnClick
        End Get
        Set(ByVal value As Boolean)
            dropdown.ListChecked.CheckOnClick = value
        End Set
    End Property

    ''' <summary>
    ''' Returns Nothing outside checked mode, so callers must test for Nothing before enumerating.
    ''' </summary>
    Public ReadOnly Property CheckedItems() As CheckedListBox.CheckedItemCollection
        Get
            If intListType = 1 Then
                Return dropdown.ListChecked.CheckedItems
            End If
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property CheckedIndices() As CheckedListBox.CheckedIndexCollection
        Get
            If intListType = 1 Then
                Return dropdown.ListChecked.CheckedIndices
            End If
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' True when Text differs from the snapshot the form took in OnActivated. Before the first
    ''' activation the snapshot is the empty string.
    ''' </summary>
    Public ReadOnly Property ValueChanged() As Boolean
        Get
            Return dropdown.ValueChanged
        End Get
    End Property

    ''' <summary>
    ''' The native list is shrunk to a 1-pixel DropDownHeight so that only the custom form is seen
    ''' when the combo opens. The form must be created before CheckOnClick is set, because that
    ''' property forwards to the form's checked list.
    ''' </summary>
    Public Sub New()
        Try
            DrawMode = Windows.Forms.DrawMode.OwnerDrawVariable
            m_valueSeparator = "; "
            DropDownHeight = 1
            AutoCompleteMode = Windows.Forms.AutoCompleteMode.SuggestAppend
            AutoCompleteSource = Windows.Forms.AutoCompleteSource.ListItems
            DropDownStyle = Windows.Forms.ComboBoxStyle.DropDown
            dropdown = New DropdownForm(Me)

            Me.CheckOnClick = True
            Me.MaxDropDownItems = 12

            ' DoDropDown copies these member names onto both lists before filling them, so a
            ' change here affects all three item views.
            Me.DisplayMember = "DisplayName"
            Me.ValueMember = "Value"

            ' The form's own WithEvents handlers were attached when its buttons were created in
            ' its constructor, so they run first: the dropdown is closed and committed before
            ' btnAdd_Click or btnEdit_Click run here.
            AddHandler dropdown.btnADD.Click, AddressOf btnAdd_Click
            AddHandler dropdown.btnEdit.Click, AddressOf btnEdit_Click

        Catch ex As Exception
            Write(ex, "New:ComboboxMultiSelect")
        End Try
    End Sub

    ''' <summary>
    ''' Opens the pick-list editor for the field's pick list, or for the activity form's "Regarding
    ''' for" list. The casts assume this instance is a ComboBoxGallanex; otherwise they throw and the
    ''' exception is logged.
    ''' </summary>
    Private Sub btnEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim objPickerList As PickList = Nothing
            ' The field-descriptor branch takes precedence; the activity form is consulted only
            ' when the control has no descriptor.
            If CType(Me, ComboBoxGallanex).ACTFieldDescriptor IsNot Nothing Then
                objPickerList = CType(Me, ComboBoxGallanex).HostFramework.PickLists.GetPickLists()(CType(CType(Me, ComboBoxGallanex).ACTFieldDescriptor, DBFieldDescriptor))
                If objPickerList IsNot Nothing Then
                    Dim frmEditor As New frmPickListEditor(CommonPlugin.ACTFM, objPickerList, String.Empty, False)
                    If frmEditor.ShowDialog() = DialogResult.OK Then
                        objPickerList = CType(Me, ComboBoxGallanex).HostFramework.PickLists.GetPickLists()(CType(CType(Me, ComboBoxGallanex).ACTFieldDescriptor, DBFieldDescriptor))
                    End If
                Else
                    MessageBox.Show("There is not pick list attached to the field: " & CType(CType(Me, ComboBoxGallanex).ACTFieldDescriptor, MutableEntityFieldDescriptor).DisplayName & ".", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
            ElseIf TypeOf Me.FindForm Is frmSubEntityItemEditGallanexActivities Then
                ' Only the "ACTIVITY Regarding" field uses a per-type list, named "Regarding for "
                ' plus the activity's TypeName. For example, a type named Call gives "Regarding
                ' for Call".
                If CType(Me, ComboBoxGallanex).ACTField = "ACTIVITY Regarding" Then
                    Dim strPickListName = "Regarding for " & DirectCast(Me.FindForm, frmSubEntityItemEditGallanexActivities).Activity.TypeName
                    objPickerList = CType(Me, ComboBoxGallanex).HostFramework.PickLists.GetPickLists()(strPickListName)
                    If objPickerList IsNot Nothing Then
                        Dim frmEditor As New frmPickListEditor(CommonPlugin.ACTFM, objPickerList, String.Empty, False)
                        If frmEditor.ShowDialog() = Windows.Forms.DialogResult.OK Then
                            objPickerList = CType(Me, ComboBoxGallanex).HostFramework.PickLists.GetPickLists()(strPickListName)
                        End If
                    Else
                        MessageBox.Show("There is not pick list attached to the field: ACTIVITY Regarding.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If
                End If
            End If
        Catch ex As Exception
            Write(ex, "btnEdit_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Adds the text held in the Add button's Tag to the pick list when the list lacks it, saves
    ''' the list through UpdatePickList, and then shows the text in the combo. OnActivated sets the
    ''' Tag to the combo's current Value and disables the button when that value is empty.
    ''' </summary>
    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim objPickerList As PickList = Nothing
            If CType(Me, ComboBoxGallanex).ACTFieldDescriptor IsNot Nothing Then
                objPickerList = CType(Me, ComboBoxGallanex).HostFramework.PickLists.GetPickLists()(CType(CType(Me, ComboBoxGallanex).ACTFieldDescriptor, DBFieldDescriptor))

                If objPickerList IsNot Nothing Then
                    ' sender is the form's Add button; its Tag is read late-bound.
                    Dim objPLItem As New PickListItem(sender.Tag.ToString)
                    If Not objPickerList.Items.Contains(objPLItem) Then
                        objPickerList.Items.Add(objPLItem)

                    End If
                    ' The list is saved whether or not the item was newly added.
                    CType(Me, ComboBoxGallanex).HostFramework.PickLists.UpdatePickList(objPickerList)

                    objPickerList = CType(Me, ComboBoxGallanex).HostFramework.PickLists.GetPickLists()(CType(CType(Me, ComboBoxGallanex).ACTFieldDescriptor, DBFieldDescriptor))

                    ' After the save, the combo binds its value to DisplayName and sorts its items
                    ' before showing the new text.
                    Me.ValueMember = "DisplayName"
                    Me.Sorted = True
                    Me.Text = sender.Tag.ToString
                End If
            ElseIf TypeOf Me.FindForm Is frmSubEntityItemEditGallanexActivities Then
                ' The same "Regarding for <TypeName>" list as in btnEdit_Click, saved through the
                ' activity form's HostFramework.
                If CType(Me, ComboBoxGallanex).ACTField = "ACTIVITY Regarding" Then
                    Dim strPickListName = "Regarding for " & DirectCast(Me.FindForm, frmSubEntityItemEditGallanexActivities).Activity.TypeName
                    objPickerList = CType(Me, ComboBoxGallanex).HostFramework.PickLists.GetPickLists()(strPickListName)
                    If objPickerList IsNot Nothing Then
                        Dim objPLItem As New PickListItem(sender.Tag.ToString)
                        If Not objPickerList.Items.Contains(objPLItem) Then
                            objPickerList.Items.Add(objPLItem)

                        End If
                        DirectCast(Me.FindForm, frmSubEntityItemEditGallanexActivities).HostFramework.PickLists.UpdatePickList(objPickerList)

                        objPickerList = CType(Me, ComboBoxGallanex).HostFramework.PickLists.GetPickLists()(CType(CType(Me, ComboBoxGallanex).ACTFieldDescriptor, DBFieldDescriptor))

                        Me.ValueMember = "DisplayName"
                        Me.Sorted = True
                        Me.Text = sender.Tag.ToString
                    End If
                End If
            End If
        Catch ex As Exception
            Write(ex, "btnAdd_Click")
        End Try
    End Sub

#Region "EventsLogic"
    ''' <summary>
    ''' The base call raises the standard DropDown event first; the custom form is then built and
    ''' shown.
    ''' </summary>
    Protected Overrides Sub OnDropDown(ByVal e As EventArgs)
        Try
            MyBase.OnDropDown(e)

            DoDropDown()
        Catch ex As Exception
            Write(ex, "OnDropDown")
        End Try
    End Sub

#Region "DropDown"

    ''' <summary>
    ''' Fills and shows the drop-down form. Any exception is logged and the form is not shown.
    ''' </summary>
    Private Sub DoDropDown()
        Try
            ' A disabled form means no popup at all, and OnKeyDown and OnKeyPress also swallow
            ' keys in that state.
            If Not dropdown.Enabled Then Return

            ' Lists are rebuilt only when the form is not already showing, so a repeated open does
            ' not wipe checks made in the open form.
            If Not dropdown.Visible Then
                dropdown.ddListBox.DisplayMember = Me.DisplayMember
                dropdown.ddListBox.ValueMember = Me.ValueMember
                dropdown.ddListBoxChecked.DisplayMember = Me.DisplayMember
                dropdown.ddListBoxChecked.ValueMember = Me.ValueMember

                ' All three collections are cleared and then refilled with the same ObjectNamed
                ' instances, so an item found in one list can be set as SelectedItem in the other
                ' by reference.
                dropdown.ddListBox.Items.Clear()
                dropdown.ddListBoxChecked.Items.Clear()
                Me.Items.Clear()

                ' Cascading mode: CascadingFields holds "sqlColumn:actField" pairs split on either
                ' "|" or ",". Pairs listed before this control's own field add WHERE filters from
                ' sibling combos' Text. At this control's own pair the query is run and the loop
                ' exits, so later pairs are ignored.
                If TypeOf Parent Is PanelCascadeGallanex Then
                    Dim sqlFields = DirectCast(Parent, PanelCascadeGallanex).CascadingFields
                    Dim strSQL = "SELECT DISTINCT "
                    Dim strTable = DirectCast(Parent, PanelCascadeGallanex).LinkedTable
                    Dim strFrom = " FROM " & strTable
                    Dim strWhere = ""
                    Dim strOrderBy = ""
                    For Each fieldMapping In sqlFields.Split("|,".ToCharArray())
                        ' The text after the first ":" is the Act field and the text before it is
                        ' the SQL column. A pair without ":" makes the second Substring throw; the
                        ' exception is logged and no popup appears.
                        Dim strACTFieldName = fieldMapping.ToString.Substring(fieldMapping.ToString.IndexOf(":") + 1)
                        Dim strSQLFieldName = fieldMapping.ToString.Substring(0, fieldMapping.ToString.IndexOf(":"))
                        If strACTFieldName = CType(Me, ComboBoxGallanex).ACTField Then
                            ' This assignment replaces the ORDER BY parts collected from earlier
                            ' pairs. With pairs "Region:F1|Town:F2" on table T, this field F2, and
                            ' a sibling F1 showing O'Neil, the query becomes SELECT DISTINCT
                            ' [Town] FROM T WHERE [T].[Region] ='O''Neil' ORDER BY [Town].
                            strOrderBy = "[" & strSQLFieldName & "]"
                            strSQL += " [" & strSQLFieldName & "] " & strFrom & " " & IIf(strWhere = String.Empty, "", " WHERE " & strWhere) & " " & IIf(strOrderBy = String.Empty, "", " ORDER BY " & strOrderBy)
                            Dim objListDT = Gallanex.Common.Data.SQL.getSQLDataTable(CType(Me, ComboBoxGallanex).HostFramework, EntityDataMode.PICKLIST, strSQL, "Picklist")
                            For Each objDr As DataRow In objListDT.Rows
                                ' Each distinct column value is used as both constructor arguments
                                ' of ObjectNamed.
                                Dim objPickerListItem = New ObjectNamed(objDr(strSQLFieldName).ToString, objDr(strSQLFieldName).ToString)
                                Me.Items.Add(objPickerListItem)
                                dropdown.ddListBoxChecked.Items.Add(objPickerListItem)
                                dropdown.ddListBox.Items.Add(objPickerListItem)
                            Next
                            Exit For
                        Else
                            'Populate the Where Conditions, from also WHERE clause
                            For Each objCbo As Control In Me.Parent.Controls
                                If TypeOf objCbo Is ComboBoxGallanex Then
                                    If CType(objCbo, ComboBoxGallanex).ACTField = strACTFieldName Then
                                        ' Single quotes in the sibling's text are doubled so the
                                        ' literal stays inside its quotes. Filters from several
                                        ' siblings are joined with AND.
                                        strWhere += IIf(strWhere = String.Empty, "", " AND ") & "[" & strTable & "].[" & strSQLFieldName & "] ='" & CType(objCbo, ComboBoxGallanex).Text.Replace("'", "''") & "' "
                                        strOrderBy += IIf(strOrderBy = String.Empty, "", ", ") & "[" & strSQLFieldName & "]"
                                    End If
                                End If
                            Next
                        End If
                    Next
                Else
                    ' Non-cascading mode reads the Act pick list for the field descriptor. Each
                    ' item becomes an ObjectNamed built from the item's string form and its Value.
                    If CType(Me, ComboBoxGallanex).ACTFieldDescriptor IsNot Nothing Then
                        Dim objPickerList As PickList = CType(Me, ComboBoxGallanex).HostFramework.PickLists.GetPickLists()(CType(CType(Me, ComboBoxGallanex).ACTFieldDescriptor, DBFieldDescriptor))
                        If objPickerList IsNot Nothing Then
                            For Each objPickerListItem As PickListItem In objPickerList.Items
                                Dim objDP = New ObjectNamed(objPickerListItem.ToString, objPickerListItem.Value.ToString)
                                Me.Items.Add(objDP)
                                'Code to populate listbox's
                                dropdown.ddListBoxChecked.Items.Add(objDP)
                                dropdown.ddListBox.Items.Add(objDP)
                            Next
                        End If
                    ElseIf TypeOf Me.FindForm Is frmSubEntityItemEditGallanexActivities Then
                        ' Same per-activity-type list as in btnEdit_Click.
                        If CType(Me, ComboBoxGallanex).ACTField = "ACTIVITY Regarding" Then
                            Dim strPickListName = "Regarding for " & DirectCast(Me.FindForm, frmSubEntityItemEditGallanexActivities).Activity.TypeName
                            Dim objPickerList As PickList = CType(Me, ComboBoxGallanex).HostFramework.PickLists.GetPickLists()(strPickListName)
                            If objPickerList IsNot Nothing Then
                                For Each objPickerListItem As PickListItem In objPickerList.Items
                                    Dim objDP = New ObjectNamed(objPickerListItem.ToString, objPickerListItem.Value.ToString)
                                    Me.Items.Add(objDP)
                                    'Code to populate listbox's
                                    dropdown.ddListBoxChecked.Items.Add(objDP)
                                    dropdown.ddListBox.Items.Add(objDP)
                                Next
                            End If
                        End If

                    End If
                End If
            End If

            'Select Item in List bases on value of Combobox
            For Each lItem In dropdown.ddListBoxChecked.Items
                ' A String item is selected without any comparison, so the first String item in
                ' the list wins. ObjectNamed items are selected only when their Text equals the
                ' combo's Text.
                If TypeOf lItem Is String Then
                    dropdown.ddListBoxChecked.SelectedItem = lItem
                    dropdown.ddListBox.SelectedItem = lItem
                    dropdown.ddListBoxChecked.SelectedValue = lItem
                    dropdown.ddListBox.SelectedValue = lItem
                    dropdown.ddListBoxChecked.Text = Me.Text
                    dropdown.ddListBox.Text = Me.Text
                    Exit For
                Else
                    If CType(lItem, ObjectNamed).Text = Me.Text Then
                        dropdown.ddListBoxChecked.SelectedItem = lItem
                        dropdown.ddListBox.SelectedItem = lItem
                        dropdown.ddListBoxChecked.SelectedValue = lItem
                        dropdown.ddListBox.SelectedValue = lItem
                        dropdown.ddListBoxChecked.Text = Me.Text
                        dropdown.ddListBox.Text = Me.Text
                        Exit For
                    End If
                End If
            Next
            ' Converts the control's client area to screen coordinates so the form opens directly
            ' under the combo.
            Dim rect As Rectangle = RectangleToScreen(ClientRectangle)
            dropdown.Location = New Point(rect.X, rect.Y + Size.Height)

            ' Visible rows are clamped between 1 and MaxDropDownItems, which the constructor sets
            ' to 12.
            Dim count As Integer = dropdown.ListChecked.Items.Count
            If count > MaxDropDownItems Then
                count = MaxDropDownItems
            ElseIf count = 0 Then
                count = 1
            End If

            If Size.Width < 150 Then
                ' The height adds 2.5 rows to the visible rows for the button panel and frame.
                ' With ItemHeight 15 and 20 items, count clamps to 12, and 15 * 14.5 = 217.5,
                ' which CInt rounds to 218.
                dropdown.Size = New Size(150, CInt(dropdown.ListChecked.ItemHeight * (count + 2.5)))
                ' Narrow combos get a 150-pixel form with slimmer buttons. Controls lookups by key
                ' ignore case, so "BtnEdit" finds the button named "btnEdit".
                dropdown.Controls("pnlButton").Controls("BtnEdit").Width = 35
                dropdown.Controls("pnlButton").Controls("btnClose").Width = 45
            Else
                dropdown.Size = New Size(Size.Width, CInt(dropdown.ListChecked.ItemHeight * (count + 2.5)))
                dropdown.Controls("pnlButton").Controls("BtnEdit").Width = 50
                dropdown.Controls("pnlButton").Controls("btnClose").Width = 50
            End If

            ' Focus goes to the visible list so that Enter, Escape and Delete reach that list's
            ' own OnKeyDown.
            If dropdown.ddListBoxChecked.Visible Then
                dropdown.ddListBoxChecked.Focus()
            Else
                dropdown.ddListBox.Focus()
            End If
            dropdown.Show(Me)
        Catch ex As Exception
            Write(ex, "DoDropDown")
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Forwards only the close raised by CloseDropdown, which passes a CCBoxEventArgs. Closes of
    ''' the native 1-pixel list are dropped, so DropDownClosed fires only after values are written.
    ''' </summary>
    Protected Overrides Sub OnDropDownClosed(ByVal e As EventArgs)
        Try
            If TypeOf e Is DropdownForm.CCBoxEventArgs Then
                MyBase.OnDropDownClosed(e)
            End If
        Catch ex As Exception
            Write(ex, "OnDropDownClosed")
        End Try
    End Sub

    ''' <summary>
    ''' Down opens the custom form. All other keys are marked handled, except Alt combinations, Tab,
    ''' Left, Right, Home and End, before the base handler runs.
    ''' </summary>
    Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
        Try
            If Not dropdown.Enabled Then
                e.Handled = True
            Else
                If e.KeyCode = Keys.Down Then
                    OnDropDown(Nothing)
                End If
                'We don't want to offer entry of items in ComboBox, so just disable it.
                e.Handled = Not (e.Alt OrElse e.KeyCode = Keys.Tab OrElse e.KeyCode = Keys.Left _
                    OrElse e.KeyCode = Keys.Right OrElse e.KeyCode = Keys.Home OrElse e.KeyCode = Keys.End)
            End If
            MyBase.OnKeyDown(e)
        Catch ex As Exception
            Write(ex, "OnKeyDown")
        End Try
    End Sub

    ''' <summary>
    ''' Characters are blocked here only while the form is disabled; in the enabled state OnKeyDown
    ''' has already marked most keys handled.
    ''' </summary>
    Protected Overrides Sub OnKeyPress(ByVal e As KeyPressEventArgs)
        Try
            If Not dropdown.Enabled Then
                e.Handled = True
            End If
            MyBase.OnKeyPress(e)
        Catch ex As Exception
            Write(ex, "OnKeyPress")
        End Try
    End Sub

#End Region

#Region "Item Methods"

    ''' <summary>
    ''' The index is checked against the combo's Items, which DoDropDown fills in step with the
    ''' checked list. Outside checked mode this returns Nothing, which converts to False, and after
    ''' a logged exception the function also yields False.
    ''' </summary>
    Public Function GetItemChecked(ByVal index As Integer) As Boolean
        Try
            If index < 0 OrElse index > Items.Count Then
                Throw New ArgumentOutOfRangeException("index", "value out of range")
            End If

            If intListType = 1 Then
                Return dropdown.ListChecked.GetItemChecked(index)
            Else
                Return Nothing
            End If
        Catch ex As Exception
            Write(ex, "GetItemChecked")
        End Try
    End Function

    ''' <summary>
    ''' After each change Text is rebuilt from all checked items. For example, checking Red and then
    ''' Blue gives "Red; Blue". Outside checked mode Text is cleared.
    ''' </summary>
    Public Sub SetItemChecked(ByVal index As Integer, ByVal isChecked As Boolean)
        Try
            If index < 0 OrElse index > Items.Count Then
                Throw New ArgumentOutOfRangeException("index", "value out of range")
            End If

            If intListType = 1 Then
                dropdown.ListChecked.SetItemChecked(index, isChecked)
                Text = dropdown.GetCheckedItemsStringValue()
            Else
                Text = String.Empty
            End If
        Catch ex As Exception
            Write(ex, "SetItemChecked")
        End Try
    End Sub

    ''' <summary>
    ''' Outside checked mode, or after a logged exception, the result is Nothing, which converts to
    ''' CheckState.Unchecked.
    ''' </summary>
    Public Function GetItemCheckState(ByVal index As Integer) As CheckState
        Try
            If index < 0 OrElse index > Items.Count Then
                Throw New ArgumentOutOfRangeException("index", "value out of range")
            End If

            If intListType = 1 Then
                Return dropdown.ListChecked.GetItemCheckState(index)
            Else
                Return Nothing

            End If
        Catch ex As Exception
            Write(ex, "GetItemCheckState")
        End Try
    End Function

    Public Sub SetItemCheckState(ByVal index As Integer, ByVal state As CheckState)
        Try
            If index < 0 OrElse index > Items.Count Then
                Throw New ArgumentOutOfRangeException("index", "value out of range")
            End If

            If intListType = 1 Then
                dropdown.ListChecked.SetItemCheckState(index, state)
                Text = dropdown.GetCheckedItemsStringValue()
            Else
                Text = String.Empty
            End If
        Catch ex As Exception
            Write(ex, "SetItemCheckState")
        End Try
    End Sub

#End Region

#Region "DropdownForm"
    ''' <summary>
    ''' Borderless tool window that stands in for the combo's list. It keeps a snapshot of the check
    ''' states and the text taken at activation, writes the result back into the parent on close,
    ''' and hosts the Add, Edit and Close buttons.
    ''' </summary>
    Friend Class DropdownForm
        Inherits Form

        ''' <summary>
        ''' The owning combo. Value writes in this class cast it to ComboBoxGallanex.
        ''' </summary>
        Friend ccbParent As ComboBoxMultiSelect
        ''' <summary>
        ''' Check states saved in OnActivated; CloseDropdown(False) restores them one index at a
        ''' time.
        ''' </summary>
        Friend checkedStateArr As Boolean()
        ''' <summary>
        ''' Stops a second close. Hide deactivates the form, which calls CloseDropdown again, and
        ''' the flag makes that re-entry return at once.
        ''' </summary>
        Friend dropdownClosed As Boolean = True

        Public ddListBoxChecked As CustomCheckedListBox
        Public ddListBox As CustomListBox

        ''' <summary>
        ''' Shared events raised by every instance after its dropdown has been closed.
        ''' </summary>
        Public Delegate Sub CustomEventArgs()
        Public Shared Event btnCloseClick As CustomEventArgs
        Public Shared Event btnEditClick As CustomEventArgs
        Public Shared Event btnAddClick As CustomEventArgs

        Public WithEvents btnEdit As Button
        Public WithEvents btnADD As Button
        Private WithEvents btnClose As Button

        ''' <summary>
        ''' Parent Text captured in OnActivated and compared by ValueChanged.
        ''' </summary>
        Dim oldStrValue As String = ""
        Private _IsEditable As Boolean = True
        Private pnlEditButtons As Panel = New Panel

        Public ReadOnly Property ValueChanged() As Boolean
            Get
                Dim newStrValue As String = ccbParent.Text

                ' When both strings are non-empty they are compared with CompareTo. Otherwise the
                ' result is True only when exactly one is empty, for example "" against "Red".
                If oldStrValue.Length > 0 AndAlso newStrValue.Length > 0 Then
                    Return oldStrValue.CompareTo(newStrValue) <> 0
                Else
                    Return oldStrValue.Length <> newStrValue.Length
                End If
            End Get
        End Property

        Public Property ListChecked() As CustomCheckedListBox
            Get
                Return ddListBoxChecked
            End Get
            Set(ByVal value As CustomCheckedListBox)
                ddListBoxChecked = value
            End Set
        End Property

        Public Property ListItems() As CustomListBox
            Get
                Return ddListBox
            End Get
            Set(ByVal value As CustomListBox)
                ddListBox = value
            End Set
        End Property

#Region "Edit Buttons"
        ''' <summary>
        ''' Each edit button first closes and commits the dropdown, then raises its shared event.
        ''' </summary>
        Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
            CloseDropdown(True)
            RaiseEvent btnCloseClick()
        End Sub

        Private Sub btnEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEdit.Click
            CloseDropdown(True)
            RaiseEvent btnEditClick()
        End Sub

        Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnADD.Click
            CloseDropdown(True)
            RaiseEvent btnAddClick()
        End Sub

        ''' <summary>
        ''' Setting this shows or hides the whole button panel.
        ''' </summary>
        Friend Property IsEditable() As Boolean
            Get
                Return _IsEditable
            End Get
            Set(ByVal value As Boolean)
                _IsEditable = value
                pnlEditButtons.Visible = value
            End Set
        End Property

#End Region

#Region "Form Logic"

#Region "Form Creation"

        ''' <summary>
        ''' The buttons are built after InitializeComponent, so the list controls already exist when
        ''' ItemCheck is hooked.
        ''' </summary>
        Public Sub New(ByVal ccbParent As ComboBoxMultiSelect)
            Me.ccbParent = ccbParent
            InitializeComponent()
            ShowInTaskbar = False

            AddHandler ddListBoxChecked.ItemCheck, AddressOf cclb_ItemCheck

            ' WithEvents assignment attaches the Handles handlers now, ahead of the combo's
            ' AddHandler calls.
            Me.btnADD = New System.Windows.Forms.Button()
            Me.btnADD.FlatStyle = System.Windows.Forms.FlatStyle.Flat
            Me.btnADD.Name = "btnADD"
            Me.btnADD.Text = "&Add"
            Me.btnADD.Dock = System.Windows.Forms.DockStyle.Fill

            Me.btnEdit = New System.Windows.Forms.Button()
            Me.btnEdit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
            Me.btnEdit.Name = "btnEdit"
            Me.btnEdit.Width = 50
            Me.btnEdit.Text = "&Edit"
            Me.btnEdit.Dock = System.Windows.Forms.DockStyle.Right

            Me.btnClose = New Button
            Me.btnClose.Name = "btnClose"
            Me.btnClose.Width = 50
            Me.btnClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
            Me.btnClose.Text = "&Close"
            Me.btnClose.Dock = System.Windows.Forms.DockStyle.Right

            Me.pnlEditButtons.Dock = System.Windows.Forms.DockStyle.Bottom
            Me.pnlEditButtons.BorderStyle = System.Windows.Forms.BorderStyle.None
            ' DoDropDown finds the panel by this name to resize its buttons.
            Me.pnlEditButtons.Name = "pnlButton"
            Me.pnlEditButtons.Height = 20

            pnlEditButtons.Controls.Add(btnEdit)
            pnlEditButtons.Controls.Add(btnADD)
            ' Docking runs from the back of the z-order. After these adds Close docks right first,
            ' Edit docks to its left, and Add, brought to the front, fills what is left, giving
            ' Add, Edit, Close from left to right.
            btnADD.BringToFront()
            pnlEditButtons.Controls.Add(btnClose)
            Me.Controls.Add(pnlEditButtons)

        End Sub

        Private Sub InitializeComponent()
            Me.ddListBoxChecked = New ComboBoxMultiSelect.DropdownForm.CustomCheckedListBox()
            Me.ddListBox = New ComboBoxMultiSelect.DropdownForm.CustomListBox()
            Me.SuspendLayout()
            '
            'ddListBoxChecked
            '
            Me.ddListBoxChecked.BorderStyle = System.Windows.Forms.BorderStyle.None
            Me.ddListBoxChecked.Dock = System.Windows.Forms.DockStyle.Fill
            Me.ddListBoxChecked.FormattingEnabled = True
            Me.ddListBoxChecked.Location = New System.Drawing.Point(0, 0)
            Me.ddListBoxChecked.Name = "cclb"
            Me.ddListBoxChecked.Size = New System.Drawing.Size(47, 15)
            Me.ddListBoxChecked.TabIndex = 0
            '
            'ddListBox
            '
            Me.ddListBox.BorderStyle = System.Windows.Forms.BorderStyle.None
            Me.ddListBox.Dock = System.Windows.Forms.DockStyle.Fill
            Me.ddListBox.Location = New System.Drawing.Point(0, 0)
            Me.ddListBox.Name = "clb"
            Me.ddListBox.Size = New System.Drawing.Size(47, 15)
            Me.ddListBox.TabIndex = 0
            '
            'DropdownForm
            '
            Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
            Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
            Me.BackColor = System.Drawing.SystemColors.Menu
            Me.ClientSize = New System.Drawing.Size(47, 16)
            Me.ControlBox = False
            Me.Controls.Add(Me.ddListBoxChecked)
            Me.Controls.Add(Me.ddListBox)
            Me.ForeColor = System.Drawing.SystemColors.ControlText
            Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
            Me.MinimizeBox = False
            Me.Name = "ccbParent"
            Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
            Me.ResumeLayout(False)

        End Sub

#End Region

        ''' <summary>
        ''' Joins the texts of all checked items with ValueSeparator. Each item's text is read
        ''' late-bound, and a logged exception yields String.Empty.
        ''' </summary>
        Public Function GetCheckedItemsStringValue() As String
            Try
                ' The checked list is read in checkbox mode, shown or not. Otherwise this returns
                ' Nothing, not an empty string.
                If ccbParent.intListType = 1 Then
                    Dim strBuilder As New StringBuilder("")

                    For i As Integer = 0 To ddListBoxChecked.CheckedItems.Count - 1
                        strBuilder.Append(ddListBoxChecked.GetItemText(ddListBoxChecked.CheckedItems(i).[text])).Append(ccbParent.ValueSeparator)
                    Next

                    If strBuilder.Length > 0 Then
                        ' Removes the trailing separator. With Red and Blue checked and "; ",
                        ' "Red; Blue; " loses its last two characters and becomes "Red; Blue".
                        strBuilder.Remove(strBuilder.Length - ccbParent.ValueSeparator.Length, ccbParent.ValueSeparator.Length)
                    End If

                    Return strBuilder.ToString
                Else
                    Return Nothing
                End If
            Catch ex As Exception
                Write(ex, "GetCheckedItemsStringValue")
            End Try
            Return String.Empty
        End Function

        ''' <summary>
        ''' Returns the selected entry's text, or the joined texts when the list allows several
        ''' selections. Both list classes set single selection in their constructors.
        ''' </summary>
        Public Function GetItemsStringValue() As String
            Try
                If ddListBox.SelectionMode = System.Windows.Forms.SelectionMode.One Then
                    If ddListBox.SelectedItem Is Nothing Then
                        Return String.Empty
                    Else
                        Try
                            ' Late-bound Text works for ObjectNamed items. For other items the
                            ' call throws, and the item itself is returned instead.
                            Return ddListBox.SelectedItem.Text
                        Catch ex As Exception
                            Return ddListBox.SelectedItem
                        End Try
                    End If
                Else
                    Dim strBuilder As New StringBuilder("")
                    For i As Integer = 0 To ddListBox.SelectedItems.Count - 1
                        strBuilder.Append(ddListBox.GetItemText(ddListBox.SelectedItems(i).[text])).Append(ccbParent.ValueSeparator)
                    Next

                    If strBuilder.Length > 0 Then
                        strBuilder.Remove(strBuilder.Length - ccbParent.ValueSeparator.Length, ccbParent.ValueSeparator.Length)
                    End If
                    Return strBuilder.ToString
                End If
            Catch ex As Exception
                Write(ex, "GetItemsStringValue")
            End Try
            Return String.Empty
        End Function

        ''' <summary>
        ''' Writes the result into the parent and hides the form. enactChanges is read only in
        ''' checked mode; the plain list always writes its selection.
        ''' </summary>
        Public Sub CloseDropdown(ByVal enactChanges As Boolean)
            Try
                If dropdownClosed Then
                    Return
                End If
                If ddListBoxChecked.Visible Then
                    If enactChanges Then
                        ' The combo's own selection is cleared before the joined checked texts are
                        ' assigned through Value.
                        CType(ccbParent, System.Windows.Forms.ComboBox).SelectedIndex = -1
                        CType(ccbParent, Gallanex.Common.Classes.CustomControls.ComboBoxGallanex).Value = GetCheckedItemsStringValue()
                    Else
                        ' Revert path: every item gets back the check state saved at activation.
                        For i As Integer = 0 To ddListBoxChecked.Items.Count - 1
                            ddListBoxChecked.SetItemChecked(i, checkedStateArr(i))
                        Next
                    End If
                Else
                    ' The parent's ValueMember decides the conversion. An empty selection gives 0.
                    ' A text that does not parse throws, the exception is logged, and the flag,
                    ' Hide and close notification below are skipped.
                    If CType(ccbParent, Gallanex.Common.Classes.CustomControls.ComboBoxGallanex).ValueMember = "ValueNumber" Then
                        If GetItemsStringValue() = String.Empty Then
                            CType(ccbParent, Gallanex.Common.Classes.CustomControls.ComboBoxGallanex).ValueNumber = 0
                        Else
                            CType(ccbParent, Gallanex.Common.Classes.CustomControls.ComboBoxGallanex).ValueNumber = System.Convert.ToInt32(GetItemsStringValue())
                        End If
                    ElseIf CType(ccbParent, Gallanex.Common.Classes.CustomControls.ComboBoxGallanex).ValueMember = "ValueDecimal" Then
                        If GetItemsStringValue() = String.Empty Then
                            CType(ccbParent, Gallanex.Common.Classes.CustomControls.ComboBoxGallanex).ValueNumber = 0D
                        Else
                            CType(ccbParent, Gallanex.Common.Classes.CustomControls.ComboBoxGallanex).ValueDecimal = System.Convert.ToDecimal(GetItemsStringValue())
                        End If
                    Else
                        CType(ccbParent, Gallanex.Common.Classes.CustomControls.ComboBoxGallanex).Value = GetItemsStringValue()
                    End If


                End If

                ' The flag is set before Hide so that the deactivation Hide causes returns early
                ' instead of writing values a second time.
                dropdownClosed = True
                ccbParent.Focus()
                Hide()
                ' CCBoxEventArgs is the marker the combo's OnDropDownClosed forwards to its base.
                ccbParent.OnDropDownClosed(New DropdownForm.CCBoxEventArgs(Nothing, False))
            Catch ex As Exception
                Write(ex, "CloseDropdown")
            End Try
        End Sub

        ''' <summary>
        ''' Runs each time the form gains focus. It reopens the flag, snapshots Text, and prepares
        ''' the list state and the Add button for the current value.
        ''' </summary>
        Protected Overrides Sub OnActivated(ByVal e As EventArgs)
            Try
                dropdownClosed = False
                oldStrValue = ccbParent.Text
                If ddListBox.Visible Then
                    If CType(ccbParent, Gallanex.Common.Classes.CustomControls.ComboBoxGallanex).Value.ToString <> String.Empty Then
                        ' In list mode Add is offered only when the current value has no exact
                        ' list match; FindStringExact ignores case. The value is placed in Tag,
                        ' where btnAdd_Click reads it.
                        If ddListBox.FindStringExact(CType(ccbParent, Gallanex.Common.Classes.CustomControls.ComboBoxGallanex).Value.ToString) = -1 Then
                            btnADD.Text = "Add '" & CType(ccbParent, Gallanex.Common.Classes.CustomControls.ComboBoxGallanex).Value.ToString & "'"
                            btnADD.Tag = CType(ccbParent, Gallanex.Common.Classes.CustomControls.ComboBoxGallanex).Value.ToString
                            btnADD.Enabled = True
                        Else
                            btnADD.Text = "Add"
                            btnADD.Enabled = False
                        End If
                    Else
                        btnADD.Text = "Add"
                        btnADD.Enabled = False
                    End If
                Else
                    ' The snapshot is sized to the current item count; with no items this gives an
                    ' empty array.
                    checkedStateArr = New Boolean(ddListBoxChecked.Items.Count - 1) {}
                    For i As Integer = 0 To ddListBoxChecked.Items.Count - 1
                        checkedStateArr(i) = ddListBoxChecked.GetItemChecked(i)
                        If CType(ccbParent, Gallanex.Common.Classes.CustomControls.ComboBoxGallanex).Text <> String.Empty Then
                            If Not ddListBoxChecked.Items(i).[text] = String.Empty Then
                                Dim bolFound As Boolean = False
                                ' An entry is checked when it occurs inside the value, both
                                ' wrapped in ValueSeparator. For "; " and a value of "Red; Blue",
                                ' "; Red; Blue; " contains "; Blue; " but not "; Bl; ", so partial
                                ' names never match.
                                Dim strTextValue = ccbParent.ValueSeparator & CType(ccbParent, Gallanex.Common.Classes.CustomControls.ComboBoxGallanex).Value.ToString & ccbParent.ValueSeparator
                                ' The item's text is wrapped in ValueSeparator so the containment
                                ' test matches only whole entries.
                                Dim strText As String = ccbParent.ValueSeparator + ddListBoxChecked.Items(i).[text] + ccbParent.ValueSeparator
                                bolFound = strTextValue.Contains(strText)
                                ddListBoxChecked.SetItemChecked(i, bolFound)
                            Else
                                ddListBoxChecked.SetItemChecked(i, False)

                            End If
                        Else
                            ddListBoxChecked.SetItemChecked(i, False)

                        End If
                    Next
                    ' In checked mode Add keeps the plain "Add" label and is enabled whenever the
                    ' value is non-empty.
                    If CType(ccbParent, Gallanex.Common.Classes.CustomControls.ComboBoxGallanex).Value.ToString <> String.Empty Then
                        btnADD.Text = "Add"
                        btnADD.Tag = CType(ccbParent, Gallanex.Common.Classes.CustomControls.ComboBoxGallanex).Value.ToString
                        btnADD.Enabled = True
                    Else
                        btnADD.Text = "Add"
                        btnADD.Enabled = False
                    End If
                End If

                ' Cascading lists come from SQL rather than a pick list, so Add and Edit are
                ' hidden there.
                If TypeOf CType(ccbParent, Gallanex.Common.Classes.CustomControls.ComboBoxGallanex).Parent Is PanelCascadeGallanex Then
                    btnADD.Visible = False
                    btnEdit.Visible = False
                Else
                    btnEdit.Visible = True
                    btnEdit.Enabled = True
                End If

                MyBase.OnActivated(e)
            Catch ex As Exception
                Write(ex, "OnActivated")
            End Try
        End Sub

        ''' <summary>
        ''' Reached when Windows moves focus away, which commits, and also when a list calls it
        ''' directly with a CCBoxEventArgs carrying the commit flag.
        ''' </summary>
        Protected Overrides Sub OnDeactivate(ByVal e As EventArgs)
            Try
                Debug.WriteLine("OnDeactivate")
                MyBase.OnDeactivate(e)

                Dim ccbe As DropdownForm.CCBoxEventArgs = (TryCast(e, CCBoxEventArgs))
                If ccbe IsNot Nothing Then
                    CloseDropdown(ccbe.AssignValues)
                Else
                    CloseDropdown(True)
                End If
            Catch ex As Exception
                Write(ex, "OnDeactivate")
            End Try
        End Sub

        Private Sub cclb_ItemCheck(ByVal sender As Object, ByVal e As ItemCheckEventArgs)

        End Sub

#End Region

#Region "Custom Widgets"

        ''' <summary>
        ''' Marks a close started by this form and carries whether values should be committed.
        ''' </summary>
        Friend Class CCBoxEventArgs
            Inherits EventArgs
            Public Property AssignValues() As Boolean
                Get
                    Return m_assignValues
                End Get
                Set(ByVal value As Boolean)
                    m_assignValues = value
                End Set
            End Property
            Public Property EventArgs() As EventArgs
                Get
                    Return e
                End Get
                Set(ByVal value As EventArgs)
                    e = value
                End Set
            End Property
            Public Sub New(ByVal e As EventArgs, ByVal assignValues As Boolean)
                Me.e = e
                m_assignValues = assignValues
            End Sub
            Private m_assignValues As Boolean
            Private e As EventArgs
        End Class

#Region "Custom CheckedListBox"
        ''' <summary>
        ''' Checked list whose keys drive the form: Enter commits, Escape reverts to the snapshot,
        ''' Delete unchecks every item and Shift+Delete checks every item.
        ''' </summary>
        Friend Class CustomCheckedListBox
            Inherits CheckedListBox
            ''' <summary>
            ''' Last row highlighted by hover, so SetSelected runs only when the pointer moves onto
            ''' a different row.
            ''' </summary>
            Private curSelIndex As Integer = -1

            Public Sub New()
                Me.SelectionMode = System.Windows.Forms.SelectionMode.One
                Me.HorizontalScrollbar = True
            End Sub

            Protected Overrides Sub OnKeyDown(ByVal e As System.Windows.Forms.KeyEventArgs)
                If e.KeyCode = Keys.Enter Then
                    CType(Parent, DropdownForm).OnDeactivate(New DropdownForm.CCBoxEventArgs(Nothing, True))
                    e.Handled = True
                ElseIf e.KeyCode = Keys.Escape Then
                    CType(Parent, DropdownForm).OnDeactivate(New DropdownForm.CCBoxEventArgs(Nothing, False))
                    e.Handled = True
                ElseIf e.KeyCode = Keys.Delete Then
                    For item As Integer = 0 To Items.Count - 1
                        SetItemChecked(item, e.Shift)
                    Next
                    e.Handled = True
                End If
                MyBase.OnKeyDown(e)
            End Sub

            Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
                MyBase.OnMouseMove(e)

                ' Hovering selects the row under the pointer without changing its check.
                Dim selIndex As Integer = IndexFromPoint(e.Location)
                Debug.WriteLine("Mouse over item: " & If(selIndex >= 0, GetItemText(Items(selIndex)), "None"))
                If selIndex >= 0 AndAlso selIndex <> curSelIndex Then
                    curSelIndex = selIndex
                    SetSelected(selIndex, True)
                End If
            End Sub

        End Class
#End Region

#Region "Custom ListBox"

        ''' <summary>
        ''' Plain list with the same Enter and Escape handling. Delete is swallowed so it has no
        ''' effect.
        ''' </summary>
        Friend Class CustomListBox
            Inherits ListBox
            Private curSelIndex As Integer = -1

            Public Sub New()
                SelectionMode = System.Windows.Forms.SelectionMode.One
                HorizontalScrollbar = True
            End Sub

            Protected Overrides Sub OnKeyDown(ByVal e As System.Windows.Forms.KeyEventArgs)
                If e.KeyCode = Keys.Enter Then
                    CType(Parent, DropdownForm).OnDeactivate(New DropdownForm.CCBoxEventArgs(Nothing, True))
                    e.Handled = True
                ElseIf e.KeyCode = Keys.Escape Then
                    CType(Parent, DropdownForm).OnDeactivate(New DropdownForm.CCBoxEventArgs(Nothing, False))
                    e.Handled = True
                ElseIf e.KeyCode = Keys.Delete Then
                    e.Handled = True
                End If
                MyBase.OnKeyDown(e)
            End Sub

            Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
                MyBase.OnMouseMove(e)

                Dim selIndex As Integer = IndexFromPoint(e.Location)
                If selIndex >= 0 AndAlso selIndex <> curSelIndex Then
                    curSelIndex = selIndex
                    SetSelected(selIndex, True)
                End If
            End Sub

            ''' <summary>
            ''' A mouse release commits the row under the pointer. The Click that follows calls
            ''' OnDeactivate again, and CloseDropdown returns early because dropdownClosed is
            ''' already set.
            ''' </summary>
            Private Sub MouseUp() Handles MyBase.MouseUp
                CType(Parent, DropdownForm).OnDeactivate(New DropdownForm.CCBoxEventArgs(Nothing, True))
            End Sub

            Private Sub Click() Handles MyBase.Click
                Debug.WriteLine("OnClick")
                CType(Parent, DropdownForm).OnDeactivate(New DropdownForm.CCBoxEventArgs(Nothing, True))


            End Sub
        End Class


#End Region

#End Region

    End Class
#End Region

End Class

End Namespace
