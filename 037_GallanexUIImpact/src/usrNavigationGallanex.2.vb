' Keeps a recent-lookups list and a favorites list, each held in a DataSet (oDSLookups,
' oDSFavorites) and shown in its own Janus grid on a separate tab. Selecting, double-clicking or
' pressing Enter or Escape in either grid goes through LookupChanged, which reads the row's
' LookupType and ContactID and opens that contact, company or group in the host application.
' Right-click menus send their commands to UiCommandManager1_CommandClick, and the name of the
' active tab decides which grid and DataSet a command acts on. When the control is hidden, both
' lists are saved to XML, with the lookups cut down to the newest rows.
' TheLookupManagerPopulateMenu copies the newest lookups into numbered marker items of the host's
' "Connected Menus" command bar.
Imports System.ComponentModel
Imports Act.UI
Imports Janus.Windows.GridEX
Imports Janus.Windows.UI.CommandBars
Imports Janus.Windows.UI.Dock
Imports outlookController.Controls
Imports Act.Framework
Imports Act.Framework.ActFramework
Imports Act.Framework.Companies
Imports Act.Framework.Contacts
Imports Act.Framework.Groups
Imports Act.Framework.Functions
Imports Act.UI.Core
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities
Imports System.Data
Imports System.Data.OleDb
Imports System.Windows.Forms
Imports Gallanex.Common.UXToolkit
Imports Gallanex.Common.DocEngine
Imports Gallanex.Common.Views
Imports Infragistics.Win.UltraWinExplorerBar
Imports Janus.Windows.UI.Tab


