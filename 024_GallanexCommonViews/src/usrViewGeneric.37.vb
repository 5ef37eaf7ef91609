' Drives two side panels of a list view user control. The available-users panel keeps a "Rules"
' table in oDSUsers that is loaded from a per-entity XML file and reconciled with the host's
' current available users. That table is bound to the grid as sorted check rows, and ticking a row
' saves the table, rebinds the grid and refreshes the list. The Custom1 panel offers a popup menu
' of picklist fields that depends on HostTableName; picking a field stores it in entity
' preferences, retitles the panel and binds the panel from a file named after the picklist. Both
' grids share the Select All, Select None and Refresh commands, and each grid writes its own name
' into their Tag before showing its menu.
Imports DevComponents.DotNetBar
Imports Janus.Windows.GridEX
Imports Janus.Windows.UI.Dock
Imports Janus.Windows.UI.CommandBars
Imports Janus.Windows.UI.Docking
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.GridEx
Imports Act.Framework.MutableEntities
Imports Act.Framework.CustomEntities
Imports Act.Shared.Interfaces.ComponentModel
Imports System.Windows.Forms.Control
Imports Act.Framework.ComponentModel
Imports Gallanex.Common.Classes
Imports Act.Framework.Companies
Imports Act.Framework.Contacts
Imports Act.Framework.Groups
Imports Act.Framework.Opportunities
Imports Gallanex.Common.Classes.ACTData

Partial Public Class usrViewGeneric
    Inherits System.Windows.Forms.UserControl

