' Implements the menu actions of a generic entity list view. These actions turn selected grid rows
' into company, group or contact lookups for the host application, open the column customisation
' dialog, print the grid with an optional chart image, and toggle edit, tag and card modes. They
' also keep the grid's sort keys in step with the host's current list sort. Each action reads the
' grid's selection or mode, passes the work to shared helpers, and writes the result into the
' host's application state or the entity preferences (EditSwitch, TagModeSwitch). Each private
' routine wraps its body in a Try block that logs any exception under a label instead of
' rethrowing it.
Imports System.Collections.Generic
Imports System.ComponentModel
Imports Janus.Windows.GridEX
Imports Act.Framework
Imports Act.Framework.Companies
Imports Act.Framework.Companies.CompanyHelper
Imports Act.Framework.Contacts.ContactHelper
Imports Act.Framework.MutableEntities
Imports Act.Framework.Groups
Imports Act.Framework.Groups.GroupHelper
Imports Act.Shared
Imports Act.Shared.Collections
Imports Act.UI
Imports Gallanex.Common.GridEx.frmSelectColumnsGeneric
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Classes.ACTData
Imports Act.Framework.CustomEntities

Imports Act.Framework.ConflictDetection
Imports Act.Framework.MultiValue
Imports Act.Framework.Data
Imports Act.Framework.DatabaseUpgrades
Imports Act.Framework.ReportingServices
Imports Act.Framework.SchemaUpgrades
Imports Act.Framework.Security

Imports Act.Shared.Licensing

Imports Janus.Windows.EditControls

Imports Gallanex.Common.DocEngine
Imports Act.UI.ImportWizard
Imports Act.UI.Common

Imports Act.Framework.Opportunities.OpportunityHelper


Imports Janus.Windows.UI.Dock


Imports System.Windows.Forms
Imports Act.UI.MultiValue

Imports Janus.Windows.Schedule
Imports Janus.Windows.Schedule.Dialogs
Imports Janus.Windows.Schedule.Providers.ICalendar

Imports System.Drawing.Drawing2D

Imports Gallanex.Common.Data
Imports Gallanex.Common.Toolkit
Imports Gallanex.Common.Toolkit.SQL

Imports Act.Framework.Opportunities
Imports Act.Framework.Calendars
Imports Act.Framework.Contacts
Imports Act.Framework.Calendars.Recurrency
Imports Act.Framework.Tasks

Imports Gallanex.Common.DocEngine.HTML.Structure
Imports Gallanex.Common.DocEngine.HTML.Styles
Imports Gallanex.Common.DocEngine.Global

Imports Gallanex.Common.WebService

Imports Gallanex.Common.Utilities

Imports Janus.Windows.FilterEditor

Imports Gallanex.Common.GridEx

Imports System.IO



Imports System.Data

Imports Act.Framework.Templates
Imports Act.Framework.Filters

Imports System.Globalization

Imports Janus.Windows.CalendarCombo

Imports Gallanex.Common.Views.UI

Imports DevExpress.Data
Imports DevExpress.XtraCharts
Imports DevExpress.XtraCharts.Forms
Imports DevExpress.XtraCharts.Designer
Imports DevExpress.Utils
Imports DevExpress.Utils.LocalizationExtender
Imports DevExpress.XtraPivotGrid
Imports DevExpress.PivotGrid

Imports Gallanex.Common.Data.MultiValue
Imports Gallanex.Common.Data.Filters


Imports Act.Framework.ConflictDetection.ConflictDetectionHelper
Imports Act.Framework.Notes

Partial Public Class usrViewGeneric
	Inherits System.Windows.Forms.UserControl




#Region "   Declarations    "

#End Region


#Region " Menus "





