' Handles the entity view's grid commands, its shutdown when the host logs off or closes, and the
' saving and loading of its view preferences. Two preference objects are shared: Preferences
' supplies shared settings and panel layout file names, and PreferencesEntity is the per-entity
' store that SavePreferences writes and LoadPreferences reads. LoadPreferences first builds
' PreferencesEntity from the logon state, then applies its values to the toolbar, panels,
' splitter, grid layout and dashboard. The logoff and closing handlers save the pending sub-item
' and the preferences, then set isLoggingOff so that the sequence runs only once.
Imports Act.Framework.CustomEntities
Imports Act.UI.Core
Imports Act.UI.Core.Common
Imports Act.UI.Core.Forms
Imports Act.Framework
Imports Act.UI
Imports DevExpress.XtraPivotGrid
Imports Janus.Windows.GridEX
Imports DevExpress.XtraCharts
Imports DevExpress.XtraCharts.Designer
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Classes.ACTDatabase


Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Data
Imports Gallanex.Common.Data.Utilities
Imports Gallanex.Common.Data.SpecialFolders

Imports Gallanex.Common.Classes.Integration
Imports Gallanex.Common.Classes.Integration.Utilities
Imports Gallanex.Common.Classes.Integration.Lookups
Imports Gallanex.Common.Classes.Integration.Sync

Imports Gallanex.Common.Classes.Matrix
Imports Gallanex.Common.Classes.Analytics
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports Gallanex.Common.Constants
Imports Gallanex.Common.Shared
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.DragDrop
Imports Gallanex.Common.ImportExport

Imports gdata = Gallanex.API.IRIS.Gdata
Imports gcalendar = Gallanex.API.IRIS.GCalendar
Imports gextension = Gallanex.API.IRIS.GExtension
Imports System.Experimental
Imports System.Experimental.ThreadLocal
Imports Gallanex.Common.PivotGrid

Partial Public Class usrViewGeneric
	Inherits System.Windows.Forms.UserControl