#Region "AvailUsers ListPanel"

    ''' <summary>
    ''' On a right button press this builds and shows the users/teams context menu, unless the hit
    ''' test lands in one of the two excluded grid areas.
    ''' </summary>
    Private Sub GridEX_AvailUsers_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GridEX_AvailUsers.MouseDown
        'Only if the user right clicks
        If e.Button = Windows.Forms.MouseButtons.Right Then

            Dim ht As Janus.Windows.GridEX.GridArea
            ' HitTest works in the grid's client coordinates, which the mouse event supplies
            ' directly.
            ht = GridEX_AvailUsers.HitTest(e.X, e.Y)

            'do nothing and let right click delete the item.
            If ht = CType(14, Janus.Windows.GridEX.GridArea) Then Exit Sub

            If ht = CType(4, Janus.Windows.GridEX.GridArea) Then Exit Sub

            ' At tier value zero the team submenu is hidden. Otherwise it is shown, and it is
            ' disabled when the host has no teams.
            If HostFramework.LicenseManager.ProductTier = CType(0, Act.Shared.Licensing.ProductTier) Then
                mnuSelectTeams.Visible = InheritableBoolean.False
            Else
                Dim Team As Act.Framework.Teams.Team
                Dim ComTeams As UICommand
                mnuSelectTeams.Visible = InheritableBoolean.True
                If HostFramework.Teams.Teams.Length = 0 Then
                    mnuSelectTeams.Enabled = InheritableBoolean.False
                Else
                    mnuSelectTeams.Enabled = InheritableBoolean.True
                    ' The submenu is cleared first so that it holds one command per current team.
                    ' Each command keeps the team ID in Tag and the description in TagString for
                    ' BaseTeamsCommand_Click.
                    mnuSelectTeams.Commands.Clear()
                    For Each Team In HostFramework.Teams.Teams
                        ComTeams = New UICommand(BaseTeamCommand)
                        ComTeams.Text = Team.Name
                        ComTeams.TagString = Team.Description
                        ComTeams.Tag = Team.ID
                        mnuSelectTeams.Commands.Add(ComTeams)
                        AddHandler ComTeams.Click, AddressOf BaseTeamsCommand_Click
                    Next
                End If
            End If

            mnuSelectAll.Enabled = InheritableBoolean.True
            mnuSelectNone.Enabled = InheritableBoolean.True
            mnuSelectorRefresh.Enabled = InheritableBoolean.True

            'need to see which grid to set enables for
            mnuSelectAll.Tag = "GridEX_AvailUsers"
            ' The shared commands act on whichever grid name is stored here. The Custom1 menu
            ' writes its own name, so the last menu opened decides the target.
            mnuSelectNone.Tag = "GridEX_AvailUsers"
            mnuSelectorRefresh.Tag = "GridEX_AvailUsers"

            ContextMenuPanelUsersTeams.Show(Me)

        End If

    End Sub

    Private Sub GridEX_AvailUsers_dblClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridEX_AvailUsers.DoubleClick
        'We really do not want anything to happen when double clicking a list item.. espically since a row selection will fire off the click event
    End Sub

    ''' <summary>
    ''' Counts the users Rules rows whose isEnabled is True, so rows of True, False and True give 2.
    ''' Any error, such as a missing table, is logged and 0 is returned.
    ''' </summary>
    Private Function GridEX_AvailUsersSelectedCount() As Integer
        Try
            Dim SelectionCount As Integer = 0
            For Each drRow As DataRow In oDSUsers.Tables("Rules").Rows
                If drRow("isEnabled") = True Then
                    SelectionCount += 1
                End If
            Next
            Return SelectionCount
        Catch ex As Exception
            LogError.Write(ex, "GridEX_AvailUsersSelectedCount")
        End Try
        Return 0
    End Function

    ''' <summary>
    ''' Only changes in the selector column count. The row's checked state is copied to every Rules
    ''' row whose Column2 equals the grid row's Key.
    ''' </summary>
    Private Sub GridEX_AvailUsers_CellValueChanged(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEX_AvailUsers.CellValueChanged
        Try
            If e.Column.ActAsSelector Then
                Dim TurnOnOff As Boolean = False

                TurnOnOff = GridEX_AvailUsers.GetRow().IsChecked
                Dim Key As String = GridEX_AvailUsers.GetRow.DataRow.Key

                For Each drRow As DataRow In oDSUsers.Tables("Rules").Rows
                    If drRow("Column2") = Key Then
                        drRow("isEnabled") = TurnOnOff
                    End If
                Next

                ' In RecordSelect and AdvancedLookup modes the change stays in memory. In other
                ' modes the table is saved with its schema and the grid is rebound, which reloads
                ' and reconciles the file.
                If EntityViewMode <> Utilities.GallanexEnumorators.EntityViewMode.RecordSelect AndAlso EntityViewMode <> Utilities.GallanexEnumorators.EntityViewMode.AdvancedLookup Then

                    oDSUsers.WriteXml(Preferences.AvailUsersFileName(EntityName), XmlWriteMode.WriteSchema)

                    BindAvailUsers(Preferences.AvailUsersFileName(EntityName))
                End If

                ' Holding Ctrl or Shift defers the refresh through
                ' NeedToRefreshAfterSelectingMultiples, so several rows can be toggled first. The
                ' test is exact equality, so pressing Ctrl and Shift together refreshes at once.
                If ModifierKeys <> Keys.Control And ModifierKeys <> Keys.Shift Then
                    RefreshList()
                Else
                    NeedToRefreshAfterSelectingMultiples = True
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "GridEX_AvailUsers_CellValueChanged")
        End Try
    End Sub

    Private Sub GridEX_AvailUsers_FormattingRow(ByVal sender As System.Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEX_AvailUsers.FormattingRow

    End Sub

    ''' <summary>
    ''' Record rows take their check state from the bound object's Enabled property. Other row types
    ''' keep their default.
    ''' </summary>
    Private Sub GridEX_AvailUsers_LoadingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEX_AvailUsers.LoadingRow
        If e.Row.RowType = Janus.Windows.GridEX.RowType.Record Then
            e.Row.IsChecked = CType(e.Row.DataRow, GridExFunctions.myGridEXFormatCondition).Enabled
        End If
    End Sub

    ''' <summary>
    ''' The file used is always Preferences.AvailUsersFileName(EntityName). Each reconciled Rules
    ''' row is wrapped by GridExBase with Column2 as its column, then the list is sorted and bound.
    ''' </summary>
    Private Sub BindAvailUsers(ByVal TypesFilename As String)
        Try

            Call LoadXMLFile_TaskAvailUsers(Preferences.AvailUsersFileName(EntityName))

            'load the actual grid.
            Dim drRow As DataRow

            ' A new list is created on each bind, so the grid never holds objects from an earlier
            ' load.
            AryUsers = New ArrayList
            For Each drRow In oDSUsers.Tables("Rules").Rows
                AryUsers.Add(GridExBase(GridEX_AvailUsers, drRow, 0, "Column2", Nothing))
            Next
            ' Bounds 0 and Count - 1 sort the whole list on its Key property. On an empty list the
            ' upper bound is -1.
            SortObjectCol(AryUsers, 0, AryUsers.Count - 1, "Key")

            GridEX_AvailUsers.SetDataBinding(AryUsers, "")
        Catch ex As Exception
            LogError.Write(ex, "BindAvailUsers")
        End Try

    End Sub

    ''' <summary>
    ''' Points the shared loader at oDSUsers, the dataset used by the users grid and its counter.
    ''' </summary>
    Private Sub LoadXMLFile_TaskAvailUsers(ByVal TableName As String)
        Try
            Call LoadXMLFile_AvailUsers(TableName, oDSUsers)

        Catch ex As Exception
            LogError.Write(ex, "LoadXMLFile_TaskAvailUsers")
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the Rules table in several steps. It clears the table and reads the saved file,
    ''' then, if the host is logged on, matches its available users by name. Matching rows get Key
    ''' refreshed to ContactId, unknown users are added as enabled rows, and rows for names no
    ''' longer listed are removed. Finally it saves the table and reads it back.
    ''' </summary>
    Private Sub LoadXMLFile_AvailUsers(ByVal TableName As String, ByVal ds As DataSet)
        Try
            'Will ned this for users list maybe of different types.
            Dim Found As Boolean
            Dim drNewRow As DataRow
            Dim aryDeletes As New ArrayList
            Dim drRow As DataRow

            ds.Tables("Rules").Rows.Clear()

            ' A missing or unreadable file leaves the table empty, so every current user is then
            ' added as a new enabled row.
            If System.IO.File.Exists(TableName) Then
                Try
                    ds.ReadXml(TableName)
                Catch ex As Exception

                End Try
            End If

            ' Logged off, the table holds only the file contents and nothing is written back.
            If Not HostFramework.IsLoggedOn Then Exit Sub

            Found = False
            'add any new users to the List.
            For Each oAvailUser As Act.Framework.ActivityAvailUsers.AvailUser In HostFramework.Activities.GetAvailUsers()
                Found = False
                For Each drRow In ds.Tables(0).Rows
                    If drRow("Column2") = oAvailUser.Name Then

                        'Yes grids always use .CurrentRows. here .. grids are new so they are still filterd.
                        'in this instance .. drRows is based on a old user list.. kill for fresh start.
                        drRow("Key") = oAvailUser.ContactId
                        ' Accepting the row keeps the refreshed Key from showing as a pending
                        ' edit.
                        drRow.AcceptChanges()
                        Found = True
                        Exit For
                    End If
                Next

                ' New users start enabled, so they appear ticked and take part in the filter until
                ' someone unticks them.
                If Found = False Then
                    drNewRow = ds.Tables("Rules").NewRow()
                    drNewRow("Column2") = oAvailUser.Name
                    drNewRow("isEnabled") = True
                    drNewRow("Key") = oAvailUser.ContactId
                    ds.Tables("Rules").Rows.Add(drNewRow)
                End If
            Next

            'Clean up and remove any deleted users i.e left the company.
            For i As Integer = 0 To ds.Tables(0).Rows.Count - 1
                ' Rows to remove are only collected here. Removing them inside this index loop
                ' would shift later rows and skip some.
                Dim dr As DataRow = ds.Tables(0).Rows(i)
                Dim Exists As Boolean = False
                ' The available-user list is fetched again for every row and matched by Name, just
                ' as in the first pass.
                For Each oAvailUser As Act.Framework.ActivityAvailUsers.AvailUser In HostFramework.Activities.GetAvailUsers()
                    If dr("Column2") = oAvailUser.Name Then
                        Exists = True
                        Exit For
                    End If
                Next
                If Exists = False Then aryDeletes.Add(ds.Tables(0).Rows(i))
            Next

            'now delete any user that has been removed from ACT
            For i As Integer = 0 To aryDeletes.Count - 1
                ds.Tables(0).Rows.Remove(aryDeletes.Item(i))
            Next
            ' Commits the adds and removals so that the XML written next holds only current rows.
            ds.Tables(0).AcceptChanges()

            ' An empty table is not saved, so the read-back below loads whatever file is already
            ' on disk.
            If ds.Tables("Rules").Rows.Count <> 0 Then
                ds.WriteXml(TableName, XmlWriteMode.WriteSchema)
            End If

            'needed to read it back so the shared value will display.
            'May seem crude .. but i like this solution and it is only a limited small file.
            ds.Tables("Rules").Rows.Clear()
            ds.ReadXml(TableName)

        Catch ex As Exception
            LogError.Write(ex, "LoadXMLFile_Users")
        End Try
    End Sub

#End Region

#Region " Custom 1 Header Panel "

    ''' <summary>
    ''' Returns True when "&lt;EntityName&gt;.Filter.CurrentCustom1Picklist" holds a non-empty
    ''' value, and False when it is empty or on error.
    ''' </summary>
    Private Function GridEX_Custom1SelectedIsActive() As Boolean
        Try
            If PreferencesEntity.GetValue(EntityName & ".Filter.CurrentCustom1Picklist") = String.Empty Then
                Return False
            Else
                Return True
            End If
        Catch ex As Exception
            LogError.Write(ex, "GridEX_Custom1SelectedIsActive")
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Uses the same counting as the users grid, but over oDSCustom1. Errors return 0.
    ''' </summary>
    Private Function GridEX_Custom1SelectedCount() As Integer
        Try
            Dim SelectionCount As Integer = 0
            For Each drRow As DataRow In oDSCustom1.Tables("Rules").Rows
                If drRow("isEnabled") = True Then
                    SelectionCount += 1
                End If
            Next
            Return SelectionCount
        Catch ex As Exception
            LogError.Write(ex, "GridEX_Custom1SelectedCount")
        End Try
        Return 0
    End Function

    ''' <summary>
    ''' Rebuilds the Custom1 menu each time it opens. Entity tables list each field that has a
    ''' picklist, Action and History list five fixed entries, and Notes lists none. With no entries
    ''' the submenu is disabled, but the menu still shows.
    ''' </summary>
    Private Sub GridEX_Custom1_ShowPopupMenu()
        Try
            mnuSelectorRefresh.Enabled = InheritableBoolean.True
            'need to see which grid to set enables for
            mnuSelectAll.Tag = "GridEX_Custom1"
            mnuSelectNone.Tag = "GridEX_Custom1"
            mnuSelectorRefresh.Tag = "GridEX_Custom1"

            mnuCustomFields1.Enabled = InheritableBoolean.True
            mnuCustomFields1.Commands.Clear()
            ' Contact and PeopleandOgs both list contact fields, and the Else branch reads custom
            ' entity fields through EntityManager.
            Select Case HostTableName
                Case ACTTableName.Notes
                Case ACTTableName.Company
                    For Each CF As CompanyFieldDescriptor In CType(HostFramework.Companies, MutableEntityManager).GetFieldDescriptors
                        If Not (HostFramework.PickLists.GetPickList(CF)) Is Nothing Then
                            ' The label is the field's Alias, or ColumnName when Alias compares
                            ' equal to Nothing, which in VB includes an empty string. The picklist
                            ' name travels in TagString.
                            GridEX_Custom1_AddMenu(IIf(CF.Alias = Nothing, CF.ColumnName, CF.Alias), HostFramework.PickLists.GetPickList(CF).Name)
                        End If
                    Next
                Case ACTTableName.Contact
                    For Each CF As ContactFieldDescriptor In CType(HostFramework.Contacts, MutableEntityManager).GetFieldDescriptors
                        If Not (HostFramework.PickLists.GetPickList(CF)) Is Nothing Then
                            GridEX_Custom1_AddMenu(IIf(CF.Alias = Nothing, CF.ColumnName, CF.Alias), HostFramework.PickLists.GetPickList(CF).Name)
                        End If
                    Next
                Case ACTTableName.PeopleandOgs
                    For Each CF As ContactFieldDescriptor In CType(HostFramework.Contacts, MutableEntityManager).GetFieldDescriptors
                        If Not (HostFramework.PickLists.GetPickList(CF)) Is Nothing Then
                            GridEX_Custom1_AddMenu(IIf(CF.Alias = Nothing, CF.ColumnName, CF.Alias), HostFramework.PickLists.GetPickList(CF).Name)
                        End If
                    Next
                Case ACTTableName.Groups
                    For Each CF As GroupFieldDescriptor In CType(HostFramework.Groups, MutableEntityManager).GetFieldDescriptors
                        If Not (HostFramework.PickLists.GetPickList(CF)) Is Nothing Then
                            GridEX_Custom1_AddMenu(IIf(CF.Alias = Nothing, CF.ColumnName, CF.Alias), HostFramework.PickLists.GetPickList(CF).Name)
                        End If
                    Next
                Case ACTTableName.Opportunity
                    For Each CF As OpportunityFieldDescriptor In CType(HostFramework.Opportunities, MutableEntityManager).GetFieldDescriptors
                        If Not (HostFramework.PickLists.GetPickList(CF)) Is Nothing Then
                            GridEX_Custom1_AddMenu(IIf(CF.Alias = Nothing, CF.ColumnName, CF.Alias), HostFramework.PickLists.GetPickList(CF).Name)
                        End If
                    Next
                Case ACTTableName.Action
                    GridEX_Custom1_AddMenu("Created By", "Created By")
                    GridEX_Custom1_AddMenu("Edited By", "Edited By")
                    GridEX_Custom1_AddMenu("Has Attachments", "Has Attachments")
                    GridEX_Custom1_AddMenu("Private", "Private")
                    GridEX_Custom1_AddMenu("Types", "Types")
                Case ACTTableName.History
                    GridEX_Custom1_AddMenu("Created By", "Created By")
                    GridEX_Custom1_AddMenu("Edited By", "Edited By")
                    GridEX_Custom1_AddMenu("Has Attachments", "Has Attachments")
                    GridEX_Custom1_AddMenu("Private", "Private")
                    GridEX_Custom1_AddMenu("Types", "Types")
                Case Else
                    For Each CF As CustomEntityFieldDescriptor In CType(EntityManager, MutableEntityManager).GetFieldDescriptors
                        If Not (HostFramework.PickLists.GetPickList(CF)) Is Nothing Then
                            GridEX_Custom1_AddMenu(IIf(CF.Alias = Nothing, CF.ColumnName, CF.Alias), HostFramework.PickLists.GetPickList(CF).Name)
                        End If
                    Next

            End Select

            ' Only the submenu is disabled when empty; Select All, Select None and Refresh stay
            ' usable.
            If mnuCustomFields1.Commands.Count = 0 Then
                mnuCustomFields1.Enabled = InheritableBoolean.False
            End If

            ContextMenuPanelCustom1.Show(Me)

        Catch ex As Exception
            LogError.Write(ex, "GridEX_Custom1_ShoePopupMenu")
        End Try
    End Sub

    ''' <summary>
    ''' The caption label opens the same menu on mouse-up with any button, unlike the grid, which
    ''' needs the right button.
    ''' </summary>
    Private Sub lblCustomizePanel1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblCustomizePanel1.MouseUp
        GridEX_Custom1_ShowPopupMenu()
    End Sub

    ''' <summary>
    ''' Right button only, with the same two excluded grid areas as the users grid.
    ''' </summary>
    Private Sub GridEX_Custom1_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GridEX_Custom1.MouseDown
        'Only if the user right clicks
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Dim ht As Janus.Windows.GridEX.GridArea
            ht = GridEX_Custom1.HitTest(e.X, e.Y)
            If ht = CType(14, Janus.Windows.GridEX.GridArea) Then Exit Sub

            If ht = CType(4, Janus.Windows.GridEX.GridArea) Then Exit Sub

            GridEX_Custom1_ShowPopupMenu()
        End If

    End Sub

    ''' <summary>
    ''' Each command shows the proper-cased field name and keeps the picklist name in TagString. It
    ''' is checked when the stored picklist equals this name with "/" replaced by "_", the same
    ''' replacement CustomFieldCommand_Click applies, so "Region/Area" matches a stored
    ''' "Region_Area".
    ''' </summary>
    Private Sub GridEX_Custom1_AddMenu(ByVal FieldName As String, ByVal PickListName As String)
        Try
            Dim ComCustomFields As New UICommand(BaseTeamCommand)
            ComCustomFields.Text = ProperCase(FieldName)
            ComCustomFields.TagString = PickListName
            If PreferencesEntity.GetValue(EntityName & ".Filter.CurrentCustom1Picklist") = PickListName.Replace("/", "_") Then
                ComCustomFields.Checked = InheritableBoolean.True
            End If

            mnuCustomFields1.Commands.Add(ComCustomFields)
            AddHandler ComCustomFields.Click, AddressOf CustomFieldCommand_Click
        Catch ex As Exception
            LogError.Write(ex, "GridEX_DateRange_AddMenu")
        End Try
    End Sub

    ''' <summary>
    ''' The preference is written before it is read back to build the panel file name, so the file
    ''' always follows the new selection. Commands with no TagString skip the preference update but
    ''' still retitle, rebind and refresh.
    ''' </summary>
    Private Sub CustomFieldCommand_Click(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs)
        Try
            If e.Command.TagString <> Nothing Then
                PreferencesEntity.SetValue(EntityName & ".Filter.CurrentCustom1Picklist", e.Command.TagString.Replace("/", "_"))
                PreferencesEntity.SetValue(EntityName & ".Filter.CurrentCustom1FieldName", e.Command.Text)
            End If
            SetCustom1PanelCaption(e.Command.Text)
            BindPanelCustom1(Preferences.PanelCustom1FileName(EntityName, PreferencesEntity.GetValue(EntityName & ".Filter.CurrentCustom1Picklist")))
            RefreshList()
        Catch ex As Exception
            LogError.Write(ex, "CustomFieldCommand_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Underscores become spaces before proper-casing, so a name such as "sales_region" is
    ''' proper-cased as "sales region".
    ''' </summary>
    Private Sub SetCustom1PanelCaption(ByVal Caption As String)

        Try
            Dim Title As String = Caption

            'needs to be here
            Title = ProperCase(Title.Replace("_", " "))

            uiPanelCustom1.Text = Title
        Catch ex As Exception
            LogError.Write(ex, "Custom1PanelCaption")
        End Try
    End Sub

    Private Sub GridEX_Custom1_dblClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridEX_Custom1.DoubleClick

    End Sub


#End Region

End Class