Partial Public Class usrNavigationGallanex
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Writes the newest lookups and all favorites to their XML files. Each write has its own Try
    ''' block, so if one write fails the other file is still written. The error tags name
    ''' MenusRemove, which is not this method.
    ''' </summary>
    Private Sub SaveLookupXML()
        Try
            ' Clone copies only the structure, with no rows, so that ImportRow has matching
            ' columns to copy rows into.
            Dim TempDS As DataSet = oDSLookups.Clone     'create a template.
            ' Sorting by LookupDate descending puts the most recent lookups first, so the trimmed
            ' copy keeps the newest ones.
            Dim Rows() As DataRow = oDSLookups.Tables(0).Select(Nothing, "LookupDate DESC")
            Dim LookupsToSave As Integer
            Try
                Dim count As Integer = 0
                ' If reading or converting the preference throws, the inner catch swallows it,
                ' nothing is imported, and a lookup file with no rows is still written below.
                LookupsToSave = Preferences.GetValue("StartupRememberLookupsCount")
                ' Copies rows 0 through LookupsToSave - 1. When fewer rows exist, indexing
                ' past the end throws and the inner catch ends the copy, keeping what was
                ' imported. For example, with a setting of 10 and 4 rows, rows 0 to 3 are written.
                Do While count < LookupsToSave
                    TempDS.Tables(0).ImportRow(Rows(count))
                    count = count + 1
                Loop
            Catch ex As Exception
                'out of bounds. Not enough values exist.
            End Try
            ' WriteSchema stores the table structure along with the rows, so the file can be
            ' loaded back with the same columns.
            TempDS.WriteXml(xmlFileNamePreviousLookups, XmlWriteMode.WriteSchema)
        Catch ex As Exception
            LogError.Write(ex, "TheLookupManager:MenusRemove:ds.WriteXml")
        End Try

        Try
            ' Favorites are saved in full; the count preference only limits the lookups list.
            oDSFavorites.WriteXml(xmlFileNameFavoriteLookups, XmlWriteMode.WriteSchema)
        Catch ex As Exception
            LogError.Write(ex, "TheLookupManager:MenusRemove:oDSFavorites.WriteXml")
        End Try
    End Sub

    ''' <summary>
    ''' Runs on both show and hide. Setting each grid's current row to -3 gives LookupChanged no row
    ''' to act on, because it only acts when Row is above -1. The lists are saved only when the
    ''' control becomes hidden.
    ''' </summary>
    Private Sub frmMore_VisibleChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        Try
            GridEX_Lookups.Row = -3
            GridEX_Favorites.Row = -3
            If CType(sender, UserControl).Visible = False Then
                SaveLookupXML()
            End If
        Catch ex As Exception
            LogError.Write(ex, "usrnavigation_VisibleChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Each step has its own Try block, so a failure while binding the tables does not stop the
    ''' save button's state from being set.
    ''' </summary>
    Private Sub frmMore_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            LookupsTablesBind()
        Catch ex As Exception
            LogError.Write(ex, "frmMore:New:LookupsTablesBind")
        End Try
        Try
            ' Saving a lookup is turned off while the host's current contact query covers all
            ' contacts.
            If HostApplication.ApplicationState.IsCurrentContactQueryAllContacts Then
                uiBtnLookupSave.Enabled = False
            Else
                uiBtnLookupSave.Enabled = True
            End If
        Catch ex As Exception
            LogError.Write(ex, "frmMore:New:uiBtnSaveLookup")
        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds the marker items of the lookup menu from oDSLookups, newest first. First it hides
    ''' every marker and clears its tooltip, then it shows and labels one marker for each row.
    ''' Favorites never appear here.
    ''' </summary>
    Private Sub TheLookupManagerPopulateMenu()
        Try
            Dim connectedMenu As String = ""
            Dim SingleControlFound As Act.UI.Core.CommandBarControl
            Dim OperationCount As Integer = 0
            ' Do...Loop Until runs the body before the test, so OperationCount takes the values 0
            ' through 20. That hides Marker0 through Marker20, which is 21 items.
            Do
                connectedMenu = "act-ui://com.act/application/menu/lookup/TLMMenu/Marker" & OperationCount.ToString
                SingleControlFound = HostApplication.Explorer.CommandBarCollection("Connected Menus").ControlCollection.Item(connectedMenu)
                If Not SingleControlFound Is Nothing Then
                    SingleControlFound.IsVisible = False
                    SingleControlFound.ToolTip = ""
                End If
                OperationCount = OperationCount + 1
            Loop Until OperationCount > 20

            Dim NOC As Integer = 0
            Dim MaxItems As Integer = 20

            Dim Rows() As DataRow
            Rows = oDSLookups.Tables(0).Select(Nothing, "LookupDate DESC")

            ' The markers are filled in order from Marker0, so the newest lookup always goes to
            ' Marker0.
            For Each oRow As DataRow In Rows
                ' NOC goes up even when a marker item is missing, so that row is skipped rather
                ' than moving later rows up into its slot.
                SingleControlFound = HostApplication.Explorer.CommandBarCollection("Connected Menus").ControlCollection.Item("act-ui://com.act/application/menu/lookup/TLMMenu/Marker" & NOC.ToString)
                If Not SingleControlFound Is Nothing Then
                    SingleControlFound.IsVisible = True
                    ' A contact shows only its display name; other types get the trimmed type
                    ' added. For example, DisplayName "Acme" with LookupType "Company" shows "Acme
                    ' -Company".
                    SingleControlFound.Text = oRow.Item("DisplayName") + IIf(oRow.Item("LookupType").ToUpper() = "CONTACT", "", " -" + oRow.Item("LookupType").trim + "")
                    SingleControlFound.DisplayStyle = Act.UI.Core.CommandBarControl.ItemDisplayStyle.TextOnly
                    ' The tooltip carries the row's ContactID, the same column that LookupChanged
                    ' uses as the ID for all three lookup types.
                    SingleControlFound.ToolTip = oRow.Item("ContactID").ToString
                End If
                NOC += 1
                ' At most 20 rows are shown, filling Marker0 through Marker19, while the loop
                ' above hides markers up to Marker20.
                If NOC = 20 Then Exit For
            Next
        Catch ex As Exception
            LogError.Write(ex, "TheLookupManagerPopulate")
        End Try
    End Sub

    ''' <summary>
    ''' An empty ID does nothing. A string that is not a valid Guid makes New Guid throw, and like
    ''' any failure to find or show the contact it lands in the catch. That catch shows a message
    ''' box instead of logging.
    ''' </summary>
    Private Sub TheLookupManagerGoToContactByID(ByVal ContactIDString As String)
        Try
            If ContactIDString <> String.Empty Then
                Dim myContact As Contact = Gallanex.Common.Classes.Contacts.GetContactByGuid(HostFramework, New Guid(ContactIDString.ToString))
                Gallanex.Common.Classes.ACTAPPFunctions.ShowContact(HostApplication, myContact)
            End If
        Catch ex As Exception
            MessageBox.Show("Could not find the contact.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Works the same way as the contact version, using the company lookup and its own message.
    ''' </summary>
    Private Sub TheLookupManagerGoToCompanyByID(ByVal CompanyIDString As String)
        Try
            If CompanyIDString <> String.Empty Then
                Dim myCompany As Company = Gallanex.Common.Classes.Companies.GetCompanyByGuid(HostFramework, New Guid(CompanyIDString.ToString))
                Gallanex.Common.Classes.ACTAPPFunctions.ShowCompany(HostApplication, myCompany)
            End If
        Catch ex As Exception
            MessageBox.Show("Could not find the company.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Works the same way for groups. Because every failure is caught here, the callers' own catch
    ''' blocks never see it.
    ''' </summary>
    Private Sub TheLookupManagerGoToGroupByID(ByVal GroupIDString As String)
        Try
            If GroupIDString <> String.Empty Then
                Dim myGroup As Group = Gallanex.Common.Classes.Groups.GetGroupByGuid(HostFramework, New Guid(GroupIDString.ToString))
                Gallanex.Common.Classes.ACTAPPFunctions.ShowGroup(HostApplication, myGroup)
            End If
        Catch ex As Exception
            MessageBox.Show("Could not find the group.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub


    ''' <summary>
    ''' All four grid event handlers pass their sender along, so LookupChanged reads the current row
    ''' of whichever grid raised the event.
    ''' </summary>
    Private Sub GridEX_Lookups_SelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        LookupChanged(CType(sender, Janus.Windows.GridEX.GridEX))
    End Sub

    Private Sub GridEX_Favorites_SelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        LookupChanged(CType(sender, Janus.Windows.GridEX.GridEX))
    End Sub


    Private Sub GridEX_Lookups_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        LookupChanged(CType(sender, Janus.Windows.GridEX.GridEX))
    End Sub

    Private Sub GridEX_Favorites_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        LookupChanged(CType(sender, Janus.Windows.GridEX.GridEX))
    End Sub

    ''' <summary>
    ''' Enter and Escape both open the current row; other keys are ignored.
    ''' </summary>
    Public Sub GridEX_Lookups_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Escape Then
            LookupChanged(CType(sender, Janus.Windows.GridEX.GridEX))
        End If
    End Sub

    Public Sub GridEX_Favorites_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Escape Then
            LookupChanged(CType(sender, Janus.Windows.GridEX.GridEX))
        End If
    End Sub

    ''' <summary>
    ''' Opens the record for the grid's current row. It exits while the control is hidden, so grid
    ''' events raised while hidden open nothing.
    ''' </summary>
    Public Sub LookupChanged(ByVal sender As Janus.Windows.GridEX.GridEX)

        If Not Visible Then Exit Sub

        Try

            ' Row must fall between 0 and RowCount - 1. The -3 reset and other negative positions
            ' are skipped, and so is a grid row that has no data row behind it.
            If sender.Row > -1 Then
                If sender.Row <= sender.RowCount - 1 Then
                    If Not sender.GetRow(sender.Row).DataRow Is Nothing Then
                        ' The type is upper-cased, so "Company" and "COMPANY" match the same way.
                        ' A type outside the three cases below does nothing.
                        Dim LookupType As String = sender.GetRow(sender.Row).DataRow.item("LookupType").ToString.ToUpper
                        Select Case LookupType
                            Case "CONTACT"
                                GoToContact(sender.GetRow(sender.Row).DataRow.item("ContactID").ToString)
                            Case "COMPANY"
                                GoToCompany(sender.GetRow(sender.Row).DataRow.item("ContactID").ToString)
                            Case "GROUP"
                                GoToGroup(sender.GetRow(sender.Row).DataRow.item("ContactID").ToString)
                        End Select
                    End If
                End If
            End If

        Catch ex As Exception

            LogError.Write(ex, "LookupChanged")

        End Try

    End Sub

    ''' <summary>
    ''' SwitchTheLookupManager is False while the navigation runs. The ByID method catches its own
    ''' exceptions, so the flag is always set back to True, even when the record is not found.
    ''' </summary>
    Public Sub GoToCompany(ByVal ID As String)
        Try
            SwitchTheLookupManager = False
            TheLookupManagerGoToCompanyByID(ID)
            SwitchTheLookupManager = True
        Catch ex As Exception
            LogError.Write(ex, "GoToCompany")
        End Try
    End Sub

    Public Sub GoToGroup(ByVal ID As String)
        Try
            SwitchTheLookupManager = False
            TheLookupManagerGoToGroupByID(ID)
            SwitchTheLookupManager = True
        Catch ex As Exception
            LogError.Write(ex, "GoToGroup")
        End Try
    End Sub

    Public Sub GoToContact(ByVal ID As String)
        Try
            SwitchTheLookupManager = False
            TheLookupManagerGoToContactByID(ID)
            SwitchTheLookupManager = True
        Catch ex As Exception
            LogError.Write(ex, "GoToContact")
        End Try
    End Sub

    ''' <summary>
    ''' Asks first, with No as the default button, and then empties only the active tab's table. The
    ''' menu is rebuilt in both cases, but its content changes only when the lookups are cleared.
    ''' </summary>
    Private Sub ClearContactALL()
        Try
            If MessageBox.Show("Clear all the lookups from the list?", "Remove All", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then

                Select Case UiTab1.SelectedTab.Name
                    Case "UiTPLookups"
                        ' The grid's current row is moved off the data before the rows are
                        ' removed.
                        GridEX_Lookups.Row = -3
                        oDSLookups.Tables(0).Rows.Clear()
                    Case "UiTPFavorites"
                        GridEX_Favorites.Row = -3
                        oDSFavorites.Tables(0).Rows.Clear()
                End Select
                TheLookupManagerPopulateMenu()
            End If
        Catch ex As Exception
            LogError.Write(ex, "ClearContactALL")
        End Try
    End Sub

    ''' <summary>
    ''' Removes the first row in the active tab's table whose ContactID matches the grid's current
    ''' row. The lookup menu is not rebuilt here.
    ''' </summary>
    Private Sub ClearContact()
        Try
            Select Case UiTab1.SelectedTab.Name
                Case "UiTPLookups"
                    If GridEX_Lookups.SelectedItems.Count > 0 Then
                        If Not GridEX_Lookups.GetRow(GridEX_Lookups.Row).DataRow Is Nothing Then
                            For Each row As DataRow In oDSLookups.Tables(0).Rows
                                If row("ContactID").ToString = GridEX_Lookups.GetRow(GridEX_Lookups.Row).DataRow.item("ContactID").ToString Then
                                    oDSLookups.Tables(0).Rows.Remove(row)
                                    oDSLookups.Tables(0).AcceptChanges()
                                    GridEX_Lookups.Refetch()
                                    GridEX_Lookups.Refresh()
                                    ' The loop must end right after Remove, because the Rows
                                    ' collection being enumerated has changed.
                                    Exit For
                                End If
                            Next
                        End If
                    End If
                Case "UiTPFavorites"
                    If GridEX_Favorites.SelectedItems.Count > 0 Then
                        If Not GridEX_Favorites.GetRow(GridEX_Favorites.Row).DataRow Is Nothing Then
                            For Each row As DataRow In oDSFavorites.Tables(0).Rows
                                If row("ContactID").ToString = GridEX_Favorites.GetRow(GridEX_Favorites.Row).DataRow.item("ContactID").ToString Then
                                    oDSFavorites.Tables(0).Rows.Remove(row)
                                    oDSFavorites.Tables(0).AcceptChanges()
                                    ' Keeps the current row in range after a removal. For example,
                                    ' removing the third of 3 rows leaves 2, so Row becomes 1.
                                    ' Removing the only row sets Row to -1.
                                    If GridEX_Favorites.Row > oDSFavorites.Tables(0).Rows.Count - 1 Then
                                        GridEX_Favorites.Row = oDSFavorites.Tables(0).Rows.Count - 1
                                    End If
                                    GridEX_Favorites.Refetch()
                                    GridEX_Favorites.Refresh()
                                    Exit For
                                End If
                            Next
                        End If
                    End If
            End Select
        Catch ex As Exception
            LogError.Write(ex, "ClearContact")
        End Try
    End Sub

    ''' <summary>
    ''' Copies the lookup row whose ContactID matches the current row into favorites. Existing
    ''' favorites are not checked, so running the command twice adds a second row with the same
    ''' ContactID.
    ''' </summary>
    Private Sub AddContactToFavorites()
        Try
            If GridEX_Lookups.SelectedItems.Count > 0 Then
                If Not GridEX_Lookups.GetRow(GridEX_Lookups.Row).DataRow Is Nothing Then
                    For Each row As DataRow In oDSLookups.Tables(0).Rows
                        If row("ContactID").ToString = GridEX_Lookups.GetRow(GridEX_Lookups.Row).DataRow.item("ContactID").ToString Then
                            Dim oRow As DataRow = oDSFavorites.Tables(0).NewRow
                            oDSFavorites.Tables(0).ImportRow(row)
                            oDSFavorites.Tables(0).AcceptChanges()
                            Exit For
                        End If
                    Next
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "AddContactToFavorites")
        End Try
    End Sub

    ''' <summary>
    ''' Shared by both grids. The selected tab, not the sender, decides which grid's selection
    ''' controls the menu items.
    ''' </summary>
    Private Sub GridEX_Lookups_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GridEX_Lookups.MouseUp, GridEX_Favorites.MouseUp
        Try

            If e.Button = Windows.Forms.MouseButtons.Right Then
                ' On the favorites tab, Add is always off and only Remove depends on whether
                ' something is selected. On the lookups tab, both items depend on it.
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
            LogError.Write(ex, "GridEX_MouseUp")
        End Try

    End Sub

    ''' <summary>
    ''' A right-click on this grid opens a separate lookups menu, whose commands arrive in
    ''' UiCommandManager1_CommandClick like the others.
    ''' </summary>
    Private Sub GridEX_FilesDataRules_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GridEX_FilesDataRules.MouseUp

        Try
            If e.Button = Windows.Forms.MouseButtons.Right Then
                UiContextMenuLookups.Show(Me)
            End If
        Catch ex As Exception
            LogError.Write(ex, "GridEX_MouseUp")
        End Try
    End Sub

    Private Sub UiCommandManager1_CommandClick(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles UiCommandManager1.CommandClick
        ' Command names are matched exactly.
        Select Case e.Command.Name
            Case "mnuGrid_Add"
                AddContactToFavorites()

            Case "mnuGrid_Remove"
                ClearContact()

            Case "mnuGrid_RemoveAll"
                ClearContactALL()

            Case "mnuGrid_CustomizeColumns"

                ' The dialog is disposed after use, including when the tab name matches neither
                ' case and the dialog is never shown.
                Dim CustomizeColumns As New frmSelectColumns

                Select Case UiTab1.SelectedTab.Name
                    Case "UiTPLookups"
                        CustomizeColumns.ShowDialog(GridEX_Lookups)
                    Case "UiTPFavorites"
                        CustomizeColumns.ShowDialog(GridEX_Favorites)
                End Select
                CustomizeColumns.Dispose()

            Case "mnuGrid_ColumnHeaders"
                Select Case UiTab1.SelectedTab.Name
                    Case "UiTPLookups"
                        ' Toggles the headers. Any value other than False turns them off.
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
                EditCriteria()
            Case " mnuGrid_LookupsRemoveAll"

            Case "mnuGrid_LookupsButtons"
                ' Shows or hides Panel3 on each click.
                Panel3.Visible = Not Panel3.Visible

            ' The four placement commands set the edge of UiTab1's tab strip directly, whatever
            ' tab is selected.
            Case "mnuTab_Placement_Bottom"
                UiTab1.TabStripAlignment = Janus.Windows.UI.Tab.TabStripAlignment.Bottom
            Case "mnuTab_Placement_Top"
                UiTab1.TabStripAlignment = Janus.Windows.UI.Tab.TabStripAlignment.Top
            Case "mnuTab_Placement_Right"
                UiTab1.TabStripAlignment = Janus.Windows.UI.Tab.TabStripAlignment.Right
            Case "mnuTab_Placement_Left"
                UiTab1.TabStripAlignment = Janus.Windows.UI.Tab.TabStripAlignment.Left
        End Select
    End Sub

End Class
