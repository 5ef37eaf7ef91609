' Handles the buttons and options of a column-layout designer form: moving fields between the
' visible and available lists, reordering them, toggling column totals, editing columns, and
' managing saved column sets. The lists are backed by the mVisibleFields and mAvailableFields
' collections. Handlers change the collection first, then call FillVisibleList or
' FillAvailableList to rebuild the list boxes, and only then restore the selection. Handlers that
' change column definitions call SaveSelectedFields before PopulateListsSQL, so the current
' choices survive the rebuild. Column sets are .layout files in a shared or local preference
' folder; creating or deleting one also records the current layout file under a view key chosen
' from EntityViewMode and EntityTabMode. Errors are caught and passed to LogError.Write.
Imports Gallanex.Common.Utilities
Imports DevExpress.XtraEditors
Imports Sect = Gallanex.Common.Utilities.SharedEnumorators
Imports System.IO
Imports DevExpress.XtraReports.Parameters
Imports Gallanex.Common.Data
Imports Gallanex.Common.Classes.CustomControls
Imports Gallanex.Common.DocEngine
Imports Gallanex.Common.Reporting
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.Utilities.Objects
Imports ObjectNamed = Gallanex.Common.Utilities.Objects.ObjectNamed
Imports Gallanex.Common.Utilities.Dates
Imports DevExpress.Utils
Imports Gallanex.Common.Utilities.Progress
Imports Gallanex.Common.Classes.ACTData
Imports Janus.Windows.GridEX
Imports System.Data.SqlClient
Imports Gallanex.Common.UI
Imports Gallanex.Common.Toolkit
Imports Gallanex.Common.Classes


Partial Public Class frmDesignerMobile
    Inherits FormGallanex

#Region " Form Fields and Objects "

#End Region


#Region " Private fields "

#End Region

#Region " Controls "

#End Region

