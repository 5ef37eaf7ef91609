' Keeps the host application in step with the generic entity grid in this user control, and
' reports double-clicks on it. On a selection change it builds a rounded preview panel once. When
' running in the framework host, it then turns the focused grid row into the matching Act entity
' for the current table, makes that entity the host's current record, and tries to move the host's
' own list grid to the same record. Both handlers then end with the menu conditions and the
' selected-count label refreshed. On a double-click in user mode, the focused row is resolved to
' an entity for the table type and passed out through EventDoubleClicked together with the binding
' source, manager, grid and preferences.
Imports System.IO
Imports Act.Framework
Imports Act.Framework.Companies
Imports Act.Framework.Contacts
Imports Act.Framework.Groups
Imports Act.Framework.Opportunities
Imports Act.UI
Imports Act.UI.Core
Imports Act.UI.Core.ViewTypes
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Classes.ACTModifier
Imports Gallanex.Common.Classes.CustomControls
Imports Gallanex.Common.Dashboards
Imports Gallanex.Common.Data
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.UI
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports Gallanex.UI.Designer
Imports Janus.Data
Imports Janus.Windows.CalendarCombo
Imports Janus.Windows.EditControls
Imports Janus.Windows.GridEX
Imports Janus.Windows.Ribbon
Imports Janus.Windows.UI
Imports Janus.Windows.UI.CommandBars
Imports Janus.Windows.UI.Dock
Partial Public Class usrViewGeneric
	Inherits UserControl

	''' <summary>
	''' Runs on every grid selection change. The whole body sits in a Try, so any failure is logged
	''' under this handler's name and never reaches the grid.
	''' </summary>
	Private Sub GridEX1_SelectionChanged(sender As Object, e As EventArgs)

		Try
			' Failures while setting up the preview panel are swallowed without logging, so the
			' selection sync below still runs.
			Try
				' The preview panel is created only on the first selection change and reused
				' afterwards. It fills uiPanelPreviewContainer and has a 2-pixel orange
				' top-and-bottom border with 6 pixels of padding.
				If pnlPreviewGallanex Is Nothing Then
					pnlPreviewGallanex = New PanelRoundedGallanex
					pnlPreviewGallanex.Dock = DockStyle.Fill

					pnlPreviewGallanex.HeaderVisible = False
					pnlPreviewGallanex.FooterVisible = False
					pnlPreviewGallanex.BorderColor = Color.Orange
					pnlPreviewGallanex.BackColor = Color.Transparent
					pnlPreviewGallanex.BackGroundColor = Color.Transparent
					pnlPreviewGallanex.ImpactBorderStyle = CustomControls.ImpactBorderStyle.BorderTypePanelTopAndBottom
					pnlPreviewGallanex.BorderSize = 2
					pnlPreviewGallanex.Padding = New Padding(6)
					uiPanelPreviewContainer.Controls.Add(pnlPreviewGallanex)
					pnlPreviewGallanex.BringToFront()

				End If
				' The panel is raised on every call, not only when it is created, so it stays
				' above the other controls in the container.
				pnlPreviewGallanex.BringToFront()

			Catch ex As Exception

			End Try

			' With no selection the handler refreshes the menu conditions and the
			' "Selected" label, then leaves here.
			If usrGridExGeneric.GridEX.SelectedItems.Count = 0 Then
				SetMenuConditions(False)
				lblSelectedText.Text = "Selected " & usrGridExGeneric.GridEX.SelectedItems.Count.ToString
				Exit Sub
			End If

			' Records are pushed to the host only for the framework host type. Any other host type
			' skips straight to the menu and label update.
			If HostApplicationType = Gallanex.Common.Utilities.GallanexEnumorators.HostApplicationType.Framework Then

				If usrGridExGeneric.gridEx.GetRow IsNot Nothing Then

					' Only a focused row whose AbsolutePosition is above zero is synchronized.
					If usrGridExGeneric.gridEx.GetRow.AbsolutePosition > 0 Then

						Dim i As Int32

						Dim j As Object
						Dim RowObjectCurrent As Object
						Dim RowID As Guid
						Dim SelectedDateTime As DateTime

						Select Case HostTableName
							Case ACTData.ACTTableName.Contacts
								' GetContact maps the focused grid row to a Contact. If it returns
								' Nothing, no host state is touched.
								Dim contact As Contact = GetContact(usrGridExGeneric.gridEx.GetRow)

								'Current Contact
								If contact IsNot Nothing Then
									' Sync happens only when the host already has a current
									' contact that differs from the selected one. Reselecting the
									' same contact does nothing.
									If HostApplication.ApplicationState.CurrentContact IsNot Nothing Then
										If HostApplication.ApplicationState.CurrentContact.ID <> contact.ID Then
											SelectedDateTime = Now
											If HostApplication.CurrentViewName = "Act.UI.IContactDetailView" Then
												' The host's current contact is replaced and shown
												' only in split-screen mode. The list-grid search
												' below runs either way, as long as the contact
												' detail view is active.
												If SplitScreenModeContact Then
													HostApplication.ApplicationState.CurrentContact = contact
													ACTAPPFunctions.ShowContact(HostApplication, contact)
												End If
												If HostApplication.ApplicationState.CurrentContactList IsNot Nothing Then

													' IndexOf gives the contact's position in the host's
													' current list. A result of -1 means the contact is
													' not listed, so the host grid is left alone.
													Dim contactIndex = HostApplication.ApplicationState.CurrentContactList.IndexOf(contact)

													If contactIndex <> -1 Then
														' The host's control named "grid" is used late-bound
														' as an Object, so Rows, DataSource, ID and row are
														' resolved at run time.
														Dim ControlSelect = ACTAPPFunctions.FindControl("grid", HostApplication)

														If ControlSelect IsNot Nothing Then

															SelectedDateTime = Now

															i = 0

															' The scan starts 100 rows before the expected
															' position to skip most rows. For example, index 250
															' starts the scan at row 150, while any index up to
															' 101 starts it at row 0.
															If contactIndex > 101 Then
																i = contactIndex - 100
															End If


															For j = i To ControlSelect.Rows.Count - 1

																RowObjectCurrent = ControlSelect.Rows(j)

																If (RowObjectCurrent.DataSource IsNot Nothing) Then

																	RowID = RowObjectCurrent.DataSource.ID
																	' Rows are matched by the ID of each row's data
																	' source. Setting row to the matching index moves
																	' the host grid's current row.
																	If RowID = contact.ID Then

																		ControlSelect.row = j

																		Exit For

																	End If

																End If

																' The scan is bounded by time rather than count. It
																' stops once the Seconds part of the elapsed
																' TimeSpan reaches 2, and if no match was found by
																' then the host grid stays where it was.
																If (DateTime.Now - SelectedDateTime).Seconds > 1 Then
																	Exit For
																Else

																End If

															Next

														End If

													End If

												End If

											End If

										End If

									End If
									If UiPanelPreview.Closed = False Then

									End If

								End If

							Case ACTData.ACTTableName.Accounts
								If UiPanelPreview.Closed = False Then

								End If

							Case ACTData.ACTTableName.Opportunities
								If usrGridExGeneric.gridEx.GetRow IsNot Nothing Then
									If usrGridExGeneric.gridEx.GetRow.AbsolutePosition > 0 Then
										' Opportunities follow the same pattern as contacts. The
										' current opportunity is replaced and shown only in
										' split-screen mode, and the host grid is searched only
										' while the opportunity view is active.
										Dim Opp = GetOpportunity(usrGridExGeneric.gridEx.GetRow)
										If HostApplication.ApplicationState.CurrentOpportunity IsNot Nothing Then

											' Opp.ID is read without a Nothing check, so an
											' unmapped row raises here and the exception ends up
											' in the outer Catch's log.
											If HostApplication.ApplicationState.CurrentOpportunity.ID <> Opp.ID Then
												If SplitScreenModeContact Then
													HostApplication.ApplicationState.CurrentOpportunity = Opp
													ACTAPPFunctions.ShowOpportunity(HostApplication, Opp)
												End If
												SelectedDateTime = Now
												If HostApplication.CurrentViewName = "Act.UI.IOpportunityView" Then

													If HostApplication.ApplicationState.CurrentOpportunities IsNot Nothing Then
														Dim OpporunityIndex = HostApplication.ApplicationState.CurrentOpportunities.IndexOf(Opp)
														If OpporunityIndex <> -1 Then
															Dim ControlSelect = ACTAPPFunctions.FindControl("grid", HostApplication)
															If ControlSelect IsNot Nothing Then
																SelectedDateTime = Now
																i = 0

																' Same windowing as for contacts: an index of 300
																' starts the scan at row 200.
																If OpporunityIndex > 101 Then
																	i = OpporunityIndex - 100
																End If
																For j = i To ControlSelect.Rows.Count - 1
																	RowObjectCurrent = ControlSelect.Rows(j)
																	If (RowObjectCurrent.DataSource IsNot Nothing) Then
																		RowID = RowObjectCurrent.DataSource.ID
																		If RowID = Opp.ID Then
																			ControlSelect.row = j
																			Exit For
																		End If
																	End If
																	If (DateTime.Now - SelectedDateTime).Seconds > 1 Then
																		Exit For
																	Else

																	End If

																Next
															End If
														End If
													End If
												End If
											End If
										End If
										If UiPanelPreview.Closed = False Then

										End If


									End If

								End If

							Case ACTData.ACTTableName.Companies
								If usrGridExGeneric.gridEx.GetRow IsNot Nothing Then
									If usrGridExGeneric.gridEx.GetRow.AbsolutePosition > 0 Then
										Dim company = GetCompany(usrGridExGeneric.gridEx.GetRow)
										If HostApplication.ApplicationState.CurrentCompany IsNot Nothing Then
											If HostApplication.ApplicationState.CurrentCompany.ID <> company.ID Then
												' Unlike contacts and opportunities, the current
												' company is replaced whenever it differs,
												' regardless of split-screen mode. Only the grid
												' search depends on the company list view being
												' active.
												HostApplication.ApplicationState.CurrentCompany = company
												SelectedDateTime = Now
												If HostApplication.CurrentViewName = "Act.UI.ICompanyListView" Then
													If HostApplication.ApplicationState.CurrentCompanyList IsNot Nothing Then
														Dim companyIndex = HostApplication.ApplicationState.CurrentCompanyList.IndexOf(company)
														If companyIndex <> -1 Then
															Dim ControlSelect = ACTAPPFunctions.FindControl("grid", HostApplication)
															If ControlSelect IsNot Nothing Then
																SelectedDateTime = Now
																i = 0
																If companyIndex > 101 Then
																	i = companyIndex - 100

																End If
																' The same time-bounded scan as for contacts,
																' matching each row's data-source ID against the
																' company ID.
																For j = i To ControlSelect.Rows.Count - 1
																	RowObjectCurrent = ControlSelect.Rows(j)
																	If RowObjectCurrent.DataSource IsNot Nothing Then
																		RowID = RowObjectCurrent.DataSource.ID
																		If RowID = company.ID Then
																			ControlSelect.row = j
																			Exit For
																		End If
																	End If
																	If (DateTime.Now - SelectedDateTime).Seconds > 1 Then
																		Exit For
																	Else
																	End If

																Next
															End If
														End If
													End If
												End If
											End If
										End If
										If UiPanelPreview.Closed = False Then
										End If
									End If

								End If
							Case ACTData.ACTTableName.Groups
								If usrGridExGeneric.gridEx.GetRow IsNot Nothing Then
									If usrGridExGeneric.gridEx.GetRow.AbsolutePosition > 0 Then
										Dim Group = GetGroup(usrGridExGeneric.gridEx.GetRow)
										If HostApplication.ApplicationState.CurrentGroup IsNot Nothing Then
											If HostApplication.ApplicationState.CurrentGroup.ID <> Group.ID Then
												' Groups follow the company path. The current group
												' is replaced whenever it differs, and the host grid
												' is searched only in the group list view.
												HostApplication.ApplicationState.CurrentGroup = Group
												SelectedDateTime = Now
												If HostApplication.CurrentViewName = "Act.UI.IGroupListView" Then
													If HostApplication.ApplicationState.CurrentGroupList IsNot Nothing Then
														Dim groupindex = HostApplication.ApplicationState.CurrentGroupList.IndexOf(Group)
														If groupindex <> -1 Then
															Dim ControlSelect = ACTAPPFunctions.FindControl("grid", HostApplication)
															If ControlSelect IsNot Nothing Then

																SelectedDateTime = Now
																i = 0
																If groupindex > 101 Then
																	i = groupindex - 100

																End If
																' The same time-bounded scan as for contacts,
																' starting 100 rows before the group's list index
																' when that index exceeds 101.
																For j = i To ControlSelect.Rows.Count - 1
																	RowObjectCurrent = ControlSelect.Rows(j)
																	If RowObjectCurrent.DataSource IsNot Nothing Then
																		RowID = RowObjectCurrent.DataSource.ID
																		If RowID = Group.ID Then
																			ControlSelect.row = j
																			Exit For
																		End If
																	End If
																	If (DateTime.Now - SelectedDateTime).Seconds > 1 Then
																		Exit For
																	Else

																	End If

																Next
															End If
														End If
													End If
												End If
											End If
										End If
										If UiPanelPreview.Closed = False Then

										End If
									End If
								End If
							Case ACTData.ACTTableName.ProjectTasks
								If UiPanelPreview.Closed = False Then

								End If
							Case ACTData.ACTTableName.Activities
								If UiPanelPreview.Closed = False Then

								End If
							Case ACTData.ACTTableName.ActivityFailures

							Case ACTData.ACTTableName.ActivityParties

							Case ACTData.ACTTableName.Issues

							Case ACTData.ACTTableName.SalesOrders

							Case ACTData.ACTTableName.SalesOrderItems

							Case ACTData.ACTTableName.CustomSubEntities
								' Custom sub-entities are not pushed to the host. Instead, when
								' the split container is in horizontal mode, it is positioned on
								' the selected record.
								Dim CustomSubEn As CustomSubEntityGallanex = GetCustomSubEntity(usrGridExGeneric.gridEx.GetRow)
								If SplitContainerGetViewMode = SplitterMode.Horizontal Then
									SplitContainerSetRecordPosition(CustomSubEn)
								End If

								If UiPanelPreview.Closed = False Then

								End If


							Case ACTData.ACTTableName.TypeTable

							Case ACTData.ACTTableName.NotActiveBizAction

							Case ACTData.ACTTableName.NotActiveCustomEntities

							Case ACTData.ACTTableName.VW_BizActionWithProjectTask

							Case ACTData.ACTTableName.ActionsByOwnerProjectTask

							Case ACTData.ACTTableName.All

							Case ACTData.ACTTableName.Documents_Engine
								If UiPanelPreview.Closed = False Then
									' With the preview open, the document path is read from the
									' "DOCUMENT AttachmentFileName" column of the focused row.
									' DirectCast to DataRowView requires the grid to be bound
									' through a DataView, otherwise it throws into the outer
									' Catch.
									Dim focusedRow As GridEXRow = Me.usrGridExGeneric.GridEX.GetRow()
									Dim focusedDataRow As DataRow = DirectCast(focusedRow.DataRow, DataRowView).Row

									' Convert.ToString accepts a DBNull value, so a row without a
									' file name does not throw here.
									Dim filePath As String = Convert.ToString(focusedDataRow("DOCUMENT AttachmentFileName"))

									If File.Exists(filePath) Then

									Else


									End If

								End If

							Case ACTData.ACTTableName.Communication


						End Select
					End If

				End If
			Else

			End If

			' After any table-specific sync, the menu conditions are reset and the label shows the
			' selection count, the same as on the no-selection path.
			SetMenuConditions(False)

			Try

			Catch ex As Exception
				LogError.Write(ex, "TagMode")
			End Try

			lblSelectedText.Text = "Selected " & usrGridExGeneric.GridEX.SelectedItems.Count.ToString

		Catch ex As Exception
			LogError.Write(ex, "GridEX1_SelectionChanged")
		End Try

	End Sub

	''' <summary>
	''' Turns a double-click on the grid into the control's own EventDoubleClicked event, carrying
	''' the entity behind the focused row.
	''' </summary>
	Private Sub GridEX1_DoubleClickSelected(sender As Object, e As EventArgs)

		Try

			' Double-clicks are handled only in User entity view mode; in any other mode nothing
			' is raised.
			If EntityViewMode = EntityViewMode.User Then

				Dim CustomSubEntity1 As CustomSubEntityGallanex = Nothing

				Dim Contact1 As Contact = Nothing
				Dim Company1 As Company = Nothing
				Dim Group1 As Group = Nothing
				Dim Opportunity1 As Opportunity = Nothing


				' At most one entity variable is filled, chosen by HostTableName. Tables listed
				' without a body leave all four variables as Nothing, and subscribers then rely on
				' the binding-source fields instead.
				Select Case HostTableName


					Case ACTData.ACTTableName.Accounts

					Case ACTData.ACTTableName.Activities

					Case ACTData.ACTTableName.ActivityFailures

					Case ACTData.ACTTableName.ActivityParties

					Case ACTData.ACTTableName.All

					Case ACTData.ACTTableName.ActionsByOwnerProjectTask

					Case ACTData.ACTTableName.Communication

					Case ACTData.ACTTableName.Companies
						Company1 = GetCompany(usrGridExGeneric.gridEx.GetRow)
					Case ACTData.ACTTableName.Contacts
						Contact1 = GetContact(usrGridExGeneric.gridEx.GetRow)
					Case ACTData.ACTTableName.CustomSubEntities
						CustomSubEntity1 = GetCustomSubEntity(usrGridExGeneric.gridEx.GetRow)
					Case ACTData.ACTTableName.Documents_Engine

					Case ACTData.ACTTableName.Groups
						Group1 = GetGroup(usrGridExGeneric.gridEx.GetRow)
					Case ACTData.ACTTableName.Issues

					Case ACTData.ACTTableName.NotActiveBizAction

					Case ACTData.ACTTableName.NotActiveCustomEntities

					Case ACTData.ACTTableName.Opportunities
						Opportunity1 = GetOpportunity(usrGridExGeneric.gridEx.GetRow)
					Case ACTData.ACTTableName.ProjectTasks

					Case ACTData.ACTTableName.SalesLeads

					Case ACTData.ACTTableName.SalesOrderItems

					Case ACTData.ACTTableName.SalesOrders

					Case ACTData.ACTTableName.TypeTable

					Case ACTData.ACTTableName.VW_BizActionWithProjectTask

				End Select


				' The arguments combine the resolved entity (or Nothing) with
				' EntityBindingSource.Current, the entity name and manager, the binding source
				' itself, the underlying grid and the preferences. Handlers therefore get both the
				' Act object and the bound row.
				Dim ev1 As New CustomDoubleClickEventArgs(CustomSubEntity1,
																									EntityBindingSource.Current,
																									EntityName,
																									EntityManager,
																									EntityBindingSource,
																									usrGridExGeneric.gridEx,
																									PreferencesEntity,
																									Contact1,
																									Company1,
																									Group1,
																									Opportunity1)
				' The incoming sender is passed on unchanged rather than replaced by this control.
				RaiseEvent EventDoubleClicked(sender, ev1)

			End If


		Catch ex As Exception
			LogError.Write(ex, "GridEX1_DoubleClickSelected")
		End Try

	End Sub

End Class
