' Keeps two DataSets, one of recent lookups and one of favorites, shows each in its own grid tab,
' and mirrors the newest lookups into numbered marker items of the host's "Connected Menus" bar.
' Selecting, double-clicking or pressing Enter or Escape on a grid row goes through LookupChanged,
' which picks a contact, company or group navigator by the row's LookupType. Each navigator sets
' SwitchTheLookupManager to False for the duration of the call. Context-menu commands add, remove
' or clear rows, and hiding the control writes both tables to their XML files.
#Region "Imports"

Imports Act.Framework
Imports Act.UI
Imports Janus.Windows.UI.Tab
Imports Janus.Windows.UI.CommandBars
Imports Janus.Windows.GridEX
Imports Act.UI.Core
Imports System.Windows.Forms
Imports Act.UI.ActBarManager
Imports Act.Shared.Collections


#End Region

Partial Public Class usrNavigationGallanex
    Inherits System.Windows.Forms.UserControl

#Region "Group Shape"
    ''' <summary>
    ''' Writes the newest lookups, up to a preference-defined count, and then the whole favorites
    ''' table to their XML files. The two writes sit in separate Try blocks, so a failure writing
    ''' lookups still lets favorites be saved.
    ''' </summary>
    Private Sub SaveLookupXML()
        Try
            ' Clone copies only the table structure, so ds starts empty and receives just the rows
            ' imported below.
            Dim ds As DataSet = oDSLookups.Clone
            ' Passing Nothing as the filter selects every row, and sorting on LookupDate DESC puts
            ' the newest first, so the rows copied below are the most recent ones.
            Dim drs() As DataRow = oDSLookups.Tables(0).Select(Nothing, "LookupDate DESC")
            Dim i As Int32
            ' The loop copies at most the configured number of rows, and never more rows than
            ' exist. If a copy fails, this inner Catch swallows it, and the rows already copied
            ' are still written.
            Try ' just incase the LookupDate is corrupt
                ' The upper bound is the smaller of the preference and the row count. With 50 rows
                ' and a preference of 20, indexes 0 to 19 (the 20 newest) are copied. With 3 rows
                ' and a preference of 5, indexes 0 to 2 are copied. A preference of 0 gives a loop
                ' to -1, which copies nothing.
                For i = 0 To Math.Min(CInt(Preferences.GetValue("StartupRememberLookupsCount")), drs.Length) - 1
                    ds.Tables(0).ImportRow(drs(i))
                Next
            Catch

            End Try
            ' WriteSchema stores the column definitions with the data, so the column types come
            ' back when the file is read.
            ds.WriteXml(xmlFileNamePreviousLookups, XmlWriteMode.WriteSchema)
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "TheLookupManager:MenusRemove:ds.WriteXml")
        End Try

        Try
            oDSFavorites.WriteXml(xmlFileNameFavoriteLookups, XmlWriteMode.WriteSchema)
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "TheLookupManager:MenusRemove:oDSFavorites.WriteXml")
        End Try
    End Sub

    ''' <summary>
    ''' Runs on both show and hide. Row -3 fails LookupChanged's Row &gt; -1 test, so neither grid
    ''' holds a row that could trigger navigation. The XML files are written only when the control
    ''' becomes hidden.
    ''' </summary>
    Private Sub frmMore_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        'save past lookups xml file
        Try
            GridEX_Lookups.Row = -3
            GridEX_Favorites.Row = -3
            If Not CType(sender, UserControl).Visible Then
                SaveLookupXML()
            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "usrnavigation_VisibleChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Binding and button setup have separate Try blocks, so a binding failure still leaves the
    ''' save button in the right state.
    ''' </summary>
    Private Sub frmMore_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try
            'bind the datatable for lookups and favorites
            LookupsTablesBind()
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "frmMore:New:LookupsTablesBind")
        End Try

        Try
            ' Saving a lookup is disabled while the host's current contact query is all contacts.
            If HostApplication.ApplicationState.IsCurrentContactQueryAllContacts Then
                uiBtnLookupSave.Enabled = False
            Else
                uiBtnLookupSave.Enabled = True
            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "frmMore:New:uiBtnSaveLookup")
        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds the lookup menu in two passes: first every marker item is hidden, then items are
    ''' shown again for the newest rows. Markers that are missing from the bar are skipped in both
    ''' passes.
    ''' </summary>
    Private Sub TheLookupManagerPopulateMenu()
        Try
            Dim oBar As Act.UI.Core.CommandBarControl
            Dim TitleText As String
            Dim i As Int32

            TitleText = String.Empty
            i = 0
            ' The loop runs for i = 0 through 20, so 21 marker items (Marker0 to Marker20) are
            ' hidden and their tooltips cleared.
            Do
                TitleText = "act-ui://com.act/application/menu/lookup/TLMMenu/Marker" & i.ToString
                oBar = HostApplication.Explorer.CommandBarCollection("Connected Menus").ControlCollection.Item(TitleText)
                If Not oBar Is Nothing Then
                    ' Out with the old 
                    oBar.IsVisible = False
                    oBar.ToolTip = ""
                End If
                i = i + 1
            Loop Until i > 20

            ' Populate with latest names 
            Dim dr As DataRow
            Dim drs() As DataRow
            Dim vicounter As Int32
            vicounter = 0
            Dim UboundLookupCommands As Int32

            UboundLookupCommands = 20

            'shows the past 20 lookups in the menu
            drs = oDSLookups.Tables(0).Select(Nothing, "LookupDate DESC")
            For Each dr In drs
                ' vicounter counts rows, not markers found, so a missing marker still uses up a
                ' slot and the next row goes to the next marker number.
                oBar = HostApplication.Explorer.CommandBarCollection("Connected Menus").ControlCollection.Item("act-ui://com.act/application/menu/lookup/TLMMenu/Marker" & vicounter.ToString)
                If Not oBar Is Nothing Then
                    oBar.IsVisible = True
                    ' Contacts show only their DisplayName. Other types get a suffix: a row with
                    ' DisplayName "North Office" and LookupType "Company" shows as "North Office
                    ' -Company".
                    oBar.Text = dr("DisplayName") + IIf(dr("LookupType").ToUpper = "CONTACT", "", (" -" + dr("LookupType").trim + ""))
                    oBar.DisplayStyle = 0  'showbar.  Bar.Text & Bar.ShowStyle
                    ' The tooltip carries the row's ContactID, which holds the record's GUID
                    ' string for every lookup type.
                    oBar.ToolTip = dr("ContactID").ToString
                End If

                vicounter += 1
                ' The exit happens after Marker19 is filled, so at most 20 rows are shown and
                ' Marker20 stays hidden after the first pass.
                If vicounter = 20 Then Exit Sub 'Menu list will only make so many things, so if it reaches the limit, no more can be added on
            Next
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "TheLookupManagerPopulate")
        End Try
    End Sub

    ''' <summary>
    ''' An empty ID does nothing. A malformed string makes New Guid throw, and a failed lookup or
    ''' display throws too; the bare Catch turns all of these into a warning box, so no exception
    ''' reaches the caller.
    ''' </summary>
    Private Sub TheLookupManagerGoToContactByID(ByVal ContactIDString As String)
        Try
            'need to switch to detail view in Act!'s program
            Dim contact As Act.Framework.Contacts.Contact
            If Not ContactIDString = String.Empty Then
                contact = Gallanex.Common.Classes.Contacts.GetContactByGuid(HostFramework, New Guid(ContactIDString.ToString))
                Gallanex.Common.Classes.ACTAPPFunctions.ShowContact(HostApplication, contact)
            End If
        Catch
            MessageBox.Show("Could not find the contact.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern as the contact navigator: it skips an empty ID and shows a warning for any
    ''' failure.
    ''' </summary>
    Private Sub TheLookupManagerGoToCompanyByID(ByVal CompanyIDString As String)
        Try
            If Not CompanyIDString = String.Empty Then
                Dim Company As Act.Framework.Companies.Company = Gallanex.Common.Classes.Companies.GetCompanyByGuid(HostFramework, New Guid(CompanyIDString.ToString))
                Gallanex.Common.Classes.ACTAPPFunctions.ShowCompany(HostApplication, Company)
            End If
        Catch
            MessageBox.Show("Could not find the company.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern again for groups. Because it catches everything, GoToGroup always reaches the
    ''' line that resets its flag.
    ''' </summary>
    Private Sub TheLookupManagerGoToGroupByID(ByVal GroupIDString As String)
        Try
            If Not GroupIDString = String.Empty Then
                Dim Group As Act.Framework.Groups.Group = Gallanex.Common.Classes.Groups.GetGroupByGuid(HostFramework, New Guid(GroupIDString.ToString))
                Gallanex.Common.Classes.ACTAPPFunctions.ShowGroup(HostApplication, Group)
            End If
        Catch
            MessageBox.Show("Could not find the company.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' The selection, double-click and key handlers for both grids all route to LookupChanged,
    ''' passing the grid as sender.
    ''' </summary>
    Private Sub GridEX_Lookups_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        LookupChanged(sender)
    End Sub

    Private Sub GridEX_Favorites_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        LookupChanged(sender)
    End Sub

    Private Sub GridEX_Lookups_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)
        LookupChanged(sender)

    End Sub

    Private Sub GridEX_Favorites_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)
        LookupChanged(sender)
    End Sub


    Sub GridEX_Lookups_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        ' Escape navigates just like Enter.
        If (e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Escape) Then
            LookupChanged(sender)
        End If
    End Sub

    Sub GridEX_Favorites_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If (e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Escape) Then
            LookupChanged(sender)
        End If
    End Sub

    ''' <summary>
    ''' Does nothing while the control is hidden. The Row bounds test rejects negative rows, such as
    ''' the -3 set when visibility changes, and also indexes past the last row.
    ''' </summary>
    Sub LookupChanged(ByVal sender As Janus.Windows.GridEX.GridEX)
        If Not Me.Visible Then Exit Sub
        Try
            If sender.Row > -1 AndAlso sender.Row <= (sender.RowCount() - 1) Then
                ' A grid row with no bound DataRow has no lookup fields to read, so it is skipped.
                If Not sender.GetRow(sender.Row).DataRow Is Nothing Then
                    ' The type is matched in upper case, so stored values differing only by case
                    ' still dispatch. Any other type is ignored. All three branches read the ID
                    ' from the ContactID column.
                    Select Case sender.GetRow(sender.Row).DataRow("LookupType").ToString.ToUpper
                        Case "CONTACT"
                            GoToContact(sender.GetRow(sender.Row).DataRow("ContactID").ToString)
                        Case "COMPANY"
                            GoToCompany(sender.GetRow(sender.Row).DataRow("ContactID").ToString)
                        Case "GROUP"
                            GoToGroup(sender.GetRow(sender.Row).DataRow("ContactID").ToString)
                    End Select
                End If
            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "LookupChanged")
        End Try
    End Sub

    ''' <summary>
    ''' The three GoTo wrappers hold SwitchTheLookupManager at False while navigating. Because the
    ''' inner navigators catch their own errors, the flag is reset to True after each call.
    ''' </summary>
    Sub GoToCompany(ByVal ID As String)
        Try
            SwitchTheLookupManager = False
            TheLookupManagerGoToCompanyByID(ID)
            SwitchTheLookupManager = True
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "GoToCompany")
        End Try
    End Sub

    Sub GoToGroup(ByVal ID As String)
        Try
            SwitchTheLookupManager = False
            TheLookupManagerGoToGroupByID(ID)
            SwitchTheLookupManager = True
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "GoToGroup")
        End Try
    End Sub

    Sub GoToContact(ByVal ID As String)
        Try
            SwitchTheLookupManager = False
            TheLookupManagerGoToContactByID(ID)
            SwitchTheLookupManager = True
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "GoToContact")
        End Try
    End Sub

    ''' <summary>
    ''' Asks first, with No as the default button, then empties only the table on the selected tab.
    ''' The grid row is moved to -3 before the rows go away. The menu is rebuilt from the lookups
    ''' table whichever tab was cleared.
    ''' </summary>
    Private Sub ClearContactALL()

        Try


            If MessageBox.Show("Clear all the lookups from the list?", "Remove All", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then

                Select Case UiTab1.SelectedTab.Name
                    Case "UiTPLookups"
                        GridEX_Lookups.Row = -3
                        oDSLookups.Tables(0).Rows.Clear()
                    Case "UiTPFavorites"
                        GridEX_Favorites.Row = -3
                        oDSFavorites.Tables(0).Rows.Clear()
                End Select
                TheLookupManagerPopulateMenu()
            End If

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "ClearContactALL")
        End Try
    End Sub

    ''' <summary>
    ''' Removes the first table row whose ContactID matches the grid's current row. If several rows
    ''' share that ID, only the first is removed per call.
    ''' </summary>
    Private Sub ClearContact()

        Try

            Dim drFound As DataRow
            Select Case UiTab1.SelectedTab.Name
                Case "UiTPLookups"
                    If GridEX_Lookups.SelectedItems.Count > 0 Then

                        If Not GridEX_Lookups.GetRow(GridEX_Lookups.Row).DataRow Is Nothing Then
                            For Each drFound In oDSLookups.Tables(0).Rows
                                If drFound.Item("ContactID").ToString = GridEX_Lookups.GetRow(GridEX_Lookups.Row).DataRow("ContactID").ToString Then
                                    ' Removing a row from the collection being enumerated would
                                    ' break the For Each on its next step, so the loop exits
                                    ' straight after the removal.
                                    oDSLookups.Tables(0).Rows.Remove(drFound)
                                    oDSLookups.Tables(0).AcceptChanges()
                                    GridEX_Lookups.Refetch()
                                    GridEX_Lookups.Refresh()
                                    Exit For
                                End If
                            Next
                        End If
                    End If

                Case "UiTPFavorites"
                    If GridEX_Favorites.SelectedItems.Count > 0 Then
                        If Not GridEX_Favorites.GetRow(GridEX_Favorites.Row).DataRow Is Nothing Then
                            For Each drFound In oDSFavorites.Tables(0).Rows
                                If drFound.Item("ContactID").ToString = GridEX_Favorites.GetRow(GridEX_Favorites.Row).DataRow("ContactID").ToString Then
                                    oDSFavorites.Tables(0).Rows.Remove(drFound)
                                    oDSFavorites.Tables(0).AcceptChanges()
                                    ' Keeps the current row within the shrunken table. Deleting
                                    ' the last remaining row sets Row to -1, which LookupChanged
                                    ' ignores.
                                    If GridEX_Favorites.Row > oDSFavorites.Tables(0).Rows.Count - 1 Then GridEX_Favorites.Row = oDSFavorites.Tables(0).Rows.Count - 1
                                    GridEX_Favorites.Refetch()
                                    GridEX_Favorites.Refresh()
                                    Exit For
                                End If
                            Next
                        End If
                    End If
            End Select


        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "ClearContact")
        End Try
    End Sub

    ''' <summary>
    ''' Copies the first lookups row whose ContactID matches the current grid row into favorites.
    ''' The code does no check for an existing favorite, so adding the same lookup twice can produce
    ''' two rows.
    ''' </summary>
    Private Sub AddContactToFavorites()


        Try
            Dim drFound As DataRow
            Dim nr As DataRow
            If GridEX_Lookups.SelectedItems.Count > 0 Then   'only work if items selected
                If Not GridEX_Lookups.GetRow(GridEX_Lookups.Row).DataRow Is Nothing Then
                    'go through all DS rows
                    For Each drFound In oDSLookups.Tables(0).Rows
                        'find row that is same as row that is selected
                        'add if that row is found
                        If drFound.Item("ContactID").ToString = GridEX_Lookups.GetRow(GridEX_Lookups.Row).DataRow("ContactID").ToString Then
                            nr = oDSFavorites.Tables(0).NewRow
                            ' ImportRow copies the row's values into favorites while the source
                            ' row stays in the lookups table. AcceptChanges then marks the copy as
                            ' unchanged.
                            oDSFavorites.Tables(0).ImportRow(drFound)
                            oDSFavorites.Tables(0).AcceptChanges()
                            Exit For
                        End If
                    Next
                End If
            End If

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "AddContactToFavorites")
        End Try
    End Sub

    ''' <summary>
    ''' Shared right-click handler for both grids. On the favorites tab, Add is always disabled and
    ''' Remove needs a selection. On the lookups tab, both need a selection.
    ''' </summary>
    Private Sub GridEX_Lookups_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GridEX_Lookups.MouseUp, GridEX_Favorites.MouseUp
        Try

            If e.Button = MouseButtons.Right Then

                If UiTab1.SelectedTab.Name = "UiTPFavorites" Then
                    mnuGrid_Add.Enabled = Janus.Windows.UI.InheritableBoolean.False
                    If GridEX_Favorites.SelectedItems.Count > 0 Then
                        mnuGrid_Remove.Enabled = Janus.Windows.UI.InheritableBoolean.True
                    Else
                        mnuGrid_Remove.Enabled = Janus.Windows.UI.InheritableBoolean.False
                    End If
                Else
                    If GridEX_Lookups.SelectedItems.Count > 0 Then
                        mnuGrid_Add.Enabled = Janus.Windows.UI.InheritableBoolean.True
                        mnuGrid_Remove.Enabled = Janus.Windows.UI.InheritableBoolean.True
                    Else
                        mnuGrid_Add.Enabled = Janus.Windows.UI.InheritableBoolean.False
                        mnuGrid_Remove.Enabled = Janus.Windows.UI.InheritableBoolean.False
                    End If
                End If


                UiContextMenu.Show(Me)
            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "GridEX_MouseUp")
        End Try
    End Sub

    ''' <summary>
    ''' This grid has its own context menu, which carries the lookup create, edit, save and remove
    ''' commands handled below.
    ''' </summary>
    Private Sub GridEX_FilesDataRules_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GridEX_FilesDataRules.MouseUp
        Try
            If e.Button = MouseButtons.Right Then
                UiContextMenuLookups.Show(Me)
            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "GridEX_MouseUp")
        End Try
    End Sub


    ''' <summary>
    ''' One dispatcher for every context-menu command. Grid commands act on whichever tab is
    ''' selected, and names not listed fall through without effect.
    ''' </summary>
    Private Sub UiCommandManager1_CommandClick(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles UiCommandManager1.CommandClick
        Select Case e.Command.Name
            Case "mnuGrid_Add"
                AddContactToFavorites()
            Case "mnuGrid_Remove"
                ClearContact()
            Case "mnuGrid_RemoveAll"
                ClearContactALL()
            Case "mnuGrid_CustomizeColumns"
                ' The column chooser is shown against the grid of the selected tab. It is disposed
                ' afterwards because a form shown with ShowDialog is not disposed when it closes.
                Dim frmColumns As New Gallanex.UI.Impact.frmSelectColumns
                Select Case UiTab1.SelectedTab.Name
                    Case "UiTPLookups"
                        frmColumns.ShowDialog(GridEX_Lookups)
                    Case "UiTPFavorites"
                        frmColumns.ShowDialog(GridEX_Favorites)
                End Select
                frmColumns.Dispose()
            Case "mnuGrid_ColumnHeaders"
                Select Case UiTab1.SelectedTab.Name
                    Case "UiTPLookups"
                        ' Acts as a toggle: only False becomes True, and any other value,
                        ' including a default setting, becomes False.
                        If GridEX_Lookups.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.False Then
                            GridEX_Lookups.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.True
                        Else
                            GridEX_Lookups.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.False
                        End If
                    Case "UiTPFavorites"
                        If GridEX_Favorites.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.False Then
                            GridEX_Favorites.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.True
                        Else
                            GridEX_Favorites.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.False
                        End If
                End Select
            Case "mnuGrid_LookupsRemove"
                LookupRemove()
            Case "mnuGrid_LookupsCreate"
                LookupCreate()
            Case "mnuGrid_LookupsSave"
                LookupSave()
            Case "mnuGrid_LookupsEdit"
                LookupEdit()
            Case " mnuGrid_LookupsRemoveAll"
                'do nothing
            Case "mnuGrid_LookupsButtons"
                ' Shows or hides Panel3, which holds the lookup buttons.
                Panel3.Visible = Not Panel3.Visible
            Case "mnuTab_Placement_Bottom"
                Me.UiTab1.TabStripAlignment = TabStripAlignment.Bottom
            Case "mnuTab_Placement_Top"
                Me.UiTab1.TabStripAlignment = TabStripAlignment.Top
            Case "mnuTab_Placement_Right"
                Me.UiTab1.TabStripAlignment = TabStripAlignment.Right
            Case "mnuTab_Placement_Left"
                Me.UiTab1.TabStripAlignment = TabStripAlignment.Left
        End Select
    End Sub

    ''' <summary>
    ''' Formats each record row as it is drawn, picking an icon by lookup type and a relative date
    ''' label. Image indexes 0, 1 and 2 map to contact, company and group. Other types keep the
    ''' cell's existing image.
    ''' </summary>
    Private Sub GridEX_Lookups_FormattingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEX_Lookups.FormattingRow
        If e.Row.RowType = Janus.Windows.GridEX.RowType.Record Then
            Dim daysSince As Int64
            Select Case CStr(e.Row.Cells("LookupType").Value).ToUpper
                Case "CONTACT"
                    e.Row.Cells("LookupTypeIcon").ImageIndex = 0
                Case "COMPANY"
                    e.Row.Cells("LookupTypeIcon").ImageIndex = 1
                Case "GROUP"
                    e.Row.Cells("LookupTypeIcon").ImageIndex = 2
            End Select

            ' Both dates are cut to midnight, so this counts calendar days, not 24-hour periods. A
            ' lookup at 23:59 viewed at 00:01 the next day gives 1 and shows "Yesterday".
            daysSince = DateDiff(DateInterval.Day, CDate(e.Row.Cells("LookupDate").Value).Date, Now.Date)
            Select Case daysSince
                Case 0
                    e.Row.Cells("DisplayDate").Text = "Today     "
                Case 1
                    e.Row.Cells("DisplayDate").Text = "Yesterday "
                ' Larger gaps show the count: a lookup from three days back reads "3 days ago ".
                ' The trailing spaces pad these labels like the fixed ones above.
                Case Else
                    e.Row.Cells("DisplayDate").Text = DateDiff(DateInterval.Day, CDate(e.Row.Cells("LookupDate").Value).Date, Now.Date).ToString + " days ago "
            End Select
        End If
    End Sub
#End Region

#Region "Objects"

#End Region

End Class
