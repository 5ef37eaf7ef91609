' Builds the column-chooser part of the designer form. It loads the saved grid layout files into a
' list, and it captions the entity checkboxes and fills the parent-entity combo. It then adds
' columns for the checked entities to GridEx and sorts each column into a visible list or an
' available list. InitilizeColumns runs these steps in order and attaches the checkbox handlers
' last. PopulateListsSQL rebuilds mAvailableFields and mVisibleFields from
' GridEx.RootTable.Columns, and FillAvailableList and FillVisibleList bind them to the list boxes.
' Column membership is decided throughout by DataMember strings of the form "TABLE Field".
Imports Janus.Windows.GridEX
Imports Act.Framework
Imports Act.Framework.GlobalEnums
Imports Act.Shared
Imports Act.Framework.Objects
imports System.Text.RegularExpressions
Imports Gallanex.Common.Classes.Objects
imports System.IO
imports Gallanex.Common.Utilities
Imports Janus.Data
Imports Act.Framework.CustomEntities
Imports Gallanex.Common.Classes

Partial Public Class frmDesigner
    Inherits Classes.CustomControls.FormGallanex


#Region "InitilizeColumns"

    ''' <summary>
    ''' The order matters here: PopulateEntities must fill UiCboDisplayParent before
    ''' PopulateListsSQL reads its selection. The checkbox handlers are added only after the lists
    ''' are built, so setting up the controls here does not trigger them.
    ''' </summary>
    Private Sub InitilizeColumns()
        Try
            UpdateTableSelection()
            PopulateEntities()
            PopulateListsSQL()
            PopulateColumSets()
            AddHandler chkShowContactColumns.CheckedChanged, AddressOf chkShowContact_CheckedChanged
            AddHandler chkShowCompanyColumns.CheckedChanged, AddressOf chkShowCompany_CheckedChanged
            AddHandler chkShowGroupColumns.CheckedChanged, AddressOf chkShowGroup_CheckedChanged
            ' The opportunity and activity checkboxes share the group checkbox handler rather than
            ' having their own.
            AddHandler chkShowOpportunityColumns.CheckedChanged, AddressOf chkShowGroup_CheckedChanged
            AddHandler chkShowActivittyColumns.CheckedChanged, AddressOf chkShowGroup_CheckedChanged
            AddHandler chkShowParentTableColumns.CheckedChanged, AddressOf chkShowParent_CheckedChanged
        Catch ex As Exception
            ' Errors are logged and not rethrown. A failure in an early step skips the later
            ' steps, including the handler wiring.
            LogError.Write(ex, "InitilizeColumns")
        End Try
    End Sub

    ''' <summary>
    ''' Lists every *.layout file from the preference folder and preselects the one recorded as
    ''' current for this entity and view mode.
    ''' </summary>
    Private Sub PopulateColumSets()
        Try

            ' The handler is detached while the list is cleared and reselected, so the
            ' programmatic selection below does not fire lstColumnSets_SelectedIndexChanged. If an
            ' exception occurs before it is re-added, it stays detached.
            RemoveHandler lstColumnSets.SelectedIndexChanged, AddressOf lstColumnSets_SelectedIndexChanged
            lstColumnSets.Items.Clear()

            Dim lLayoutDirectory As String = String.Empty
            ' Shared preferences read layouts from the common shared folder; otherwise the folder
            ' is local and specific to EntityName.
            If Preferences.SharedPreferences Then
                lLayoutDirectory = PreferencesEntity.PreferenceFolderShared
            Else
                lLayoutDirectory = Preferences.PreferenceFolderLocal(EntityName)
            End If

            Dim di As New IO.DirectoryInfo(lLayoutDirectory)
            ' Only file names, not full paths, are added, each with image index 0. A missing
            ' folder makes GetFiles throw, and the error is logged with the list left empty.
            Dim aryFi As IO.FileInfo() = di.GetFiles("*.layout")
            Dim fi As IO.FileInfo
            For Each fi In aryFi
                lstColumnSets.Items.Add(New DevExpress.XtraEditors.Controls.ImageListBoxItem(fi.Name, 0))
            Next

            Dim TargetLayoutFileName As String = String.Empty

            ' Maps the view mode to the key used for looking up the current layout. Tab modes not
            ' listed fall back to "GroupsView", and every non-tab view mode uses "ListView".
            Select Case EntityViewMode
                Case GallanexEnumorators.EntityViewMode.TabView
                    Select Case EntityTabMode
                        Case GallanexEnumorators.EntityTabMode.CompaniesMode
                            TargetLayoutFileName = Preferences.CurrentGridExLayoutFileName(EntityName, "CompanyView")
                        Case GallanexEnumorators.EntityTabMode.ContactsMode
                            TargetLayoutFileName = Preferences.CurrentGridExLayoutFileName(EntityName, "ContactView")
                        Case GallanexEnumorators.EntityTabMode.GroupsMode
                            TargetLayoutFileName = Preferences.CurrentGridExLayoutFileName(EntityName, "GroupsView")
                        Case GallanexEnumorators.EntityTabMode.OpportunitiesMode
                            TargetLayoutFileName = Preferences.CurrentGridExLayoutFileName(EntityName, "OpportunitiesView")
                        Case Else
                            TargetLayoutFileName = Preferences.CurrentGridExLayoutFileName(EntityName, "GroupsView")

                    End Select
                Case GallanexEnumorators.EntityViewMode.ListView
                    TargetLayoutFileName = Preferences.CurrentGridExLayoutFileName(EntityName, "ListView")
                Case Else
                    TargetLayoutFileName = Preferences.CurrentGridExLayoutFileName(EntityName, "ListView")
            End Select


            'now select the current layout
            For Each item As DevExpress.XtraEditors.Controls.ImageListBoxItem In lstColumnSets.Items
                ' The comparison ignores case, so a target of "default.layout" matches an item
                ' "DEFAULT.layout". If nothing matches, no item is selected.
                If TargetLayoutFileName.ToUpper = CType(item.Value, Object).ToString.ToUpper Then
                    lstColumnSets.SelectedItem = item
                    Exit For
                End If
            Next


            AddHandler lstColumnSets.SelectedIndexChanged, AddressOf lstColumnSets_SelectedIndexChanged
        Catch ex As Exception
            LogError.Write(ex, "PopulateColumSets")
        End Try
    End Sub

    Private Sub PopulateEntities()
        Try
            ' Captions are renamed only when the switch is exactly "TRUE". The activity and parent
            ' checkboxes keep their designer text.
            If Preferences.GetValue("RenameViewsSwitch") = "TRUE" Then
                chkShowContactColumns.Text = Preferences.GetValue("ACT.Entity.Contact.Text")
                chkShowCompanyColumns.Text = Preferences.GetValue("ACT.Entity.Company.Text")
                chkShowGroupColumns.Text = Preferences.GetValue("ACT.Entity.Group.Text")
                chkShowOpportunityColumns.Text = Preferences.GetValue("ACT.Entity.Opportunity.Text")
            End If

            UiCboDisplayParent.Items.Clear()
            ' The combo is rebound to the custom sub-entity list and shows each entry's
            ' "Displayname" property.
            UiCboDisplayParent.DataSource = Classes.CustomSubEntity.GetCustomSubEntities(Me.HostFramework, False, True)
            UiCboDisplayParent.DisplayMember = "Displayname"
        Catch ex As Exception
            LogError.Write(ex, "frmSelectColumnsSQL:PopulateEntities")
        End Try
    End Sub

	''' <summary>
	''' Adds grid columns for the host entity and each checked entity. It then decides per column
	''' whether the chooser offers it, and splits the offered columns into visible and available
	''' lists.
	''' </summary>
	Public Sub PopulateListsSQL()

		Try


			Cursor.Current = Cursors.WaitCursor
			Dim includeCustomFieldChoosers As Boolean = True
			' The flag is inverted: when users may customise captions, the custom field choosers
			' are excluded.
			If Preferences.GetValue("CanUsersCustomizeColumnCaptions") = "TRUE" Then
				includeCustomFieldChoosers = False
			End If

			Me.lblSpeedWarning.Visible = False
			' Both lists are cleared so repeated calls, for example after a checkbox change,
			' rebuild them from scratch.
			mAvailableFields.Clear()
			mVisibleFields.Clear()

			' Note and History entities first get their default layout columns. The Note call
			' passes True and the History call passes False.
			If Me.EntityName.ToUpper = "NOTE" Then
				Classes.Notes.AddColumnsForDefaultLayout(HostFramework, Me.GridEx, True)
			End If

			If Me.EntityName.ToUpper = "HISTORY" Then
				Classes.Histories.AddColumnsForDefaultLayout(Me.HostFramework, Me.GridEx, False)
			End If


			' The host entity's own fields are added whenever an entity manager exists.
			If Not Me.EntityManager Is Nothing Then
				Classes.CustomSubEntity.AddColumnsFromFieldDescriptors(Me.HostFramework, Me.GridEx, Me.EntityManager, False, False, includeCustomFieldChoosers)
			End If

			If chkShowContactColumns.Checked Then
				' The two Contacts calls differ only in the fourth argument, which depends on
				' whether a host entity manager exists.
				If Not Me.EntityManager Is Nothing Then
					Classes.Contacts.AddColumnsFromFieldDescriptors(Me.HostFramework, Me.GridEx, False, True, includeCustomFieldChoosers)
				Else
					Classes.Contacts.AddColumnsFromFieldDescriptors(Me.HostFramework, Me.GridEx, False, False, includeCustomFieldChoosers)
				End If
			End If

			If chkShowCompanyColumns.Checked Then
				Classes.Companies.AddColumnsFromFieldDescriptors(Me.HostFramework, Me.GridEx, False, includeCustomFieldChoosers)
			End If

			If chkShowGroupColumns.Checked Then
				Classes.Groups.AddColumnsFromFieldDescriptors(Me.HostFramework, Me.GridEx, False, includeCustomFieldChoosers)
			End If

			If chkShowOpportunityColumns.Checked Then
				Classes.Opportunities.AddColumnsFromFieldDescriptors(Me.HostFramework, Me.GridEx, False, includeCustomFieldChoosers)
			End If

			If chkShowActivittyColumns.Checked Then
				Classes.Activities.AddColumnsFromSQLTable(Me.HostFramework, Me.GridEx, False)
			End If

			' fParent receives the name of the parent chosen in the combo. It stays empty when the
			' parent checkbox is clear, when the host is Group, or when nothing is selected.
			Dim fParent As String = ""
			If Me.chkShowParentTableColumns.Checked Then
				' For a Group host, the parent columns come from the activity-tracking custom
				' table named in preferences. This happens only when that database's tracking
				' switch is "TRUE".
				If HostTableName = Classes.ACTData.ACTTableName.Group Then
					If Preferences.GetValue(HostFramework.CurrentDatabase & ".ActivityTracking.Switch") = "TRUE" Then
						Dim EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex) = Classes.CustomSubEntity.GetEntityManager(HostFramework, Preferences.GetValue(HostFramework.CurrentDatabase & ".ActivityTracking.CustomTable"))
						If Not EntityManager Is Nothing Then
							Classes.CustomSubEntity.AddColumnsFromFieldDescriptors(HostFramework, GridEx, EntityManager, False, False, includeCustomFieldChoosers)
						End If
					End If

				Else
					If Me.UiCboDisplayParent.SelectedIndex <> -1 Then
						' The selected combo item's Value is read as a CustomEntityDescriptor, and
						' its Name keys the entity manager lookup.
						Dim ParentEntity As CustomEntityDescriptor = Me.UiCboDisplayParent.SelectedItem.Value
						fParent = ParentEntity.Name
						Dim ParentEntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex) = Classes.CustomSubEntity.GetEntityManager(HostFramework, fParent)
						If Not ParentEntityManager Is Nothing Then
							Classes.CustomSubEntity.AddColumnsFromFieldDescriptors(HostFramework, GridEx, ParentEntityManager, False, False, includeCustomFieldChoosers)
						End If
					End If
				End If
			Else
                ' With the parent checkbox clear, an Activity host still gets the
                ' TOOLKITEXTENDED_ACTV columns.
                If EntityName.ToUpper = "ACTIVITY" Then
                    Dim EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex) = Classes.CustomSubEntity.GetEntityManager(HostFramework, "TOOLKITEXTENDED_ACTV")
                    If Not EntityManager Is Nothing Then
                        Classes.CustomSubEntity.AddColumnsFromFieldDescriptors(HostFramework, GridEx, EntityManager, False, False, includeCustomFieldChoosers)
                    End If
                End If
            End If

            ' The tracking manager is looked up again here because the Group branch of the loop
            ' below needs it, whichever path ran above.
            Dim TrackingEntity As CustomSubEntityManager(Of CustomSubEntityGallanex) = Classes.CustomSubEntity.GetEntityManager(HostFramework, "TOOLKITEXTENDED_ACTV")

            For Each objCol As Janus.Windows.GridEX.GridEXColumn In GridEx.RootTable.Columns
                If objCol.Key.ToUpper.Contains("NO USERS") Then
                    Dim DummyHasUsers As String = ""
                End If

                ' This sets a default: columns outside the host entity are offered only if already
                ' visible. Every branch below reassigns ShowInFieldChooser, so this value does not
                ' survive.
                If Not objCol.DataMember.ToString.ToUpper.StartsWith(Me.EntityName.ToUpper & " ") Then
                    objCol.ShowInFieldChooser = objCol.Visible
                End If

                'table names are upper case, field names must remain
                If objCol.DataMember.IndexOf(" ") <> -1 Then
                    ' Upper-cases the table prefix before the first space and leaves the field
                    ' part unchanged, so "Contact First Name" becomes "CONTACT First Name". The
                    ' prefix tests and DisplayWarning depend on this.
                    If objCol.DataMember.Substring(0, objCol.DataMember.IndexOf(" ")).ToUpper & objCol.DataMember.Substring(objCol.DataMember.IndexOf(" ")).ToUpper = objCol.DataMember.ToUpper Then
                        objCol.DataMember = objCol.DataMember.Substring(0, objCol.DataMember.IndexOf(" ")).ToUpper & objCol.DataMember.Substring(objCol.DataMember.IndexOf(" "))
                    End If
                End If

                ' For each standard entity prefix, a checked box offers all of its columns. An
                ' unchecked box offers only columns already visible, so they stay in the visible
                ' list and can still be removed.
                If objCol.DataMember.ToString.ToUpper.StartsWith("CONTACT ".ToString.ToUpper) Then
                    If chkShowContactColumns.Checked Then
                        objCol.ShowInFieldChooser = True
                    Else
                        objCol.ShowInFieldChooser = objCol.Visible
                    End If
                ElseIf objCol.DataMember.ToString.ToUpper.StartsWith("COMPANY ".ToString.ToUpper) Then
                    If chkShowCompanyColumns.Checked Then
                        objCol.ShowInFieldChooser = True
                    Else
                        objCol.ShowInFieldChooser = objCol.Visible
                    End If
                ElseIf objCol.DataMember.ToString.ToUpper.StartsWith("GROUP ".ToString.ToUpper) Then
                    If chkShowGroupColumns.Checked Then
                        objCol.ShowInFieldChooser = True
                    Else
                        objCol.ShowInFieldChooser = objCol.Visible
                    End If
                ElseIf objCol.DataMember.ToString.ToUpper.StartsWith("OPPORTUNITY ".ToString.ToUpper) Then
                    If chkShowOpportunityColumns.Checked Then
                        objCol.ShowInFieldChooser = True
                    Else
                        objCol.ShowInFieldChooser = objCol.Visible
                    End If
                ElseIf objCol.DataMember.ToString.ToUpper.StartsWith("ACTIVITY ".ToString.ToUpper) Then
                    If chkShowActivittyColumns.Checked Then
                        objCol.ShowInFieldChooser = True
                    Else
                        objCol.ShowInFieldChooser = objCol.Visible
                    End If
                Else
                    ' Columns of the host entity are always offered; both Tag branches set True.
                    If objCol.DataMember.ToString.ToUpper.StartsWith(Me.EntityName.ToUpper & " ") Then
                        If Not objCol.Tag Is Nothing Then
                            objCol.ShowInFieldChooser = True
                        Else
                            objCol.ShowInFieldChooser = True
                        End If
                    ElseIf objCol.DataMember.ToString.ToUpper.StartsWith(Preferences.GetValue(HostFramework.CurrentDatabase & ".ActivityTracking.CustomTable").ToString.ToUpper & " ") Then
                        If chkShowParentTableColumns.Checked Then
                            objCol.ShowInFieldChooser = True
                        Else
                            objCol.ShowInFieldChooser = objCol.Visible
                        End If
                    ElseIf objCol.DataMember.ToString.ToUpper.StartsWith(fParent.ToUpper & " ") Then
                        If chkShowParentTableColumns.Checked Then
                            objCol.ShowInFieldChooser = True
                        Else
                            objCol.ShowInFieldChooser = objCol.Visible
                        End If
                    ElseIf HostTableName = Classes.ACTData.ACTTableName.Group Then
                        If Not TrackingEntity Is Nothing Then
                            Select Case objCol.DataMember.ToUpper
                                Case "TOOLKITEXTENDED_ACTV ColorInList".ToUpper, "TOOLKITEXTENDED_ACTV PositionInList".ToUpper, "TOOLKITEXTENDED_ACTV ChildEntityID".ToUpper, "TOOLKITEXTENDED_ACTV ChildEntityName".ToUpper, "TOOLKITEXTENDED_ACTV ParentEntityID".ToUpper, "TOOLKITEXTENDED_ACTV ParentEntityName".ToUpper, "TOOLKITEXTENDED_ACTV TOOLKITEXTENDED_ACTVID".ToUpper, "TOOLKITEXTENDED_ACTV PRIVATE".ToUpper
                                    objCol.ShowInFieldChooser = False
                                Case Else
                                    objCol.ShowInFieldChooser = True
                            End Select
                        Else
                            objCol.ShowInFieldChooser = objCol.Visible
                        End If
                    Else
                        objCol.ShowInFieldChooser = objCol.Visible
                    End If
                End If
            Next


			'Populate the lists
			For n As Integer = 0 To GridEx.RootTable.Columns.Count - 1
				' GetColumnInPosition walks the columns in display order, so the visible list
				' keeps the grid's column order.
				Dim objCol As GridEXColumn = GridEx.RootTable.Columns.GetColumnInPosition(n)
				' Only offered columns are listed. Visible ones go to mVisibleFields, and hidden
				' ones go to mAvailableFields unless they are relationship fields.
				If objCol.ShowInFieldChooser Then
					If objCol.Visible Then

					Dim Caption As String = objCol.Caption

					Dim InlcudeTime As Integer = 0
					' The threshold is 1 for most hosts. For example, with Contact and Company
					' checked the sum is 2 > 1, so "COMPANY Address" captioned "Address" is shown
					' as "COMPANY Address". An ActivityParent host uses 0, so a single checked box
					' already adds the prefix.
					If HostTableName <> Classes.ACTData.ACTTableName.ActivityParent Then InlcudeTime = 1

					If (IIf(chkShowContactColumns.Checked, 1, 0) + IIf(chkShowCompanyColumns.Checked, 1, 0) + IIf(chkShowGroupColumns.Checked, 1, 0) + IIf(chkShowOpportunityColumns.Checked, 1, 0) + IIf(chkShowParentTableColumns.Checked, 1, 0) + IIf(chkShowActivittyColumns.Checked, 1, 0)) > InlcudeTime Then
						Try
							' A DataMember without a space gives IndexOf -1, and Substring(0, -1)
							' throws. The catch then falls back to the whole DataMember as the
							' caption.
							Caption = objCol.DataMember.Substring(0, objCol.DataMember.IndexOf(" ")) & " " & Caption
						Catch ex As Exception
							Caption = objCol.DataMember
						End Try
					End If
					' A " (+)" suffix marks visible columns that have an aggregate function set.
					mVisibleFields.Add(New Utilities.Objects.ObjectNamed(objCol, Caption + IIf(objCol.AggregateFunction = AggregateFunction.None, "", " (+)")))
				Else
					Dim Valid As Boolean = True
					' The parent and child relationship fields are never offered as available,
					' whatever their table prefix. The match requires a leading space, so only
					' field names after a table prefix match.
					If objCol.DataMember.ToUpper.Contains(" ParentEntityID".ToUpper) Then
						Valid = False
					End If
					If objCol.DataMember.ToUpper.Contains(" ParentEntityName".ToUpper) Then
						Valid = False
					End If
					If objCol.DataMember.ToUpper.Contains(" ChildEntityName".ToUpper) Then
						Valid = False
					End If
					If objCol.DataMember.ToUpper.Contains(" ChildEntityID".ToUpper) Then
						Valid = False
					End If
					If Valid Then
						Dim Caption As String = objCol.Caption

						Dim InlcudeTime As Integer = 0
						If HostTableName <> Classes.ACTData.ACTTableName.ActivityParent Then InlcudeTime = 1

						If (IIf(chkShowContactColumns.Checked, 1, 0) + IIf(chkShowCompanyColumns.Checked, 1, 0) + IIf(chkShowGroupColumns.Checked, 1, 0) + IIf(chkShowOpportunityColumns.Checked, 1, 0) + IIf(chkShowParentTableColumns.Checked, 1, 0) + IIf(chkShowActivittyColumns.Checked, 1, 0)) > InlcudeTime Then
							Try
								Caption = objCol.DataMember.Substring(0, objCol.DataMember.IndexOf(" ")) & " " & Caption
							Catch ex As Exception
								Caption = objCol.DataMember
							End Try
						End If
						' Hidden columns carry no aggregate marker.
						mAvailableFields.Add(New Utilities.Objects.ObjectNamed(objCol, Caption))
					End If
				End If
				End If
			Next
		Catch ex As Exception
			' The catch does not return, so the list boxes are still bound and the cursor restored
			' even after a failure, showing whatever was collected.
			LogError.Write(ex, "frmSelectColumnsSQL:PopulateLists")
		End Try

		FillAvailableList()
        FillVisibleList()

        DisplayWarning()

        Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' Counts the distinct table prefixes among visible fields. More than two shows the speed
    ''' warning; for example, CONTACT, COMPANY and GROUP make 3.
    ''' </summary>
    Private Sub DisplayWarning()
        Try
            Dim lList As ArrayList = New ArrayList

            'Display warning about speed
            For Each obj As Utilities.Objects.ObjectNamed In mVisibleFields
                ' The prefix is the text before the first space; upper-casing the string does not
                ' move that position. A field without a space makes Substring throw, which leaves
                ' the label unchanged.
                Dim FieldName As String = obj.Value.DataMember.Substring(0, obj.Value.DataMember.ToUpper.IndexOf(" "))
				' Contains is case-sensitive; prefixes already upper-cased in PopulateListsSQL
				' compare equal.
				If Not lList.Contains(FieldName) Then lList.Add(FieldName)
			Next

			If lList.Count > 2 Then
				Me.lblSpeedWarning.Visible = True
			Else
				Me.lblSpeedWarning.Visible = False
			End If
		Catch ex As Exception
			LogError.Write(ex, "frmSelectColumnsSQL:DisplayWarning")
		End Try

    End Sub

    ''' <summary>
    ''' Sorts the available fields and binds them to lbAvail. The Add button is enabled only when
    ''' there is something to add.
    ''' </summary>
    Private Sub FillAvailableList()
        Try

            ' Clearing DataSource first makes the list box rebind even though the same list
            ' instance is assigned again.
            lbAvail.DataSource = Nothing

            ' Uses an invariant culture string sort, so the order does not depend on the user's
            ' locale.
            Dim sorter As New ObjectNameSort(System.Globalization.CultureInfo.InvariantCulture.CompareInfo, System.Globalization.CompareOptions.StringSort)
            mAvailableFields.Sort(sorter)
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
    ''' The visible list is not sorted, so it keeps grid column order. Remove is enabled only when
    ''' at least one field is visible.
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

            ' The warning is recomputed here as well, so it also updates when this is called after
            ' the visible list changes.
            DisplayWarning()

        Catch ex As Exception
            LogError.Write(ex, "frmSelectColumnsSQL:FillVisibleList")
        End Try

    End Sub

#End Region


End Class
