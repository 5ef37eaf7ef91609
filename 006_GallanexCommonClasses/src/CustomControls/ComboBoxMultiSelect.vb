' Replaces a ComboBox's native list with a separate tool-window form that shows either a checked
' list for multi-selection or a plain list for single selection, and writes the choice back into
' the combo. Each time the list opens, DoDropDown refills the combo's Items and both dropdown
' lists, either from a SELECT DISTINCT query built from sibling controls on a CascadingPanel or
' from a host pick list, then positions, sizes and shows the form. DropdownForm.OnActivated
' records the current text and check states and sets up the Add button. CloseDropdown either
' commits the selection to the ComboBoxGallanex value or restores that record; it is reached
' through the Close, Edit and Add buttons, Enter, Escape, a list click or loss of activation. Much
' of the code casts the control to ComboBoxGallanex, so it works only when the instance is of that
' type. Option Strict Off is what allows the late-bound reads such as .text on list items and
' sender.Tag.
Option Strict Off
Imports System.ComponentModel
Imports System.Text
Imports System.Timers
Imports System.Runtime.InteropServices
Imports Gallanex.Common.Data
Imports Gallanex.Common.Components
Imports Gallanex.Common.Classes.Objects
Imports Gallanex.Common.Utilities
Imports Act.Framework


