' Builds and edits the column layout of a Janus GridEX grid. PopulateListsSQL adds columns to the
' grid's root table according to EntityName, the form's EntityManager and the checked
' related-entity boxes, decides for each column whether it is offered in the field chooser, and
' splits the offered columns into mVisibleFields and mAvailableFields. FillAvailableList and
' FillVisibleList bind those lists to lbAvail and lbVisible and enable the add and remove buttons;
' the add button, Enter key and double-click handlers move entries between the lists.
' SaveSelectedFields writes the lists back onto each column's Visible and Position and saves the
' grid layout to a file chosen from the view mode and the shared or local preference folder. Each
' list entry is an ObjectNamed whose Value is the grid column itself, so saving changes the same
' columns the lists were built from.
Imports Act.Framework.CustomEntities
Imports Gallanex.Common.Classes
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.Objects

Partial Public Class frmDesignerMobile
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex

    ''' <summary>
    ''' Populate the lists for column selection
    ''' </summary>
    Public Sub PopulateListsSQL()
        Dim counter As Integer

        ' rc is passed as the last argument to every AddColumnsFromFieldDescriptors call below; it
        ' only becomes False when the preference string equals "TRUE" exactly.
        Dim rc As Boolean = True
        Try
            ' The cursor is reset after the Try block, so the default cursor comes back even when
            ' building the lists fails partway.
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

            'if CanUsersCustomizeColumnCaptions the user can change the caption of columns
            'and therefore rc will be false
            If Preferences.GetValue("CanUsersCustomizeColumnCaptions") = "TRUE" Then
                rc = False
            End If

            'clear the avail and vis lists
            mAvailableFields.Clear()
            ' Both lists are rebuilt from scratch on every call, so calling this again after the
            ' checkboxes change gives a fresh split of the grid's columns.
            mVisibleFields.Clear()

            'do we need to add columns based on underlying the entity
            If EntityName.ToUpper = "SECONDARY_CONTACT" Then
                ' These checks are independent Ifs on the upper-cased EntityName; because the
                ' literals differ, at most one of them adds default-layout columns.
                Contacts.AddColumnsForDefaultLayoutSecondary(HostFramework, Me.GridEx, True)
            End If
            If EntityName.ToUpper = "NOTE" Then
                Notes.AddColumnsForDefaultLayout(HostFramework, Me.GridEx, True)
            End If
            If EntityName.ToUpper = "HISTORY" Then
                Histories.AddColumnsForDefaultLayout(HostFramework, Me.GridEx, False)
            End If
            If EntityName.ToUpper = "DOCUMENT" Then
                Documents.AddColumnsForDefaultLayout(HostFramework, Me.GridEx, False)
            End If
            If EntityName.ToUpper = "PRODUCT_SERVICE" Then
                Gallanex.Common.Classes.Products.AddColumnsForDefaultLayout(HostFramework, Me.GridEx, False)
                ' Product/service grids get both their default-layout columns and their
                ' field-descriptor columns, and the latter receive the caption flag rc.
                Gallanex.Common.Classes.Products.AddColumnsFromFieldDescriptors(HostFramework, Me.GridEx, False, False, rc)

            End If

            If EntityManager IsNot Nothing Then
                ' When the form has a custom sub-entity manager, that entity's own
                ' field-descriptor columns are added on top of any default-layout columns above.
                Classes.CustomSubEntity.AddColumnsFromFieldDescriptors(HostFramework, Me.GridEx, EntityManager, False, False, rc)
            End If

            'add Contact columns
            If chkShowContactColumns.Checked Then
                If EntityManager IsNot Nothing Then
                    ' The only difference between the two contact calls is the fourth argument,
                    ' which is True when a custom sub-entity manager is present.
                    Contacts.AddColumnsFromFieldDescriptors(HostFramework, Me.GridEx, False, True, rc)
                Else
                    Contacts.AddColumnsFromFieldDescriptors(HostFramework, Me.GridEx, False, False, rc)
                End If
            End If

            'add company columns
            If chkShowCompanyColumns.Checked Then
                Companies.AddColumnsFromFieldDescriptors(HostFramework, Me.GridEx, False, rc)
            End If

            'add group columns
            If chkShowGroupColumns.Checked Then
                Groups.AddColumnsFromFieldDescriptors(HostFramework, Me.GridEx, False, rc)
            End If

            'add Opportunity columns
            If chkShowOpportunityColumns.Checked Then
                Opportunities.AddColumnsFromFieldDescriptors(HostFramework, Me.GridEx, False, rc)
            End If

            'add activity columns
            If chkShowActivittyColumns.Checked Then
                ' Activity columns come from the SQL table helper, which takes no caption flag.
                Activities.AddColumnsFromSQLTable(HostFramework, Me.GridEx, False)
            End If

            'add columns which reflect the "parent" table for attachments and custom tables
            Dim txtParentTableName As String = ""
            If chkShowParentTableColumns.Checked Then
                ' For an Activity host, parent columns come from the custom table named by the
                ' database-specific preference "<CurrentDatabase>.ActivityTracking.CustomTable",
                ' but only while the matching ".ActivityTracking.Switch" preference is "TRUE".
                If Me.HostTableName = ACTData.ACTTableName.Activity Then
                    'column is either the attachment table or the custom table
                    If Preferences.GetValue(HostFramework.CurrentDatabase & ".ActivityTracking.Switch") = "TRUE" Then
                        Dim lEntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex) = Classes.CustomSubEntity.GetEntityManager(HostFramework, Preferences.GetValue(HostFramework.CurrentDatabase & ".ActivityTracking.CustomTable"))
                        If lEntityManager IsNot Nothing Then
                            Classes.CustomSubEntity.AddColumnsFromFieldDescriptors(HostFramework, Me.GridEx, lEntityManager, False, False, rc)
                        End If
                    End If
                Else
                    'are we viewing an attachment?
                    If UiCboDisplayParent.SelectedIndex <> -1 Then
                        ' DirectCast throws if the selected item's Value is not a
                        ' CustomEntityDescriptor; the outer Catch then logs the error, and the
                        ' lists are filled with whatever was collected so far.
                        Dim lEntityDescriptor As Act.Framework.CustomEntities.CustomEntityDescriptor = DirectCast(UiCboDisplayParent.SelectedItem.Value, Act.Framework.CustomEntities.CustomEntityDescriptor)
                        ' The parent table name is kept so the field-chooser loop below can
                        ' recognise this table's columns by their DataMember prefix.
                        txtParentTableName = lEntityDescriptor.Name
                        Dim lEntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex) = Classes.CustomSubEntity.GetEntityManager(HostFramework, txtParentTableName)
                        If lEntityManager IsNot Nothing Then
                            Classes.CustomSubEntity.AddColumnsFromFieldDescriptors(HostFramework, Me.GridEx, lEntityManager, False, False, rc)
                        End If
                    End If
                End If
            Else
                'add the new extended fieldSET columns for the activities form
                If EntityName.ToUpper = "ACTIVITY" Then
                    ' With parent columns turned off, an ACTIVITY grid still gets the
                    ' TOOLKITEXTENDED_ACTV sub-entity columns, provided that entity manager can be
                    ' found.
                    Dim lEntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex) = _
                        Classes.CustomSubEntity.GetEntityManager(HostFramework, "TOOLKITEXTENDED_ACTV")
                    If lEntityManager IsNot Nothing Then
                        Classes.CustomSubEntity.AddColumnsFromFieldDescriptors( _
                            HostFramework, Me.GridEx, lEntityManager, False, False, rc)
                    End If
                End If
            End If

            'decide for each column whether it is offered in the field chooser
            Dim extendactvEntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex) = Classes.CustomSubEntity.GetEntityManager(HostFramework, "TOOLKITEXTENDED_ACTV")
            ' Columns are classified by the table prefix of their DataMember, written as "<TABLE>
            ' <Field>", and only the first matching branch applies. For example, if EntityName
            ' were "CONTACT", its own columns would hit the contact branch and follow
            ' chkShowContactColumns rather than reaching the primary-entity branch.
            For Each lCol As Janus.Windows.GridEX.GridEXColumn In GridEx.RootTable.Columns
                Dim sColumnKey As String

                If lCol.Key.ToUpper.Contains("NO USERS") Then
                    sColumnKey = ""
                End If

                If lCol.DataMember.ToString.ToUpper.StartsWith(EntityName.ToUpper & " ") = False Then
                    lCol.ShowInFieldChooser = lCol.Visible
                End If
                If lCol.DataMember.IndexOf(" ") <> -1 Then
                    If lCol.DataMember.Substring(0, lCol.DataMember.IndexOf(" ")).ToUpper & lCol.DataMember.Substring(lCol.DataMember.IndexOf(" ")).ToUpper = lCol.DataMember.ToUpper Then
                        ' Only the part before the first space is upper-cased, so "contact First
                        ' Name" becomes "CONTACT First Name" and the upper-case prefix tests below
                        ' match it.
                        lCol.DataMember = lCol.DataMember.Substring(0, lCol.DataMember.IndexOf(" ")).ToUpper & lCol.DataMember.Substring(lCol.DataMember.IndexOf(" "))
                    End If
                End If
                ' Each prefix test includes the trailing space, so "CONTACT " matches "CONTACT
                ' Phone" but not a table whose name merely starts with CONTACT.
                If lCol.DataMember.ToString.ToUpper.StartsWith("CONTACT ".ToString.ToUpper) = True Then
                    'if contact columns are shown add contact columns to fieldChooser
                    If chkShowContactColumns.Checked = True Then
                        lCol.ShowInFieldChooser = True
                    Else
                        ' With the box unchecked, a related-entity column is offered only while it
                        ' is visible, so a column already in the layout can still be moved out of
                        ' it.
                        lCol.ShowInFieldChooser = lCol.Visible
                    End If
                ElseIf lCol.DataMember.ToString.ToUpper.StartsWith("COMPANY ".ToString.ToUpper) = True Then
                    'if company columns are shown add company columns to fieldChooser
                    If chkShowCompanyColumns.Checked = True Then
                        lCol.ShowInFieldChooser = True
                    Else
                        lCol.ShowInFieldChooser = lCol.Visible
                    End If
                ElseIf lCol.DataMember.ToString.ToUpper.StartsWith("GROUP ".ToString.ToUpper) = True Then
                    'if group columns are shown add group columns to fieldChooser
                    If chkShowGroupColumns.Checked = True Then
                        lCol.ShowInFieldChooser = True
                    Else
                        lCol.ShowInFieldChooser = lCol.Visible
                    End If
                ElseIf lCol.DataMember.ToString.ToUpper.StartsWith("OPPORTUNITY ".ToString.ToUpper) = True Then
                    'if opportunity columns are shown add opportunity columns to fieldChooser
                    If chkShowOpportunityColumns.Checked = True Then
                        lCol.ShowInFieldChooser = True
                    Else
                        lCol.ShowInFieldChooser = lCol.Visible
                    End If
                ElseIf lCol.DataMember.ToString.ToUpper.StartsWith("PRODUCT_SERVICE ".ToString.ToUpper) = True Then
                    ' Product/service columns are offered whatever the checkboxes say.
                    lCol.ShowInFieldChooser = True
                ElseIf lCol.DataMember.ToString.ToUpper.StartsWith("ACTIVITY ".ToString.ToUpper) = True Then
                    'if activity columns are shown add activity columns to fieldChooser
                    If chkShowActivittyColumns.Checked = True Then
                        lCol.ShowInFieldChooser = True
                    Else
                        lCol.ShowInFieldChooser = lCol.Visible
                    End If
                ElseIf lCol.DataMember.ToString.ToUpper.StartsWith("SECONDARY_".ToString.ToUpper) = True Then
                    'this column is from a secondary contact/company so it can always be added
                    If lCol.Tag IsNot Nothing Then
                        lCol.ShowInFieldChooser = True
                    Else
                        lCol.ShowInFieldChooser = True
                    End If
                ElseIf lCol.DataMember.ToString.ToUpper.StartsWith(EntityName.ToUpper & " ") = True Then
                    'this is a field from the primary entity of this grid
                    If lCol.Tag IsNot Nothing Then
                        lCol.ShowInFieldChooser = True
                    Else
                        lCol.ShowInFieldChooser = True
                    End If
                ElseIf lCol.DataMember.ToString.ToUpper.StartsWith(Preferences.GetValue(HostFramework.CurrentDatabase & ".ActivityTracking.CustomTable").ToString.ToUpper & " ") Then
                    'add columns which reflect the "parent" table for attachments and custom tables
                    If chkShowParentTableColumns.Checked = True Then
                        ' The activity-tracking table name is re-read from preferences for each
                        ' column that reaches this test.
                        lCol.ShowInFieldChooser = True
                    Else
                        lCol.ShowInFieldChooser = lCol.Visible
                    End If
                ElseIf lCol.DataMember.ToString.ToUpper.StartsWith(txtParentTableName.ToUpper & " ") Then
                    'add columns which reflect the "parent" table for attachments and custom tables
                    If chkShowParentTableColumns.Checked = True Then
                        ' txtParentTableName was only set above when an attachment parent was
                        ' selected in UiCboDisplayParent.
                        lCol.ShowInFieldChooser = True
                    Else
                        lCol.ShowInFieldChooser = lCol.Visible
                    End If
                Else
                    'new Extended FieldSet columns (primary grid is activity.form)
                    If Me.HostTableName = ACTData.ACTTableName.Activity Then
                        ' On an Activity host with the extended entity present, every extended
                        ' column that reaches this branch is offered except the listed bookkeeping
                        ' fields, which are never offered. Both sides of the comparison are
                        ' upper-cased, so the match ignores case.
                        If extendactvEntityManager IsNot Nothing Then
                            Select Case lCol.DataMember.ToUpper
                                Case "TOOLKITEXTENDED_ACTV ColorInList".ToUpper,
                                     "TOOLKITEXTENDED_ACTV PositionInList".ToUpper,
                                     "TOOLKITEXTENDED_ACTV ChildEntityID".ToUpper,
                                     "TOOLKITEXTENDED_ACTV ChildEntityName".ToUpper,
                                     "TOOLKITEXTENDED_ACTV ParentEntityID".ToUpper,
                                     "TOOLKITEXTENDED_ACTV ParentEntityName".ToUpper,
                                     "TOOLKITEXTENDED_ACTV TOOLKITEXTENDED_ACTVID".ToUpper,
                                     "TOOLKITEXTENDED_ACTV PRIVATE".ToUpper
                                    lCol.ShowInFieldChooser = False
                                Case Else
                                    lCol.ShowInFieldChooser = True
                            End Select
                        Else
                            ' Without the extended entity manager, unmatched columns follow the
                            ' same rule as hidden related columns: offered only if currently
                            ' visible.
                            lCol.ShowInFieldChooser = lCol.Visible
                        End If
                    Else
                        lCol.ShowInFieldChooser = lCol.Visible
                    End If
                End If
            Next
            'want to display all the "visble" columns in the vblist
            For counter = 0 To Me.GridEx.RootTable.Columns.Count - 1
                Dim DisplayName As String, lColumn As Janus.Windows.GridEX.GridEXColumn, AddColumnCaption As Integer = 0
                ' GetColumnInPosition walks the columns in display order, so the visible list
                ' starts in the grid's current column order; the available list is sorted later
                ' anyway.
                lColumn = Me.GridEx.RootTable.Columns.GetColumnInPosition(counter)

                ' Columns not offered in the field chooser go into neither list, so
                ' SaveSelectedFields leaves their visibility and position unchanged.
                If lColumn.ShowInFieldChooser = True Then
                    If lColumn.Visible Then
                        DisplayName = lColumn.Caption
                        ' AddColumnCaption is the threshold for prefixing the table name: 1
                        ' normally and 0 on a SecondaryCompany host. On a Contact host with only
                        ' Company ticked, 1 > 1 is false and the caption stays "Phone"; with
                        ' Contact and Company ticked, 2 > 1 gives "COMPANY Phone". On a
                        ' SecondaryCompany host any one ticked box adds the prefix.
                        If HostTableName <> ACTData.ACTTableName.SecondaryCompany Then AddColumnCaption = 1 ' caption and name are the same thing for snc
                        If IIf(chkShowContactColumns.Checked, 1, 0) _
                            + IIf(chkShowCompanyColumns.Checked, 1, 0) _
                            + IIf(chkShowGroupColumns.Checked, 1, 0) _
                            + IIf(chkShowOpportunityColumns.Checked, 1, 0) _
                            + IIf(chkShowParentTableColumns.Checked, 1, 0) _
                            + IIf(chkShowActivittyColumns.Checked, 1, 0) _
                            > AddColumnCaption Then
                            Try
                                ' When DataMember has no space, IndexOf returns -1, Substring
                                ' throws ArgumentOutOfRangeException, and the catch falls back to
                                ' the whole DataMember.
                                DisplayName = lColumn.DataMember.Substring(0, lColumn.DataMember.IndexOf(" ")) & " " & DisplayName
                            Catch ex As Exception
                                'if the above fails display the datamember in the visible listbox
                                DisplayName = lColumn.DataMember
                            End Try
                        End If
                        ' The entry keeps the column object itself as Value, and
                        ' SaveSelectedFields later changes Visible and Position through it.
                        mVisibleFields.Add(New ObjectNamed(lColumn, DisplayName))
                    Else
                        'dont want the columns in the avail list that start with an error message as these
                        'columns will cause a stack overflow when dragged into the visible list
                        Dim lOkToAdd As Boolean = True
                        ' These tests run in sequence and a later match overrides an earlier one.
                        ' Parent-entity columns are listed only when the error log file exists,
                        ' while child-entity columns are never listed as available. The leading
                        ' space limits the match to the field part after the table prefix.
                        If lColumn.DataMember.ToUpper.Contains(" ParentEntityID".ToUpper) Then
                            lOkToAdd = IO.File.Exists(LogError.LogErrorFileName)
                        End If
                        If lColumn.DataMember.ToUpper.Contains(" ParentEntityName".ToUpper) Then
                            lOkToAdd = IO.File.Exists(LogError.LogErrorFileName)
                        End If
                        If lColumn.DataMember.ToUpper.Contains(" ChildEntityName".ToUpper) Then
                            lOkToAdd = False
                        End If
                        If lColumn.DataMember.ToUpper.Contains(" ChildEntityID".ToUpper) Then
                            lOkToAdd = False
                        End If
                        If lOkToAdd Then
                            DisplayName = lColumn.Caption
                            If HostTableName <> ACTData.ACTTableName.SecondaryCompany Then AddColumnCaption = 1 ' caption and name are the same thing for snc
                            If IIf(chkShowContactColumns.Checked, 1, 0) _
                                + IIf(chkShowCompanyColumns.Checked, 1, 0) _
                                + IIf(chkShowGroupColumns.Checked, 1, 0) _
                                + IIf(chkShowOpportunityColumns.Checked, 1, 0) _
                                + IIf(chkShowParentTableColumns.Checked, 1, 0) _
                                + IIf(chkShowActivittyColumns.Checked, 1, 0) _
                                > AddColumnCaption Then
                                Try
                                    DisplayName = lColumn.DataMember.Substring(0, lColumn.DataMember.IndexOf(" ")) & " " & DisplayName
                                Catch ex As Exception
                                    'if the above fails display the datamember in the visible listbox
                                    DisplayName = lColumn.DataMember
                                End Try
                            End If
                            ' Hidden columns that pass the filter get the same display-name rule
                            ' as visible ones and land in the available list.
                            mAvailableFields.Add(New ObjectNamed(lColumn, DisplayName))
                        End If
                    End If
                End If
            Next
        Catch ex As Exception
            ' After logging, execution still falls through to fill both list boxes, so a partial
            ' result is shown rather than stale lists.
            LogError.Write(ex, "frmSelectColumnsSQL:PopulateLists")
        End Try

        ' The available list is filled before the visible one. FillVisibleList calls
        ' DisplayWarning itself, so DisplayWarning runs twice per population.
        FillAvailableList()
        FillVisibleList()
        DisplayWarning()
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    ''' <summary>
    ''' Collect the distinct column prefixes of the visible fields
    ''' </summary>
    Private Sub DisplayWarning()
        Try
            ' Collects the distinct table prefixes (the text before the first space) of the
            ' visible columns' DataMembers; DataMembers without a space are skipped, and
            ' ArrayList.Contains compares the prefixes case-sensitively.
            Dim mAlreadySeen As New ArrayList
            For Each lObjectNamed As ObjectNamed In mVisibleFields
                If lObjectNamed.Value.DataMember.ToUpper.IndexOf(" ") > -1 Then
                    Dim newColumn As String = lObjectNamed.Value.DataMember.Substring(0, lObjectNamed.Value.DataMember.ToUpper.IndexOf(" "))
                    If mAlreadySeen.Contains(newColumn) = False Then
                        mAlreadySeen.Add(newColumn)
                    End If
                End If
            Next
        Catch ex As Exception
            LogError.Write(ex, "frmSelectColumnsSQL:DisplayWarning")
        End Try
    End Sub

    ''' <summary>
    ''' Fill available columns listbox
    ''' </summary>
    Private Sub FillAvailableList()
        Try
            ' The DataSource is cleared before the list is sorted and bound again, so the list box
            ' picks up the new contents even though the same list object is reassigned.
            lbAvail.DataSource = Nothing
            ' Sorting uses invariant-culture CompareInfo with StringSort, so the order of
            ' available columns does not depend on the user's locale.
            Dim mObjectNameSort As New Gallanex.Common.Classes.Objects.ObjectNameSort(Globalization.CultureInfo.InvariantCulture.CompareInfo, Globalization.CompareOptions.StringSort)
            mAvailableFields.Sort(mObjectNameSort)
            lbAvail.DataSource = mAvailableFields
            lbAvail.DisplayMember = "Text"
            ' Add is only enabled while there is something left to add.
            If mAvailableFields.Count > 0 Then
                uiBtnAdd.Enabled = True
            Else
                uiBtnAdd.Enabled = False
            End If
        Catch ex As Exception
            LogError.Write(ex, "frmSelectColumnsSQL:FillAvailableList")
        End Try
    End Sub

    ''' <summary>
    ''' Fill visible columns listbox
    ''' </summary>
    Private Sub FillVisibleList()
        Try
            ' The visible list is deliberately left unsorted: its order is user-controlled and
            ' becomes the column positions on save.
            lbVisible.DataSource = Nothing
            If mVisibleFields IsNot Nothing Then
                lbVisible.DataSource = mVisibleFields
                lbVisible.DisplayMember = "Text"
            End If
            ' If mVisibleFields were Nothing, Count would throw, and the Catch below would log the
            ' error and leave the remove button unchanged.
            If mVisibleFields.Count > 0 Then
                uiBtnRemove.Enabled = True
            Else
                uiBtnRemove.Enabled = False
            End If
            DisplayWarning()
        Catch ex As Exception
            LogError.Write(ex, "frmSelectColumnsSQL:FillVisibleList")
        End Try
    End Sub

    ''' <summary>
    ''' Save the selected fields from the sub entity entry menu
    ''' </summary>
    Private Sub SaveSelectedFields()
        Dim ObjNamed As ObjectNamed, ColumnCounter As Integer
        Dim lLayoutName As String, lLayoutFolder As String
        Try

            ' Every available column is hidden first, then every visible column is shown, so each
            ' listed column ends up with exactly one state.
            If mAvailableFields IsNot Nothing Then
                For Each obj As ObjectNamed In mAvailableFields
                    Try
                        CType(obj.Value, Janus.Windows.GridEX.GridEXColumn).Visible = False
                    Catch ex As Exception
                        LogError.Write(ex, "mAvailableFields")
                    End Try
                Next
            End If
            If mVisibleFields IsNot Nothing Then
                ColumnCounter = 0
                For Each ObjNamed In mVisibleFields
                    Try
                        CType(ObjNamed.Value, Janus.Windows.GridEX.GridEXColumn).Visible = True
                        ' Positions follow list order: a visible list of [Name, Phone, City] gives
                        ' positions 0, 1 and 2.
                        CType(ObjNamed.Value, Janus.Windows.GridEX.GridEXColumn).Position = ColumnCounter
                        ' The counter only advances after a successful cast, so a failing entry is
                        ' skipped without leaving a gap in the positions.
                        ColumnCounter += 1
                    Catch ex As Exception
                    End Try
                Next
            End If

            'need to get the layout name , then the folder 
            lLayoutName = String.Empty

            ' The layout file key depends on the view mode. ActivityView and any unlisted mode use
            ' the "ListView" layout, and a GroupView with an unlisted tab mode uses "GroupsView".
            Select Case EntityViewMode
                Case Utilities.GallanexEnumorators.EntityViewMode.GroupView
                    Select Case EntityTabMode
                        Case Utilities.GallanexEnumorators.EntityTabMode.Company
                            lLayoutName = Preferences.CurrentGridExLayoutFileName(EntityName, "CompanyView")
                        Case Utilities.GallanexEnumorators.EntityTabMode.Contact
                            lLayoutName = Preferences.CurrentGridExLayoutFileName(EntityName, "ContactView")
                        Case Utilities.GallanexEnumorators.EntityTabMode.Group
                            lLayoutName = Preferences.CurrentGridExLayoutFileName(EntityName, "GroupsView")
                        Case Utilities.GallanexEnumorators.EntityTabMode.Opportunity
                            lLayoutName = Preferences.CurrentGridExLayoutFileName(EntityName, "OpportunitiesView")
                        Case Else
                            lLayoutName = Preferences.CurrentGridExLayoutFileName(EntityName, "GroupsView")
                    End Select
                Case Utilities.GallanexEnumorators.EntityViewMode.SubComponentList
                    lLayoutName = Preferences.CurrentGridExLayoutFileName(EntityName, "Component")
                Case Utilities.GallanexEnumorators.EntityViewMode.ListView
                    lLayoutName = Preferences.CurrentGridExLayoutFileName(EntityName, "ListView")
                Case Utilities.GallanexEnumorators.EntityViewMode.ActivityView
                    lLayoutName = Preferences.CurrentGridExLayoutFileName(EntityName, "ListView")
                Case Else
                    lLayoutName = Preferences.CurrentGridExLayoutFileName(EntityName, "ListView")
            End Select

            'do we need to use the shared layout folder
            lLayoutFolder = String.Empty
            ' Shared preferences store one layout folder for all entities; otherwise the local
            ' folder is per EntityName.
            If Preferences.SharedPreferences Then
                lLayoutFolder = PreferencesEntity.PreferenceFolderShared
            Else
                lLayoutFolder = Preferences.PreferenceFolderLocal(EntityName)
            End If

            'identify if the actitity is cleared - need for an event listener which removes the activity if user clears it.
            If HostTableName = ACTData.ACTTableName.Activity Then
                ' This runs after the visibility loop, so on an Activity host the "ACTIVITY
                ' IsCleared" column is created if needed and forced visible in the saved layout,
                ' even if the user moved it to the available list.
                If Me.GridEx.RootTable.Columns("ACTIVITY IsCleared") Is Nothing Then
                    GridExFunctions.GridExColumnCreate(Me.GridEx, 0, "ACTIVITY", "IsCleared", "IsCleared", "Cleared", True)
                End If
                Me.GridEx.RootTable.Columns("ACTIVITY IsCleared").Visible = True
            End If

            'Call the sub in GridEX and save the new layout - check to see if the layout already has '.layout' attached
            GridExFunctions.GridExSaveLayouts(lLayoutFolder & lLayoutName + IIf(lLayoutName.ToUpper.Contains(".LAYOUT"), "", ".layout"), Me.GridEx, Me.ApplicationMode)

        Catch ex As Exception
            LogError.Write(ex, "frmSelectColumnsSQL:SaveSelectedFields")
        End Try
    End Sub

    ''' <summary>
    ''' Keeps the move-up, move-down and edit buttons in line with the current selection in the
    ''' visible list.
    ''' </summary>
    Private Sub lbVisible_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles lbVisible.SelectedIndexChanged
        Try
            ' if selected item index is 0 ( ie cant move item up if it is at the top of the list
            uiBtnMoveUp.Enabled = (lbVisible.SelectedIndex > 0)
            ' if item is at bottom of list cannot move it down.
            If lbVisible.DataSource IsNot Nothing Then
                ' With three items, selecting index 2 gives 3 < 3, which is false, so Move Down is
                ' disabled on the last row.
                uiBtnMoveDown.Enabled = (CInt(lbVisible.SelectedIndex + 1) < lbVisible.DataSource.count)
            End If
            If lbVisible.SelectedIndex <> -1 Then
                Dim mObjectNamed As ObjectNamed = CType(lbVisible.SelectedItem, ObjectNamed)
                uiBtnEditColumn.Enabled = True
            Else
                uiBtnEditColumn.Enabled = False
            End If

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Enter in the available list acts like the Add button; marking the key handled stops the list
    ''' box from processing it further.
    ''' </summary>
    Private Sub lbAvail_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles lbAvail.KeyPress
        If e.KeyChar = ControlChars.Cr Then
            uiBtnAdd_Click(Nothing, System.EventArgs.Empty)
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Double-clicking an available entry runs the Add handler with a null sender.
    ''' </summary>
    Private Sub lbAvail_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles lbAvail.DoubleClick
        uiBtnAdd_Click(Nothing, System.EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Double-clicking a visible entry runs uiBtnRemove_Click with a null sender.
    ''' </summary>
    Private Sub lbVisible_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles lbVisible.DoubleClick
        uiBtnRemove_Click(Nothing, System.EventArgs.Empty)
    End Sub


    ''' <summary>
    ''' Add a field to the layout (visable listBox)
    ''' </summary>
    Private Sub uiBtnAdd_Click(ByVal sender As Object, ByVal e As EventArgs) Handles uiBtnAdd.Click
        Dim counter As Integer
        Dim ObjNamed As ObjectNamed
        Try
            'move the selected available field to the visible list and keep the selection position
            If lbAvail.SelectedIndex <> -1 Then
                ' The old index is kept so the entry that slides into its place is selected next,
                ' making repeated adds walk down the list.
                counter = lbAvail.SelectedIndex
                ObjNamed = CType(lbAvail.SelectedItem, ObjectNamed)
                mAvailableFields.Remove(ObjNamed)
                ' The moved entry is appended to the end of the visible list, so a newly added
                ' column is placed last in the layout.
                mVisibleFields.Add(ObjNamed)
                ' Rebinding the available list also re-sorts it; the visible list keeps its
                ' insertion order.
                FillVisibleList()
                FillAvailableList()
                ' Selects the entry just appended to the visible list.
                lbVisible.SelectedIndex = lbVisible.DataSource.count - 1
                If counter < mAvailableFields.Count Then
                    lbAvail.SelectedIndex = counter
                Else
                    ' When the last entry was taken, the new last one is selected instead: with
                    ' five entries and index 4 chosen, four remain and index 3 is selected. If the
                    ' list is now empty, Count - 1 is -1, which clears the selection.
                    lbAvail.SelectedIndex = mAvailableFields.Count - 1
                End If
                ' Save is only enabled once the layout has actually changed through an add.
                uiBtnSave.Enabled = True
            End If

            ' Focus moves to this label whether or not an entry was moved.
            lblInvisibletotargetfocus.Focus()
        Catch ex As Exception
            LogError.Write(ex, "frmSelectColumnsSQL:uiBtnAdd_Click")
        End Try
    End Sub

End Class
