' Rebuilds the activity grid on this control from the Act! framework. RefreshTaskListGridEx saves
' the grid's grouping, clears the dataset, adds columns and picks an activity list according to
' EntityViewMode and EntityTabMode. It then fills a Tasks row for each accepted activity and, in
' hierarchical mode, child Contacts rows, before rebinding the grid, applying color rules and
' restoring grouping, position and status. The SkipRefresh flag is held True while the work runs,
' so a refresh that arrives in the middle returns at once. Two timed phases, fetching and
' populating, can be added to the host form's caption.
Imports Act.Framework.Utilities
Imports Act.Framework.Activities
Imports Act.Framework.Contacts
Imports Janus.Windows.GridEX
Imports Janus.Windows.UI.Dock
Imports System.IO
Imports System.Reflection
Imports Act.UI
Imports Microsoft.Win32
Imports System.Threading
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports Gallanex.Common.Classes


Partial Public Class UsrViewTaskList
	Inherits System.Windows.Forms.UserControl

#Region " Properties "

#Region " Host Application and Host Framework "

#End Region

#Region " Variable declarations "

	''' <summary>
	''' These two fields time two phases in turn. Start to End first measures setup and fetching
	''' (TimespanSQL), then Start is reset to measure row population and binding (TimespanRefresh).
	''' </summary>
	Private ElapsedEnd As DateTime
	Private ElapsedStart As DateTime

#End Region

#Region " Activity Properties "

#End Region

#End Region

#Region " Methods "

