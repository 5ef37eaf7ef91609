' Runs the toolbar and menu actions of a generic ACT-hosted grid view. The actions look up the
' groups or opportunities linked to grid rows, open ACT dialogs that attach contacts or companies,
' print the grid with an optional chart or pivot image, toggle grid panels and modes, navigate
' records and apply a lookup chosen from a list. Shared state is read throughout: the grid's
' selection, HostTableName, HostApplication and PreferencesEntity. Most toggles write their new
' state back to PreferencesEntity as the strings "TRUE" or "FALSE". Most actions end with
' RefreshList, and most trap exceptions and hand them to LogError.Write under the action's name.
Imports Janus.Windows.GridEX
Imports Gallanex.Common.GridEx
Imports Act.Framework.ActFramework
Imports Act.Framework
Imports Act.Framework.Entities
Imports System.Data.SqlClient
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Classes.ACTData
Imports System.Text.RegularExpressions
Imports Gallanex.UI.Designer
Imports Gallanex.Common.Utilities
Imports System.IO
Imports System.Data
Imports Gallanex.Common.Data
Imports Gallanex.Common.UI
Imports Janus.Windows

Partial Public Class usrViewGeneric
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Finds the groups attached to the grid's rows, or not attached when ReverseLookup is set, and
    ''' moves ACT to the result. No match gives a message, one match opens that group's detail, and
    ''' several open the group list. OnlySelected chooses selected rows or all rows for the tables
    ''' that take a list. DisplayWarning only gates the confirmation prompt.
    ''' </summary>
    Private Sub LookupGroups(ByVal OnlySelected As Boolean, ByVal ReverseLookup As Boolean, ByVal DisplayWarning As Boolean)
        Try
            ' With nothing selected the user is told so and nothing else runs, even when
            ' OnlySelected is False and the lookup would have used all rows.
            If usrGridExGeneric.GridEX.SelectedItems.Count = 0 Then
                MessageBox.Show("Please select a row from the list.                                  ", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else

                If DisplayWarning Then 'do this for grids only, not for single items in tables (ie, contact view)

                    Dim strWarning As String = String.Empty
                    ' The label is the user's configured group name plus "(s)", so a reverse
                    ' lookup reads like "Group(s) NOT" in the prompt.
                    Dim strGroup As String = Preferences.GetValue("ACT.Entity.Group.Text") & "(s)"
                    If ReverseLookup Then strGroup &= " NOT"

                    ' Cases are tried in order and the first match wins, and a count of 0 never
                    ' gets here. Traced: 1 row gives no prompt, 24 gives the plain notice, 100
                    ' fails Is < 100 and gets "a minute or two", 499 gets "several minute", and
                    ' 500 or more gets "10+ minutes". The count is of selected rows even when
                    ' OnlySelected is False.
                    Select Case usrGridExGeneric.GridEX.SelectedItems.Count
                        Case 1
                            'assume no warning
                            strWarning = String.Empty

                        Case Is < 25

                            strWarning = "This lookup will return a list of all the " & strGroup & " attached to the " + usrGridExGeneric.GridEX.SelectedItems.Count.ToString("n0") + " selected rows."

                        Case Is < 100
                            strWarning = "This lookup may take up to a minute to complete. It will return a list of all the " & strGroup & " attached to the " + usrGridExGeneric.GridEX.SelectedItems.Count.ToString("n0") + " selected rows."

                        Case Is < 250
                            strWarning = "This lookup may take a minute or two to complete. It will return a list of all the " & strGroup & " attached to the " + usrGridExGeneric.GridEX.SelectedItems.Count.ToString("n0") + " selected rows."

                        Case Is < 500
                            strWarning = "This lookup may take several minute to complete. It will return a list of all the " & strGroup & " attached to the " + usrGridExGeneric.GridEX.SelectedItems.Count.ToString("n0") + " selected rows."
                        Case Else
                            strWarning = "This lookup may take 10+ minutes to complete. It will return a list of all the " & strGroup & " attached to the " + usrGridExGeneric.GridEX.SelectedItems.Count.ToString("n0") + " selected rows."
                    End Select

                    If strWarning <> String.Empty Then
                        ' Answering No leaves before the wait cursor is set or any lookup runs.
                        ' Yes is the default button.
                        If MessageBox.Show(strWarning & ControlChars.Cr & ControlChars.Cr & "Do you want to continue?", "Impact", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.No Then Exit Sub
                    End If
                End If

                Cursor.Current = Cursors.WaitCursor
                Dim GroupList As Act.Framework.Groups.GroupList = Nothing

                ' Each entity class's GetGroups receives the framework, the entity list and the
                ' reverse flag. History and Note pass only the entity of the grid's current row,
                ' so OnlySelected does not bear on them. Tables not listed fall through to
                ' CustomSubEntity.
                Select Case HostTableName
                    Case ACTData.ACTTableName.Contact
                        GroupList = Gallanex.Common.Classes.Contacts.GetGroups(HostFramework, GetContactListSelected(OnlySelected), ReverseLookup) 'GetContactListSelected picks up the selected items, or all items, depending on OnlySelected
                    Case ACTData.ACTTableName.Company
                    Case ACTData.ACTTableName.Group
                        ' On the Group table the selected groups themselves are the result, always
                        ' taken from the selection whatever OnlySelected says.
                        GroupList = GetGroupListSelected(True) 'the group list is already at hand
                    Case ACTData.ACTTableName.Opportunity, ACTData.ACTTableName.AppointmentOpportunity
                        GroupList = Gallanex.Common.Classes.Opportunities.GetGroups(HostFramework, GetOpportunityListSelected(OnlySelected), ReverseLookup)
                    Case ACTData.ACTTableName.Activity
                        GroupList = Gallanex.Common.Classes.Activities.GetGroups(HostFramework, GetActivityListSelected(OnlySelected), ReverseLookup)
                    Case ACTData.ACTTableName.History
                        GroupList = Gallanex.Common.Classes.Histories.GetGroups(HostFramework, GetHistory(usrGridExGeneric.GridEX.GetRow), ReverseLookup)
                    Case ACTData.ACTTableName.Note
                        GroupList = Gallanex.Common.Classes.Notes.GetGroups(HostFramework, GetNote(usrGridExGeneric.GridEX.GetRow), ReverseLookup)
                    Case Else
                        GroupList = CustomSubEntity.GetGroups(HostFramework, GetCustomSubEntityList(OnlySelected), ReverseLookup)
                End Select


                ' A Nothing result ends the method quietly, with no message shown.
                If GroupList IsNot Nothing Then
                    Select Case GroupList.Count

                        Case 0
                            If ReverseLookup Then
                                MessageBox.Show("No " & Preferences.GetValue("ACT.Entity.Group.Text") & "(s) not-attached.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Else
                                MessageBox.Show("No " & Preferences.GetValue("ACT.Entity.Group.Text") & "(s) attached.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            End If
                        Case 1
                            ' Host handlers are detached before ACT navigates and reattached
                            ' afterwards, so they do not run for events raised while ACT switches
                            ' view.
                            RemoveHostAppplicationHandlers()
                            ' A single match opens straight to its detail. ImpactforACT, when
                            ' present, is switched to its ACT view and its tab is chosen by the
                            ' ACT view interface name.
                            HostApplication.UIGroupManager.ShowGroup(GroupList(0))
                            If Not ImpactforACT Is Nothing Then
                                ImpactforACT.ShowViewACT()
                                ImpactforACT.ChangeSelectedTableIndex("Act.UI.IGroupDetailView")
                            End If

                            AddHostAppplicationHandlers()

                        Case Else
                            RemoveHostAppplicationHandlers()
                            ' For several groups, ACT's list view is shown first and then the
                            ' application state's current group list is set to the result.
                            HostApplication.UIGroupManager.ShowListView()
                            HostApplication.ApplicationState.CurrentGroupList = GroupList
                            If Not ImpactforACT Is Nothing Then
                                ImpactforACT.ShowViewACT()
                                ImpactforACT.ChangeSelectedTableIndex("Act.UI.IGroupListView")
                            End If
                            AddHostAppplicationHandlers()
                    End Select

                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "LookupGroups")
        End Try
    End Sub
    ''' <summary>
    ''' Follows the same steps as LookupGroups but for opportunities. The Company table has its own
    ''' branch here. Several results go through ACT's lookup manager with this control's
    ''' EntitySortCriteria, and the grid is reloaded at the end.
    ''' </summary>
    Private Sub LookupOpportunities(ByVal OnlySelected As Boolean, ByVal ReverseLookup As Boolean, ByVal DisplayWarning As Boolean)
        Dim OpportunityList As Act.Framework.Opportunities.OpportunityList

        Try
            If usrGridExGeneric.GridEX.SelectedItems.Count = 0 Then
                MessageBox.Show("Please select a row from the list.                                  ", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else


                If DisplayWarning Then 'only do this for grids, not for single items in tables (ie, contact view)
                    Dim strWarning As String = String.Empty
                    Dim strOpportunity As String = Preferences.GetValue("ACT.Entity.Opportunity.Text") & "(s)"
                    If ReverseLookup Then strOpportunity &= " NOT"

                    ' Uses the same thresholds as the group lookup: 1 row gives no prompt, 2 to 24
                    ' a notice, then rising time warnings up to "10+ minutes" at 500 rows or more.
                    Select Case usrGridExGeneric.GridEX.SelectedItems.Count
                        Case 1
                            'assume no warning
                            strWarning = String.Empty

                        Case Is < 25

                            strWarning = "This lookup will return a list of all the " & strOpportunity & " attached to the " + usrGridExGeneric.GridEX.SelectedItems.Count.ToString("n0") + " selected rows."

                        Case Is < 100
                            strWarning = "This lookup may take up to a minute to complete. It will return a list of all the " & strOpportunity & " attached to the " + usrGridExGeneric.GridEX.SelectedItems.Count.ToString("n0") + " selected rows."

                        Case Is < 250
                            strWarning = "This lookup may take a minute or two to complete. It will return a list of all the " & strOpportunity & " attached to the " + usrGridExGeneric.GridEX.SelectedItems.Count.ToString("n0") + " selected rows."

                        Case Is < 500
                            strWarning = "This lookup may take several minute to complete. It will return a list of all the " & strOpportunity & " attached to the " + usrGridExGeneric.GridEX.SelectedItems.Count.ToString("n0") + " selected rows."
                        Case Else
                            strWarning = "This lookup may take 10+ minutes to complete. It will return a list of all the " & strOpportunity & " attached to the " + usrGridExGeneric.GridEX.SelectedItems.Count.ToString("n0") + " selected rows."
                    End Select

                    If strWarning <> String.Empty Then
                        If MessageBox.Show(strWarning & ControlChars.Cr & ControlChars.Cr & "Do you want to continue?", "Impact", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.No Then Exit Sub
                    End If
                End If

                Cursor.Current = Cursors.WaitCursor

                OpportunityList = Nothing

                Select Case HostTableName
                    Case ACTData.ACTTableName.Contact

                        OpportunityList = Gallanex.Common.Classes.Contacts.GetOpportunities(HostFramework, GetContactListSelected(OnlySelected), ReverseLookup)
                    Case ACTData.ACTTableName.Company
                        OpportunityList = Gallanex.Common.Classes.Companies.GetOpportunities(HostFramework, GetCompanyListSelected(OnlySelected), ReverseLookup)
                    Case ACTData.ACTTableName.Group
                        OpportunityList = Gallanex.Common.Classes.Groups.GetOpportunities(HostFramework, GetGroupListSelected(OnlySelected), ReverseLookup)
                    Case ACTData.ACTTableName.Opportunity, ACTData.ACTTableName.AppointmentOpportunity
                        ' On the Opportunity and AppointmentOpportunity tables, the selected
                        ' opportunities themselves are the result.
                        OpportunityList = GetOpportunityListSelected(True)
                    Case ACTData.ACTTableName.Activity
                        OpportunityList = Gallanex.Common.Classes.Activities.GetOpportunities(HostFramework, GetActivityListSelected(OnlySelected), ReverseLookup)
                    Case ACTData.ACTTableName.History
                        ' As with groups, History and Note pass only the current row's entity.
                        OpportunityList = Gallanex.Common.Classes.Histories.GetOpportunities(HostFramework, GetHistory(usrGridExGeneric.GridEX.GetRow), ReverseLookup)
                    Case ACTData.ACTTableName.Note
                        OpportunityList = Gallanex.Common.Classes.Notes.GetOpportunities(HostFramework, GetNote(usrGridExGeneric.GridEX.GetRow), ReverseLookup)
                    Case Else
                        OpportunityList = CustomSubEntity.GetOpportunities(HostFramework, GetCustomSubEntityList(OnlySelected), ReverseLookup)

                End Select

                If OpportunityList IsNot Nothing Then
                    Select Case OpportunityList.Count

                        Case 0
                            If ReverseLookup Then
                                MessageBox.Show("No " & Preferences.GetValue("ACT.Entity.Opportunity.Text") & "(s) not-attached.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Else
                                MessageBox.Show("No " & Preferences.GetValue("ACT.Entity.Opportunity.Text") & "(s) attached.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            End If
                        Case 1
                            RemoveHostAppplicationHandlers()
                            HostApplication.UIOpportunityManager.ShowOpportunity(OpportunityList(0))
                            If Not ImpactforACT Is Nothing Then
                                ImpactforACT.ShowViewACT()
                                ImpactforACT.ChangeSelectedTableIndex("Act.UI.IOpportunityDetailView")
                            End If
                            AddHostAppplicationHandlers()

                        Case Else

                            ' Every opportunity in the result has its ID added to the list's own
                            ' TaggedEntities collection before the list is handed to ACT.
                            For Each op As ACT.Framework.Opportunities.Opportunity In OpportunityList
                                OpportunityList.TaggedEntities.Add(op.ID)
                            Next

                            ' Unlike the group path, handlers are restored right after the lookup
                            ' call and before ShowListView, so the view switch happens with them
                            ' attached.
                            RemoveHostAppplicationHandlers()
                            HostApplication.UILookupManager.LookupOpportunitiesSelected(EntitySortCriteria, OpportunityList)
                            AddHostAppplicationHandlers()
                            HostApplication.UIOpportunityManager.ShowListView()

                            If Not ImpactforACT Is Nothing Then
                                ImpactforACT.ShowViewACT()
                                ImpactforACT.ChangeSelectedTableIndex("Act.UI.IOpportunityView")
                            End If

                            ' The grid is reloaded only after ACT has changed view.
                            RefreshList()
                    End Select

                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "LookupOpportunities")
        End Try
    End Sub
    ''' <summary>
    ''' Passes the selected contacts to ACT's add-to-group dialog, then reloads the grid.
    ''' </summary>
    Private Sub AddContactToGroup()
        Try
            HostApplication.UIGroupManager.ShowAddContactsToGroup(GetContactListSelected(True))
            RefreshList()
        Catch ex As Exception
            LogError.Write(ex, "AddContactToGroup")
        End Try
    End Sub
    Private Sub AddContactToCompany()
        Try
            ' Passes the selected contacts to ACT's add-to-company dialog, then reloads the grid.
            HostApplication.UICompanyManager.ShowAddContactsToCompany(GetContactListSelected(True))
            RefreshList()
        Catch ex As Exception
            LogError.Write(ex, "AddContactToCompany")
        End Try
    End Sub
    Private Sub AddContactToOpportunity()
        Try
            ' The opportunity comes from the grid's current row. When that row yields none, ACT's
            ' current opportunity is used instead.
            Dim Opportunity As Act.Framework.Opportunities.Opportunity = GetOpportunity(usrGridExGeneric.GridEX.GetRow)
            If Opportunity Is Nothing Then Opportunity = HostApplication.ApplicationState.CurrentOpportunity
            HostApplication.UIOpportunityManager.AddRemoveContacts(Opportunity)
            RefreshList()
        Catch ex As Exception
            LogError.Write(ex, "AddContactToOpportunity")
        End Try
    End Sub
    Private Sub AddCompanyToOpportunity()
        Try
            ' Uses the same row-then-current-opportunity fallback before opening ACT's group and
            ' company dialog.
            Dim Opportunity As Act.Framework.Opportunities.Opportunity = GetOpportunity(usrGridExGeneric.GridEX.GetRow)
            If Opportunity Is Nothing Then Opportunity = HostApplication.ApplicationState.CurrentOpportunity
            HostApplication.UIOpportunityManager.AddRemoveGroupsCompanies(Opportunity, True)
            RefreshList()
        Catch ex As Exception
            LogError.Write(ex, "AddCompanyToOpportunity")
        End Try
    End Sub
    ''' <summary>
    ''' Builds an optional image from the chart and pivot panels and sends it, with the grid, to the
    ''' print preview. Both exports write to the same temp path. Traced: if both panels are open,
    ''' the chart image is made, then disposed and replaced by the pivot image, so the pivot wins.
    ''' If neither is open, the image stays Nothing.
    ''' </summary>
    Private Sub Print()
        Try

            Dim image As Bitmap = Nothing
            ' GetTempFileName creates an empty .tmp file, deleted at once. Only the extension is
            ' swapped, e.g. tmp1A2B.tmp becomes tmp1A2B.bmp, so the bitmap lands at a new path.
            Dim FileName As String = System.IO.Path.GetTempFileName
            System.IO.File.Delete(FileName)
            FileName = FileName.Substring(0, FileName.LastIndexOf(".")) & ".bmp"

            If Not uiPanelChart.Closed Then
                If Not usrChartGeneric Is Nothing Then usrChartGeneric.ExportToImage(FileName, System.Drawing.Imaging.ImageFormat.Bmp)
                ' A Bitmap loaded from a file keeps that file locked until it is disposed. So a
                ' copy is made inside Using and the file-backed bitmap is released.
                Using bmpFile As New Bitmap(FileName)
                    image = New Bitmap(bmpFile)
                End Using
            End If

            If Not uiPanelPivot.Closed Then
                ' The chart image is disposed before its variable is overwritten, so its GDI+
                ' resources are released and not just dropped.
                If image IsNot Nothing Then image.Dispose()
                If Not usrPivotGeneric Is Nothing Then usrPivotGeneric.ExportToImage(FileName)
                Using bmpFile As New Bitmap(FileName)
                    image = New Bitmap(bmpFile)
                End Using
            End If

            ' The image argument may be Nothing when both panels are closed.
            GridExFunctions.PrintPreview(HostApplication, usrGridExGeneric.GridEX, PreferencesEntity, CurrentDatabaseName, image)

            ' The preview keeps the in-memory copy; the bitmap read from the file was disposed
            ' at once, so the file is free to delete.
            If Not Computer.FileInUse(FileName) Then System.IO.File.Delete(FileName)

        Catch ex As Exception

            ' Failures here are logged under "mnuPrint", not under the method's own name.
            LogError.Write(ex, "mnuPrint")

        End Try

    End Sub
    ''' <summary>
    ''' Only InheritableBoolean.False counts as off, so a grid at True or at Default both switch to
    ''' off. The same string goes to GridexSetEditMode and to the "EditSwitch" preference, which
    ''' keeps the two in step.
    ''' </summary>
    Private Sub ToggleEditMode()
        Try
            If usrGridExGeneric.GridEX.AllowEdit = InheritableBoolean.False Then
                GridexSetEditMode("TRUE")
                PreferencesEntity.SetValue("EditSwitch", "TRUE")
            Else
                GridexSetEditMode("FALSE")
                PreferencesEntity.SetValue("EditSwitch", "FALSE")
            End If
        Catch ex As Exception
            LogError.Write(ex, "ToggleEditMode")
        End Try
    End Sub
    ''' <summary>
    ''' Asks FilterPanelUpdate for the opposite of the current visibility, then reads Visible back,
    ''' so "Show Query" stores whatever state the panel really ended in. Preferences are saved
    ''' before the indicator and options UI refresh. DoEvents processes pending window messages
    ''' before the list reloads.
    ''' </summary>
    Sub TogglePanelFilter()
        Try

            FilterPanelUpdate(Not uiPanelFilter.Visible)

            If uiPanelFilter.Visible Then
                PreferencesEntity.SetValue("Show Query", "TRUE")
            Else
                PreferencesEntity.SetValue("Show Query", "FALSE")
            End If

            SavePreferences()
            RefreshLookupIndicator()
            RefreshOptionsUI()
            Application.DoEvents()
            RefreshList()

        Catch ex As Exception
            LogError.Write(ex, "TogglePanelFilter")
        End Try

    End Sub
    Private Sub ToggleRowFilter()
        Try
            FilterRow()
        Catch ex As Exception
            LogError.Write(ex, "ToggleRowFilter")
        End Try
    End Sub
    ''' <summary>
    ''' The stored preference, not the panel's visibility, decides the toggle. Any value other than
    ''' "TRUE", empty included, turns the tag panel on.
    ''' </summary>
    Friend Sub TogglePanelTagMode()
        Try
            If PreferencesEntity.GetValue("PanelTagMode") = "TRUE" Then
                PreferencesEntity.SetValue("PanelTagMode", "FALSE")
                uiPanelTagMode.Visible = False

            Else
                PreferencesEntity.SetValue("PanelTagMode", "TRUE")
                uiPanelTagMode.Visible = True
            End If
        Catch ex As Exception
            LogError.Write(ex, "TogglePanelTagMode")
        End Try
    End Sub
    ''' <summary>
    ''' Every toggle clears the root table's groups, so both hiding and showing the group-by box
    ''' leave the grid ungrouped. The current row is reassigned before the groups are cleared, and
    ''' the list is reloaded afterwards.
    ''' </summary>
    Friend Sub TogglePanelGroupBy()
        Try

            usrGridExGeneric.GridEX.Row = -3

            'remove grouping from gridex
            usrGridExGeneric.GridEX.RootTable.Groups.Clear()

            usrGridExGeneric.GridEX.GroupByBoxVisible = Not usrGridExGeneric.GridEX.GroupByBoxVisible

            RefreshList()
        Catch ex As Exception
            LogError.Write(ex, "TogglePanelGroupBy")
        End Try
    End Sub
    Friend Sub TogglePanelFind()

        Try

            ' An empty preference counts as shown, so the first toggle of an unset value stores
            ' "FALSE".
            If PreferencesEntity.GetValue("PanelFind") = "TRUE" Or PreferencesEntity.GetValue("PanelFind") = "" Then
                PreferencesEntity.SetValue("PanelFind", "FALSE")
            Else
                PreferencesEntity.SetValue("PanelFind", "TRUE")
            End If
            UpdatePanelFind()
        Catch ex As Exception
            LogError.Write(ex, "TogglePanelFind")
        End Try

    End Sub
    ''' <summary>
    ''' Only the exact string "TRUE" shows the find panel. Any other value, empty included, hides
    ''' it.
    ''' </summary>
    Private Sub UpdatePanelFind()

        Try

            If PreferencesEntity.GetValue("PanelFind") = "TRUE" Then
                usrGridExGeneric.uiPanelFindVisibleMode = True
            Else
                usrGridExGeneric.uiPanelFindVisibleMode = False
            End If

        Catch ex As Exception
            LogError.Write(ex, "UpdatePanelFind")
        End Try

    End Sub
    Private Sub ToggleCardStyleMode()
        Try
            ' Any view other than CardView switches to CardView. CardView switches back to
            ' TableView.
            If usrGridExGeneric.GridEX.View = Janus.Windows.GridEX.View.CardView Then
                usrGridExGeneric.GridEX.View = Janus.Windows.GridEX.View.TableView

            Else

                usrGridExGeneric.GridEX.View = Janus.Windows.GridEX.View.CardView
            End If
        Catch ex As Exception
            LogError.Write(ex, "ToggleCardStyleMode")
        End Try
    End Sub
    ''' <summary>
    ''' Delegates without checking ACT's current view, unlike MoveBack and MoveNext.
    ''' </summary>
    Sub MoveFirst()
        NavigationMoveFirst()
    End Sub
    Sub MoveBack()

        ' Moves back only when ACT's current view interface matches this control's EntityName, for
        ' exactly five pairs. Traced: with EntityName "Contact" while ACT shows the company list,
        ' nothing happens. VB's And evaluates both sides.
        If HostApplication.CurrentViewName = "Act.UI.IContactListView" And EntityName = "Contact" Then

            NavigationMoveBack()

        ElseIf HostApplication.CurrentViewName = "Act.UI.ICompanyListView" And EntityName = "Company" Then

            NavigationMoveBack()

        ElseIf HostApplication.CurrentViewName = "Act.UI.IGroupListView" And EntityName = "Group" Then

            NavigationMoveBack()

        ElseIf HostApplication.CurrentViewName = "Act.UI.IOpportunityView" And EntityName = "Opportunity" Then

            NavigationMoveBack()

        ElseIf HostApplication.CurrentViewName = "Act.UI.ITaskView" And EntityName = "Activity" Then

            NavigationMoveBack()
        End If

    End Sub
    Sub MoveNext()


        ' Uses the same five view-to-entity pairs as MoveBack. Any other combination does nothing.
        If HostApplication.CurrentViewName = "Act.UI.IContactListView" And EntityName = "Contact" Then

            NavigationMoveNext()

        ElseIf HostApplication.CurrentViewName = "Act.UI.ICompanyListView" And EntityName = "Company" Then

            NavigationMoveNext()

        ElseIf HostApplication.CurrentViewName = "Act.UI.IGroupListView" And EntityName = "Group" Then

            NavigationMoveNext()

        ElseIf HostApplication.CurrentViewName = "Act.UI.IOpportunityView" And EntityName = "Opportunity" Then

            NavigationMoveNext()

        ElseIf HostApplication.CurrentViewName = "Act.UI.ITaskView" And EntityName = "Activity" Then

            NavigationMoveNext()
        End If


    End Sub
    Sub MoveLast()
        NavigationMoveLast()
    End Sub
    ''' <summary>
    ''' Public entry point that runs the private Print routine.
    ''' </summary>
    Sub PrintGird()
        Me.Print()
    End Sub
    ''' <summary>
    ''' Public entry point that delegates to Export2Excel.
    ''' </summary>
    Sub ExportToExcel()
        Export2Excel()
    End Sub
    ''' <summary>
    ''' Index 0 means no lookup. Indices 1 to 4 reuse the current contact, company, group or
    ''' opportunity lookup, each allowed only when its Convert...LookupToString result is non-empty.
    ''' Otherwise a message is shown and the list reverts to 0. Other indices skip these checks.
    ''' </summary>
    Private Sub lstLookups_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstLookups.Click

        Try

            Dim IgnoreRefresh As Boolean = True
            Dim DisplayWarning As String = String.Empty

            Select Case lstLookups.SelectedIndex

                Case 1

                    Dim ContactLookupStr As String = ConvertContactLookupToString()
                    If ContactLookupStr <> String.Empty Then
                    Else
                        MessageBox.Show("Contact lookup cannot be applied since there is no current lookup in the contact table.", "Impact", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        lstLookups.SelectedIndex = 0 'no previous lookup, resetting back to no lookup

                    End If

                Case 2

                    Dim CompanyLookupStr As String = ConvertCompanyLookupToString()
                    If CompanyLookupStr <> String.Empty Then
                    Else
                        MessageBox.Show("Company lookup cannot be applied since there is no current lookup in the company table.", "Impact", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        lstLookups.SelectedIndex = 0 'no previous lookup, resetting back to no lookup
                    End If

                Case 3
                    Dim GroupLookupStr As String = ConvertGroupLookupToString()
                    If GroupLookupStr <> String.Empty Then
                    Else
                        MessageBox.Show("Group lookup cannot be applied since there is no current lookup in the group table.", "Impact", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        lstLookups.SelectedIndex = 0 'no previous lookup, resetting back to no lookup
                    End If

                Case 4

                    Dim OpportunityLookupStr As String = ConvertOpportunityLookupToString()
                    If OpportunityLookupStr <> String.Empty Then
                    Else
                        ' Only this message passes HostApplication as its owner window.
                        MessageBox.Show(HostApplication, "Opportunity lookup cannot be applied since there is no current lookup in the opportunity table.", "Impact", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        lstLookups.SelectedIndex = 0 'no previous lookup, resetting back to no lookup
                    End If
            End Select

            Application.DoEvents()


            ' The bar edit item copies the selection after any reset, so a rejected choice shows
            ' the no-lookup item.
            bbLookups.EditValue = lstLookups.SelectedItem.ToString

            If lstLookups.SelectedIndex > 0 Then
                ' An active lookup gets a pale yellow background (RGB 255, 255, 192). Assigning
                ' Nothing to a Color gives Color.Empty, which clears it for index 0.
                bbLookups.Edit.Appearance.BackColor = Color.FromArgb(255, 255, 192)
            Else
                bbLookups.Edit.Appearance.BackColor = Nothing
            End If


            ' Any open bar editor is closed before the grid reloads with the chosen lookup.
            If BarManager.ActiveEditItemLink IsNot Nothing Then BarManager.ActiveEditItemLink.CloseEditor()
            If IgnoreRefresh = True Then
                RefreshList()
            Else
                Exit Sub
            End If

        Catch ex As Exception

            LogError.Write(ex, "lstLookups_Click")
        End Try

    End Sub

End Class
