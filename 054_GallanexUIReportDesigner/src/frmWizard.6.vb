' Drives the field, sorting and grouping pages of a report wizard, plus its report-type and
' child-table pages. PopulateFields fills three parallel available-field lists from the column
' catalogue for one table. One shared add, remove or move handler per action then moves
' ObjectNamed items between each available list and its matching selected list, using the sender
' to pick which of the four parent/child list pairs to work on. Key handlers turn Enter into an
' add and other typing into incremental search through the shared TimerKeyPress and m_SearchString
' fields. Choosing a report type stores the form-level ReportType and refreshes the panels and
' preview, while the drag handlers gate tree-node drags over the two child-table views.
Imports System.Data.SqlClient
Imports Gallanex.Common.Utilities.Objects
Imports ObjectNamed = Gallanex.Common.Utilities.Objects.ObjectNamed
Imports Gallanex.Common
Imports Gallanex.Common.Utilities
Imports System.Drawing.Printing
Imports Gallanex.Common.ReportFonts

Imports DevExpress.XtraPrinting
Imports DevExpress.XtraReports.UI
Imports Gallanex.Common.Reporting
Imports Gallanex.Common.Reporting.Reporting
Imports Janus.Windows.GridEX

Partial Public Class frmWizard
    Inherits System.Windows.Forms.Form