#Region " GridEX Specific Procedures "


	''' <summary>
	''' Shows a warning that points the user to the details view menu; nothing is deleted from here.
	''' </summary>
	Private Sub NoteDelete()

		MessageBox.Show("Not implemented at this time. Please go to the details view and use the menu to delete.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning)
	End Sub

	Private Sub NoteDuplicate()
		MessageBox.Show("Not implemented at this time in the ACT! SDK.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning)
	End Sub


	''' <summary>
	''' Acts on the opportunity the host application reports as current, not on a row passed in from
	''' the grid.
	''' </summary>
	Private Sub OpportunityEdit()
		ACTAPPFunctions.ShowOpportunity(HostApplication, HostApplication.ApplicationState.CurrentOpportunity)
	End Sub
	Private Sub OpportunityDelete()
		MessageBox.Show("Not implemented at this time. Please go to the details view and use the menu to delete.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning)
	End Sub

	''' <summary>
	''' Duplicates through the host's opportunity manager, so the result depends on the host's
	''' current opportunity selection.
	''' </summary>
	Private Sub OpportunityDuplicate()
		HostApplication.UIOpportunityManager.DuplicateOpportunity(HostApplication.ApplicationState.CurrentOpportunity)
	End Sub
	''' <summary>
	''' The isLoggingOff check makes this sequence run once even if both logoff and UI closing fire.
	''' Host handlers are removed first so that no further host events reach the control while it
	''' saves. The pending sub-item is saved before the preferences, and the entity descriptor and
	''' manager are released last.
	''' </summary>
	Private Sub HostApplicationBeforeLogoff(ByVal sender As Object, ByVal e As System.EventArgs)
		If isLoggingOff = True Then Exit Sub
		RemoveHostAppplicationHandlers()
		SubItemSave(EntityBindingSource, New System.EventArgs)
		SavePreferences()
		EntityDescriptor = Nothing
		EntityManager = Nothing
		isLoggingOff = True
	End Sub


	''' <summary>
	''' Same shutdown sequence as on logoff and guarded by the same flag, but EntityManager is left
	''' set.
	''' </summary>
	Private Sub HostApplicationUIClosing(ByVal sender As Object, ByVal e As System.EventArgs)
		If isLoggingOff = True Then Exit Sub
		RemoveHostAppplicationHandlers()
		SubItemSave(EntityBindingSource, New System.EventArgs)
		SavePreferences()
		EntityDescriptor = Nothing
		isLoggingOff = True
	End Sub

	''' <summary>
	''' Shows a message only when the save succeeds. The layout name is the file name without the
	''' entity prefix and the ".Layout" suffix: with EntityName "Contact", "Contact.MyView.Layout"
	''' becomes "MyView". The both-view file name is used when the splitter is in Both mode,
	''' otherwise the list-view name.
	''' </summary>
	Private Sub SavePreferencesEntityMessage(ByVal lDisplayMessge As Boolean)
		If SavePreferences() = True Then
			If SplitContainerGetViewMode() = GallanexEnumorators.SplitterMode.Both Then
				MessageBox.Show("The layout named '" & CurrentGridExLayoutFileNameBothView.Replace(EntityName & ".", "").Replace(".Layout", "") & "' has been saved.", "Gallanex.UI.Impact.v4", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
			Else
				MessageBox.Show("The layout named '" & CurrentGridExLayoutFileNameListView.Replace(EntityName & ".", "").Replace(".Layout", "") & "' has been saved.", "Gallanex.UI.Impact.v4", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
			End If
		End If
	End Sub
	''' <summary>
	''' Public entry that delegates to the parameterless SavePreferences and returns its result.
	''' </summary>
	Public Function SavePreferences(ByVal isClosing As Boolean) As Boolean
		Return SavePreferences()

	End Function

	''' <summary>
	''' Returns True only when every step completes. Any exception is logged and False is returned,
	''' and the steps after the failing one are not written.
	''' </summary>
	Friend Function SavePreferences() As Boolean
		Try

			''============================================================
			''========================= View Mode ========================
			If HostFramework.IsLoggedOn AndAlso (HostFramework.Users.GetUser(HostFramework.Contacts.GetMyRecord).Role.Equals(HostFramework.Roles.Role_Administrator) _
 Or HostFramework.Users.GetUser(HostFramework.Contacts.GetMyRecord).Role.Equals(HostFramework.Roles.Role_Manager) = True) Then
				' Only administrators and managers persist the toolbar layout, which matches
				' LoadPreferences letting only those roles customise the toolbar.
				ToolbarFunctions.ToolbarSaveLayout(ToolbarFileName, UiCommandManager1)
			End If
			' Panel layouts are saved for every user to an entity-specific file named by
			' Preferences.
			PanelFunctions.PanelSaveLayouts(Preferences.PanelLayoutsFileName(EntityName), UiPanelManager1)

			''============================================================
			''========================= Quick Access ========================
			If PanelTagMode.Visible = True Then
				' Flags are stored as the text "TRUE" or "FALSE", and LoadPreferences tests for
				' exactly "TRUE".
				PreferencesEntity.SetValue("PanelTagMode", "TRUE")
			Else
				PreferencesEntity.SetValue("PanelTagMode", "FALSE")
			End If

			''============================================================
			''========================= GridEx LAYOUT  ===================
			LayoutSaveGridEx()

			''============================================================
			''========================= Splitter ========================
			PreferencesEntity.SetValue("Splitter.ViewMode", SplitContainerGetViewMode())
			' Orientation is stored as text, and loading treats any value other than "Horizontal"
			' as vertical.
			If SplitContainer1.Orientation = Orientation.Horizontal Then
				PreferencesEntity.SetValue("Splitter.Orientation", "Horizontal")
			Else
				PreferencesEntity.SetValue("Splitter.Orientation", "Vertical")
			End If
			' Loading parses this value with Convert.ToInt32 and skips it silently if parsing
			' fails.
			PreferencesEntity.SetValue("Splitter.Distance", SplitContainer1.SplitterDistance)

			Return True
		Catch ex As Exception
			LogError.Write(ex, "usrGridExControl:SavePreferences: " & EntityName)
		End Try

		Return False
	End Function
	''' <summary>
	''' Replaces the shared preference object. LoadPreferences reads SharedPreferences and the panel
	''' file names from it, so it has to be set before LoadPreferences runs.
	''' </summary>
	Public Sub LoadPreferencesNetwork(ByVal Preferences As Preferences_Impact)
		Try


			Me.Preferences = Preferences

		Catch ex As Exception
			LogError.Write(ex, "LoadNetworkPreferences")
		End Try
	End Sub
	''' <summary>
	''' Injects a ready-made view preference object instead of building one from the workgroup files
	''' as LoadPreferences does.
	''' </summary>
	Public Sub LoadPreferences(ByVal PreferencesEntity As Preferences_View)
		Try
			Me.PreferencesEntity = PreferencesEntity
		Catch ex As Exception
			LogError.Write(ex, "PreferencesEntity")
		End Try
	End Sub
	''' <summary>
	''' Runs in two guarded stages. If building PreferencesEntity fails, the error is logged and the
	''' second stage still runs with whatever PreferencesEntity already held.
	''' </summary>
	Public Sub LoadPreferences()
		Try

			'===========================================================
			' Load preference objects depending on whether we are in
			' Disconnected mode or not

			''============================================================
			''========================= Preferences Entitiy ========================

			Dim LocalFileName, LocalFilePath, LocalPrefix As String
			frmSubEntityItemEditGallanex = Nothing
			LocalFilePath = System.Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\Gallanex Impact V4\\Gallanex.UI.Toolkit\"

			' When not logged on, the prefix is a folder under the application's startup path. For
			' example, StartupPath "C:\App" with database "Demo" gives "C:\App\Workgroup
			' Path\Demo\". When logged on, the host's workgroup path and current database are
			' used.
			If HostFramework.IsLoggedOn = False Then
				LocalPrefix = System.Windows.Forms.Application.StartupPath & "\Workgroup Path\" & DisconnectedDatabaseName & "\"
				LocalFileName = DisconnectedDatabaseName
			Else
				LocalPrefix = HostFramework.SupplementalFileManager.Workgroup.Path.ToString
				LocalFileName = HostFramework.CurrentDatabase
			End If

			' Preferences are shared only when SharedPreferences is exactly "TRUE"; any other
			' value, including empty, passes False.
			PreferencesEntity = New Preferences_View(LocalFilePath, LocalPrefix, LocalFileName, EntityName, IIf(Preferences.SharedPreferences = "TRUE", True, False), UniquePreferenceFolderName)

		Catch ex As Exception
			LogError.Write(ex, "usrGridExControl:PreferencesEntity")
		End Try

		' Before any user layout is applied, the toolbar (here) and the panels (further down) are
		' written to factory files, so the factory copies hold the control's built-in layout that
		' the load calls receive alongside the user files.
		Try

			'==========================================================================
			' Load preference layout for controls on this component

			''============================================================
			''========================= View Mode ========================
			ToolbarFunctions.ToolbarSaveLayout(ToolbarFactoryFileName, UiCommandManager1)
			If True Then
				' The last argument is True only when a host application is attached.
				ToolbarFunctions.ToolbarLoadLayout(ToolbarFileName, ToolbarFactoryFileName, UiCommandManager1, IIf(HostApplication Is Nothing, False, True))
				' Customisation controls are enabled for administrators and managers only, and
				' disabled for everyone else or when not logged on.
				If HostFramework.IsLoggedOn AndAlso (HostFramework.Users.GetUser(HostFramework.Contacts.GetMyRecord).Role.Equals(HostFramework.Roles.Role_Administrator) _
				  Or HostFramework.Users.GetUser(HostFramework.Contacts.GetMyRecord).Role.Equals(HostFramework.Roles.Role_Manager) = True) Then
					uiToolbarV4.AllowCustomize = Janus.Windows.UI.InheritableBoolean.True
					uiToolbarV4.ShowCustomizeButton = Janus.Windows.UI.InheritableBoolean.True
					uiToolbarV4.ShowAddRemoveButton = Janus.Windows.UI.InheritableBoolean.True
					UiCommandManager1.ShowQuickCustomizeMenu = True
				Else
					uiToolbarV4.AllowCustomize = Janus.Windows.UI.InheritableBoolean.False
					uiToolbarV4.ShowCustomizeButton = Janus.Windows.UI.InheritableBoolean.False
					uiToolbarV4.ShowAddRemoveButton = Janus.Windows.UI.InheritableBoolean.False
					UiCommandManager1.ShowQuickCustomizeMenu = False
				End If
			End If


			' Load Custom 1 

			Dim lCustom1PanelCaption As String
			' Falls back to the caption "Custom 1" when no field name has been saved.
			lCustom1PanelCaption = PreferencesEntity.GetValue(EntityName & ".Filter.CurrentCustom1FieldName")
			If lCustom1PanelCaption = String.Empty Then
				SetCustom1PanelCaption("Custom 1")
			Else
				SetCustom1PanelCaption(lCustom1PanelCaption)
			End If

			' ViewBoth opens the panels and TabularView closes them. Other modes leave them as
			' they are, and the same choice is applied again after the panel layouts load.
			Select Case EntityViewMode
				Case Is = GallanexEnumorators.EntityViewMode.ViewBoth : PanelStates(True, UiPanelManager1)
				Case Is = GallanexEnumorators.EntityViewMode.TabularView : PanelStates(False, UiPanelManager1)
			End Select

			' A missing or non-"TRUE" value hides the toolbar, and the menu adjustments below are
			' skipped.
			If PreferencesEntity.GetValue("Toolbar.Visible") = "TRUE" Then
				uiToolbarV4.Visible = True

				Select Case EntityViewMode
					Case Is = GallanexEnumorators.EntityViewMode.ViewBoth
						' With popup editing, the view-switch and record-navigation commands are
						' hidden, and the grid's own record navigator is turned on in their place.
						If Preferences.GetValue("SubEntity.DetailsView.EditInPopupWindow") = "TRUE" Then
							mnuViewDetails1.Visible = Janus.Windows.UI.InheritableBoolean.False
							mnuViewBoth1.Visible = Janus.Windows.UI.InheritableBoolean.False
							mnuViewList1.Visible = Janus.Windows.UI.InheritableBoolean.False
							mnuNavFirst1.Visible = Janus.Windows.UI.InheritableBoolean.False
							mnuNavBack1.Visible = Janus.Windows.UI.InheritableBoolean.False
							mnuNavPositiontext1.Visible = Janus.Windows.UI.InheritableBoolean.False
							mnuNavNext1.Visible = Janus.Windows.UI.InheritableBoolean.False
							mnuNavLast1.Visible = Janus.Windows.UI.InheritableBoolean.False
							Separator9.Visible = Janus.Windows.UI.InheritableBoolean.False
							usrGridExGeneric.GridEX.RecordNavigator = True
						Else
							mnuViewDetails1.Visible = Janus.Windows.UI.InheritableBoolean.True
							mnuViewBoth1.Visible = Janus.Windows.UI.InheritableBoolean.True
							mnuViewList1.Visible = Janus.Windows.UI.InheritableBoolean.True
							mnuNavFirst1.Visible = Janus.Windows.UI.InheritableBoolean.True
							mnuNavBack1.Visible = Janus.Windows.UI.InheritableBoolean.True
							mnuNavPositiontext1.Visible = Janus.Windows.UI.InheritableBoolean.True
							mnuNavNext1.Visible = Janus.Windows.UI.InheritableBoolean.True
							mnuNavLast1.Visible = Janus.Windows.UI.InheritableBoolean.True
							Separator9.Visible = Janus.Windows.UI.InheritableBoolean.True
						End If
					Case Else
						mnuViewDetails1.Visible = Janus.Windows.UI.InheritableBoolean.True
						mnuViewBoth1.Visible = Janus.Windows.UI.InheritableBoolean.True
						mnuViewList1.Visible = Janus.Windows.UI.InheritableBoolean.True
						mnuNavFirst1.Visible = Janus.Windows.UI.InheritableBoolean.True
						mnuNavBack1.Visible = Janus.Windows.UI.InheritableBoolean.True
						mnuNavPositiontext1.Visible = Janus.Windows.UI.InheritableBoolean.True
						mnuNavNext1.Visible = Janus.Windows.UI.InheritableBoolean.True
						mnuNavLast1.Visible = Janus.Windows.UI.InheritableBoolean.True
						Separator9.Visible = Janus.Windows.UI.InheritableBoolean.True
				End Select
			Else
				uiToolbarV4.Visible = False
			End If
			' This only turns the tag panel on; otherwise its visibility stays as designed.
			If PreferencesEntity.GetValue("PanelTagMode") = "TRUE" Then PanelTagMode.Visible = True


			'================================================================
			' Select the right date to filter on

			DateFieldPanelCaption(PreferencesEntity.GetValue(EntityName & ".Filter.CurrentDateField"))

			''============================================================
			''========================= Splitter ========================
			' Set the orientation of the Splitter Control
			Try
				' Orientation is set before the distance so that the distance applies to the final
				' orientation.
				If PreferencesEntity.GetValue("Splitter.Orientation") = "Horizontal" Then
					SplitContainerSetOrientation(Orientation.Horizontal)
				Else
					SplitContainerSetOrientation(Orientation.Vertical)
				End If
				' An empty value is skipped, and text that does not parse is ignored, so the
				' splitter keeps its current size. A value of "250" sets the distance to 250.
				If PreferencesEntity.GetValue("Splitter.Distance") <> String.Empty Then
					Dim lSplitterDistance As Integer
					lSplitterDistance = 0
					Try
						lSplitterDistance = Convert.ToInt32(PreferencesEntity.GetValue("Splitter.Distance"))
						SplitContainerSetSize(lSplitterDistance)
					Catch ex As Exception
					End Try
				End If

				' Panel1 is collapsed and Panel2 shown on every load, whatever view mode was
				' saved.
				If True Then
					SplitContainer1.Panel2Collapsed = False
					SplitContainer1.Panel1Collapsed = True
				Else
					SplitContainerSetViewMode(PreferencesEntity.GetValue("Splitter.ViewMode"), False)
				End If
			Catch ex As Exception
				LogError.Write(ex, "usrGridExControl:LoadPreferences:splitter " & EntityName)
			End Try

			''============================================================
			''========================= GridEx LAYOUT  ===================
			LayoutLoadGridEx()

			''============================================================
			''========================= PANEL LAYOUT  ===================
			Try
				' The factory layout is saved before the user layout is loaded. The view-mode
				' panel state is then reapplied so that it overrides the loaded layout.
				PanelFunctions.PanelSaveLayouts(Preferences.PanelLayoutsFactoryFileName(EntityName), UiPanelManager1)
				PanelFunctions.PanelLoadLayouts(Preferences.PanelLayoutsFileName(EntityName), UiPanelManager1)
				Select Case EntityViewMode
					Case Is = GallanexEnumorators.EntityViewMode.ViewBoth : PanelStates(True, UiPanelManager1)
					Case Is = GallanexEnumorators.EntityViewMode.TabularView : PanelStates(False, UiPanelManager1)
				End Select
			Catch ex As Exception
				LogError.Write(ex, "usrEntityGridEx:New:LoadPreferences")
			End Try

			Try
				' The mode-specific changes run last, so they override the toolbar, panel and grid
				' settings applied above.
				Select Case EntityViewMode
					Case Is = GallanexEnumorators.EntityViewMode.ViewChart
						uiPanelChart.CaptionVisible = Janus.Windows.UI.InheritableBoolean.False
						uiPanelPivot.CaptionVisible = Janus.Windows.UI.InheritableBoolean.False
						Dim Mode As GallanexEnums.EntityDashboardMode
						' The dashboard mode is stored as "0", "1" or "2". Any other value,
						' including empty, falls back to the grid. For example, "2" shows the
						' pivot grid and hides the chart and the grid.
						Select Case PreferencesEntity.GetValue("DashBoardMode.EntityDashboardMode")
							Case Is = "0" : Mode = GallanexEnums.EntityDashboardMode.GridEX
							Case Is = "1" : Mode = GallanexEnums.EntityDashboardMode.Chart
							Case Is = "2" : Mode = GallanexEnums.EntityDashboardMode.Pivot
							Case Else : Mode = GallanexEnums.EntityDashboardMode.GridEX
						End Select
						Select Case Mode
							Case Is = GallanexEnums.EntityDashboardMode.Chart
								ChartVisible(True)
								PivotGridVisible(False)
								GridExVisible(False)
							Case Is = GallanexEnums.EntityDashboardMode.Pivot
								ChartVisible(False)
								PivotGridVisible(True)
								GridExVisible(False)
							Case Else
								ChartVisible(False)
								PivotGridVisible(False)
								GridExVisible(True)
						End Select
						' Each dashboard option is turned on only when its stored value is exactly
						' "TRUE".
						If PreferencesEntity.GetValue("DashBoardMode.ShowToolbar") = "TRUE" Then
							ShowToolbar(True)
						Else
							ShowToolbar(False)
						End If
						If PreferencesEntity.GetValue("DashBoardMode.ShowQuery") = "TRUE" Then
							ShowQuery(True)
						Else
							ShowQuery(False)
						End If
						If PreferencesEntity.GetValue("DashBoardMode.ShowPanels") = "TRUE" Then
							ShowPanels(True)
						Else
							ShowPanels(False)
						End If
						If PreferencesEntity.GetValue("DashBoardMode.ShowTotalRow") = "TRUE" Then
							ShowTotalRow(True)
						Else
							ShowTotalRow(False)
						End If
						usrGridExGeneric.pnlLeftLookup.Visible = False
					Case Is = GallanexEnumorators.EntityViewMode.ViewDashBoard
						' The dashboard hides the toolbar even when Toolbar.Visible was "TRUE",
						' and forces the custom, options and date panels open.
						uiToolbarV4.Visible = False
						PanelStates(True, UiPanelManager1)
						uiPanelCustom1.Closed = False
						uiPanelOptions.Closed = False
						uiPanelDates.Closed = False
						uiToolbarV4.Commands("mnuViewDetails").Visible = Janus.Windows.UI.InheritableBoolean.False
						uiToolbarV4.Commands("mnuViewBoth").Visible = Janus.Windows.UI.InheritableBoolean.False
						uiToolbarV4.Commands("mnuViewList").Visible = Janus.Windows.UI.InheritableBoolean.False
						' The grid is checked for Nothing only in this branch; the other branches
						' use usrGridExGeneric directly.
						If Not usrGridExGeneric Is Nothing Then
							usrGridExGeneric.GridEX.EnterKeyBehavior = EnterKeyBehavior.None
							usrGridExGeneric.GridEX.FilterMode = FilterMode.None

							usrGridExGeneric.GridEX.RecordNavigator = True
							usrGridExGeneric.GridEX.ScrollBars = Janus.Windows.GridEX.ScrollBars.Vertical
						End If

					Case Is = GallanexEnumorators.EntityViewMode.TabularView
						' Only inside the database-reports host, and only for the form tables
						' listed, are the panels closed and the view, navigation and
						' layout-details commands hidden. Other tables keep the settings applied
						' above.
						If HostApplicationType = GallanexEnumorators.HostApplicationType.Gallanex_Common_DatabaseReports Then
							Select Case HostTableName
								Case ACTData.ACTTableName.ContactForm, ACTData.ACTTableName.OpportunityForm, ACTData.ACTTableName.CompanyForm, ACTData.ACTTableName.UserForm
									PanelStates(False, UiPanelManager1)
									uiToolbarV4.Commands("mnuViewDetails").Visible = Janus.Windows.UI.InheritableBoolean.False
									uiToolbarV4.Commands("mnuViewBoth").Visible = Janus.Windows.UI.InheritableBoolean.False
									uiToolbarV4.Commands("mnuViewList").Visible = Janus.Windows.UI.InheritableBoolean.False
									uiToolbarV4.Commands("mnuNavFirst").Visible = Janus.Windows.UI.InheritableBoolean.False
									uiToolbarV4.Commands("mnuNavBack").Visible = Janus.Windows.UI.InheritableBoolean.False
									uiToolbarV4.Commands("mnuNavPositiontext").Visible = Janus.Windows.UI.InheritableBoolean.False
									uiToolbarV4.Commands("mnuNavNext").Visible = Janus.Windows.UI.InheritableBoolean.False
									uiToolbarV4.Commands("mnuNavLast").Visible = Janus.Windows.UI.InheritableBoolean.False
									uiToolbarV4.Commands("Separator").Visible = Janus.Windows.UI.InheritableBoolean.False
									uiToolbarV4.Commands("mnuLayoutDetailsDropDown").Visible = Janus.Windows.UI.InheritableBoolean.False
									uiToolbarV4.Commands("mnuLayoutDetailsDesigner").Visible = Janus.Windows.UI.InheritableBoolean.False
							End Select
						End If
					' The pivot view hides only the grid's lookup panel.
					Case Is = GallanexEnumorators.EntityViewMode.ViewPivot
						usrGridExGeneric.uiPanelLookup.Visible = False
				End Select

			Catch ex As Exception
				LogError.Write(ex, "usrGridExControl:LoadPreferences:EntityViewMode " & EntityName)
			End Try

		Catch ex As Exception
			' Catches anything the inner handlers did not, such as failures in the toolbar or menu
			' stage, and logs it with the entity name.
			LogError.Write(ex, "usrGridExControl:LoadPreferences: " & EntityName)
		End Try
	End Sub

#End Region


End Class