Namespace CustomControls

    Public Class ComboBoxMultiSelect
        Inherits ComboBox
        ''' <summary>
        ''' Created once in the constructor and reused for every drop-down; most members below read
        ''' it without a null check, so it must exist before they run.
        ''' </summary>
        Friend dropdown As DropdownForm
        ''' <summary>
        ''' Text placed between entries when checked items are joined into one string, and used
        ''' again to test whether an entry is part of that string; the constructor sets it to "; ".
        ''' </summary>
        Private m_valueSeparator As String
        Private components As System.ComponentModel.IContainer = Nothing
        ''' <summary>
        ''' Selects the list the dropdown shows: 1 means the checked list, any other value the plain
        ''' list. The setter below is the only place that hides either list.
        ''' </summary>
        Private _intListType As Integer = 0
        Private _DropDownItems As System.Windows.Forms.ComboBox.ObjectCollection = Nothing

        Public Event ItemCheck As ItemCheckEventHandler


        ''' <summary>
        ''' Setting this hides both lists and then shows exactly one of them, so code elsewhere that
        ''' tests ddListBoxChecked.Visible follows this value once it has been set.
        ''' </summary>
        Public Property intListType() As Integer
            Get
                Return _intListType
            End Get
            Set(ByVal value As Integer)
                _intListType = value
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

        ''' <summary>
        ''' Changing it after values were stored affects how OnActivated finds them, since
        ''' membership is tested by wrapping the stored value in the current separator.
        ''' </summary>
        Public Property ValueSeparator() As String

            Get
                Return m_valueSeparator
            End Get
            Set(ByVal Value As String)
                m_valueSeparator = Value
            End Set
        End Property
        ''' <summary>
        ''' Forwards to the checked list, so the dropdown form must already exist; the constructor
        ''' sets it only after creating dropdown.
        ''' </summary>
        Public Property CheckOnClick() As Boolean
            Get
                Return dropdown.ListChecked.CheckOnClick
            End Get
            Set(ByVal Value As Boolean)
                dropdown.ListChecked.CheckOnClick = Value
            End Set
        End Property
        ''' <summary>
        ''' Returns Nothing in plain-list mode, so callers must check before enumerating.
        ''' </summary>
        Public ReadOnly Property CheckedItems() As CheckedListBox.CheckedItemCollection
            Get
                If intListType = 1 Then
                    Return dropdown.ListChecked.CheckedItems
                Else
                    Return Nothing
                End If
            End Get
        End Property
        ''' <summary>
        ''' Like CheckedItems, this is Nothing unless intListType is 1.
        ''' </summary>
        Public ReadOnly Property CheckedIndices() As CheckedListBox.CheckedIndexCollection
            Get
                If intListType = 1 Then
                    Return dropdown.ListChecked.CheckedIndices
                Else
                    Return Nothing
                End If
            End Get
        End Property
        ''' <summary>
        ''' Compares the combo's current text with the text captured when the dropdown form was last
        ''' activated.
        ''' </summary>
        Public ReadOnly Property ValueChanged() As Boolean
            Get
                Return dropdown.ValueChanged
            End Get
        End Property
        ''' <summary>
        ''' Sets up the combo so its own list stays out of view and the DropdownForm is shown in its
        ''' place, then hooks the outer Add and Edit handlers. Any exception is logged and
        ''' swallowed, which can leave dropdown unset.
        ''' </summary>
        Public Sub New()
            MyBase.New()
            Try
                Me.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawVariable
                Me.m_valueSeparator = "; "
                ' A height of 1 keeps the native list from showing rows; the form that DoDropDown
                ' positions below the combo takes its place.
                Me.DropDownHeight = 1
                Me.AutoCompleteMode = Windows.Forms.AutoCompleteMode.SuggestAppend
                Me.AutoCompleteSource = Windows.Forms.AutoCompleteSource.ListItems
                Me.DropDownStyle = Windows.Forms.ComboBoxStyle.DropDown
                Me.dropdown = New DropdownForm(Me)
                ' Needs dropdown, because CheckOnClick forwards to the checked list.
                Me.CheckOnClick = True
                Me.MaxDropDownItems = 12
                ' DoDropDown fills the items as ObjectNamed, and it copies these member names to
                ' both dropdown lists each time the list opens.
                Me.DisplayMember = "DisplayName"
                Me.ValueMember = "Value"
                ' These run after the DropdownForm's own Handles-clause handlers for the same
                ' buttons, which were attached when the buttons were created. By then the dropdown
                ' has already been closed and its value written.
                AddHandler dropdown.btnADD.Click, AddressOf btnAdd_Click
                AddHandler dropdown.btnEdit.Click, AddressOf btnEdit_Click

            Catch ex As Exception
                Call Utilities.LogError.Write(ex, "New:ComboboxMultiSelect")
            End Try
        End Sub

        ''' <summary>
        ''' Opens the pick list editor for the pick list tied to this field. The pick list is found
        ''' by field descriptor or, for the Regarding field of an activity editor, by name. When
        ''' neither case applies nothing happens; when the lookup finds no pick list, a warning is
        ''' shown.
        ''' </summary>
        Private Sub btnEdit_Click(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
            Try
                Dim oPickList As Act.Framework.PickLists.PickList = Nothing
                ' This control is used only as a ComboBoxGallanex. If Me is any other type the cast
                ' throws, and the Catch only logs it.
                If CType(Me, ComboBoxGallanex).ACTFieldDescriptor IsNot Nothing Then
                    oPickList = CType(Me, ComboBoxGallanex).HostFramework.PickLists.GetPickLists()(CType(Me, ComboBoxGallanex).ACTFieldDescriptor)

                    If oPickList IsNot Nothing Then

                        Dim fEditPickList As New frmPickListEditor(CommonPlugin.ACTFM, oPickList, String.Empty, False)
                        ' The re-read pick list is kept only in the local variable; the combo's
                        ' items are rebuilt from the host the next time the list opens.
                        If fEditPickList.ShowDialog() = Windows.Forms.DialogResult.OK Then
                            oPickList = CType(Me, ComboBoxGallanex).HostFramework.PickLists.GetPickLists()(CType(Me, ComboBoxGallanex).ACTFieldDescriptor)

                        End If

                    Else
                        MessageBox.Show("There is not pick list attached to the field: " & CType(Me, ComboBoxGallanex).ACTFieldDescriptor.DisplayName & ".", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If
                Else
                    If TypeOf Me.FindForm Is frmSubEntityItemEditGallanexActivities Then
                        If CType(Me, ComboBoxGallanex).ACTField = "ACTIVITY Regarding" Then
                            ' The Regarding pick list is looked up by a name built from the
                            ' activity type name, for example "Regarding for Call" for a type
                            ' named Call.
                            Dim strRegarding As String = "Regarding for " & CType(Me.FindForm, frmSubEntityItemEditGallanexActivities).Activity.TypeName
                            oPickList = CType(Me, ComboBoxGallanex).HostFramework.PickLists.GetPickLists()(strRegarding)

                            If oPickList IsNot Nothing Then

                                Dim fEditPickList As New frmPickListEditor(CommonPlugin.ACTFM, oPickList, String.Empty, False)
                                If fEditPickList.ShowDialog() = Windows.Forms.DialogResult.OK Then
                                    oPickList = CType(Me, ComboBoxGallanex).HostFramework.PickLists.GetPickLists()(strRegarding)

                                End If

                            Else
                                MessageBox.Show("There is not pick list attached to the field: ACTIVITY Regarding.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            End If
                        End If
                    End If

                End If

            Catch ex As Exception
                Call Utilities.LogError.Write(ex, "btnEdit_Click")
            End Try
        End Sub

        ''' <summary>
        ''' Adds the value carried in the Add button's Tag, which DropdownForm.OnActivated sets, to
        ''' this field's pick list. It saves the list through the host form's framework and then
        ''' shows the value as the combo's text.
        ''' </summary>
        Private Sub btnAdd_Click(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
            Try
                Dim oPickList As Act.Framework.PickLists.PickList = Nothing
                If CType(Me, ComboBoxGallanex).ACTFieldDescriptor IsNot Nothing Then
                    oPickList = CType(Me, ComboBoxGallanex).HostFramework.PickLists.GetPickLists()(CType(Me, ComboBoxGallanex).ACTFieldDescriptor)

                    If oPickList IsNot Nothing Then

                        Dim oPickListItem As New Act.Framework.PickLists.PickListItem(sender.Tag.ToString)
                        ' The item is added only when Contains reports no match; the list is saved
                        ' either way.
                        If oPickList.Items.Contains(oPickListItem) = False Then
                            oPickList.Items.Add(oPickListItem)
                        End If
                        ' Only these four editor forms are handled; on any other form the item is
                        ' added in memory but UpdatePickList isn't called.
                        If TypeOf Me.FindForm Is frmSubEntityItemEditGallanex Then
                            CType(Me.FindForm, frmSubEntityItemEditGallanex).HostFramework.PickLists.UpdatePickList(oPickList)
                        ElseIf TypeOf Me.FindForm Is frmSubEntityItemEditGallanexActivities Then
                            CType(Me.FindForm, frmSubEntityItemEditGallanexActivities).HostFramework.PickLists.UpdatePickList(oPickList)
                        ElseIf TypeOf Me.FindForm Is frmSubEntityItemEditGallanexProducts Then
                            CType(Me.FindForm, frmSubEntityItemEditGallanexProducts).HostFramework.PickLists.UpdatePickList(oPickList)
                        ElseIf TypeOf Me.FindForm Is frmSubEntityItemEditSmartNotes Then
                            CType(Me.FindForm, frmSubEntityItemEditSmartNotes).HostFramework.PickLists.UpdatePickList(oPickList)
                        End If

                        oPickList = CType(Me, ComboBoxGallanex).HostFramework.PickLists.GetPickLists()(CType(Me, ComboBoxGallanex).ACTFieldDescriptor)
                        Me.ValueMember = "DisplayName"
                        Me.Sorted = True
                        Me.Text = sender.Tag.ToString
                    End If
                Else
                    If TypeOf Me.FindForm Is frmSubEntityItemEditGallanexActivities Then
                        If CType(Me, ComboBoxGallanex).ACTField = "ACTIVITY Regarding" Then
                            ' Same lookup name as in btnEdit_Click and DoDropDown, so all three
                            ' use the same pick list for an activity's Regarding field.
                            Dim strRegarding As String = "Regarding for " & CType(Me.FindForm, frmSubEntityItemEditGallanexActivities).Activity.TypeName
                            oPickList = CType(Me, ComboBoxGallanex).HostFramework.PickLists.GetPickLists()(strRegarding)

                            If oPickList IsNot Nothing Then

                                Dim oPickListItem As New Act.Framework.PickLists.PickListItem(sender.Tag.ToString)
                                If oPickList.Items.Contains(oPickListItem) = False Then
                                    oPickList.Items.Add(oPickListItem)
                                End If
                                If TypeOf Me.FindForm Is frmSubEntityItemEditGallanex Then
                                    CType(Me.FindForm, frmSubEntityItemEditGallanex).HostFramework.PickLists.UpdatePickList(oPickList)
                                ElseIf TypeOf Me.FindForm Is frmSubEntityItemEditGallanexActivities Then
                                    CType(Me.FindForm, frmSubEntityItemEditGallanexActivities).HostFramework.PickLists.UpdatePickList(oPickList)
                                ElseIf TypeOf Me.FindForm Is frmSubEntityItemEditGallanexProducts Then
                                    CType(Me.FindForm, frmSubEntityItemEditGallanexProducts).HostFramework.PickLists.UpdatePickList(oPickList)
                                ElseIf TypeOf Me.FindForm Is frmSubEntityItemEditSmartNotes Then
                                    CType(Me.FindForm, frmSubEntityItemEditSmartNotes).HostFramework.PickLists.UpdatePickList(oPickList)
                                End If

                                oPickList = CType(Me, ComboBoxGallanex).HostFramework.PickLists.GetPickLists()(CType(Me, ComboBoxGallanex).ACTFieldDescriptor)
                                Me.ValueMember = "DisplayName"
                                Me.Sorted = True
                                Me.Text = sender.Tag.ToString
                            End If
                        End If
                    End If

                End If

            Catch ex As Exception
                Call Utilities.LogError.Write(ex, "btnAdd_Click")
            End Try
        End Sub

        ''' <summary>
        ''' DropdownForm is a separate top-level form, not one of this control's child controls, so
        ''' it has to be disposed here explicitly.
        ''' </summary>
        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then
                If Not (components Is Nothing) Then
                    components.Dispose()
                End If
                If dropdown IsNot Nothing Then
                    dropdown.Dispose()
                End If
            End If
            MyBase.Dispose(disposing)
        End Sub
        ''' <summary>
        ''' The base call raises the DropDown event before the custom form is filled and shown.
        ''' </summary>
        Protected Overrides Sub OnDropDown(ByVal e As System.EventArgs)
            Try

                Call MyBase.OnDropDown(e)
                Call DoDropDown()
            Catch ex As Exception
                Call Utilities.LogError.Write(ex, "OnDropDown")
            End Try
        End Sub

        ''' <summary>
        ''' Refills and shows the dropdown form. Items are rebuilt from scratch only while the form
        ''' is hidden; then the entry matching the current text is selected, and the form is placed
        ''' under the combo, sized, focused and shown. Any exception is logged and ends the method,
        ''' so the form stays unshown if the failure comes before the last step.
        ''' </summary>
        Private Sub DoDropDown()
            Try
                ' A disabled dropdown makes the control read-only; OnKeyDown and OnKeyPress check
                ' the same flag.
                If (dropdown.Enabled = False) Then Exit Sub
                If dropdown.Visible = False Then

                    ' The display and value members are copied on every opening because the Add
                    ' handler can change this combo's ValueMember.
                    dropdown.ddListBox.DisplayMember = Me.DisplayMember
                    dropdown.ddListBox.ValueMember = Me.ValueMember
                    dropdown.ddListBoxChecked.DisplayMember = Me.DisplayMember
                    dropdown.ddListBoxChecked.ValueMember = Me.ValueMember

                    ' All three collections are cleared here, and every branch below adds the same
                    ' ObjectNamed instance to each of them, so the combo and both lists hold the
                    ' same items in the same order.
                    dropdown.ddListBox.Items.Clear()
                    dropdown.ddListBoxChecked.Items.Clear()
                    Me.Items.Clear()

                    ' Cascading mode lists the distinct values of this control's column in the
                    ' panel's linked table. The values are filtered by the current text of sibling
                    ' combos whose columns come earlier in CascadingFields.
                    If TypeOf Me.Parent Is CascadingPanel Then

                        Dim strColumns As String = CType(Me.Parent, CascadingPanel).CascadingFields
                        Dim strSQL As String = "SELECT DISTINCT "
                        Dim strLinkedTable As String = CObj(Me.Parent).LinkedTable
                        Dim strTABLE As String = " FROM " & strLinkedTable
                        Dim strWHERE As String = ""
                        Dim strORDERBY As String = ""
                        ' CascadingFields is split on both '|' and ',', and each entry is read as
                        ' field:label. For example, "Country:Country|State:State" gives fields
                        ' Country and State with matching labels. An entry without ':' makes
                        ' Substring(0, -1) throw, which ends the drop-down through the outer
                        ' Catch.
                        Dim arrColumns() As String = strColumns.Split(CChar("|"), CChar(","))

                        For Each strColumn As String In arrColumns

                            Dim strLabel As String = strColumn.ToString.Substring(strColumn.ToString.IndexOf(":") + 1)
                            Dim strField As String = strColumn.ToString.Substring(0, strColumn.ToString.IndexOf(":"))

                            ' The loop stops at this control's own label, so only entries before
                            ' it add WHERE conditions and entries after it are ignored. If no
                            ' label matches, no query runs and the lists stay empty.
                            If strLabel = CType(Me, ComboBoxGallanex).ACTField Then
                                ' ORDER BY is reset to this control's column alone, which discards
                                ' the columns gathered from earlier entries.
                                strORDERBY = "[" & strField & "]"
                                ' As a trace, table Tbl, a Country sibling showing US and own
                                ' field State give SELECT DISTINCT [State] FROM Tbl WHERE
                                ' [Tbl].[Country] ='US' ORDER BY [State], with extra spaces from
                                ' the concatenation.
                                strSQL += " [" & strField & "] " + strTABLE + " " + IIf(strWHERE = String.Empty, "", " WHERE " + strWHERE) + " " + IIf(strORDERBY = String.Empty, "", " ORDER BY " + strORDERBY)
                                Dim oACTFM As Act.Framework.ActFramework = Nothing
                                ' The framework comes from the top-level ActApplication when the
                                ' control sits directly in it, and otherwise from the control's
                                ' HostFramework.
                                If TypeOf Me.TopLevelControl Is Act.UI.ActApplication Then
                                    oACTFM = CType(Me.TopLevelControl, Act.UI.ActApplication).ActFramework
                                Else
                                    oACTFM = CType(Me, ComboBoxGallanex).HostFramework
                                End If
                                Dim dt As DataTable = Data.SQL.getSQLDataTable(oACTFM, Utilities.GallanexEnumorators.EntityDataMode.RO, strSQL, "Picklist")
                                For Each dr As DataRow In dt.Rows
                                    ' Each distinct value becomes an ObjectNamed with the same
                                    ' text for display and value; a database NULL becomes an empty
                                    ' string through ToString.
                                    Dim oItem As New ObjectNamed(dr.Item(strField).ToString, dr.Item(strField).ToString)
                                    Me.Items.Add(oItem)
                                    dropdown.ddListBoxChecked.Items.Add(oItem)
                                    dropdown.ddListBox.Items.Add(oItem)
                                Next
                                Exit For
                            Else

                                ' Each sibling ComboBoxGallanex whose ACTField equals this entry's
                                ' label adds an equality condition on its current Text, with
                                ' single quotes doubled for the SQL literal. It also adds its
                                ' column to ORDER BY. A label with no matching sibling adds
                                ' nothing.
                                For Each ctl As Control In Me.Parent.Controls
                                    If TypeOf ctl Is ComboBoxGallanex Then

                                        If CType(ctl, ComboBoxGallanex).ACTField = strLabel Then
                                            strWHERE += IIf(strWHERE = String.Empty, "", " AND ") + "[" & strLinkedTable & "].[" & strField & "] ='" & CType(ctl, ComboBox).Text.Replace("'", "''") & "' "
                                            strORDERBY += IIf(strORDERBY = String.Empty, "", ", ") + "[" & strField & "]"
                                        End If
                                    End If

                                Next

                            End If

                        Next
                    Else

                        ' Pick-list mode takes items from the host pick list for the field
                        ' descriptor. Failing that, it uses the activity Regarding pick list by
                        ' name, or a products field descriptor found by display name and then by
                        ' alias.
                        If CType(Me, ComboBoxGallanex).ACTFieldDescriptor IsNot Nothing Then

                            Dim pl As Act.Framework.PickLists.PickList = CType(Me, ComboBoxGallanex).HostFramework.PickLists.GetPickLists()(CType(Me, ComboBoxGallanex).ACTFieldDescriptor)
                            If pl IsNot Nothing Then
                                For Each pliPickListItem As Act.Framework.PickLists.PickListItem In pl.Items

                                    ' Display text is the pick list item's ToString and the value
                                    ' is its Value.
                                    Dim oItem As New ObjectNamed(pliPickListItem.ToString, pliPickListItem.Value.ToString)
                                    Me.Items.Add(oItem)
                                    dropdown.ddListBoxChecked.Items.Add(oItem)
                                    dropdown.ddListBox.Items.Add(oItem)
                                Next
                            End If
                        Else
                            ' Without a field descriptor, only two cases fill the list: the
                            ' Regarding field in the activity editor and any field in the products
                            ' editor. Otherwise the lists stay empty.
                            If TypeOf Me.FindForm Is frmSubEntityItemEditGallanexActivities Then

                                If CType(Me, ComboBoxGallanex).ACTField = "ACTIVITY Regarding" Then
                                    Dim strRegarding As String = "Regarding for " & CType(Me.FindForm, frmSubEntityItemEditGallanexActivities).Activity.TypeName
                                    Dim pl As Act.Framework.PickLists.PickList = CType(Me, ComboBoxGallanex).HostFramework.PickLists.GetPickLists()(strRegarding)
                                    If pl IsNot Nothing Then
                                        For Each pliPickListItem As Act.Framework.PickLists.PickListItem In pl.Items

                                            Dim oItem As New ObjectNamed(pliPickListItem.ToString, pliPickListItem.Value.ToString)
                                            Me.Items.Add(oItem)
                                            dropdown.ddListBoxChecked.Items.Add(oItem)
                                            dropdown.ddListBox.Items.Add(oItem)
                                        Next
                                    End If
                                End If
                            ElseIf TypeOf Me.FindForm Is frmSubEntityItemEditGallanexProducts Then

                                Dim fd As Act.Framework.CustomEntities.CustomEntityFieldDescriptor = Products.GetFieldDescriptorByDisplayName(CType(Me, ComboBoxGallanex).ACTField, CType(Me, ComboBoxGallanex).HostFramework.Products.OpportunityProductManager)
                                ' The alias lookup is tried only when the display-name lookup
                                ' returns Nothing.
                                If fd Is Nothing Then fd = Products.GetFieldDescriptorByAlias(CType(Me, ComboBoxGallanex).ACTField, CType(Me, ComboBoxGallanex).HostFramework.Products.OpportunityProductManager)
                                Dim pl As Act.Framework.PickLists.PickList = CType(Me, ComboBoxGallanex).HostFramework.PickLists.GetPickLists()(fd)
                                If pl IsNot Nothing Then
                                    For Each pliPickListItem As Act.Framework.PickLists.PickListItem In pl.Items

                                        Dim oItem As New ObjectNamed(pliPickListItem.ToString, pliPickListItem.Value.ToString)
                                        Me.Items.Add(oItem)
                                        dropdown.ddListBoxChecked.Items.Add(oItem)
                                        dropdown.ddListBox.Items.Add(oItem)
                                    Next
                                End If
                            End If
                        End If

                    End If
                End If

                ' Selects, in both lists, the first item whose text equals the combo's text. A
                ' plain String item is selected unconditionally and ends the search.
                For Each i As Object In dropdown.ddListBoxChecked.Items
                    If TypeOf i Is String Then
                        dropdown.ddListBoxChecked.SelectedItem = i
                        dropdown.ddListBox.SelectedItem = i
                        dropdown.ddListBoxChecked.SelectedValue = i
                        dropdown.ddListBox.SelectedValue = i
                        CType(dropdown.ddListBoxChecked, ListBox).Text = Me.Text
                        CType(dropdown.ddListBox, ListBox).Text = Me.Text
                        Exit For
                    Else
                        If CType(i, ObjectNamed).Text = Me.Text Then
                            dropdown.ddListBoxChecked.SelectedItem = i
                            dropdown.ddListBox.SelectedItem = i
                            dropdown.ddListBoxChecked.SelectedValue = i
                            dropdown.ddListBox.SelectedValue = i
                            CType(dropdown.ddListBoxChecked, ListBox).Text = Me.Text
                            CType(dropdown.ddListBox, ListBox).Text = Me.Text
                            Exit For
                        End If
                    End If

                Next
                ' With empty text and nothing selected, the first item is preselected. On an empty
                ' list Items(0) throws and the empty Catch ignores it, so an empty dropdown still
                ' opens.
                Try


                    If Me.Text = String.Empty Then
                        If dropdown.ddListBox.SelectedItem Is Nothing Then
                            dropdown.ddListBoxChecked.SelectedItem = dropdown.ddListBoxChecked.Items(0)
                            dropdown.ddListBox.SelectedItem = dropdown.ddListBoxChecked.Items(0)
                            dropdown.ddListBoxChecked.SelectedValue = dropdown.ddListBoxChecked.Items(0)
                            dropdown.ddListBox.SelectedValue = dropdown.ddListBoxChecked.Items(0)
                        End If
                    End If
                Catch ex As Exception

                End Try

                ' Places the form directly below the combo in screen coordinates; the form's
                ' StartPosition is Manual, so this location is used as set.
                Dim location As Rectangle = RectangleToScreen(ClientRectangle)
                dropdown.Location = New Point(location.X, location.Y + Me.Size.Height)

                ' The height in rows is the item count, capped at MaxDropDownItems (12 from the
                ' constructor) and at least 1, plus 2.5 rows. For example, 20 items with
                ' ItemHeight 13 give 13 * 14.5 = 188.5, which CInt rounds to 188.
                Dim height As Integer = dropdown.ListChecked.Items.Count
                If height > MaxDropDownItems Then height = MaxDropDownItems Else If height = 0 Then height = 1
                ' The form is at least 150 pixels wide. When the combo is narrower, Edit and Close
                ' are narrowed to 35 and 45 pixels and Add fills what remains.
                If Me.Size.Width < 150 Then
                    dropdown.Size = New Size(150, CInt(DirectCast(dropdown.ListChecked, CheckedListBox).ItemHeight * (height + 2.5)))
                    ' These lookups go by control Name and ignore case, so "BtnEdit" finds
                    ' btnEdit; pnlButton is the name the DropdownForm constructor gives the button
                    ' panel.
                    dropdown.Controls("pnlButton").Controls("BtnEdit").Width = 35
                    dropdown.Controls("pnlButton").Controls("btnClose").Width = 45
                Else
                    dropdown.Size = New Size(Me.Size.Width, CInt(DirectCast(dropdown.ListChecked, CheckedListBox).ItemHeight * (height + 2.5)))
                    dropdown.Controls("pnlButton").Controls("BtnEdit").Width = 50
                    dropdown.Controls("pnlButton").Controls("btnClose").Width = 50
                End If
                ' Focus goes to whichever list is visible, which intListType decides.
                If dropdown.ddListBoxChecked.Visible = True Then
                    dropdown.ddListBoxChecked.Focus()
                Else
                    dropdown.ddListBox.Focus()
                End If

                ' Showing the form activates it, which runs DropdownForm.OnActivated to record the
                ' state and set up the buttons.
                If dropdown.Visible = False Then dropdown.Visible = True Else dropdown.Show(Me)

            Catch ex As Exception
                Call Utilities.LogError.Write(ex, "DoDropDown")
            End Try
        End Sub

        ''' <summary>
        ''' Only CCBoxEventArgs, which CloseDropdown passes, let the DropDownClosed event through;
        ''' close notifications from the native one-pixel list are swallowed.
        ''' </summary>
        Protected Overrides Sub OnDropDownClosed(ByVal e As EventArgs)
            Try
                If TypeOf (e) Is DropdownForm.CCBoxEventArgs Then
                    Call MyBase.OnDropDownClosed(e)
                End If
            Catch ex As Exception
                Call Utilities.LogError.Write(ex, "OnDropDownClosed")
            End Try
        End Sub

        ''' <summary>
        ''' While the dropdown is disabled, every key is marked handled. Otherwise Down opens the
        ''' dropdown form, and every key except Tab, Left, Right, Home, End and Alt combinations is
        ''' marked handled, so the base control doesn't act on it.
        ''' </summary>
        Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
            Try
                If Not dropdown.Enabled Then
                    e.Handled = True
                Else
                    If e.KeyCode = Keys.Down Then
                        Call OnDropDown(Nothing)
                    End If

                    e.Handled = Not e.Alt AndAlso e.KeyCode <> Keys.Tab AndAlso e.KeyCode <> Keys.Left AndAlso e.KeyCode <> Keys.Right AndAlso e.KeyCode <> Keys.Home AndAlso e.KeyCode <> Keys.End
                End If

                Call MyBase.OnKeyDown(e)
            Catch ex As Exception

                Call Utilities.LogError.Write(ex, "OnKeyDown")
            End Try
        End Sub

        ''' <summary>
        ''' Blocks typed characters only while the dropdown is disabled.
        ''' </summary>
        Protected Overrides Sub OnKeyPress(ByVal e As KeyPressEventArgs)
            Try
                If Not dropdown.Enabled Then
                    e.Handled = True
                End If
                Call MyBase.OnKeyPress(e)
            Catch ex As Exception

                Call Utilities.LogError.Write(ex, "OnKeyPress")
            End Try
        End Sub

        ''' <summary>
        ''' An out-of-range index throws here, is logged, and the method falls through to return
        ''' False, the same result as plain-list mode.
        ''' </summary>
        Public Overloads Function GetItemChecked(ByVal index As Integer) As Boolean
            Try
                If index < 0 OrElse index > Items.Count Then
                    Throw New ArgumentOutOfRangeException("index", "value out of range")
                End If
                If intListType = 1 Then
                    Return dropdown.ListChecked.GetItemChecked(index)
                Else
                    Return False
                End If
            Catch ex As Exception
                Call Utilities.LogError.Write(ex, "GetItemChecked")
            End Try
            Return False
        End Function

        ''' <summary>
        ''' After a check changes, the combo text is rebuilt from all checked items joined with
        ''' ValueSeparator. In plain-list mode the text is simply cleared and no check is stored.
        ''' </summary>
        Public Overloads Sub SetItemChecked(ByVal index As Integer, ByVal isChecked As Boolean)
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

                Call Utilities.LogError.Write(ex, "SetItemChecked")
            End Try
        End Sub

        ''' <summary>
        ''' Returns Unchecked in plain-list mode and, after logging, for an out-of-range index.
        ''' </summary>
        Public Overloads Function GetItemCheckState(ByVal index As Integer) As CheckState
            Try
                If index < 0 OrElse index > Items.Count Then
                    Throw New ArgumentOutOfRangeException("index", "value out of range")
                End If
                If intListType = 1 Then
                    Return dropdown.ListChecked.GetItemCheckState(index)
                Else
                    Return CheckState.Unchecked
                End If
            Catch ex As Exception

                Call Utilities.LogError.Write(ex, "GetItemCheckState")
            End Try
            Return CheckState.Unchecked
        End Function

        ''' <summary>
        ''' Same pattern as SetItemChecked, but with a three-state value.
        ''' </summary>
        Public Overloads Sub SetItemCheckState(ByVal index As Integer, ByVal state As CheckState)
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

                Call Utilities.LogError.Write(ex, "SetItemCheckState")
            End Try
        End Sub

        ''' <summary>
        ''' Top-level tool window that holds the two lists and a bottom panel with Add, Edit and
        ''' Close buttons. It reads and writes its owning combo through ccbParent and is shown and
        ''' hidden rather than recreated.
        ''' </summary>
        Friend Class DropdownForm
            Inherits Form

            Friend ccbParent As ComboBoxMultiSelect
            ''' <summary>
            ''' Check states captured in OnActivated, one per checked-list item, so that closing
            ''' without enacting changes can restore them.
            ''' </summary>
            Friend checkedStateArr() As Boolean
            ''' <summary>
            ''' Starts True and is cleared in OnActivated. CloseDropdown returns at once while it is
            ''' True, so a repeated close request does nothing until the form is activated again.
            ''' </summary>
            Friend dropdownClosed As Boolean = True
            Public ddListBoxChecked As CustomCheckedListBox
            Public ddListBox As CustomListBox
            ''' <summary>
            ''' Combo text captured on activation, for ValueChanged.
            ''' </summary>
            Private oldStrValue As String = ""
            Private _IsEditable As Boolean = True
            Private pnlEditButtons As New Panel

            Public Delegate Sub CustomEventArgs()

            ''' <summary>
            ''' These events are Shared, so a handler attached once receives clicks from every
            ''' DropdownForm instance, with nothing saying which one raised it.
            ''' </summary>
            Public Shared Event btnCloseClick As CustomEventArgs
            Public Shared Event btnEditClick As CustomEventArgs
            Public Shared Event btnAddClick As CustomEventArgs

            Public WithEvents btnEdit As Button
            Public WithEvents btnADD As Button
            Private WithEvents btnClose As Button

            ''' <summary>
            ''' When both strings are non-empty they are compared with CompareTo, which is
            ''' culture-sensitive. When either is empty, the text counts as changed only if exactly
            ''' one is empty; for example, "" and "" give False, while "" and "A" give True.
            ''' </summary>
            Public ReadOnly Property ValueChanged() As Boolean
                Get
                    Dim newStrValue As String = ccbParent.Text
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
                Set(ByVal Value As CustomCheckedListBox)
                    ddListBoxChecked = Value
                End Set
            End Property
            Public Property ListItems() As CustomListBox
                Get
                    Return ddListBox
                End Get
                Set(ByVal Value As CustomListBox)
                    ddListBox = Value
                End Set
            End Property
            ''' <summary>
            ''' Each button first closes the dropdown with changes committed and then raises its
            ''' shared event. For Add and Edit, the outer combo's handlers run after this one.
            ''' </summary>
            Private Sub btnClose_Click(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnClose.Click

                CloseDropdown(True)
                RaiseEvent btnCloseClick()

            End Sub

            Private Sub btnEdit_Click(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnEdit.Click

                CloseDropdown(True)
                RaiseEvent btnEditClick()
            End Sub

            Private Sub btnAdd_Click(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnADD.Click

                CloseDropdown(True)
                RaiseEvent btnAddClick()


            End Sub

            ''' <summary>
            ''' Shows or hides the whole button panel along with the flag.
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

            ''' <summary>
            ''' InitializeComponent has to run first, because the ItemCheck handler is attached to
            ''' the list it creates.
            ''' </summary>
            Public Sub New(ByVal ccbParent As ComboBoxMultiSelect)
                Me.ccbParent = ccbParent
                Call InitializeComponent()
                ShowInTaskbar = False
                AddHandler ddListBoxChecked.ItemCheck, AddressOf Me.cclb_ItemCheck

                'Add Adition/Edit buttons to the form:
                Me.btnADD = New Button
                Me.btnADD.FlatStyle = FlatStyle.Flat
                Me.btnADD.Name = "btnADD"
                Me.btnADD.Text = "&Add"
                ' Add fills the panel while Edit and Close dock right. BringToFront puts Add first
                ' in the z-order, so it docks last and takes only the space the right-docked
                ' buttons leave. Close, added last, docks first and sits at the far right.
                Me.btnADD.Dock = DockStyle.Fill

                Me.btnEdit = New Button
                Me.btnEdit.FlatStyle = FlatStyle.Flat
                Me.btnEdit.Name = "btnEdit"
                Me.btnEdit.Width = 50
                Me.btnEdit.Text = "&Edit"
                Me.btnEdit.Dock = DockStyle.Right

                Me.btnClose = New Button
                Me.btnClose.Name = "btnClose"
                Me.btnClose.Width = 50
                Me.btnClose.FlatStyle = FlatStyle.Flat
                Me.btnClose.Text = "&Close"
                Me.btnClose.Dock = DockStyle.Right

                Me.pnlEditButtons.Dock = DockStyle.Bottom

                Me.pnlEditButtons.BorderStyle = Windows.Forms.BorderStyle.None
                ' DoDropDown finds the panel and its buttons by these names to resize them.
                Me.pnlEditButtons.Name = "pnlButton"
                Me.pnlEditButtons.Height = 20
                Me.pnlEditButtons.Controls.Add(Me.btnEdit)
                Me.pnlEditButtons.Controls.Add(Me.btnADD)
                Me.btnADD.BringToFront()
                Me.pnlEditButtons.Controls.Add(Me.btnClose)

                ' The panel is added after both lists, so it docks to the bottom first and the
                ' fill-docked lists take the rest of the form.
                Me.Controls.Add(Me.pnlEditButtons)

            End Sub
            Private Sub InitializeComponent()
                ddListBoxChecked = New CustomCheckedListBox
                ddListBox = New CustomListBox
                SuspendLayout()
                '
                'cclb
                '
                ddListBoxChecked.BorderStyle = BorderStyle.None
                ddListBoxChecked.Dock = DockStyle.Fill
                ddListBoxChecked.FormattingEnabled = True
                ddListBoxChecked.Location = New Point(0, 0)
                ddListBoxChecked.Name = "cclb"
                ddListBoxChecked.TabIndex = 0
                ddListBoxChecked.Size = New Size(47, 15)
                '
                'clb
                '
                ddListBox.BorderStyle = BorderStyle.None
                ddListBox.Dock = DockStyle.Fill
                ddListBox.Location = New Point(0, 0)
                ddListBox.Name = "clb"
                ddListBox.TabIndex = 0
                ddListBox.Size = New Size(47, 15)
                '
                'ccbParent
                '
                AutoScaleDimensions = New SizeF(6.0!, 13.0!)
                AutoScaleMode = AutoScaleMode.Font
                BackColor = SystemColors.Menu
                ClientSize = New Size(47, 16)
                ControlBox = False
                Controls.Add(ddListBoxChecked)
                Controls.Add(ddListBox)
                ForeColor = SystemColors.ControlText
                FormBorderStyle = FormBorderStyle.FixedToolWindow
                MinimizeBox = False
                Name = "ccbParent"
                StartPosition = FormStartPosition.Manual
                ResumeLayout(False)
            End Sub

            ''' <summary>
            ''' Joins the Text of every checked item with ValueSeparator and strips the trailing
            ''' separator. For "Red" and "Blue" with "; " it builds "Red; Blue; " and returns "Red;
            ''' Blue". It returns Nothing in plain-list mode, an empty string when nothing is
            ''' checked, and an empty string after logging any error.
            ''' </summary>
            Public Function GetCheckedItemsStringValue() As String
                Try
                    If ccbParent.intListType = 1 Then
                        Dim ccbSR As New StringBuilder("")
                        Dim clbLength As Integer = ddListBoxChecked.CheckedItems.Count - 1
                        For i As Integer = 0 To clbLength
                            ccbSR.Append(ddListBoxChecked.GetItemText(ddListBoxChecked.CheckedItems(i).text)).Append(ccbParent.ValueSeparator)
                        Next

                        ' The length check keeps Remove from running when no item is checked.
                        If ccbSR.Length > 0 Then
                            ccbSR.Remove(ccbSR.Length - ccbParent.ValueSeparator.Length, ccbParent.ValueSeparator.Length)
                        End If
                        Return ccbSR.ToString()
                    End If

                    Return Nothing
                Catch ex As Exception
                    Call Utilities.LogError.Write(ex, "GetCheckedItemsStringValue")
                End Try
                Return String.Empty
            End Function

            ''' <summary>
            ''' In single-selection mode, which the CustomListBox constructor sets, returns the
            ''' selected item's Text, read late-bound. If the item has no such member, the item
            ''' itself is returned and converted to String. Other modes join the selected items the
            ''' way GetCheckedItemsStringValue does.
            ''' </summary>
            Public Function GetItemsStringValue() As String
                Try
                    If ddListBox.SelectionMode = SelectionMode.One Then
                        If ddListBox.SelectedItem Is Nothing Then
                            Return String.Empty
                        Else
                            Try
                                Return ddListBox.SelectedItem.Text
                            Catch ex As Exception
                                Return ddListBox.SelectedItem
                            End Try
                        End If
                    Else
                        Dim ccbSR As New StringBuilder("")
                        Dim clbLength As Integer = ddListBox.SelectedItems.Count - 1
                        For i As Integer = 0 To clbLength
                            ccbSR.Append(ddListBox.GetItemText(ddListBox.SelectedItems(i).text)).Append(ccbParent.ValueSeparator)
                        Next

                        If ccbSR.Length > 0 Then
                            ccbSR.Remove(ccbSR.Length - ccbParent.ValueSeparator.Length, ccbParent.ValueSeparator.Length)
                        End If
                        Return ccbSR.ToString()
                    End If
                Catch ex As Exception
                    Call Utilities.LogError.Write(ex, "GetItemsStringValue")
                End Try
                Return String.Empty
            End Function

            ''' <summary>
            ''' Writes the dropdown's state back to the combo and hides the form. With the checked
            ''' list showing, enactChanges either commits the joined checked items as the value or
            ''' restores the states recorded in OnActivated. With the plain list showing, the
            ''' selection is written whatever enactChanges is. The parent then gets OnDropDownClosed
            ''' with CCBoxEventArgs, so its DropDownClosed event fires.
            ''' </summary>
            Public Sub CloseDropdown(ByVal enactChanges As Boolean)
                Try
                    If dropdownClosed Then Exit Sub
                    If ddListBoxChecked.Visible = True Then
                        If enactChanges Then
                            ' Setting SelectedIndex to -1 detaches the combo from any single list
                            ' item before the joined string is assigned as its value.
                            ccbParent.SelectedIndex = -1
                            CType(ccbParent, ComboBoxGallanex).Value = GetCheckedItemsStringValue()
                        Else
                            ' checkedStateArr was sized from the item count at activation, and the
                            ' lists are refilled only while the form is hidden, so the counts
                            ' match here.
                            For i As Integer = 0 To ddListBoxChecked.Items.Count - 1
                                ddListBoxChecked.SetItemChecked(i, checkedStateArr(i))
                            Next
                        End If
                    Else
                        ' The parent's ValueMember decides the target. Numeric members parse the
                        ' selected text with Convert, and empty text gives zero. Text that doesn't
                        ' parse throws, and the Catch logs it, leaving the form visible and still
                        ' marked open.
                        If CType(ccbParent, ComboBoxGallanex).ValueMember = "ValueNumber" Then
                            If GetItemsStringValue() = String.Empty Then
                                CType(ccbParent, ComboBoxGallanex).ValueNumber = 0
                            Else
                                CType(ccbParent, ComboBoxGallanex).ValueNumber = Convert.ToInt32(GetItemsStringValue())
                            End If
                        ElseIf CType(ccbParent, ComboBoxGallanex).ValueMember = "ValueDecimal" Then
                            If GetItemsStringValue() = String.Empty Then
                                CType(ccbParent, ComboBoxGallanex).ValueNumber = 0D
                            Else
                                CType(ccbParent, ComboBoxGallanex).ValueDecimal = Convert.ToDecimal(GetItemsStringValue())
                            End If
                        Else

                            Dim strVal As String = String.Empty
                            strVal = GetItemsStringValue()
                            CType(ccbParent, ComboBoxGallanex).Value = strVal
                            ' If the Value setter didn't keep the string, the text is set
                            ' directly, so the display still shows the selection.
                            If CType(ccbParent, ComboBoxGallanex).Value <> strVal Then
                                CType(ccbParent, ComboBoxGallanex).Text = strVal
                            End If
                        End If
                    End If
                    ' Marked closed before focus moves and the form hides, so any CloseDropdown
                    ' call those steps trigger returns early.
                    dropdownClosed = True
                    CType(ccbParent, ComboBoxGallanex).Focus()
                    If enactChanges Then ccbParent.dropdown.Visible = False Else ccbParent.dropdown.Hide()

                    ccbParent.OnDropDownClosed(New CCBoxEventArgs(Nothing, False))


                Catch ex As Exception
                    Call Utilities.LogError.Write(ex, "CloseDropdown")
                End Try
            End Sub

            ''' <summary>
            ''' Runs each time the form is shown and activated. It marks the form open, records the
            ''' combo text for ValueChanged and prepares the Add button. In checked mode it also
            ''' records the check states and then resets the check marks from the stored value.
            ''' Inside a CascadingPanel the Add and Edit buttons are hidden.
            ''' </summary>
            Protected Overrides Sub OnActivated(ByVal e As System.EventArgs)
                Try
                    dropdownClosed = False

                    oldStrValue = ccbParent.Text


                    ' In plain mode, FindStringExact below ignores case, so a value that differs
                    ' from an entry only in letter case doesn't enable Add.
                    If ddListBox.Visible = True Then
                        If CType(ccbParent, ComboBoxGallanex).Value.ToString() <> String.Empty Then
                            ' Add is offered only when the value is non-empty and no list entry
                            ' matches it. Tag carries the value that btnAdd_Click reads.
                            If ddListBox.FindStringExact(CType(ccbParent, ComboBoxGallanex).Value.ToString()) = -1 Then
                                btnADD.Text = "Add '" & CType(ccbParent, ComboBoxGallanex).Value.ToString & "'"
                                btnADD.Tag = CType(ccbParent, ComboBoxGallanex).Value.ToString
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
                        ' Holds one slot per item; with no items, ReDim to -1 gives an empty array
                        ' and the loop does nothing.
                        ReDim checkedStateArr(ddListBoxChecked.Items.Count - 1)

                        For i As Integer = 0 To ddListBoxChecked.Items.Count - 1
                            checkedStateArr(i) = ddListBoxChecked.GetItemChecked(i)
                            ' Empty combo text unchecks every item, even though membership below
                            ' is read from Value.
                            If CType(ccbParent, ComboBoxGallanex).Text <> String.Empty Then

                                If Not ddListBoxChecked.Items(i).text = String.Empty Then
                                    Dim isThere As Boolean = False
                                    ' Membership is tested by wrapping the stored value and the
                                    ' item in ValueSeparator. For example, with "; " the value
                                    ' "Red; Blue" becomes "; Red; Blue; ", which contains "; Blue; "
                                    ' but not "; Bl; ".
                                    Dim strSplitByItem As String = ccbParent.ValueSeparator & CType(ccbParent, ComboBoxGallanex).Value.ToString() & ccbParent.ValueSeparator
                                    Dim strTextItem As String = ccbParent.ValueSeparator + ddListBoxChecked.Items(i).text + ccbParent.ValueSeparator
                                    isThere = strSplitByItem.Contains(strTextItem)
                                    ddListBoxChecked.SetItemChecked(i, isThere)
                                Else
                                    ddListBoxChecked.SetItemChecked(i, False)
                                End If
                            Else
                                ddListBoxChecked.SetItemChecked(i, False)
                            End If
                        Next
                        ' In checked mode the Tag holds the whole stored value, separators
                        ' included, and Add is enabled whenever that value is non-empty.
                        If CType(ccbParent, ComboBoxGallanex).Value.ToString() <> String.Empty Then
                            btnADD.Text = "Add"
                            btnADD.Tag = CType(ccbParent, ComboBoxGallanex).Value.ToString()
                            btnADD.Enabled = True
                        Else
                            btnADD.Text = "Add"
                            btnADD.Enabled = False
                        End If
                    End If
                    If TypeOf CType(ccbParent, ComboBoxGallanex).Parent Is CascadingPanel Then
                        btnADD.Visible = False
                        btnEdit.Visible = False
                    Else
                        btnEdit.Visible = True
                        btnEdit.Enabled = True
                    End If
                    MyBase.OnActivated(e)
                Catch ex As Exception
                    Call Utilities.LogError.Write(ex, "OnActivated")
                End Try
            End Sub

            ''' <summary>
            ''' Windows calls this with plain EventArgs when the form loses activation, which
            ''' commits. The lists also call it directly with CCBoxEventArgs, whose AssignValues
            ''' chooses between commit and cancel.
            ''' </summary>
            Protected Overrides Sub OnDeactivate(ByVal e As System.EventArgs)
                Try
                    Call MyBase.OnDeactivate(e)
                    Dim ccbEventArgs As CCBoxEventArgs = TryCast(e, CCBoxEventArgs)
                    If ccbEventArgs IsNot Nothing Then
                        CloseDropdown(ccbEventArgs.AssignValues)
                    Else
                        CloseDropdown(True)
                    End If

                Catch ex As Exception

                    Call Utilities.LogError.Write(ex, "OnDeactivate")
                End Try
            End Sub

            Private Sub cclb_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs)
            End Sub

            ''' <summary>
            ''' Carries the commit-or-cancel flag into OnDeactivate and marks a close as coming from
            ''' CloseDropdown for the parent's OnDropDownClosed. Every construction shown passes
            ''' Nothing as the wrapped EventArgs.
            ''' </summary>
            Friend Class CCBoxEventArgs
                Inherits EventArgs
                Private m_assignValues As Boolean
                Private e As EventArgs
                Public Property AssignValues() As Boolean
                    Get
                        Return m_assignValues
                    End Get
                    Set(ByVal Value As Boolean)
                        m_assignValues = Value
                    End Set
                End Property
                Public Property EventArgs() As EventArgs
                    Get
                        Return e
                    End Get
                    Set(ByVal Value As EventArgs)
                        e = Value
                    End Set
                End Property
                Public Sub New(ByVal e As EventArgs, ByVal assignValues As Boolean)
                    MyBase.New
                    Me.e = e
                    m_assignValues = assignValues
                End Sub
            End Class

            ''' <summary>
            ''' Checked list in which Enter commits and Escape cancels through the form's
            ''' OnDeactivate. Delete unchecks every item, and Shift+Delete checks every item,
            ''' because the check state passed is e.Shift.
            ''' </summary>
            Friend Class CustomCheckedListBox
                Inherits CheckedListBox
                Private curSelIndex As Integer = -1

                Public Sub New()
                    MyBase.New()
                    Me.SelectionMode = SelectionMode.One
                    Me.HorizontalScrollbar = True
                End Sub

                Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
                    If e.KeyCode = Keys.Enter Then
                        ' Parent is the DropdownForm, since both lists are added directly to its
                        ' Controls.
                        CType(Parent, DropdownForm).OnDeactivate(New CCBoxEventArgs(Nothing, True))
                        e.Handled = True
                    ElseIf e.KeyCode = Keys.Escape Then
                        CType(Parent, DropdownForm).OnDeactivate(New CCBoxEventArgs(Nothing, False))
                        e.Handled = True

                    ElseIf e.KeyCode = Keys.Delete Then

                        Dim clbLength As Integer = Items.Count - 1

                        For i As Integer = 0 To clbLength
                            SetItemChecked(i, e.Shift)
                        Next
                        e.Handled = True
                    End If

                    MyBase.OnKeyDown(e)
                End Sub


                Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
                    MyBase.OnMouseMove(e)

                    ' IndexFromPoint returns -1 over empty space, which is ignored; curSelIndex
                    ' keeps SetSelected from being repeated while the pointer stays on the same
                    ' item.
                    Dim index As Integer = IndexFromPoint(e.Location)
                    If index >= 0 AndAlso index <> curSelIndex Then
                        curSelIndex = index
                        SetSelected(index, True)
                    End If
                End Sub
            End Class

            ''' <summary>
            ''' Plain single-selection list with the same hover selection and Enter and Escape keys
            ''' as the checked list; a mouse click commits the hovered selection and closes the
            ''' form.
            ''' </summary>
            Friend Class CustomListBox
                Inherits ListBox
                Private curSelIndex As Integer = -1

                Public Sub New()
                    MyBase.New()
                    Me.SelectionMode = SelectionMode.One
                    Me.HorizontalScrollbar = True
                End Sub

                Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
                    If e.KeyCode = Keys.Enter Then
                        CType(Parent, DropdownForm).OnDeactivate(New CCBoxEventArgs(Nothing, True))
                        e.Handled = True
                    ElseIf e.KeyCode = Keys.Escape Then
                        CType(Parent, DropdownForm).OnDeactivate(New CCBoxEventArgs(Nothing, False))
                        e.Handled = True

                    ElseIf e.KeyCode = Keys.Delete Then

                        Dim clbLength As Integer = Items.Count - 1

                        For i As Integer = 0 To clbLength
                        Next
                        e.Handled = True
                    End If

                    MyBase.OnKeyDown(e)
                End Sub


                Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
                    MyBase.OnMouseMove(e)

                    Dim index As Integer = IndexFromPoint(e.Location)
                    If index >= 0 AndAlso index <> curSelIndex Then
                        curSelIndex = index
                        SetSelected(index, True)
                    End If
                End Sub

                ''' <summary>
                ''' A click raises both MouseUp and Click, so a close is requested twice; the second
                ''' request returns early because dropdownClosed is already True.
                ''' </summary>
                Private Sub MouseUp() Handles MyBase.MouseUp
                    CType(Parent, DropdownForm).OnDeactivate(New CCBoxEventArgs(Nothing, True))
                End Sub
                Private Sub Click() Handles MyBase.Click
                    CType(Parent, DropdownForm).OnDeactivate(New CCBoxEventArgs(Nothing, True))
                End Sub
            End Class

        End Class
    End Class

End Namespace