#Region "Button Actions"

    ''' <summary>
    ''' Moves the selected visible field back to the available fields and keeps a sensible item
    ''' selected in the visible list.
    ''' </summary>
    Private Sub uiBtnRemove_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles uiBtnRemove.Click
        Try
            If lbVisible.SelectedIndex <> -1 Then
                Dim intItemIndex As Integer = lbVisible.SelectedIndex
                Dim mObjectNamed As ObjectNamed

                'Get item
                mObjectNamed = CType(lbVisible.SelectedItem, ObjectNamed)

                'Remove from visible list
                mVisibleFields.Remove(mObjectNamed)
                ' The visible list is refilled before the index fix-up below, because the old
                ' indexes no longer match the rebuilt list.
                FillVisibleList()

                'Add to available list
                mAvailableFields.Add(mObjectNamed)
                FillAvailableList()

                ' Selects the last item first, then narrows the selection to the removed item's
                ' old position when that position still exists.
                lbVisible.SelectedIndex = lbVisible.Items.Count - 1

                ' Example: with 5 visible items, removing index 1 leaves 4, and 1 < 4 selects the
                ' item that followed it. Removing index 4 leaves 4, so index 3, the new last item,
                ' is selected. When the list becomes empty, Count - 1 is -1, which clears the
                ' selection.
                If intItemIndex < mVisibleFields.Count Then
                    lbVisible.SelectedIndex = intItemIndex
                Else
                    lbVisible.SelectedIndex = mVisibleFields.Count - 1
                End If

                ' A field has moved, so there are now changes to save.
                uiBtnSave.Enabled = True

            End If

            ' Every handler in this region ends by moving focus to this label.
            lblInvisibletotargetfocus.Focus()

        Catch ex As Exception
            LogError.Write(ex, "frmSelectColumnsSQL:uiBtnRemove_Click")
        End Try


    End Sub

    ''' <summary>
    ''' Swaps the selected visible field with the one above it, then keeps that field selected at
    ''' its new position.
    ''' </summary>
    Private Sub uiBtnMoveUp_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles uiBtnMoveUp.Click
        Try
            Dim mObjectNamed As ObjectNamed
            Dim intItemIndex As Integer = lbVisible.SelectedIndex

            'Get item
            mObjectNamed = CType(lbVisible.SelectedItem, ObjectNamed)

            'Move the item to new position
            If intItemIndex < 1 Then Return
            ' Remove then Insert at intItemIndex - 1 places the item one slot higher. The guard
            ' above returns for the first item (index 0) and for no selection (-1).
            mVisibleFields.Remove(mObjectNamed)
            mVisibleFields.Insert(intItemIndex - 1, mObjectNamed)

            FillVisibleList()

            If intItemIndex >= 1 Then
                lbVisible.SelectedIndex = intItemIndex - 1
            End If

            lblInvisibletotargetfocus.Focus()

        Catch ex As Exception
            LogError.Write(ex, "frmSelectColumnsSQL:uiBtnMoveUp_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Swaps the selected visible field with the one below it. The guard returns when the last item
    ''' is selected.
    ''' </summary>
    Private Sub uiBtnMoveDown_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles uiBtnMoveDown.Click
        Try
            Dim mObjectNamed As ObjectNamed
            Dim intItemIndex As Integer = lbVisible.SelectedIndex

            'Get item
            mObjectNamed = CType(lbVisible.SelectedItem, ObjectNamed)

            'Move the item to new position
            If intItemIndex >= mVisibleFields.Count - 1 Then Return
            ' After Remove, the list is one shorter, so Insert at intItemIndex + 1 places the item
            ' one slot lower. Example: the item at 2 of 5 ends up at 3.
            mVisibleFields.Remove(mObjectNamed)
            mVisibleFields.Insert(intItemIndex + 1, mObjectNamed)

            FillVisibleList()

            lbVisible.SelectedIndex = intItemIndex + 1

            lblInvisibletotargetfocus.Focus()

        Catch ex As Exception
            LogError.Write(ex, "frmSelectColumnsSQL:uiBtnMoveDown_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Toggles a total on the selected column. Numeric data types switch between Sum and None, and
    ''' every other type switches between Count and None.
    ''' </summary>
    Private Sub uiBtnTotalColumn_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles uiBtnTotalColumn.Click

        Try
            'Save the current search criteria 
            SaveSelectedFields()

            If lbVisible.SelectedIndex <> -1 Then
                Dim gxColumn As GridEXColumn, mObjectNamed As ObjectNamed
                mObjectNamed = CType(lbVisible.SelectedItem, ObjectNamed)
                ' The item's Value is expected to hold the GridEXColumn itself, so the change
                ' below applies to the grid column directly.
                gxColumn = mObjectNamed.Value
                If Not gxColumn Is Nothing Then
                    Select Case gxColumn.DataTypeCode
                        Case TypeCode.Decimal, TypeCode.Double, TypeCode.Int16, TypeCode.Int32, TypeCode.Int64, _
                                    TypeCode.Single, TypeCode.UInt16, TypeCode.UInt32, TypeCode.UInt64
                            ' Example: an Int32 column with no aggregate becomes Sum, and a second
                            ' click returns it to None. A column already set to Count also goes
                            ' back to None rather than to Sum.
                            If gxColumn.AggregateFunction = AggregateFunction.None Then
                                gxColumn.AggregateFunction = AggregateFunction.Sum
                            Else
                                gxColumn.AggregateFunction = AggregateFunction.None
                            End If
                        Case Else
                            If gxColumn.AggregateFunction = AggregateFunction.None Then
                                gxColumn.AggregateFunction = AggregateFunction.Count
                            Else
                                gxColumn.AggregateFunction = AggregateFunction.None
                            End If
                    End Select

                End If
                ' Rebuilds the lists so the new aggregate state is shown. The selection was saved
                ' above for this rebuild.
                PopulateListsSQL()
            End If
        Catch ex As Exception
            LogError.Write(ex, "frmSelectColumnsSQL:uiBtnTotalColumn_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Opens the shared column editor for the selected visible column, passing the host context,
    ''' then rebuilds the lists to show the edit.
    ''' </summary>
    Private Sub uiBtnEditColumn_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles uiBtnEditColumn.Click

        Try
            'Save the current search criteria 
            SaveSelectedFields()

            If lbVisible.SelectedIndex <> -1 Then
                Dim mObjectNamed As ObjectNamed
                mObjectNamed = CType(lbVisible.SelectedItem, ObjectNamed)
                GridExFunctions.GridExColumnEdit(HostApplication, HostFramework, HostTableName, EntityName, mObjectNamed.Value)
                PopulateListsSQL()
            End If


        Catch ex As Exception
            LogError.Write(ex, "frmSelectColumnsSQL:uiBtnEdit_Click")
        End Try

    End Sub


    ''' <summary>
    ''' SaveOptions decides whether the form may close. On False the form stays open and
    ''' DialogResult is left unchanged.
    ''' </summary>
    Private Sub uiBtnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiBtnSave.Click
        If SaveOptions() Then

            DialogResult = DialogResult.OK
            Close()

        End If


    End Sub

    ''' <summary>
    ''' Closes without setting DialogResult, so no OK result reaches the caller.
    ''' </summary>
    Private Sub uiBtnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiBtnCancel.Click

        Close()

    End Sub


    Private Sub uiBtnEdit_Click(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub


#End Region

#Region "Grouping, Summarized Sort, Summary Label, Include Children"

#Region "Column Set"

#End Region


    ''' <summary>
    ''' Saves the field selection, shows a wait cursor, and rebuilds the lists for the new option.
    ''' </summary>
    Private Sub chkShowContact_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        SaveSelectedFields()
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        PopulateListsSQL()

    End Sub

    ''' <summary>
    ''' Saves the field selection before rebuilding, so the chosen fields are kept.
    ''' </summary>
    Private Sub chkShowCompany_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        'Save the current search criteria 
        SaveSelectedFields()

        PopulateListsSQL()

    End Sub

    Private Sub chkShowGroup_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        'Save the current search criteria 
        SaveSelectedFields()

        PopulateListsSQL()

    End Sub

    ''' <summary>
    ''' Enables the parent combo only while the option is checked. When the combo has items but none
    ''' is selected, its first item is selected so it holds a value before the lists are rebuilt.
    ''' </summary>
    Private Sub chkShowParent_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        UiCboDisplayParent.Enabled = chkShowParentTableColumns.Checked
        If UiCboDisplayParent.Items.Count > 0 And UiCboDisplayParent.SelectedIndex = -1 Then UiCboDisplayParent.SelectedIndex = 0

        SaveSelectedFields()
        PopulateListsSQL()

    End Sub

    ''' <summary>
    ''' Rebuilds the lists for the newly chosen parent and marks the form as having changes to save.
    ''' </summary>
    Private Sub UiCboDisplayParent_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles UiCboDisplayParent.SelectedIndexChanged
        PopulateListsSQL()
        uiBtnSave.Enabled = True
    End Sub

#End Region

    ''' <summary>
    ''' Opens the same column editor as uiBtnEditColumn_Click for the selected visible item, but
    ''' without calling SaveSelectedFields first.
    ''' </summary>
    Private Sub UiBtnColumnNew_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try


            If lbVisible.SelectedIndex <> -1 Then
                Dim mObjectNamed As ObjectNamed
                mObjectNamed = CType(lbVisible.SelectedItem, ObjectNamed)
                GridExFunctions.GridExColumnEdit(HostApplication, HostFramework, HostTableName, EntityName, mObjectNamed.Value)
                PopulateListsSQL()
            End If


        Catch ex As Exception
            LogError.Write(ex, "frmSelectColumnsSQL:uiBtnEdit_Click")
        End Try

    End Sub

    ''' <summary>
    ''' Asks for confirmation with No as the default button; only Yes saves the selection and
    ''' rebuilds the lists.
    ''' </summary>
    Private Sub uiBtnRefresh_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiBtnRefreshColumnSet.Click

        If MessageBox.Show("Refresh updates the column 'captions' from the 'field names' in the database." & Chr(13) & _
                              Chr(13) & "Do you want to refresh now?", "Impact", _
                              MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
            'Save the current search criteria 
            SaveSelectedFields()
            PopulateListsSQL()

        End If
    End Sub

    ''' <summary>
    ''' Creates a new column set from the default columns of the host table, saves it as a layout
    ''' file, and makes it the current layout for this view.
    ''' </summary>
    Private Sub uiBtnNewColumnSet_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiBtnNewColumnSet.Click
        Try
            Dim strPath As String = String.Empty
            ' The layout folder is the entity's shared preference folder when shared preferences
            ' are on, otherwise the local folder for this entity. The delete and duplicate
            ' handlers choose the folder the same way.
            If Preferences.SharedPreferences Then
                strPath = PreferencesEntity.PreferenceFolderShared
            Else
                strPath = Preferences.PreferenceFolderLocal(Me.EntityName)
            End If

            Dim frmNewFile As New frmNewFileName(PreferencesEntity, strPath, ".layout")
            frmNewFile.txtLayoutName.Text = ""
            frmNewFile.ShowDialog(HostApplication)

            ' Both conditions are evaluated, since And does not short-circuit. A cancelled dialog
            ' or an empty name leaves everything unchanged.
            If frmNewFile.DialogResult = Windows.Forms.DialogResult.OK And Not frmNewFile.txtLayoutName.Text = "" Then
                ' The data source is detached and the root table is replaced by an empty one, so
                ' the default columns below are added to a blank grid.
                Me.GridEx.DataSource = Nothing
                Me.GridEx.RootTable = Nothing
                Me.GridEx.RootTable = New Janus.Windows.GridEX.GridEXTable
                'Save file reset columns
                Select Case HostTableName
                    Case ACTTableName.Activities
                        Activities.AddColumnsForDefaultLayout(HostFramework, Me.GridEx, True)
                    Case ACTTableName.Contacts
                        If EntityViewMode = GallanexEnumorators.EntityViewMode.CommonContactPicker Then
                            Contacts.AddColumnsForDefaultLayoutPicker(HostFramework, Me.GridEx, True)
                        Else
                            Contacts.AddColumnsForDefaultLayout(HostFramework, Me.GridEx, True)
                        End If
                    Case ACTTableName.Relationships
                        Relationships.AddColumnsForDefaultLayout(HostFramework, Me.GridEx, True)
                    Case ACTTableName.Companies
                        Companies.AddColumnsForDefaultLayout(HostFramework, Me.GridEx, True)
                    Case ACTTableName.CustomSubEntityGallanex
                        CustomSubEntity.AddColumnsForDefaultLayout(HostFramework, Me.GridEx, EntityManager, True)
                    Case ACTTableName.Groups
                        Groups.AddColumnsForDefaultLayout(HostFramework, Me.GridEx, True)
                    Case ACTTableName.Histories
                        Histories.AddColumnsForDefaultLayout(HostFramework, Me.GridEx, True)
                    Case ACTTableName.Notes
                        Notes.AddColumnsForDefaultLayout(HostFramework, Me.GridEx, True)
                    Case ACTTableName.Opportunities
                        Opportunities.AddColumnsForDefaultLayout(HostFramework, Me.GridEx, True)
                End Select

                ' Writes the new grid layout to the chosen folder under the typed name.
                GridExFunctions.GridExSaveLayouts(strPath & "\" & frmNewFile.txtLayoutName.Text & ".Layout", Me.GridEx, ApplicationMode)

                ' Stores the new file as the current layout under a key chosen by view mode.
                ' Example: CommonAccountsCRM on the Contacts tab uses "ContactView"; unlisted tabs
                ' use "GroupsView", and unlisted view modes use "ListView".
                Select Case Me.EntityViewMode
                    Case GallanexEnumorators.EntityViewMode.CommonAccountsCRM
                        Select Case Me.EntityTabMode
                            Case GallanexEnumorators.EntityTabMode.Companies
                                Preferences.CurrentGridExLayoutFileName(EntityName, "CompanyView") = frmNewFile.txtLayoutName.Text & ".Layout"
                            Case GallanexEnumorators.EntityTabMode.Contacts
                                Preferences.CurrentGridExLayoutFileName(EntityName, "ContactView") = frmNewFile.txtLayoutName.Text & ".Layout"
                            Case GallanexEnumorators.EntityTabMode.Groups
                                Preferences.CurrentGridExLayoutFileName(EntityName, "GroupsView") = frmNewFile.txtLayoutName.Text & ".Layout"
                            Case GallanexEnumorators.EntityTabMode.Opportunities
                                Preferences.CurrentGridExLayoutFileName(EntityName, "OpportunitiesView") = frmNewFile.txtLayoutName.Text & ".Layout"

                            Case Else
                                Preferences.CurrentGridExLayoutFileName(EntityName, "GroupsView") = frmNewFile.txtLayoutName.Text & ".Layout"
                        End Select
                    Case GallanexEnumorators.EntityViewMode.CommonComponentView
                        Preferences.CurrentGridExLayoutFileName(EntityName, "Component") = frmNewFile.txtLayoutName.Text & ".Layout"
                    Case GallanexEnumorators.EntityViewMode.CommonListView
                        Preferences.CurrentGridExLayoutFileName(EntityName, "ListView") = frmNewFile.txtLayoutName.Text & ".Layout"

                    Case Else
                        Preferences.CurrentGridExLayoutFileName(EntityName, "ListView") = frmNewFile.txtLayoutName.Text & ".Layout"

                End Select
                ' Reloads the set list so the new file appears, then rebuilds the field lists.
                PopulateColumSets()
                PopulateListsSQL()
            End If


        Catch ex As Exception
            LogError.Write(ex, "uiBtnNewColumnSet_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the selected column-set file. It refuses when only one set is left, so at least one
    ''' layout always remains to fall back to.
    ''' </summary>
    Private Sub uiBtnDeleteColumnSet_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiBtnDeleteColumnSet.Click
        Try
            If lstColumnSets.Items.Count = 1 Then
                ' The selected item is read late-bound. If nothing is selected, this throws, and
                ' the exception is only logged by the catch below.
                MessageBox.Show("Can not remove the last item '" & lstColumnSets.SelectedItem.value.ToString & "'." & Chr(13) & "Please add other items before removing this one.           ", "Delete", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
            Else
                If MessageBox.Show("Are you sure you want to remove '" & lstColumnSets.SelectedItem.value.ToString & "' ?", "Delete", MessageBoxButtons.YesNo, MessageBoxIcon.Question, _
               MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then

                    Dim strPath As String = String.Empty
                    If Preferences.SharedPreferences Then
                        strPath = PreferencesEntity.PreferenceFolderShared
                    Else
                        strPath = Preferences.PreferenceFolderLocal(Me.EntityName)
                    End If
                    Dim strFileName As String = strPath & "\" & lstColumnSets.SelectedItem.value.ToString & ".layout"
                    ' The file is deleted only if it exists, so a set whose file is already gone
                    ' does not throw here.
                    If File.Exists(strFileName) Then File.Delete(strFileName)
                    ' After the list is reloaded, its first entry becomes the current layout under
                    ' the same view-key mapping used when creating a set.
                    PopulateColumSets()

                    Select Case Me.EntityViewMode
                        Case GallanexEnumorators.EntityViewMode.CommonAccountsCRM
                            Select Case Me.EntityTabMode
                                Case GallanexEnumorators.EntityTabMode.Companies
                                    Preferences.CurrentGridExLayoutFileName(EntityName, "CompanyView") = lstColumnSets.Items(0).Value.ToString & ".Layout"
                                Case GallanexEnumorators.EntityTabMode.Contacts
                                    Preferences.CurrentGridExLayoutFileName(EntityName, "ContactView") = lstColumnSets.Items(0).Value.ToString & ".Layout"
                                Case GallanexEnumorators.EntityTabMode.Groups
                                    Preferences.CurrentGridExLayoutFileName(EntityName, "GroupsView") = lstColumnSets.Items(0).Value.ToString & ".Layout"
                                Case GallanexEnumorators.EntityTabMode.Opportunities
                                    Preferences.CurrentGridExLayoutFileName(EntityName, "OpportunitiesView") = lstColumnSets.Items(0).Value.ToString & ".Layout"

                                Case Else
                                    Preferences.CurrentGridExLayoutFileName(EntityName, "GroupsView") = lstColumnSets.Items(0).Value.ToString & ".Layout"
                            End Select
                        Case GallanexEnumorators.EntityViewMode.CommonComponentView
                            Preferences.CurrentGridExLayoutFileName(EntityName, "Component") = lstColumnSets.Items(0).Value.ToString & ".Layout"
                        Case GallanexEnumorators.EntityViewMode.CommonListView
                            Preferences.CurrentGridExLayoutFileName(EntityName, "ListView") = lstColumnSets.Items(0).Value.ToString & ".Layout"

                        Case Else
                            Preferences.CurrentGridExLayoutFileName(EntityName, "ListView") = lstColumnSets.Items(0).Value.ToString & ".Layout"

                    End Select
                    ' Applies the fallback layout to the grid.
                    LoadGridExLayout()


                End If
            End If


        Catch ex As Exception
            LogError.Write(ex, "uiBtnDeleteColumnSet_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Copies the selected column-set file under a new name and selects the copy in the list. The
    ''' current layout preference is not changed.
    ''' </summary>
    Private Sub UiBtnDuplicateColumnSet_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles UiBtnDuplicateColumnSet.Click
        Try
            Dim strPath As String = String.Empty
            If Preferences.SharedPreferences Then
                strPath = PreferencesEntity.PreferenceFolderShared
            Else
                strPath = Preferences.PreferenceFolderLocal(Me.EntityName)
            End If

            Dim frmNewFile As New frmNewFileName(PreferencesEntity, strPath, ".layout")
            frmNewFile.txtLayoutName.Text = ""
            frmNewFile.ShowDialog(HostApplication)

            If frmNewFile.DialogResult = Windows.Forms.DialogResult.OK And Not frmNewFile.txtLayoutName.Text = "" Then
                Dim strFileCopyFrom As String = strPath & "\" & lstColumnSets.SelectedItem.value.ToString & ".layout"

                ' The new name is trimmed here, and the same trimmed text is used to find the copy
                ' in the list below.
                Dim strFileCopyTo As String = strPath & "\" & frmNewFile.txtLayoutName.Text.Trim & ".Layout"
                ' File.Copy without the overwrite flag throws if the target name already exists;
                ' the catch below logs it and no copy is made.
                System.IO.File.Copy(strFileCopyFrom, strFileCopyTo)
                PopulateColumSets()
                For intIndex As Integer = 0 To lstColumnSets.Items.Count - 1
                    ' Case-insensitive match, so typing "Sales" finds an entry listed as "sales".
                    If String.Compare(lstColumnSets.Items(intIndex).Value.ToString, frmNewFile.txtLayoutName.Text.Trim, True) = 0 Then
                        lstColumnSets.SelectedItem = lstColumnSets.Items(intIndex)
                        Exit For
                    End If
                Next

            End If

        Catch ex As Exception
            LogError.Write(ex, "UiBtnDuplicateColumnSet_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Saves the current field selection, then loads the layout of the newly selected set into the
    ''' grid.
    ''' </summary>
    Private Sub lstColumnSets_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            'Save the current search criteria 
            SaveSelectedFields()

            LoadGridExLayout()

        Catch ex As Exception
            LogError.Write(ex, "lstColumnSets_SelectedIndexChanged")
        End Try
    End Sub

End Class
