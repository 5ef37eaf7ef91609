' Handles the menu and toolbar actions of a generic grid view hosted in ACT. It looks up the
' opportunities linked to the selected rows, passes selected contacts to host dialogs, prints the
' grid with an optional chart or pivot image, and switches edit, filter, tag, group-by, find and
' card modes. Most toggles store their state as "TRUE"/"FALSE" strings in PreferencesEntity and
' then apply that stored value to the grid. Calls that drive the host application are wrapped by
' RemoveHostAppplicationHandlers and AddHostAppplicationHandlers. Each method catches its own
' exceptions and writes them to LogError under its own label.
Imports System
Imports System.Data
Imports System.IO
Imports System.Windows.Forms
Imports System.Drawing
Imports Act.Framework.Contacts
Imports Act.Framework.Companies
Imports Act.Framework.Lookups
Imports Act.Framework.Opportunities
Imports Act.Framework.Notes
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.WebService
Imports DEV = DevExpress.XtraEditors
Imports Janus.Windows.GridEX
Imports Janus.Windows.FilterEditor
Imports Act.UI

Partial Public Class usrViewGeneric
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Runs in a fixed order: check the selection, optionally ask the user to confirm, collect
    ''' opportunities for the host table, then show nothing, one record or a list, depending on the
    ''' count. ReverseLookup asks for opportunities not attached to the rows. DisplayWarning only
    ''' controls the confirmation prompt.
    ''' </summary>
    Private Sub LookupOpportunities(ByVal OnlySelected As Boolean, ByVal ReverseLookup As Boolean, ByVal DisplayWarning As Boolean)
        Dim OpportunityList As Act.Framework.Opportunities.OpportunityList
        Dim strEntityText As String

        Try

            ' A selection is required even when OnlySelected is False, so an empty grid selection
            ' always stops here.
            If Me.usrGridExGeneric.GridEX.SelectedItems.Count = 0 Then
                MessageBox.Show("Please select a row from the list.                                  ", "Gallanex.UI.Impact.v5", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            If DisplayWarning = True Then
                Dim strWarning As String = String.Empty
                ' The label comes from preferences with "(s)" appended, and " NOT" is added for
                ' reverse lookups, so the message names what is being excluded.
                strEntityText = Me.Preferences.GetValue("ACT.Entity.Opportunity.Text") & "(s)"
                If ReverseLookup = True Then
                    strEntityText &= " NOT"
                End If

                ' One selected row sets an empty warning, so no prompt is shown. Otherwise the
                ' text grows with the count, with each bound exclusive. For example, 25 rows fall
                ' in the "< 100" tier and 500 rows get the 10+ minute text.
                If Me.usrGridExGeneric.GridEX.SelectedItems.Count = 1 Then
                    strWarning = String.Empty
                Else
                    If Me.usrGridExGeneric.GridEX.SelectedItems.Count < 25 Then
                        strWarning = "This lookup will return a list of all the " & strEntityText & " attached to the " & Me.usrGridExGeneric.GridEX.SelectedItems.Count.ToString("n0") & " selected rows."
                    ElseIf Me.usrGridExGeneric.GridEX.SelectedItems.Count < 100 Then
                        strWarning = "This lookup may take up to a minute to complete. It will return a list of all the " & strEntityText & " attached to the " & Me.usrGridExGeneric.GridEX.SelectedItems.Count.ToString("n0") & " selected rows."
                    ElseIf Me.usrGridExGeneric.GridEX.SelectedItems.Count < 250 Then
                        strWarning = "This lookup may take a minute or two to complete. It will return a list of all the " & strEntityText & " attached to the " & Me.usrGridExGeneric.GridEX.SelectedItems.Count.ToString("n0") & " selected rows."
                    ElseIf Me.usrGridExGeneric.GridEX.SelectedItems.Count < 500 Then
                        strWarning = "This lookup may take several minute to complete. It will return a list of all the " & strEntityText & " attached to the " & Me.usrGridExGeneric.GridEX.SelectedItems.Count.ToString("n0") & " selected rows."
                    Else
                        strWarning = "This lookup may take 10+ minutes to complete. It will return a list of all the " & strEntityText & " attached to the " & Me.usrGridExGeneric.GridEX.SelectedItems.Count.ToString("n0") & " selected rows."
                    End If
                End If

                If strWarning <> String.Empty Then
                    ' Only an explicit No aborts. Yes, the default button, continues to the
                    ' lookup.
                    If MessageBox.Show(strWarning & vbCr & vbCr & "Do you want to continue?", _
                                    "Impact", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.No Then
                        Exit Sub
                    End If
                End If
            End If

            Cursor.Current = Cursors.WaitCursor
            OpportunityList = Nothing

            ' Most cases pass the selected entities to a helper class for their table. The
            ' Opportunity case ignores both flags and returns the selected opportunities
            ' themselves. The History and Note cases use only the grid's current row, not the
            ' whole selection. Any other table is treated as a custom sub-entity.
            Select Case Me.HostTableName

                Case ACTData.ACTTableName.Contact
                    OpportunityList = Gallanex.Common.Classes.Contacts.GetOpportunities(Me.HostFramework, Me.GetContactListSelected(OnlySelected), ReverseLookup)
                Case ACTData.ACTTableName.Company
                    OpportunityList = Gallanex.Common.Classes.Companies.GetOpportunities(Me.HostFramework, Me.GetCompanyListSelected(OnlySelected), ReverseLookup)
                Case ACTData.ACTTableName.Group
                    OpportunityList = Gallanex.Common.Classes.Groups.GetOpportunities(Me.HostFramework, Me.GetGroupListSelected(OnlySelected), ReverseLookup)
                Case ACTData.ACTTableName.Opportunity
                    OpportunityList = Me.GetOpportunityListSelected(True)
                Case ACTData.ACTTableName.Activity
                    OpportunityList = Gallanex.Common.Classes.Activities.GetOpportunities(Me.HostFramework, Me.GetActivityListSelected(OnlySelected), ReverseLookup)
                Case ACTData.ACTTableName.History
                    OpportunityList = Gallanex.Common.Classes.Histories.GetOpportunities(Me.HostFramework, Me.GetHistory(Me.usrGridExGeneric.GridEX.GetRow), ReverseLookup)
                Case ACTData.ACTTableName.Note
                    OpportunityList = Gallanex.Common.Classes.Notes.GetOpportunities(Me.HostFramework, Me.GetNote(Me.usrGridExGeneric.GridEX.GetRow), ReverseLookup)
                Case Else
                    OpportunityList = Gallanex.Common.Classes.CustomSubEntity.GetOpportunities(Me.HostFramework, Me.GetCustomSubEntityList(OnlySelected), ReverseLookup)
            End Select

            ' A Nothing result ends the lookup without a message. Only a list with zero items
            ' reports "no results".
            If Not OpportunityList Is Nothing Then
                Select Case OpportunityList.Count
                    Case 0
                        If ReverseLookup = True Then
                            MessageBox.Show("No " & Me.Preferences.GetValue("ACT.Entity.Opportunity.Text") & "(s) not-attached.", "Gallanex.UI.Impact.v5", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Else
                            MessageBox.Show("No " & Me.Preferences.GetValue("ACT.Entity.Opportunity.Text") & "(s) attached.", "Gallanex.UI.Impact.v5", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End If

                    ' A single result opens that opportunity's detail view. The host handlers are
                    ' detached before the host is driven and attached again afterwards.
                    Case 1
                        Me.RemoveHostAppplicationHandlers()
                        Me.HostApplication.UIOpportunityManager.ShowOpportunity(OpportunityList(0))
                        ' ImpactforACT is optional. When present, it switches to the ACT view and
                        ' selects the tab whose key matches the host view interface name.
                        If ImpactforACT IsNot Nothing Then
                            ImpactforACT.ShowViewACT()
                            ImpactforACT.ChangeSelectedTableIndex("Act.UI.IOpportunityDetailView")
                        End If

                        Me.AddHostAppplicationHandlers()
                    ' For several results, the list view is shown first, and then the found list
                    ' is made the host's current opportunity list.
                    Case Else
                        Me.RemoveHostAppplicationHandlers()
                        Me.HostApplication.UIOpportunityManager.ShowListView()
                        Me.HostApplication.ApplicationState.SetCurrentOpportunityList(OpportunityList, Nothing)
                        If ImpactforACT IsNot Nothing Then
                            ImpactforACT.ShowViewACT()
                            ImpactforACT.ChangeSelectedTableIndex("Act.UI.IOpportunityView")
                        End If
                        Me.AddHostAppplicationHandlers()
                End Select
            End If

        Catch ex As Exception
            LogError.Write(ex, "LookupOpportunities")
        End Try
    End Sub
    ''' <summary>
    ''' Passes only the selected contacts to the host's add-to-group dialog.
    ''' </summary>
    Private Sub AddContactToGroup()
        Try
            Me.HostApplication.UIGroupManager.ShowAddContactsToGroup(Me.GetContactListSelected(True))
        Catch ex As Exception
            LogError.Write(ex, "AddContactToGroup")
        End Try

    End Sub
    ''' <summary>
    ''' Passes only the selected contacts to the host's add-to-company dialog.
    ''' </summary>
    Private Sub AddContactToCompany()
        Try
            Me.HostApplication.UICompanyManager.ShowAddContactsToCompany(Me.GetContactListSelected(True))
        Catch ex As Exception
            LogError.Write(ex, "AddContactToCompany")
        End Try
    End Sub

    ''' <summary>
    ''' Builds a preview of the grid, adding an image of the chart or pivot panel when one is open.
    ''' GetTempFileName creates an empty file, which is deleted at once. The name is reused with its
    ''' extension swapped, so tmp1234.tmp becomes tmp1234.bmp.
    ''' </summary>
    Private Sub Print()

        Try
            Dim img As Bitmap = Nothing
            Dim filename As String = System.IO.Path.GetTempFileName()
            File.Delete(filename)
            filename = filename.Substring(0, filename.LastIndexOf(".")) & ".bmp"

            ' Each image is copied into memory through a Using block, so the file handle is
            ' released before the file is overwritten or deleted.
            If uiPanelChart.Closed = False Then
                If Me.usrChartGeneric IsNot Nothing Then
                    Me.usrChartGeneric.ExportToImage(filename, Imaging.ImageFormat.Bmp)
                End If
                Using bmpFile As New Bitmap(filename)
                    img = New Bitmap(bmpFile)
                End Using
            End If

            ' When both panels are open, the pivot image replaces the chart image, and the chart
            ' copy is disposed first.
            If uiPanelPivot.Closed = False Then
                If img IsNot Nothing Then img.Dispose()
                If Me.usrPivotGeneric IsNot Nothing Then
                    Me.usrPivotGeneric.ExportToImage(filename)
                End If
                Using bmpFile As New Bitmap(filename)
                    img = New Bitmap(bmpFile)
                End Using
            End If

            ' The preview keeps the in-memory copy; the bitmap read from the file was disposed at
            ' once, so the file is free to delete.
            GridExFunctions.PrintPreview(Me.HostApplication, Me.usrGridExGeneric.GridEX, Me.PreferencesEntity, Me.CurrentDatabaseName, img)

            'Delete Temp File if is possible
            If Computer.FileInUse(filename) = False Then
                ' The temporary file is deleted only when it is no longer in use; otherwise it is
                ' left in the temp folder.
                File.Delete(filename)
            End If
        Catch ex As Exception
            LogError.Write(ex, "mnuPrint")
        End Try


    End Sub
    ''' <summary>
    ''' Uses the grid's current AllowEdit value as the state to flip. The menu icon and the
    ''' "EditSwitch" preference are updated to match the new state.
    ''' </summary>
    Private Sub ToggleEditMode()
        Try
            If Me.usrGridExGeneric.GridEX.AllowEdit = InheritableBoolean.False Then
                Me.Gridex_AllowEdit("TRUE")
                mnuEditMode.ImageIndex = 83
                Me.PreferencesEntity.SetValue("EditSwitch", "TRUE")
            Else
                Me.Gridex_AllowEdit("FALSE")
                mnuEditMode.ImageIndex = 84
                Me.PreferencesEntity.SetValue("EditSwitch", "FALSE")
            End If

        Catch ex As Exception
            LogError.Write(ex, "ToggleEditMode")
        End Try
    End Sub
    ''' <summary>
    ''' The filter panel's visibility is read back after FilterPanelUpdate, so the stored "Show
    ''' Query" value matches what was actually applied. Preferences are saved and the option UI is
    ''' refreshed. DoEvents then processes pending window messages before the list is reloaded.
    ''' </summary>
    Public Sub TogglePanelFilter()
        Try
            Me.FilterPanelUpdate(Not Me.uiPanelFilter.Visible)
            If uiPanelFilter.Visible Then
                PreferencesEntity.SetValue("Show Query", "TRUE")
            Else
                PreferencesEntity.SetValue("Show Query", "FALSE")
            End If

            Me.SavePreferences()
            Me.RefreshOptionsUI()

            System.Windows.Forms.Application.DoEvents()

            Me.RefreshList()

        Catch ex As Exception
            LogError.Write(ex, "TogglePanelFilter")
        End Try
    End Sub
    ''' <summary>
    ''' Any stored value other than "TRUE", including an empty one, becomes "TRUE".
    ''' UpdatePanelTagMode then applies the new value to the grid.
    ''' </summary>
    Friend Sub TogglePanelTagMode()
        Try
            If PreferencesEntity.GetValue("PanelTagMode") = "TRUE" Then
                PreferencesEntity.SetValue("PanelTagMode", "FALSE")
            Else
                PreferencesEntity.SetValue("PanelTagMode", "TRUE")
            End If

            UpdatePanelTagMode()

        Catch ex As Exception
            LogError.Write(ex, "TogglePanelTagMode")
        End Try
   End Sub
    ''' <summary>
    ''' Existing groupings are cleared whether the group-by box is being shown or hidden, and the
    ''' list is then reloaded.
    ''' </summary>
    Friend Sub TogglePanelGroupBy()
        Try
            Me.usrGridExGeneric.GridEX.GroupByBoxVisible = Not Me.usrGridExGeneric.GridEX.GroupByBoxVisible
            Me.usrGridExGeneric.GridEX.RootTable.Groups.Clear()

            Me.RefreshList()

        Catch ex As Exception
            LogError.Write(ex, "TogglePanelGroupBy")
        End Try
    End Sub
    ''' <summary>
    ''' An empty stored value counts as on, so the first toggle from a fresh preference turns the
    ''' find panel off.
    ''' </summary>
    Friend Sub TogglePanelFind(ByVal mode As String)
        Try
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
    ''' Every value except "FALSE" shows the find panel, which matches TogglePanelFind's treatment
    ''' of an empty value as on.
    ''' </summary>
    Private Sub UpdatePanelFind()
        Try
            If PreferencesEntity.GetValue("PanelFind") = "FALSE" Then
                Me.usrGridExGeneric.uiPanelFindVisibleMode = False
            Else
                Me.usrGridExGeneric.uiPanelFindVisibleMode = True
            End If

        Catch ex As Exception
            LogError.Write(ex, "UpdatePanelFind")
        End Try
    End Sub
    ''' <summary>
    ''' Applies the stored "PanelTagMode" value to the grid, the tag panel, the menu text and the
    ''' "TagModeSwitch" preference. TagModeList holds the grid positions of tagged rows.
    ''' </summary>
    Private Sub UpdatePanelTagMode()
        Dim Item As GridEXSelectedItem

        Try
            If PreferencesEntity.GetValue("PanelTagMode") = "TRUE" Then
                'Tag Mode ON
                Me.usrGridExGeneric.GridEX.AllowDelete = InheritableBoolean.True
                Me.usrGridExGeneric.GridEX.RowHeaders = InheritableBoolean.False
                uiPanelTagMode.Visible = True
                mnuTagMode.Text = "Close Tag Mode"
                mnuTagMode.ToolTipText = "Turn Tag Mode OFF"
                PreferencesEntity.SetValue("TagModeSwitch", "TRUE")

                'In tag mode, once on, ensure we get tags from previous click.
                For Each Item In Me.usrGridExGeneric.GridEX.SelectedItems
                    ' Each currently selected position flips its membership in TagModeList. For
                    ' example, if the list holds 3 and rows 3 and 5 are selected, the list ends up
                    ' holding only 5.
                    If TagModeList.IndexOf(Item.Position) = -1 Then
                        TagModeList.Add(Convert.ToInt32(Item.Position))
                    Else
                        TagModeList.Remove(Convert.ToInt32(Item.Position))
                    End If
                Next
            Else
                'Tag Mode OFF
                Me.usrGridExGeneric.GridEX.AllowDelete = InheritableBoolean.False
                Me.usrGridExGeneric.GridEX.RowHeaders = InheritableBoolean.True
                uiPanelTagMode.Visible = False
                mnuTagMode.Text = "Open Tag Mode"
                mnuTagMode.ToolTipText = "Turn Tag Mode ON"
                PreferencesEntity.SetValue("TagModeSwitch", "FALSE")
                ' Turning tag mode off discards every tagged position.
                TagModeList.Clear()
            End If

            'Reset Gridex optins
            Me.usrGridExGeneric.GridEX.SelectionMode = Janus.Windows.GridEX.SelectionMode.MultipleSelection

        Catch ex As Exception
            LogError.Write(ex, "ToggleTagMode")
        End Try
    End Sub
    ''' <summary>
    ''' Switches between card and table view based on the grid's current view. Nothing is written to
    ''' preferences.
    ''' </summary>
    Private Sub ToggleCardStyleMode()
        Try
            If Me.usrGridExGeneric.GridEX.View = Janus.Windows.GridEX.View.CardView Then
                Me.usrGridExGeneric.GridEX.View = Janus.Windows.GridEX.View.TableView
            Else
                Me.usrGridExGeneric.GridEX.View = Janus.Windows.GridEX.View.CardView
            End If

        Catch ex As Exception
            LogError.Write(ex, "ToggleCardStyleMode")
        End Try
    End Sub

    ''' <summary>
    ''' The public navigation methods pass straight through to the private Navigation routines, so
    ''' outside callers can move through the list.
    ''' </summary>
    Public Sub MoveFirst()
        NavigationMoveFirst()
    End Sub
    Public Sub MoveBack()
        NavigationMoveBack()
    End Sub
    Public Sub MoveNext()
        NavigationMoveNext()
    End Sub
    Public Sub MoveLast()
        NavigationMoveLast()
    End Sub

    ''' <summary>
    ''' Public entry to Print, so the preview can be started from outside the control.
    ''' </summary>
    Public Sub PrintGird()
        Print()
    End Sub
    ''' <summary>
    ''' Public entry to the Excel export routine.
    ''' </summary>
    Public Sub ExportToExcel()
        Export2Excel()
    End Sub

    ''' <summary>
    ''' Clicking the header item opens its submenu.
    ''' </summary>
    Private Sub mnuHeader1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHeader1.Click
        Try
            mnuHeader1.Expand()

        Catch ex As Exception
            LogError.Write(ex, "mnuHeader1_Click")
        End Try
    End Sub

End Class