#Region "Declarations"
    ''' <summary>
    ''' Rebuilds the three available-field lists of one table from the catalogue rows returned for
    ''' the upper-cased table name. Each row pairs the FUNCTIONCOLUMN value with the DISPLAYNAME
    ''' shown to the user. Any failure is logged, and the lists are left as far as they were filled.
    ''' </summary>
    Private Sub PopulateFields(ByVal ParentTable As String, ByVal lbAvailFields As ListBox, ByVal lbAvailFieldsSorting As ListBox, ByVal lbAvailFieldsGrouping As ListBox)

        Dim dtColumns As DataTable
        Dim drColumn As DataRow

        Try

            'Populate the available fields
            lbAvailFields.Items.Clear()
            ' Clearing all three lists first means a call for another table never mixes columns
            ' from two tables.
            lbAvailFieldsSorting.Items.Clear()
            lbAvailFieldsGrouping.Items.Clear()

            ' The lists show each ObjectNamed through its Text member rather than through
            ' ToString.
            lbAvailFields.DisplayMember = "Text"
            lbAvailFieldsSorting.DisplayMember = "Text"
            lbAvailFieldsGrouping.DisplayMember = "Text"

            ' The table name is upper-cased before the lookup, so callers may pass it in any case.
            dtColumns = Gallanex.Common.Reporting.Data.GetACTDataFields(CurrentConnectionString, ParentTable.ToUpper)
            For Each drColumn In dtColumns.Rows
                ' Each list gets its own ObjectNamed built from the row. The sort and group
                ' duplicate checks later compare only against items taken from their own available
                ' list.
                lbAvailFields.Items.Add(New ObjectNamed(drColumn("FUNCTIONCOLUMN"), drColumn("DISPLAYNAME")))
                lbAvailFieldsSorting.Items.Add(New ObjectNamed(drColumn("FUNCTIONCOLUMN"), drColumn("DISPLAYNAME")))
                lbAvailFieldsGrouping.Items.Add(New ObjectNamed(drColumn("FUNCTIONCOLUMN"), drColumn("DISPLAYNAME")))
            Next

            ' Sorted is switched on after filling. This orders the existing items once by their
            ' displayed text and keeps later inserts in order.
            lbAvailFields.Sorted = True
            lbAvailFieldsSorting.Sorted = True
            lbAvailFieldsGrouping.Sorted = True
        Catch ex As Exception
            LogError.Write(ex, "PopulateFields")
        End Try
    End Sub
#End Region

#Region "Field Selection Screen"

    ''' <summary>
    ''' Shared add handler for the field page. Buttons and double-clicks of all four available lists
    ''' land here, and the sender picks the available/selected pair, with anything unmatched falling
    ''' through to the parent pair. There is no duplicate check here, unlike the sort and group add
    ''' handlers, so a field can be added more than once.
    ''' </summary>
    Private Sub uiBtnAdd2_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles uibtnAdd_child1.Click, uibtnAdd_child2.Click, uibtnAdd_child3.Click, uibtnAdd_Parent.Click, lbAvailParentFields.DoubleClick, lbAvailChild1Fields.DoubleClick, lbAvailChild2Fields.DoubleClick, lbAvailChild3Fields.DoubleClick

        Try

            Dim arrAlreadyInList As New ArrayList
            Dim objLBAvail As ListBox
            Dim objLBSelected As ListBox

            'add the currently selected item in the available listbox to the selected listbox
            If sender Is uibtnAdd_child1 Or sender Is lbAvailChild1Fields Then
                objLBSelected = lbSelectedChild1Fields
                objLBAvail = lbAvailChild1Fields
            ElseIf sender Is uibtnAdd_child2 Or sender Is lbAvailChild2Fields Then
                objLBSelected = lbSelectedChild2Fields
                objLBAvail = lbAvailChild2Fields
            ElseIf sender Is uibtnAdd_child3 Or sender Is lbAvailChild3Fields Then
                objLBSelected = lbSelectedChild3Fields
                objLBAvail = lbAvailChild3Fields
            Else
                objLBSelected = lbSelectedParentFields
                objLBAvail = lbAvailParentFields
            End If

            ' The item is added to the selected list but not removed from the available list, so a
            ' picked field stays available.
            objLBSelected.Items.Add(objLBAvail.SelectedItem)

            ' DisplayMember is set on both lists at every add, so the selected list shows the Text
            ' member whichever pair was chosen.
            objLBSelected.DisplayMember = "Text"
            objLBAvail.DisplayMember = "Text"

        Catch ex As Exception
            LogError.Write(ex, "uiBtnAdd2_Click")
        End Try

    End Sub

    ''' <summary>
    ''' Removes the highlighted field from whichever of the four selected field lists the sender
    ''' maps to. With nothing highlighted, it shows a prompt instead of removing anything.
    ''' </summary>
    Private Sub uiBtnRemove2_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles uibtnRemove_Parent.Click, uibtnRemove_child1.Click, uibtnRemove_child2.Click, uibtnRemove_child3.Click, lbSelectedParentFields.DoubleClick, lbSelectedChild1Fields.DoubleClick, lbSelectedChild2Fields.DoubleClick, lbSelectedChild3Fields.DoubleClick

        Try

            Dim arrAlreadyInList As New ArrayList
            Dim objLBSelected As ListBox

            If sender Is uibtnRemove_child1 Or sender Is lbSelectedChild1Fields Then
                objLBSelected = lbSelectedChild1Fields
            ElseIf sender Is uibtnRemove_child2 Or sender Is lbSelectedChild2Fields Then
                objLBSelected = lbSelectedChild2Fields
            ElseIf sender Is uibtnRemove_child3 Or sender Is lbSelectedChild3Fields Then
                objLBSelected = lbSelectedChild3Fields
            Else
                objLBSelected = lbSelectedParentFields
            End If

            'remove the currently selected item from the selected listbox
            If objLBSelected.SelectedIndex = -1 Then
                MessageBox.Show("Please select a field from the list on the right to remove it from the report.", My.Application.Info.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                objLBSelected.Items.RemoveAt(objLBSelected.SelectedIndex)
            End If
            ' Focus goes to the Next button after every remove, including after the prompt.
            uiBtnNext.Focus()
        Catch ex As Exception
            LogError.Write(ex, "uiBtnRemove2_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Moves the highlighted field one place up. It removes the field, copies the remaining items
    ''' into an ArrayList, inserts the field one index earlier, rebuilds the list and reselects it.
    ''' Example: with A, B, C and C at index 2, the rest is A, B, inserting C at 1 gives A, C, B,
    ''' and index 1 is selected. The SelectedIndexChanged handler disables the up buttons when the
    ''' first item is selected, which keeps the insert index at 0 or above.
    ''' </summary>
    Private Sub uiBtnMoveUp2_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles uibtnMoveUp_child1.Click, uibtnMoveUp_child2.Click, uibtnMoveUp_child3.Click, uiBtnMoveUp_Parent.Click

        Try

            Dim arrAlreadyInList As New ArrayList
            Dim objLBSelected As ListBox

            If sender Is uibtnMoveUp_child1 Then
                objLBSelected = lbSelectedChild1Fields
            ElseIf sender Is uibtnMoveUp_child2 Then
                objLBSelected = lbSelectedChild2Fields
            ElseIf sender Is uibtnMoveUp_child3 Then
                objLBSelected = lbSelectedChild3Fields
            Else ' uiBtnMoveUp_Parent.click
                objLBSelected = lbSelectedParentFields
            End If

            If Not objLBSelected.SelectedIndex > -1 Then
                MessageBox.Show("Please select a field from the list on the right to move up.", My.Application.Info.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else

                Dim intIndex As Integer = objLBSelected.SelectedIndex
                Dim itmObject As ObjectNamed = objLBSelected.SelectedItem
                ' Index and item are read before Remove, because removing the selected item
                ' changes the list's selection.
                objLBSelected.Items.Remove(itmObject)

                For Each objectDetailed As ObjectNamed In objLBSelected.Items
                    arrAlreadyInList.Add(objectDetailed)
                Next

                arrAlreadyInList.Insert(intIndex - 1, itmObject)

                ' Clearing and re-adding in the ArrayList order is what gives the list its new
                ' order. On a list with Sorted on, re-adding would re-sort the items.
                objLBSelected.Items.Clear()
                For Each objectDetailed As ObjectNamed In arrAlreadyInList
                    objLBSelected.Items.Add(objectDetailed)
                Next

                ' Setting SelectedIndex raises SelectedIndexChanged, which refreshes the up and
                ' down buttons for the new position.
                objLBSelected.SelectedIndex = intIndex - 1
            End If
            uiBtnNext.Focus()
        Catch ex As Exception
            LogError.Write(ex, "uiBtnMoveUp2_Click")
        End Try

    End Sub

    ''' <summary>
    ''' Mirror of the move-up handler: the field is reinserted one index later. Example: with A, B,
    ''' C and A at index 0, the rest is B, C, inserting A at 1 gives B, A, C, and index 1 is
    ''' selected.
    ''' </summary>
    Private Sub uiBtnMoveDown2_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles uibtnMoveDown_child1.Click, uibtnMoveDown_child2.Click, uibtnMoveDown_child3.Click, uiBtnMoveDown_Parent.Click

        Try

            Dim arrAlreadyInList As New ArrayList
            Dim objLBSelected As ListBox

            If sender Is uibtnMoveDown_child1 Then
                objLBSelected = lbSelectedChild1Fields
            ElseIf sender Is uibtnMoveDown_child2 Then
                objLBSelected = lbSelectedChild2Fields
            ElseIf sender Is uibtnMoveDown_child3 Then
                objLBSelected = lbSelectedChild3Fields
            Else ' uiBtnMoveDown_Parent.click
                objLBSelected = lbSelectedParentFields
            End If

            If objLBSelected.SelectedIndex = -1 Then
                MessageBox.Show("Please select a field from the list on the right to move down.", My.Application.Info.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            ' The last item cannot move further down, so the handler leaves quietly. Example:
            ' index 2 of 3 items gives 2 + 1 = 3, which equals Count.
            If objLBSelected.SelectedIndex + 1 = objLBSelected.Items.Count Then
                Exit Sub
            End If

            Dim intIndex As Integer = objLBSelected.SelectedIndex
            Dim itmObject As ObjectNamed = objLBSelected.SelectedItem
            objLBSelected.Items.Remove(itmObject)

            For Each arrayObject As Object In objLBSelected.Items
                arrAlreadyInList.Add(arrayObject)
            Next

            arrAlreadyInList.Insert(intIndex + 1, itmObject)

            objLBSelected.Items.Clear()
            For Each objectDetailed As ObjectNamed In arrAlreadyInList
                objLBSelected.Items.Add(objectDetailed)
            Next

            objLBSelected.SelectedIndex = intIndex + 1


        Catch ex As Exception
            LogError.Write(ex, "uiBtnMoveDown2_Click")
        End Try

    End Sub

    ''' <summary>
    ''' Sets the up and down buttons of whichever selected list raised the event, based on the new
    ''' selection position. VB reads the up test as (Not (index = 0)) And (Count &gt; 0). Example:
    ''' with 3 items, index 0 turns up off and down on, while index 2 turns up on and down off. An
    ''' empty list has index -1 and Count - 1 = -1, so both buttons are off. A non-empty list with
    ''' no selection keeps both on, and the click handlers then show their prompts.
    ''' </summary>
    Private Sub lbSelectedParentFields_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles lbSelectedParentFields.SelectedIndexChanged, lbSelectedChild1Fields.SelectedIndexChanged, lbSelectedChild2Fields.SelectedIndexChanged, lbSelectedChild3Fields.SelectedIndexChanged

        Try

            If sender Is lbSelectedParentFields Then
                uiBtnMoveUp_Parent.Enabled = Not lbSelectedParentFields.SelectedIndex = 0 And lbSelectedParentFields.Items.Count > 0
                uiBtnMoveDown_Parent.Enabled = Not lbSelectedParentFields.SelectedIndex = lbSelectedParentFields.Items.Count - 1
            End If

            If sender Is lbSelectedChild1Fields Then
                uibtnMoveUp_child1.Enabled = Not lbSelectedChild1Fields.SelectedIndex = 0 And lbSelectedChild1Fields.Items.Count > 0
                uibtnMoveDown_child1.Enabled = Not lbSelectedChild1Fields.SelectedIndex = lbSelectedChild1Fields.Items.Count - 1
            End If

            If sender Is lbSelectedChild2Fields Then
                uibtnMoveUp_child2.Enabled = Not lbSelectedChild2Fields.SelectedIndex = 0 And lbSelectedChild2Fields.Items.Count > 0
                uibtnMoveDown_child2.Enabled = Not lbSelectedChild2Fields.SelectedIndex = lbSelectedChild2Fields.Items.Count - 1
            End If

            If sender Is lbSelectedChild3Fields Then
                uibtnMoveUp_child3.Enabled = Not lbSelectedChild3Fields.SelectedIndex = 0 And lbSelectedChild3Fields.Items.Count > 0
                uibtnMoveDown_child3.Enabled = Not lbSelectedChild3Fields.SelectedIndex = lbSelectedChild3Fields.Items.Count - 1
            End If


        Catch ex As Exception
            LogError.Write(ex, "lbSelectedParentFields_SelectedIndexChanged")
        End Try

    End Sub
#End Region

#Region "Sorting Screen"
    ''' <summary>
    ''' Sorting counterpart of the field add handler, resolving the same four pairs from the sort
    ''' lists. Before adding, Contains checks whether the item taken from the available sort list is
    ''' already in the selected list. A repeat add therefore shows a message instead of a second
    ''' entry.
    ''' </summary>
    Private Sub uiBtnAdd2Sort_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles uibtnAddSort_child1.Click, uibtnAddSort_child2.Click, uibtnAddSort_child3.Click, uibtnAddSort_Parent.Click, lbAvailParentFieldsSorting.DoubleClick, lbAvailChild1FieldsSorting.DoubleClick, lbAvailChild2FieldsSorting.DoubleClick, lbAvailChild3FieldsSorting.DoubleClick

        Try

            Dim objLBSelected As ListBox
            Dim objLBAvail As ListBox

            If sender Is uibtnAddSort_child1 Or sender Is lbAvailChild1FieldsSorting Then
                objLBSelected = lbSelectedChild1FieldsSorting
                objLBAvail = lbAvailChild1FieldsSorting
            ElseIf sender Is uibtnAddSort_child2 Or sender Is lbAvailChild2FieldsSorting Then
                objLBSelected = lbSelectedChild2FieldsSorting
                objLBAvail = lbAvailChild2FieldsSorting
            ElseIf sender Is uibtnAddSort_child3 Or sender Is lbAvailChild3FieldsSorting Then
                objLBSelected = lbSelectedChild3FieldsSorting
                objLBAvail = lbAvailChild3FieldsSorting
            Else
                objLBSelected = lbSelectedParentFieldsSorting
                objLBAvail = lbAvailParentFieldsSorting
            End If

            If Not objLBSelected.Items.Contains(objLBAvail.SelectedItem) Then
                objLBSelected.Items.Add(objLBAvail.SelectedItem)
            Else
                ' GetItemText uses the available list's DisplayMember, so the message names the
                ' field by its display name.
                MessageBox.Show(objLBAvail.GetItemText(objLBAvail.SelectedItem) & " is already in the list", My.Application.Info.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

            uiBtnNext.Focus()
        Catch ex As Exception
            LogError.Write(ex, "uiBtnAdd2Sort_Click")
        End Try

    End Sub

    ''' <summary>
    ''' Removes the highlighted sort field of the pair the sender maps to, with no prompt. Focus
    ''' then returns to the Next button.
    ''' </summary>
    Private Sub uiBtnRemove2Sort_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles uibtnRemoveSort_child1.Click, uibtnRemoveSort_child2.Click, uibtnRemoveSort_child3.Click, uibtnRemoveSort_Parent.Click, lbSelectedParentFieldsSorting.DoubleClick, lbSelectedChild1FieldsSorting.DoubleClick, lbSelectedChild2FieldsSorting.DoubleClick, lbSelectedChild3FieldsSorting.DoubleClick

        Try

            Dim objLBSelected As ListBox

            If sender Is uibtnRemoveSort_child1 Or sender Is lbSelectedChild1FieldsSorting Then
                objLBSelected = lbSelectedChild1FieldsSorting
            ElseIf sender Is uibtnRemoveSort_child2 Or sender Is lbSelectedChild2FieldsSorting Then
                objLBSelected = lbSelectedChild2FieldsSorting
            ElseIf sender Is uibtnRemoveSort_child3 Or sender Is lbSelectedChild3FieldsSorting Then
                objLBSelected = lbSelectedChild3FieldsSorting
            Else
                objLBSelected = lbSelectedParentFieldsSorting
            End If

            objLBSelected.Items.RemoveAt(objLBSelected.SelectedIndex)
            uiBtnNext.Focus()
        Catch ex As Exception
            LogError.Write(ex, "uiBtnRemove2_Click")
        End Try

    End Sub
#End Region

#Region "Grouping Screen"


    ''' <summary>
    ''' Grouping counterpart of the sort add handler, with the same pair resolution and duplicate
    ''' check. Unlike the sort handler, it does not move focus to the Next button.
    ''' </summary>
    Private Sub uiBtnAdd2Group_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles uibtnAddGroup_child1.Click, uibtnAddGroup_child2.Click, uibtnAddGroup_child3.Click, uibtnAddGroup_Parent.Click, lbAvailParentFieldsGrouping.DoubleClick, lbAvailChild1FieldsGrouping.DoubleClick, lbAvailChild2FieldsGrouping.DoubleClick, lbAvailChild3FieldsGrouping.DoubleClick

        Try

            Dim objLBSelected As ListBox
            Dim objLBAvail As ListBox

            If sender Is uibtnAddGroup_child1 Or sender Is lbAvailChild1FieldsGrouping Then
                objLBSelected = lbSelectedChild1FieldsGrouping
                objLBAvail = lbAvailChild1FieldsGrouping
            ElseIf sender Is uibtnAddGroup_child2 Or sender Is lbAvailChild2FieldsGrouping Then
                objLBSelected = lbSelectedChild2FieldsGrouping
                objLBAvail = lbAvailChild2FieldsGrouping
            ElseIf sender Is uibtnAddGroup_child3 Or sender Is lbAvailChild3FieldsGrouping Then
                objLBSelected = lbSelectedChild3FieldsGrouping
                objLBAvail = lbAvailChild3FieldsGrouping
            Else
                objLBSelected = lbSelectedParentFieldsGrouping
                objLBAvail = lbAvailParentFieldsGrouping
            End If

            If Not objLBSelected.Items.Contains(objLBAvail.SelectedItem) Then
                objLBSelected.Items.Add(objLBAvail.SelectedItem)
            Else
                MessageBox.Show(objLBAvail.GetItemText(objLBAvail.SelectedItem) & " is already in the list", My.Application.Info.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            LogError.Write(ex, "uiBtnAdd2_Click")
        End Try

    End Sub

    ''' <summary>
    ''' Removes the highlighted grouping field of the pair the sender maps to, then focuses the Next
    ''' button.
    ''' </summary>
    Private Sub uiBtnRemove2Group_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles uibtnRemoveGroup_child1.Click, uibtnRemoveGroup_child2.Click, uibtnRemoveGroup_child3.Click, uibtnRemoveGroup_Parent.Click, lbSelectedParentFieldsGrouping.DoubleClick, lbSelectedChild1FieldsGrouping.DoubleClick, lbSelectedChild2FieldsGrouping.DoubleClick, lbSelectedChild3FieldsGrouping.DoubleClick

        Try

            Dim objLBSelected As ListBox
            If sender Is uibtnRemoveGroup_child1 Or sender Is lbSelectedChild1FieldsGrouping Then
                objLBSelected = lbSelectedChild1FieldsGrouping
            ElseIf sender Is uibtnRemoveGroup_child2 Or sender Is lbSelectedChild2FieldsGrouping Then
                objLBSelected = lbSelectedChild2FieldsGrouping
            ElseIf sender Is uibtnRemoveGroup_child3 Or sender Is lbSelectedChild3FieldsGrouping Then
                objLBSelected = lbSelectedChild3FieldsGrouping
            Else
                objLBSelected = lbSelectedParentFieldsGrouping
            End If


            objLBSelected.Items.RemoveAt(objLBSelected.SelectedIndex)
            uiBtnNext.Focus()
        Catch ex As Exception
            LogError.Write(ex, "uiBtnRemove2Group_Click")
        End Try

    End Sub
#End Region

#Region "Field Selection Screen"
    ''' <summary>
    ''' Enter in any of the four available field lists acts like the add button. The list is passed
    ''' as sender, which the add handler maps to its pair, and Handled keeps the key from the list.
    ''' These lists are also wired to lbVisible_KeyPress, so the same keystroke also reaches the
    ''' search handler.
    ''' </summary>
    Private Sub lbAvailParentFields_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles lbAvailParentFields.KeyPress, lbAvailChild1Fields.KeyPress, lbAvailChild2Fields.KeyPress, lbAvailChild3Fields.KeyPress
        'Trap for the enter key
        Try
            If e.KeyChar = Microsoft.VisualBasic.ChrW(Keys.Return) Then
                uiBtnAdd2_Click(sender, Nothing)
                e.Handled = True
                'done with the enter key
            End If
        Catch ex As Exception
            LogError.Write(ex, "uiBtnAdd2_Click")
        End Try

    End Sub
#End Region

#Region "Sort Screen"
    Private Sub lbAvailParentFieldsSorting_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles lbAvailParentFieldsSorting.KeyPress, lbAvailChild1FieldsSorting.KeyPress, lbAvailChild2FieldsSorting.KeyPress, lbAvailChild3FieldsSorting.KeyPress
        'Trap for the enter key
        Try
            If e.KeyChar = Microsoft.VisualBasic.ChrW(Keys.Return) Then
                ' The sort list itself is the sender, so the add handler resolves the matching
                ' selected sort list from it.
                uiBtnAdd2Sort_Click(sender, Nothing)
                e.Handled = True
                'done with the enter key
            End If
        Catch ex As Exception
            LogError.Write(ex, "lbAvailParentFieldsSorting_KeyPress")
        End Try

    End Sub
#End Region

#Region "Group Screen"
    Private Sub lbAvailParentFieldsGrouping_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles lbAvailParentFieldsGrouping.KeyPress, lbAvailChild1FieldsGrouping.KeyPress, lbAvailChild2FieldsGrouping.KeyPress, lbAvailChild3FieldsGrouping.KeyPress
        'Trap for the enter key
        Try
            If e.KeyChar = Microsoft.VisualBasic.ChrW(Keys.Return) Then
                ' The grouping list itself is the sender, so the add handler resolves the matching
                ' selected grouping list from it.
                uiBtnAdd2Group_Click(sender, Nothing)
                e.Handled = True
                'done with the enter key
            End If
        Catch ex As Exception
            LogError.Write(ex, "lbAvailParentFieldsGrouping_KeyPress")
        End Try
    End Sub
#End Region

#Region "Reporting Screen"
    ''' <summary>
    ''' Double-clicking a child table in the selected view removes it through uiBtnRemove_Click,
    ''' with the view as sender. Focus then returns to the view so keyboard work can continue.
    ''' </summary>
    Private Sub lstChildrenSelected_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles lstChildrenSelected.DoubleClick
        Try
            uiBtnRemove_Click(sender, Nothing)
            lstChildrenSelected.Focus()
        Catch ex As Exception
            LogError.Write(ex, "lstChildrenSelected_DoubleClick")
        End Try

    End Sub

    ''' <summary>
    ''' Double-clicking in the available child view adds through uiBtnAdd_Click and then refocuses
    ''' that view.
    ''' </summary>
    Private Sub lstChildrenAvailable_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles lstChildrenAvailable.DoubleClick
        Try
            uiBtnAdd_Click(sender, Nothing)
            lstChildrenAvailable.Focus()
        Catch ex As Exception
            LogError.Write(ex, "lstChildrenAvailable_DoubleClick")
        End Try

    End Sub

    ''' <summary>
    ''' Incremental search shared by every field, sort and group list. Each typed character is
    ''' appended to m_SearchString, and the first item whose text starts with it is selected.
    ''' Example: typing C then U searches for "C" and then "CU". TimerKeyPress is created on first
    ''' use and re-armed at 750 ms on every key, so its interval restarts with each keystroke.
    ''' Clearing the search string is not done in this handler.
    ''' </summary>
    Private Sub lbVisible_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles lbAvailParentFieldsGrouping.KeyPress, lbSelectedParentFieldsSorting.KeyPress, lbSelectedParentFieldsGrouping.KeyPress, lbAvailParentFieldsSorting.KeyPress, lbAvailParentFields.KeyPress, lbSelectedParentFields.KeyPress, lbAvailChild1FieldsGrouping.KeyPress, lbSelectedChild1FieldsGrouping.KeyPress, lbAvailChild1FieldsSorting.KeyPress, lbSelectedChild1FieldsSorting.KeyPress, lbAvailChild1Fields.KeyPress, lbSelectedChild1Fields.KeyPress, lbAvailChild2FieldsGrouping.KeyPress, lbSelectedChild2FieldsGrouping.KeyPress, lbAvailChild2FieldsSorting.KeyPress, lbSelectedChild2FieldsSorting.KeyPress, lbAvailChild2Fields.KeyPress, lbSelectedChild2Fields.KeyPress, lbAvailChild3FieldsGrouping.KeyPress, lbSelectedChild3FieldsGrouping.KeyPress, lbAvailChild3FieldsSorting.KeyPress, lbSelectedChild3FieldsSorting.KeyPress, lbAvailChild3Fields.KeyPress, lbSelectedChild3Fields.KeyPress

        Try
            If TimerKeyPress Is Nothing Then
                TimerKeyPress = New Timer
            End If

            TimerKeyPress.Interval = 750
            TimerKeyPress.Enabled = True
            m_SearchString = m_SearchString & e.KeyChar
            ' sender is used late-bound, so the call works for any list exposing FindString,
            ' SelectedIndex and SetSelected. FindString returns -1 on a miss, and the current
            ' selection is then kept.
            Dim nPosition As Integer = sender.FindString(m_SearchString)
            If nPosition <> -1 Then
                sender.SelectedIndex = nPosition
                sender.SetSelected(nPosition, True)
            End If
            ' Handled is set for every key, so the list's own first-letter jump never competes
            ' with this search.
            e.Handled = True
        Catch ex As Exception
            LogError.Write(ex, "lbVisible_KeyPress")
        End Try


    End Sub

    ''' <summary>
    ''' Enter in the available child view adds the item via uiBtnAdd_Click and keeps focus on the
    ''' view. An exception here is rethrown to the caller rather than logged.
    ''' </summary>
    Private Sub lstChildrenAvailable_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles lstChildrenAvailable.KeyPress
        Try
            If e.KeyChar = Microsoft.VisualBasic.ChrW(Keys.Return) Then
                uiBtnAdd_Click(sender, Nothing)
                e.Handled = True
                lstChildrenAvailable.Focus()
            End If
        Catch ex As Exception
            Throw ex
        End Try


    End Sub


    ''' <summary>
    ''' Each of these click handlers passes one fixed ReportType to UpdateReportType. None of them
    ''' carries a Handles clause.
    ''' </summary>
    Private Sub UiBtnReportStyleStandard_Click(ByVal sender As System.Object, ByVal e As EventArgs)
        UpdateReportType(ReportType.Standard)
    End Sub

    Private Sub UiBtnReportTypeGrouped_Click(ByVal sender As System.Object, ByVal e As EventArgs)
        UpdateReportType(ReportType.GroupBy)
    End Sub

    Private Sub UiBtnReportTypeCascade_Click(ByVal sender As System.Object, ByVal e As EventArgs)
        UpdateReportType(ReportType.Cascade)
    End Sub

    Private Sub UiBtnReportTypeCompressed_Click(ByVal sender As System.Object, ByVal e As EventArgs)
        UpdateReportType(ReportType.CascadeComp)
    End Sub

    Private Sub UiButton4_Click(ByVal sender As System.Object, ByVal e As EventArgs)
        UpdateReportType(ReportType.Label)
    End Sub

    Private Sub UiButton3_Click(ByVal sender As System.Object, ByVal e As EventArgs)
        UpdateReportType(ReportType.Multi)
    End Sub

    Private Sub UiButton2_Click(ByVal sender As System.Object, ByVal e As EventArgs)
        UpdateReportType(ReportType.Advanced)
    End Sub

    Private Sub UiButton1_Click(ByVal sender As System.Object, ByVal e As EventArgs)
        UpdateReportType(ReportType.Record)
    End Sub

    Private Sub UiButton5_Click(ByVal sender As System.Object, ByVal e As EventArgs)
        UpdateReportType(ReportType.BipartiteLabel)
    End Sub

    ''' <summary>
    ''' Grid rows map to ReportType values by position plus one. Example: row 0 gives value 1 and
    ''' row 2 gives value 3, so the grid rows must follow the enum's numeric order starting at 1.
    ''' ReportType is set here before UpdateReportType, which assigns it again.
    ''' </summary>
    Private Sub GridExReportTypes_SelectionChanged(ByVal sender As Object, ByVal e As EventArgs) Handles GridExReportTypes.SelectionChanged

        Try
            ReportType = GridExReportTypes.Row + 1
            UpdateReportType(ReportType)
        Catch ex As Exception
            LogError.Write(ex, "GridExReportTypes_SelectionChanged")
        End Try

    End Sub


    ''' <summary>
    ''' Applies a report type in a fixed order: repopulate the child tables, store ReportType, hide
    ''' both optional panels, and show only the panel the type needs. Types GroupBy, Cascade and
    ''' CascadeComp show the children panel, and Multi shows the multi-column panel. The
    ''' selected-children list and the preview are refreshed last.
    ''' </summary>
    Private Sub UpdateReportType(ByVal newReportType As ReportType)

        Try
            ' PopulateChildTables runs before ReportType is assigned. On the button path it still
            ' sees the previous type, while the grid path has already stored the new one.
            PopulateChildTables()
            ReportType = newReportType    'define the report type so other functions know what to do

            'reset things
            pnlChildren.Visible = False

            ' Together with pnlChildren just above, both panels start hidden, so the previous
            ' type's panel never stays visible.
            pnlMultiColumn.Visible = False

            'turn on the visibility of the right panel(s) depending on their needs
            Select Case ReportType

                ' Standard, Label, Advanced, Record and BipartiteLabel leave both panels hidden.
                Case ReportType.Standard
                    'do nothing

                Case ReportType.GroupBy
                    pnlChildren.Visible = True

                Case ReportType.Cascade
                    pnlChildren.Visible = True

                Case ReportType.CascadeComp
                    pnlChildren.Visible = True


                Case ReportType.Label


                Case ReportType.Multi
                    pnlMultiColumn.Visible = True

                Case ReportType.Advanced


                Case ReportType.Record

                Case ReportType.BipartiteLabel


            End Select

            ' These run after the assignment, so they work with the new report type.
            RefreshlstChildrenSelected()
            UpdatePicPreview()
            lstParentTable.Focus()
        Catch ex As Exception
            LogError.Write(ex, "UpdateReportStyle")
        End Try

    End Sub

    ''' <summary>
    ''' Starts a move drag with the dragged tree item for either child-table view.
    ''' </summary>
    Public Sub TreeView1_ItemDrag(ByVal sender As Object, ByVal e As ItemDragEventArgs) Handles lstChildrenSelected.ItemDrag, lstChildrenAvailable.ItemDrag
        ' Set the drag node and initiate the DragDrop 
        DoDragDrop(e.Item, DragDropEffects.Move)
    End Sub

    ''' <summary>
    ''' Accepts only data in the TreeNode format, with conversion allowed by the True argument.
    ''' Anything else gets the no-drop effect.
    ''' </summary>
    Public Sub TreeView1_DragEnter(ByVal sender As Object, ByVal e As DragEventArgs) Handles lstChildrenSelected.DragEnter, lstChildrenAvailable.DragEnter
        ' See if there is a TreeNode being dragged    
        If e.Data.GetDataPresent("System.Windows.Forms.TreeNode", True) Then ' Yes - allow the move  
            e.Effect = DragDropEffects.Move
        Else ' No - deny everything 
            e.Effect = DragDropEffects.None
        End If

    End Sub

    ''' <summary>
    ''' While a node is dragged over a view, this selects the node under the cursor. It refuses the
    ''' drop when that node is the dragged node or one of its descendants, so a node cannot be
    ''' dropped into its own subtree.
    ''' </summary>
    Public Sub TreeView1_DragOver(ByVal sender As Object, ByVal e As DragEventArgs) Handles lstChildrenSelected.DragOver, lstChildrenAvailable.DragOver
        Dim TargetPoint As Point
        Dim TargetNode As TreeNode
        Dim MovingNode As TreeNode

        If e.Data.GetDataPresent("System.Windows.Forms.TreeNode", True) = False Then Exit Sub

        ' Get the tree object 
        Dim Tree As TreeView = CType(sender, TreeView)

        ' Convert the screen point of the event (x and y) into a point 
        '   that relatively pinpoints the control that is being used for 
        '   drag and drop.
        TargetPoint = CType(sender, TreeView).PointToClient(New Point(e.X, e.Y))

        ' Select the node being dragged over
        TargetNode = Tree.GetNodeAt(TargetPoint)

        ' Determine if the TargetNode has children and 
        '   if it does, don't allow it to be dropped on them
        '   which also concurrently auto-expands the Target node.
        If Not (Tree Is TargetNode) Then
            ' Selecting the node under the cursor highlights the drop target during the drag. Over
            ' empty space GetNodeAt gives Nothing, the loop below does not run, and the move is
            ' allowed.
            Tree.SelectedNode = TargetNode
            MovingNode = CType( _
             e.Data.GetData("System.Windows.Forms.TreeNode"), _
             TreeNode)
            ' Walks from the target up through its parents; meeting the dragged node means the
            ' target lies inside it. Example: dragging N over its grandchild G checks G, then G's
            ' parent, then N, and stops with no effect.
            Do Until TargetNode Is Nothing
                If TargetNode Is MovingNode Then
                    e.Effect = DragDropEffects.None
                    Exit Sub
                End If
                TargetNode = TargetNode.Parent
            Loop
        Else
            e.Effect = DragDropEffects.None
            Exit Sub
        End If

        ' Indicate that the item can be dropped here by setting the 
        '   e.Effect to the values of enum DragDropEffects.
        e.Effect = DragDropEffects.Move

    End Sub

#End Region

End Class