#Region " RefreshTaskListGridEx "


	''' <summary>
	''' Reloads every row of the activity grid. Callers get no result; the effects land on oDSTasks,
	''' the grid binding, Me.ActivityList and TaskListLastRefreshTime.
	''' </summary>
	Friend Sub RefreshTaskListGridEx()
		ElapsedStart = System.DateTime.Now

		Me.UiPanelManager1.VisualStyle = PanelVisualStyle.Office2003
		If usrGridEXActivities Is Nothing Then Return

		' Hierarchical is worked out again on each refresh, because it later decides whether child
		' Contacts rows are built for each activity.
		Me.usrGridEXActivities.GridExActivities.Hierarchical = isHierarchical(Me.usrGridEXActivities.GridExActivities)

		Dim TimespanSQL As TimeSpan
		Dim TimespanRefresh As TimeSpan

		'Start Timing
		Dim oTimerClass As New TimerClass()
		oTimerClass.StartTiming()

		TimerRefresh.Enabled = False
		' Grouping is saved only when groups exist, while RestoreGroupsState near the end runs on
		' every call.
		If Me.usrGridEXActivities.GridExActivities.RootTable.Groups.Count <> 0 Then
			SaveGroupsState(Me.usrGridEXActivities.GridExActivities)
		End If
		Me.usrGridEXActivities.GridExActivities.UpdateData()

		Me.usrGridEXActivities.GridExActivities.ResumeLayout()
		Dim iRow As Integer = 0
		Dim iRowTop As Integer = 0
		Try
			' This is the re-entry guard: a call made while the flag is set clears it and returns
			' without loading anything.
			If SkipRefresh Then
				SkipRefresh = False
				Return
			End If

			If BindSelectors Then
				' The flag is raised before the selectors are bound again, so a refresh reached
				' during BindSelectorsAll stops at the guard above.
				SkipRefresh = True
				BindSelectorsAll()
				BindSelectors = False
			End If
			' An empty date-range selector is treated as a request to rebind, even when
			' BindSelectors was False.
			If GridEXDateRange.RowCount = 0 Then
				SkipRefresh = True
				BindSelectorsAll()
				BindSelectors = False
			End If
			' The current row and top visible row are kept so the view can be put back after the
			' reload.
			iRow = Me.usrGridEXActivities.GridExActivities.Row
			iRowTop = Me.usrGridEXActivities.GridExActivities.FirstRow
		Catch ex As Exception
			LogError.Write(ex, "RefreshTaskList:Setup")
		End Try

		' The flag stays set through the whole reload and is cleared only once binding and
		' handlers are restored.
		SkipRefresh = True

		oProgressBar = New Gallanex.Common.Utilities.frmProgressBar

		oProgressBar.Text = "Impact - Task List Plus: refreshing"
		oProgressBar.Owner = Me.HostApplication
		Dim userCursor As System.Windows.Forms.Cursor = Cursor.Current
		Try

			Cursor.Current = Cursors.WaitCursor

			' The grid is unbound first so that clearing and changing columns on the tables does
			' not update a live grid. It is rebound further down only if it is still unbound.
			Me.usrGridEXActivities.GridExActivities.DataSource = Nothing 'reset the datasource

			' Old rows and relations are removed, but columns are kept; the sync calls that follow
			' add columns that match the grid layout.
			oDSTasks.Tables("Contacts").Rows.Clear()
			oDSTasks.Tables("Tasks").Rows.Clear()
			oDSTasks.Relations.Clear()

			'--Get activities 
			If (Not EntityManagerExtended Is Nothing) Then
				CustomSubEntity.AddDatasetColumnsFromCustomEntityDescriptor(HostFramework, oDSTasks.Tables("Tasks"), EntityManagerExtended)
			End If
			'--SyncTasksTableWithGridEx
			Activities.SyncTasksTableWithGridEx(Me.HostFramework, Me.usrGridEXActivities.GridExActivities, Me.oDSTasks, GetDataMembersColorRule)

			'--SyncContactsTableWithGridEx
			Activities.SyncContactsTableWithGridEx(Me.HostFramework, Me.usrGridEXActivities.GridExActivities, Me.oDSTasks, GetDataMembersColorRule)

			'--Set Entity Manager
			EntityManagerProject = CustomSubEntity.GetEntityManager(Me.HostFramework, EntityNameProject)
			If Not EntityManagerProject Is Nothing Then
				'--AddColumnsFromFieldDescriptors
				CustomSubEntity.AddColumnsFromFieldDescriptors(Me.HostFramework, Me.usrGridEXActivities.GridExActivities, EntityManagerProject, False, True)
				CustomSubEntity.AddDatasetColumnsFromCustomEntityDescriptor(HostFramework, oDSTasks.Tables("Tasks"), EntityManagerProject)
			End If
			'--Start Add Opportunities that are in the current version of the colorrules xml
			If Assembly.GetEntryAssembly().GetName().Version > New Version(12, 0, 0, 0) Then
				Opportunities.AddColumnsFromDescriptorsMutable(Me.HostFramework, Me.oDSTasks.Tables(0))
			End If
			'-- End Add opportunities

			oDSInvitations = oDSTasks.Clone
			oDSInvitations.Tables(0).TableName = "Invitations"
			oDSInvitations.Tables("Invitations").Rows.Clear()

			'--Get the activities from the main Act! form
			Me.usrGridEXActivities.GridExActivities.RootTable.FormatConditions.Clear() 'Remove all format conditions set by the previous Act! activity

			Dim ActivityList As ActivityList = Nothing
			' The preference values count as True only when they equal "TRUE" exactly, so "True"
			' or an empty value reads as False.
			Dim bIncludeOutlookActivities As Boolean = IIf(PreferencesTLP.GetValue("Show Outlook Tasks") = "TRUE", True, False)
			Dim bUseColorRules As Boolean = IIf(PreferencesTLP.GetValue("Use ACT's Internal Color Rules") = "TRUE", True, False)


			Dim DataMembersColorRule As String = GetDataMembersColorRule()


			Dim bFoundOpportunities As Boolean = True
			Dim bFoundContact As Boolean = False
			Dim bFoundOpportunity As Boolean = False
			Dim bFoundHistory As Boolean = False
			Dim bFoundSubEntity As Boolean = False
			Dim bFoundExtendedEntity As Boolean = False


			' Only visible columns are scanned. These flags later decide whether the costlier
			' contact, opportunity, history and sub-entity lookups are done for each row. The
			' prefix checks ignore case, but the entity-name checks with Contains do not.
			For Each oGridExColumn As GridEXColumn In Me.usrGridEXActivities.GridExActivities.RootTable.Columns
				If oGridExColumn.Visible Then

					If oGridExColumn.DataMember.ToUpper.StartsWith("HISTORY ") Then
						bFoundHistory = True
					End If
					If oGridExColumn.DataMember.ToUpper.StartsWith("OPPORTUNITY ") Then
						bFoundOpportunity = True
					End If
					If oGridExColumn.DataMember.ToUpper.StartsWith("CONTACT ") Then
						bFoundContact = True
					End If


					If Not (EntityManagerExtended Is Nothing) Then
						If oGridExColumn.DataMember.Contains(EntityManagerExtended.ManagedEntity.Name) Then
							bFoundExtendedEntity = True
						End If
					End If
					If Not (EntityManagerProject Is Nothing) Then
						If oGridExColumn.DataMember.Contains(EntityManagerProject.ManagedEntity.Name) Then
							bFoundSubEntity = True
						End If
					End If
				End If
			Next

			'-End Find referenced columns


			Dim activityFullList As New ArrayList
			Dim iNoOfActivities As Integer = 0

			'--Get activity list based on the mode
			Select Case EntityViewMode
				' Modes that are not listed, and listed modes whose lookup inputs are missing,
				' leave ActivityList as Nothing, and the grid then binds to an empty table.
				Case EntityViewMode.fromSearch
					If Not LookupActivityIDs Is Nothing AndAlso LookupActivityIDs.Length <> 0 Then
						ActivityList = Activities.GetActivityListByGuids(HostFramework, LookupActivityIDs, LookupShowCleared)
					End If
				Case EntityViewMode.ActivitySearch
					'--ActivitySearch   
					If Not LookupStartDate = Nothing And Not LookupEndDate = Nothing And Not LookupTypes Is Nothing _
													 And Not LookupPriorities Is Nothing And Not LookupUser Is Nothing Then
						ActivityList = Me.GetActivities(LookupStartDate, LookupEndDate, LookupTypes _
								, LookupPriorities, LookupUser, LookupShowCleared, LookupShowPrivate, LookupShowOnlyTimeless)
					End If
				Case EntityViewMode.SingleEntityByID
					If Not ParentEntityID = Nothing And Not ParentEntityName = Nothing Then
						ActivityList = CustomSubEntityRelations.getActivityList(Me.HostFramework, Me.EntityDataMode,
								Nothing, Me.ParentEntityID, Me.ParentEntityName, Me.ActivityStatusMode)
					End If
				Case EntityViewMode.EntityTabCopy, EntityViewMode.TaskList, EntityViewMode.Detailed, EntityViewMode.GroupDetail

					'--Get Activities for form attached to tab (the plug-in's company, group and opportunity detail tabs:
					'--Detailed/CompanyDetails, GroupDetail/Activities, GroupDetail/OpportunityActivities)

					Select Case EntityTabMode
						Case EntityTabMode.Contacts, EntityTabMode.ContactDetails
							ActivityList = GetActivitiesforContact()
						Case EntityTabMode.Companies, EntityTabMode.CompanyDetails
							ActivityList = GetActivitiesforCompany()
						Case EntityTabMode.Groups, EntityTabMode.Activities
							ActivityList = GetActivitiesforGroup()
						Case EntityTabMode.opportunities, EntityTabMode.OpportunityActivities
							ActivityList = GetActivitiesforOpportunity()
					End Select


				Case EntityViewMode.DateSearch, EntityViewMode.FullSearch, EntityViewMode.CustomEntityScheduler, EntityViewMode.dash_tl_Callback, EntityViewMode.ViewAndLink, EntityViewMode.Dashboard

					'--DateSearch, FullSearch (Dashboard: the dashboard's task list, 010's, listed as dash_tl_Callback)
					ActivityList = Me.GetActivities()


			End Select

			' The list is stored on the control even when it is Nothing, which replaces whatever
			' the previous refresh kept.
			Me.ActivityList = ActivityList
			ElapsedEnd = System.DateTime.Now
			TimespanSQL = ElapsedEnd.Subtract(ElapsedStart)

			ElapsedStart = System.DateTime.Now

			If Not ActivityList Is Nothing Then

				' Lists above 5000 need confirmation, and No is the default button. Refusing puts
				' the handlers back, clears the flag and returns with the tables already emptied.
				If (ActivityList.Count > 5000) Then

					If MessageBox.Show("There are " & (ActivityList.Count.ToString("N0")) & ". Do you want to display all these activities?", "refresh", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then

						Me.usrGridEXActivities.GridEXAddHandlers()
						SkipRefresh = False
						oTimerClass.StopTiming()

						oProgressBar.Close()
						Return
					End If
				End If
				' The progress bar is shown only for large lists. With 150 activities it appears
				' when a sub-entity column is visible (limit 100), but not otherwise (limit 1000).
				Dim maxItems As Integer = 1000
				If bFoundSubEntity Then
					maxItems = 100
				End If
				If ActivityList.Count > maxItems Then
					oProgressBar.Visible = True
					oProgressBar.ProgressBar1.Value = 1
					oProgressBar.ProgressBar1.Maximum = ActivityList.Count
					oProgressBar.Show()
					oProgressBar.Refresh()
					oProgressBar.TopMost = True

				End If

				For Each oActivity As Act.Framework.Activities.Activity In ActivityList
					' Visible is True only when the bar was shown above, so small lists skip the
					' per-row repaint.
					If oProgressBar.Visible = True Then
						oProgressBar.ProgressBar1.PerformStep()
						oProgressBar.Refresh()
					End If
					Dim bProcessActivity As Boolean = True
					' When Outlook tasks are turned off, only activities whose SourceId is Act4
					' are kept.
					If Not bIncludeOutlookActivities Then
						bProcessActivity = (oActivity.SourceId = Act.Framework.Activities.ActivityRecordSource.Act4)
					End If
					If bProcessActivity Then

						Dim bProcessActivityInvitations As Boolean = True
						' When a single entity is viewed by ID, activities whose InvitationStatus
						' is anything other than Unknown are left out.
						If EntityViewMode = EntityViewMode.SingleEntityByID And oActivity.InvitationStatus <> Act.Framework.Activities.ActivityInvitationStatus.Unknown Then
							bProcessActivityInvitations = False
						End If
						If bProcessActivityInvitations = True Then

							Dim oDataRow As DataRow = oDSTasks.Tables("Tasks").NewRow

							' These locals shadow the fields of the same names. The fields are
							' reached through Me and passed to PopulateActivityRowGridEx alongside
							' the per-activity managers resolved here.
							Dim EntityManagerProject As Gallanex.Common.Classes.CustomSubEntityGallanex = Nothing
							If bFoundSubEntity Then
								EntityManagerProject = CustomSubEntityRelations.getProjectSubEntity(Me.HostApplication,
										Me.HostFramework, Me.EntityDataMode, Me.EntityManagerProject, oActivity)
							End If

							Dim EntityManagerExtended As Gallanex.Common.Classes.CustomSubEntityGallanex = Nothing
							If bFoundExtendedEntity Then
								EntityManagerExtended = CustomSubEntityRelations.setActivityExtenedEntity(Me.HostApplication, Me.HostFramework, Me.EntityDataMode, oActivity,
																	 Me.EntityManagerExtended, EntityManagerRelation)
							End If

							Activities.PopulateActivityRowGridEx(Me.HostApplication, Me.HostFramework, oDataRow, oActivity, bUseColorRules, Me.usrGridEXActivities.GridExActivities,
																	 DataMembersColorRule, bFoundContact, EntityManagerProject,
																	 Me.EntityManagerProject, EntityManagerExtended, Me.EntityManagerExtended, RTFTextBox, HourFormat, bFoundOpportunity, bFoundHistory)

							'Add the row to the tasks table
							oDSTasks.Tables("Tasks").Rows.Add(oDataRow)

							'-- Start Contacts for treelist activities
							If Me.usrGridEXActivities.GridExActivities.Hierarchical = True Then
								' Every ActivityContact becomes a child row tied to
								' oActivity.ActivityId, and AcceptChanges is called after each row
								' is added.
								For Each oActivityContact As ActivityContact In oActivity.ActivityContacts
									Dim oDataRowContact As DataRow = oDSTasks.Tables("Contacts").NewRow
									Activities.PopulateContactRowGridEx(Me.HostApplication, Me.HostFramework, oDataRowContact, oActivityContact, oActivity.ActivityId, Me.usrGridEXActivities.GridExActivities,
																	   DataMembersColorRule, bFoundContact)
									'Add the row to the contacts table
									oDSTasks.Tables("Contacts").Rows.Add(oDataRowContact)
									oDSTasks.Tables("Contacts").AcceptChanges()
								Next
							End If
							'-- End Contacts for treelist activities
						End If
					End If
				Next
			End If 'if is nothing ActivityList

		Catch ex As Exception
			LogError.Write(ex, "RefreshTaskList:dtGridEx.Rows.Add")
		End Try
		Try
			' Binding happens only if nothing set a DataSource while the rows were filled.
			If Me.usrGridEXActivities.GridExActivities.DataSource Is Nothing Then
				Me.usrGridEXActivities.GridExActivities.SetDataBinding(oDSTasks.Tables("Tasks"), "")
			End If
		Catch ex As Exception
			LogError.Write(ex, "RefreshTaskList:usrGridExTasks.GridEX_Tasks:SetDataBinding")
		End Try
		Try
			BindColorsGridEx(PreferencesTLP.xmlFileNameColorRules, True)
		Catch ex As Exception
			LogError.Write(ex, "BindColors:" + PreferencesTLP.xmlFileNameColorRules)
		End Try
		Try
			' Row position is restored as follows. A hidden control loses its selection, and an
			' empty grid is left alone. If the old row is past the end, the last row is chosen:
			' iRow 12 with 8 rows gives Row 7. Otherwise the old row and top row return, with -1
			' treated as 0.
			If Not Me.Visible Then
				Me.usrGridEXActivities.GridExActivities.SelectedItems.Clear()
			ElseIf Me.usrGridEXActivities.GridExActivities.RowCount = 0 Then
			ElseIf iRow > Me.usrGridEXActivities.GridExActivities.RowCount - 1 Then
				Me.usrGridEXActivities.GridExActivities.Row = Me.usrGridEXActivities.GridExActivities.RowCount - 1
			Else
				Me.usrGridEXActivities.GridExActivities.Row = IIf(iRow > -1, iRow, 0)
				Me.usrGridEXActivities.GridExActivities.FirstRow = IIf(iRowTop > -1, iRowTop, 0)
			End If

			If Not Me.Visible Then Me.Visible = True
		Catch ex As Exception
			LogError.Write(ex, "RefreshTaskList:Me.Visible")
		End Try


		RestoreGroupsState(Me.usrGridEXActivities.GridExActivities)

		RefreshStatusPanel()

		SkipRefresh = False
		' Grid event handlers are added back only after SkipRefresh is cleared.
		Me.usrGridEXActivities.GridEXAddHandlers()

		Cursor.Current = userCursor
		oTimerClass.StopTiming()
		TaskListLastRefreshTime = oTimerClass.TotalTime / 1000
		oProgressBar.Close()

		ElapsedEnd = System.DateTime.Now
		TimespanRefresh = ElapsedEnd.Subtract(ElapsedStart)
		Try
			' The caption shows the timing only when the error-display file exists. Any earlier "
			' : " suffix is replaced, so 1.234 plus 0.5 seconds turns "Tasks : 3.00 seconds" into
			' "Tasks : 1.73 seconds". Failures here are ignored.
			If System.IO.File.Exists(LogError.DisplayErrorsFileName) AndAlso Not Me.FindForm() Is Nothing Then

				If Me.FindForm.Text.IndexOf(" : ") <> -1 Then
					Me.FindForm.Text = Me.FindForm.Text.Substring(0, Me.FindForm.Text.IndexOf(" : ")) & " : " & (TimespanSQL.TotalSeconds + TimespanRefresh.TotalSeconds).ToString("n2") & " seconds"
				Else
					Me.FindForm.Text &= " : " & (TimespanSQL.TotalSeconds + TimespanRefresh.TotalSeconds).ToString("n2") & " seconds"
				End If
			End If
		Catch ex As Exception
		End Try

	End Sub

#End Region

#End Region

End Class
