' Lets the user choose which grid columns are shown and in what order, using two list boxes.
' PopulateListsSQL adds columns to the grid from the field descriptors of the entity and of the
' selected related tables. It then sorts every root-table column into the shared ArrayLists
' mAvailableFields and mVisibleFields, and FillAvailableList and FillVisibleList bind those lists
' to lbAvail and lbVisible. The add, remove and move handlers change only those lists.
' SaveSelectedFields writes them back to each column's Visible and Position and stores the parent
' and child entity names in the root table's Tag. Most option handlers call SaveSelectedFields
' before PopulateListsSQL, because the rebuild reads visibility back from the grid and would
' otherwise lose pending list edits.
Imports Act.Framework
Imports Act.UI
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Classes.CustomSubEntity
Imports Gallanex.Common.Utilities
Imports LogError
Imports Janus.Windows.GridEX.EditControls

Partial Public Class frmGridExDesigner
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The grid's RootTable columns are both the source the lists are built from and the target
    ''' SaveSelectedFields writes to.
    ''' </summary>
    Private WithEvents GridEx As Janus.Windows.GridEX.GridEX

    ''' <summary>
    ''' When set, the entity's own descriptors are added to the grid, and contact columns are added
    ''' with the last argument True instead of False.
    ''' </summary>
    Private WithEvents EntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of Gallanex.Common.Classes.CustomSubEntityGallanex)


    ''' <summary>
    ''' Rebuilds both lists from the grid's current columns. The first half adds descriptor columns
    ''' for each checked source. The first loop decides each column's ShowInFieldChooser from its
    ''' data member prefix. The second loop splits the offered columns into visible and available.
    ''' </summary>
    Public Sub PopulateListsSQL()
        Dim c As Janus.Windows.GridEX.GridEXColumn
        Dim ParentEntityName As String
        Try

            ' Both lists are cleared before the position loop refills them, so each column ends up
            ' in at most one list.
            lblSpeedWarning.Visible = False
            Me.mAvailableFields.Clear()
            Me.mVisibleFields.Clear()

            'Parent Entity Columns
            If Not EntityManager Is Nothing Then
                Debug.Print("PopulateListsSQL:" & EntityName)
                AddColumnsFromFieldDescriptors(HostFramework, GridEx, EntityManager, False, False)
            End If

            If chkShowContact.Checked Then
                If Not EntityManager Is Nothing Then
                    Contacts.AddColumnsFromFieldDescriptors(HostFramework, GridEx, False, True)
                Else
                    Contacts.AddColumnsFromFieldDescriptors(HostFramework, GridEx, False, False)
                End If
            End If

            If chkShowCompany.Checked Then
                Companies.addColumnsFromFieldDescriptors(HostFramework, GridEx, False)
            End If

            If chkShowGroup.Checked Then
                Groups.addColumnsFromFieldDescriptors(HostFramework, GridEx, False)
            End If

            If chkShowOpportunity.Checked Then
                Opportunities.addColumnsFromFieldDescriptors(HostFramework, GridEx, False)
            End If

            ' Placeholder name so that, when no parent is chosen, the parent branch in the first
            ' loop matches only a data member that really begins with this text and a space.
            ParentEntityName = "NO_PARENT_ENTITY_SELECTED_XYZ"
            If chkShowParent.Checked Then
                If Not UiCboDisplayParent.SelectedIndex = -1 Then
                    ' The combo item's Value is an ObjectNamed whose own Value holds the entity
                    ' name used to find its descriptors and manager.
                    ParentEntityName = CStr(DirectCast(UiCboDisplayParent.SelectedItem.Value, Gallanex.Common.Classes.Objects.ObjectNamed).Value)
                    Dim parentEntityDescriptor As Act.Framework.CustomEntities.CustomEntityDescriptor = Nothing
                    parentEntityDescriptor = GetCustomEntityDescriptor(HostFramework, ParentEntityName)
                    Dim ParentEntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of Gallanex.Common.Classes.CustomSubEntityGallanex)
                    ParentEntityManager = GetEntityManager(HostFramework, ParentEntityName)
                    If Not ParentEntityManager Is Nothing Then
                        AddColumnsFromFieldDescriptors(HostFramework, GridEx, ParentEntityManager, False, False)
                    End If
                End If
            End If


            For Each c In GridEx.RootTable.Columns
                If c.Key.ToUpper.Contains("NO USERS") Then
                    Dim X As String
                    X = ""
                End If

                ' Columns outside the entity start with ShowInFieldChooser equal to Visible, and
                ' the prefix chain below may then override it. The entity's own columns keep
                ' whatever value they already had unless a branch below sets it.
                If c.DataMember.ToString.ToUpper.StartsWith(Me.EntityName.ToUpper & " ") = False Then
                    c.ShowInFieldChooser = c.Visible
                End If

                ' Upper-cases the table prefix before the first space and keeps the field part as
                ' it is, e.g. "contact Last Name" becomes "CONTACT Last Name". This keeps the
                ' prefixes consistent for DisplayWarning and the sort by data member.
                If c.DataMember.IndexOf(" ") <> -1 AndAlso c.DataMember.Substring(0, c.DataMember.IndexOf(" ")).ToUpper & c.DataMember.Substring(c.DataMember.IndexOf(" ")).ToUpper = c.DataMember.ToUpper Then
                    c.DataMember = c.DataMember.Substring(0, c.DataMember.IndexOf(" ")).ToUpper & c.DataMember.Substring(c.DataMember.IndexOf(" "))
                End If

                ' The first matching prefix wins. For a checked table every one of its columns is
                ' offered. For an unchecked table only columns already visible are offered, so
                ' visible columns never drop out of the list. The entity and parent prefixes are
                ' tested after the four fixed tables.
                If c.DataMember.ToString.ToUpper.StartsWith("CONTACT ".ToString.ToUpper) Then
                    If chkShowContact.Checked Then
                        c.ShowInFieldChooser = True
                    Else
                        c.ShowInFieldChooser = c.Visible
                    End If
                ElseIf c.DataMember.ToString.ToUpper.StartsWith("COMPANY ".ToString.ToUpper) Then
                    If chkShowCompany.Checked Then
                        c.ShowInFieldChooser = True
                    Else
                        c.ShowInFieldChooser = c.Visible
                    End If
                ElseIf c.DataMember.ToString.ToUpper.StartsWith("GROUP ".ToString.ToUpper) Then
                    If chkShowGroup.Checked Then
                        c.ShowInFieldChooser = True
                    Else
                        c.ShowInFieldChooser = c.Visible
                    End If
                ElseIf c.DataMember.ToString.ToUpper.StartsWith("OPPORTUNITY ".ToString.ToUpper) Then
                    If chkShowOpportunity.Checked Then
                        c.ShowInFieldChooser = True
                    Else
                        c.ShowInFieldChooser = c.Visible
                    End If
                ElseIf c.DataMember.ToString.ToUpper.StartsWith(Me.EntityName.ToUpper & " ") Then
                    If chkShowSystemFields.Checked Then
                        c.ShowInFieldChooser = True
                    Else
                        If Not c.Tag Is Nothing Then
                            c.ShowInFieldChooser = True
                        End If
                    End If
                ElseIf c.DataMember.ToString.ToUpper.StartsWith(ParentEntityName.ToString.ToUpper & " ") Then
                    If chkShowParent.Checked Then
                        c.ShowInFieldChooser = True
                    Else
                        c.ShowInFieldChooser = c.Visible
                    End If
                Else
                    c.ShowInFieldChooser = c.Visible

                End If
            Next

            ' Walks the columns in display position rather than collection order, so
            ' mVisibleFields starts out in the grid's current left-to-right order.
            For X = 0 To GridEx.RootTable.Columns.Count - 1
                c = GridEx.RootTable.Columns.GetColumnInPosition(X)
                If c.ShowInFieldChooser Then
                    If c.Visible Then
                        Me.mVisibleFields.Add(c)
                    Else
                        ' With system fields hidden, hidden columns whose data member contains one
                        ' of these bookkeeping names go into neither list. For an entity named
                        ' Project, a data member containing "PROJECT PROJECTID" is also left out.
                        If chkShowSystemFields.Checked = False Then
                            Dim OK As Boolean
                            OK = True
                            If c.DataMember.ToUpper.Contains(" ColorInList".ToUpper) Then OK = False
                            If c.DataMember.ToUpper.Contains(" PositionInList".ToUpper) Then OK = False
                            If c.DataMember.ToUpper.Contains(" PRIVATE".ToUpper) Then OK = False
                            If c.DataMember.ToUpper.Contains(" ParentEntityID".ToUpper) Then OK = False
                            If c.DataMember.ToUpper.Contains(" ParentEntityName".ToUpper) Then OK = False
                            If c.DataMember.ToUpper.Contains(" ChildEntityName".ToUpper) Then OK = False
                            If c.DataMember.ToUpper.Contains(" ChildEntityID".ToUpper) Then OK = False
                            If c.DataMember.ToUpper.Contains(Me.EntityName.ToUpper & " " & Me.EntityName.ToUpper & "ID".ToUpper) Then OK = False
                            If OK Then
                                Me.mAvailableFields.Add(c)
                            End If
                        Else
                            'available 
                            Me.mAvailableFields.Add(c)
                        End If
                    End If
                End If
            Next
        Catch ex As Exception
            ' Errors are logged, and the lists below are still bound with whatever was collected
            ' before the failure.
            LogError.Write(ex, "frmSelectColumnsSQL:PopulateLists")
        End Try
        FillAvailableList()
        FillVisibleList()
        DisplayWarning()
    End Sub

    ''' <summary>
    ''' Counts the distinct table prefixes (the text before the first space) among visible columns
    ''' and shows the speed warning above two. For example, entity, CONTACT and COMPANY columns make
    ''' three tables and show it. A data member without a space makes Substring throw, which is
    ''' logged and leaves the label unchanged.
    ''' </summary>
    Private Sub DisplayWarning()
        Try
            Dim Tables As New ArrayList
            For Each GridEXColumn As Janus.Windows.GridEX.GridEXColumn In Me.mVisibleFields
                Dim TableName As String
                TableName = GridEXColumn.DataMember.Substring(0, GridEXColumn.DataMember.ToUpper.IndexOf(" "))
                If Tables.Contains(TableName) = False Then
                    Tables.Add(TableName)
                End If
            Next
            If Tables.Count > 2 Then
                lblSpeedWarning.Visible = True
            Else
                lblSpeedWarning.Visible = False
            End If
        Catch ex As Exception
            LogError.Write(ex, "frmSelectColumnsSQL:DisplayWarning")
        End Try
    End Sub

    ''' <summary>
    ''' Sorts mAvailableFields in place, by data member when table names are shown and by caption
    ''' otherwise, and rebinds lbAvail to it. The DataSource is cleared first because an ArrayList
    ''' raises no change notifications, so only a fresh bind shows the new contents.
    ''' </summary>
    Private Sub FillAvailableList()
        Try

            lbAvail.DataSource = Nothing

            Dim ColumnKeySort As New Sorting.ColumnKeySort(System.Globalization.CultureInfo.InvariantCulture.CompareInfo, System.Globalization.CompareOptions.StringSort)
            If chkShowTableNames.Checked Then
                Dim ColumnDatamemberSort As New Sorting.ColumnDatamemberSort(System.Globalization.CultureInfo.InvariantCulture.CompareInfo, System.Globalization.CompareOptions.StringSort)
                Me.mAvailableFields.Sort(ColumnDatamemberSort)
            Else
                Dim ColumnCaptionSort As New Sorting.ColumnCaptionSort(System.Globalization.CultureInfo.InvariantCulture.CompareInfo, System.Globalization.CompareOptions.StringSort)
                Me.mAvailableFields.Sort(ColumnCaptionSort)
            End If
            lbAvail.DataSource = Me.mAvailableFields
            If chkShowTableNames.Checked Then
                lbAvail.DisplayMember = "key"
            Else
                lbAvail.DisplayMember = "Caption"
            End If

            ' Add is enabled only when something can be selected, which keeps uiBtnAdd_Click from
            ' reading an index into an empty list.
            If lbAvail.Items.Count > 0 Then
                lbAvail.SelectedIndex = 0
                uiBtnAdd.Enabled = True
            Else
                uiBtnAdd.Enabled = False
            End If
        Catch ex As Exception
            LogError.Write(ex, "frmSelectColumnsSQL:FillAvailableList")
        End Try
    End Sub

    ''' <summary>
    ''' Unlike the available list, this one is never sorted, because its order is the column order
    ''' SaveSelectedFields writes. List box indices therefore map directly to mVisibleFields
    ''' indices.
    ''' </summary>
    Private Sub FillVisibleList()
        Try

            lbVisible.DataSource = Nothing

            If Not mVisibleFields Is Nothing Then
                lbVisible.DataSource = Me.mVisibleFields
                If chkShowTableNames.Checked Then
                    lbVisible.DisplayMember = "Key"
                Else
                    lbVisible.DisplayMember = "Caption"
                End If
            End If


            If lbVisible.Items.Count > 0 Then
                lbVisible.SelectedIndex = 0
                uiBtnRemove.Enabled = True
            Else
                uiBtnRemove.Enabled = False
            End If
            ' Runs the warning after every rebind, so add, remove and move all keep the label
            ' current.
            DisplayWarning()
        Catch ex As Exception
            LogError.Write(ex, "frmSelectColumnsSQL:FillVisibleList")
        End Try
    End Sub

    ''' <summary>
    ''' Builds display text for a column. Keys without a dot take a bracketed table tag, and the
    ''' fixed prefixes are cut from the data member by length: 8 characters for "CONTACT " or
    ''' "COMPANY " and 6 for "GROUP ". Keys with a dot use the text before the dot as the tag,
    ''' followed by the caption, run through ProperCase.
    ''' </summary>
    Private Sub AddListBoxColumnItem(ByVal ListBox As ListBox, ByVal Column As Janus.Windows.GridEX.GridEXColumn)
        Try

            If Column.Key.ToString.IndexOf(".") = -1 Then
                If Column.Key.Contains("CONTACT ") Then
                    ListBox.Items.Add("[ CONTACT ] " & Column.DataMember.Substring(8))
                ElseIf Column.Key.Contains("COMPANY ") Then
                    ListBox.Items.Add("[ COMPANY ] " & Column.DataMember.Substring(8))
                ElseIf Column.Key.Contains("GROUP ") Then
                    ListBox.Items.Add("[ GROUP ] " & Column.DataMember.Substring(6))
                Else
                    ListBox.Items.Add("[" & Me.EntityDisplayName.ToUpper & "] " & Column.DataMember)
                End If
            Else
                ListBox.Items.Add(Gallanex.Common.Utilities.Strings.ProperCase("[" & Column.Key.Substring(0, Column.Key.ToString.IndexOf(".")) & "] " & Column.Caption))
            End If
        Catch ex As Exception
            LogError.Write(ex, "frmSelectColumnsSQL:AddListBoxColumnItem")
        End Try
    End Sub

    ''' <summary>
    ''' Returns the form's own mVisibleFields list rather than a copy, so later edits in the form
    ''' change what the caller holds.
    ''' </summary>
    Public Function GetSelectedFields() As ArrayList
        Return Me.mVisibleFields
    End Function

    ''' <summary>
    ''' Applies the lists to the grid. Every available column is hidden, and every visible column is
    ''' shown with Position equal to its list index, 0 to n-1. The Tag becomes "parent|child", e.g.
    ''' "Projects|" when only a parent is chosen.
    ''' </summary>
    Private Sub SaveSelectedFields()
        Dim ParentEntityName As String
        Dim ChildEntityName As String
        Dim Tables As String
        Dim Column As Janus.Windows.GridEX.GridEXColumn
        Try

            If Not Me.mAvailableFields Is Nothing Then
                For Each Column In Me.mAvailableFields
                    Column.Visible = False
                Next
            End If
            If Not Me.mVisibleFields Is Nothing Then
                Dim ColumnIndex As Integer = 0
                For Each Column In Me.mVisibleFields
                    Column.Visible = True
                    Column.Position = ColumnIndex
                    ColumnIndex += 1
                Next
            End If
            Tables = String.Empty
            Tables = "ParentEntityName|ChildEntityName"
            ParentEntityName = String.Empty
            ' The parent name is read whenever the combo has a selection, even with chkShowParent
            ' cleared. The child name is read only when chkShowChild is checked.
            If Not UiCboDisplayParent.SelectedItem Is Nothing Then
                ParentEntityName = CStr(DirectCast(UiCboDisplayParent.SelectedItem.Value, Gallanex.Common.Classes.Objects.ObjectNamed).Value)
            End If
            ChildEntityName = String.Empty
            If chkShowChild.Checked Then
                If Not UiCboDisplayChildren.SelectedItem Is Nothing Then
                    ChildEntityName = CStr(DirectCast(UiCboDisplayChildren.SelectedItem.Value, Gallanex.Common.Classes.Objects.ObjectNamed).Value)
                End If
            End If

            GridEx.RootTable.Tag = ParentEntityName & "|" & ChildEntityName
            ' Save is disabled because the grid now matches the lists. Handlers that must still
            ' allow saving re-enable it after calling this method.
            uiBtnSave.Enabled = False
        Catch ex As Exception
            LogError.Write(ex, "frmSelectColumnsSQL:SaveSelectedFields")
        End Try
    End Sub


    ''' <summary>
    ''' Move up needs an item above the selection, and move down needs one below. The selected index
    ''' is used directly against mVisibleFields because lbVisible is bound to it unsorted.
    ''' </summary>
    Private Sub lbVisible_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbVisible.SelectedIndexChanged
        Try
            uiBtnMoveUp.Enabled = lbVisible.SelectedIndex > 0
            uiBtnMoveDown.Enabled = lbVisible.SelectedIndex < lbVisible.Items.Count - 1
            If Not lbVisible.SelectedIndex = -1 Then
                Dim mGridEXColumn As Janus.Windows.GridEX.GridEXColumn
                Dim mSelectedIndex As Integer = lbVisible.SelectedIndex
                mGridEXColumn = DirectCast(mVisibleFields(mSelectedIndex), Janus.Windows.GridEX.GridEXColumn)
                uiBtnEdit.Text = "Edit column : " & mGridEXColumn.Caption
                uiBtnEdit.Enabled = True
            Else
                uiBtnEdit.Text = "Edit column : "
                uiBtnEdit.Enabled = False
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Double-clicking an available item does the same as the Add button.
    ''' </summary>
    Private Sub lbAvail_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbAvail.DoubleClick
        uiBtnAdd_Click(Nothing, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Double-clicking a visible item does the same as the Remove button.
    ''' </summary>
    Private Sub lbVisible_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbVisible.DoubleClick
        uiBtnRemove_Click(Nothing, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Moves the selected column to the end of the visible list. Both lists are rebound, and the
    ''' new column is selected. Because the available list is re-sorted, the old index now picks the
    ''' entry that slid into that place, or the last one. For example, taking item 3 of 4 leaves 3
    ''' items, so index 2 is selected.
    ''' </summary>
    Private Sub uiBtnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnAdd.Click

        Try
            If Not lbAvail.SelectedIndex = -1 Then

                Dim mSelectedIndex As Integer = lbAvail.SelectedIndex
                Dim mGridEXColumn As Janus.Windows.GridEX.GridEXColumn
                mGridEXColumn = DirectCast(mAvailableFields(mSelectedIndex), Janus.Windows.GridEX.GridEXColumn)
                mAvailableFields.Remove(mGridEXColumn)
                mVisibleFields.Add(mGridEXColumn)

                FillVisibleList()
                FillAvailableList()

                lbVisible.SelectedIndex = lbVisible.Items.Count - 1

                If mSelectedIndex < lbAvail.Items.Count Then
                    lbAvail.SelectedIndex = mSelectedIndex
                Else
                    lbAvail.SelectedIndex = lbAvail.Items.Count - 1
                End If

                uiBtnSave.Enabled = True

            End If
        Catch ex As Exception
            LogError.Write(ex, "frmSelectColumnsSQL:uiBtnAdd_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Moves the selected visible column back to the available list. The available list is
    ''' re-sorted, so selecting its last entry does not necessarily select the column just returned.
    ''' In the visible list the same index is kept, or the last item when the removed one was at the
    ''' end.
    ''' </summary>
    Private Sub uiBtnRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnRemove.Click

        Try
            If Not lbVisible.SelectedIndex = -1 Then

                Dim mSelectedIndex As Integer = lbVisible.SelectedIndex
                Dim mGridEXColumn As Janus.Windows.GridEX.GridEXColumn
                mGridEXColumn = DirectCast(mVisibleFields(mSelectedIndex), Janus.Windows.GridEX.GridEXColumn)
                mVisibleFields.Remove(mGridEXColumn)

                FillVisibleList()
                mAvailableFields.Add(mGridEXColumn)
                FillAvailableList()

                lbAvail.SelectedIndex = lbAvail.Items.Count - 1

                If mSelectedIndex < lbVisible.Items.Count Then
                    lbVisible.SelectedIndex = mSelectedIndex
                Else
                    lbVisible.SelectedIndex = lbVisible.Items.Count - 1
                End If

                uiBtnSave.Enabled = True
            End If
        Catch ex As Exception
            LogError.Write(ex, "frmSelectColumnsSQL:uiBtnRemove_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Relies on the button being enabled only for an index above 0. At index 0, Insert(-1) would
    ''' throw, and the error would be logged.
    ''' </summary>
    Private Sub uiBtnMoveUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnMoveUp.Click

        Try
            Dim mGridEXColumn As Janus.Windows.GridEX.GridEXColumn
            Dim mSelectedIndex As Integer = lbVisible.SelectedIndex
            mGridEXColumn = DirectCast(mVisibleFields(mSelectedIndex), Janus.Windows.GridEX.GridEXColumn)
            mVisibleFields.Remove(mGridEXColumn)
            mVisibleFields.Insert(mSelectedIndex - 1, mGridEXColumn)

            FillVisibleList()

            lbVisible.SelectedIndex = mSelectedIndex - 1
        Catch ex As Exception
            LogError.Write(ex, "frmSelectColumnsSQL:uiBtnMoveUp_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Relies on the button being disabled for the last item. Inserting past the end of the list
    ''' after Remove would throw.
    ''' </summary>
    Private Sub uiBtnMoveDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnMoveDown.Click

        Try
            Dim mGridEXColumn As Janus.Windows.GridEX.GridEXColumn
            Dim mSelectedIndex As Integer = lbVisible.SelectedIndex
            mGridEXColumn = DirectCast(mVisibleFields(mSelectedIndex), Janus.Windows.GridEX.GridEXColumn)
            mVisibleFields.Remove(mGridEXColumn)
            mVisibleFields.Insert(mSelectedIndex + 1, mGridEXColumn)

            FillVisibleList()

            lbVisible.SelectedIndex = mSelectedIndex + 1
        Catch ex As Exception
            LogError.Write(ex, "frmSelectColumnsSQL:uiBtnMoveDown_Click")
        End Try
    End Sub

    ''' <summary>
    ''' The lists reach the grid only through SaveSelectedFields, so closing here keeps the changes.
    ''' </summary>
    Private Sub uiBtnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnSave.Click

        SaveSelectedFields()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Closes without calling SaveSelectedFields, so add, remove and move edits are not written to
    ''' the columns.
    ''' </summary>
    Private Sub uiBtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnCancel.Click

        Me.Close()
    End Sub

    ''' <summary>
    ''' Saves first so the column editor works on the grid's current visibility and order. The lists
    ''' are rebuilt afterwards because the edit can change captions, tags or data members.
    ''' </summary>
    Private Sub uiBtnEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnEdit.Click
        Try
            SaveSelectedFields()
            If Not lbVisible.SelectedIndex = -1 Then

                Dim mSelectedIndex As Integer = lbVisible.SelectedIndex
                GridExFunctions.GridExColumnEdit(HostApplication, HostFramework, CType(HostDatabasesType, Gallanex.Common.Classes.ACTData.ACTTableName), Me.EntityName, DirectCast(mVisibleFields(mSelectedIndex), Janus.Windows.GridEX.GridEXColumn))
                PopulateListsSQL()
            End If
        Catch ex As Exception
            LogError.Write(ex, "frmSelectColumnsSQL:uiBtnEdit_Click")
        End Try

    End Sub
    ''' <summary>
    ''' Checking a related table also turns on table names, so same-named captions from different
    ''' tables are shown by key. Each option change saves and rebuilds.
    ''' </summary>
    Private Sub chkShowContact_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If chkShowContact.Checked Then
            chkShowTableNames.Checked = True
        End If
        SaveSelectedFields()
        PopulateListsSQL()
    End Sub
    Private Sub chkShowCompany_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If chkShowCompany.Checked Then
            chkShowTableNames.Checked = True
        End If
        SaveSelectedFields()
        PopulateListsSQL()
    End Sub
    Private Sub chkShowGroup_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If chkShowGroup.Checked Then
            chkShowTableNames.Checked = True
        End If
        SaveSelectedFields()
        PopulateListsSQL()
    End Sub
    ''' <summary>
    ''' The parent combo is usable only while the box is checked. The first parent is picked
    ''' automatically so a name is available for the column prefix test.
    ''' </summary>
    Private Sub chkShowParent_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If chkShowParent.Checked Then
            chkShowTableNames.Checked = True
        End If
        UiCboDisplayParent.Enabled = chkShowParent.Checked
        If UiCboDisplayParent.Items.Count > 0 And UiCboDisplayParent.SelectedIndex = -1 Then
            UiCboDisplayParent.SelectedIndex = 0
        End If
        SaveSelectedFields()
        PopulateListsSQL()
    End Sub
    ''' <summary>
    ''' The child name only affects the Tag that SaveSelectedFields writes. Save is re-enabled
    ''' because SaveSelectedFields just disabled it.
    ''' </summary>
    Private Sub chkShowChild_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If chkShowChild.Checked Then
            chkShowTableNames.Checked = True
        End If
        UiCboDisplayChildren.Enabled = chkShowChild.Checked
        SaveSelectedFields()
        PopulateListsSQL()
        uiBtnSave.Enabled = True
    End Sub
    Private Sub UiCboDisplayParent_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles UiCboDisplayParent.SelectedIndexChanged
        ' As in the checkbox handlers, save first so the lists are rebuilt from the grid's
        ' current column state including pending changes.
        SaveSelectedFields()
        Me.PopulateListsSQL()
        ' Re-enabled because SaveSelectedFields turned Save off, and the new parent must still be
        ' committed with Save.
        uiBtnSave.Enabled = True
    End Sub
    ''' <summary>
    ''' Rebuilds without saving first. The child selection is used only when SaveSelectedFields
    ''' builds the Tag.
    ''' </summary>
    Private Sub UiCboDisplayChildren_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles UiCboDisplayChildren.SelectedIndexChanged
        Me.PopulateListsSQL()
        uiBtnSave.Enabled = True
    End Sub

    ''' <summary>
    ''' Changes which entity and bookkeeping columns PopulateListsSQL offers, so current edits are
    ''' saved before the rebuild.
    ''' </summary>
    Private Sub chkShowSystemFields_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        SaveSelectedFields()
        PopulateListsSQL()
    End Sub
    ''' <summary>
    ''' Changes the sort key and display member, so the lists are saved and then rebuilt.
    ''' </summary>
    Private Sub chkShowTableNames_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        SaveSelectedFields()
        PopulateListsSQL()
    End Sub

    ''' <summary>
    ''' Closes the form without saving the lists.
    ''' </summary>
    Private Sub UiButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiBtnColumnSets.Click
        Me.Close()
    End Sub

    Private Sub UiBtnColumnNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiBtnColumnNew.Click
        Try
            ' Same as the edit button, including saving the lists to the grid first.
            SaveSelectedFields()
            If Not lbVisible.SelectedIndex = -1 Then

                Dim mSelectedIndex As Integer = lbVisible.SelectedIndex
                GridExFunctions.GridExColumnEdit(HostApplication, HostFramework, CType(HostDatabasesType, Gallanex.Common.Classes.ACTData.ACTTableName), Me.EntityName, DirectCast(mVisibleFields(mSelectedIndex), Janus.Windows.GridEX.GridEXColumn))
                PopulateListsSQL()
            End If
        Catch ex As Exception
            LogError.Write(ex, "frmSelectColumnsSQL:uiBtnEdit_Click")
        End Try
    End Sub
    Private Sub UiButton1_Click(sender As Object, e As EventArgs) Handles UiButton1.Click

    End Sub
End Class
