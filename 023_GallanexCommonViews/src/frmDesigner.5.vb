' Builds and saves the column selection for a grid column designer. PopulateListsSQL adds columns
' to the grid for the current entity and for each related table whose checkbox is ticked. It then
' decides which columns the field chooser may offer and splits those columns by their Visible flag
' into mVisibleFields and mAvailableFields, which FillVisibleList and FillAvailableList bind to
' the two list boxes. DisplayWarning inspects mVisibleFields to flag selections that span many
' tables, and SaveSelectedFields writes both lists back to the grid columns' Visible and Position
' before saving the grid layout to a file. The list box handlers route Enter and double-click to
' the add and remove buttons and enable the move and edit buttons for the current selection.
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.GridEx

Partial Public Class frmDesigner
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex

#Region "Private"

#End Region

#Region "Public Properties"

    ''' <summary>
    ''' Rebuilds both field lists from the grid's columns. Call it again whenever the entity, the
    ''' host table or any of the Show...Columns checkboxes change, since the lists only reflect the
    ''' state at the time of the call.
    ''' </summary>
    Public Sub PopulateListsSQL()
        Try
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            Dim bShowDefaultColumnCaptionsOnly As Boolean
            bShowDefaultColumnCaptionsOnly = True
            ' Custom captions are used only when the preference value is exactly the string TRUE;
            ' any other value keeps the default captions.
            If preferences.GetValue("CanUsersCustomizeColumnCaptions") = "TRUE" Then bShowDefaultColumnCaptionsOnly = False

            Me.lblSpeedWarning.Visible = False

            ' Both lists are emptied first so that repeated calls do not pile up duplicate
            ' entries.
            mAvailableFields.Clear()
            mVisibleFields.Clear()

            ' Entity names are compared upper-cased, so the match ignores case. The names tested
            ' are distinct, so at most one of these default-layout blocks runs per call.
            If EntityName.ToUpper = "SECONDARY_CONTACT" Then
                Gallanex.Common.Classes.Contacts.AddColumnsForDefaultLayoutSecondary(HostFramework, GridEx, True)
            End If

            If EntityName.ToUpper = "NOTE" Then
                Gallanex.Common.Classes.Notes.AddColumnsForDefaultLayout(HostFramework, GridEx, True)
            End If

            If EntityName.ToUpper = "HISTORY" Then
                Gallanex.Common.Classes.Histories.AddColumnsForDefaultLayout(HostFramework, GridEx, False)
            End If

            If EntityName.ToUpper = "DOCUMENT" Then
                Gallanex.Common.Classes.Documents.AddColumnsForDefaultLayout(HostFramework, GridEx, False)
            End If

            If EntityName.ToUpper = "PRODUCT_SERVICE" Then
                Gallanex.Common.Classes.Products.AddColumnsForDefaultLayout(HostFramework, Me.GridEx, False)
                Gallanex.Common.Classes.Products.AddColumnsFromFieldDescriptors(HostFramework, Me.GridEx, False, False, bShowDefaultColumnCaptionsOnly)
            End If

            ' When the form has a sub-entity manager, the columns described by its field
            ' descriptors are added too, with the same caption rule.
            If Not EntityManager Is Nothing Then
                Classes.CustomSubEntity.AddColumnsFromFieldDescriptors(HostFramework, Me.GridEx, EntityManager, False, False, bShowDefaultColumnCaptionsOnly)
            End If

            ' Contact columns pass True as the fourth argument when a sub-entity manager exists
            ' and False otherwise. The other related-table blocks pass fixed flags whatever the
            ' entity.
            If chkShowContactColumns.Checked Then
                If Not EntityManager Is Nothing Then
                    Classes.Contacts.AddColumnsFromFieldDescriptors(HostFramework, Me.GridEx, False, True, bShowDefaultColumnCaptionsOnly)
                Else
                    Classes.Contacts.AddColumnsFromFieldDescriptors(HostFramework, Me.GridEx, False, False, bShowDefaultColumnCaptionsOnly)
                End If
            End If

            If chkShowCompanyColumns.Checked Then
                Classes.Companies.AddColumnsFromFieldDescriptors(HostFramework, Me.GridEx, False, bShowDefaultColumnCaptionsOnly)
            End If

            If chkShowGroupColumns.Checked Then
                Classes.Groups.AddColumnsFromFieldDescriptors(HostFramework, Me.GridEx, False, bShowDefaultColumnCaptionsOnly)
            End If

            If chkShowOpportunityColumns.Checked Then
                Classes.Opportunities.AddColumnsFromFieldDescriptors(HostFramework, Me.GridEx, False, bShowDefaultColumnCaptionsOnly)
            End If

            If chkShowActivittyColumns.Checked Then
                Classes.Activities.AddColumnsFromSQLTable(HostFramework, Me.GridEx, False)
            End If

            ' mParentTable stays empty unless a parent is picked in the combo, and the field
            ' chooser loop below uses it as a prefix test.
            Dim mParentTable As String


            mParentTable = ""

            If chkShowParentTableColumns.Checked Then
                ' On the contact view the user does not pick the parent table. It is the table
                ' named in the per-database ActivityTracking.CustomTable preference, and it is
                ' used only when the ActivityTracking.Switch preference is TRUE. Other hosts use
                ' the descriptor selected in UiCboDisplayParent.
                If HostTableName = Classes.ACTData.ACTTableName.ContactView Then
                    If preferences.GetValue(HostFramework.CurrentDatabase + ".ActivityTracking.Switch") = "TRUE" Then
                        Dim mEntityManagerParent As Act.Framework.CustomEntities.CustomSubEntityManager(Of Gallanex.Common.Classes.CustomSubEntityGallanex)
                        mEntityManagerParent = Classes.CustomSubEntity.GetEntityManager(HostFramework, preferences.GetValue(HostFramework.CurrentDatabase + ".ActivityTracking.CustomTable"))
                        If Not mEntityManagerParent Is Nothing Then
                            Classes.CustomSubEntity.AddColumnsFromFieldDescriptors(HostFramework, Me.GridEx, mEntityManagerParent, False, False, bShowDefaultColumnCaptionsOnly)
                        End If
                    End If
                Else
                    ' SelectedIndex -1 means nothing is chosen, so no parent columns are added.
                    ' The selected item's Value holds a CustomEntityDescriptor, and its Name both
                    ' locates the manager and becomes the prefix tested later.
                    If Not UiCboDisplayParent.SelectedIndex = -1 Then
                        mParentTable = CType(CType(UiCboDisplayParent.SelectedItem.Value, Act.Framework.CustomEntities.CustomEntityDescriptor).Name, String)
                        Dim mEntityManagerParent As Act.Framework.CustomEntities.CustomSubEntityManager(Of Gallanex.Common.Classes.CustomSubEntityGallanex)
                        mEntityManagerParent = Classes.CustomSubEntity.GetEntityManager(HostFramework, mParentTable)
                        If Not mEntityManagerParent Is Nothing Then
                            Classes.CustomSubEntity.AddColumnsFromFieldDescriptors(HostFramework, Me.GridEx, mEntityManagerParent, False, False, bShowDefaultColumnCaptionsOnly)
                        End If
                    End If
                End If
            Else
                ' With the parent checkbox cleared, an ACTIVITY entity still receives the
                ' TOOLKITEXTENDED_ACTV columns, so those fields stay available.
                If EntityName.ToUpper = "ACTIVITY" Then
                    Dim mEntityManagerParent As Act.Framework.CustomEntities.CustomSubEntityManager(Of Gallanex.Common.Classes.CustomSubEntityGallanex)
                    mEntityManagerParent = Classes.CustomSubEntity.GetEntityManager(HostFramework, "TOOLKITEXTENDED_ACTV")
                    If Not mEntityManagerParent Is Nothing Then
                        Classes.CustomSubEntity.AddColumnsFromFieldDescriptors(HostFramework, Me.GridEx, mEntityManagerParent, False, False, bShowDefaultColumnCaptionsOnly)
                    End If
                End If
            End If

            Dim mEntityManagerExtended As Act.Framework.CustomEntities.CustomSubEntityManager(Of Gallanex.Common.Classes.CustomSubEntityGallanex)

            ' Looked up once here. The loop below only tests it for Nothing, to decide how
            ' unprefixed columns on the contact view are handled.
            mEntityManagerExtended = Classes.CustomSubEntity.GetEntityManager(HostFramework, "TOOLKITEXTENDED_ACTV")

            ' Sets ShowInFieldChooser for every grid column from its DataMember prefix, which is
            ' the text before the first space. The branches are tested in order and the first
            ' matching prefix wins. A column of an unticked related table stays listed only while
            ' it is visible, so columns already shown can still be removed.
            For Each mColumn As Janus.Windows.GridEX.GridEXColumn In GridEx.RootTable.Columns
                If Not mColumn.DataMember.ToString.ToUpper.StartsWith(EntityName.ToUpper + " ") Then
                    mColumn.ShowInFieldChooser = mColumn.Visible
                End If
                ' Upper-cases the prefix and leaves the field part as it was. For example, contact
                ' First Name becomes CONTACT First Name, and that upper-cased prefix is what later
                ' appears in list captions. A DataMember without a space is left alone.
                If Not mColumn.DataMember.IndexOf(" ") = -1 Then
                    If mColumn.DataMember.Substring(0, mColumn.DataMember.IndexOf(" ")).ToUpper + mColumn.DataMember.Substring(mColumn.DataMember.IndexOf(" ")).ToUpper = mColumn.DataMember.ToUpper Then
                        mColumn.DataMember = mColumn.DataMember.Substring(0, mColumn.DataMember.IndexOf(" ")).ToUpper + mColumn.DataMember.Substring(mColumn.DataMember.IndexOf(" "))
                    End If
                End If
                If mColumn.DataMember.ToString.ToUpper.StartsWith("CONTACT ".ToString.ToUpper) Then
                    If chkShowContactColumns.Checked Then
                        mColumn.ShowInFieldChooser = True
                    Else
                        mColumn.ShowInFieldChooser = mColumn.Visible
                    End If
                ElseIf mColumn.DataMember.ToString.ToUpper.StartsWith("COMPANY ".ToString.ToUpper) Then
                    If chkShowCompanyColumns.Checked Then
                        mColumn.ShowInFieldChooser = True
                    Else
                        mColumn.ShowInFieldChooser = mColumn.Visible
                    End If

                ElseIf mColumn.DataMember.ToString.ToUpper.StartsWith("GROUP ".ToString.ToUpper) Then
                    If chkShowGroupColumns.Checked Then
                        mColumn.ShowInFieldChooser = True
                    Else
                        mColumn.ShowInFieldChooser = mColumn.Visible
                    End If
                ElseIf mColumn.DataMember.ToString.ToUpper.StartsWith("OPPORTUNITY ".ToString.ToUpper) Then
                    If chkShowOpportunityColumns.Checked Then
                        mColumn.ShowInFieldChooser = True
                    Else
                        mColumn.ShowInFieldChooser = mColumn.Visible
                    End If

                ElseIf mColumn.DataMember.ToString.ToUpper.StartsWith("PRODUCT_SERVICE ".ToString.ToUpper) Then
                    ' Product and service columns are always offered, whatever their visibility.
                    mColumn.ShowInFieldChooser = True
                ElseIf mColumn.DataMember.ToString.ToUpper.StartsWith("ACTIVITY ".ToString.ToUpper) Then
                    If chkShowActivittyColumns.Checked Then
                        mColumn.ShowInFieldChooser = True
                    Else
                        mColumn.ShowInFieldChooser = mColumn.Visible
                    End If
                ElseIf mColumn.DataMember.ToString.ToUpper.StartsWith("SECONDARY_".ToString.ToUpper) Then
                    If Not mColumn.Tag Is Nothing Then
                        mColumn.ShowInFieldChooser = True
                    Else
                        mColumn.ShowInFieldChooser = True
                    End If
                ElseIf mColumn.DataMember.ToString.ToUpper.StartsWith(EntityName.ToUpper + " ") Then
                    If Not mColumn.Tag Is Nothing Then
                        mColumn.ShowInFieldChooser = True
                    Else
                        mColumn.ShowInFieldChooser = True
                    End If
                ElseIf mColumn.DataMember.ToString.ToUpper.StartsWith(preferences.GetValue(HostFramework.CurrentDatabase + ".ActivityTracking.CustomTable").ToString.ToUpper + " ") Then
                    If chkShowParentTableColumns.Checked Then
                        mColumn.ShowInFieldChooser = True
                    Else
                        mColumn.ShowInFieldChooser = mColumn.Visible
                    End If
                ElseIf mColumn.DataMember.ToString.ToUpper.StartsWith(mParentTable.ToUpper + " ") Then
                    If chkShowParentTableColumns.Checked Then
                        mColumn.ShowInFieldChooser = True
                    Else
                        mColumn.ShowInFieldChooser = mColumn.Visible
                    End If
                Else

                    ' Handles columns with no recognised prefix. On the contact view with
                    ' TOOLKITEXTENDED_ACTV present, the listed columns of that table (IDs, entity
                    ' names, list colour and position, PRIVATE) are kept out of the chooser and
                    ' everything else is offered. Elsewhere these columns are offered only when
                    ' visible.
                    If HostTableName = Classes.ACTData.ACTTableName.ContactView Then
                        If Not mEntityManagerExtended Is Nothing Then
                            Select Case mColumn.DataMember.ToUpper
                                Case "TOOLKITEXTENDED_ACTV ColorInList".ToUpper,
                                   "TOOLKITEXTENDED_ACTV PositionInList".ToUpper,
                                   "TOOLKITEXTENDED_ACTV ChildEntityID".ToUpper,
                                   "TOOLKITEXTENDED_ACTV ChildEntityName".ToUpper,
                                   "TOOLKITEXTENDED_ACTV ParentEntityID".ToUpper,
                                   "TOOLKITEXTENDED_ACTV ParentEntityName".ToUpper,
                                   "TOOLKITEXTENDED_ACTV TOOLKITEXTENDED_ACTVID".ToUpper
                                    mColumn.ShowInFieldChooser = False
                                Case "TOOLKITEXTENDED_ACTV PRIVATE".ToUpper
                                    mColumn.ShowInFieldChooser = False
                                Case Else
                                    mColumn.ShowInFieldChooser = True
                            End Select
                        Else 'case for no depth parents
                            mColumn.ShowInFieldChooser = mColumn.Visible
                        End If
                    Else
                        mColumn.ShowInFieldChooser = mColumn.Visible
                    End If

                End If

            Next

            Dim mCurrentIndex As Integer
            ' Walks columns by display position rather than collection order, so mVisibleFields
            ' comes out in the grid's current left-to-right order. SaveSelectedFields later turns
            ' that order back into Position values. Columns barred from the field chooser are not
            ' listed at all.
            For mCurrentIndex = 0 To GridEx.RootTable.Columns.Count - 1
                Dim mVisibleColName As String
                Dim mVisibleCol As Janus.Windows.GridEX.GridEXColumn
                mVisibleCol = GridEx.RootTable.Columns.GetColumnInPosition(mCurrentIndex)
                If mVisibleCol.ShowInFieldChooser Then
                    If mVisibleCol.Visible Then
                        mVisibleColName = mVisibleCol.Caption
                        ' i is how many related-table checkboxes may be ticked before captions
                        ' need a table prefix: 0 when HostTableName is 10, otherwise 1. For
                        ' example, with another host table and Contact and Company ticked, the
                        ' count 2 exceeds 1, so captions get prefixed.
                        Dim i As Integer = 0
                        If HostTableName <> 10 Then
                            i = 1
                        End If
                        If IIf(chkShowContactColumns.Checked, 1, 0) +
                        IIf(chkShowCompanyColumns.Checked, 1, 0) +
                        IIf(chkShowGroupColumns.Checked, 1, 0) +
                        IIf(chkShowOpportunityColumns.Checked, 1, 0) +
                        IIf(chkShowParentTableColumns.Checked, 1, 0) +
                         IIf(chkShowActivittyColumns.Checked, 1, 0) > i Then
                            Try
                                ' The prefix is the DataMember text before the first space, so
                                ' DataMember CONTACT Phone with caption Business Phone gives
                                ' CONTACT Business Phone. With no space, IndexOf returns -1,
                                ' Substring throws, and the catch falls back to the raw
                                ' DataMember.
                                mVisibleColName = mVisibleCol.DataMember.Substring(0, mVisibleCol.DataMember.IndexOf(" "
                               )) + " " + mVisibleColName
                            Catch ex As Exception
                                mVisibleColName = mVisibleCol.DataMember
                            End Try
                        End If

                        mVisibleFields.Add(New Utilities.Objects.ObjectNamed(mVisibleCol, mVisibleColName))
                    Else
                        ' Hidden columns go to the available list unless filtered here.
                        ' ParentEntityID and ParentEntityName are listed only when the file at
                        ' LogError.LogErrorFileName exists, while ChildEntityName and
                        ' ChildEntityID are never listed. Contains matches these names after any
                        ' prefix, so columns with these names from every table are affected.
                        Dim bHideThis As Boolean = True
                        If mVisibleCol.DataMember.ToUpper.Contains(" ParentEntityID".ToUpper) Then
                            bHideThis = IO.File.Exists(LogError.LogErrorFileName)
                        End If
                        If mVisibleCol.DataMember.ToUpper.Contains(" ParentEntityName".ToUpper) Then
                            bHideThis = IO.File.Exists(LogError.LogErrorFileName)
                        End If
                        If mVisibleCol.DataMember.ToUpper.Contains(" ChildEntityName".ToUpper) Then
                            bHideThis = False
                        End If
                        If mVisibleCol.DataMember.ToUpper.Contains(" ChildEntityID".ToUpper) Then
                            bHideThis = False
                        End If
                        If bHideThis Then
                            Dim mInvisibleColName As String
                            mInvisibleColName = mVisibleCol.Caption
                            ' Uses the same prefix rule as the visible branch, so entries in both
                            ' lists read alike.
                            Dim i As Integer = 0
                            If HostTableName <> 10 Then
                                i = 1
                            End If
                            If IIf(chkShowContactColumns.Checked, 1, 0) +
                                   IIf(chkShowCompanyColumns.Checked, 1, 0) +
                                   IIf(chkShowGroupColumns.Checked, 1, 0) +
                                   IIf(chkShowOpportunityColumns.Checked, 1, 0) +
                                   IIf(chkShowParentTableColumns.Checked, 1, 0) +
                               IIf(chkShowActivittyColumns.Checked, 1, 0) > i Then
                                Try
                                    mInvisibleColName = mVisibleCol.DataMember.Substring(0, mVisibleCol.DataMember.
                             IndexOf(" ")) + " " + mInvisibleColName
                                Catch ex As Exception
                                    mInvisibleColName = mVisibleCol.DataMember
                                End Try
                            End If
                            mAvailableFields.Add(New Utilities.Objects.ObjectNamed(mVisibleCol, mInvisibleColName))
                        End If
                    End If
                End If
            Next

        Catch ex As Exception
            LogError.Write(ex, "frmSelectColumnsSQL:PopulateLists")
        End Try
        ' These calls sit after the Try, so the list boxes are rebound even if column building
        ' failed partway. The cursor is reset last for the same reason.
        FillAvailableList()
        FillVisibleList()
        DisplayWarning()
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

    End Sub

    ''' <summary>
    ''' Counts the distinct table prefixes among the chosen columns and shows lblSpeedWarning when
    ''' more than two are involved. For example, CONTACT, COMPANY and GROUP columns together give
    ''' three and show it, while any number of CONTACT and COMPANY columns do not. Columns whose
    ''' DataMember has no space are not counted.
    ''' </summary>
    Private Sub DisplayWarning()
        Try
            Dim mFieldsList As New ArrayList
            For Each mfield As Utilities.Objects.ObjectNamed In mVisibleFields
                If mfield.Value.DataMember.ToUpper.IndexOf(" ") > -1 Then
                    Dim mEntityName As String
                    mEntityName = CStr(mfield.Value.DataMember.Substring(0, mfield.Value.DataMember.ToUpper.
                    IndexOf(" ")))
                    If Not mFieldsList.Contains(mEntityName) Then
                        mFieldsList.Add(mEntityName)
                    End If
                End If
            Next

            If mFieldsList.Count > 2 Then
                lblSpeedWarning.Visible = True
            Else
                lblSpeedWarning.Visible = False
            End If
        Catch ex As Exception
            LogError.Write(ex, "frmSelectColumnsSQL:DisplayWarning")
        End Try

    End Sub

#End Region

#Region "SQL Related"

    ''' <summary>
    ''' Unbinds first so the list box picks up the re-sorted list when it is rebound. Sorting uses
    ''' invariant-culture comparison with StringSort, so the order does not change with the user's
    ''' locale. Add is enabled only when something is available.
    ''' </summary>
    Private Sub FillAvailableList()
        Try
            lbAvail.DataSource = Nothing
            Dim oCompare As Classes.Objects.ObjectNameSort
            oCompare = New Classes.Objects.ObjectNameSort(System.Globalization.CultureInfo.InvariantCulture.
            CompareInfo, System.Globalization.CompareOptions.StringSort)
            mAvailableFields.Sort(oCompare)
            lbAvail.DataSource = mAvailableFields
            lbAvail.DisplayMember = "Text"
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
    ''' Visible fields are not sorted, because their order is the column order the user builds and
    ''' is saved as Position. Remove is enabled only when the list is non-empty. The speed warning
    ''' is refreshed on every rebind, so any caller that rebinds also refreshes it.
    ''' </summary>
    Private Sub FillVisibleList()
        Try
            lbVisible.DataSource = Nothing
            If Not mVisibleFields Is Nothing Then
                lbVisible.DataSource = mVisibleFields
                lbVisible.DisplayMember = "Text"
            End If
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
    ''' Applies the user's choice to the grid and persists it. Available fields are hidden, visible
    ''' fields are shown and numbered in list order, and the layout is then saved to a file chosen
    ''' by view mode and tab mode. It reads only mAvailableFields and mVisibleFields, so they must
    ''' be populated first.
    ''' </summary>
    Private Sub SaveSelectedFields()
        Try
            Dim mfield As Utilities.Objects.ObjectNamed
            If Not mAvailableFields Is Nothing Then
                For Each mfield In mAvailableFields
                    Try
                        CType(mfield.Value, Janus.Windows.GridEX.GridEXColumn).Visible = False
                    Catch ex As Exception
                        LogError.Write(ex, "mAvailableFields")
                    End Try
                Next
            End If


            If Not mVisibleFields Is Nothing Then
                Dim i As Integer = 0
                ' i advances only after both assignments succeed, so a column that throws is
                ' skipped and the remaining positions stay consecutive from 0.
                For Each mfield In mVisibleFields
                    Try
                        CType(mfield.Value, Janus.Windows.GridEX.GridEXColumn).Visible = True
                        CType(mfield.Value, Janus.Windows.GridEX.GridEXColumn).Position = i
                        i += 1
                    Catch ex As Exception
                    End Try
                Next
            End If


            Dim msFileName As String
            msFileName = String.Empty

            ' Picks the layout name. Company view varies with the tab, and unknown tabs fall back
            ' to GroupsView. Component has its own name, and every other mode uses ListView.
            Select Case EntityViewMode
                Case Gallanex.Common.Utilities.GallanexEnumorators.
            EntityViewMode.CompanyView

                    Select Case EntityTabMode
                        Case Utilities.GallanexEnumorators.EntityTabMode.CompanyList
                            msFileName = Preferences.CurrentGridExLayoutFileName(EntityName, "CompanyView")
                        Case Utilities.GallanexEnumorators.EntityTabMode.ContactList
                            msFileName = Preferences.CurrentGridExLayoutFileName(EntityName, "ContactView")
                        Case Utilities.GallanexEnumorators.EntityTabMode.GroupsList
                            msFileName = Preferences.CurrentGridExLayoutFileName(EntityName, "GroupsView")
                        Case Utilities.GallanexEnumorators.
                EntityTabMode.OpportunityList
                            msFileName = Preferences.CurrentGridExLayoutFileName(EntityName, "OpportunitiesView")
                        Case Else
                            msFileName = Preferences.CurrentGridExLayoutFileName(EntityName, "GroupsView")
                    End Select

                Case Gallanex.Common.Utilities.GallanexEnumorators.
            EntityViewMode.Component
                    msFileName = Preferences.CurrentGridExLayoutFileName(EntityName, "Component")
                Case Gallanex.Common.Utilities.GallanexEnumorators.EntityViewMode.GroupView
                    msFileName = Preferences.CurrentGridExLayoutFileName(EntityName, "ListView")
                Case Gallanex.Common.Utilities.GallanexEnumorators.EntityViewMode.Avatar_Slide
                    msFileName = Preferences.CurrentGridExLayoutFileName(EntityName, "ListView")
                Case Else
                    msFileName = Preferences.CurrentGridExLayoutFileName(EntityName, "ListView")
            End Select


            Dim msFolder As String
            msFolder = String.Empty

            ' Shared preferences save to the common folder; otherwise the folder is per entity.
            If preferences.SharedPreferences Then
                msFolder = PreferencesEntity.PreferenceFolderShared
            Else
                msFolder = preferences.PreferenceFolderLocal(EntityName)
            End If


            ' On the contact view the ACTIVITY IsCleared column is created if missing and forced
            ' visible, so the saved layout always contains it, whatever the user selected.
            If HostTableName = Classes.ACTData.ACTTableName.ContactView Then
                If GridEx.RootTable.Columns("ACTIVITY IsCleared") Is Nothing Then
                    Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.Logical, "ACTIVITY", "IsCleared", "IsCleared", "Cleared", True)
                End If
                With GridEx
                    .RootTable.Columns("ACTIVITY IsCleared").Visible = True
                End With
            End If

            ' The .layout extension is appended unless the name already contains it in any case.
            ' For example, Contacts becomes Contacts.layout, while Contacts.LAYOUT is kept as it
            ' is.
            GridExFunctions.GridExSaveLayouts(msFolder + msFileName + IIf(msFileName.ToUpper.Contains(".LAYOUT"), "", ".layout"), GridEx, ApplicationMode)


        Catch ex As Exception
            LogError.Write(ex, "frmSelectColumnsSQL:SaveSelectedFields")
        End Try

    End Sub

#End Region
#Region "Private Events"

    ''' <summary>
    ''' Move Up is enabled unless the first item is selected or nothing is (index -1). Move Down
    ''' needs an item after the selection, so with three items and index 2 it is disabled. The
    ''' DataSource count is read late-bound, and Edit needs any selection.
    ''' </summary>
    Private Sub lbVisible_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbVisible.SelectedIndexChanged
        Try
            uiBtnMoveUp.Enabled = (lbVisible.SelectedIndex > 0)
            If Not lbVisible.DataSource Is Nothing Then
                uiBtnMoveDown.Enabled = (lbVisible.SelectedIndex + 1 < lbVisible.DataSource.count)
            End If
            If lbVisible.SelectedIndex <> -1 Then
                Dim oField As Utilities.Objects.ObjectNamed
                oField = CType(lbVisible.SelectedItem, Utilities.Objects.ObjectNamed)


                uiBtnEditColumn.Enabled = True


            Else
                uiBtnEditColumn.Enabled = False

            End If
        Catch
        End Try
    End Sub

    Private Sub lbAvail_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles lbAvail.KeyPress
        ' Enter acts as the Add button, and Handled stops the list box from processing the key
        ' further.
        If e.KeyChar = Chr(13) Then
            uiBtnAdd_Click(Nothing, EventArgs.Empty)
            e.Handled = True
        End If
    End Sub


    ''' <summary>
    ''' Double-clicking moves items between the lists through the same Add and Remove handlers,
    ''' passing Nothing as the sender.
    ''' </summary>
    Private Sub lbAvail_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbAvail.DoubleClick
        uiBtnAdd_Click(Nothing, EventArgs.Empty)
    End Sub

    Private Sub lbVisible_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbVisible.DoubleClick
        uiBtnRemove_Click(Nothing, EventArgs.Empty)
    End Sub

#End Region

End Class