#Region "  Lookups  "

	''' <summary>
	''' Builds a company list from the grid rows through the shared helper, makes it the host's
	''' current company list and shows the host's company list view. A single selected row skips the
	''' prompt and calls the helper with the same arguments as the No answer; with several rows, Yes
	''' passes False as the fifth argument and No passes True.
	''' </summary>
	Private Sub CreateLookupCompanies()
		Try
			' Every lookup starts from the selection, so an empty selection stops here before any
			' helper is called.
			If usrGridExGeneric.GridEX.SelectedItems.Count = 0 Then
				MessageBox.Show("Please select a row from the list.                                  ", "Gallanex.UI.Impact.v4", MessageBoxButtons.OK, MessageBoxIcon.Information)
				Exit Sub
			End If

			If usrGridExGeneric.GridEX.SelectedItems.Count = 1 Then
				Dim theCompanyList As CompanyList = Gallanex.Common.Classes.CustomSubEntity.CreateLookupGridExCustomEntityCompanies(HostApplication, HostFramework, False, usrGridExGeneric.GridEX, True, False, RecordGUIDColumnKey, EntityManager)
				' A Nothing result is reported as no attached companies, using the company label
				' from the host preferences, and the host's current list stays unchanged.
				If theCompanyList Is Nothing Then
					MessageBox.Show("No " & Preferences.GetValue("ACT.Entity.Company.Text") & "(s) attached.", "Gallanex.UI.Impact.v4", MessageBoxButtons.OK, MessageBoxIcon.Information)
				Else
					'--- Create new company tab in the View Stack
					If HostApplication IsNot Nothing Then
						' The new list is assigned before ShowListView so the list view opens on
						' the lookup; both steps are skipped when no host is present.
						HostApplication.ApplicationState.CurrentCompanyList = theCompanyList
						'--- No need, CurrentCompanyList_AfterDefine functionality will open the tree
						HostApplication.UICompanyManager.ShowListView()
					End If
				End If
			Else
				' The row count appears twice in the prompt, e.g. with 4 rows it asks about "the 4
				' selected rows" and offers to look up "4 selected rows only".
				If MessageBox.Show("Create a lookup from the " & usrGridExGeneric.GridEX.SelectedItems.Count.ToString & " selected rows?" & vbCr & vbCr & "Click 'YES' to lookup " & usrGridExGeneric.GridEX.SelectedItems.Count.ToString & " selected rows only." & vbCr & "Click 'NO' to lookup ALL rows.", "Lookup", MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
					Dim theCompanyList As CompanyList = Gallanex.Common.Classes.CustomSubEntity.CreateLookupGridExCustomEntityCompanies(HostApplication, HostFramework, False, usrGridExGeneric.GridEX, False, False, RecordGUIDColumnKey, EntityManager)
					If theCompanyList Is Nothing Then
						MessageBox.Show("No " & Preferences.GetValue("ACT.Entity.Company.Text") & "(s) attached.", "Gallanex.UI.Impact.v4", MessageBoxButtons.OK, MessageBoxIcon.Information)
					Else
						'--- Create new company tab in the View Stack
						If HostApplication IsNot Nothing Then
							HostApplication.ApplicationState.CurrentCompanyList = theCompanyList
							'--- No need, CurrentCompanyList_AfterDefine functionality will open the tree
							HostApplication.UICompanyManager.ShowListView()
						End If
					End If
				Else
					Dim theCompanyList As CompanyList = Gallanex.Common.Classes.CustomSubEntity.CreateLookupGridExCustomEntityCompanies(HostApplication, HostFramework, False, usrGridExGeneric.GridEX, True, False, RecordGUIDColumnKey, EntityManager)
					If theCompanyList Is Nothing Then
						MessageBox.Show("No " & Preferences.GetValue("ACT.Entity.Company.Text") & "(s) attached.", "Gallanex.UI.Impact.v4", MessageBoxButtons.OK, MessageBoxIcon.Information)
					Else
						'--- Create new company tab in the View Stack
						If HostApplication IsNot Nothing Then
							HostApplication.ApplicationState.CurrentCompanyList = theCompanyList
							'--- No need, CurrentCompanyList_AfterDefine functionality will open the tree
							HostApplication.UICompanyManager.ShowListView()
						End If
					End If
				End If

			End If

		Catch Ex As Exception
			Gallanex.Common.Utilities.LogError.Write(Ex, "CreateLookupCompanies")
		End Try
	End Sub
	''' <summary>
	''' Works like CreateLookupCompanies, with the same selection checks and argument pattern, but
	''' the result becomes the host's current group list and the group list view is shown.
	''' </summary>
	Private Sub CreateLookupGroups()
		Try
			If usrGridExGeneric.GridEX.SelectedItems.Count = 0 Then
				MessageBox.Show("Please select a row from the list.                                  ", "Gallanex.UI.Impact.v4", MessageBoxButtons.OK, MessageBoxIcon.Information)
				Exit Sub
			End If

			If usrGridExGeneric.GridEX.SelectedItems.Count = 1 Then
				Dim theGroupList As GroupList = Gallanex.Common.Classes.CustomSubEntity.CreateLookupGridExCustomEntityGroups(HostApplication, HostFramework, False, usrGridExGeneric.GridEX, True, False, RecordGUIDColumnKey, EntityManager)
				' A Nothing list shows the group label from the preferences and leaves the host's
				' group list as it was.
				If theGroupList Is Nothing Then
					MessageBox.Show("No " & Preferences.GetValue("ACT.Entity.Group.Text") & "(s) attached.", "Gallanex.UI.Impact.v4", MessageBoxButtons.OK, MessageBoxIcon.Information)
				Else
					'--- Create new group tab in the View Stack
					If HostApplication IsNot Nothing Then
						HostApplication.ApplicationState.CurrentGroupList = theGroupList
						'--- No need, CurrentGroupList_AfterDefine functionality will open the tree
						HostApplication.UIGroupManager.ShowListView()
					End If
				End If
			Else
				If MessageBox.Show("Create a lookup from the " & usrGridExGeneric.GridEX.SelectedItems.Count.ToString & " selected rows?" & vbCr & vbCr & "Click 'YES' to lookup " & usrGridExGeneric.GridEX.SelectedItems.Count.ToString & " selected rows only." & vbCr & "Click 'NO' to lookup ALL rows.", "Lookup", MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
					Dim theGroupList As GroupList = Gallanex.Common.Classes.CustomSubEntity.CreateLookupGridExCustomEntityGroups(HostApplication, HostFramework, False, usrGridExGeneric.GridEX, False, False, RecordGUIDColumnKey, EntityManager)
					If theGroupList Is Nothing Then
						MessageBox.Show("No " & Preferences.GetValue("ACT.Entity.Group.Text") & "(s) attached.", "Gallanex.UI.Impact.v4", MessageBoxButtons.OK, MessageBoxIcon.Information)
					Else
						'--- Create new group tab in the View Stack
						If HostApplication IsNot Nothing Then
							HostApplication.ApplicationState.CurrentGroupList = theGroupList
							'--- No need, CurrentGroupList_AfterDefine functionality will open the tree
							HostApplication.UIGroupManager.ShowListView()
						End If
					End If
				Else
					Dim theGroupList As GroupList = Gallanex.Common.Classes.CustomSubEntity.CreateLookupGridExCustomEntityGroups(HostApplication, HostFramework, False, usrGridExGeneric.GridEX, True, False, RecordGUIDColumnKey, EntityManager)
					If theGroupList Is Nothing Then
						MessageBox.Show("No " & Preferences.GetValue("ACT.Entity.Group.Text") & "(s) attached.", "Gallanex.UI.Impact.v4", MessageBoxButtons.OK, MessageBoxIcon.Information)
					Else
						'--- Create new group tab in the View Stack
						If HostApplication IsNot Nothing Then
							HostApplication.ApplicationState.CurrentGroupList = theGroupList
							'--- No need, CurrentGroupList_AfterDefine functionality will open the tree
							HostApplication.UIGroupManager.ShowListView()
						End If
					End If
				End If
			End If
		Catch Ex As Exception
			Gallanex.Common.Utilities.LogError.Write(Ex, "CreateLookupGroups")
		End Try
	End Sub

	''' <summary>
	''' Builds a contact list from the grid through the helper, with the third and sixth arguments
	''' True. The user's answer decides the SelectedOnly flag, and the entity name decides the last
	''' argument.
	''' </summary>
	Private Sub CreateLookupContactsReversed()
		Try
			If usrGridExGeneric.GridEX.SelectedItems.Count = 0 Then
				MessageBox.Show("Please select a row from the list.                                  ", "Gallanex.UI.Impact.v4", MessageBoxButtons.OK, MessageBoxIcon.Information)
         Exit Sub
			End If

			Dim SelectedOnly As Boolean = False
			Dim DialogResultTemp As DialogResult = Windows.Forms.DialogResult.None
			' Uses YesNoCancel, unlike the other lookups, so the user can back out without any
			' lookup being built.
			DialogResultTemp = MessageBox.Show("Create a contact lookup excluding the " & usrGridExGeneric.GridEX.SelectedItems.Count.ToString & " selected rows?                                   " & vbCr & vbCr & "Click 'YES' to lookup " & usrGridExGeneric.GridEX.SelectedItems.Count.ToString & " selected rows only." & vbCr & vbCr & "Click 'NO' to lookup ALL rows.", "Lookup", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)

			If DialogResultTemp = Windows.Forms.DialogResult.Cancel Then
         Exit Sub
       End If

			' SelectedOnly starts False and becomes True only on a No answer; a Yes answer leaves
			' it False.
			If DialogResultTemp = Windows.Forms.DialogResult.No Then SelectedOnly = True

			'--- Create the new contact list and pass to creation of tab
       Dim theContactList As ContactList = Nothing

       ' The name is upper-cased first, so "Company", "company" and "COMPANY" all take the same
       ' branch. These three entity names pass a fixed string as the last argument, and every
       ' other name passes EntityManager.
       Select Case EntityName.ToUpper
         Case "COMPANY"
           theContactList = Gallanex.Common.Classes.CustomSubEntity.CreateLookupGridExCustomEntityContacts(HostApplication, HostFramework, True, usrGridExGeneric.GridEX, SelectedOnly, True, RecordGUIDColumnKey, "COMPANY")
         Case "GROUP"
           theContactList = Gallanex.Common.Classes.CustomSubEntity.CreateLookupGridExCustomEntityContacts(HostApplication, HostFramework, True, usrGridExGeneric.GridEX, SelectedOnly, True, RecordGUIDColumnKey, "GROUP")
         Case "OPPORTUNITY"
           theContactList = Gallanex.Common.Classes.CustomSubEntity.CreateLookupGridExCustomEntityContacts(HostApplication, HostFramework, True, usrGridExGeneric.GridEX, SelectedOnly, True, RecordGUIDColumnKey, "OPPORTUNITY")
         Case Else
           theContactList = Gallanex.Common.Classes.CustomSubEntity.CreateLookupGridExCustomEntityContacts(HostApplication, HostFramework, True, usrGridExGeneric.GridEX, SelectedOnly, True, RecordGUIDColumnKey, EntityManager)
       End Select


       ' Nothing and an empty list are told apart: Nothing shows the "all attached" message, a
       ' list with Count 0 shows "no attached", and a non-empty list shows nothing.
       If theContactList Is Nothing Then
         MessageBox.Show("All " & Preferences.GetValue("ACT.Entity.Contact.Text") & "(s) areattached.", "Gallanex.UI.Impact.v4", MessageBoxButtons.OK, MessageBoxIcon.Information)
       Else
         If theContactList.Count = 0 Then MessageBox.Show("No " & Preferences.GetValue("ACT.Entity.Contact.Text") & "(s) attached.", "Gallanex.UI.Impact.v4", MessageBoxButtons.OK, MessageBoxIcon.Information)
       End If

		Catch Ex As Exception
			Gallanex.Common.Utilities.LogError.Write(Ex, "CreateLookupContactsReversed")
		End Try
	End Sub
	''' <summary>
	''' Asks once, whatever the number of selected rows. Only Yes calls the helper, with the third
	''' and sixth arguments True and the fifth False. The returned list is checked for Nothing only
	''' and is not put into the host state.
	''' </summary>
	Private Sub CreateLookupCompaniesReversed()
		Try
			If usrGridExGeneric.GridEX.SelectedItems.Count = 0 Then
				MessageBox.Show("Please select a row from the list.                                  ", "Gallanex.UI.Impact.v4", MessageBoxButtons.OK, MessageBoxIcon.Information)
				Exit Sub
			End If

			If MessageBox.Show("Create a company lookup excluding the " & usrGridExGeneric.GridEX.SelectedItems.Count.ToString & " selected rows?", "Lookup", MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then

				Dim theCompanyList As CompanyList = Gallanex.Common.Classes.CustomSubEntity.CreateLookupGridExCustomEntityCompanies(HostApplication, HostFramework, True, usrGridExGeneric.GridEX, False, True, RecordGUIDColumnKey, EntityManager)
				If theCompanyList Is Nothing Then
					MessageBox.Show("All " & Preferences.GetValue("ACT.Entity.Company.Text") & "(s) are attached.", "Gallanex.UI.Impact.v4", MessageBoxButtons.OK, MessageBoxIcon.Information)
				End If
			End If
		Catch Ex As Exception
			Gallanex.Common.Utilities.LogError.Write(Ex, "CreateLookupCompaniesReversed")
		End Try
	End Sub

	''' <summary>
	''' Same flow as CreateLookupCompaniesReversed, with the group helper and group label.
	''' </summary>
	Private Sub CreateLookupGROUPSReversed()
		Try
			If usrGridExGeneric.GridEX.SelectedItems.Count = 0 Then
				MessageBox.Show("Please select a row from the list.                                  ", "Gallanex.UI.Impact.v4", MessageBoxButtons.OK, MessageBoxIcon.Information)
				Exit Sub
			End If

			If MessageBox.Show("Create a group lookup excluding the " & usrGridExGeneric.GridEX.SelectedItems.Count.ToString & " selected rows?", "Lookup", MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then

				Dim theGroupList As GroupList = Gallanex.Common.Classes.CustomSubEntity.CreateLookupGridExCustomEntityGroups(HostApplication, HostFramework, True, usrGridExGeneric.GridEX, False, True, RecordGUIDColumnKey, EntityManager)
				If theGroupList Is Nothing Then
					MessageBox.Show("No " & Preferences.GetValue("ACT.Entity.Group.Text") & "(s) are attached.", "Gallanex.UI.Impact.v4", MessageBoxButtons.OK, MessageBoxIcon.Information)
				End If
			End If
		Catch Ex As Exception
			Gallanex.Common.Utilities.LogError.Write(Ex, "CreateLookupGROUPSReversed")
		End Try
	End Sub

#End Region


	''' <summary>
	''' Runs the column chooser dialog and then acts on its result. OK reloads the layout and
	''' refreshes the list, Cancel saves preferences, and Yes opens the column layouts screen.
	''' </summary>
	Private Sub OpenCustomizeColumns()
		Try
			' The context menu is closed first so it does not stay open behind the modal dialog.
			ContextMenuGeneric.Close()

			' Field descriptors are added and the layout saved before the dialog is built, so the
			' dialog works from the grid's current columns.
			LayoutAddColumnsFieldDescriptors()
			LayoutSaveGridEx()

			' Host handlers are detached while the dialog is open and reattached after every
			' result, including Abort or Ignore, which get no other handling.
			RemoveHostAppplicationHandlers()

			Dim frmSelectColumnsGeneric As New frmSelectColumnsGeneric(HostApplication, HostFramework, usrGridExGeneric.GridEX, HostTableName, EntityName, EntityManager, oDSEntityItems, oDSSubEntities, Preferences)
			Dim grdClumnDialogResult As DialogResult = DialogResult.Cancel
			grdClumnDialogResult = frmSelectColumnsGeneric.ShowDialog(ParentForm)

			' On OK the layout is saved and then loaded again, so the grid rebuilds its columns
			' from what the dialog wrote.
			If grdClumnDialogResult = DialogResult.OK Then
				LayoutSaveGridEx()
				LayoutLoadGridEx()

				' The query panel is rebuilt only while the filter panel is open, since its
				' clauses depend on the column set.
				If Not usrGridExGeneric.uiPanelFilter.Closed Then  'QUERY BUILDER CLAUSE
					UpdateQueryPanelUI(False)
				End If

				RefreshList()
			ElseIf grdClumnDialogResult = DialogResult.Cancel Then
         SavePreferences()
       ElseIf grdClumnDialogResult = DialogResult.Yes Then
         OpenColumnLayouts(True)
       End If

			AddHostAppplicationHandlers()

		Catch Ex As Exception
			LogError.Write(Ex, "CustomizeColumns")
		End Try
	End Sub

	''' <summary>
	''' Prints the grid through GridExFunctions.PrintPreview and adds a bitmap of the chart when the
	''' chart panel is open. img stays Nothing when the chart is closed.
	''' </summary>
	Private Sub Print()
		Try
			Dim img As Bitmap = Nothing

       ' GetTempFileName creates an empty .tmp file to reserve a unique name. That file is deleted
       ' and the name reused with a .bmp extension, e.g. tmpA1.tmp becomes tmpA1.bmp.
       Dim imgPath As String = IO.Path.GetTempFileName()
       IO.File.Delete(imgPath)
       ' LastIndexOf finds the extension dot, so dots earlier in the folder path do not cut the
       ' name short.
       imgPath = imgPath.Substring(0, imgPath.LastIndexOf(".")) + ".bmp"

       If Not uiPanelChart.Closed Then
         ChartControl1.ExportToImage(imgPath, System.Drawing.Imaging.ImageFormat.Bmp)
         ' A Bitmap loaded from a file keeps that file open while the object lives, which is why
         ' the delete further down is guarded.
         img = New Bitmap(imgPath)
       End If

       GridExFunctions.PrintPreview(HostApplication, usrGridExGeneric.GridEX, PreferencesEntity, HostFramework.CurrentDatabase, img)

       ' The temp bitmap is removed only when nothing still holds it; otherwise the file is left
       ' in the temp folder.
       If Not Computer.FileInUse(imgPath) Then IO.File.Delete(imgPath)

		Catch ex As Exception
			LogError.Write(ex, "mnuPrint")
		End Try
	End Sub

   ''' <summary>
   ''' Derives a report name from the active column layout file. The both-views layout is used when
   ''' the splitter shows both views, and the list-view layout otherwise.
   ''' </summary>
   Private Sub PrintReport()
     Try
       Dim layoutFileName As String = String.Empty
       If SplitContainerGetViewMode() = GallanexEnumorators.SplitterMode.BothViews Then
         ' Strips the entity prefix and the layout extension in either case, e.g. EntityName
         ' "Contact" and "Contact.Default.Layout" give "Default".
         layoutFileName = CurrentGridExLayoutFileNameBothView.Replace(EntityName + ".", "").Replace(".Layout", "").Replace(".layout", "")
       Else
         layoutFileName = CurrentGridExLayoutFileNameListView.Replace(EntityName + ".", "").Replace(".Layout", "").Replace(".layout", "")
       End If

       If MessageBox.Show("Create a report named '" + layoutFileName + ".repx' based on the current column layout?", "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
         MessageBox.Show("Not implemented at this time.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning)
       End If

     Catch ex As Exception
       LogError.Write(ex, "mnuPrintReports")
     End Try
   End Sub

   Private Sub PrintReports()
     Try
     Catch ex As Exception
       LogError.Write(ex, "mnuPrintReports")
     End Try
   End Sub

   ''' <summary>
   ''' Flips grid editing and stores the new state in EditSwitch. Only an AllowEdit of False counts
   ''' as off, so True or any inherited value switches editing off.
   ''' </summary>
   Private Sub ToggleEditMode()
		Try
			' The menu icon index changes with the mode so the menu item shows which state is
			' active.
			If usrGridExGeneric.GridEX.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.False Then
				Gridex_AllowEdit("TRUE")
				mnuEditMode.ImageIndex = 83

				'--- Preferences
				PreferencesEntity.SetValue("EditSwitch", "TRUE")
			Else
				Gridex_AllowEdit("FALSE")
				mnuEditMode.ImageIndex = 84

				'--- Preferences
				PreferencesEntity.SetValue("EditSwitch", "FALSE")
			End If
		Catch ex As Exception
			LogError.Write(ex, "ToggleEditMode")
		End Try
	End Sub

	''' <summary>
	''' Pushes SortCriteriaACT into the host's current list for the table this view shows. It does
	''' nothing without a host, without sort criteria, or for any other table.
	''' </summary>
	Private Sub UpdateSortOrderACT()
		Try
			If HostApplication Is Nothing Then Exit Sub

			If Not SortCriteriaACT Is Nothing Then
				Select Case HostTableName
					Case ACTTableName.Contacts
						HostApplication.ApplicationState.CurrentContactList.Sort(SortCriteriaACT)
					Case ACTTableName.Companies
						' Company, group and opportunity lists are sorted only when the host has
						' one.
						If Not HostApplication.ApplicationState.CurrentCompanyList Is Nothing Then
							HostApplication.ApplicationState.CurrentCompanyList.Sort(SortCriteriaACT)
						End If
					Case ACTTableName.Groups
						If Not HostApplication.ApplicationState.CurrentGroupList Is Nothing Then
							HostApplication.ApplicationState.CurrentGroupList.Sort(SortCriteriaACT)
						End If
					Case ACTTableName.Opportunities
						If Not HostApplication.ApplicationState.CurrentOpportunities Is Nothing Then
							HostApplication.ApplicationState.CurrentOpportunities.Sort(SortCriteriaACT)
						End If
					Case Else
				End Select
			End If
		Catch Ex As Exception
			LogError.Write(Ex, "UpdateSortOrderACT")
		End Try
	End Sub
	''' <summary>
	''' Syncs the sort between the grid and the host list. For contacts it copies the host list's
	''' sort criteria into the grid's sort keys; for companies, groups and opportunities it sorts
	''' the host list with SortCriteriaACT instead.
	''' </summary>
	Private Sub UpdateSortOrderGridEx()
		Try
			Select Case HostTableName
				Case ACTTableName.Contacts
           ' Grid handlers are detached while the sort keys are rebuilt and reattached at the end
           ' of the contacts branch.
           GridEXRemoveHandlers()
           If Not HostApplication.ApplicationState.CurrentContactList.SortCriteria Is Nothing Then

             '--- Clear Sort Before Re-sorting
             usrGridExGeneric.GridEX.RootTable.SortKeys.Clear()

             For Each sc As SortCriteria In HostApplication.ApplicationState.CurrentContactList.SortCriteria
               Dim sortKey As New GridEXSortKey 'Sort key for columnSort1

               '--- Get Appropriate Column Instance from GridEx
               Dim theColumn As GridEXColumn = usrGridExGeneric.GridEX.RootTable.Columns("CONTACT " + sc.Property.ToString)
               If theColumn Is Nothing Then
                 Dim fieldDesc As ContactFieldDescriptor = sc.Property
                 If Not fieldDesc Is Nothing Then
                   If Not fieldDesc.Alias Is Nothing Then
                     theColumn = usrGridExGeneric.GridEX.RootTable.Columns("CONTACT " + fieldDesc.Alias)
                   Else
                     theColumn = usrGridExGeneric.GridEX.RootTable.Columns("CONTACT " + fieldDesc.DisplayName)
                   End If
                 End If
               End If

               ' A criterion with no matching grid column is skipped, so the grid may sort on
               ' fewer keys than the host list.
               If Not theColumn Is Nothing Then
                 sortKey.Column = theColumn
                 ' Any direction other than Ascending maps to Descending.
                 If sc.Order = ListSortDirection.Ascending Then
                   sortKey.SortOrder = Janus.Windows.GridEX.SortOrder.Ascending
                 Else
                   sortKey.SortOrder = Janus.Windows.GridEX.SortOrder.Descending
                 End If

                 usrGridExGeneric.GridEX.RootTable.SortKeys.Add(sortKey)
               End If
             Next
           End If
           GridEXAddHandlers()
         Case ACTTableName.Companies
					HostApplication.ApplicationState.CurrentCompanyList.Sort(SortCriteriaACT)
				Case ACTTableName.Groups
					HostApplication.ApplicationState.CurrentGroupList.Sort(SortCriteriaACT)
				Case ACTTableName.Opportunities
					HostApplication.ApplicationState.CurrentOpportunities.Sort(SortCriteriaACT)
				Case Else
			End Select
		Catch Ex As Exception
			LogError.Write(Ex, "UpdateSortOrderACT")
		End Try
	End Sub


	''' <summary>
	''' Applies the TagModeSwitch-driven mode from the PanelTagMode preference. Tag mode blocks row
	''' deletion, shows row headers and the tag panel, and toggles the selected rows in TagModeList.
	''' Leaving tag mode restores deletion, hides the panel and empties the list.
	''' </summary>
	Private Sub UpdatePanelTagMode()
		Try
			If PreferencesEntity.GetValue("PanelTagMode") = "TRUE" Then
				usrGridExGeneric.GridEX.AllowDelete = Janus.Windows.GridEX.InheritableBoolean.False
				usrGridExGeneric.GridEX.RowHeaders = Janus.Windows.GridEX.InheritableBoolean.True
				PanelTagMode.Visible = True
				mnuTagMode.Text = "Close Tag Mode"
				mnuTagMode.ToolTipText = "Turn Tag Mode OFF"

				'--- Preferences
				PreferencesEntity.SetValue("TagModeSwitch", "TRUE")

				'--- Add positions not already in the list to the TagModeList
				For Each SelectedItem As GridEXSelectedItem In usrGridExGeneric.GridEX.SelectedItems
					' Each selected position toggles its membership. With TagModeList {5} and rows
					' 3 and 5 selected, 3 is added and 5 removed, giving {3}.
					If TagModeList.IndexOf(SelectedItem.Position) = -1 Then
						TagModeList.Add(Convert.ToInt32(SelectedItem.Position))
					Else ' This is an unchecking of a row
						TagModeList.Remove(Convert.ToInt32(SelectedItem.Position))
					End If

				Next
			Else
				usrGridExGeneric.GridEX.AllowDelete = Janus.Windows.GridEX.InheritableBoolean.True
				usrGridExGeneric.GridEX.RowHeaders = Janus.Windows.GridEX.InheritableBoolean.False
				PanelTagMode.Visible = False
				mnuTagMode.Text = "Open Tag Mode"
				mnuTagMode.ToolTipText = "Turn Tag Mode ON"

				'--- Preferences
				PreferencesEntity.SetValue("TagModeSwitch", "FALSE")

				'--- Empty the Taglist
				TagModeList.Clear()
			End If
			' Multiple selection is set in both modes, so tagging several rows at once stays
			' possible after switching.
			usrGridExGeneric.GridEX.SelectionMode = Janus.Windows.GridEX.SelectionMode.MultipleSelection
		Catch ex As Exception
			LogError.Write(ex, "ToggleTagMode")
		End Try
	End Sub


	''' <summary>
	''' Switches between card and table view. Any view that is not card view becomes card view.
	''' </summary>
	Private Sub ToggleCardStyleMode()
		Try
			If usrGridExGeneric.GridEX.View = Janus.Windows.GridEX.View.CardView Then
				usrGridExGeneric.GridEX.View = Janus.Windows.GridEX.View.TableView
			Else
				usrGridExGeneric.GridEX.View = Janus.Windows.GridEX.View.CardView
			End If

		Catch ex As Exception
			LogError.Write(ex, "ToggleCardStyleMode")
		End Try
	End Sub


	Private Sub uiBtnCustomFilter_Click(sender As Object, e As EventArgs)
		Try

		Catch ex As Exception
			LogError.Write(ex, "uiBtnCustomFilter_Click")
		End Try
	End Sub

#End Region


#Region " Public Methods "

	''' <summary>
	''' Move first record in List
	''' </summary>
	''' <remarks></remarks>
	Public Sub MoveFirst()
		NavigationMoveFirst()
	End Sub


	''' <summary>
	''' Move back record in List
	''' </summary>
	''' <remarks></remarks>
	Public Sub MoveBack()
		NavigationMoveBack()
	End Sub


	''' <summary>
	''' Move next record in List
	''' </summary>
	''' <remarks></remarks>
	Public Sub MoveNext()
		NavigationMoveNext()
	End Sub


	''' <summary>
	''' Move last record in List
	''' </summary>
	''' <remarks></remarks>
	Public Sub MoveLast()
		NavigationMoveLast()
	End Sub

	''' <summary>
	''' These public methods hand off to the private routines, so outside callers get the same
	''' prompts and error logging as the menus.
	''' </summary>
	Public Sub PrintGird()
		Print()
	End Sub
	Public Sub CustomizeColumns()
		OpenCustomizeColumns()
	End Sub
	Public Sub ExportToExcel()
		Export2Excel()
	End Sub


#End Region

End Class
